' Runs the serviceability checks for one member and writes them into the calculation note. For
' each ticked service combination it rebuilds the load case with and without the permanent load,
' computes deflections and compares the largest magnitudes with Length/WmaxLim and Length/W3Lim.
' For vibrations it derives a frequency from the deflection of each variable-load combination and
' compares the smallest one with FLim. Output goes through the module's shared page state (the
' nbLignes counter, the Bloc text table and the table helpers), and the verdict is returned
' through the by-reference IsSatisfied flag.
Imports A3C.General.TOOLS

Partial Module Mod_CalculationSheet

    ''' <summary>
    ''' Row height passed to InitialiseLigne for every data row of the deflection and vibration
    ''' tables.
    ''' </summary>
    Public Const HLIGNE As Single = 1.4F
    ''' <summary>
    ''' Row height passed to InitialiseLigne for header rows, including header rows repeated after a
    ''' page break.
    ''' </summary>
    Public Const HLIGNEENTETE As Single = 1.8F

#Region "States-Limit Service - Check "

    ''' <summary>
    ''' Check States-Limit Service
    ''' </summary>
    Public Sub SLSChecking(ByVal MyMember As cls_Member, ByVal MySection As cls_Section, ByRef IsSatisfied As Boolean, _
                           ByVal NiveauNDC As Mod_Declarations.Enum_NiveauDetailNDC)

        ' Starting at True means a member with both checks switched off, or with no ticked
        ' combination, comes back as satisfied without any report line being written.
        IsSatisfied = True

        ' Neither the report section nor any computation happens unless at least one of the two
        ' checks is enabled on the member.
        If MyMember.ECFactors.DeflectionsCheck OrElse MyMember.ECFactors.VibrationsCheck Then

            ' Only the existence of a ticked combination matters here, so the scan below stops at
            ' the first one.
            Dim OneCombinationELS As Boolean = False

            ' vérification qu'au moins une combinaison à l'ELS est à vérifier

            For i = 0 To MyMember.CombinaisonsELS.Count - 1

                If MyMember.CombinaisonsELS(i).IsChecked Then

                    OneCombinationELS = True
                    Exit For

                End If

            Next

            ' S'il y a au moins une combinaison à l'ELS
            If OneCombinationELS Then

                ' Déclaration Obj. Fichier NDC
                Dim fic_NDC_ELS As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCSLS")
                ' Création du bloc dans la langue choisie
                Call fic_NDC_ELS.CreationBloc(Bloc)

                ' The page break and section title are written only for detail levels below
                ' Rapide2. At Rapide2 and above the deflections and frequencies are still computed
                ' and the flag is still updated, but the titled text is not written.
                If NiveauNDC < Enum_NiveauDetailNDC.Rapide2 Then
                    Call SautePage()
                    Call AddTitre(1, Bloc("SERVICE"))
                End If

                ' VERIFICATION DU CDC w < wlim
                ' --------------------------------------
                If MyMember.ECFactors.DeflectionsCheck Then

                    ' Arrays indexed by the combination's position in CombinaisonsELS and sized to
                    ' all combinations, so the later table can read entry i directly. Unticked
                    ' entries keep their default 0.
                    Dim WwithoutG() As Double
                    Dim xWwithoutG() As Double
                    Dim Wwithtotal() As Double
                    Dim xWwithtotal() As Double

                    ' The maxima start at 0 and the indexes default to 0. Deflections are stored
                    ' as absolute values, so the >= test lets the first ticked combination always
                    ' claim the index. On a tie the later combination wins.
                    Dim XW3max As Double = 0
                    Dim W3max As Double = 0
                    Dim IndW3max As Integer
                    Dim xW3maxwithoutG As Double = 0
                    Dim W3maxwithoutG As Double = 0
                    Dim IndW3maxwithoutG As Integer

                    ' Counts the ticked combinations. The table loop compares this with the rows
                    ' written so far to decide whether a repeated header is still needed.
                    Dim nbCombiVerified As Integer = 0
                    Dim mycase As cls_LoadCase = Nothing

                    ReDim Wwithtotal(MyMember.CombinaisonsELS.Count - 1)
                    ReDim xWwithtotal(MyMember.CombinaisonsELS.Count - 1)
                    ReDim WwithoutG(MyMember.CombinaisonsELS.Count - 1)
                    ReDim xWwithoutG(MyMember.CombinaisonsELS.Count - 1)

                    ' Boucle sur nbCombinaison a l'ELS
                    ' --------------------------------
                    For i = 0 To MyMember.CombinaisonsELS.Count - 1

                        If MyMember.CombinaisonsELS(i).IsChecked Then

                            nbCombiVerified += 1

                            If MyMember.ECFactors.DeflectionsCheck Then
                                ' Each ticked combination gets a fresh load case built from its
                                ' total LoadCase. SectionsDefinition is run on the member before
                                ' Deflections, the same order used for every case in this routine.
                                mycase = New cls_LoadCase(MyMember.CombinaisonsELS(i).LoadCase)
                                mycase.SectionsDefinition(MyMember)
                                ' Avec G (ICX3000_PJ5)
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    ' The stiffness argument is 210000000 times the section's Iyy
                                    ' when the member bends about yy, and times Izz otherwise. The
                                    ' same choice is repeated for every case below.
                                    Call mycase.Deflections(MyMember, 210000000.0# * MySection.Iyy)
                                Else
                                    Call mycase.Deflections(MyMember, 210000000.0# * MySection.Izz)
                                End If

                                ' Keeps whichever of Wmax and Wmin has the larger magnitude,
                                ' together with its abscissa. A tie goes to Wmax. Example: Wmax =
                                ' 0.004 and Wmin = -0.006 give 0.006 at xWmin.
                                If Math.Abs(mycase.Wmax) >= Math.Abs(mycase.Wmin) Then
                                    Wwithtotal(i) = Math.Abs(mycase.Wmax)
                                    xWwithtotal(i) = mycase.xWmax
                                Else
                                    Wwithtotal(i) = Math.Abs(mycase.Wmin)
                                    xWwithtotal(i) = mycase.xWmin
                                End If

                                ' Recherche du cas le plus defavorable
                                If Wwithtotal(i) >= W3max Then
                                    ' Tracks the worst total-load deflection over the ticked
                                    ' combinations, with its position and combination index, for
                                    ' the summary lines.
                                    W3max = Wwithtotal(i)
                                    XW3max = xWwithtotal(i)
                                    IndW3max = i
                                End If

                                ' Sans G (ICX3000_PJ5)
                                mycase = New cls_LoadCase(MyMember.CombinaisonsELS(i).LoadCaseWithoutG)
                                mycase.SectionsDefinition(MyMember)
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    Call mycase.Deflections(MyMember, 210000000.0# * MySection.Iyy)
                                Else
                                    Call mycase.Deflections(MyMember, 210000000.0# * MySection.Izz)
                                End If

                                ' Same magnitude-and-position selection as for the total load,
                                ' applied to the case without the permanent load.
                                If Math.Abs(mycase.Wmax) >= Math.Abs(mycase.Wmin) Then
                                    WwithoutG(i) = Math.Abs(mycase.Wmax)
                                    xWwithoutG(i) = mycase.xWmax
                                Else
                                    WwithoutG(i) = Math.Abs(mycase.Wmin)
                                    xWwithoutG(i) = mycase.xWmin
                                End If

                                ' Recherche du cas le plus defavorable
                                If WwithoutG(i) >= W3maxwithoutG Then
                                    ' Worst deflection without the permanent load. Its combination
                                    ' index is tracked separately from the total-load one, so the
                                    ' two summary lines can name different combinations.
                                    W3maxwithoutG = WwithoutG(i)
                                    xW3maxwithoutG = xWwithoutG(i)
                                    IndW3maxwithoutG = i
                                End If

                            End If

                        End If
                    Next

                    IsSatisfied = True
                    ' On vérifie le cas où aucune combi n'est vérifiée à l'E.L.S.
                    ' -----------------------------------------------------------
                    If nbCombiVerified > 0 Then

                        If NiveauNDC < Enum_NiveauDetailNDC.Rapide2 Then

                            ' Each summary line prints the deflection multiplied by 1000 with one
                            ' decimal and the unit mm, the abscissa converted through
                            ' GetStringInUnit, and the name of the combination that produced the
                            ' maximum.
                            Call AddTitre(2, Bloc("DEFLECTIONS"))

                            Call AddLigneNDC(TABW2 + "\G" + Bloc("MAXIMALDEFLECTION") + "\g :" + "\T40" + "w\-max\= = " _
                                             + Format(W3max * 1000, "0.0") + " mm " _
                                             + Bloc("AT") + " x = " + GetStringInUnit(XW3max, _
                                                                                  Enum_TypeOfVariable.Length, True) + " (" + Bloc("COMBINATION") + " " + MyMember.CombinaisonsELS(IndW3max).Name + ")")

                            Call AddLigneNDC("\T40" + "w\-3,max\= = " _
                                             + Format(W3maxwithoutG * 1000, "0.0") + " mm " _
                                             + Bloc("AT") + " x = " + GetStringInUnit(xW3maxwithoutG, _
                                                                                  Enum_TypeOfVariable.Length, True) + " (" + Bloc("COMBINATION") + " " + MyMember.CombinaisonsELS(IndW3maxwithoutG).Name + ")")
                            SauteLigne()

                            ' Three-way verdict: within 0.0001 of the limit (in unscaled units) it
                            ' prints "=" and satisfied, below the limit it prints "<" and
                            ' satisfied, otherwise ">" and not satisfied. Example: Length 6 and
                            ' WmaxLim 300 give a limit of 0.02, printed as 20.0 mm, so W3max =
                            ' 0.015 prints "15.0 mm < L/300 = 20.0 mm".
                            If Math.Abs(W3max - MyMember.Length / MyMember.ECFactors.WmaxLim) <= 0.0001 Then

                                Call AddLigneNDC(TABW2 + "\G" + Bloc("VERIFICATION") + "\g :" + "\T40" + "w\-max\= = " _
                                                 + Format(W3max * 1000, "0.0") + " mm = L/" + Format(MyMember.ECFactors.WmaxLim, "0") _
                                                 + " = " + Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") + " mm => \I" + Bloc("SATISFIED") + "\i")


                            ElseIf W3max < MyMember.Length / MyMember.ECFactors.WmaxLim Then

                                Call AddLigneNDC(TABW2 + "\G" + Bloc("VERIFICATION") + "\g :" + "\T40" + "w\-max\= = " _
                                                 + Format(W3max * 1000, "0.0") + " mm < L/" + Format(MyMember.ECFactors.WmaxLim, "0") _
                                                 + " = " + Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") + " mm => \I" + Bloc("SATISFIED") + "\i")

                            Else

                                Call AddLigneNDC(TABW2 + "\G" + Bloc("VERIFICATION") + "\g :" + "\T40" + "w\-max\= = " _
                                 + Format(W3max * 1000, "0.0") + " mm > L/" + Format(MyMember.ECFactors.WmaxLim, "0") _
                                 + " = " + Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") + " mm => \I" + Bloc("NOSATISFIED") + "\i")


                            End If

                            ' Same three-way verdict for the deflection without the permanent
                            ' load, measured against Length/W3Lim.
                            If Math.Abs(W3maxwithoutG - MyMember.Length / MyMember.ECFactors.W3Lim) <= 0.0001 Then

                                Call AddLigneNDC("\T40" + "w\-3,max\= = " _
                                                 + Format(W3maxwithoutG * 1000, "0.0") + " mm = L/" + Format(MyMember.ECFactors.W3Lim, "0") _
                                                 + " = " + Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") + " mm => \I" + Bloc("SATISFIED") + "\i")


                            ElseIf W3maxwithoutG < MyMember.Length / MyMember.ECFactors.W3Lim Then

                                Call AddLigneNDC("\T40" + "w\-3,max\= = " _
                                                 + Format(W3maxwithoutG * 1000, "0.0") + " mm < L/" + Format(MyMember.ECFactors.W3Lim, "0") _
                                                 + " = " + Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") + " mm => \I" + Bloc("SATISFIED") + "\i")

                            Else

                                Call AddLigneNDC("\T40" + "w\-3,max\= = " _
                                                 + Format(W3maxwithoutG * 1000, "0.0") + " mm > L/" + Format(MyMember.ECFactors.W3Lim, "0") _
                                                 + " = " + Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") + " mm => \I" + Bloc("NOSATISFIED") + "\i")
                            End If

                        End If

                        ' The per-combination table is added only for detail levels from Rapide1
                        ' up to but excluding Rapide2.
                        If NiveauNDC >= Enum_NiveauDetailNDC.Rapide1 AndAlso NiveauNDC < Enum_NiveauDetailNDC.Rapide2 Then
                            ' Affiche uniquement en abrégé
                            Call SauteLigne()

                            ' Eight column widths summing to 88. The table's start offset is 50 -
                            ' CInt(88 / 2) = 6, written as "06".
                            Dim tabLargeurColumns() As Integer = {15, 25, 8, 8, 8, 8, 8, 8}
                            Dim LargeurColumns As Integer = 0
                            For i As Integer = 0 To tabLargeurColumns.GetUpperBound(0)
                                LargeurColumns += tabLargeurColumns(i)
                            Next
                            ' nbLignes is the module's running line counter. If the table's
                            ' opening rows would pass 54, the table starts on a new page instead.
                            If nbLignes + 4 > 54 Then
                                Call SautePage()
                            End If

                            Call AddLigneNDC("\TABLEAU " + Format(50 - CInt(LargeurColumns / 2), "00"))

                            ' The first header row holds four cells. Widths 2–4 and 5–7 are merged
                            ' under the two deflection group headings.
                            Call InitialiseLigne(4, HLIGNEENTETE)

                            Call AddCelluleFond(tabLargeurColumns(0), _
                                            7, PositionTexteInCell.Centre, Bloc("NAME"))
                            Call AddCelluleFond(tabLargeurColumns(1), _
                                            7, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                            Call AddCelluleFond(tabLargeurColumns(2) + tabLargeurColumns(3) + tabLargeurColumns(4), _
                                            15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                            Call AddCelluleFond(tabLargeurColumns(5) + tabLargeurColumns(6) + tabLargeurColumns(7), _
                                            15, PositionTexteInCell.Centre, "w\-3,max\= (mm)")

                            ' The second header row has eight cells. The cells under name and
                            ' combination are blank, the abscissa columns carry the current length
                            ' unit from tabLengthUnits(indLengthUnit), and the limit columns show
                            ' the L/ divisors.
                            Call InitialiseLigne(8, HLIGNEENTETE)

                            Call AddCelluleFond(tabLargeurColumns(0), 13, PositionTexteInCell.Centre, "")
                            Call AddCelluleFond(tabLargeurColumns(1), 13, PositionTexteInCell.Centre, "")
                            Call AddCelluleFond(tabLargeurColumns(2), 15, PositionTexteInCell.Centre, "w\-max\=")
                            Call AddCelluleFond(tabLargeurColumns(3), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) + ")")
                            Call AddCelluleFond(tabLargeurColumns(4), 15, PositionTexteInCell.Centre, "<= L/" + CStr(MyMember.ECFactors.WmaxLim))
                            Call AddCelluleFond(tabLargeurColumns(5), 15, PositionTexteInCell.Centre, "w\-3,max\=")
                            Call AddCelluleFond(tabLargeurColumns(6), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) + ")")
                            Call AddCelluleFond(tabLargeurColumns(7), 15, PositionTexteInCell.Centre, "<= L/" + CStr(MyMember.ECFactors.W3Lim))

                            Dim nbLignesEcrites As Integer = 0
                            For i = 0 To MyMember.CombinaisonsELS.Count - 1

                                If MyMember.CombinaisonsELS(i).IsChecked Then

                                    ' One row per ticked combination, in list order.
                                    ' nbLignesEcrites counts rows written, for the page-break test
                                    ' at the end of the row.
                                    Call InitialiseLigne(8, HLIGNE)
                                    nbLignesEcrites += 1

                                    Call AddCellule(tabLargeurColumns(0), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELS(i).Name)
                                    ' Builds a readable formula for the combination. Coefficient 0
                                    ' is always labelled "G". The BasicLiveLoad term comes next,
                                    ' then every other nonzero term k >= 1 with the notation of
                                    ' LoadCases(k). Any coefficient that formats as 1.00 is left
                                    ' out, so 0.999 also disappears.
                                    Dim strCaseName As String = String.Empty
                                    If Format(MyMember.CombinaisonsELS(i).Coefficients(0), "0.00") <> Format(1, "0.00") Then
                                        strCaseName += Format(MyMember.CombinaisonsELS(i).Coefficients(0), "0.00")
                                    End If
                                    strCaseName += "G"
                                    ' Example: coefficients {1, 1, 0.5}, BasicLiveLoad = 1 and
                                    ' notations Q1 and Q2 give "G+Q1+0.50Q2". The loop skips k =
                                    ' BasicLiveLoad so that term is not written twice.
                                    If MyMember.CombinaisonsELS(i).Coefficients.GetUpperBound(0) > 0 Then
                                        If Math.Abs(MyMember.CombinaisonsELS(i).Coefficients(MyMember.CombinaisonsELS(i).BasicLiveLoad)) > 0 Then
                                            strCaseName += "+"
                                            If Format(MyMember.CombinaisonsELS(i).Coefficients(MyMember.CombinaisonsELS(i).BasicLiveLoad), "0.00") <> Format(1, "0.00") Then
                                                strCaseName += Format(MyMember.CombinaisonsELS(i).Coefficients(MyMember.CombinaisonsELS(i).BasicLiveLoad), "0.00")
                                            End If
                                            strCaseName += MyMember.LoadCases(MyMember.CombinaisonsELS(i).BasicLiveLoad).Notation
                                        End If
                                        For k As Integer = 1 To MyMember.CombinaisonsELS(i).Coefficients.GetUpperBound(0)
                                            If k <> MyMember.CombinaisonsELS(i).BasicLiveLoad And Math.Abs(MyMember.CombinaisonsELS(i).Coefficients(k)) > 0 Then
                                                strCaseName += "+"
                                                If Format(MyMember.CombinaisonsELS(i).Coefficients(k), "0.00") <> Format(1, "0.00") Then
                                                    strCaseName += Format(MyMember.CombinaisonsELS(i).Coefficients(k), "0.00")
                                                End If
                                                strCaseName += MyMember.LoadCases(k).Notation
                                            End If
                                        Next
                                    End If
                                    Call AddCellule(tabLargeurColumns(1), 15, PositionTexteInCell.Gauche, strCaseName)
                                    ' Row values come from the arrays filled earlier at the same
                                    ' index i, again scaled by 1000 for mm. The abscissa is
                                    ' converted without the unit suffix, because the header
                                    ' already carries it.
                                    Call AddCellule(tabLargeurColumns(2), 15, PositionTexteInCell.Centre, Format(Wwithtotal(i) * 1000, "0.0"))
                                    Call AddCellule(tabLargeurColumns(3), 15, _
                                                    PositionTexteInCell.Centre, GetStringInUnit(xWwithtotal(i), _
                                                                                  Enum_TypeOfVariable.Length, False))
                                    ' The per-row verdict is a plain <= test against the limit,
                                    ' with no 0.0001 tolerance band as in the summary lines.
                                    If Wwithtotal(i) <= MyMember.Length / MyMember.ECFactors.WmaxLim Then
                                        Call AddCellule(tabLargeurColumns(4), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                    Else
                                        Call AddCellule(tabLargeurColumns(4), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                    End If
                                    Call AddCellule(tabLargeurColumns(5), 15, PositionTexteInCell.Centre, Format(WwithoutG(i) * 1000, "0.0"))
                                    Call AddCellule(tabLargeurColumns(6), 15, _
                                                   PositionTexteInCell.Centre, GetStringInUnit(xWwithoutG(i), _
                                                                                 Enum_TypeOfVariable.Length, False))
                                    ' Same per-row test for the deflection without the permanent
                                    ' load, against Length/W3Lim.
                                    If WwithoutG(i) <= MyMember.Length / MyMember.ECFactors.W3Lim Then
                                        Call AddCellule(tabLargeurColumns(7), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                    Else
                                        Call AddCellule(tabLargeurColumns(7), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                    End If
                                    ' S'il nous reste moins de 5 lignes et 
                                    ' que l'on doit écrire le tableau sur deux pages on affiche l'entête du tableau
                                    If nbLignes > 54 AndAlso nbLignesEcrites < nbCombiVerified Then
                                        Call FinTableau()
                                        Call SautePage()
                                        Call AddLigneNDC("\TABLEAU " + Format(50 - CInt(LargeurColumns / 2), "00"))
                                        Call InitialiseLigne(4, HLIGNEENTETE)
                                        Call AddCelluleFond(tabLargeurColumns(0), _
                                                            7, PositionTexteInCell.Centre, Bloc("NAME"))
                                        Call AddCelluleFond(tabLargeurColumns(1), _
                                                            7, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                        Call AddCelluleFond(tabLargeurColumns(2) + tabLargeurColumns(3) + tabLargeurColumns(4), _
                                                            15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                                        Call AddCelluleFond(tabLargeurColumns(5) + tabLargeurColumns(6) + tabLargeurColumns(7), _
                                                            15, PositionTexteInCell.Centre, "w\-3,max\= (mm)")

                                        Call InitialiseLigne(8, HLIGNEENTETE)

                                        Call AddCelluleFond(tabLargeurColumns(0), 13, PositionTexteInCell.Centre, "")
                                        Call AddCelluleFond(tabLargeurColumns(1), 13, PositionTexteInCell.Centre, "")
                                        Call AddCelluleFond(tabLargeurColumns(2), 15, PositionTexteInCell.Centre, "w\-max\=")
                                        Call AddCelluleFond(tabLargeurColumns(3), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) + ")")
                                        Call AddCelluleFond(tabLargeurColumns(4), 15, PositionTexteInCell.Centre, "<= L/" + CStr(MyMember.ECFactors.WmaxLim))
                                        Call AddCelluleFond(tabLargeurColumns(5), 15, PositionTexteInCell.Centre, "w\-3,max\=")
                                        Call AddCelluleFond(tabLargeurColumns(6), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) + ")")
                                        Call AddCelluleFond(tabLargeurColumns(7), 15, PositionTexteInCell.Centre, "<= L/" + CStr(MyMember.ECFactors.W3Lim))
                                    End If

                                End If

                            Next
                            ' Closes the table after the last row. This is needed on both the
                            ' single-page path and the path that split the table across pages.
                            Call FinTableau()
                        End If


                    End If

                    ' The flag follows the total-load deflection W3max against L/WmaxLim and the
                    ' deflection without permanent load W3maxwithoutG against L/W3Lim. It
                    ' replaces the value set before the report lines.
                    IsSatisfied = W3max <= MyMember.Length / MyMember.ECFactors.WmaxLim _
                                  AndAlso W3maxwithoutG <= MyMember.Length / MyMember.ECFactors.W3Lim

                End If

                If MyMember.ECFactors.VibrationsCheck Then

                    ' Arrays indexed by load-case position. In the multi-case branch index 0 is
                    ' never filled, because the loop starts at 1. Despite its name, myMmax holds
                    ' deflections.
                    Dim myMmax() As Double
                    Dim myf() As Double
                    Dim minf As Double = 0
                    ' minf = 0 serves as a "no frequency yet" marker for the search below.
                    Dim indcasef As Integer = 0
                    Dim mycase As cls_LoadCase = Nothing

                    ReDim myMmax(MyMember.LoadCases.Count - 1)
                    ReDim myf(MyMember.LoadCases.Count - 1)

                    ' recherche des moments et des flèches par cas de charges
                    ' -------------------------------------------------------
                    If MyMember.LoadCases.Count > 1 Then

                        ' With several load cases, each variable case i >= 1 is combined by
                        ' LoadsCombinationForVibrationsCheck and analysed with the same stiffness
                        ' choice as the deflection check.
                        For i = 1 To MyMember.LoadCases.Count - 1
                            ' Vérif. Vib.
                            ' On prend G + 0.2 PQ
                            mycase = New cls_LoadCase(LoadsCombinationForVibrationsCheck(MyMember, i))
                            mycase.SectionsDefinition(MyMember)
                            ' Calcul du moment dû à la combimaison de charges
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                Call mycase.Deflections(MyMember, 210000000.0# * MySection.Iyy)
                            Else
                                Call mycase.Deflections(MyMember, 210000000.0# * MySection.Izz)
                            End If
                            ' Keeps the larger of the two deflection magnitudes for this
                            ' combination.
                            myMmax(i) = Math.Max(Math.Abs(mycase.Wmax), Math.Abs(mycase.Wmin))
                            ' A frequency is computed only when the deflection exceeds 1e-6.
                            ' Otherwise myf(i) stays 0 and the case is left out of the minimum.
                            ' Example: 0.01 gives 0.01 * 1000 = 10, sqrt = 3.162, and 15.81 /
                            ' 3.162 = 5.00 Hz.
                            If myMmax(i) > 0.000001 Then
                                myf(i) = 15.81 / (Math.Sqrt(myMmax(i) * 1000))
                                ' recherche de la frequence la plus petite
                                If minf = 0 OrElse myf(i) < minf Then
                                    minf = myf(i)
                                    indcasef = i
                                End If
                            End If
                        Next

                    Else
                        ' Un seul charge Q : pas de combinaison G+0,2 Q
                        mycase = New cls_LoadCase(MyMember.LoadCases(0))
                        mycase.SectionsDefinition(MyMember)
                        ' Calcul du moment dû à la combimaison de charges
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            Call mycase.Deflections(MyMember, 210000000.0# * MySection.Iyy)
                        Else
                            Call mycase.Deflections(MyMember, 210000000.0# * MySection.Izz)
                        End If
                        myMmax(0) = Math.Max(Math.Abs(mycase.Wmax), Math.Abs(mycase.Wmin))
                        If myMmax(0) > 0.000001 Then
                            myf(0) = 15.81 / (Math.Sqrt(myMmax(0) * 1000))
                            minf = myf(0)
                            indcasef = 1
                        End If

                    End If

                    ' The frequency summary and its verdict are written only below Rapide2,
                    ' matching the deflection section.
                    If NiveauNDC < Enum_NiveauDetailNDC.Rapide2 Then

                        Call AddTitre(2, Bloc("VIBRATIONS"))

                        ' If no case produced a frequency, only a line saying no check was done
                        ' because the deflection is zero is written.
                        If minf > 0.000001 Then
                            ' With one load case the label is that case's notation. Otherwise the
                            ' label reads case 0's notation + LiveLoadsPercent/100 + the notation
                            ' of the case that gave minf. For example, 20 percent prints as 0.2
                            ' through the current culture's CStr.
                            If MyMember.LoadCases.Count = 1 Then
                                Call AddLigneNDC(TABW2 + "\G" + Bloc("MINIMALFREQUENCY") + "\g :" + "\T40" + "f\-min\= = " _
                                             + Format(minf, "0.00") + " Hz (" + Bloc("LOADCASE") + " " + MyMember.LoadCases(0).Notation + ")")
                            Else
                                Call AddLigneNDC(TABW2 + "\G" + Bloc("MINIMALFREQUENCY") + "\g :" + "\T40" + "f\-min\= = " _
                                             + Format(minf, "0.00") + " Hz (" + Bloc("COMBINATION") + " " + MyMember.LoadCases(0).Notation _
                                             + "+" + CStr(MyMember.ECFactors.LiveLoadsPercent / 100) + MyMember.LoadCases(indcasef).Notation + ")")
                            End If
                            SauteLigne()

                            ' Three-way verdict mirroring the deflection check: within 0.0001 Hz
                            ' it prints "=" and satisfied, above FLim it prints ">" and satisfied,
                            ' otherwise "<" and not satisfied.
                            If Math.Abs(minf - MyMember.ECFactors.FLim) <= 0.0001 Then
                                Call AddLigneNDC(TABW2 + "\G" + Bloc("VERIFICATION") + "\g :" + "\T40" + "f\-min\= = " _
                                                 + Format(minf, "0.00") + " Hz = " + CStr(MyMember.ECFactors.FLim) + " Hz => \I" + Bloc("SATISFIED") + "\i")
                            ElseIf minf > MyMember.ECFactors.FLim Then
                                Call AddLigneNDC(TABW2 + "\G" + Bloc("VERIFICATION") + "\g :" + "\T40" + "f\-min\= = " _
                                                 + Format(minf, "0.00") + " Hz > " + CStr(MyMember.ECFactors.FLim) + " Hz => \I" + Bloc("SATISFIED") + "\i")
                            Else
                                Call AddLigneNDC(TABW2 + "\G" + Bloc("VERIFICATION") + "\g :" + "\T40" + "f\-min\= = " _
                                                 + Format(minf, "0.00") + " Hz < " + CStr(MyMember.ECFactors.FLim) + " Hz => \I" + Bloc("NOSATISFIED") + "\i")
                            End If

                        Else
                            Call AddLigneNDC(TABW2 + Bloc("NOVERIFICATION") + " " + Bloc("BECAUSE") + ": w\-max\= = 0")
                        End If

                    End If

                    ' Affichage en tableau
                    ' --------------------
                    If NiveauNDC >= Enum_NiveauDetailNDC.Rapide1 And NiveauNDC < Enum_NiveauDetailNDC.Rapide2 _
                        And MyMember.LoadCases.Count > 1 Then
                        ' Affiche uniquement en abrégé
                        Call SauteLigne()

                        ' Four widths summing to 65. CInt rounds 32.5 to the even 32, so the table
                        ' starts at 18. Here the offset is written through CStr without zero
                        ' padding.
                        Dim tabLargeurColumns() As Integer = {20, 15, 15, 15}
                        Dim LargeurColumns As Integer = 0
                        For i As Integer = 0 To tabLargeurColumns.GetUpperBound(0)
                            LargeurColumns += tabLargeurColumns(i)
                        Next

                        Call AddLigneNDC("\TABLEAU " + CStr(50 - CInt(LargeurColumns / 2)))

                        Call InitialiseLigne(4, HLIGNEENTETE)

                        Call AddCelluleFond(tabLargeurColumns(0), _
                                        15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                        Call AddCelluleFond(tabLargeurColumns(1), _
                                        15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                        Call AddCelluleFond(tabLargeurColumns(2), _
                                        15, PositionTexteInCell.Centre, "f\-min\= (Hz)")
                        Call AddCelluleFond(tabLargeurColumns(3), _
                                        15, PositionTexteInCell.Centre, "f\-min\= >= f\-lim\=")

                        ' One row per variable case. The deflection is shown in mm with two
                        ' decimals. The frequency and the yes/no cell are filled only when the
                        ' deflection passes 1e-6, otherwise both show "-".
                        For i = 1 To MyMember.LoadCases.Count - 1

                            ' Each row is opened as a four-cell line at the data-row height before
                            ' its cells are added.
                            Call InitialiseLigne(4, HLIGNE)
                            ' Vérif. Vib.
                            ' On prend G + 0.2 PQ
                            Dim strCaseName As String = MyMember.LoadCases(0).Notation + " + " _
                                   + CStr(MyMember.ECFactors.LiveLoadsPercent / 100) + MyMember.LoadCases(i).Notation
                            Call AddCellule(tabLargeurColumns(0), 15, PositionTexteInCell.Gauche, strCaseName)
                            Call AddCellule(tabLargeurColumns(1), 15, PositionTexteInCell.Centre, Format(myMmax(i) * 1000, "0.00"))
                            If myMmax(i) > 0.000001 Then
                                Call AddCellule(tabLargeurColumns(2), 15, PositionTexteInCell.Centre, Format(myf(i), "0.00"))
                                ' Per-row verdict is a plain >= test against FLim, with no
                                ' tolerance band.
                                If myf(i) >= MyMember.ECFactors.FLim Then
                                    Call AddCellule(tabLargeurColumns(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                Else
                                    Call AddCellule(tabLargeurColumns(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                End If
                            Else
                                Call AddCellule(tabLargeurColumns(2), 15, PositionTexteInCell.Centre, "-")
                                Call AddCellule(tabLargeurColumns(3), 15, PositionTexteInCell.Centre, "-")
                            End If

                            ' S'il nous reste moins de 5 lignes et 
                            ' que l'on doit écrire le tableau sur deux pages on affiche l'entête du tableau
                            If nbLignes > 54 And i < MyMember.LoadCases.Count - 1 Then
                                Call FinTableau()
                                Call SautePage()
                                Call AddLigneNDC("\TABLEAU " + CStr(50 - CInt(LargeurColumns / 2)))
                                Call InitialiseLigne(4, HLIGNEENTETE)
                                Call AddCelluleFond(tabLargeurColumns(0), _
                                                    15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                Call AddCelluleFond(tabLargeurColumns(1), _
                                                    15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                                Call AddCelluleFond(tabLargeurColumns(2), _
                                                    15, PositionTexteInCell.Centre, "f\-min\= (Hz)")
                                Call AddCelluleFond(tabLargeurColumns(3), _
                                                    15, PositionTexteInCell.Centre, "f\-min\= >= f\-lim\=" + CStr(MyMember.ECFactors.FLim))
                            End If

                        Next

                        ' Ends the vibration table whether or not it was split across pages.
                        Call FinTableau()

                    End If


                    ' The vibration result can only tighten the flag, and only when a frequency
                    ' was found. And-ing with IsSatisfied keeps any deflection failure, and with
                    ' minf = 0 the flag is left as it was.
                    If minf > 0.000001 Then
                        IsSatisfied = IsSatisfied And minf >= MyMember.ECFactors.FLim
                    End If

                End If
            End If
        End If

    End Sub


#End Region


End Module
