Imports Quavovik.LTBN.Code20022Annexes
Imports Elnevik.Analys2D.Model

Partial Module Mod_CalculationSheet


    ''' <summary>
    ''' Height of a data row, passed to InitialiseLigne. Header rows use the taller HLIGNEENTETE.
    ''' </summary>

#Region "Road Tunnel"


    ''' <summary>
    ''' Prints the factors in a fixed order: loads, resistance, composite, fire, then the options.
    ''' Each group ends with SauteLigne so the groups stay separated. Every key read below must
    ''' exist in the #NDCGAMMA block, or the Dictionary indexer throws KeyNotFoundException.
    ''' </summary>
    Private Sub EditionCoefficientsGamma(ByVal MyMember As cls_Member)

        Dim MyLibelles As New Dictionary(Of String, String)
        Dim Mf As New cls_LinesOfFile(Mod_Tools.GetLanguageNDCFileName(), "#NDCGAMMA")
        ' CreationBloc fills MyLibelles from the #NDCGAMMA block of the file for the current
        ' language. The lookups below rely on it having run first.
        Mf.CreationBloc(MyLibelles)

        AddTitre(2, MyLibelles("PARTIALFACTORS"))
        ' Values are formatted with "0.00", so a factor of 1.5 prints as 1.50 and 1.355 rounds to
        ' 1.36.
        AddLigneNDC(TABW2 & MyLibelles("LOADS") & " :\T45\Sg\s\-G,sup\=" & TAB02 & " = " &
        Format(MyMember.Gamma.GammaGSup, "0.00"))

        AddLigneNDC("\T45\Sg\s\-G,inf\=" & TAB02 & " = " & Format(MyMember.Gamma.GammaGInf, "0.00"))
        AddLigneNDC("\T45\Sg\s\-Q\=" & TAB02 & " = " & Format(MyMember.Gamma.GammaQ, "0.00"))
        SauteLigne()

        AddLigneNDC(TABW2 & MyLibelles("RESISTANCE") & " :\T45\Sg\s\-M0\=" & TAB02 & " = " &
        Format(MyMember.Gamma.GammaM0, "0.00"))
        AddLigneNDC("\T45\Sg\s\-M1\=" & TAB02 & " = " & Format(MyMember.Gamma.GammaM1, "0.00"))

        SauteLigne()
        ' Any element type other than Steel gets the concrete and reinforcement factors, not just
        ' one named composite type.
        If MyMember.ElementType <> Enum_ElementTypes.Steel Then
            AddLigneNDC(TABW2 & MyLibelles("COMPOSITE") & " :\T45\Sg\s\-s\=" & TAB02 & " = " &
            Format(MyMember.Gamma.Gammas, "0.00"))
            AddLigneNDC("\T45\Sg\s\-c\=" & TAB02 & " = " & Format(MyMember.Gamma.Gammac, "0.00"))
            SauteLigne()
        End If

        ' The three fire material factors (concrete, steel, reinforcing bars) are printed only
        ' when a fire calculation is enabled for the member.
        If MyMember.Fire.lCalculation Then
            AddLigneNDC(TABW2 & MyLibelles("FIRE") & " :\T45\Sg\s\-M,fi,c\=" & TAB02 & " = " & Format(MyMember.Gamma.GammaMfi_concrete, "0.00"))
            AddLigneNDC("\T45\Sg\s\-M,fi,a\=" & TAB02 & " = " & Format(MyMember.Gamma.GammaMfi_steel, "0.00"))
            AddLigneNDC("\T45\Sg\s\-M,fi,s\=" & TAB02 & " = " & Format(MyMember.Gamma.GammaMfi_reinforcingbars, "0.00"))
            SauteLigne()
        End If

        ' This second blank line, on top of the one that closes the last group, separates the
        ' factors from the design options.
        SauteLigne()
        If MyMember.ECFactors.lMax2Variables Then
            AddLigneNDC(TABW2 & MyLibelles("GENERATION"))
            SauteLigne()
        End If
        ' Only the Eurocodes recommended values print "without". Every other setting of
        ' RecommendedValues prints the French annexes label.
        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            AddLigneNDC(TABW2 & MyLibelles("NATIONALANNEXES") & ": " & TAB02 & MyLibelles("WITHOUT"))
        Else
            AddLigneNDC(TABW2 & MyLibelles("NATIONALANNEXES") & ": " & TAB02 & MyLibelles("FRENCHANNEXES"))
        End If
        SauteLigne()


        ' Any value other than Exact is reported as simplified.
        If MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Exact Then
            AddLigneNDC(TABW2 & MyLibelles("PLASTICMOMENT") & ": " & MyLibelles("EXACT"))
        Else
            AddLigneNDC(TABW2 & MyLibelles("PLASTICMOMENT") & ": " & MyLibelles("SIMPLIFIED"))
        End If
        SauteLigne()


        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                AddLigneNDC(TABW2 & MyLibelles("BENDING") & " " & MyLibelles("CLAUSE") & " 6.3.2.2 (EN 1993-1-1)")
            Else
                AddLigneNDC(TABW2 & MyLibelles("BENDING") & " " & MyLibelles("CLAUSE") & " 6.3.2.3 (EN 1993-1-1)")
            End If
            SauteLigne()

            If MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                AddLigneNDC(TABW2 & MyLibelles("INTERACTION") & " k\-ij\= " & MyLibelles("USING") & ": " & TAB02 & MyLibelles("ANNEX") & " A")
            Else
                AddLigneNDC(TABW2 & MyLibelles("INTERACTION") & " k\-ij\= " & MyLibelles("USING") & ": " & TAB02 & MyLibelles("ANNEX") & " B")
            End If
            SauteLigne()
        End If

        ' The shear factor eta is printed for every element type.
        AddLigneNDC(TABW2 & MyLibelles("SHEAR") & ":" & TAB02 & "\Sh\s = " & Format(MyMember.ECFactors.Eta, "0.00"))
        SauteLigne()

        ' Deflection and vibration limits are reported only for steel members.
        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            If MyMember.ECFactors.DeflectionsCheck Then
                ' The limit in cm is Length / WmaxLim * 100. For example, Length 6 and WmaxLim 250
                ' give 6 / 250 * 100 = 2.4. Because this is Double division, a zero limit yields
                ' infinity instead of an exception.
                AddLigneNDC(TABW2 & MyLibelles("LIMITDEFLECTIONS") & ": " & TAB02 & "w\-max\= <= L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & GetStringInUnit(MyMember.Length / MyMember.ECFactors.WmaxLim * 100, Enum_TypeOfVariable.None, False) & " cm")
                AddLigneNDC(TAB02 & "w\-3\= <= L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & GetStringInUnit(MyMember.Length / MyMember.ECFactors.W3Lim * 100, Enum_TypeOfVariable.None, False) & " cm")
            Else
                AddLigneNDC(TABW2 & MyLibelles("NODEFLECTIONSCHECKING"))
            End If
            SauteLigne()

            ' When vibrations are checked, the frequency limit and the share of live load are
            ' printed. LiveLoadsPercent is formatted with "0", so 30.4 prints 30%.
            If MyMember.ECFactors.VibrationsCheck Then
                AddLigneNDC(TABW2 & MyLibelles("LIMITFREQUENCIES") & ": " & TAB02 & "f >= f\-lim\= = " & Format(MyMember.ECFactors.FLim, "0.00") & " Hz")
                AddLigneNDC(TAB02 & MyLibelles("LIVELOAD") & ": " & Format(MyMember.ECFactors.LiveLoadsPercent, "0") & "% ")
            Else
                AddLigneNDC(TABW2 & MyLibelles("NOVIBRATIONSCHECKING"))
            End If
        End If

        ' Empties the label dictionary once the section is written.
        MyLibelles.Clear()
    End Sub

    'Edition récapitulative des combinaisons ELU-ELS-ELF
    Private Sub EditionCombination(ByVal MyMember As cls_Member)

        ' Loads labels from the #NDCCOMBINATION block, then writes up to three tables (ULS, SLS,
        ' FLS) with identical columns and the same page-break logic. Each row shows the
        ' combination formula rebuilt from the coefficients returned by coefELU, coefELS or
        ' coefELF.
        Dim MyLibelles As New Dictionary(Of String, String)
        Dim Mf As New cls_LinesOfFile(Mod_Tools.GetLanguageNDCFileName(), "#NDCCOMBINATION")
        Mf.CreationBloc(MyLibelles)

        Dim Coef As Double
        Dim Titre As String

        ' The section heading is printed once, by the first branch whose table is printed below,
        ' using the same conditions. If none qualifies, no heading is written.
        If MyMember.CombinaisonsELU.Count > 0 AndAlso MyMember.NDCperso.lParam_Combinations_ULS Then

            AddTitre(2, MyLibelles("COMBINATIONS"))

        ElseIf MyMember.CombinaisonsELS.Count > 0 AndAlso MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.NDCperso.lParam_Combinations_SLS Then

            AddTitre(2, MyLibelles("COMBINATIONS"))


        ElseIf MyMember.Fire.lCalculation AndAlso MyMember.CombinaisonsELF.Count > 0 AndAlso MyMember.NDCperso.lParam_Combinations_FIRE Then

            AddTitre(2, MyLibelles("COMBINATIONS"))

        End If

        ' Column widths for No., name, description, formula and calculated flag. They sum to 88.
        Dim TabLargeur(0 To 4) As Integer
        TabLargeur(0) = 8
        TabLargeur(1) = 15
        TabLargeur(2) = 30
        TabLargeur(3) = 25
        TabLargeur(4) = 10

        'Détermination de la largeur totale du tableau 
        Dim largeurtotaleTableau As Integer
        ' The total width is used only to centre the table on the line.
        For i As Integer = 0 To TabLargeur.GetUpperBound(0) Step 1
            largeurtotaleTableau += TabLargeur(i)
        Next

        'rajouter des pages si nécsssaire car le tableau peut être long et être coupé sur 2 pages 
        'Exemple du tunnel avec énormément de charges
        If MyMember.CombinaisonsELU.Count > 0 AndAlso MyMember.NDCperso.lParam_Combinations_ULS Then

            AddTitre(3, MyLibelles("ULS"))
            ' Checks for room before the table starts. At nbLignes 49, 49 + 4 = 53 > 52, so the
            ' page breaks first. At 48 the sum is 52 and the table starts on the current page.
            If nbLignes + 4 > MAXLIGNEPPAG Then
                SautePage()
            End If
            ' The offset centres the table. With a total of 88: 50 - CInt(88 / 2) = 6, formatted
            ' "00", gives "\TABLEAU 06".
            AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurtotaleTableau / 2), "00"))

            ' Five cells per row. Header cells use AddCelluleFond and data cells use AddCellule.
            InitialiseLigne(5, Mod_CalculationSheet.HLIGNEENTETE)
            AddCelluleFond(TabLargeur(0), 15, PositionTexteInCell.Centre, "No.")
            AddCelluleFond(TabLargeur(1), 15, PositionTexteInCell.Centre, MyLibelles("NAME"))
            AddCelluleFond(TabLargeur(2), 15, PositionTexteInCell.Centre, MyLibelles("DESCRIPTION"))
            AddCelluleFond(TabLargeur(3), 15, PositionTexteInCell.Centre, MyLibelles("COMBINATION"))
            AddCelluleFond(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("CALCULATION"))

            Titre = String.Empty
            'affichage ligne par ligne
            For i As Integer = 0 To MyMember.CombinaisonsELU.Count - 1 Step 1

                InitialiseLigne(5, Mod_CalculationSheet.HLIGNE)

                ' Rows are numbered from 1, although the list is indexed from 0.
                AddCellule(TabLargeur(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                AddCellule(TabLargeur(1), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELU.Item(i).Name)
                AddCellule(TabLargeur(2), 15, PositionTexteInCell.Gauche, MyMember.CombinaisonsELU.Item(i).Description)

                'permanent loads
                Titre = String.Empty
                ' Coefficient index 0 is the permanent load G. In ULS, G is left out when its
                ' coefficient is 0 or less. A coefficient of exactly 1 prints a bare "G", and 1.35
                ' prints "1.35G".
                Coef = coefELU(MyMember, MyMember.CombinaisonsELU.Item(i), 0)
                If Coef > 0 Then
                    If Coef <> 1 Then Titre = Format(Coef, "0.00")
                    Titre = Titre & "G"
                End If

                ' Indices 1 to the upper bound of Coefficients are the variable loads, and each
                ' index also selects the matching entry in LoadCases. With an upper bound of 0 the
                ' formula holds only G.
                If MyMember.CombinaisonsELU.Item(i).Coefficients.GetUpperBound(0) > 0 Then

                    'cas 1 : charge d'exploitation principale 
                    Coef = coefELU(MyMember, MyMember.CombinaisonsELU.Item(i), MyMember.CombinaisonsELU.Item(i).BasicLiveLoad)
                    ' The basic live load is written first, then the others in index order,
                    ' skipping it. Terms with a magnitude below 1e-5 are left out. Example: G at
                    ' 1.35, BasicLiveLoad 2 at 1.5 with notation Q2, and index 1 at 1.05 with
                    ' notation Q1 give "1.35G+1.50Q2+1.05Q1".
                    If Math.Abs(Coef) > 0.00001 Then
                        ' The "+" goes in only when a term is already present, so a formula
                        ' without G does not start with "+".
                        If Titre <> String.Empty Then Titre = Titre & "+"
                        ' The comparison with 1 is exact: only a coefficient of exactly 1 prints
                        ' the notation alone.
                        If Coef <> 1 Then Titre = Titre & Format(Coef, "0.00")
                        Titre = Titre & MyMember.LoadCases.Item(MyMember.CombinaisonsELU.Item(i).BasicLiveLoad).Notation
                    End If


                    'cas 2 : charges variables 
                    For j As Integer = 1 To MyMember.CombinaisonsELU.Item(i).Coefficients.GetUpperBound(0) Step 1
                        Coef = coefELU(MyMember, MyMember.CombinaisonsELU.Item(i), j)
                        If j <> MyMember.CombinaisonsELU.Item(i).BasicLiveLoad AndAlso Math.Abs(Coef) > 0.00001 Then
                            If Titre <> String.Empty Then Titre = Titre & "+"
                            If Coef <> 1 Then Titre = Titre & Format(Coef, "0.00")
                            Titre = Titre & MyMember.LoadCases.Item(j).Notation
                        End If
                    Next j
                End If

                AddCellule(TabLargeur(3), 15, PositionTexteInCell.Gauche, Titre)
                ' The last column shows YES or NO depending on the combination's IsChecked flag.
                If MyMember.CombinaisonsELU.Item(i).IsChecked Then
                    AddCellule(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("YES"))
                Else
                    AddCellule(TabLargeur(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, MyLibelles("NO"))
                End If

                ' Once nbLignes passes 52, the table is closed, a page break is inserted, and the
                ' table is reopened with the same offset and header. The i test skips this after
                ' the last row, which would otherwise leave an empty continued table.
                If nbLignes > MAXLIGNEPPAG AndAlso i < MyMember.CombinaisonsELU.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurtotaleTableau / 2), "00"))


                    InitialiseLigne(5, Mod_CalculationSheet.HLIGNEENTETE)
                    AddCelluleFond(TabLargeur(0), 15, PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(TabLargeur(1), 15, PositionTexteInCell.Centre, MyLibelles("NAME"))
                    AddCelluleFond(TabLargeur(2), 15, PositionTexteInCell.Centre, MyLibelles("DESCRIPTION"))
                    AddCelluleFond(TabLargeur(3), 15, PositionTexteInCell.Centre, MyLibelles("COMBINATION"))
                    AddCelluleFond(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("CALCULATION"))
                End If

            Next
            FinTableau()
        End If

        ' The SLS table is printed only for steel members whose report option is on.
        If MyMember.CombinaisonsELS.Count > 0 AndAlso MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.NDCperso.lParam_Combinations_SLS Then

            AddTitre(3, MyLibelles("SLS"))
            If nbLignes + 4 > MAXLIGNEPPAG Then
                SautePage()
            End If
            AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurtotaleTableau / 2), "00"))

            InitialiseLigne(5, Mod_CalculationSheet.HLIGNEENTETE)
            AddCelluleFond(TabLargeur(0), 15, PositionTexteInCell.Centre, "No.")
            AddCelluleFond(TabLargeur(1), 15, PositionTexteInCell.Centre, MyLibelles("NAME"))
            AddCelluleFond(TabLargeur(2), 15, PositionTexteInCell.Centre, MyLibelles("DESCRIPTION"))
            AddCelluleFond(TabLargeur(3), 15, PositionTexteInCell.Centre, MyLibelles("COMBINATION"))
            AddCelluleFond(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("CALCULATION"))

            Titre = String.Empty
            For i As Integer = 0 To MyMember.CombinaisonsELS.Count - 1 Step 1

                InitialiseLigne(5, Mod_CalculationSheet.HLIGNE)

                AddCellule(TabLargeur(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                AddCellule(TabLargeur(1), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELS.Item(i).Name)
                AddCellule(TabLargeur(2), 15, PositionTexteInCell.Gauche, MyMember.CombinaisonsELS.Item(i).Description)

                'permanent loads
                Titre = String.Empty
                ' Unlike the ULS table, G is always written here, whatever its coefficient, so a
                ' coefficient of 0 would appear as "0.00G". Since Titre is never empty after this
                ' line, every variable term that follows is preceded by "+".
                Coef = coefELS(MyMember, MyMember.CombinaisonsELS.Item(i), 0)
                If Coef <> 1 Then Titre = Format(Coef, "0.00")
                Titre = Titre & "G"

                If MyMember.CombinaisonsELS.Item(i).Coefficients.GetUpperBound(0) > 0 Then

                    'cas 1 : charge d'exploitation principale 
                    Coef = coefELS(MyMember, MyMember.CombinaisonsELS.Item(i), MyMember.CombinaisonsELS.Item(i).BasicLiveLoad)
                    If Math.Abs(Coef) > 0.00001 Then
                        If Titre <> String.Empty Then Titre = Titre & "+"
                        If Coef <> 1 Then Titre = Titre & Format(Coef, "0.00")
                        Titre = Titre & MyMember.LoadCases.Item(MyMember.CombinaisonsELS.Item(i).BasicLiveLoad).Notation
                    End If


                    'cas 2 : charges variables 
                    For j As Integer = 1 To MyMember.CombinaisonsELS.Item(i).Coefficients.GetUpperBound(0) Step 1
                        Coef = coefELS(MyMember, MyMember.CombinaisonsELS.Item(i), j)
                        If j <> MyMember.CombinaisonsELS.Item(i).BasicLiveLoad AndAlso Math.Abs(Coef) > 0.00001 Then
                            If Titre <> String.Empty Then Titre = Titre & "+"
                            If Coef <> 1 Then Titre = Titre & Format(Coef, "0.00")
                            Titre = Titre & MyMember.LoadCases.Item(j).Notation
                        End If
                    Next j
                End If

                AddCellule(TabLargeur(3), 15, PositionTexteInCell.Gauche, Titre)
                ' Same YES or NO flag as in the ULS table, with the Else on one line.
                If MyMember.CombinaisonsELS.Item(i).IsChecked Then
                    AddCellule(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("YES"))
                Else : AddCellule(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("NO"))
                End If

                ' Same page-break rule as the ULS table: a break after more than 52 lines, but
                ' never after the last row.
                If nbLignes > MAXLIGNEPPAG AndAlso i < MyMember.CombinaisonsELS.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurtotaleTableau / 2), "00"))


                    InitialiseLigne(5, Mod_CalculationSheet.HLIGNEENTETE)
                    AddCelluleFond(TabLargeur(0), 15, PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(TabLargeur(1), 15, PositionTexteInCell.Centre, MyLibelles("NAME"))
                    AddCelluleFond(TabLargeur(2), 15, PositionTexteInCell.Centre, MyLibelles("DESCRIPTION"))
                    AddCelluleFond(TabLargeur(3), 15, PositionTexteInCell.Centre, MyLibelles("COMBINATION"))
                    AddCelluleFond(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("CALCULATION"))
                End If

            Next
            FinTableau()
        End If

        ' The fire table also requires a fire calculation on the member, besides a non-empty list
        ' and its report option.
        If MyMember.Fire.lCalculation AndAlso MyMember.CombinaisonsELF.Count > 0 AndAlso MyMember.NDCperso.lParam_Combinations_FIRE Then

            AddTitre(3, MyLibelles("FLS"))

            If nbLignes + 4 > MAXLIGNEPPAG Then
                SautePage()
            End If
            AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurtotaleTableau / 2), "00"))

            InitialiseLigne(5, HLIGNEENTETE)
            AddCelluleFond(TabLargeur(0), 15, PositionTexteInCell.Centre, "No.")
            AddCelluleFond(TabLargeur(1), 15, PositionTexteInCell.Centre, MyLibelles("NAME"))
            AddCelluleFond(TabLargeur(2), 15, PositionTexteInCell.Centre, MyLibelles("DESCRIPTION"))
            AddCelluleFond(TabLargeur(3), 15, PositionTexteInCell.Centre, MyLibelles("COMBINATION"))
            AddCelluleFond(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("CALCULATION"))


            Titre = String.Empty

            For i As Integer = 0 To MyMember.CombinaisonsELF.Count - 1 Step 1
                InitialiseLigne(5, HLIGNE)

                AddCellule(TabLargeur(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                AddCellule(TabLargeur(1), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELF.Item(i).Name)
                AddCellule(TabLargeur(2), 15, PositionTexteInCell.Gauche, MyMember.CombinaisonsELF.Item(i).Description)

                'permanent loads
                Titre = String.Empty
                ' As in SLS, G is always written, and only a coefficient of exactly 1 prints it
                ' without a number.
                Coef = coefELF(MyMember, MyMember.CombinaisonsELF.Item(i), 0)
                If Coef <> 1 Then Titre = Format(Coef, "0.00")
                Titre = Titre & "G"

                If MyMember.CombinaisonsELF.Item(i).Coefficients.GetUpperBound(0) > 0 Then

                    'cas 1 : charge d'exploitation principale 
                    Coef = coefELF(MyMember, MyMember.CombinaisonsELF.Item(i), MyMember.CombinaisonsELF.Item(i).BasicLiveLoad)
                    If Math.Abs(Coef) > 0.00001 Then
                        If Titre <> String.Empty Then Titre = Titre & "+"
                        If Coef <> 1 Then Titre = Titre & Format(Coef, "0.00")
                        Titre = Titre & MyMember.LoadCases.Item(MyMember.CombinaisonsELF.Item(i).BasicLiveLoad).Notation
                    End If


                    'cas 2 : charges variables 
                    For j As Integer = 1 To MyMember.CombinaisonsELF.Item(i).Coefficients.GetUpperBound(0) Step 1
                        Coef = coefELF(MyMember, MyMember.CombinaisonsELF.Item(i), j)
                        ' Variable terms follow the same order as in the other tables: the basic
                        ' live load first, then the remaining indices above the 1e-5 threshold.
                        If j <> MyMember.CombinaisonsELF.Item(i).BasicLiveLoad AndAlso Math.Abs(Coef) > 0.00001 Then
                            If Titre <> String.Empty Then Titre = Titre & "+"
                            If Coef <> 1 Then Titre = Titre & Format(Coef, "0.00")
                            Titre = Titre & MyMember.LoadCases.Item(j).Notation
                        End If
                    Next j
                End If

                AddCellule(TabLargeur(3), 15, PositionTexteInCell.Gauche, Titre)
                If MyMember.CombinaisonsELF.Item(i).IsChecked Then
                    AddCellule(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("YES"))
                Else
                    AddCellule(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("NO"))
                End If

                ' Same continuation rule: close the table, break the page, reopen with the header,
                ' but only while rows remain.
                If nbLignes > MAXLIGNEPPAG AndAlso i < MyMember.CombinaisonsELF.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurtotaleTableau / 2), "00"))

                    InitialiseLigne(5, HLIGNEENTETE)
                    AddCelluleFond(TabLargeur(0), 15, PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(TabLargeur(1), 15, PositionTexteInCell.Centre, MyLibelles("NAME"))
                    AddCelluleFond(TabLargeur(2), 15, PositionTexteInCell.Centre, MyLibelles("DESCRIPTION"))
                    AddCelluleFond(TabLargeur(3), 15, PositionTexteInCell.Centre, MyLibelles("COMBINATION"))
                    AddCelluleFond(TabLargeur(4), 15, PositionTexteInCell.Centre, MyLibelles("CALCULATION"))

                End If
            Next

            ' Closes the last page of the fire table. Each table's FinTableau matches its opening
            ' \TABLEAU line.
            FinTableau()
        End If

        ' Empties the combination labels once all three tables are written.
        MyLibelles.Clear()
    End Sub

#End Region


End Module
