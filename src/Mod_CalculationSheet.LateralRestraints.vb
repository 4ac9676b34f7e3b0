Imports Microsoft.VisualBasic.Strings

Partial Module Mod_CalculationSheet





    Private Sub EditionLateralRestraints(ByVal MyMember As cls_Member)

        Dim Libelle As New Dictionary(Of String, String)
        ' Every Libelle key used below must exist in this block, or the dictionary lookup throws.
        Dim FichierLangueNDC As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCLATERALRESTRAINTS")
        Call FichierLangueNDC.CreationBloc(Libelle)

        AddTitre(2, Libelle("LATERALRESTRAINTS"))

        If MyMember.LateralRestraints.IsContinue Then
            AddLigneNDC(TABW2 & Libelle("CONTINUOUS") & ".")
        Else
            AddLigneNDC(TABW2 & Libelle("DISCRET") & " :")

            SauteLigne()

            Dim i, j As Integer

            'Calcul longueur du tableau
            Dim Width() As Integer = {15, 15, 25, 25}
            ' The column widths total 15+15+25+25 = 80.
            Dim largeur As Integer
            largeur = 0
            For i = 0 To Width.GetUpperBound(0)
                largeur += Width(i)
            Next
            ' Starts a new page first unless there is room for 4 more lines within the 52-line
            ' limit.
            If nbLignes + 4 > MAXLIGNEPPAG Then SautePage()
            ' Centers the table: 50 - CInt(80 / 2) = 10, which is written as "\TABLEAU 10".
            AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeur / 2), "00"))

            InitialiseLigne(4, HLIGNEENTETE)
            AddCelluleFond(Width(0), 15, PositionTexteInCell.Centre, Libelle("RESTRAINT") & " No.")
            AddCelluleFond(Width(1), 15, PositionTexteInCell.Centre, "x\+(*)\= (m)")
            AddCelluleFond(Width(2), 15, PositionTexteInCell.Centre, Libelle("SUPFLANGE"))
            AddCelluleFond(Width(3), 15, PositionTexteInCell.Centre, Libelle("INFFLANGE"))

            ' With no sections, only the header row is written before the table is closed.
            For j = 0 To MyMember.LateralRestraints.xSections.Count - 1
                InitialiseLigne(4, HLIGNE)
                AddCellule(Width(0), 15, PositionTexteInCell.Centre, CStr(j + 1))
                AddCellule(Width(1), 15, PositionTexteInCell.Centre, GetStringInUnit(MyMember.LateralRestraints.xSections(j).x, Enum_TypeOfVariable.Length, False))

                ' A Both value marks both flange columns, while Superior or Inferior marks only
                ' its own column.
                If MyMember.LateralRestraints.xSections.Item(j).RestrainedFlanges = enu_RestrainedFlanges.Both OrElse MyMember.LateralRestraints.xSections.Item(j).RestrainedFlanges = enu_RestrainedFlanges.Superior Then
                    AddCellule(Width(2), 15, PositionTexteInCell.Centre, "X")
                Else
                    AddCellule(Width(2), 15, PositionTexteInCell.Centre, String.Empty)
                End If

                If MyMember.LateralRestraints.xSections.Item(j).RestrainedFlanges = enu_RestrainedFlanges.Both OrElse MyMember.LateralRestraints.xSections.Item(j).RestrainedFlanges = enu_RestrainedFlanges.Inferior Then
                    AddCellule(Width(3), 15, PositionTexteInCell.Centre, "X")
                Else
                    AddCellule(Width(3), 15, PositionTexteInCell.Centre, String.Empty)
                End If

                ' Skipping this on the last row means a full page never adds a continuation page
                ' that holds only a header; otherwise the table is closed and reopened with its
                ' header repeated.
                If nbLignes > MAXLIGNEPPAG AndAlso j < MyMember.LateralRestraints.xSections.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeur / 2), "00"))
                    InitialiseLigne(4, HLIGNEENTETE)
                    AddCelluleFond(Width(0), 15, PositionTexteInCell.Centre, Libelle("RESTRAINT") & " No.")
                    AddCelluleFond(Width(1), 15, PositionTexteInCell.Centre, " x\+(*)\=(m)")
                    AddCelluleFond(Width(2), 15, PositionTexteInCell.Centre, Libelle("SUPFLANGE"))
                    AddCelluleFond(Width(3), 15, PositionTexteInCell.Centre, Libelle("INFFLANGE"))
                End If

            Next 'j

            FinTableau()

            ' Explains the (*) marker in the position column header.
            AddLigneNDC("\TW2(*) : " & Libelle("POSITION"))

        End If

        Libelle.Clear()

    End Sub

End Module
