Option Explicit On

Imports System.Math

Partial Public Class frm_Section
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This row height in pixels is used both for each row and for sizing the grid height.
    ''' </summary>
    Private Const HLINEGRID As Integer = 21

    Private Sub Initialise_PRSDimensions()
        'position des formulaires
        grp_PRSDimensions.Top = grp_Rolled.Top
        grp_PRSDimensions.Left = grp_Rolled.Left


        'remplissage de la liste des noms de profils réalisés avec les tôles
        lst_PRSDimensions_Profiles.Items.Clear()
        ' Names are listed in the dictionary's enumeration order.
        For Each PairPRS As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
            lst_PRSDimensions_Profiles.Items.Add(PairPRS.Key)
        Next PairPRS

        'select the first profile by default
        If lst_PRSDimensions_Profiles.Items.Count > 0 Then lst_PRSDimensions_Profiles.SelectedIndex = 0

        'Cannot remove a profile is nothing is selected
        btn_PRSDimensions_Remove.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0)
    End Sub

    'Retrieves current section for human input
    Private Sub SelectedProfile()

        'Création d'un profil à partir de la sélection courante
        Dim SectionSelected As New cls_Section(tabMembers(indMemberEnCours).CompositeSection.Section)

        'Selects the relevant panel tonreflect the type of profile
        lst_TypeOfProfile.SelectedIndex = SectionSelected.TypeOfProfile
        ' The serie is selected first because its change event refills the profile grid or list.
        ' The profile can only be selected afterwards, in the second Select Case.
        Select Case SectionSelected.TypeOfProfile
            Case enu_TypeOfProfile.Rolled
                lst_Rolled_Serie.SelectedItem = SectionSelected.Gamme
            Case enu_TypeOfProfile.Welded_Catalogue
                lst_PRSCatalogue_Serie.SelectedItem = SectionSelected.Gamme
        End Select


        Select Case SectionSelected.TypeOfProfile
            Case enu_TypeOfProfile.Rolled
                'Selection du profil laminé

                grid_Rolled_Profiles.ClearSelection()
                Dim indEtiquette As Integer = 0
                ' The grid rows are searched by label, since the grid lists only the profiles
                ' kept by the serie's filter.
                For Each PairRolled As System.Windows.Forms.DataGridViewRow In grid_Rolled_Profiles.Rows
                    indEtiquette += 1
                    If CStr(PairRolled.Cells(0).Value) = SectionSelected.Etiquette Then
                        'Select the corresponding row in the grid
                        grid_Rolled_Profiles.Rows(indEtiquette - 1).Selected = True

                        'Central the display
                        grid_Rolled_Profiles.FirstDisplayedScrollingRowIndex = indEtiquette - 1

                        'Sort
                        Exit For
                    End If
                Next PairRolled

            Case enu_TypeOfProfile.Welded_Catalogue
                lst_PRSCatalogue_Profile.ClearSelected()
                lst_PRSCatalogue_Profile.SelectedItem = SectionSelected.Etiquette
            Case enu_TypeOfProfile.Welded_Dimensions
                lst_PRSDimensions_Profiles.ClearSelected()
                lst_PRSDimensions_Profiles.SelectedItem = SectionSelected.Etiquette
        End Select

        'select the right steel grade
        cmb_SteelGrade.SelectedIndex = SectionSelected.indNuance

        SelectedSection(True)

    End Sub


    Private Sub frm_Section_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' lBuild stays True while the controls are filled. Selection events that fire meanwhile
        ' must not clear the section (see ShowRolledProfile).
        lBuild = True
        TransfertData()

        InitialiseDefault()
        GestionLangue()
        hlp_Section.HelpNamespace = FileMEMBER.Help

        Initialise_Rolled()
        Initialise_PRSDimensions()
        Initialise_PRSCatalogue()
        ' This must exist before SelectedProfile, because setting lst_TypeOfProfile there fires
        ' handlers that write into MyCompositeSection.
        MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)

        SelectedProfile()

        lBuild = False

        Update_grid_BarsPosition_Size()
        Update_grid_LayersPosition_Size()
    End Sub


    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        'Transfers data back to hte source prior to exit
        If MyCompositeSection.CheckData Then
            ' Checks run in order: valid data, then δ within 0.2 to 0.9, then As/Ac of at least
            ' 0.003 (0.3%). Nothing is written back to the member unless all three pass.
            Dim δ As Double = MyCompositeSection.delta(tabMembers(indMemberEnCours))
            If δ >= 0.2 AndAlso δ <= 0.9 Then

                If MyCompositeSection.As_Ac >= 0.003 Then

                    'Transfers datas from form to the right member
                    Dim CompositeSectionAreEqual As Boolean = tabMembers(indMemberEnCours).CompositeSection.IsTheSameCompositeSection(MyCompositeSection)
                    If Not CompositeSectionAreEqual Then
                        ' The member gets a new cls_Section built from the working section, not
                        ' the working object the form keeps editing.
                        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
                    End If
                    ' The catalogues count as equal when their sizes match and every key of the
                    ' member's catalogue exists here with its value found among these values.
                    Dim CataloguePRSDimensionsAreEqual As Boolean = (tabMembers(indMemberEnCours).CataloguePRSDimensions.Count = MyCataloguePRSDimensions.Count)
                    If CataloguePRSDimensionsAreEqual Then
                        For Each Pair As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
                            If Not (MyCataloguePRSDimensions.ContainsKey(Pair.Key) AndAlso MyCataloguePRSDimensions.ContainsValue(Pair.Value)) Then
                                CataloguePRSDimensionsAreEqual = False
                                Exit For
                            End If
                        Next Pair
                    End If
                    If Not CataloguePRSDimensionsAreEqual Then
                        ' The member's catalogue is rebuilt from new cls_Section objects rather
                        ' than holding the form's own entries.
                        tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
                        For Each Pair As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
                            tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(Pair.Key, New cls_Section(Pair.Value))
                        Next Pair

                    End If
                    'S'il y a des modifications dans le catalogue, on met à jour
                    'le calcul du profilé composite
                    If (CompositeSectionAreEqual = False) OrElse (CataloguePRSDimensionsAreEqual = False) Then
                        ' The member is flagged as modified only when the section or the welded
                        ' catalogue differs, so an unchanged OK leaves it untouched.
                        tabMembers(indMemberEnCours).IsModified()
                    End If

                    'Close the form
                    Me.Close()

                Else
                    MsgBox(Mots(3) & ": 0,3% > As/Ac", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
                End If
            ElseIf δ < 0.2 Then
                MsgBox(Mots(3) & ": 0,2 > δ", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
            Else
                MsgBox(Mots(3) & ": δ > 0,9", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
            End If
        Else
            MsgBox(Mots(10), MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        End If

    End Sub

    Private Sub lst_TypeOfProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_TypeOfProfile.SelectedIndexChanged
        'Disable all groupboxes
        grp_Rolled.Visible = False
        grp_PRSCatalogue.Visible = False
        grp_PRSDimensions.Visible = False
        'Shows the right one
        Select Case sender.SelectedIndex

            Case enu_TypeOfProfile.Rolled
                grp_Rolled.Visible = True
                ShowRolledProfile()

            Case enu_TypeOfProfile.Welded_Catalogue
                grp_PRSCatalogue.Visible = True
                ShowPRSCatalogue()

            Case enu_TypeOfProfile.Welded_Dimensions
                'Fait appraître le groupbox des dimensions
                grp_PRSDimensions.Visible = True
                If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then
                    MyCompositeSection.Section = New cls_Section(MyCataloguePRSDimensions(CStr(lst_PRSDimensions_Profiles.SelectedItems(0))))
                Else
                    ' With no saved welded profile, a default one is used. The name shows the
                    ' dimensions in mm, and the arguments give them in metres (1032 mm = 1.032).
                    MyCompositeSection.Section = New cls_Section("PRS", "PRS 1032x200x16x6x0", 1.032, 0.2, 0.016, 0.006, 0, 0, 0)
                End If

                'Prepare combobox
                If cmb_SteelGrade.Items.Count = 0 Then
                    If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                        FillSteelGrade(False, 0)
                    Else
                        FillSteelGrade(False, 2)
                    End If
                Else
                    FillSteelGrade(False, CShort(cmb_SteelGrade.SelectedIndex))
                End If
                ' This re-reads the index after FillSteelGrade, so the section matches the combo
                ' as it was refilled.
                MyCompositeSection.Section.indNuance = cmb_SteelGrade.SelectedIndex

                ShowValuesPRSDimensions()
                FillProperties()
                SelectedSection(lst_PRSDimensions_Profiles.SelectedItems.Count > 0)
        End Select

    End Sub

#Region " Profils laminés "

    Private Sub Select_RolledSerie()

        'Initialize the rows number
        If lst_Rolled_Serie.SelectedItems.Count > 0 Then
            Dim number As Integer = 0
            'Suppress any previous grid setting
            grid_Rolled_Profiles.Rows.Clear()

            'Make the necessary controls on each profile
            'and fill up the grid with profiles
            For Each PairRolled As KeyValuePair(Of String, cls_Section) In Catalogue(CStr(lst_Rolled_Serie.SelectedItem))
                ' Fully encased members accept every profile. Partially encased ones keep only
                ' profiles with Bf/Tf <= 44*sqrt(235000/fy), where fy is read for the thicker of
                ' Tf and Tw. For example, fy = 355000 gives a limit of 44*0.814 = 35.8. Any other
                ' element type lists nothing.
                If _
                MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased _
                OrElse ( _
                MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased _
                AndAlso PairRolled.Value.Bf / PairRolled.Value.Tf <= 44 * Sqrt(235000 / PairRolled.Value.LimiteFy()) _
                ) Then
                    grid_Rolled_Profiles.Rows.Add()
                    number += 1

                    'Set the height of the rows
                    grid_Rolled_Profiles.Rows(number - 1).Height = HLINEGRID

                    'Set the value of the cells
                    grid_Rolled_Profiles.Item(0, number - 1).Value = PairRolled.Value.Etiquette
                    If PairRolled.Value.indHI = 1 Then
                        grid_Rolled_Profiles.Item(1, number - 1).Value = "HISTAR©"
                    Else
                        grid_Rolled_Profiles.Item(1, number - 1).Value = String.Empty
                    End If

                End If

            Next PairRolled

            'Adjust the height of the gridview
            grid_Rolled_Profiles.Height = CInt(Min(grid_Rolled_Profiles.RowCount, Floor((grp_Rolled.Height - grid_Rolled_Profiles.Location.Y - 20) / HLINEGRID)) * HLINEGRID + 3)

            'Affiche la 1ère section par défaut
            If grid_Rolled_Profiles.Rows.Count > 0 Then
                If cmb_SteelGrade.Items.Count = 0 Then
                    If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                        ' The HISTAR marking of the first row decides which grade list is loaded,
                        ' since that row is shown by default.
                        FillSteelGrade(grid_Rolled_Profiles.Item(1, 0).Value.ToString = "HISTAR©", 0)
                    Else
                        FillSteelGrade(grid_Rolled_Profiles.Item(1, 0).Value.ToString = "HISTAR©", 2)
                    End If
                Else
                    FillSteelGrade(grid_Rolled_Profiles.Item(1, 0).Value.ToString = "HISTAR©", CShort(cmb_SteelGrade.SelectedIndex))
                End If


                'Remplit les champs à partir du catalogue
                MyCompositeSection.Section.Gamme = CStr(lst_Rolled_Serie.SelectedItems(0))
                ' The first listed profile becomes the section, so a serie change always leaves a
                ' valid rolled profile selected.
                MyCompositeSection.Section.Etiquette = grid_Rolled_Profiles.Item(0, 0).Value.ToString
                MyCompositeSection.Section.TransfertFromCatalogue()
                FillProperties()

                SelectedSection(True)
            End If
        End If
    End Sub

    Private Sub lst_Rolled_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Rolled_Serie.SelectedIndexChanged
        'Update grid_Rolled_Profiles with serie's profiles
        Select_RolledSerie()
    End Sub


    Private Sub cmb_SteelGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_SteelGrade.SelectedIndexChanged
        'Mets à jour la nuance d'acier
        MyCompositeSection.Section.indNuance = cmb_SteelGrade.SelectedIndex

        'Selon la nuance de l'acier (HISTAR© ou pas)
        'Active ou désactive la checkbox HISTAR 
        chk_HiStar.Enabled = cmb_SteelGrade.SelectedItem.ToString.Length > 4

        'Mise à jour du profil sur la grille quand la nuance d'acier change
        If grid_Properties.Rows.Count > 0 Then
            ' Cell (1,2) of the properties grid shows the steel grade and has to be kept in step
            ' with the combo.
            grid_Properties(1, 2).Value = ListeNuance(MyCompositeSection.Section.indNuance)
        End If
    End Sub


    Private Sub chk_HiStar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_HiStar.CheckedChanged
        'Update IsHiStar
        MyCompositeSection.Section.IsHiStar = chk_HiStar.Checked

        'Mise à jour du profil sur la grille quand la nuance d'acier change
        If grid_Properties.Rows.Count > 0 Then
            grid_Properties(1, 2).Value = ListeNuance(MyCompositeSection.Section.indNuance)

            If MyCompositeSection.Section.IsHiStar Then
                ' The suffix is appended after the grade name is reset, so toggling the box never
                ' adds it twice.
                grid_Properties(1, 2).Value &= " HISTAR©"
            End If
        End If

    End Sub


    Private Sub ShowRolledProfile()

        'Profil séléctionné
        If grid_Rolled_Profiles.SelectedRows.Count > 0 Then

            'Get the selected row's index
            Dim rowIndex As Integer = grid_Rolled_Profiles.SelectedRows(0).Index

            'Make sure the selected profile exists
            If Not IsNothing(grid_Rolled_Profiles.Item(0, rowIndex).Value) Then

                'Assign the values from the catalog
                MyCompositeSection.Section.Gamme = CStr(lst_Rolled_Serie.SelectedItems(0))
                MyCompositeSection.Section.Etiquette = grid_Rolled_Profiles.Item(0, rowIndex).Value.ToString
                MyCompositeSection.Section.TransfertFromCatalogue()

                'S'il s'agit d'un profil Hi-Star (colonne marquée Hi-Star),
                'ajoute un H avant la nuance
                If grid_Rolled_Profiles.Item(1, rowIndex).Value = "HISTAR©" Then
                    FillSteelGrade(True, CShort(cmb_SteelGrade.SelectedIndex))
                Else
                    FillSteelGrade(False, CShort(cmb_SteelGrade.SelectedIndex))
                End If

                'Met à jour la nuance d'acier et la checkbox Hi-Star
                MyCompositeSection.Section.indNuance = cmb_SteelGrade.SelectedIndex
                MyCompositeSection.Section.IsHiStar = chk_HiStar.Checked

                'Affiche le profil sur la grille
                FillProperties()

                'Met à jour les autres données
                SelectedSection(True)
            End If
        Else
            ' With no row selected, the section is cleared only outside form building.
            If Not lBuild Then SelectedSection(False)
        End If
    End Sub


    Private Sub grid_Profiles_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Rolled_Profiles.SelectionChanged
        'Selects new value in the grid_Rolled_Profiles
        ShowRolledProfile()
    End Sub

#End Region

#Region " Section "

    Private Sub pic_Section_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Section.Paint
        ' -1 means no layer or bar is selected for highlighting in the drawing.
        Dim iLayer As Integer = -1
        If grid_LayersPosition.SelectedCells.Count > 0 Then
            iLayer = grid_LayersPosition.SelectedCells(0).RowIndex
        End If
        Dim iBar As Integer = -1
        If grid_BarsPosition.SelectedCells.Count > 0 Then iBar = grid_BarsPosition.SelectedCells(0).RowIndex
        Call DrawCompositeSection(MyCompositeSection, e.Graphics, pic_Section.Width, pic_Section.Height, iLayer, iBar, False, True, 0.0F, 0.0F)

        'Adds a warning if dimensions are not correct
        If MyCompositeSection.CheckData = False Then
            ' The invalid data warning is centred horizontally, 1.5 text heights above the bottom
            ' edge.
            Using fontWarning As New Font("Arial", 10, FontStyle.Bold)
            Dim myheight As String = e.Graphics.MeasureString("A", fontWarning).Height
            Dim myWidth As String = e.Graphics.MeasureString(Mots(9).ToUpper, fontWarning).Width
            e.Graphics.DrawString(Mots(9).ToUpper, fontWarning, Brushes.Red, CSng((pic_Section.Width - CDbl(myWidth)) / 2), CSng(pic_Section.Height - (CDbl(myheight) * 1.5)))
            End Using
        End If

        'avertissement si la section est recouverte, et les armatures trop près du bord
        If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
            ' The cover warning applies only to fully encased sections, when cay exceeds 0.4*bc or
            ' caz exceeds 0.3*hc. It is drawn half a text height below the top.
            If MyCompositeSection.cay > 0.4 * MyCompositeSection.bc OrElse MyCompositeSection.caz > 0.3 * MyCompositeSection.hc Then
                'déclare un message
                Using fontWarning As New Font("Arial", 10, FontStyle.Italic)
                Dim myheight As String = e.Graphics.MeasureString("A", fontWarning).Height
                Dim myWidth As String = e.Graphics.MeasureString("- - - " & Mots(11), fontWarning).Width
                e.Graphics.DrawString("- - - " & Mots(11), fontWarning, Brushes.Red, CSng((pic_Section.Width - CDbl(myWidth)) / 2), CSng(0.5 * CDbl(myheight)))
                End Using
            End If
        End If
    End Sub

#End Region

#Region " PRS normalisés "

    Private Sub Select_PRSSerie()

        'Initialize the rows number
        If lst_PRSCatalogue_Serie.SelectedItems.Count > 0 Then
            ' The profile list is rebuilt for each serie. Selecting its first entry fires
            ' ShowPRSCatalogue.
            lst_PRSCatalogue_Profile.Items.Clear()

            'Make the necessary controls on each profile
            Dim enumSectionPRS As SeriePRS = CataloguePRS(CStr(lst_PRSCatalogue_Serie.SelectedItem))
            For Each PairPRS As KeyValuePair(Of String, cls_Section) In enumSectionPRS.PRS

                ' This is the same local buckling filter as for rolled profiles, so both
                ' catalogues offer only profiles that satisfy it.
                If _
                MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased _
                OrElse ( _
                MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased _
                AndAlso PairPRS.Value.Bf / PairPRS.Value.Tf <= 44 * Sqrt(235000 / PairPRS.Value.LimiteFy()) _
                ) Then
                    lst_PRSCatalogue_Profile.Items.Add(PairPRS.Key)

                End If

            Next PairPRS

            'Selects the first profile
            If lst_PRSCatalogue_Profile.Items.Count > 0 Then lst_PRSCatalogue_Profile.SelectedIndex = 0
        End If
    End Sub

    Private Sub lst_PRSCatalogue_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Serie.SelectedIndexChanged
        Select_PRSSerie()
    End Sub

    Private Sub ShowPRSCatalogue()
        'Remplit les champs à partir du catalogue
        If lst_PRSCatalogue_Serie.Items.Count > 0 AndAlso lst_PRSCatalogue_Serie.SelectedItems.Count > 0 AndAlso lst_PRSCatalogue_Profile.Items.Count > 0 _
        AndAlso lst_PRSCatalogue_Profile.SelectedItems.Count > 0 AndAlso cmb_SteelGrade.Items.Count > 0 Then

            FillSteelGrade(False, CShort(cmb_SteelGrade.SelectedIndex))

            MyCompositeSection.Section.Gamme = CStr(lst_PRSCatalogue_Serie.SelectedItem)
            MyCompositeSection.Section.Etiquette = CStr(lst_PRSCatalogue_Profile.SelectedItem)
            MyCompositeSection.Section.TransfertFromCataloguePRS()


            MyCompositeSection.Section.indNuance = cmb_SteelGrade.SelectedIndex
            ' Catalogue welded profiles are never marked HISTAR.
            MyCompositeSection.Section.IsHiStar = False
            FillProperties()

            SelectedSection(True)
        End If
    End Sub

    Private Sub lst_PRSCatalogue_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Profile.SelectedIndexChanged
        ShowPRSCatalogue()
    End Sub

#End Region

    Private Function Check_PRSDimensionsTag()

        ' Returns True only when all five dimension boxes have an empty Tag.
        If txt_PRSDimensions_Hw.Tag = String.Empty AndAlso txt_PRSDimensions_Bf.Tag = String.Empty AndAlso txt_PRSDimensions_Tf.Tag = String.Empty AndAlso txt_PRSDimensions_Tw.Tag = String.Empty AndAlso txt_PRSDimensions_Rc.Tag = String.Empty Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
