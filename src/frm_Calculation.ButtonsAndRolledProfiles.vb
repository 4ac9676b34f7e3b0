Partial Public Class frm_Calculation
    Inherits System.Windows.Forms.Form

    Private Sub Initialise_PRSCatalogue()

        'La visibilité des GroupBox est gérée dans le "Designer" :
        'Pas encore visible, mais permet de ne pas avoir à les positionner dans le Designer
        'car position variable en fonction du type de section
        'Position juste en dessous de "lst_TypeOfProfile" :
        grp_PRSCatalogue.Left = grp_Rolled.Left
        ' Shares the rolled group's position. Only one of the three groups is shown at a time.
        grp_PRSCatalogue.Top = grp_Rolled.Top

        lst_PRSCatalogue_Serie.Items.Clear()
        For Each mySeriePRS As KeyValuePair(Of String, SeriePRS) In CataloguePRS
            lst_PRSCatalogue_Serie.Items.Add(mySeriePRS.Key)
        Next
        cmb_PRSCatalogue_SteelGrade.Items.Clear()
        cmb_PRSCatalogue_SteelGrade.Items.AddRange(ListeNuance)
        ' Assumes ListeNuance is not empty, otherwise setting index 0 fails.
        cmb_PRSCatalogue_SteelGrade.SelectedIndex = 0

        If CataloguePRS.Count > 0 Then
            ' Setting SelectedIndex raises the list's change event, which fills the profiles of
            ' the first series.
            lst_PRSCatalogue_Serie.SelectedIndex = 0 'Recherche, dans ShowPRSCatalogue, des sections correspondantes
        End If

    End Sub

    Private Sub Initialise_PRSDimensions()

        'La visibilité des GroupBox est gérée dans le "Designer" :
        'Pas encore visible, mais permet de ne pas avoir à les positionner dans le Designer
        'car position variable en fonction du type de section
        'Position juste en dessous de "lst_TypeOfProfile" :
        grp_PRSDimensions.Top = grp_Rolled.Top
        grp_PRSDimensions.Left = grp_Rolled.Left

        'Init des catégorie d'acier:
        cmb_PRSDimensions_SteelGrade.Items.Clear()
        cmb_PRSDimensions_SteelGrade.Items.AddRange(ListeNuance)
        cmb_PRSDimensions_SteelGrade.SelectedIndex = 0

        lst_PRSDimensions_Profiles.Items.Clear()

        'Remplissage de la catalogue du membre en cours dans le Catalogue des PRS
        'pour la liste des profiles :
        For Each myCat As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
            lst_PRSDimensions_Profiles.Items.Add(myCat.Key)
        Next

        If lst_PRSDimensions_Profiles.Items.Count > 0 Then
            ' The first stored welded section is preselected so Add has something to work on.
            lst_PRSDimensions_Profiles.SelectedIndex = 0
        End If

        btn_PRSDimensions_Remove.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0)

    End Sub

    Private Sub Initialise_SelectedProfiles()

        'Grid résultats vide :
        grid_SelectedProfiles.Rows.Clear()
        ' Verification needs at least one profile in the list.
        btn_Verify.Enabled = (MySelectedProfiles.Count > 0)

        'Initialise la grid_SelectedProfiles à la catalogue de profile sélectionnés du membre en cours
        'Rempli la grid_SelectedProfiles avec le membre en cours
        Dim iRow As Integer 'index de ligne dans la grille des résultats
        For iCpt As Integer = 0 To MySelectedProfiles.Count - 1

            grid_SelectedProfiles.Rows.Add()
            iRow = grid_SelectedProfiles.Rows.Count - 1
            grid_SelectedProfiles.Rows(iRow).Height = ROWHEIGHT
            grid_SelectedProfiles(0, iRow).Value = MySelectedProfiles(iCpt).Etiquette
            If MySelectedProfiles(iCpt).IsHiStar Then
                grid_SelectedProfiles(1, iRow).Value = ListeNuance(CInt(MySelectedProfiles(iCpt).indNuance)) & " HISTAR©"
            Else
                grid_SelectedProfiles(1, iRow).Value = ListeNuance(CInt(MySelectedProfiles(iCpt).indNuance))
            End If
            grid_SelectedProfiles(2, iRow).Value = CDbl(GetStringInUnit(MySelectedProfiles(iCpt).Area() * RHOACIER, Enum_TypeOfVariable.None, False))
            ' NoSatisfied keeps the default cell color. Only the unchecked and passed states are
            ' colored.
            If MySelectedProfiles(iCpt).VerifiedState = Enum_VerifiedState.NoVerified Then    'Non vérifié
                grid_SelectedProfiles(3, iRow).Style.ForeColor = Color.Blue
            ElseIf MySelectedProfiles(iCpt).VerifiedState = Enum_VerifiedState.Satisfied Then    'Vérifié : OK
                grid_SelectedProfiles(3, iRow).Style.ForeColor = Color.Red
            End If
            grid_SelectedProfiles(3, iRow).Value = VerifiedState(MySelectedProfiles(iCpt).VerifiedState)
            ' Column 4 keeps the index into MySelectedProfiles. Rows can be re-sorted, so the grid
            ' row index alone does not locate the section.
            grid_SelectedProfiles(4, iRow).Value = iCpt

        Next iCpt
        Update_Size_grid_SelectedProfiles()

        If MySelectedProfiles.Count > 0 Then

            'Rechercher lequel est le "NDCProfile" et le sélectionner :
            Dim iNDC As Integer = MyindNDCProfile

            'On désélectionne tout dans le grid :
            grid_SelectedProfiles.ClearSelection()

            ' MyindNDCProfile is a grid row index. -1 means no profile is chosen for the
            ' calculation sheet.
            If iNDC > -1 Then grid_SelectedProfiles.Rows(iNDC).Selected = True

        End If

        'Boutons actifs s'il y a au moins un profil dans grille
        btn_Remove.Enabled = (grid_SelectedProfiles.SelectedRows.Count > 0)
        btn_CalculationSheet.Enabled = (grid_SelectedProfiles.SelectedRows.Count > 0)
        btn_RemoveAll.Enabled = (grid_SelectedProfiles.RowCount > 0)

    End Sub

    ''' <summary>
    ''' Adds MySection to the selected list and grid, checked against the member's combinations,
    ''' unless an identical section is already listed. SectionExist accumulates comma-separated
    ''' labels of duplicates across calls. lst_SelectedIndices is reset on each call and ends with
    ''' the one grid row concerned.
    ''' </summary>
    Private Sub VerifyProfile(ByRef SectionExist As String, ByRef lst_SelectedIndices As List(Of Integer))

        Dim iRow As Integer 'index de ligne dans la grille des résultats

        Dim LoadG As Double 'Charge permanente afin de matérialiser son poids propre en kN (on multiplie par 9.81 dans les calculs)  

        'Initialisation de la liste des index sélectionnés
        lst_SelectedIndices.Clear()

        'La masse volumique de l'acier est dans l'Assembly ==> Gravité = 9.81
        LoadG = MySection.Area * RHOACIER * GRAVITY / 1000.0#

        Dim iInd As Double = 0
        ' iCpt is read after the loop. On a duplicate, Exit For leaves it at the matching grid
        ' row, and that row is what the Else branch adds to lst_SelectedIndices.
        Dim iCpt As Integer
        'Vérifier si la section existe déjà
        For iCpt = 0 To grid_SelectedProfiles.Rows.Count - 1
            'Doublon
            If MySelectedProfiles(CInt(grid_SelectedProfiles(4, iCpt).Value)).IsTheSameSection(MySection) Then
                iInd = -1
                Exit For
            End If
        Next iCpt

        ' iInd is 0 until a duplicate is found and -1 after, so Not 0 gives -1 (True, add the
        ' section) and Not -1 gives 0 (False, report a duplicate).
        If Not iInd Then
            MySelectedProfiles.Add(New cls_Section(MySection))
            'AJOUTER UN NOUVEAU MEMBRE :
            grid_SelectedProfiles.Rows.Add()

            iRow = grid_SelectedProfiles.Rows.Count - 1
            grid_SelectedProfiles.Rows(iRow).Height = ROWHEIGHT
            grid_SelectedProfiles(0, iRow).Value = MySection.Etiquette
            If MySection.IsHiStar Then
                grid_SelectedProfiles(1, iRow).Value = ListeNuance(CInt(MySection.indNuance)) & " HISTAR©"
            Else
                grid_SelectedProfiles(1, iRow).Value = ListeNuance(CInt(MySection.indNuance))
            End If
            ' Dividing back by GRAVITY and multiplying by 1000 gives Area * RHOACIER again, the
            ' same weight shown in column 2 by Initialise_SelectedProfiles.
            grid_SelectedProfiles(2, iRow).Value = CDbl(GetStringInUnit(LoadG * 1000 / GRAVITY, Enum_TypeOfVariable.None, False))
            'Poids propre pris en compte dans les résultats
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                ' The self-weight is appended as the last distributed load of load case 0 only for
                ' the duration of the checks. The RemoveAt below takes it off by position, so
                ' nothing may add a load in between.
                tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Add(New cls_DistributedLoads(0.0#, LoadG, tabMembers(indMemberEnCours).Length, LoadG))
            End If
            'Calcul de la Vérif de la section :
            LoadsCombinationEL(tabMembers(indMemberEnCours))
            ULSChecking_Steel(tabMembers(indMemberEnCours), MySection, IsSatisfied, Enum_NiveauDetailNDC.None)
            ' SLS is checked only if ULS passed, and FLS only if both passed. IsSatisfied carries
            ' the running result from one check to the next.
            If IsSatisfied Then SLSChecking(tabMembers(indMemberEnCours), MySection, IsSatisfied, Enum_NiveauDetailNDC.None)
            'Si le membre est exposé au feu et que l'utilisateur a sélectionné le Calcul FLS
            'Le paramètre tabMembers(indMemberEnCours).Fire.lCalculation est fixé dans l'UI de définition des options FLS
            If IsSatisfied AndAlso _
               tabMembers(indMemberEnCours).Fire.lCalculation AndAlso _
               tabMembers(indMemberEnCours).CombinaisonsELF.Count > 0 Then FLS_options(tabMembers(indMemberEnCours), MySection, False, tabMembers(indMemberEnCours).Fire, IsSatisfied, False, Enum_NiveauDetailNDC.None, 0)

            ' iRow indexes both the grid and MySelectedProfiles because the new row and the new
            ' list entry were both appended last. This holds only while the row count equals
            ' MySelectedProfiles.Count.
            If IsSatisfied Then
                grid_SelectedProfiles(3, iRow).Style.ForeColor = Color.Red
                MySelectedProfiles(iRow).VerifiedState = Enum_VerifiedState.Satisfied
            Else
                MySelectedProfiles(iRow).VerifiedState = Enum_VerifiedState.NoSatisfied
            End If
            grid_SelectedProfiles(3, iRow).Value = VerifiedState(MySelectedProfiles(iRow).VerifiedState)
            ' Stores the list index for this row. It equals iRow only at the moment of adding;
            ' sorting can move the row later.
            grid_SelectedProfiles(4, iRow).Value = iRow

            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                ' Removes the self-weight added before the checks so the member's load cases are
                ' left as they were. This runs whether or not the section passed.
                tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.RemoveAt(tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Count - 1)
            End If

            'Ajoute le nouvel index :
            lst_SelectedIndices.Add(iRow)

        Else
            If SectionExist.Length = 0 Then
                SectionExist = MySection.Etiquette
            Else
                SectionExist &= ", " & MySection.Etiquette
            End If
            'Ajoute l'index sélectionné
            'A partir du moment où la section existe déjà
            lst_SelectedIndices.Add(iCpt)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when ULS or SLS combinations exist, or when the user accepts automatic
    ''' generation. False stops the add.
    ''' </summary>
    Private Function CheckIfNoCombination() As Boolean

        Dim myreturn As DialogResult = DialogResult.Yes

        'Si aucune Combinaison n'a été définie
        If tabMembers(indMemberEnCours).CombinaisonsELU.Count = 0 AndAlso
           tabMembers(indMemberEnCours).CombinaisonsELS.Count = 0 Then

            'Poser une question en suivie par la fonction AutoGenerate
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = msg_NoCombination
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            'Si la réponse est Yes :
            myreturn = frm_MsgBoxYesNo.ShowDialog
            ' AutoGenerate fills the ULS, SLS and fire combination lists of the current member.
            If myreturn = DialogResult.Yes Then AutoGenerateEL(tabMembers(indMemberEnCours).CombinaisonsELU, tabMembers(indMemberEnCours).CombinaisonsELS, tabMembers(indMemberEnCours).CombinaisonsELF)
        End If

        Return (myreturn = DialogResult.Yes)

    End Function

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click

        'Vérifier s'il y a des Combinaisons à traiter :
        If CheckIfNoCombination() Then

            Dim SectionExist As String
            Dim lstIndInt As List(Of Integer)

            'Désélectionner toutes les section de la grille :
            For iCptRow As Integer = grid_SelectedProfiles.SelectedRows.Count - 1 To 0 Step -1
                ' Goes backwards because clearing Selected removes the row from SelectedRows.
                grid_SelectedProfiles.Rows(grid_SelectedProfiles.SelectedRows(iCptRow).Index).Selected = False
            Next iCptRow

            SectionExist = String.Empty

            lstIndInt = New List(Of Integer)

            If grp_Rolled.Visible Then

                'Donc il y a dans la liste au moins deux items :
                For iCptIndex_Profile As Integer = grid_Rolled_Profiles.SelectedRows.Count - 1 To 0 Step -1

                    'Récupérer les propriétés de la section :
                    MySection.Gamme = lst_Rolled_Serie.SelectedItems(0)
                    MySection.Etiquette = grid_Rolled_Profiles(0, grid_Rolled_Profiles.SelectedRows(iCptIndex_Profile).Index).Value
                    MySection.TransfertFromCatalogue()

                    'Traitement de la nuance d'acier pour MySection :
                    MySection.indNuance = cmb_SteelGrade.SelectedIndex
                    ' HISTAR is kept only while the checkbox is enabled, which depends on the
                    ' grade name length set in cmb_SteelGrade_SelectedIndexChanged.
                    MySection.IsHiStar = chk_HiStar.Enabled AndAlso chk_HiStar.Checked

                    VerifyProfile(SectionExist, lstIndInt)

                Next iCptIndex_Profile

            ElseIf grp_PRSCatalogue.Visible Then

                'Donc il y a dans la liste au moins deux items :
                For iCptIndex As Integer = lst_PRSCatalogue_Profile.SelectedIndices.Count - 1 To 0 Step -1

                    MySection.Gamme = lst_PRSCatalogue_Serie.SelectedItems(0)
                    MySection.Etiquette = lst_PRSCatalogue_Profile.SelectedItems(iCptIndex)
                    MySection.TransfertFromCataloguePRS()

                    MySection.indNuance = cmb_PRSCatalogue_SteelGrade.SelectedIndex
                    'HISTAR Not available for welded sections
                    MySection.IsHiStar = False

                    VerifyProfile(SectionExist, lstIndInt)

                Next iCptIndex

            ElseIf grp_PRSDimensions.Visible Then

                For iCptIndex As Integer = lst_PRSDimensions_Profiles.SelectedIndices.Count - 1 To 0 Step -1

                    MySection.Etiquette = lst_PRSDimensions_Profiles.SelectedItems(iCptIndex)
                    ' Etiquette is set first only to form the dictionary key. MySection is then
                    ' replaced by a new section built from that entry.
                    MySection = New cls_Section(MyCataloguePRSDimensions(MySection.Etiquette))

                    MySection.indNuance = cmb_PRSDimensions_SteelGrade.SelectedIndex
                    'HISTAR Not available for welded sections
                    MySection.IsHiStar = False

                    VerifyProfile(SectionExist, lstIndInt)

                Next iCptIndex

            End If

            'Sélectionner la dernière section ajoutée
            grid_SelectedProfiles.Rows(lstIndInt(0)).Selected = True                    'sélection de la ligne plus ligne cliquer dans le tableau

            ' VerifyProfile clears the list on every call, so lstIndInt(0) is the row from the
            ' last call. Because the loops run backwards, that is the item at position 0 of the
            ' selection.
            grid_SelectedProfiles.FirstDisplayedScrollingRowIndex = lstIndInt(0)

            If SectionExist.Length > 0 Then
                Dim ExistSectionMsg As String = str_Exist & ": " & SectionExist
                MsgBox(ExistSectionMsg, vbInformation, Me.Text)
            End If

            'en cas de tri avant ajout de la section :
            If grid_SelectedProfiles.SortOrder <> SortOrder.None AndAlso grid_SelectedProfiles.Rows.Count > 0 Then
                ' SortOrder.Ascending (1) and Descending (2) minus 1 give
                ' ListSortDirection.Ascending (0) and Descending (1). This re-sorts so the rows
                ' appended at the end take their sorted place.
                grid_SelectedProfiles.Sort(grid_SelectedProfiles.Columns(grid_SelectedProfiles.SortedColumn.Index), grid_SelectedProfiles.SortOrder - 1)
            End If

            'On sélectionne le premier profil de la sélection pour le NDCProfil :
            If grid_SelectedProfiles.SelectedRows.Count > 0 Then MyindNDCProfile = CInt(grid_SelectedProfiles(4, grid_SelectedProfiles.SelectedRows(0).Index).Value)

            ' Enabled unconditionally, since the add leaves at least one row in the grid.
            btn_CalculationSheet.Enabled = True         'Le bouton pour afficher la note de calcul est activé

            btn_Remove.Enabled = True                   'le bouton efface un profile est activé
            btn_RemoveAll.Enabled = True                'le bouton efface la grille est activé

        End If

    End Sub

    Private Sub btn_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Remove.Click

        Dim myreturn As DialogResult

        If grid_SelectedProfiles.SelectedRows.Count > 0 Then

            'Poser une question
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            'Si la réponse est Yes :
            myreturn = frm_MsgBoxYesNo.ShowDialog
            If myreturn = DialogResult.Yes Then

                'Donc il y a dans la liste au moins deux items :
                Dim iLineIndex As Integer
                Dim iIndSelectedProfile As Integer
                ' Runs from the last selected row down. Each row removal shrinks SelectedRows by
                ' one, so the next lower position is still valid.
                For iCptIndex_Profile As Integer = grid_SelectedProfiles.SelectedRows.Count - 1 To 0 Step -1

                    iLineIndex = grid_SelectedProfiles.SelectedRows(iCptIndex_Profile).Index

                    'Si c'est le NDCProfile, il doit être réinitialisé
                    If iLineIndex = MyindNDCProfile Then MyindNDCProfile = -1
                    If iLineIndex < MyindNDCProfile Then MyindNDCProfile -= 1

                    iIndSelectedProfile = CType(grid_SelectedProfiles(4, iLineIndex).Value, Integer)

                    'Suppression de grid_SelectedProfiles
                    MySelectedProfiles.RemoveAt(iIndSelectedProfile)

                    'Décaler tous les éléments supérieurs dans le grid_SelectedProfiles
                    For iCptLine As Integer = 0 To grid_SelectedProfiles.Rows.Count - 1
                        ' Column 4 holds the index into MySelectedProfiles. After RemoveAt, every
                        ' stored index at or above the removed one is lowered by 1 to keep
                        ' pointing at the same section.
                        If grid_SelectedProfiles(4, iCptLine).Value >= iIndSelectedProfile Then grid_SelectedProfiles(4, iCptLine).Value -= 1
                    Next iCptLine

                    grid_SelectedProfiles.Rows.RemoveAt(iLineIndex)

                Next iCptIndex_Profile

                ' After the loop iLineIndex is the last removed row. It is clamped to the new last
                ' row so the selection stays in range.
                If iLineIndex > grid_SelectedProfiles.Rows.Count - 1 Then iLineIndex = grid_SelectedProfiles.Rows.Count - 1

                If grid_SelectedProfiles.Rows.Count > 0 Then grid_SelectedProfiles.Rows(iLineIndex).Selected = True

                btn_Remove.Enabled = (grid_SelectedProfiles.Rows.Count > 0)

            End If

        End If

        btn_RemoveAll.Enabled = (grid_SelectedProfiles.RowCount > 0)
        btn_CalculationSheet.Enabled = (grid_SelectedProfiles.RowCount > 0)

    End Sub

    Private Sub btn_RemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemoveAll.Click
        'Poser une question
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.Icon = Me.Icon
        'Si la réponse est Yes :
        Dim myreturn As DialogResult = frm_MsgBoxYesNo.ShowDialog
        If myreturn = DialogResult.Yes Then

            'Tout effacer
            grid_SelectedProfiles.Rows.Clear()
            MySelectedProfiles.Clear()
            MyindNDCProfile = -1
            btn_Remove.Enabled = False
            btn_RemoveAll.Enabled = False
            btn_CalculationSheet.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Writes the dialog's working copies back to the current member only when counts, the NDC
    ''' index or any section differ. IsModified is called only in that case.
    ''' </summary>
    Private Sub UpdateData()

        Dim isModified As Boolean = False

        'Initialisations
        If tabMembers(indMemberEnCours).SelectedProfiles.Count <> MySelectedProfiles.Count Or
           tabMembers(indMemberEnCours).CataloguePRSDimensions.Count <> MyCataloguePRSDimensions.Count Or
           tabMembers(indMemberEnCours).indNDCProfile <> MyindNDCProfile Then
            isModified = True
        Else
            'Vérifier que toutes les Sections sont les mêmes
            For iCpt As Integer = 0 To MySelectedProfiles.Count - 1
                If Not tabMembers(indMemberEnCours).SelectedProfiles(iCpt).IsTheSameSection(MySelectedProfiles(iCpt)) Then
                    isModified = True
                    Exit For
                End If
            Next
            'Vérifier les sections du CataloguePRSDimensions:
            If Not isModified Then
                For Each myNewCat As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
                    If Not MyCataloguePRSDimensions.ContainsKey(myNewCat.Key) OrElse Not myNewCat.Value.IsTheSameSection(MyCataloguePRSDimensions(myNewCat.Key)) Then
                        isModified = True
                    End If
                    If isModified Then Exit For
                Next
            End If
        End If

        If isModified Then

            tabMembers(indMemberEnCours).IsModified()

            'Transfert des profiles sélectionnés :
            tabMembers(indMemberEnCours).SelectedProfiles.Clear()
            For iCpt As Integer = 0 To MySelectedProfiles.Count - 1
                tabMembers(indMemberEnCours).SelectedProfiles.Add(New cls_Section(MySelectedProfiles(iCpt)))
            Next iCpt

            'Impossible d'utiliser le tabMembers(indMemberEnCours).CataloguePRSDimensions.Equals(MyCataloguePRSDimensions)
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
            For Each myCat As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
                tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(myCat.Key, New cls_Section(myCat.Value))
            Next myCat

            tabMembers(indMemberEnCours).indNDCProfile = MyindNDCProfile

        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Saves before closing. Cancel closes without saving.
        UpdateData()

        'Fermeture de la fenêtre :
        Close()

    End Sub

    ''' <summary>
    ''' UpdateData is not called, so changes made in this dialog are not written to the member.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        'Fermeture de la fenêtre sans enregistrer :
        Close()
    End Sub

    Private Sub lst_TypeOfProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_TypeOfProfile.SelectedIndexChanged

        'Selon la sélection dans la liste :
        '0 = Profiles laminés, 1 : Profile soudés PRS
        grp_Rolled.Visible = False
        grp_PRSCatalogue.Visible = False
        grp_PRSDimensions.Visible = False

        Dim myKey = sender.SelectedIndex

        ' Compares against the list index, so the item order in lst_TypeOfProfile must match
        ' enu_TypeOfProfile.
        If myKey = enu_TypeOfProfile.Rolled Then
            grp_Rolled.Visible = True
            btn_Add.Enabled = True
            ShowRolledProfile()
        ElseIf myKey = enu_TypeOfProfile.Welded_Catalogue Then
            grp_PRSCatalogue.Visible = True
            btn_Add.Enabled = (lst_PRSCatalogue_Profile.SelectedItems.Count > 0)
            ShowPRSCatalogue()
        ElseIf myKey = enu_TypeOfProfile.Welded_Dimensions Then
            grp_PRSDimensions.Visible = True
            If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then
                MySection = New cls_Section(MyCataloguePRSDimensions(CStr(lst_PRSDimensions_Profiles.SelectedItems(0))))
            Else
                ' A default welded section is used when the member has none stored, so the
                ' dimension fields have values to show.
                MySection = New cls_Section("PRS", "PRS 1032x200x16x6x0", 1.032, 0.2, 0.016, 0.006, 0.0#, 0, 0)
            End If
            MySection.indNuance = cmb_PRSDimensions_SteelGrade.SelectedIndex
            ShowValuesPRSDimensions()
            FillProperties()
            btn_Add.Enabled = (lst_PRSDimensions_Profiles.SelectedItems.Count > 0)
        End If

        'Redessiner l'image des sections :
        img_Profile.Invalidate()

    End Sub

    Private Sub lst_Rolled_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Rolled_Serie.SelectedIndexChanged

        If lst_Rolled_Serie.SelectedItems.Count > 0 Then

            'Code sur des contrôles
            FillProfiles(grid_Rolled_Profiles, lst_Rolled_Serie.Text)

            'Mise à jour de la hauteur de la grille :
            grid_Rolled_Profiles.Height = ROWHEIGHT * Math.Min(Math.Floor((grp_Rolled.Height - grid_Rolled_Profiles.Location.Y - 11) / ROWHEIGHT), grid_Rolled_Profiles.RowCount) + 2

            ' On the first fill the grade index depends on GarledorOuELNEVIK (0 or 2). Later fills
            ' keep the current selection.
            If cmb_SteelGrade.Items.Count = 0 Then
                If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                    ' The HISTAR flag is taken from column 1 of the first profile row, the row
                    ' whose properties are loaded below.
                    FillSteelGrade(grid_Rolled_Profiles(1, 0).Value.ToString = "HISTAR©", 0)
                Else
                    FillSteelGrade(grid_Rolled_Profiles(1, 0).Value.ToString = "HISTAR©", 2)
                End If
            Else
                FillSteelGrade(grid_Rolled_Profiles(1, 0).Value.ToString = "HISTAR©", cmb_SteelGrade.SelectedIndex)
            End If

            'Récupérer les propriétés de la section :
            MySection.Gamme = lst_Rolled_Serie.SelectedItems(0).ToString
            MySection.Etiquette = grid_Rolled_Profiles(0, 0).Value.ToString
            MySection.TransfertFromCatalogue()
            'Nuance et HISTAR traités dans FillSteelGrade()

            FillProperties()

        End If

    End Sub

    Private Sub cmb_SteelGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_SteelGrade.SelectedIndexChanged

        MySection.indNuance = cmb_SteelGrade.SelectedIndex
        ' The HISTAR checkbox is enabled only for grade names longer than 4 characters.
        chk_HiStar.Enabled = cmb_SteelGrade.SelectedItem.ToString.Length > 4

        'Mise à jour de la Nuance d'acier de la grille:
        If grid_Properties.Rows.Count > 0 Then grid_Properties(1, 2).Value = ListeNuance(MySection.indNuance)

    End Sub

    Private Sub chk_HiStar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_HiStar.CheckedChanged

        MySection.IsHiStar = chk_HiStar.Checked

        'Mise à jour de la Nuance d'acier de la grille:
        If grid_Properties.Rows.Count > 0 Then

            grid_Properties(1, 2).Value = ListeNuance(MySection.indNuance)
            If MySection.IsHiStar Then grid_Properties(1, 2).Value &= " HISTAR©"

        End If

    End Sub

    Private Sub ShowRolledProfile()

        If grid_Rolled_Profiles.SelectedRows.Count > 0 Then

            btn_Add.Enabled = True

            'Filtrer si HistarN ou HistarM
            Dim iIndex As Integer = grid_Rolled_Profiles.SelectedRows(0).Index

            'Récupérer les propriétés de la section :
            If Not IsNothing(grid_Rolled_Profiles(0, iIndex).Value) Then
                MySection.Gamme = lst_Rolled_Serie.SelectedItems(0)
                MySection.Etiquette = grid_Rolled_Profiles(0, iIndex).Value.ToString
                MySection.TransfertFromCatalogue()
                FillSteelGrade(grid_Rolled_Profiles(1, iIndex).Value = "HISTAR©" _
                               , cmb_SteelGrade.SelectedIndex)
                MySection.indNuance = cmb_SteelGrade.SelectedIndex
                MySection.IsHiStar = chk_HiStar.Checked

                FillProperties()

                'Redessiner l'image des sections :
                img_Profile.Invalidate()

            End If

        Else
            btn_Add.Enabled = False
        End If

    End Sub

    Private Sub grid_Profiles_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Rolled_Profiles.SelectionChanged
        ShowRolledProfile()
    End Sub

    Private Sub grid_Rolled_Profiles_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Rolled_Profiles.CellClick

        If sender.SelectedRows.Count > 0 Then

            Dim iIndex As Integer = sender.SelectedRows(0).Index

            'Action seulement sur une première colonne de section :
            If Not IsNothing(sender(0, iIndex).Value) Then

                'Récupérer les propriétés de la section :
                MySection.Gamme = lst_Rolled_Serie.SelectedItems(0)
                MySection.Etiquette = sender(0, iIndex).Value.ToString
                MySection.TransfertFromCatalogue()

                'Traitement de la nuance d'acier pour MySection :
                MySection.indNuance = cmb_SteelGrade.SelectedIndex
                MySection.IsHiStar = chk_HiStar.Checked

                FillProperties()

            End If

        End If

    End Sub

    Private Sub grid_SelectedProfiles_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_SelectedProfiles.Sorted
        ' Keeps the selected row visible after a sort moves it.
        If grid_SelectedProfiles.SelectedRows.Count > 0 Then grid_SelectedProfiles.FirstDisplayedScrollingRowIndex = grid_SelectedProfiles.SelectedRows(0).Index
    End Sub

    ''' <summary>
    ''' Shows as many rows as fit above btn_CalculationSheet, minus an 11-pixel margin and the
    ''' header, capped at the row count. For example, with ROWHEIGHT 20, 215 free pixels and 30
    ''' rows, floor(10.75) = 10 rows gives 200 + header + 2.
    ''' </summary>
    Private Sub Update_Size_grid_SelectedProfiles()
        'Mise à jour de la hauteur de la grille :
        grid_SelectedProfiles.Height = grid_SelectedProfiles.ColumnHeadersHeight + ROWHEIGHT * Math.Min(Math.Floor((btn_CalculationSheet.Location.Y - grid_SelectedProfiles.Location.Y - 11 - grid_SelectedProfiles.ColumnHeadersHeight) / ROWHEIGHT), grid_SelectedProfiles.RowCount) + 2

        'mise à jour de la visibilité si grille vide
        grid_SelectedProfiles.Enabled = (grid_SelectedProfiles.Rows.Count > 0)

    End Sub

End Class
