' Fills and reacts to two grids on the calculation form. The steel grid lists the grade, quality,
' standard and reduction-curve combinations that are compatible with the current section, and the
' other grid holds the profiles already selected. Picking a row in the selected-profiles grid
' rebuilds MySection from the stored profile, realigns the profile lists, and calls MAJ_grid_Steel
' to refill the steel grid with the section's steel preselected. Selecting a steel row then copies
' that steel's data from NewSteelBase or HSSteelBase into MySection.AcierNew, sets Add and the
' warning labels, and redraws the curve image. Both paths share MySection, MyindNDCProfile and the
' button states, so whichever step assigns btn_Add last decides it.
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "AjoutOublierRestaureListview"
    ''' <summary>
    ''' Appends one steel row. lNewGrade and lNewQualite say whether the grade or quality differs
    ''' from the row above. A repeated value stays in its cell but is drawn in the grid's background
    ''' colour, so each grade and quality shows only once at the head of its group.
    ''' </summary>
    Private Sub AddLigneTableauAcier(ByVal MySteel As strucAcierLocal,
                                     ByVal lNewGrade As Boolean, ByVal lNewQualite As Boolean)
        grid_Steel.Rows.Add()
        ' RowCount is read after Add, so iLig - 1 is the index of the row just appended.
        Dim iLig As Integer = grid_Steel.RowCount
        ' A fixed 18-pixel row height keeps the grid compact (Mono draws no text in a 14-pixel row).
        grid_Steel.Rows.Item(iLig - 1).Height = 18
        grid_Steel.Item(col_Steel_Grade.Index, iLig - 1).Value = MySteel.Nuance
        ' A repeated grade keeps its value, so grid_Steel_SelectionChanged can still read the
        ' grade from any row; only its colour hides it.
        If lNewGrade = True Then
            grid_Steel.Item(col_Steel_Grade.Index, iLig - 1).Style.ForeColor = ColorGrade
        Else
            grid_Steel.Item(col_Steel_Grade.Index, iLig - 1).Style.ForeColor = grid_Steel.BackgroundColor
        End If
        grid_Steel.Item(col_Steel_Quality.Index, iLig - 1).Value = MySteel.Qualite
        ' Quality text also shows whenever the grade changes, so a new grade group starts with its
        ' quality visible even when the quality name matches the previous row; HISTAR gets its own
        ' colour.
        If lNewGrade = True Or lNewQualite = True Then
            If MySteel.Qualite = "HISTAR" Then
                grid_Steel.Item(col_Steel_Quality.Index, iLig - 1).Style.ForeColor = ColorGridHI
            Else
                grid_Steel.Item(col_Steel_Quality.Index, iLig - 1).Style.ForeColor = SystemColors.ControlText
            End If
        Else
            grid_Steel.Item(col_Steel_Quality.Index, iLig - 1).Style.ForeColor = grid_Steel.BackgroundColor
        End If
        ' The curve is drawn on every row, since it is what tells rows of the same grade and
        ' quality apart.
        grid_Steel.Item(col_Steel_Curve.Index, iLig - 1).Value = MySteel.Reduc
        grid_Steel.Item(col_Steel_Curve.Index, iLig - 1).Style.ForeColor = SystemColors.ControlText
        ' The first three cells get the ColorNotCompatible background when lAvailable is False,
        ' marking steels that passed the compatibility test but came back not available.
        For i As Integer = 0 To 2
            If MySteel.lAvailable = True Then
                grid_Steel.Item(i, iLig - 1).Style.BackColor = grid_Steel.BackgroundColor
            Else
                grid_Steel.Item(i, iLig - 1).Style.BackColor = ColorNotCompatible
            End If
        Next
        grid_Steel.Item(col_Steel_Standard.Index, iLig - 1).Value = MySteel.Norme
    End Sub
    ''' <summary>
    ''' Rebuilds grid_Steel in two passes. It first collects every compatible combination from the
    ''' nested grade, quality, standard and curve dictionaries of MySteelBase. It then adds the
    ''' rows, filters out some of them and tracks which row to select.
    ''' </summary>
    Private Sub MAJ_grid_Steel(ByVal MySteelBase As strucBaseAciers, ByVal MyCorIndStd As Dictionary(Of Short, Short), ByVal MyChoiceAcier As EnuChoiceAcier,
                               ByVal MyNuance As String, ByVal MyQualite As String, ByVal MyReduction As String)
        'Déclaration des variables
        Dim ListSteel As New List(Of strucAcierLocal)
        Dim acier As strucAcierLocal

        ' Passed into SteelIsToCompatibleToProfile and read right after that call, for each
        ' combination.
        Dim lAvailable As Boolean
        ' Becomes True as soon as any compatible combination is also available; the second pass
        ' uses it to decide whether unavailable ones are listed.
        Dim lHistarStandardSteel As Boolean = False
        For Each GradeEntry In MySteelBase.Grades
            Dim Grade As strucGrade = GradeEntry.Value
            For Each QualiteEntry In Grade.Qualites
                Dim Qualite As strucQualite = QualiteEntry.Value
                For Each NormeEntry In Qualite.Normes
                    Dim Norme As strucNorme = NormeEntry.Value
                    For Each ReductionEntry In Norme.ReductionCurv
                        ' Only combinations accepted by the check are kept, in enumeration order,
                        ' which keeps entries of one grade and quality next to each other as the
                        ' grouping below needs.
                        If SteelIsToCompatibleToProfile(MySection, MySteelBase, MyCorIndStd, False, InformationMEMBER.lExpertMode, True, GradeEntry.Key, QualiteEntry.Key, NormeEntry.Key, ReductionEntry.Key, MyChoiceAcier, lAvailable) = True Then
                            acier.Nuance = GradeEntry.Key
                            acier.Qualite = QualiteEntry.Key
                            acier.Norme = NormeEntry.Key
                            acier.Reduc = ReductionEntry.Key
                            acier.lAvailable = lAvailable
                            ListSteel.Add(acier)
                            If lAvailable Then
                                lHistarStandardSteel = True
                            End If
                        End If
                    Next
                Next
            Next
        Next


        ' Ancnuance and Ancqualite hold the grade and quality of the last row actually shown;
        ' skipped entries never update them, so grouping follows the visible rows.
        Dim Ancnuance As String = String.Empty
        Dim Ancqualite As String = String.Empty
        ' lignesteel is the index of the last row added, ligneCurSTEEL is the row matching grade,
        ' quality and curve, and ligneCurGRID is the first row matching grade and quality only.
        Dim ligneCurSTEEL As Integer = -1
        Dim lignesteel As Integer = -1
        Dim ligneCurGRID As Integer = -1
        Dim newgrade As Boolean
        Dim newqualite As Boolean

        grid_Steel.Rows.Clear()

        For i As Integer = 0 To ListSteel.Count - 1
            'Recherche d'un nouveau grade
            If MyChoiceAcier = EnuChoiceAcier.BaseIfNoStandardSteel Then
                If ListSteel(i).lAvailable = False Then
                    If lHistarStandardSteel = True Then
                        Continue For
                    End If
                End If
            End If
            ' The comparison is with the previous displayed row, so a grade that came back later
            ' in the list would be shown again as a new group.
            newgrade = (Not ListSteel(i).Nuance = Ancnuance)
            newqualite = (Not ListSteel(i).Qualite = Ancqualite)
            AddLigneTableauAcier(ListSteel(i), newgrade, newqualite)
            Ancnuance = ListSteel(i).Nuance
            Ancqualite = ListSteel(i).Qualite
            lignesteel = lignesteel + 1
            ' When several rows match all three keys, the last one wins.
            If ListSteel(i).Nuance = MyNuance Then
                If ListSteel(i).Qualite = MyQualite Then
                    If ListSteel(i).Reduc = MyReduction Then
                        ligneCurSTEEL = lignesteel
                    End If
                End If
            End If
            If ListSteel(i).Nuance = MyNuance Then
                If ListSteel(i).Qualite = MyQualite Then
                    ' Only the first grade-and-quality match is kept, as a fallback when the
                    ' stored curve is not in the list.
                    If ligneCurGRID = -1 Then
                        ligneCurGRID = lignesteel
                    End If
                End If
            End If
        Next

        ' Example: the rows are S355/JR/a, S355/J2/a and S355/J2/b, and the current steel is
        ' S355/J2/c. ligneCurGRID is 1 and ligneCurSTEEL is -1, so row 1 is selected and scrolled
        ' to.
        If grid_Steel.RowCount > 0 Then
            grid_Steel.ClearSelection()
            ' Falls back to the first row when the current grade and quality are not listed at
            ' all.
            If ligneCurGRID = -1 OrElse ligneCurSTEEL > grid_Steel.RowCount - 1 Then
                grid_Steel.Rows.Item(0).Selected = True
                ligneCurSTEEL = 0
            Else
                If ligneCurSTEEL = -1 Then
                    ligneCurSTEEL = ligneCurGRID
                End If
                ' Setting Selected raises SelectionChanged, so grid_Steel_SelectionChanged copies
                ' this row's steel into MySection.AcierNew.
                grid_Steel.Rows.Item(ligneCurSTEEL).Selected = True
            End If
            ' Scrolls so that the selected row is the first one visible.
            grid_Steel.FirstDisplayedScrollingRowIndex = ligneCurSTEEL
        End If

        UpdateSize_grid_Steel()

        ' With no rows there is no steel to add, so Add and the curve image are turned off.
        If grid_Steel.RowCount = 0 Then
            img_ReductionCurve.Visible = False
            btn_Add.Enabled = False
        Else
            img_ReductionCurve.Visible = True
            btn_Add.Enabled = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Copies the selected steel row into MySection.AcierNew, completes it from the matching steel
    ''' base, and then decides whether Add is allowed and which warnings show. Without a usable row
    ''' it clears the steel keys and disables Add.
    ''' </summary>
    Private Sub grid_Steel_SelectionChanged(sender As Object, e As EventArgs) Handles grid_Steel.SelectionChanged
        ' The grade cell is checked so that a row without a value takes the reset branch instead
        ' of lookups with missing keys.
        If grid_Steel.SelectedRows.Count > 0 AndAlso grid_Steel.Item(col_Steel_Grade.Index, grid_Steel.SelectedRows.Item(0).Index).Value IsNot Nothing Then
            Dim ligne As Integer = grid_Steel.SelectedRows.Item(0).Index
            With MySection.AcierNew
                .Nuance = grid_Steel.Item(col_Steel_Grade.Index, ligne).Value
                .Qualite = grid_Steel.Item(col_Steel_Quality.Index, ligne).Value
                .Reduction = grid_Steel.Item(col_Steel_Curve.Index, ligne).Value
                .NormeProduit = grid_Steel.Item(col_Steel_Standard.Index, ligne).Value

                ' Rolled and welded profiles read NewSteelBase and all other types read
                ' HSSteelBase. SelectedProfile uses the same split when it fills the grid, so the
                ' four keys read from the row belong to the base indexed here.
                Select Case MySection.TypeOfProfile
                    Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                        .EpMax = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).EpMax
                        .iExpert = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iExpert
                        .iBase = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iBase
                        .iStandard = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).StIndex
                        ' Plages is emptied first so that ranges from the previously selected
                        ' steel don't remain. The ranges are then added one by one into the
                        ' existing list.
                        .Plages.Clear()
                        For i As Integer = 0 To NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages.Count - 1
                            .Plages.Add(NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages(i))
                        Next
                    Case Else
                        .EpMax = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).EpMax
                        .iExpert = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iExpert
                        .iBase = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iBase
                        .iStandard = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).StIndex
                        .Plages.Clear()
                        For i As Integer = 0 To HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages.Count - 1
                            .Plages.Add(HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages(i))
                        Next
                End Select
            End With

            ' In the PriroNor edition, outside expert mode, S235 and S275 on rolled or welded
            ' profiles block Add and show the galbevex labels and link instead.
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso
                    InformationMEMBER.lExpertMode = False AndAlso
                    (MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue OrElse
                     MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue OrElse
                     MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions) AndAlso
                    (MySection.AcierNew.Nuance = "S235" OrElse MySection.AcierNew.Nuance = "S275") Then
                ' Add stays disabled while the link and its two labels are shown in place of it.
                btn_Add.Enabled = False
                lbl_tecom1.Visible = True
                lbl_tecom2.Visible = True
                lnk_tecom.Visible = True
            ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue Then
                ' A CHS section of class 4 cannot be added and shows the class 4 label; any class
                ' below 4 enables Add and hides it.
                If MySection.Classe_CHS() < 4 Then
                    btn_Add.Enabled = True
                    lbl_CHS_Class4.Visible = False
                Else
                    btn_Add.Enabled = False
                    lbl_CHS_Class4.Visible = True
                End If
            ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions Then
                If MySection.Classe_CHS() < 4 Then
                    btn_Add.Enabled = True
                    lbl_CHSDimensions_Class4.Visible = False
                Else
                    btn_Add.Enabled = False
                    lbl_CHSDimensions_Class4.Visible = True
                End If
            Else
                ' Every other case enables Add and hides the link labels.
                btn_Add.Enabled = True
                lbl_tecom1.Visible = False
                lbl_tecom2.Visible = False
                lnk_tecom.Visible = False
            End If
            ' Invalidate repaints the curve image for the new steel, and FillProperties refreshes
            ' the displayed properties.
            img_ReductionCurve.Visible = True
            img_ReductionCurve.Invalidate()
            FillProperties()
        Else
            ' Reset when no valid steel row is selected: the grade, quality and curve are emptied
            ' and Add, the labels and the image are hidden.
            With MySection.AcierNew
                .Nuance = String.Empty
                .Qualite = String.Empty
                .Reduction = String.Empty
            End With
            btn_Add.Enabled = False
            lbl_tecom1.Visible = False
            lbl_tecom2.Visible = False
            lnk_tecom.Visible = False
            img_ReductionCurve.Visible = False
        End If 'IsNothing
    End Sub
    ''' <summary>
    ''' After a sort, scrolls so the selected profile stays in view at the top.
    ''' </summary>
    Private Sub grid_SelectedProfiles_Sorted(sender As Object, e As EventArgs) Handles grid_SelectedProfiles.Sorted
        If grid_SelectedProfiles.SelectedRows.Count > 0 Then
            grid_SelectedProfiles.FirstDisplayedScrollingRowIndex = grid_SelectedProfiles.SelectedRows.Item(0).Index
        End If
    End Sub


    ''' <summary>
    ''' Height is the header plus as many rows as fit above btn_CalculationSheet, less a 6-pixel
    ''' margin, capped at RowCount, plus 2. Example: button at 400, grid at 100, header 20,
    ''' ROWHEIGHT 20 gives floor(274 / 20) = 13. With 5 rows the height is 122; with 30 rows it is
    ''' 282.
    ''' </summary>
    Private Sub Update_Size_grid_SelectedProfiles()
        grid_SelectedProfiles.Height = grid_SelectedProfiles.ColumnHeadersHeight + Math.Min(Math.Floor((btn_CalculationSheet.Location.Y - grid_SelectedProfiles.Location.Y - 6 - grid_SelectedProfiles.ColumnHeadersHeight) / ROWHEIGHT), grid_SelectedProfiles.RowCount) * ROWHEIGHT + 2
        ' The grid is disabled while it holds no rows.
        grid_SelectedProfiles.Enabled = grid_SelectedProfiles.Rows.Count > 0
    End Sub
    ''' <summary>
    ''' Realigns the whole form with the profile selected in grid_SelectedProfiles: lists,
    ''' MySection, steel grid, fy controls and buttons. sender is Object, so SelectedRows and the
    ''' cell indexer are bound late at run time; both callers pass grid_SelectedProfiles.
    ''' </summary>
    Private Sub SelectedProfile(sender As Object)
        Dim indgridSelProfiles As Integer

        If sender.SelectedRows.Count > 0 Then
            btn_Remove.Enabled = True
            btn_CalculationSheet.Enabled = True
            indgridSelProfiles = CInt(sender.SelectedRows(0).Index)
            If Not IsNothing(sender(0, indgridSelProfiles).Value) Then
                ' Column 4 holds the index into MySelectedProfiles. Reading it from the cell, not
                ' from the row position, keeps the link right after the grid is sorted.
                MyindNDCProfile = CInt(grid_SelectedProfiles.Item(4, indgridSelProfiles).Value)
                lst_TypeOfProfile.SelectedIndex = Index_lst_TypeOfProfile(MySelectedProfiles(MyindNDCProfile).TypeOfProfile)
                ' Only catalogue types have a series list to set; dimension types skip this step.
                Select Case MySelectedProfiles(MyindNDCProfile).TypeOfProfile
                    Case enu_TypeOfProfile.Rolled_Catalogue
                        lst_Rolled_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
                    Case enu_TypeOfProfile.Welded_Catalogue
                        lst_PRSCatalogue_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
                    Case enu_TypeOfProfile.CHS_Catalogue
                        lst_CHS_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
                    Case enu_TypeOfProfile.SHS_Catalogue
                        lst_SHS_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
                    Case enu_TypeOfProfile.RHS_Catalogue
                        lst_RHS_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
                End Select
                ' Each profile list is cleared before its item is selected, so only the stored
                ' profile stays highlighted.
                Select Case MySelectedProfiles(MyindNDCProfile).TypeOfProfile
                    Case enu_TypeOfProfile.Rolled_Catalogue
                        lst_Rolled_Profiles.ClearSelected()
                        lst_Rolled_Profiles.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.Welded_Catalogue
                        lst_PRSCatalogue_Profile.ClearSelected()
                        lst_PRSCatalogue_Profile.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.Welded_Dimensions
                        lst_PRSDimensions_Profiles.ClearSelected()
                        lst_PRSDimensions_Profiles.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.CHS_Catalogue
                        lst_CHS_Profile.ClearSelected()
                        lst_CHS_Profile.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.CHS_Dimensions
                        lst_CHSDimensions_Profiles.ClearSelected()
                        lst_CHSDimensions_Profiles.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.SHS_Catalogue
                        lst_SHS_Profile.ClearSelected()
                        lst_SHS_Profile.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.SHS_Dimensions
                        lst_SHSDimensions_Profiles.ClearSelected()
                        lst_SHSDimensions_Profiles.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.RHS_Catalogue
                        lst_RHS_Profile.ClearSelected()
                        lst_RHS_Profile.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                    Case enu_TypeOfProfile.RHS_Dimensions
                        lst_RHSDimensions_Profiles.ClearSelected()
                        lst_RHSDimensions_Profiles.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
                End Select
                ' MySection is rebuilt from the stored profile after the lists are set, so the
                ' steel grid and the steps below work from that profile.
                MySection = New cls_Section(MySelectedProfiles(MyindNDCProfile))
                Select Case MySection.TypeOfProfile
                    Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                        ' Each family passes its own catalogue's CorIndStd, and the section's
                        ' current steel is passed so that MAJ_grid_Steel can reselect it.
                        MAJ_grid_Steel(NewSteelBase, MyCatalogueAM.CorIndStd, OptionsDataBase.ChoiceSteel,
                           MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
                    Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                        MAJ_grid_Steel(HSSteelBase, MyCatalogueCHS.CorIndStd, OptionsDataBase.ChoiceSteel,
                           MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
                    Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                        MAJ_grid_Steel(HSSteelBase, MyCatalogueSHS.CorIndStd, OptionsDataBase.ChoiceSteel,
                           MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
                    Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                        MAJ_grid_Steel(HSSteelBase, MyCatalogueRHS.CorIndStd, OptionsDataBase.ChoiceSteel,
                           MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
                End Select
                ' Dimension-based types show the dimensions stored with the profile.
                Select Case MySection.TypeOfProfile
                    Case enu_TypeOfProfile.Welded_Dimensions
                        ShowValuesPRSDimensions()
                    Case enu_TypeOfProfile.CHS_Dimensions
                        ShowValuesCHSDimensions()
                    Case enu_TypeOfProfile.SHS_Dimensions
                        ShowValuesSHSDimensions()
                    Case enu_TypeOfProfile.RHS_Dimensions
                        ShowValuesRHSDimensions()
                End Select
                ' A user-defined steel is kept only in expert mode; outside it the flag is cleared
                ' even when the stored profile had it set.
                MySection.AcierNew.lUser = (InformationMEMBER.lExpertMode AndAlso
                                             MySelectedProfiles(MyindNDCProfile).AcierNew.lUser = True)


                chk_FyImposed.Checked = (InformationMEMBER.lExpertMode AndAlso
                                             MySection.AcierNew.lUser = True)

                ' This runs after MAJ_grid_Steel and the steel selection handler have set btn_Add,
                ' so it overrides them. Add stays enabled unless expert mode has an imposed fy and
                ' txt_fy.Tag is not empty.
                btn_Add.Enabled = ((InformationMEMBER.lExpertMode = False OrElse chk_FyImposed.Checked = False) OrElse
                                   txt_fy.Tag = String.Empty)

                ' With an imposed fy in expert mode, the steel grid and curve image are hidden and
                ' the fy entry is shown in their place.
                grid_Steel.Visible = (InformationMEMBER.lExpertMode = False OrElse chk_FyImposed.Checked = False)
                img_ReductionCurve.Visible = (InformationMEMBER.lExpertMode = False OrElse chk_FyImposed.Checked = False)


                chk_FyImposed.Visible = InformationMEMBER.lExpertMode

                rtxt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked = True)

                txt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked = True)
                lbl_fy_Unit.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked = True)

                ' The "0" format shows fy rounded to a whole number; for example, 355.4 shows as
                ' "355".
                txt_fy.Text = Format(MySection.AcierNew.FyImpose, "0")
                ' OK follows the same rule as Add above.
                btn_OK.Enabled = ((InformationMEMBER.lExpertMode = False OrElse chk_FyImposed.Checked = False) OrElse
                                   txt_fy.Tag = String.Empty)

                FillProperties()
                img_Profile.Invalidate()

            End If  'Not IsNothing
        Else
            ' -1 marks that no stored profile is selected.
            MyindNDCProfile = -1
            btn_Remove.Enabled = False
            btn_CalculationSheet.Enabled = False
        End If  'Sender.SelectedRows.Count > 0
    End Sub
    Private Sub grid_SelectedProfiles_SelectionChanged(sender As Object, e As EventArgs) Handles grid_SelectedProfiles.SelectionChanged
        SelectedProfile(sender)
    End Sub

    ''' <summary>
    ''' CellClick also runs the sync, so clicking the row that is already selected, which raises no
    ''' SelectionChanged, still restores the lists and the steel grid.
    ''' </summary>
    Private Sub grid_SelectedProfiles_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid_SelectedProfiles.CellClick
        SelectedProfile(sender)
    End Sub

End Class
