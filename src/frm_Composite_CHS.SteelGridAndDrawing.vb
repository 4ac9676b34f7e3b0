' Fills a steel-grade grid for the selected section, reacts to its selection, and draws the
' section in a picture box. ShowRolledProfile or ShowPRSCatalogue loads MySection from the chosen
' catalogue entry and rebuilds grid_Steel through MAJ_grid_Steel. Selecting a grid row raises
' grid_Steel_SelectionChanged, which copies that steel and its thickness ranges into
' MySection.AcierNew from NewSteelBase or HSSteelBase. img_Profile's Paint handler scales the
' drawing with Update_ParametresAffichage before MySection draws itself. MySection, MyParAff and
' btn_OK.Enabled are shared state written by several of these methods, so the last writer decides
' the OK button's state.
Imports System.Drawing.Imaging
Imports VB = Microsoft.VisualBasic

Partial Public Class frm_Composite_CHS
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Loads the selected rolled profile into MySection and rebuilds the steel grid, whose
	''' selection handler writes MySection.AcierNew. It then fills properties and repaints. With no
	''' profile selected, every dependent control is hidden and OK is disabled.
	''' </summary>
	Private Sub ShowRolledProfile()
		Dim autoScale As Boolean

		If lst_Rolled_Profiles.SelectedIndices.Count > 0 Then
			MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
			MySection.Gamme = lst_Rolled_Serie.SelectedItems.Item(0) 'seulement pour éviter les warning
			MySection.Etiquette = lst_Rolled_Profiles.SelectedItems.Item(0) 'seulement pour éviter les warning
			MySection.TransfertFromNewBase(MySection.Gamme, MySection.Etiquette, autoScale) 'Ajout MODIF V1.3
			Fill_DeliveryConditions(MySection.Gamme, MySection.Etiquette)
			' Passes the current grade, quality and curve so that MAJ_grid_Steel can reselect the
			' same steel after clearing and refilling the grid.
			MAJ_grid_Steel(NewSteelBase, MyCatalogueAM.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
			FillProperties()
			img_Profile.Invalidate()
			' In expert mode with chk_FyImposed checked, the grid and curve are hidden and the fy
			' box, its label and its unit are shown instead. Outside expert mode the checkbox
			' itself is hidden.
			grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
			img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
			lbl_Delivery.Visible = True
			grid_Delivery.Visible = True
			grid_Properties.Visible = True
			img_Profile.Visible = True
			chk_FyImposed.Visible = InformationMEMBER.lExpertMode
			rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
			txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
			lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

			' Overrides the OK state that MAJ_grid_Steel just set. Example: expert mode, box
			' checked and a non-empty txt_fy.Tag gives Not True = False OrElse False, so OK is
			' disabled.
			btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty
		Else
			grid_Steel.Visible = False
			img_ReductionCurve.Visible = False
			lbl_Delivery.Visible = False
			grid_Delivery.Visible = False
			grid_Properties.Visible = False
			img_Profile.Visible = False
			chk_FyImposed.Visible = False
			rtxt_fy.Visible = False
			txt_fy.Visible = False
			lbl_fy_Unit.Visible = False

			btn_OK.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Height grows with the row count up to NBLIGNESTEELMAX rows, then stays fixed and the grid
	''' scrolls. Example: with a 20-pixel header, HEIGHSTEEL of 18 and 3 rows, the height is 20 + 54
	''' + 2 = 76.
	''' </summary>
	Private Sub UpdateSize_grid_Steel()
		If grid_Steel.RowCount <= NBLIGNESTEELMAX Then
			grid_Steel.Height = grid_Steel.ColumnHeadersHeight + grid_Steel.RowCount * HEIGHSTEEL + 2 'Modif V1.3 : augmentation de 1 pixel de la hauteur pour la bordure du tableau
		Else
			grid_Steel.Height = grid_Steel.ColumnHeadersHeight + NBLIGNESTEELMAX * HEIGHSTEEL + 2 'Modif V1.3 : augmentation de 1 pixel de la hauteur pour la bordure du tableau
		End If
	End Sub

	Private Sub AddLigneTableauAcier(ByVal MySteel As strucAcierLocal, ByVal lNewGrade As Boolean, ByVal lNewQualite As Boolean)
		Dim i As Integer

		grid_Steel.Rows.Add()
		i = grid_Steel.RowCount
		' Each row is set to 18 pixels here while UpdateSize_grid_Steel sizes the grid with
		' HEIGHSTEEL, so the two must agree for the rows to fit exactly.
		grid_Steel.Rows(i - 1).Height = 18
		grid_Steel.Item(col_Steel_Grade.Index, i - 1).Value = MySteel.Nuance
		' The grade is visible only on the first row of a run with the same grade. Repeats are
		' painted in the background colour, so they look blank but keep the value that the
		' selection handler reads.
		If lNewGrade Then
			grid_Steel.Item(col_Steel_Grade.Index, i - 1).Style.ForeColor = ColorGrade
		Else
			grid_Steel.Item(col_Steel_Grade.Index, i - 1).Style.ForeColor = grid_Steel.BackgroundColor
		End If

		grid_Steel.Item(col_Steel_Quality.Index, i - 1).Value = MySteel.Qualite
		'MODIF V2.6.0 début
		If lNewGrade Or lNewQualite Then
			If MySteel.Qualite = "HISTAR" Then
				grid_Steel.Item(col_Steel_Quality.Index, i - 1).Style.ForeColor = ColorGridHI
			Else
				grid_Steel.Item(col_Steel_Quality.Index, i - 1).Style.ForeColor = SystemColors.ControlText
			End If
		Else
			grid_Steel.Item(col_Steel_Quality.Index, i - 1).Style.ForeColor = grid_Steel.BackgroundColor
		End If
		'MODIF V2.6.0 fin

		grid_Steel.Item(col_Steel_Curve.Index, i - 1).Value = MySteel.Reduc
		grid_Steel.Item(col_Steel_Curve.Index, i - 1).Style.ForeColor = SystemColors.ControlText

		' Columns are addressed by position here: the first three cells of an unavailable steel
		' get ColorNotCompatible.
		For icol As Integer = 0 To 2 'Ajout V2.0.0.1
			If MySteel.lAvailable Then
				grid_Steel.Item(icol, i - 1).Style.BackColor = grid_Steel.BackgroundColor 'Ajout V2.0.0.1
			Else
				grid_Steel.Item(icol, i - 1).Style.BackColor = ColorNotCompatible
			End If
		Next

		grid_Steel.Item(col_Steel_Standard.Index, i - 1).Value = MySteel.Norme
	End Sub

	''' <summary>
	''' Walks the base grade → quality → standard → curve and keeps every combination
	''' SteelIsToCompatibleToProfile accepts, with its availability flag. It then writes the rows
	''' and reselects the steel given by MyNuance, MyQualite and MyReduction. These are ByVal
	''' strings, so changes the selection handler makes to AcierNew during the rebuild do not affect
	''' the matching.
	''' </summary>
	Private Sub MAJ_grid_Steel(ByVal MySteelBase As strucBaseAciers, ByVal MyCorIndStd As Dictionary(Of Short, Short), ByVal MyChoiceAcier As EnuChoiceAcier, ByVal MyNuance As String, ByVal MyQualite As String, ByVal MyReduction As String)
		Dim lIndexSelectedSteel As Integer
		Dim lIndexSelectionDefault As Integer
		Dim lNewGrade As Boolean
		Dim lNewQualite As Boolean
		Dim lAvailable As Boolean
		Dim lListeAciers As New List(Of strucAcierLocal)
		Dim lExistAciers1 As Boolean
		Dim MySteelLocal As strucAcierLocal
		Dim ItemGradeAcier As KeyValuePair(Of String, strucGrade)
		Dim ItemQualiteAcier As KeyValuePair(Of String, strucQualite)
		Dim ItemNormeAcier As KeyValuePair(Of String, strucNorme)
		Dim ItemCurveAcier As KeyValuePair(Of String, strucReduction)
		Dim lIndex As Integer
		Dim strNuanceCurrent As String
		Dim strQualiteCurrent As String

		lExistAciers1 = False

		For Each ItemGradeAcier In MySteelBase.Grades
			With ItemGradeAcier.Value
				For Each ItemQualiteAcier In .Qualites
					With ItemQualiteAcier.Value
						For Each ItemNormeAcier In .Normes
							With ItemNormeAcier.Value
								For Each ItemCurveAcier In .ReductionCurv

									' lAvailable is read right after this call as the availability
									' of this one combination. lExistAciers1 records whether at
									' least one accepted steel is available.
									If SteelIsToCompatibleToProfile(MySection, MySteelBase, MyCorIndStd, True, InformationMEMBER.lExpertMode, True, ItemGradeAcier.Key, ItemQualiteAcier.Key, ItemNormeAcier.Key, ItemCurveAcier.Key, MyChoiceAcier, lAvailable) Then
										MySteelLocal.Nuance = ItemGradeAcier.Key
										MySteelLocal.Qualite = ItemQualiteAcier.Key
										MySteelLocal.Norme = ItemNormeAcier.Key
										MySteelLocal.Reduc = ItemCurveAcier.Key
										MySteelLocal.lAvailable = lAvailable
										lListeAciers.Add(MySteelLocal)
										If lAvailable Then
											lExistAciers1 = True
										End If
									End If

								Next
							End With
						Next
					End With
				Next
			End With
		Next

		strNuanceCurrent = String.Empty
		strQualiteCurrent = String.Empty
		lIndexSelectedSteel = -1
		lIndex = -1
		lIndexSelectionDefault = -1

		grid_Steel.Rows.Clear()

		' With BaseIfNoStandardSteel, unavailable steels are dropped only when some available
		' steel exists. If none is available, every accepted steel is listed with the incompatible
		' tint.
		For lLigneSteel As Integer = 0 To lListeAciers.Count - 1
			If MyChoiceAcier = EnuChoiceAcier.BaseIfNoStandardSteel Then
				If Not lListeAciers(lLigneSteel).lAvailable Then
					If lExistAciers1 Then
						Continue For
					End If
				End If
			End If
			' Compares against the last row actually written, not the previous list entry, because
			' skipped entries never update strNuanceCurrent or strQualiteCurrent.
			lNewGrade = Not lListeAciers(lLigneSteel).Nuance = strNuanceCurrent
			lNewQualite = Not lListeAciers(lLigneSteel).Qualite = strQualiteCurrent
			AddLigneTableauAcier(lListeAciers(lLigneSteel), lNewGrade, lNewQualite)
			strNuanceCurrent = lListeAciers(lLigneSteel).Nuance
			strQualiteCurrent = lListeAciers(lLigneSteel).Qualite
			' lIndex counts grid rows, which fall behind lLigneSteel once entries are skipped, so
			' selection indices must use lIndex.
			lIndex += 1

			' An exact grade, quality and curve match sets the preferred row, and a later exact
			' match replaces an earlier one. The next line keeps the first row that matches grade
			' and quality as the fallback.
			If lListeAciers(lLigneSteel).Nuance = MyNuance AndAlso lListeAciers(lLigneSteel).Qualite = MyQualite AndAlso lListeAciers(lLigneSteel).Reduc = MyReduction Then lIndexSelectedSteel = lIndex
			If lListeAciers(lLigneSteel).Nuance = MyNuance AndAlso lListeAciers(lLigneSteel).Qualite = MyQualite AndAlso lIndexSelectionDefault = -1 Then lIndexSelectionDefault = lIndex
		Next

		If grid_Steel.RowCount > 0 Then
			' Clearing and setting the selection raise SelectionChanged, so AcierNew ends up
			' holding the steel of the row chosen here.
			grid_Steel.ClearSelection()
			' Example: grade and quality match rows 2 and 3, and the curve matches row 3, so row 3
			' is selected. Without a curve match, row 2 is selected. Without any grade and quality
			' match, row 0 is selected.
			If lIndexSelectionDefault = -1 OrElse lIndexSelectedSteel > grid_Steel.RowCount - 1 Then
				grid_Steel.Rows(0).Selected = True
				lIndexSelectedSteel = 0
			Else
				If lIndexSelectedSteel = -1 Then lIndexSelectedSteel = lIndexSelectionDefault
				grid_Steel.Rows(lIndexSelectedSteel).Selected = True
			End If
			' Scrolls so that the selected row is the first one visible.
			grid_Steel.FirstDisplayedScrollingRowIndex = lIndexSelectedSteel
		End If

		UpdateSize_grid_Steel()
		' Disables the curve and OK when the grid is empty, or when fy is imposed in expert mode.
		img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) AndAlso Not (grid_Steel.RowCount <= 0)
		btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) AndAlso Not (grid_Steel.RowCount <= 0)
	End Sub

	''' <summary>
	''' Copies the selected row into MySection.AcierNew and then sets OK and the warning labels for
	''' the section type. The Nothing test skips a row whose grade cell has not been filled.
	''' </summary>
	Private Sub grid_Steel_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Steel.SelectionChanged
		Dim lLigneGrid As Integer
		Dim lLigneCurve As Integer

		If grid_Steel.SelectedRows.Count > 0 AndAlso Not grid_Steel.Item(col_Steel_Grade.Index, grid_Steel.SelectedRows(0).Index).Value Is Nothing Then
			lLigneGrid = grid_Steel.SelectedRows(0).Index
			With MySection.AcierNew
				.Nuance = CStr(grid_Steel.Item(col_Steel_Grade.Index, lLigneGrid).Value)
				.Qualite = CStr(grid_Steel.Item(col_Steel_Quality.Index, lLigneGrid).Value)
				.Reduction = CStr(grid_Steel.Item(col_Steel_Curve.Index, lLigneGrid).Value)
				.NormeProduit = CStr(grid_Steel.Item(col_Steel_Standard.Index, lLigneGrid).Value)

				' Catalogue and dimension-defined rolled or welded types look up NewSteelBase, and
				' every other type looks up HSSteelBase. Plages is cleared and refilled item by
				' item, so AcierNew keeps its own list rather than sharing the base's list.
				Select Case MySection.TypeOfProfile
					Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
						.EpMax = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).EpMax
						.iExpert = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iExpert
						.iBase = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iBase
						.iStandard = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).StIndex
						.Plages.Clear()
						For lLigneCurve = 0 To NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages.Count - 1
							.Plages.Add(NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages(lLigneCurve))
						Next

					Case Else
						.EpMax = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).EpMax
						.iExpert = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iExpert
						.iBase = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iBase
						.iStandard = HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).StIndex
						.Plages.Clear()
						For lLigneCurve = 0 To HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages.Count - 1
							.Plages.Add(HSSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages(lLigneCurve))
						Next
				End Select
			End With

			' The Then branch is empty on purpose: the block below runs only in the
			' PriroNor edition and only outside expert mode.
			If Not (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor) OrElse InformationMEMBER.lExpertMode Then
			Else
				' For these types, selecting either of the two grades named below disables OK,
				' shows the lbl_tecom labels and link, and jumps past the class checks, which
				' would otherwise re-enable OK.
				If MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue _
						OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue _
						OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then

					If MySection.AcierNew.Nuance = "S235" OrElse MySection.AcierNew.Nuance = "S275" Then
						btn_OK.Enabled = False
						lbl_tecom1.Visible = True
						lbl_tecom2.Visible = True
						lnk_tecom.Visible = True

						GoTo AfficheCourbe
					End If
				End If
			End If

			' For circular hollow sections, OK requires Classe_CHS() below 4. Class 4 or higher
			' disables OK and shows the class-4 label belonging to that input mode.
			If MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue Then
				If MySection.Classe_CHS() < 4 Then
					btn_OK.Enabled = True
					lbl_CHS_Class4.Visible = False
				Else
					btn_OK.Enabled = False
					lbl_CHS_Class4.Visible = True
				End If
			ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions Then
				If MySection.Classe_CHS() < 4 Then
					btn_OK.Enabled = True
					lbl_CHSDimensions_Class4.Visible = False
				Else
					btn_OK.Enabled = False
					lbl_CHSDimensions_Class4.Visible = True
				End If
			Else
				' Re-enables OK and hides the labels the restricted-grade branch may have shown
				' for an earlier row.
				btn_OK.Enabled = True
				lbl_tecom1.Visible = False
				lbl_tecom2.Visible = False
				lnk_tecom.Visible = False
			End If

' Both paths end here, so the curve is always shown, repainted and followed by FillProperties for
' a valid row.
AfficheCourbe:
			img_ReductionCurve.Visible = True
			img_ReductionCurve.Invalidate()

			FillProperties()
		Else
			' With no valid row, grade, quality and curve are cleared while NormeProduit and
			' Plages keep their previous values.
			With MySection.AcierNew
				.Nuance = String.Empty
				.Qualite = String.Empty
				.Reduction = String.Empty
			End With
			btn_OK.Enabled = False
			lbl_tecom1.Visible = False
			lbl_tecom2.Visible = False
			lnk_tecom.Visible = False
			img_ReductionCurve.Visible = False
		End If
	End Sub

	''' <summary>
	''' Works in two passes. The first call gets the scale CRed for the bare section box. That box
	''' is then widened on every side by 2 * DecalLabel converted to model units, and the scaling is
	''' recomputed. Example: Bf = 200 with DecalLabel / CRed = 5 gives x from -110 to 110, a width
	''' of 220.
	''' </summary>
	Private Sub Update_ParametresAffichage(ByVal sWi As Single, ByVal sHi As Single, ByRef sDecalF As Single)
		Dim xmin As Single
		Dim xmax As Single
		Dim ymin As Single
		Dim ymax As Single

		' The label offset returned to the caller is DecalLabel divided by 2000.
		sDecalF = DecalLabel / 2000.0

		Select Case MySection.TypeOfProfile
			Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
				MyParAff = GetParametresAffichage(-MySection.Bf / 2.0, -MySection.Ht / 2.0, MySection.Bf, MySection.Ht, sWi, sHi)
				xmax = MySection.Bf / 2.0 + 2.0 * DecalLabel / MyParAff.CRed
				xmin = -MySection.Bf / 2.0 - 2.0 * DecalLabel / MyParAff.CRed
				ymin = -MySection.Ht / 2.0 - 2.0 * DecalLabel / MyParAff.CRed
				ymax = MySection.Ht / 2.0 + 2.0 * DecalLabel / MyParAff.CRed

			Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
				MyParAff = GetParametresAffichage(-MySection.Dext / 2.0, -MySection.Dext / 2.0, MySection.Dext, MySection.Dext, sWi, sHi)
				xmax = MySection.Dext / 2.0 + 2.0 * DecalLabel / MyParAff.CRed
				xmin = -MySection.Dext / 2.0 - 2.0 * DecalLabel / MyParAff.CRed
				ymin = -MySection.Dext / 2.0 - 2.0 * DecalLabel / MyParAff.CRed
				ymax = MySection.Dext / 2.0 + 2.0 * DecalLabel / MyParAff.CRed

			Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
				MyParAff = GetParametresAffichage(-MySection.B / 2.0, -MySection.H_HS() / 2.0, MySection.B, MySection.H_HS(), sWi, sHi)
				xmax = MySection.B / 2.0 + 2.0 * DecalLabel / MyParAff.CRed
				xmin = -MySection.B / 2.0 - 2.0 * DecalLabel / MyParAff.CRed
				ymin = -MySection.H_HS() / 2.0 - 2.0 * DecalLabel / MyParAff.CRed
				ymax = MySection.H_HS() / 2.0 + 2.0 * DecalLabel / MyParAff.CRed

		End Select
		' A profile type outside the three cases leaves all four bounds at zero, so this call
		' receives a zero-size box.
		MyParAff = GetParametresAffichage(xmin, ymin, xmax - xmin, ymax - ymin, sWi, sHi)
	End Sub

	''' <summary>
	''' Uses the client rectangle, so borders are excluded from the drawing area. DrawSection takes
	''' the height before the width.
	''' </summary>
	Public Sub DrawSectionProfile(ByVal MyGr As Graphics, ByVal Img As System.Windows.Forms.PictureBox)
		Dim sDecal As Single
		Dim img_largeur As Single
		Dim img_hauteur As Single

		img_largeur = Img.ClientRectangle.Width
		img_hauteur = Img.ClientRectangle.Height

		Update_ParametresAffichage(img_largeur, img_hauteur, sDecal)

		MySection.DrawSection(MyGr, img_hauteur, img_largeur, MyParAff, False, True)

	End Sub

	''' <summary>
	''' Runs each time img_Profile is invalidated, for example after a new profile or a new steel is
	''' selected.
	''' </summary>
	Private Sub img_Profile_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_Profile.Paint
		DrawSectionProfile(e.Graphics, img_Profile)
	End Sub

	''' <summary>
	''' Refills the profile list from CataloguePRS for the chosen series. Selecting index 0 raises
	''' lst_PRSCatalogue_Profile_SelectedIndexChanged, which shows that profile.
	''' </summary>
	Private Sub lst_PRSCatalogue_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Serie.SelectedIndexChanged
		Dim Serie As SeriePRS

		If lst_PRSCatalogue_Serie.SelectedItems.Count > 0 Then
			lst_PRSCatalogue_Profile.Items.Clear()
			Serie = CataloguePRS(CStr(lst_PRSCatalogue_Serie.SelectedItem))
			For Each ThisItem As KeyValuePair(Of String, cls_Section) In Serie.PRS
				lst_PRSCatalogue_Profile.Items.Add(ThisItem.Key)
			Next
			If lst_PRSCatalogue_Profile.Items.Count > 0 Then lst_PRSCatalogue_Profile.SelectedIndex = 0
		End If
	End Sub

	''' <summary>
	''' Same flow as ShowRolledProfile for the welded catalogue, but the delivery label and grid are
	''' left untouched.
	''' </summary>
	Private Sub ShowPRSCatalogue()
		If lst_PRSCatalogue_Serie.Items.Count > 0 AndAlso lst_PRSCatalogue_Serie.SelectedItems.Count > 0 AndAlso lst_PRSCatalogue_Profile.Items.Count > 0 AndAlso lst_PRSCatalogue_Profile.SelectedItems.Count > 0 Then

			MySection.Gamme = lst_PRSCatalogue_Serie.SelectedItem
			MySection.Etiquette = lst_PRSCatalogue_Profile.SelectedItem
			MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue

			' Passes Nothing for the correspondence dictionary, unlike the rolled path, which
			' passes MyCatalogueAM.CorIndStd.
			MAJ_grid_Steel(NewSteelBase, Nothing, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
			FillProperties()
			img_Profile.Invalidate()
			grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
			img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
			grid_Properties.Visible = True
			img_Profile.Visible = True
			chk_FyImposed.Visible = InformationMEMBER.lExpertMode
			rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
			txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
			lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

			btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty
		Else
			grid_Steel.Visible = False
			img_ReductionCurve.Visible = False
			grid_Properties.Visible = False
			img_Profile.Visible = False
			chk_FyImposed.Visible = False
			rtxt_fy.Visible = False
			txt_fy.Visible = False
			lbl_fy_Unit.Visible = False

			btn_OK.Enabled = False
		End If
	End Sub

	Private Sub lst_PRSCatalogue_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Profile.SelectedIndexChanged
		ShowPRSCatalogue()
	End Sub

	''' <summary>
	''' True only when both circular-section dimension boxes have an empty Tag, which is the same
	''' Tag test used for txt_fy before enabling OK.
	''' </summary>
	Private Function CheckAllData_CHS() As Boolean
		Return txt_CHSDimensions_Dext.Tag = String.Empty AndAlso txt_CHSDimensions_t.Tag = String.Empty
	End Function

End Class
