Imports System.Drawing.Printing

Imports VB = Microsoft.VisualBasic

Imports System.Drawing
Imports System.Drawing.Drawing2D

Imports System
Imports System.Windows.Forms


Imports A3C.Mod_Tools
Imports A3C.Mod_Calculation
Imports A3C.Mod_CalculationSheet
Imports A3C.Mod_Analyse2D

Partial Module Mod_CalculationSheet

    ''' <summary>
    ''' Row height passed to InitialiseLigne for the data rows of the per-section tables.
    ''' </summary>

#Region "Constant"
#End Region

#Region "InternalForces"
    ''' <summary>
    ''' Prints one titled block per ULS combination that passes the filter: its formula, axial
    ''' force, extreme shear and moment with positions, and support reactions. At detail level it
    ''' adds a per-section table that is split across pages.
    ''' </summary>
    Private Sub EditionInternalForces(ByVal MyMember As cls_Member)

        '*************************************************
        ' Internal forces
        '*************************************************

        Dim nCmbP As Integer = 0
        ' First pass only counts the combinations that will be printed; its condition must match
        ' the one on the second loop exactly, because nCmbP decides whether a page break follows
        ' each table.
        For j = 0 To MyMember.CombinaisonsELU.Count - 1
            If MyMember.CombinaisonsELU(j).IsChecked Then
                ' In Perso mode a combination is printed only if ULS forces are enabled for the
                ' member and the combination is selected; in every other mode every checked
                ' combination is printed.
                If (InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lForces_ULS AndAlso MyMember.CombinaisonsELU(j).IsSelected) OrElse InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso Then nCmbP += 1
            End If
        Next

        ' With nothing to print, the method returns before loading labels, so no page break or
        ' section title appears.
        If nCmbP = 0 Then Exit Sub

        ' The label dictionary must be filled before the first Bloc lookup on the title line.
        Dim MyfileIF As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCINTERNALFORCES")

        ' On cree le dictionnaire correspondant a la langue choisie
        MyfileIF.CreationBloc(Bloc)

        ' The section always starts on a fresh page under a level-1 title.
        SautePage()
        AddTitre(1, Bloc("INTERNALFORCES"))

        ' These locals are reused for every combination; f and each extreme are reassigned before
        ' they are read.
        Dim Seuil As Double
        Dim f As String = String.Empty
        Dim nCmb As Integer = 0

        Dim ELSsol As cls_LoadCase = Nothing
        Dim Mmax As Double, xMmax As Double, Mmax_zz As Double, xMmax_zz As Double
        Dim Vmax As Double, xVmax As Double, Vmax_zz As Double, xVmax_zz As Double

        For j = 0 To MyMember.CombinaisonsELU.Count - 1

            If MyMember.CombinaisonsELU(j).IsChecked Then

                If (InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lForces_ULS AndAlso MyMember.CombinaisonsELU(j).IsSelected) OrElse InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso Then

                    ' Builds the combination formula as a sum of coefficient and notation terms.
                    ' For example, 1.35 at index 0, 1.5 on a basic live load noted Q1 and 0.9 on
                    ' another case noted W give "1.35G+1.50Q1+0.90W".
                    f = String.Empty
                    Seuil = coefELU(MyMember, MyMember.CombinaisonsELU(j), 0)
                    ' The permanent term G appears only when its coefficient is strictly positive,
                    ' and a coefficient of exactly 1 prints as a bare "G".
                    If Seuil > 0.0# Then
                        If Seuil <> 1.0# Then f &= Format(Seuil, "0.00")
                        f &= "G"
                    End If
                    ' An upper bound above 0 means there are coefficients beyond index 0; these
                    ' indices also index MyMember.LoadCases.
                    If MyMember.CombinaisonsELU(j).Coefficients.GetUpperBound(0) > 0 Then
                        ' The basic live load is written first, so it leads the variable terms
                        ' whatever its index is.
                        Seuil = coefELU(MyMember, MyMember.CombinaisonsELU(j), MyMember.CombinaisonsELU(j).BasicLiveLoad)
                        ' Variable terms are kept when their magnitude exceeds 0.00001; a negative
                        ' one is still joined with "+", giving for example "+-0.50W".
                        If Math.Abs(Seuil) > 0.00001 Then
                            If f <> String.Empty Then f &= "+"
                            If Seuil <> 1.0# Then f &= Format(Seuil, "0.00")
                            f &= MyMember.LoadCases(MyMember.CombinaisonsELU(j).BasicLiveLoad).Notation
                        End If

                        For i = 1 To MyMember.CombinaisonsELU(j).Coefficients.GetUpperBound(0)
                            Seuil = coefELU(MyMember, MyMember.CombinaisonsELU(j), i)
                            ' Skips the basic live load here because it was already written above,
                            ' so it appears only once.
                            If i <> MyMember.CombinaisonsELU(j).BasicLiveLoad Then
                                If Math.Abs(Seuil) > 0.00001 Then
                                    If f <> String.Empty Then f &= "+"
                                    If Seuil <> 1.0# Then f &= Format(Seuil, "0.00")
                                    f &= MyMember.LoadCases(i).Notation
                                End If
                            End If
                        Next
                    End If

                    ' Prefixes the combination name, giving for example "Name = 1.35G+1.50Q1".
                    f = MyMember.CombinaisonsELU(j).Name & " = " & f

                    AddTitre(2, f)

                    ' When the combination carries no forces, a single line is printed, no
                    ' analysis runs, and no table or page break follows; it is still counted in nCmb.
                    If MyMember.CombinaisonsELU(j).CheckIfNoForces Then

                        AddLigneNDC(TABW2 & Bloc("NOFORCE"))
                        nCmb += 1

                    Else

                        ' A fresh object is built from the combination's load case for each
                        ' combination. SectionsDefinition runs before InternalForces, and the
                        ' table later reads xSections, VEd and MEd from this same object.
                        ELSsol = New cls_LoadCase(MyMember.CombinaisonsELU(j).LoadCase)

                        ELSsol.SectionsDefinition(MyMember)
                        ELSsol.InternalForces(MyMember)

                        ' Reports the extreme with the larger magnitude, printed without its sign.
                        ' With Mmax = 40 and Mmin = -55, the report shows 55 at xMmin; on a tie
                        ' the maximum and its position win.
                        If Math.Abs(ELSsol.Mmax) >= Math.Abs(ELSsol.Mmin) Then
                            Mmax = Math.Abs(ELSsol.Mmax)
                            xMmax = ELSsol.xMmax
                        Else
                            Mmax = Math.Abs(ELSsol.Mmin)
                            xMmax = ELSsol.xMmin
                        End If
                        ' Shear extremes are chosen by the same magnitude rule as the moment.
                        If Math.Abs(ELSsol.Vmax) >= Math.Abs(ELSsol.Vmin) Then
                            Vmax = Math.Abs(ELSsol.Vmax)
                            xVmax = ELSsol.xVmax
                        Else
                            Vmax = Math.Abs(ELSsol.Vmin)
                            xVmax = ELSsol.xVmin
                        End If
                        ' The second-axis analysis runs only for biaxial bending. The _zz locals
                        ' are set only here and read only under the same condition, so values from
                        ' an earlier combination never reach the output.
                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then

                            ' With more than two lateral-restraint positions, the 2D elastic
                            ' analysis is used; otherwise InternalForces_zz is called directly.
                            If MyMember.LateralRestraints.xSections.Count > 2 Then
                                ElasticAnalysis2D_zz(MyMember, MyMember.Section, ELSsol, frm_MAIN.txt_TagAnalyse2D)
                            Else
                                ' The support type is forced to SimplySupported only around this
                                ' call and restored right after. Later lines, such as the
                                ' right-end reaction choice and the table dashes, must still see
                                ' the member's own support type.
                                Dim TypeOfSupport0 As Enum_TypeOfSupport = MyMember.TypeOfSupport
                                MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                                ELSsol.InternalForces_zz(MyMember)
                                MyMember.TypeOfSupport = TypeOfSupport0
                            End If

                            ' The second-axis moment and shear extremes follow the same
                            ' larger-magnitude rule as the main axis.
                            If Math.Abs(ELSsol.Mmax_zz) >= Math.Abs(ELSsol.Mmin_zz) Then
                                Mmax_zz = Math.Abs(ELSsol.Mmax_zz)
                                xMmax_zz = ELSsol.xMmax_zz
                            Else
                                Mmax_zz = Math.Abs(ELSsol.Mmin_zz)
                                xMmax_zz = ELSsol.xMmin_zz
                            End If
                            If Math.Abs(ELSsol.Vmax_zz) >= Math.Abs(ELSsol.Vmin_zz) Then
                                Vmax_zz = Math.Abs(ELSsol.Vmax_zz)
                                xVmax_zz = ELSsol.xVmax_zz
                            Else
                                Vmax_zz = Math.Abs(ELSsol.Vmin_zz)
                                xVmax_zz = ELSsol.xVmin_zz
                            End If
                        End If

                        ' The axial force is read from the combination's own load case, not from
                        ' the newly analysed object. The backslash sequences are layout codes
                        ' passed through AddLigneNDC unchanged.
                        AddLigneNDC(TABW2 & Bloc("NORMALFORCE") & " :\T40N\-Ed\=\T45 = " & GetStringInUnit(MyMember.CombinaisonsELU(j).LoadCase.AxialForce, Enum_TypeOfVariable.Force))
                        ' For yy and biaxial members, the main results carry z-shear and y-moment
                        ' labels, and biaxial adds the y-shear and z-moment lines. For zz members,
                        ' the same main values carry y-shear and z-moment labels.
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            AddLigneNDC(TABW2 & Bloc("MAXIMALSHEAR") & " :\T40|V\-z,Ed\=|\-max\=\T45 = " & GetStringInUnit(Vmax, Enum_TypeOfVariable.Force) & " (x = " & GetStringInUnit(xVmax, Enum_TypeOfVariable.Length) & ")")
                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                AddLigneNDC("\T40|V\-y,Ed\=|\-max\=\T45 = " & GetStringInUnit(Vmax_zz, Enum_TypeOfVariable.Force) & " (x = " & GetStringInUnit(xVmax_zz, Enum_TypeOfVariable.Length) & ")")
                            End If

                            AddLigneNDC(TABW2 & Bloc("MAXIMALMOMENT") & " :\T40|M\-y,Ed\=|\-max\=\T45 = " & GetStringInUnit(Mmax, Enum_TypeOfVariable.Moment) & " (x = " & GetStringInUnit(xMmax, Enum_TypeOfVariable.Length) & ")")
                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                AddLigneNDC("\T40|M\-z,Ed\=|\-max\=\T45 = " & GetStringInUnit(Mmax_zz, Enum_TypeOfVariable.Moment) & " (x = " & GetStringInUnit(xMmax_zz, Enum_TypeOfVariable.Length) & ")")
                            End If
                        Else
                            AddLigneNDC(TABW2 & Bloc("MAXIMALSHEAR") & " :\T40|V\-y,Ed\=|\-max\=\T45 = " & GetStringInUnit(Vmax, Enum_TypeOfVariable.Force) & " (x = " & GetStringInUnit(xVmax, Enum_TypeOfVariable.Length) & ")")

                            AddLigneNDC(TABW2 & Bloc("MAXIMALMOMENT") & " :\T40|M\-z,Ed\=|\-max\=\T45 = " & GetStringInUnit(Mmax, Enum_TypeOfVariable.Moment) & " (x = " & GetStringInUnit(xMmax, Enum_TypeOfVariable.Length) & ")")
                        End If
                        ' A blank line separates the extreme values from the reactions.
                        SauteLigne()
                        ' The reaction label depends on orientation (VREACTIONS when Horizontal,
                        ' HREACTIONS otherwise), while the axis subscript follows the bending axis
                        ' as above.
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                                AddLigneNDC(TABW2 & Bloc("VREACTIONS") & " :\T40" & Bloc("LEFTEND") & "\T55R\-z,L\=\T45 = " & GetStringInUnit(ELSsol.Total_RVL, Enum_TypeOfVariable.Force))
                            Else
                                AddLigneNDC(TABW2 & Bloc("HREACTIONS") & " :\T40" & Bloc("LEFTEND") & "\T55R\-z,L\=\T45 = " & GetStringInUnit(ELSsol.Total_RVL, Enum_TypeOfVariable.Force))
                            End If
                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then AddLigneNDC("\T55R\-y,L\=\T45 = " & GetStringInUnit(ELSsol.Total_RVL_zz, Enum_TypeOfVariable.Force))
                        Else
                            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                                AddLigneNDC(TABW2 & Bloc("VREACTIONS") & " :\T40" & Bloc("LEFTEND") & "\T55R\-y,L\=\T45 = " & GetStringInUnit(ELSsol.Total_RVL, Enum_TypeOfVariable.Force))
                            Else
                                AddLigneNDC(TABW2 & Bloc("HREACTIONS") & " :\T40" & Bloc("LEFTEND") & "\T55R\-y,L\=\T45 = " & GetStringInUnit(ELSsol.Total_RVL, Enum_TypeOfVariable.Force))
                            End If
                        End If
                        ' A right-end reaction is printed only for simply supported members; any
                        ' other support type prints the left-end moment Total_RML instead.
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                AddLigneNDC(TABW2 & "\T40" & Bloc("RIGHTEND") & "\T55R\-z,R\=\T45 = " & GetStringInUnit(ELSsol.Total_RVR, Enum_TypeOfVariable.Force))
                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then AddLigneNDC("\T55R\-y,R\=\T45 = " & GetStringInUnit(ELSsol.Total_RVR_zz, Enum_TypeOfVariable.Force))
                            Else
                                AddLigneNDC(TABW2 & "\T40" & Bloc("RIGHTEND") & "\T55R\-y,R\=\T45 = " & GetStringInUnit(ELSsol.Total_RVR, Enum_TypeOfVariable.Force))
                            End If

                        Else
                            AddLigneNDC(TABW2 & "\T40M\-L\=\T45 = " & GetStringInUnit(ELSsol.Total_RML, Enum_TypeOfVariable.Moment))
                        End If

                        ' The per-section table is printed only at Detail level or higher, based
                        ' on the enum ordering.
                        If InformationMEMBER.NiveauNDC >= Enum_NiveauDetailNDC.Detaillee Then

                            SauteLigne()
                            ' Starts a new page if the header and a few rows would not fit. For
                            ' example, at nbLignes = 49, 49 + 4 = 53 > 52, so the page breaks
                            ' first.
                            If nbLignes + 4 > MAXLIGNEPPAG Then SautePage()

                            ' Uniaxial members get a five-column table, and biaxial members an
                            ' eight-column table that adds the second-axis shears and moment.
                            If MyMember.BendingAxis <> Enum_BendingAxis.BiAxial Then

                                Dim w() As Integer = {12, 12, 12, 12, 12}

                                Dim LargeurTotale As Integer = 0
                                For i = 0 To w.GetUpperBound(0)
                                    LargeurTotale += w(i)
                                Next

                                ' Centres the table: five columns of 12 give 60, and 50 - CInt(60
                                ' / 2) = 20, so the line is "\TABLEAU 20".
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                ' Opens the header row with as many cells as the w array holds;
                                ' the count must match the number of cells added after it.
                                InitialiseLigne(5, HLIGNEENTETE)

                                AddCelluleFond(w(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(w(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                ' The shear column labels use z for yy bending and y for zz
                                ' bending, matching the summary lines above.
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    AddCelluleFond(w(2), 15, PositionTexteInCell.Centre, "V\-z,L\= (" & tabForceUnits(indForceUnit) & ")")
                                    AddCelluleFond(w(3), 15, PositionTexteInCell.Centre, "V\-z,R\= (" & tabForceUnits(indForceUnit) & ")")
                                Else
                                    AddCelluleFond(w(2), 15, PositionTexteInCell.Centre, "V\-y,L\= (" & tabForceUnits(indForceUnit) & ")")
                                    AddCelluleFond(w(3), 15, PositionTexteInCell.Centre, "V\-y,R\= (" & tabForceUnits(indForceUnit) & ")")
                                End If
                                AddCelluleFond(w(4), 15, PositionTexteInCell.Gauche, "M (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")

                                ' One row per analysed section, numbered from 1; x is shown in the
                                ' current length unit without a unit suffix.
                                For i = 0 To ELSsol.xSections.Count - 1

                                    InitialiseLigne(5, HLIGNE)

                                    AddCelluleFond(w(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                    AddCellule(w(1), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.xSections(i), Enum_TypeOfVariable.Length, False))

                                    ' Column 0 of VEd feeds the L column. The first section always
                                    ' shows "-" there.
                                    If i = 0 Then
                                        AddCellule(w(2), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(w(2), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.VEd(i, 0), Enum_TypeOfVariable.Force, False))
                                    End If

                                    ' Column 1 of VEd feeds the R column. The last section shows
                                    ' "-" only for simply supported members; otherwise its value
                                    ' is printed.
                                    If i = ELSsol.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(w(3), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(w(3), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.VEd(i, 1), Enum_TypeOfVariable.Force, False))
                                    End If
                                    AddCellule(w(4), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.MEd(i), Enum_TypeOfVariable.Moment, False))

                                    ' Once the page passes 52 lines and rows remain, the table is
                                    ' closed, a page is started, and the table is reopened with
                                    ' the same offset and a repeated header. After the last row no
                                    ' break is made, and FinTableau below closes the table.
                                    If nbLignes > MAXLIGNEPPAG Then
                                        If i < ELSsol.xSections.Count - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                            InitialiseLigne(5, HLIGNEENTETE)

                                            AddCelluleFond(w(0), 15, PositionTexteInCell.Centre, "Section No.")
                                            AddCelluleFond(w(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                                AddCelluleFond(w(2), 15, PositionTexteInCell.Centre, "V\-z,L\= (" & tabForceUnits(indForceUnit) & ")")
                                                AddCelluleFond(w(3), 15, PositionTexteInCell.Centre, "V\-z,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            Else
                                                AddCelluleFond(w(2), 15, PositionTexteInCell.Centre, "V\-y,L\= (" & tabForceUnits(indForceUnit) & ")")
                                                AddCelluleFond(w(3), 15, PositionTexteInCell.Centre, "V\-y,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            End If
                                            AddCelluleFond(w(4), 15, PositionTexteInCell.Gauche, "M (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                        End If

                                    End If
                                Next
                                ' Closes the table, whether it fitted on one page or continued
                                ' after breaks.
                                FinTableau()
                            Else
                                ' Eight columns of 10 give 80, so the offset is 50 - 40 = 10.
                                Dim w() As Integer = {10, 10, 10, 10, 10, 10, 10, 10}

                                Dim LargeurTotale As Integer = 0
                                For i = 0 To w.GetUpperBound(0)
                                    LargeurTotale += w(i)
                                Next

                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                InitialiseLigne(8, HLIGNEENTETE)

                                AddCelluleFond(w(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(w(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                ' The first shear pair and moment are the main-axis results (z
                                ' shears, M_y); the second set comes from the _zz arrays (y
                                ' shears, M_z).
                                AddCelluleFond(w(2), 15, PositionTexteInCell.Centre, "V\-z,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(w(3), 15, PositionTexteInCell.Centre, "V\-z,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(w(4), 15, PositionTexteInCell.Gauche, "M\-y\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(w(5), 15, PositionTexteInCell.Centre, "V\-y,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(w(6), 15, PositionTexteInCell.Centre, "V\-y,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(w(7), 15, PositionTexteInCell.Gauche, "M\-z\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")

                                ' Biaxial rows use the same dash rules as the uniaxial table,
                                ' applied separately to VEd and VEd_zz.
                                For i = 0 To ELSsol.xSections.Count - 1

                                    InitialiseLigne(8, HLIGNE)

                                    AddCelluleFond(w(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                    AddCellule(w(1), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.xSections(i), Enum_TypeOfVariable.Length, False))

                                    If i = 0 Then
                                        AddCellule(w(2), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(w(2), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.VEd(i, 0), Enum_TypeOfVariable.Force, False))
                                    End If

                                    If i = ELSsol.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(w(3), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(w(3), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.VEd(i, 1), Enum_TypeOfVariable.Force, False))
                                    End If

                                    AddCellule(w(4), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.MEd(i), Enum_TypeOfVariable.Moment, False))

                                    ' The first section has no value in the left y-shear column,
                                    ' as with the main axis.
                                    If i = 0 Then
                                        AddCellule(w(5), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(w(5), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.VEd_zz(i, 0), Enum_TypeOfVariable.Force, False))
                                    End If

                                    ' The right y-shear of the last section is blanked only for
                                    ' simply supported members, using the restored support type.
                                    If i = ELSsol.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(w(6), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(w(6), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.VEd_zz(i, 1), Enum_TypeOfVariable.Force, False))
                                    End If

                                    AddCellule(w(7), 15, PositionTexteInCell.Centre, GetStringInUnit(ELSsol.MEd_zz(i), Enum_TypeOfVariable.Moment, False))

                                    ' Same continuation rule as the uniaxial table, repeating the
                                    ' eight-column header on each new page.
                                    If nbLignes > MAXLIGNEPPAG Then
                                        If i < ELSsol.xSections.Count - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                            InitialiseLigne(8, HLIGNEENTETE)

                                            AddCelluleFond(w(0), 15, PositionTexteInCell.Centre, "Section No.")
                                            AddCelluleFond(w(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(w(2), 15, PositionTexteInCell.Centre, "V\-z,L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(w(3), 15, PositionTexteInCell.Centre, "V\-z,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(w(4), 15, PositionTexteInCell.Gauche, "M\-y\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(w(5), 15, PositionTexteInCell.Centre, "V\-y,L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(w(6), 15, PositionTexteInCell.Centre, "V\-y,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(w(7), 15, PositionTexteInCell.Gauche, "M\-z\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                        End If

                                    End If
                                Next
                                FinTableau()
                            End If

                            ' A blank line follows the table before any page break.
                            SauteLigne()

                            ' nCmb counts combinations that reached this table, and those without forces. A page break
                            ' separates them from the next one until the count reaches nCmbP, so
                            ' no break follows the last counted combination.
                            nCmb += 1
                            If nCmb < nCmbP Then SautePage()
                        End If

                    End If

                End If

            End If
        Next

    End Sub
#End Region

End Module
