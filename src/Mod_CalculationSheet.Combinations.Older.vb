' Writes the load-combinations section of an NDC report for one member: a level-2 title, then up
' to three tables for ULS, SLS (steel members only) and fire (only when fire calculation is on).
' Each table row shows a running number, the combination's name and description, a compact formula
' built from its coefficients and load-case notations, and whether it is checked. Captions come
' from the "#NDCCOMBINATION" block of the language file, loaded into a dictionary. Each table is
' opened with a "\TABLEAU" line and closed with FinTableau. The shared nbLignes counter is
' compared with 54 to decide where pages break.
Option Explicit On
Imports A3C
Imports VB = Microsoft.VisualBasic
Partial Module Mod_CalculationSheet
    ''' <summary>
    ''' Row height passed to InitialiseLigne for ordinary table rows; header rows use HLIGNEENTETE
    ''' instead.
    ''' </summary>
    Public Const HLIGNE As Single = 1.4F
    Public Const HLIGNEENTETE As Single = 1.8F
    ''' <summary>
    ''' Running line count on the current page, shared across the module; this file only reads it
    ''' and compares it with 54 to force page breaks.
    ''' </summary>
    Public nbLignes As Double
'''''''''''''''''''''' NDC SYSTEM ''''''''''''''''''''''''''''''''

    Private Sub EditionCombination(ByVal MyMember As cls_Member)
        ' Filled by CreationBloc with the localized captions; every later lookup uses Item, so a
        ' key missing from the language block raises KeyNotFoundException.
        Dim TitelArrayStrings As New Dictionary(Of String, String)
        Dim rh As New cls_LinesOfFile(Mod_Tools.GetLanguageNDCFileName(), "#NDCCOMBINATION")
        'Titels output
        rh.CreationBloc(TitelArrayStrings)
        ' The section title is written only when at least one of the three tables below will be
        ' written, using the same three conditions as those blocks.
        If MyMember.CombinaisonsELU.Count > 0 OrElse (MyMember.CombinaisonsELS.Count > 0 AndAlso MyMember.ElementType = Enum_ElementTypes.Steel) OrElse (MyMember.Fire.lCalculation AndAlso MyMember.CombinaisonsELF.Count > 0) Then AddTitre(2, TitelArrayStrings.Item("COMBINATIONS"))

        'ELU
        Dim Largeur() As Integer = {8, 15, 30, 25, 10}
        Dim TotalWidth As Integer = 0

        ' Sums the widths (8+15+30+25+10 = 88), which is used only to centre the table.
        For i As Integer = 0 To Largeur.GetUpperBound(0)
            TotalWidth += Largeur(i)
        Next
        If MyMember.CombinaisonsELU.Count > 0 Then
            AddTitre(3, TitelArrayStrings.Item("ULS"))
            ' Starts a new page when fewer than four lines remain before the limit, so the caption
            ' is not left alone at the page foot; e.g. nbLignes = 51 gives 55 > 54 and breaks.
            If nbLignes + 4 > 54 Then
                SautePage()
            End If
            ' The number after "\TABLEAU" is a two-digit offset that centres the table around 50:
            ' 50 - CInt(88 / 2) = 6, giving "\TABLEAU 06".
            AddLigneNDC("\TABLEAU " & VB.Format(50 - CInt(TotalWidth / 2), "00"))
            ' Header row of five cells, written with AddCelluleFond, while body rows use
            ' AddCellule.
            InitialiseLigne(5, HLIGNEENTETE)
            AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, "No.")
            AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NAME"))
            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("DESCRIPTION"))
            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("COMBINATION"))
            AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("CALCULATION"))
            ' Reset for each row below, so one combination's formula never carries into the next.
            Dim combi_notation As String = String.Empty
            For i As Integer = 0 To MyMember.CombinaisonsELU.Count - 1
                InitialiseLigne(5, HLIGNE)
                'NO
                AddCellule(Largeur(0), 15, PositionTexteInCell.Centre, (i + 1))
                'NAME
                AddCellule(Largeur(1), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELU(i).Name)
                'Description
                AddCellule(Largeur(2), 15, PositionTexteInCell.Gauche, MyMember.CombinaisonsELU(i).Description)
                'COMBINATION
                combi_notation = String.Empty
                ' Coefficients are compared as formatted text, so any value that rounds to 1.00 is
                ' omitted and only the letter is printed: 1.35 gives "1.35G", 1.004 gives "G". A
                ' zero coefficient still prints as "0.00G".
                If VB.Format(MyMember.CombinaisonsELU(i).Coefficients(0), "0.00") <> VB.Format(1, "0.00") Then
                    combi_notation = VB.Format(MyMember.CombinaisonsELU(i).Coefficients(0), "0.00")
                End If
                ' Index 0 of Coefficients is always written as the permanent action "G", whatever
                ' LoadCases(0) holds.
                combi_notation += "G"

                ' An upper bound of 0 means the combination has only the G term, so no other terms
                ' are added.
                If MyMember.CombinaisonsELU(i).Coefficients.GetUpperBound(0) > 0 Then
                    ' The term at index BasicLiveLoad is written first, right after G, and only if
                    ' its coefficient is non-zero. Example: coefficients {1.35, 0, 1.5, 0.9},
                    ' BasicLiveLoad = 2, notations "A" at 2 and "B" at 3 give "1.35G+1.50A+0.90B".
                    If Math.Abs(MyMember.CombinaisonsELU(i).Coefficients(MyMember.CombinaisonsELU(i).BasicLiveLoad)) > 0 Then
                        combi_notation += "+"
                        If VB.Format(MyMember.CombinaisonsELU(i).Coefficients(MyMember.CombinaisonsELU(i).BasicLiveLoad), "0.00") <> VB.Format(1, "0.00") Then
                            combi_notation += VB.Format(MyMember.CombinaisonsELU(i).Coefficients(MyMember.CombinaisonsELU(i).BasicLiveLoad), "0.00")
                        End If
                        ' LoadCases is indexed with the same index as Coefficients, so it needs at
                        ' least as many entries as the coefficient array.
                        combi_notation += MyMember.LoadCases(MyMember.CombinaisonsELU(i).BasicLiveLoad).Notation
                    End If
                    ' Adds the remaining non-zero terms in index order, skipping BasicLiveLoad
                    ' because it was already written above.
                    For j As Integer = 1 To MyMember.CombinaisonsELU(i).Coefficients.GetUpperBound(0)
                        ' The test uses Math.Abs, so negative coefficients are printed too, after
                        ' a "+" sign: -0.5 on "B" adds "+-0.50B".
                        If j <> MyMember.CombinaisonsELU(i).BasicLiveLoad And Math.Abs(MyMember.CombinaisonsELU(i).Coefficients(j)) > 0 Then
                            combi_notation += "+"
                            If VB.Format(MyMember.CombinaisonsELU(i).Coefficients(j), "0.00") <> VB.Format(1, "0.00") Then
                                combi_notation += VB.Format(MyMember.CombinaisonsELU(i).Coefficients(j), "0.00")
                            End If
                            combi_notation += MyMember.LoadCases(j).Notation
                        End If
                    Next
                End If
                AddCellule(Largeur(3), 15, PositionTexteInCell.Gauche, combi_notation)

                ' The last column shows the localized YES or NO according to the IsChecked flag.
                If MyMember.CombinaisonsELU(i).IsChecked Then
                    AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("YES"))
                Else
                    AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NO"))
                End If

                ' After each row, a count past 54 closes the table, starts a page and reopens it
                ' with a repeated header. The test is skipped after the last row so that a new
                ' page never holds only a header.
                If nbLignes > 54 AndAlso i < MyMember.CombinaisonsELU.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & VB.Format(50 - CInt(TotalWidth / 2), "00"))
                    InitialiseLigne(5, HLIGNEENTETE)
                    AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NAME"))
                    AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("DESCRIPTION"))
                    AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("COMBINATION"))
                    AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("CALCULATION"))
                End If
            Next
            ' Closes the ULS table; each block closes its own table before the next caption is
            ' written.
            FinTableau()
        End If


        'ELS
        If MyMember.CombinaisonsELS.Count > 0 AndAlso MyMember.ElementType = Enum_ElementTypes.Steel Then
            ' The SLS table is written only for steel members. Its layout, formula notation and
            ' page-break rules are the same as for the ULS table.
            AddTitre(3, TitelArrayStrings.Item("SLS"))
            If nbLignes + 4 > 54 Then
                SautePage()
            End If
            AddLigneNDC("\TABLEAU " & VB.Format(50 - CInt(TotalWidth / 2), "00"))
            InitialiseLigne(5, HLIGNEENTETE)
            AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, "No.")
            AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NAME"))
            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("DESCRIPTION"))
            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("COMBINATION"))
            AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("CALCULATION"))
            ' Declared again inside this block; each block's variable exists only within its own
            ' If.
            Dim combi_notation As String = String.Empty
            For i As Integer = 0 To MyMember.CombinaisonsELS.Count - 1
                InitialiseLigne(5, HLIGNE)
                'No.
                AddCellule(Largeur(0), 15, PositionTexteInCell.Centre, (i + 1))
                'NAME
                AddCellule(Largeur(1), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELS(i).Name)
                'Description
                AddCellule(Largeur(2), 15, PositionTexteInCell.Gauche, MyMember.CombinaisonsELS(i).Description)
                'COMBINATION

                combi_notation = String.Empty
                ' Same rounding rule as for ULS: a G coefficient that formats to 1.00 is left out.
                If VB.Format(MyMember.CombinaisonsELS(i).Coefficients(0), "0.00") <> VB.Format(1, "0.00") Then
                    combi_notation = VB.Format(MyMember.CombinaisonsELS(i).Coefficients(0), "0.00")
                End If
                combi_notation += "G"

                If MyMember.CombinaisonsELS(i).Coefficients.GetUpperBound(0) > 0 Then
                    ' The leading variable action comes first for SLS as well, and only if its
                    ' coefficient is non-zero.
                    If Math.Abs(MyMember.CombinaisonsELS(i).Coefficients(MyMember.CombinaisonsELS(i).BasicLiveLoad)) > 0 Then
                        combi_notation += "+"
                        If VB.Format(MyMember.CombinaisonsELS(i).Coefficients(MyMember.CombinaisonsELS(i).BasicLiveLoad), "0.00") <> VB.Format(1, "0.00") Then
                            combi_notation += VB.Format(MyMember.CombinaisonsELS(i).Coefficients(MyMember.CombinaisonsELS(i).BasicLiveLoad), "0.00")
                        End If
                        combi_notation += MyMember.LoadCases(MyMember.CombinaisonsELS(i).BasicLiveLoad).Notation
                    End If
                    ' Remaining SLS terms in index order, skipping the leading one.
                    For j As Integer = 1 To MyMember.CombinaisonsELS(i).Coefficients.GetUpperBound(0)
                        If j <> MyMember.CombinaisonsELS(i).BasicLiveLoad And Math.Abs(MyMember.CombinaisonsELS(i).Coefficients(j)) > 0 Then
                            combi_notation += "+"
                            If VB.Format(MyMember.CombinaisonsELS(i).Coefficients(j), "0.00") <> VB.Format(1, "0.00") Then
                                combi_notation += VB.Format(MyMember.CombinaisonsELS(i).Coefficients(j), "0.00")
                            End If

                            combi_notation += MyMember.LoadCases(j).Notation
                        End If
                    Next
                End If
                AddCellule(Largeur(3), 15, PositionTexteInCell.Gauche, combi_notation)

                If MyMember.CombinaisonsELS(i).IsChecked Then
                    AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("YES"))
                Else
                    AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NO"))
                End If

                ' Same mid-table page break as for ULS, repeating the five header cells on the new
                ' page.
                If nbLignes > 54 AndAlso i < MyMember.CombinaisonsELS.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & VB.Format(50 - CInt(TotalWidth / 2), "00"))
                    InitialiseLigne(5, HLIGNEENTETE)
                    AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NAME"))
                    AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("DESCRIPTION"))
                    AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("COMBINATION"))
                    AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("CALCULATION"))
                End If
            Next
            ' Closes the SLS table.
            FinTableau()
        End If

        'ELF
        If MyMember.Fire.lCalculation AndAlso MyMember.CombinaisonsELF.Count > 0 Then
            ' The fire table is written only when the member's fire calculation is enabled and
            ' fire combinations exist, matching the condition for the section title.
            AddTitre(3, TitelArrayStrings.Item("FLS"))
            If nbLignes + 4 > 54 Then
                SautePage()
            End If
            AddLigneNDC("\TABLEAU " & VB.Format(50 - CInt(TotalWidth / 2), "00"))
            InitialiseLigne(5, HLIGNEENTETE)
            AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, "No.")
            AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NAME"))
            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("DESCRIPTION"))
            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("COMBINATION"))
            AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("CALCULATION"))
            Dim combi_notation As String = String.Empty
            For i As Integer = 0 To MyMember.CombinaisonsELF.Count - 1
                InitialiseLigne(5, HLIGNE)
                'No.
                AddCellule(Largeur(0), 15, PositionTexteInCell.Centre, (i + 1))
                'NAME
                AddCellule(Largeur(1), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELF(i).Name)
                'Description
                AddCellule(Largeur(2), 15, PositionTexteInCell.Gauche, MyMember.CombinaisonsELF(i).Description)
                'COMBINATION

                combi_notation = String.Empty
                ' A fire-combination coefficient on G that rounds to 1.00 is left out, as in the
                ' other tables.
                If VB.Format(MyMember.CombinaisonsELF(i).Coefficients(0), "0.00") <> VB.Format(1, "0.00") Then
                    combi_notation = VB.Format(MyMember.CombinaisonsELF(i).Coefficients(0), "0.00")
                End If
                combi_notation += "G"

                If MyMember.CombinaisonsELF(i).Coefficients.GetUpperBound(0) > 0 Then
                    ' The leading variable action is written first, and only when its coefficient
                    ' is non-zero.
                    If Math.Abs(MyMember.CombinaisonsELF(i).Coefficients(MyMember.CombinaisonsELF(i).BasicLiveLoad)) > 0 Then
                        combi_notation += "+"
                        If VB.Format(MyMember.CombinaisonsELF(i).Coefficients(MyMember.CombinaisonsELF(i).BasicLiveLoad), "0.00") <> VB.Format(1, "0.00") Then
                            combi_notation += VB.Format(MyMember.CombinaisonsELF(i).Coefficients(MyMember.CombinaisonsELF(i).BasicLiveLoad), "0.00")
                        End If
                        combi_notation += MyMember.LoadCases(MyMember.CombinaisonsELF(i).BasicLiveLoad).Notation
                    End If
                    ' Remaining fire terms in index order, skipping BasicLiveLoad.
                    For j As Integer = 1 To MyMember.CombinaisonsELF(i).Coefficients.GetUpperBound(0)
                        If j <> MyMember.CombinaisonsELF(i).BasicLiveLoad And Math.Abs(MyMember.CombinaisonsELF(i).Coefficients(j)) > 0 Then
                            combi_notation += "+"
                            If VB.Format(MyMember.CombinaisonsELF(i).Coefficients(j), "0.00") <> VB.Format(1, "0.00") Then
                                combi_notation += VB.Format(MyMember.CombinaisonsELF(i).Coefficients(j), "0.00")
                            End If
                            combi_notation += MyMember.LoadCases(j).Notation
                        End If
                    Next
                End If
                AddCellule(Largeur(3), 15, PositionTexteInCell.Gauche, combi_notation)

                If MyMember.CombinaisonsELF(i).IsChecked Then
                    AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("YES"))
                Else
                    AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NO"))
                End If

                ' Page break with a repeated header when the page is full and more fire rows
                ' remain.
                If nbLignes > 54 AndAlso i < MyMember.CombinaisonsELF.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & VB.Format(50 - CInt(TotalWidth / 2), "00"))
                    InitialiseLigne(5, HLIGNEENTETE)
                    AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("NAME"))
                    AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("DESCRIPTION"))
                    AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("COMBINATION"))
                    AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, TitelArrayStrings.Item("CALCULATION"))
                End If
            Next
            ' Closes the fire table, the last output of this section.
            FinTableau()
        End If

        ' The captions are needed only while the tables are written, so the dictionary is emptied
        ' once all three are done.
        TitelArrayStrings.Clear()
    End Sub

End Module
