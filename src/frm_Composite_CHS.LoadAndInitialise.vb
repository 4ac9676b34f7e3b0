Imports Elnevik_Analys2D_A3C
Partial Public Class frm_Composite_CHS
	Inherits System.Windows.Forms.Form
#Region "Procédures privées"
	''' <summary>
	''' Converts a profile type into its row in lst_TypeOfProfile, matching the order in which
	''' InitialiseDefault adds the rows. For example, CHS_Dimensions gives 1 when IsCHS is true,
	''' because "CHS (Catalogue)" is added first. A type that matches no case in the active family
	''' leaves the result at 0. If several family tests are true, the last matching block decides.
	''' </summary>
	Private Function Index_lst_TypeOfProfile(ByVal MyTypeProfile As enu_TypeOfProfile) As Integer

		Index_lst_TypeOfProfile = 0

		If IsProfileI() Then
			Select Case MyTypeProfile
				Case enu_TypeOfProfile.Rolled_Catalogue
					Index_lst_TypeOfProfile = 0
				Case enu_TypeOfProfile.Welded_Catalogue
					Index_lst_TypeOfProfile = 1
				Case enu_TypeOfProfile.Welded_Dimensions
					Index_lst_TypeOfProfile = 2
			End Select
		End If

		If IsCHS() Then
			Select Case MyTypeProfile
				Case enu_TypeOfProfile.CHS_Catalogue
					Index_lst_TypeOfProfile = 0
				Case enu_TypeOfProfile.CHS_Dimensions
					Index_lst_TypeOfProfile = 1
			End Select
		End If

		If IsSHS() Then
			Select Case MyTypeProfile
				Case enu_TypeOfProfile.SHS_Catalogue
					Index_lst_TypeOfProfile = 0
				Case enu_TypeOfProfile.SHS_Dimensions
					Index_lst_TypeOfProfile = 1
			End Select
		End If

		If IsRHS() Then
			Select Case MyTypeProfile
				Case enu_TypeOfProfile.RHS_Catalogue
					Index_lst_TypeOfProfile = 0
				Case enu_TypeOfProfile.RHS_Dimensions
					Index_lst_TypeOfProfile = 1
			End Select
		End If

	End Function

	Private Sub InitialiseDefault()

		' The working section starts as a new cls_Section built from the member's stored exterior
		' section; SelectedProfile builds it again later.
		MySection = New cls_Section(tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior)

		' The rows added here define the indices that Index_lst_TypeOfProfile returns and that
		' GestionLangue overwrites by position, so the three methods must keep the same order.
		lst_TypeOfProfile.Items.Clear()
		If IsProfileI() Then
			lst_TypeOfProfile.Items.Add("Rolled")
			If IsycomprisPRS() Then
				lst_TypeOfProfile.Items.Add("Welded (Catalogue)")
				lst_TypeOfProfile.Items.Add("Welded (Dimensions)")
			End If
		End If

		If IsCHS() Then
			lst_TypeOfProfile.Items.Add("CHS (Catalogue)")
			If InformationMEMBER.lExpertMode Then
				lst_TypeOfProfile.Items.Add("CHS (Dimensions)")
			End If
		End If

		If IsSHS() Then
			lst_TypeOfProfile.Items.Add("SHS (Catalogue)")
			If InformationMEMBER.lExpertMode Then
				lst_TypeOfProfile.Items.Add("SHS (Dimensions)")
			End If
		End If

		If IsRHS() Then
			lst_TypeOfProfile.Items.Add("RHS (Catalogue)")
			If InformationMEMBER.lExpertMode Then
				lst_TypeOfProfile.Items.Add("RHS (Dimensions)")
			End If
		End If

		' Every dimension unit label shows the entry at index 2 of tabLengthUnits.
		lbl_PRSDimensions_Hw_Unit.Text = tabLengthUnits(2)
		lbl_PRSDimensions_Bf_Unit.Text = tabLengthUnits(2)
		lbl_PRSDimensions_Tw_Unit.Text = tabLengthUnits(2)
		lbl_PRSDimensions_Tf_Unit.Text = tabLengthUnits(2)
		lbl_PRSDimensions_Rc_Unit.Text = tabLengthUnits(2)
		lbl_CHSDimensions_Dext_Unit.Text = tabLengthUnits(2)
		lbl_CHSDimensions_t_Unit.Text = tabLengthUnits(2)
		lbl_SHSDimensions_b_Unit.Text = tabLengthUnits(2)
		lbl_SHSDimensions_t_Unit.Text = tabLengthUnits(2)
		lbl_SHSDimensions_Rint_Unit.Text = tabLengthUnits(2)
		lbl_SHSDimensions_Rext_Unit.Text = tabLengthUnits(2)
		lbl_RHSDimensions_b_Unit.Text = tabLengthUnits(2)
		lbl_RHSDimensions_h_Unit.Text = tabLengthUnits(2)
		lbl_RHSDimensions_t_Unit.Text = tabLengthUnits(2)
		lbl_RHSDimensions_Rint_Unit.Text = tabLengthUnits(2)
		lbl_RHSDimensions_Rext_Unit.Text = tabLengthUnits(2)

		' Each caption is written with a typed-in subscript: clearing Text puts the caret at the
		' start, the first SelectedText inserts the main letter, and SelectionCharOffset -3 lowers
		' the text inserted next. For example, "b" followed by a lowered "f" shows b with
		' subscript f.
		rtxt_PRSDimensions_bf.Text = ""
		rtxt_PRSDimensions_bf.SelectedText = "b"
		rtxt_PRSDimensions_bf.SelectionCharOffset = -3
		rtxt_PRSDimensions_bf.SelectedText = "f"
		rtxt_PRSDimensions_tf.Text = ""
		rtxt_PRSDimensions_tf.SelectedText = "t"
		rtxt_PRSDimensions_tf.SelectionCharOffset = -3
		rtxt_PRSDimensions_tf.SelectedText = "f"
		rtxt_PRSDimensions_Hw.Text = ""
		rtxt_PRSDimensions_Hw.SelectedText = "h"
		rtxt_PRSDimensions_Hw.SelectionCharOffset = -3
		rtxt_PRSDimensions_Hw.SelectedText = "w"
		rtxt_PRSDimensions_tw.Text = ""
		rtxt_PRSDimensions_tw.SelectedText = "t"
		rtxt_PRSDimensions_tw.SelectionCharOffset = -3
		rtxt_PRSDimensions_tw.SelectedText = "w"
		rtxt_CHSDimensions_Dext.Text = ""
		rtxt_CHSDimensions_Dext.SelectedText = "D"
		rtxt_CHSDimensions_Dext.SelectionCharOffset = -3
		rtxt_CHSDimensions_Dext.SelectedText = "ext"
		rtxt_SHSDimensions_Rint.Text = ""
		rtxt_SHSDimensions_Rint.SelectedText = "R"
		rtxt_SHSDimensions_Rint.SelectionCharOffset = -3
		rtxt_SHSDimensions_Rint.SelectedText = "int"
		rtxt_SHSDimensions_Rext.Text = ""
		rtxt_SHSDimensions_Rext.SelectedText = "R"
		rtxt_SHSDimensions_Rext.SelectionCharOffset = -3
		rtxt_SHSDimensions_Rext.SelectedText = "ext"
		rtxt_RHSDimensions_Rint.Text = ""
		rtxt_RHSDimensions_Rint.SelectedText = "R"
		rtxt_RHSDimensions_Rint.SelectionCharOffset = -3
		rtxt_RHSDimensions_Rint.SelectedText = "int"
		rtxt_RHSDimensions_Rext.Text = ""
		rtxt_RHSDimensions_Rext.SelectedText = "R"
		rtxt_RHSDimensions_Rext.SelectionCharOffset = -3
		rtxt_RHSDimensions_Rext.SelectedText = "ext"
		rtxt_fy.Text = ""
		rtxt_fy.SelectedText = "f"
		rtxt_fy.SelectionCharOffset = -3
		rtxt_fy.SelectedText = "y"

		' The default StockFy value depends only on which version enum value GarledorOuELNEVIK
		' holds.
		If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
			StockFy = 235
		Else
			StockFy = 355.0
		End If

		img_Expert.Visible = InformationMEMBER.lExpertMode
		chk_FyImposed.Visible = InformationMEMBER.lExpertMode

		' Without expert mode, chk_FyImposed is hidden and the steel grid moves up to the top of
		' the reduction-curve image.
		If Not InformationMEMBER.lExpertMode Then
			grid_Steel.Top = img_ReductionCurve.Top
		End If

		lnk_tecom.Text = "technical.support@steelsections.example"

		' Each version label reads "v ", then the Year, then an underscore, then Indice padded to
		' two digits; an Indice of 7 appears as "07".
		lbl_VersionProfiles.Text = "v " & OptionsDataBase.VersionBaseProfiles.Year & "_" & Format(OptionsDataBase.VersionBaseProfiles.Indice, "00")
		lbl_VersionCHS.Text = "v " & OptionsDataBase.VersionBaseCHS.Year & "_" & Format(OptionsDataBase.VersionBaseCHS.Indice, "00")
		lbl_VersionSHS.Text = "v " & OptionsDataBase.VersionBaseSHS.Year & "_" & Format(OptionsDataBase.VersionBaseSHS.Indice, "00")
		lbl_VersionRHS.Text = "v " & OptionsDataBase.VersionBaseRHS.Year & "_" & Format(OptionsDataBase.VersionBaseRHS.Indice, "00")

		' Outside expert mode, an imposed yield value is switched off on the working section and
		' only the steel grid is shown. In expert mode the member's own lUser flag decides whether
		' the grid and curve or the fy input are visible.
		If Not InformationMEMBER.lExpertMode Then
			chk_FyImposed.Checked = False
			MySection.AcierNew.lUser = False
			rtxt_fy.Visible = False
			txt_fy.Visible = False
			lbl_fy_Unit.Visible = False
			grid_Steel.Visible = True
			img_ReductionCurve.Visible = True
		Else
			With tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.AcierNew
				chk_FyImposed.Checked = .lUser
				grid_Steel.Visible = Not .lUser
				img_ReductionCurve.Visible = Not .lUser
				rtxt_fy.Visible = .lUser
				txt_fy.Visible = .lUser
				lbl_fy_Unit.Visible = .lUser
				' Format with "0" rounds the imposed value to a whole number, so 275.6 is shown as
				' "276".
				txt_fy.Text = Format(.FyImpose, "0")
			End With
		End If

	End Sub

	''' <summary>
	''' Reads two blocks of the language file into one dictionary, clearing it after each block so
	''' it can be used again.
	''' </summary>
	Private Sub GestionLangue()

		Dim dic_langue As New Dictionary(Of String, String)
		Dim FIC As cls_LinesOfFile

		' The #FRMCALCULATION block supplies the captions, and #MESSAGEERREURS further down
		' supplies the default-profile and error texts.
		FIC = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCALCULATION")
		FIC.CreationBloc(dic_langue)

		' A key missing from the dictionary raises an exception. The rest of this block is skipped
		' and a critical message names the language file, so captions after the missing key keep
		' their earlier text.
		Try
			Me.Text = dic_langue("EXTCHS")
			btn_Cancel.Text = dic_langue("CANCEL")
			grp_Rolled.Text = dic_langue("GRPROLLED")
			grp_TypeOfProfile.Text = dic_langue("TYPEOFPROFILE")
			' List rows are replaced by index, so they must already exist from InitialiseDefault;
			' the index 1 and 2 rows exist only under the same PRS and expert-mode conditions
			' tested here.
			If IsProfileI() Then
				lst_TypeOfProfile.Items(0) = dic_langue("ROLLED")
				If IsycomprisPRS() Then
					lst_TypeOfProfile.Items(1) = dic_langue("WELDED") & " (" & dic_langue("CATALOGUE") & ")"
					lst_TypeOfProfile.Items(2) = dic_langue("WELDED") & " (" & dic_langue("DIMENSIONS") & ")"
				End If
			End If

			If IsCHS() Then
				lst_TypeOfProfile.Items(0) = dic_langue("CHS") & " (" & dic_langue("CATALOGUE") & ")"
				If InformationMEMBER.lExpertMode Then
					lst_TypeOfProfile.Items(1) = dic_langue("CHS") & " (" & dic_langue("DIMENSIONS") & ")"
				End If
			End If

			If IsSHS() Then
				lst_TypeOfProfile.Items(0) = dic_langue("SHS") & " (" & dic_langue("CATALOGUE") & ")"
				If InformationMEMBER.lExpertMode Then
					lst_TypeOfProfile.Items(1) = dic_langue("SHS") & " (" & dic_langue("DIMENSIONS") & ")"
				End If
			End If

			If IsRHS() Then
				lst_TypeOfProfile.Items(0) = dic_langue("RHS") & " (" & dic_langue("CATALOGUE") & ")"
				If InformationMEMBER.lExpertMode Then
					lst_TypeOfProfile.Items(1) = dic_langue("RHS") & " (" & dic_langue("DIMENSIONS") & ")"
				End If
			End If

			btn_PRSDimensions_Remove.Text = dic_langue("BTNREMOVE")
			lbl_Delivery.Text = dic_langue("DELIVERY")
			lbl_Rolled_Serie.Text = dic_langue("SERIE")
			lbl_Rolled_Number.Text = dic_langue("NUMBER")
			grp_PRSDimensions_Geometry.Text = dic_langue("GEOMETRY")
			tip_Calculation.SetToolTip(btn_PRSDimensions_Add, dic_langue("ADD"))
			tip_Calculation.SetToolTip(btn_PRSDimensions_Remove, dic_langue("REMOVE"))

			' tab_Contents receives seven headings at positions 0 to 6.
			tab_Contents(0) = dic_langue("NAME")
			tab_Contents(1) = dic_langue("TYPE")
			tab_Contents(2) = dic_langue("GRADE")
			tab_Contents(3) = dic_langue("QUALITY")
			tab_Contents(4) = dic_langue("CURVE")
			tab_Contents(5) = dic_langue("GEOMETRY")
			tab_Contents(6) = dic_langue("PROPERTIES")

			grp_PRSCatalogue.Text = dic_langue("GRPPRS") & " (" & dic_langue("CATALOGUE") & ")"
			lbl_PRSCatalogue_Serie.Text = dic_langue("SERIE")
			lbl_PRSCatalogue_Profile.Text = dic_langue("PROFILE")
			grp_PRSDimensions.Text = dic_langue("GRPPRS") & " (" & dic_langue("DIMENSIONS") & ")"
			lbl_PRSDimensions_Profile.Text = dic_langue("PROFILE")
			grp_Steel.Text = dic_langue("STEEL")
			col_Steel_Grade.HeaderText = dic_langue("GRADE")
			col_Steel_Quality.HeaderText = dic_langue("QUALITY")
			col_Steel_Curve.HeaderText = dic_langue("CURVE")
			chk_FyImposed.Text = dic_langue("IMPOSED")
			grp_CHS.Text = dic_langue("GRPCHS") & " (" & dic_langue("CATALOGUE") & ")"
			lbl_CHS_Serie.Text = dic_langue("SERIE")
			lbl_CHS_Profile.Text = dic_langue("PROFILE")
			lbl_CHS_Class4.Text = dic_langue("CHSCLASS4")
			grp_CHSDimensions.Text = dic_langue("GRPCHS") & " (" & dic_langue("DIMENSIONS") & ")"
			grp_CHSDimensions_Geometry.Text = dic_langue("GEOMETRY")
			tip_Calculation.SetToolTip(btn_CHSDimensions_Add, dic_langue("ADD"))
			tip_Calculation.SetToolTip(btn_CHSDimensions_Remove, dic_langue("REMOVE"))
			lbl_CHSDimensions_Profile.Text = dic_langue("PROFILE")
			lbl_CHSDimensions_Class4.Text = dic_langue("CHSCLASS4")
			grp_SHS.Text = dic_langue("GRPSHS") & " (" & dic_langue("CATALOGUE") & ")"
			lbl_SHS_Serie.Text = dic_langue("SERIE")
			lbl_SHS_Profile.Text = dic_langue("PROFILE")
			grp_SHSDimensions.Text = dic_langue("GRPSHS") & " (" & dic_langue("DIMENSIONS") & ")"
			grp_SHSDimensions_Geometry.Text = dic_langue("GEOMETRY")
			tip_Calculation.SetToolTip(btn_SHSDimensions_Add, dic_langue("ADD"))
			tip_Calculation.SetToolTip(btn_SHSDimensions_Remove, dic_langue("REMOVE"))
			lbl_SHSDimensions_Profile.Text = dic_langue("PROFILE")
			grp_RHS.Text = dic_langue("GRPRHS") & " (" & dic_langue("CATALOGUE") & ")"
			lbl_RHS_Serie.Text = dic_langue("SERIE")
			lbl_RHS_Profile.Text = dic_langue("PROFILE")

			grp_RHSDimensions.Text = dic_langue("GRPRHS") & " (" & dic_langue("DIMENSIONS") & ")"
			grp_RHSDimensions_Geometry.Text = dic_langue("GEOMETRY")
			tip_Calculation.SetToolTip(btn_RHSDimensions_Add, dic_langue("ADD"))
			tip_Calculation.SetToolTip(btn_RHSDimensions_Remove, dic_langue("REMOVE"))
			lbl_RHSDimensions_Profile.Text = dic_langue("PROFILE")

			str_Exist = dic_langue("EXIST")
			str_NonCompatible = dic_langue("COMPATIBLE")
			str_Remove = dic_langue("MSGREMOVE")
			str_Finished = dic_langue("FINISHED")
			str_Tecom1 = dic_langue("GALBEVEX1")
			str_Tecom2 = dic_langue("GALBEVEX2")
			str_ColdFormed = dic_langue("COLDFORMED")
			str_HotFinished = dic_langue("HOTFINISHED")
			str_CHSClass4 = dic_langue("CHS4")

		Catch exp As Exception
			MsgBox("Error in reading the language file " + FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
		Finally
			dic_langue.Clear()
		End Try

		' These two labels are set after the Try, so they use whatever str_Tecom1 and str_Tecom2
		' hold even if reading the block stopped early.
		lbl_tecom1.Text = str_Tecom1 & "."
		lbl_tecom2.Text = str_Tecom2 & ":"

		FIC = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
		FIC.CreationBloc(dic_langue)
		' In this block a missing key is caught with no message, and any strings after it keep
		' their previous values.
		Try
			str_Default = dic_langue("DEFAULTPROFILE")

			str_ERRVALEUR = dic_langue("ERRVALEUR")
			str_ERRVALNUM = dic_langue("ERRVALNUM")
			str_ERRVALHLIM = dic_langue("ERRVALHLIM")

		Catch exp As Exception
		Finally
			dic_langue.Clear()
		End Try

	End Sub

	''' <summary>
	''' Rebuilds the form's working dictionary of dimension-defined profiles from the member's saved
	''' one. Each entry is stored under the same key, wrapped in a new cls_Section built from the
	''' stored section.
	''' </summary>
	Private Sub TransfertData()

		' Clearing first matters because Dictionary.Add throws on a key that is already present,
		' which would happen if the dictionary still held entries.
		MyCatalogueDimensions.Clear()
		' ce catalogue contient déjà les données chargées depuis le fichier de sauvegarde
		For Each element In tabMembers(indMemberEnCours).CataloguePRSDimensions
			MyCatalogueDimensions.Add(element.Key, New cls_Section(element.Value))
		Next

	End Sub

	''' <summary>
	''' The steps must run in this order. The catalogues must exist before the language lookup and
	''' the list filling. The list rows must exist before GestionLangue renames them.
	''' MyCatalogueDimensions must be filled by TransfertData before the Initialise_*Dimensions
	''' methods read it.
	''' </summary>
	Private Sub frm_Calculation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' lBuild stays True for the whole sequence and is cleared only after SelectedProfile has
		' restored the saved choice.
		lBuild = True

		If IsProfileI() Then Call InitialiseCatalogue_AM(FileMEMBER.SectionsNew, MyCatalogueAM)
		If IsCHS() Then Call InitialiseCatalogue_CHS(FileMEMBER.CHSections, MyCatalogueCHS)


		If IsProfileI() Then
			' The first two letters of the user's language, upper-cased, are looked up in the
			' rolled catalogue's language list: "fr-FR" gives "FR". If they are not found, "EN" is
			' tried, and then the first language at index 0.
			If MyCatalogueAM.Langues.IndexOf(InformationMEMBER.Langue.Substring(0, 2).ToUpper) >= 0 Then
				ILangueDeliveryAM = MyCatalogueAM.Langues.IndexOf(InformationMEMBER.Langue.Substring(0, 2).ToUpper)
			ElseIf MyCatalogueAM.Langues.IndexOf("EN") >= 0 Then
				ILangueDeliveryAM = MyCatalogueAM.Langues.IndexOf("EN")
			Else
				ILangueDeliveryAM = 0
			End If
		End If

		Call InitialiseDefault()

		Call GestionLangue()

		Call TransfertData()

		hlp_Calculation.HelpNamespace = FileMEMBER.Help

		If IsProfileI() Then
			Call Initialise_RolledCatalogue()
			If IsycomprisPRS() Then
				Call Initialise_PRSCatalogue()
				Call Initialise_PRSDimensions()
			End If
		End If

		If IsCHS() Then
			Call Initialise_CHSCatalogue()
			Call Initialise_CHSDimensions()
		End If

		If IsSHS() Then
			Call Initialise_SHSCatalogue()
			Call Initialise_SHSDimensions()
		End If

		If IsRHS() Then
			Call Initialise_RHSCatalogue()
			Call Initialise_RHSDimensions()
		End If

		' ClearSelected empties the type list before SelectedProfile sets the index, so the saved
		' index is applied as a fresh selection.
		lst_TypeOfProfile.ClearSelected()
		Call SelectedProfile()

		lBuild = False

	End Sub

	''' <summary>
	''' Restores the member's saved exterior profile on the form. It selects the profile-type row,
	''' then the series and profile by their stored Gamme and Etiquette, rebuilds MySection,
	''' refreshes the steel grid and the properties, and asks for the profile drawing to be
	''' repainted.
	''' </summary>
	Private Sub SelectedProfile()

		lst_TypeOfProfile.SelectedIndex = Index_lst_TypeOfProfile(tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile)

		'------------
		' Profilé Catalogue
		'------------

		If tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue Then
			lst_CHS_Serie.SelectedItem = tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.Gamme
		End If

		' Any type other than CHS_Catalogue is looked up by its label in the dimension-profile
		' list.
		If tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue Then
			lst_CHS_Profile.SelectedItem = tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.Etiquette
		Else
			lst_CHSDimensions_Profiles.SelectedItem = tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.Etiquette
		End If

		' MySection is built again only after all the list selections have been made, and
		' MAJ_grid_Steel and FillProperties then read from it.
		MySection = New cls_Section(tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior)

		MAJ_grid_Steel(HSSteelBase, MyCatalogueCHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

		Call FillProperties()

		img_Profile.Invalidate()

	End Sub

	''' <summary>
	''' Shows the steel database version that matches the selected type row, and hides the label for
	''' every other row.
	''' </summary>
	Private Sub MAJ_DBVersions()

		If IsProfileI() Then
			Select Case lst_TypeOfProfile.SelectedIndex
				Case 0
					lbl_VersionSteels.Visible = True
					lbl_VersionSteels.Text = "v " & OptionsDataBase.VersionBaseAciers.Year & "_" & Format(OptionsDataBase.VersionBaseAciers.Indice, "00")
				Case Else
					lbl_VersionSteels.Visible = False
			End Select
		Else
			Select Case lst_TypeOfProfile.SelectedIndex
				Case 0, 1
					lbl_VersionSteels.Visible = True
					lbl_VersionSteels.Text = "v " & OptionsDataBase.VersionBaseAciersHS.Year & "_" & Format(OptionsDataBase.VersionBaseAciersHS.Indice, "00")
				Case Else
					lbl_VersionSteels.Visible = False
			End Select
		End If

	End Sub

	''' <summary>
	''' Lists the rolled catalogue's series keys in enumeration order and selects the first one if
	''' there is any; an empty catalogue leaves nothing selected.
	''' </summary>
	Private Sub Initialise_RolledCatalogue()


		lst_Rolled_Serie.Items.Clear()

		For Each element In MyCatalogueAM.Series
			lst_Rolled_Serie.Items.Add(element.Key)
		Next

		If MyCatalogueAM.Series.Count > 0 Then
			lst_Rolled_Serie.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Each family's group box is moved onto grp_Rolled's position, so all the panels share one
	''' place on the form.
	''' </summary>
	Private Sub Initialise_PRSCatalogue()

		grp_PRSCatalogue.Left = grp_Rolled.Left
		grp_PRSCatalogue.Top = grp_Rolled.Top

		lst_PRSCatalogue_Serie.Items.Clear()

		For Each element In CataloguePRS
			lst_PRSCatalogue_Serie.Items.Add(element.Key)
		Next

		If CataloguePRS.Count > 0 Then
			lst_PRSCatalogue_Serie.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Fills the CHS series list from MyCatalogueCHS, which the load handler fills only when IsCHS
	''' is true.
	''' </summary>
	Private Sub Initialise_CHSCatalogue()

		grp_CHS.Left = grp_Rolled.Left
		grp_CHS.Top = grp_Rolled.Top

		lst_CHS_Serie.Items.Clear()

		For Each element In MyCatalogueCHS.Series
			lst_CHS_Serie.Items.Add(element.Key)
		Next

		If MyCatalogueCHS.Series.Count > 0 Then
			lst_CHS_Serie.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Lists only the saved dimension profiles whose type is CHS_Dimensions, using their dictionary
	''' keys as labels, and selects the first if any were found.
	''' </summary>
	Private Sub Initialise_CHSDimensions()

		grp_CHSDimensions.Top = grp_Rolled.Top
		grp_CHSDimensions.Left = grp_Rolled.Left

		lst_CHSDimensions_Profiles.Items.Clear()

		For Each element In MyCatalogueDimensions
			If element.Value.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions Then
				lst_CHSDimensions_Profiles.Items.Add(element.Key)
			End If
		Next

		If lst_CHSDimensions_Profiles.Items.Count > 0 Then
			lst_CHSDimensions_Profiles.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Fills the SHS series list from MyCatalogueSHS and selects the first series when the
	''' catalogue is not empty.
	''' </summary>
	Private Sub Initialise_SHSCatalogue()

		grp_SHS.Left = grp_Rolled.Left
		grp_SHS.Top = grp_Rolled.Top

		lst_SHS_Serie.Items.Clear()

		For Each element In MyCatalogueSHS.Series
			lst_SHS_Serie.Items.Add(element.Key)
		Next

		If MyCatalogueSHS.Series.Count > 0 Then
			lst_SHS_Serie.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Lists only the saved dimension profiles whose type is SHS_Dimensions, and selects the first
	''' if any were found.
	''' </summary>
	Private Sub Initialise_SHSDimensions()

		grp_SHSDimensions.Top = grp_Rolled.Top
		grp_SHSDimensions.Left = grp_Rolled.Left

		lst_SHSDimensions_Profiles.Items.Clear()

		For Each element In MyCatalogueDimensions
			If element.Value.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions Then
				lst_SHSDimensions_Profiles.Items.Add(element.Key)
			End If
		Next

		If lst_SHSDimensions_Profiles.Items.Count > 0 Then
			lst_SHSDimensions_Profiles.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Fills the RHS series list from MyCatalogueRHS and selects the first series when the
	''' catalogue is not empty.
	''' </summary>
	Private Sub Initialise_RHSCatalogue()

		grp_RHS.Left = grp_Rolled.Left
		grp_RHS.Top = grp_Rolled.Top

		lst_RHS_Serie.Items.Clear()

		For Each element In MyCatalogueRHS.Series
			lst_RHS_Serie.Items.Add(element.Key)
		Next

		If MyCatalogueRHS.Series.Count > 0 Then
			lst_RHS_Serie.SelectedIndex = 0
		End If

	End Sub


#End Region
End Class
