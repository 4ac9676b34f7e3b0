Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Imports A3C.Mod_Declarations
Imports A3C.Mod_Tools

Partial Module Mod_CalculationSheet

    ''' <summary>
    ''' Row heights passed to InitialiseLigne: HLIGNE for data rows and HLIGNEENTETE for header
    ''' rows.
    ''' </summary>

#Region "Efforts internes en situation d'incendie"
    ''' <summary>
    ''' Prints one block per qualifying fire combination: a level-2 title with the formula, then
    ''' either a no-force line, or axial force, peak shears and moments with their positions,
    ''' reactions and an optional section table. Each combination is analysed in a new cls_LoadCase,
    ''' so only page state carries over between iterations.
    ''' </summary>
    Private Sub FireEditionInternalForces(ByVal MyMember As cls_Member)

        Dim e As Integer
        Dim k As Integer = 0
        Dim f As Integer = 0
        Dim MyFile As cls_LinesOfFile
        Dim coef As Double
        Dim i As Integer
        Dim maxM As Double, maxMzz As Double
        Dim MyLoadCase As cls_LoadCase
        Dim MaVariable As String
        Dim maxV As Double, maxVzz As Double
        Dim xmaxM As Double, xmaxMzz As Double
        Dim xmaxV As Double, xmaxVzz As Double
        Dim TypeOfSupportTEMP As Enum_TypeOfSupport
        Dim col As Integer
        Dim V() As Integer
        Dim V_Width As Integer

        ' First pass counts in k the combinations that will be printed, using the same filter as
        ' the main loop. Below the Perso level every checked combination counts; at Perso level a
        ' combination also needs the fire-forces option and its own IsSelected flag.
        For i = 0 To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF.Item(i).IsChecked Then
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lForces_FIRE AndAlso MyMember.CombinaisonsELF.Item(i).IsSelected) Then k += 1
            End If
        Next

        ' With k = 0 nothing is written at all, not even the page break or the section title.
        If k > 0 Then

            ' Loads the label block for this report section; the Bloc entries used below come from
            ' here.
            MyFile = New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCFIREINTERNALFORCES")

            'Création du bloc de lignes
            MyFile.CreationBloc(Bloc)

            ' Saut de page
            SautePage()
            ' The section title is written once, before the loop; each combination later gets its
            ' own level-2 title.
            AddTitre(1, Bloc.Item("INTERNALFORCES"))

            'boucle sur les combinaisons
            Dim MyCombinaison As String = String.Empty
            ' f counts combinations whose table has been finished and is compared with k so that
            ' no page break follows the last one.
            f = 0
            MyLoadCase = Nothing
            For i = 0 To MyMember.CombinaisonsELF.Count - 1

                If MyMember.CombinaisonsELF.Item(i).IsChecked Then
                    If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lForces_FIRE AndAlso MyMember.CombinaisonsELF.Item(i).IsSelected) Then

                        'écriture de la combinaison

                        ' Ecriture de la combinaison de charges
                        MyCombinaison = String.Empty

                        ' Coefficient index 0 is the G term. G is written only for a positive
                        ' coefficient, and a coefficient of exactly 1 is written without a number.
                        coef = coefELF(MyMember, MyMember.CombinaisonsELF.Item(i), 0)

                        ' dans le cas où le coef est different de 0 et 1 que l'on écrit devant "G"
                        If coef > 0 Then
                            If coef <> 1.0# Then MyCombinaison &= Format(coef, "0.00")
                            MyCombinaison &= "G"
                        End If

                        ' An upper bound above 0 means the combination has live-load coefficients
                        ' beyond index 0; otherwise the formula holds at most the G term.
                        If MyMember.CombinaisonsELF.Item(i).Coefficients.GetUpperBound(0) > 0 Then

                            'recherche du chargement d'exploitation de tête de groupe (1)
                            coef = coefELF(MyMember, MyMember.CombinaisonsELF.Item(i), MyMember.CombinaisonsELF.Item(i).BasicLiveLoad)
                            ' The basic live load is written first, right after G, whatever its
                            ' index. Coefficients with magnitude at or below 0.00001 are treated
                            ' as absent.
                            If Math.Abs(coef) > 0.00001 Then
                                If MyCombinaison <> String.Empty Then MyCombinaison &= "+"
                                If coef <> 1.0# Then MyCombinaison &= Format(coef, "0.00")
                                ' The notation comes from MyMember.LoadCases at the same index as
                                ' the coefficient, so the two lists must be aligned.
                                MyCombinaison &= MyMember.LoadCases.Item(MyMember.CombinaisonsELF.Item(i).BasicLiveLoad).Notation
                            End If

                            'recherche des autres chargements d'exploitation
                            For e = 1 To MyMember.CombinaisonsELF.Item(i).Coefficients.GetUpperBound(0)

                                coef = coefELF(MyMember, MyMember.CombinaisonsELF.Item(i), e)

                                ' The basic live load is skipped here because it was already
                                ' written ahead of the loop.
                                If e <> MyMember.CombinaisonsELF.Item(i).BasicLiveLoad Then
                                    If Math.Abs(coef) > 0.00001 Then
                                        If MyCombinaison <> String.Empty Then MyCombinaison &= "+"
                                        If coef <> 1.0# Then MyCombinaison &= Format(coef, "0.00")
                                        MyCombinaison &= MyMember.LoadCases.Item(e).Notation
                                    End If
                                End If
                            Next 'boucle sur les chargements d'exploitation
                        End If

                        ' Example: a G coefficient of 1 and a basic live load at 0.5 whose
                        ' notation is Q1 give "<Name> = G+0.50Q1".
                        MaVariable = MyMember.CombinaisonsELF.Item(i).Name & " = " & MyCombinaison
                        AddTitre(2, MaVariable)
                        ' A combination flagged with no forces gets a single line. It is not
                        ' analysed and gets no table, but f is still advanced for it.
                        If (MyMember.CombinaisonsELF.Item(i).CheckIfNoForces = True) Then
                            AddLigneNDC(TABW2 & Bloc.Item("NOFORCE"))
                            f += 1
                        Else
                            ' The sections are defined before the forces are computed, and the
                            ' table below indexes VEd and MEd by xSections.
                            MyLoadCase = New cls_LoadCase(MyMember.CombinaisonsELF.Item(i).LoadCase)

                            'ini des sections
                            MyLoadCase.SectionsDefinition(MyMember)

                            'calcul des efforts
                            MyLoadCase.InternalForces(MyMember)

                            ' The reported peak is whichever extreme has the larger magnitude,
                            ' shown as a positive value at that extreme's position. Example: Mmax
                            ' = 12 and Mmin = -20 give maxM = 20 at xMmin. On a tie the Mmax side
                            ' wins.
                            If (Math.Abs(MyLoadCase.Mmax) >= Math.Abs(MyLoadCase.Mmin)) Then
                                maxM = Math.Abs(MyLoadCase.Mmax)
                                xmaxM = MyLoadCase.xMmax
                            Else
                                maxM = Math.Abs(MyLoadCase.Mmin)
                                xmaxM = MyLoadCase.xMmin
                            End If
                            If (Math.Abs(MyLoadCase.Vmax) >= Math.Abs(MyLoadCase.Vmin)) Then
                                maxV = Math.Abs(MyLoadCase.Vmax)
                                xmaxV = MyLoadCase.xVmax
                            Else
                                maxV = Math.Abs(MyLoadCase.Vmin)
                                xmaxV = MyLoadCase.xVmin
                            End If

                            'Flexion bi-axes
                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then

                                ' With more than two lateral restraint sections, the zz forces
                                ' come from ElasticAnalysis2D_zz; otherwise they come from the
                                ' load case's own zz computation.
                                If MyMember.LateralRestraints.xSections.Count > 2 Then
                                    ElasticAnalysis2D_zz(MyMember, MyMember.Section, MyLoadCase, frm_MAIN.txt_TagAnalyse2D)
                                Else
                                    ' The member's support type is switched to simply supported
                                    ' only for the zz computation and restored at once, because
                                    ' the reaction lines and table columns below branch on
                                    ' TypeOfSupport.
                                    TypeOfSupportTEMP = MyMember.TypeOfSupport
                                    MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                                    MyLoadCase.InternalForces_zz(MyMember)
                                    MyMember.TypeOfSupport = TypeOfSupportTEMP
                                End If

                                ' The same larger-magnitude rule as above is applied to the zz
                                ' results.
                                If (Math.Abs(MyLoadCase.Mmax_zz) >= Math.Abs(MyLoadCase.Mmin_zz)) Then
                                    maxMzz = Math.Abs(MyLoadCase.Mmax_zz)
                                    xmaxMzz = MyLoadCase.xMmax_zz
                                Else
                                    maxMzz = Math.Abs(MyLoadCase.Mmin_zz)
                                    xmaxMzz = MyLoadCase.xMmin_zz
                                End If
                                If (Math.Abs(MyLoadCase.Vmax_zz) >= Math.Abs(MyLoadCase.Vmin_zz)) Then
                                    maxVzz = Math.Abs(MyLoadCase.Vmax_zz)
                                    xmaxVzz = MyLoadCase.xVmax_zz
                                Else
                                    maxVzz = Math.Abs(MyLoadCase.Vmin_zz)
                                    xmaxVzz = MyLoadCase.xVmin_zz
                                End If

                            End If

                            ' efforts
                            AddLigneNDC(TABW2 & Bloc.Item("NORMALFORCE") & " :\T40N\-fi,Ed\=\T45 = " & GetStringInUnit(MyMember.CombinaisonsELF.Item(i).LoadCase.AxialForce, Enum_TypeOfVariable.Force, True))

                            ' For yy and biaxial bending the primary results are labelled z-shear
                            ' and y-moment. The y-shear and z-moment lines, taken from the zz
                            ' results, are added only in the biaxial case.
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                AddLigneNDC(TABW2 & Bloc.Item("MAXIMALSHEAR") & " :\T40|V\-z,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(maxV, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xmaxV, Enum_TypeOfVariable.Length, True) & ")")
                                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then AddLigneNDC(TABW2 & "\T40|V\-y,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(maxVzz, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xmaxVzz, Enum_TypeOfVariable.Length, True) & ")")

                                AddLigneNDC(TABW2 & Bloc.Item("MAXIMALMOMENT") & " :\T40|M\-y,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(maxM, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xmaxM, Enum_TypeOfVariable.Length, True) & ")")
                                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then AddLigneNDC(TABW2 & "\T40|M\-z,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(maxMzz, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xmaxMzz, Enum_TypeOfVariable.Length, True) & ")")

                            Else
                                ' For bending about zz alone, the primary results maxV and maxM
                                ' hold the zz forces, so they are labelled y-shear and z-moment.
                                AddLigneNDC(TABW2 & Bloc.Item("MAXIMALSHEAR") & " :\T40|V\-y,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(maxV, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xmaxV, Enum_TypeOfVariable.Length, True) & ")")
                                AddLigneNDC(TABW2 & Bloc.Item("MAXIMALMOMENT") & " :\T40|M\-z,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(maxM, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xmaxM, Enum_TypeOfVariable.Length, True) & ")")
                            End If


                            SauteLigne()

                            ' Si appuis simples (E1, E2)
                            If (MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported) Then
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    AddLigneNDC(TABW2 & Bloc.Item("REACTIONS") & " :\T40" & Bloc.Item("LEFTEND") & "\T55R\-z,fi,L\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVL, Enum_TypeOfVariable.Force, True))
                                    If MyMember.BendingAxis <> Enum_BendingAxis.yy Then AddLigneNDC(TABW2 & "\T40\T55R\-y,fi,L\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVL_zz, Enum_TypeOfVariable.Force, True))
                                    AddLigneNDC(TABW2 & "\T40" & Bloc.Item("RIGHTEND") & "\T55R\-z,fi,R\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVR, Enum_TypeOfVariable.Force, True))
                                    If MyMember.BendingAxis <> Enum_BendingAxis.yy Then AddLigneNDC(TABW2 & "\T40\T55R\-y,fi,R\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVR_zz, Enum_TypeOfVariable.Force, True))
                                Else
                                    AddLigneNDC(TABW2 & Bloc.Item("REACTIONS") & " :\T40" & Bloc.Item("LEFTEND") & "\T55R\-y,fi,L\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVL, Enum_TypeOfVariable.Force, True))
                                    AddLigneNDC(TABW2 & "\T40" & Bloc.Item("RIGHTEND") & "\T55R\-y,fi,R\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVR, Enum_TypeOfVariable.Force, True))
                                End If
                            Else
                                ' sinon console (C)
                                AddLigneNDC(TABW2 & Bloc.Item("REACTIONS") & " :\T40R\-fi,L\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RVL, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TABW2 & "\T40M\-fi,L\=\T45 = " & GetStringInUnit(MyLoadCase.Total_RML, Enum_TypeOfVariable.Moment, True))
                            End If

                            'tableau
                            If InformationMEMBER.NiveauNDC >= Enum_NiveauDetailNDC.Intermediaire Then

                                ' Tables are written only at detail levels of 1 and above.
                                SauteLigne() 'saute de ligne avant le tableau

                                ' Breaks the page when fewer than four lines remain before the
                                ' 52-line limit, so a header is not left alone at the bottom.
                                If nbLignes + 4 > MAXLIGNEPPAG Then SautePage()

                                ' Single-axis table: five columns of 12 each, V_Width = 60.
                                If MyMember.BendingAxis <> Enum_BendingAxis.BiAxial Then
                                    V = {12, 12, 12, 12, 12}
                                    V_Width = 0
                                    For col = 0 To V.GetUpperBound(0)
                                        V_Width += V(col)
                                    Next

                                    ' Centres the table: 50 - CInt(60 / 2) = 20, formatted "20".
                                    ' Both width sets are even, so CInt never has to round here.
                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(V_Width / 2), "00"))
                                    InitialiseLigne(5, HLIGNEENTETE)
                                    AddCelluleFond(V(0), 15, PositionTexteInCell.Centre, "Section No.")
                                    AddCelluleFond(V(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        AddCelluleFond(V(2), 15, PositionTexteInCell.Centre, "V\-z,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(V(3), 15, PositionTexteInCell.Centre, "V\-z,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                    Else
                                        AddCelluleFond(V(2), 15, PositionTexteInCell.Centre, "V\-y,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(V(3), 15, PositionTexteInCell.Centre, "V\-y,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                    End If
                                    AddCelluleFond(V(4), 15, PositionTexteInCell.Centre, "M (" & tabForceUnits(indForceUnit) & " " & tabLengthUnits(indLengthUnit) & ")")

                                    ' One row per section, numbered from 1, with its position,
                                    ' left and right shear and moment.
                                    For e = 0 To MyLoadCase.xSections.Count - 1

                                        InitialiseLigne(5, HLIGNE)
                                        AddCelluleFond(V(0), 15, PositionTexteInCell.Centre, CStr(e + 1))
                                        AddCellule(V(1), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.xSections.Item(e), Enum_TypeOfVariable.Length, False))

                                        ' The first section has no left shear, and the last
                                        ' section of a simply supported member has no right shear,
                                        ' so those cells show "-".
                                        If e = 0 Then AddCellule(V(2), 15, PositionTexteInCell.Centre, "-") Else AddCellule(V(2), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.VEd(e, 0), Enum_TypeOfVariable.Force, False))
                                        If e = MyLoadCase.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then AddCellule(V(3), 15, PositionTexteInCell.Centre, "-") Else AddCellule(V(3), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.VEd(e, 1), Enum_TypeOfVariable.Force, False))
                                        AddCellule(V(4), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.MEd(e), Enum_TypeOfVariable.Moment, False))

                                        ' After a row, if the page is past 52 lines and rows
                                        ' remain, the table is closed, a new page is started and
                                        ' the header is repeated. After the last row no break is
                                        ' forced here.
                                        If nbLignes > MAXLIGNEPPAG AndAlso e < MyLoadCase.xSections.Count - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(V_Width / 2), "00"))
                                            InitialiseLigne(5, HLIGNEENTETE)
                                            AddCelluleFond(V(0), 15, PositionTexteInCell.Centre, "Section No.")
                                            AddCelluleFond(V(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                                AddCelluleFond(V(2), 15, PositionTexteInCell.Centre, "V\-z,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                                AddCelluleFond(V(3), 15, PositionTexteInCell.Centre, "V\-z,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            Else
                                                AddCelluleFond(V(2), 15, PositionTexteInCell.Centre, "V\-y,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                                AddCelluleFond(V(3), 15, PositionTexteInCell.Centre, "V\-y,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            End If
                                            AddCelluleFond(V(4), 15, PositionTexteInCell.Centre, "M (" & tabForceUnits(indForceUnit) & " " & tabLengthUnits(indLengthUnit) & ")")
                                        End If

                                    Next e

                                    FinTableau()

                                Else 'BiAxial

                                    ' Biaxial table: eight columns of 10 each, V_Width = 80, so
                                    ' the offset is 50 - 40 = 10. The zz shear and moment columns
                                    ' follow the yy ones.
                                    V = {10, 10, 10, 10, 10, 10, 10, 10}
                                    V_Width = 0
                                    For col = 0 To V.GetUpperBound(0)
                                        V_Width += V(col)
                                    Next

                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(V_Width / 2), "00"))
                                    InitialiseLigne(8, HLIGNEENTETE)

                                    AddCelluleFond(V(0), 15, PositionTexteInCell.Centre, "Section No.")
                                    AddCelluleFond(V(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                    AddCelluleFond(V(2), 15, PositionTexteInCell.Centre, "V\-z,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                    AddCelluleFond(V(3), 15, PositionTexteInCell.Centre, "V\-z,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                    AddCelluleFond(V(4), 15, PositionTexteInCell.Centre, "M\-y,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                    AddCelluleFond(V(5), 15, PositionTexteInCell.Centre, "V\-y,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                    AddCelluleFond(V(6), 15, PositionTexteInCell.Centre, "V\-y,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                    AddCelluleFond(V(7), 15, PositionTexteInCell.Centre, "M\-z,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")

                                    For e = 0 To MyLoadCase.xSections.Count - 1

                                        InitialiseLigne(8, HLIGNE)
                                        AddCelluleFond(V(0), 15, PositionTexteInCell.Centre, CStr(e + 1))
                                        AddCellule(V(1), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.xSections.Item(e), Enum_TypeOfVariable.Length, False))

                                        ' The "-" rules for first-section left shear and
                                        ' last-section right shear apply to both the z and y shear
                                        ' columns.
                                        If e = 0 Then AddCellule(V(2), 15, PositionTexteInCell.Centre, "-") Else AddCellule(V(2), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.VEd(e, 0), Enum_TypeOfVariable.Force, False))
                                        If e = MyLoadCase.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then AddCellule(V(3), 15, PositionTexteInCell.Centre, "-") Else AddCellule(V(3), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.VEd(e, 1), Enum_TypeOfVariable.Force, False))
                                        AddCellule(V(4), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.MEd(e), Enum_TypeOfVariable.Moment, False))
                                        If e = 0 Then AddCellule(V(5), 15, PositionTexteInCell.Centre, "-") Else AddCellule(V(5), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.VEd_zz(e, 0), Enum_TypeOfVariable.Force, False))
                                        If e = MyLoadCase.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then AddCellule(V(6), 15, PositionTexteInCell.Centre, "-") Else AddCellule(V(6), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.VEd_zz(e, 1), Enum_TypeOfVariable.Force, False))
                                        AddCellule(V(7), 15, PositionTexteInCell.Centre, GetStringInUnit(MyLoadCase.MEd_zz(e), Enum_TypeOfVariable.Moment, False))

                                        ' Same mid-table page-break rule as the single-axis table,
                                        ' with the eight-column header repeated.
                                        If nbLignes > MAXLIGNEPPAG AndAlso e < MyLoadCase.xSections.Count - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(V_Width / 2), "00"))
                                            InitialiseLigne(8, HLIGNEENTETE)
                                            AddCelluleFond(V(0), 15, PositionTexteInCell.Centre, "Section No.")
                                            AddCelluleFond(V(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(V(2), 15, PositionTexteInCell.Centre, "V\-z,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(V(3), 15, PositionTexteInCell.Centre, "V\-z,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(V(4), 15, PositionTexteInCell.Centre, "M\-y,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(V(5), 15, PositionTexteInCell.Centre, "V\-y,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(V(6), 15, PositionTexteInCell.Centre, "V\-y,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(V(7), 15, PositionTexteInCell.Centre, "M\-z,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                        End If

                                    Next e

                                    FinTableau()

                                End If

                                SauteLigne() 'saute de ligne après le tableau

                                ' f is advanced here when a table was written, and also for
                                ' combinations with no forces; reports below detail level 1 do
                                ' not reach the f < k page-break test.
                                f += 1

                                ' Page break between tables, suppressed once f reaches k.
                                If f < k Then SautePage()

                            End If

                        End If

                    End If
                End If
            Next i

        End If

    End Sub
#End Region

#Region "Message dans le rapport"

    ''' <summary>
    ''' Writes a numbered table caption at indent Pos. A new caption increments nbTableaux first; a
    ''' continuation (lSuite = True) reuses the current number and adds Mots(2) in parentheses.
    ''' Example: from 3, a new caption prints 4, and a following continuation also prints 4.
    ''' </summary>
    Public Sub AddLegendeTableau(ByVal Pos As Integer, ByVal Legende As String, Optional ByVal lSuite As Boolean = False)

        If lSuite = False Then
            nbTableaux += 1
            MyNote.AddLigneInRapport("\L" & Pos & " " & Mots(1) & " " & nbTableaux & " : " & Legende)
        Else
            MyNote.AddLigneInRapport("\L" & Pos & " " & Mots(1) & " " & nbTableaux & " (" & Mots(2) & ") : " & Legende)
        End If

        ' Adds 1.5 to the running line count so the page-break tests, which compare nbLignes with
        ' 52, account for the caption.
        nbLignes += 1.5

    End Sub


#End Region


End Module
