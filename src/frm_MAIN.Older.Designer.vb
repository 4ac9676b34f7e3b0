Partial Class frm_MAIN
	Inherits System.Windows.Forms.Form

	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MAIN))
		Me.mnu_frmMAIN = New System.Windows.Forms.MenuStrip()
		Me.ContextMenu_toolbars = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.ContextMenu_toolbars_Standard = New System.Windows.Forms.ToolStripMenuItem()
		Me.ContextMenu_toolbars_Status = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_New = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_Duplicate = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_New_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_File_Open = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_Open_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_File_Save = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_SaveAs_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_File_Close = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_CloseAll = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_CloseAll_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_File_RecentFiles = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_File_RecentFiles_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_File_Exit = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_View = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_View_Toolbars = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_View_Toolbars_Standard = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_View_Toolbars_Status = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_References = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_References_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_Project_MemberData = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_Section = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_LateralRestraints = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_Restraints_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_Project_Loads = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_Fire = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_Coefficients = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_Combinaisons = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_Combinaisons_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_Project_Calculation = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Project_CalculationSheet = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Tools = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Tools_NationalFactors = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Tools_PRSCatalogue = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Tools_ProtectionMaterials = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Tools_NationalFactors_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.mnu_Tools_Configuration = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Help = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Help_Help = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu_Help_About = New System.Windows.Forms.ToolStripMenuItem()
		Me.tip_frmMAIN = New System.Windows.Forms.ToolTip(Me.components)
		Me.Split_frmMAIN_h = New System.Windows.Forms.SplitContainer()
		Me.StandardToolbar = New System.Windows.Forms.ToolStrip()
		Me.StandardToolbar_Grip = New System.Windows.Forms.ToolStripLabel()
		Me.StandardToolbar_btn_New = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_Open = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_Save = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_Save_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.StandardToolbar_btn_References = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_MemberData = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_Section = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_LateralRestraints = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_Restraints_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.StandardToolbar_btn_Loads = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_Fire = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_Coefficients = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_btn_Combinaisons = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_Combinaisons_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.StandardToolbar_btn_Calculation = New System.Windows.Forms.ToolStripButton()
		Me.StandardToolbar_Calculation_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.StandardToolbar_btn_CalculationSheet = New System.Windows.Forms.ToolStripButton()
		Me.Split_frmMAIN_h2 = New System.Windows.Forms.SplitContainer()
		Me.Split_frmMAIN_h2_h = New System.Windows.Forms.SplitContainer()
		Me.TabMember_btn_Close = New System.Windows.Forms.Button()
		Me.img_MAIN = New System.Windows.Forms.PictureBox()
		Me.TabPage_Member = New System.Windows.Forms.TabControl()
		Me.cmnu_TabMembers = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmnu_TabMembers_Duplicate = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmnu_TabMembers_Duplicate_Separateur = New System.Windows.Forms.ToolStripSeparator()
		Me.cmnu_TabMembers_Close = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmnu_TabMembers_CloseAll = New System.Windows.Forms.ToolStripMenuItem()
		Me.TabPage1 = New System.Windows.Forms.TabPage()
		Me.cmb_BendingAxis = New System.Windows.Forms.ComboBox()
		Me.cmb_LoadCases = New System.Windows.Forms.ComboBox()
		Me.AboveStatusbar = New System.Windows.Forms.StatusStrip()
		Me.AboveStatusbas_Grip = New System.Windows.Forms.ToolStripStatusLabel()
		Me.AboveStatusbar_Reference = New System.Windows.Forms.ToolStripStatusLabel()
		Me.AboveStatusbar_Dimension = New System.Windows.Forms.ToolStripStatusLabel()
		Me.AboveStatusbar_Supports = New System.Windows.Forms.ToolStripStatusLabel()
		Me.AboveStatusbar_Restraints = New System.Windows.Forms.ToolStripStatusLabel()
		Me.AboveStatusbar_Loads = New System.Windows.Forms.ToolStripStatusLabel()
		Me.AboveStatusbar_Diagram = New System.Windows.Forms.ToolStripStatusLabel()
		Me.status_Time = New System.Windows.Forms.StatusStrip()
		Me.status_lbl_Time = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar = New System.Windows.Forms.StatusStrip()
		Me.StatusBar_lbl_LogoPriroNor = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar_lbl_LogoELNEVIK = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar_lbl_Langue = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar_lbl_LengthsUnit = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar_lbl_DimensionsUnit = New System.Windows.Forms.ToolStripStatusLabel()
		Me.StatusBar_lbl_ForcesUnit = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Time = New System.Windows.Forms.Timer(Me.components)
		Me.ImgList_Drapeaux_Langue = New System.Windows.Forms.ImageList(Me.components)
		Me.ImgList_Drapeaux_LangueNDC = New System.Windows.Forms.ImageList(Me.components)
		Me.hlp_Main = New System.Windows.Forms.HelpProvider()
		Me.mnu_frmMAIN.SuspendLayout()
		Me.ContextMenu_toolbars.SuspendLayout()
		Me.Split_frmMAIN_h.Panel1.SuspendLayout()
		Me.Split_frmMAIN_h.Panel2.SuspendLayout()
		Me.Split_frmMAIN_h.SuspendLayout()
		Me.StandardToolbar.SuspendLayout()
		Me.Split_frmMAIN_h2.Panel1.SuspendLayout()
		Me.Split_frmMAIN_h2.Panel2.SuspendLayout()
		Me.Split_frmMAIN_h2.SuspendLayout()
		Me.Split_frmMAIN_h2_h.Panel1.SuspendLayout()
		Me.Split_frmMAIN_h2_h.Panel2.SuspendLayout()
		Me.Split_frmMAIN_h2_h.SuspendLayout()
		CType(Me.img_MAIN, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage_Member.SuspendLayout()
		Me.cmnu_TabMembers.SuspendLayout()
		Me.AboveStatusbar.SuspendLayout()
		Me.status_Time.SuspendLayout()
		Me.StatusBar.SuspendLayout()
		Me.SuspendLayout()
		'
		'mnu_frmMAIN
		'
		Me.mnu_frmMAIN.ContextMenuStrip = Me.ContextMenu_toolbars
		Me.mnu_frmMAIN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_File, Me.mnu_View, Me.mnu_Project, Me.mnu_Tools, Me.mnu_Help})
		Me.mnu_frmMAIN.Location = New System.Drawing.Point(0, 0)
		Me.mnu_frmMAIN.Name = "mnu_frmMAIN"
		Me.mnu_frmMAIN.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
		Me.mnu_frmMAIN.Size = New System.Drawing.Size(1344, 28)
		Me.mnu_frmMAIN.TabIndex = 0
		Me.mnu_frmMAIN.Text = "MenuStrip1"
		'
		'ContextMenu_toolbars
		'
		Me.ContextMenu_toolbars.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenu_toolbars_Standard, Me.ContextMenu_toolbars_Status})
		Me.ContextMenu_toolbars.Name = "ContextMenu_toolbar"
		Me.ContextMenu_toolbars.Size = New System.Drawing.Size(139, 52)
		'
		'ContextMenu_toolbars_Standard
		'
		Me.ContextMenu_toolbars_Standard.Checked = True
		Me.ContextMenu_toolbars_Standard.CheckState = System.Windows.Forms.CheckState.Checked
		Me.ContextMenu_toolbars_Standard.Name = "ContextMenu_toolbars_Standard"
		Me.ContextMenu_toolbars_Standard.Size = New System.Drawing.Size(138, 24)
		Me.ContextMenu_toolbars_Standard.Text = "&Standard"
		'
		'ContextMenu_toolbars_Status
		'
		Me.ContextMenu_toolbars_Status.Checked = True
		Me.ContextMenu_toolbars_Status.CheckState = System.Windows.Forms.CheckState.Checked
		Me.ContextMenu_toolbars_Status.Name = "ContextMenu_toolbars_Status"
		Me.ContextMenu_toolbars_Status.Size = New System.Drawing.Size(138, 24)
		Me.ContextMenu_toolbars_Status.Text = "Status"
		'
		'mnu_File
		'
		Me.mnu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_File_New, Me.mnu_File_Duplicate, Me.mnu_File_New_Separateur, Me.mnu_File_Open, Me.mnu_File_Open_Separateur, Me.mnu_File_Save, Me.mnu_File_SaveAs, Me.mnu_File_SaveAs_Separateur, Me.mnu_File_Close, Me.mnu_File_CloseAll, Me.mnu_File_CloseAll_Separateur, Me.mnu_File_RecentFiles, Me.mnu_File_RecentFiles_Separateur, Me.mnu_File_Exit})
		Me.mnu_File.Name = "mnu_File"
		Me.mnu_File.Size = New System.Drawing.Size(44, 24)
		Me.mnu_File.Text = "&File"
		'
		'mnu_File_New
		'
		Me.mnu_File_New.Image = CType(resources.GetObject("mnu_File_New.Image"), System.Drawing.Image)
		Me.mnu_File_New.Name = "mnu_File_New"
		Me.mnu_File_New.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
		Me.mnu_File_New.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_New.Text = "&New"
		'
		'mnu_File_Duplicate
		'
		Me.mnu_File_Duplicate.Name = "mnu_File_Duplicate"
		Me.mnu_File_Duplicate.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_Duplicate.Text = "&Duplicate MemberModule1.mbm"
		'
		'mnu_File_New_Separateur
		'
		Me.mnu_File_New_Separateur.Name = "mnu_File_New_Separateur"
		Me.mnu_File_New_Separateur.Size = New System.Drawing.Size(296, 6)
		'
		'mnu_File_Open
		'
		Me.mnu_File_Open.Image = CType(resources.GetObject("mnu_File_Open.Image"), System.Drawing.Image)
		Me.mnu_File_Open.Name = "mnu_File_Open"
		Me.mnu_File_Open.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
		Me.mnu_File_Open.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_Open.Text = "&Open"
		'
		'mnu_File_Open_Separateur
		'
		Me.mnu_File_Open_Separateur.Name = "mnu_File_Open_Separateur"
		Me.mnu_File_Open_Separateur.Size = New System.Drawing.Size(296, 6)
		'
		'mnu_File_Save
		'
		Me.mnu_File_Save.Image = CType(resources.GetObject("mnu_File_Save.Image"), System.Drawing.Image)
		Me.mnu_File_Save.Name = "mnu_File_Save"
		Me.mnu_File_Save.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
		Me.mnu_File_Save.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_Save.Text = "&Save"
		'
		'mnu_File_SaveAs
		'
		Me.mnu_File_SaveAs.Name = "mnu_File_SaveAs"
		Me.mnu_File_SaveAs.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_SaveAs.Text = "Save &As"
		'
		'mnu_File_SaveAs_Separateur
		'
		Me.mnu_File_SaveAs_Separateur.Name = "mnu_File_SaveAs_Separateur"
		Me.mnu_File_SaveAs_Separateur.Size = New System.Drawing.Size(296, 6)
		'
		'mnu_File_Close
		'
		Me.mnu_File_Close.Name = "mnu_File_Close"
		Me.mnu_File_Close.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
		Me.mnu_File_Close.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_Close.Text = "&Close"
		'
		'mnu_File_CloseAll
		'
		Me.mnu_File_CloseAll.Name = "mnu_File_CloseAll"
		Me.mnu_File_CloseAll.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_CloseAll.Text = "Close &All"
		'
		'mnu_File_CloseAll_Separateur
		'
		Me.mnu_File_CloseAll_Separateur.Name = "mnu_File_CloseAll_Separateur"
		Me.mnu_File_CloseAll_Separateur.Size = New System.Drawing.Size(296, 6)
		'
		'mnu_File_RecentFiles
		'
		Me.mnu_File_RecentFiles.Name = "mnu_File_RecentFiles"
		Me.mnu_File_RecentFiles.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_RecentFiles.Text = "&Recent Files"
		'
		'mnu_File_RecentFiles_Separateur
		'
		Me.mnu_File_RecentFiles_Separateur.Name = "mnu_File_RecentFiles_Separateur"
		Me.mnu_File_RecentFiles_Separateur.Size = New System.Drawing.Size(296, 6)
		'
		'mnu_File_Exit
		'
		Me.mnu_File_Exit.Name = "mnu_File_Exit"
		Me.mnu_File_Exit.Size = New System.Drawing.Size(299, 24)
		Me.mnu_File_Exit.Text = "&Exit"
		'
		'mnu_View
		'
		Me.mnu_View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_View_Toolbars})
		Me.mnu_View.Name = "mnu_View"
		Me.mnu_View.Size = New System.Drawing.Size(53, 24)
		Me.mnu_View.Text = "&View"
		'
		'mnu_View_Toolbars
		'
		Me.mnu_View_Toolbars.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_View_Toolbars_Standard, Me.mnu_View_Toolbars_Status})
		Me.mnu_View_Toolbars.Name = "mnu_View_Toolbars"
		Me.mnu_View_Toolbars.Size = New System.Drawing.Size(136, 24)
		Me.mnu_View_Toolbars.Text = "&Toolbars"
		'
		'mnu_View_Toolbars_Standard
		'
		Me.mnu_View_Toolbars_Standard.Checked = True
		Me.mnu_View_Toolbars_Standard.CheckState = System.Windows.Forms.CheckState.Checked
		Me.mnu_View_Toolbars_Standard.Name = "mnu_View_Toolbars_Standard"
		Me.mnu_View_Toolbars_Standard.Size = New System.Drawing.Size(138, 24)
		Me.mnu_View_Toolbars_Standard.Text = "&Standard"
		'
		'mnu_View_Toolbars_Status
		'
		Me.mnu_View_Toolbars_Status.Checked = True
		Me.mnu_View_Toolbars_Status.CheckState = System.Windows.Forms.CheckState.Checked
		Me.mnu_View_Toolbars_Status.Name = "mnu_View_Toolbars_Status"
		Me.mnu_View_Toolbars_Status.Size = New System.Drawing.Size(138, 24)
		Me.mnu_View_Toolbars_Status.Text = "S&tatus"
		'
		'mnu_Project
		'
		Me.mnu_Project.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Project_References, Me.mnu_Project_References_Separateur, Me.mnu_Project_MemberData, Me.mnu_Project_Section, Me.mnu_Project_LateralRestraints, Me.mnu_Project_Restraints_Separateur, Me.mnu_Project_Loads, Me.mnu_Project_Fire, Me.mnu_Project_Coefficients, Me.mnu_Project_Combinaisons, Me.mnu_Project_Combinaisons_Separateur, Me.mnu_Project_Calculation, Me.mnu_Project_CalculationSheet})
		Me.mnu_Project.Name = "mnu_Project"
		Me.mnu_Project.Size = New System.Drawing.Size(67, 24)
		Me.mnu_Project.Text = "&Project"
		'
		'mnu_Project_References
		'
		Me.mnu_Project_References.Image = CType(resources.GetObject("mnu_Project_References.Image"), System.Drawing.Image)
		Me.mnu_Project_References.Name = "mnu_Project_References"
		Me.mnu_Project_References.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_References.Text = "&References"
		'
		'mnu_Project_References_Separateur
		'
		Me.mnu_Project_References_Separateur.Name = "mnu_Project_References_Separateur"
		Me.mnu_Project_References_Separateur.Size = New System.Drawing.Size(200, 6)
		'
		'mnu_Project_MemberData
		'
		Me.mnu_Project_MemberData.Image = CType(resources.GetObject("mnu_Project_MemberData.Image"), System.Drawing.Image)
		Me.mnu_Project_MemberData.Name = "mnu_Project_MemberData"
		Me.mnu_Project_MemberData.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_MemberData.Text = "&Member data"
		'
		'mnu_Project_Section
		'
		Me.mnu_Project_Section.Image = CType(resources.GetObject("mnu_Project_Section.Image"), System.Drawing.Image)
		Me.mnu_Project_Section.Name = "mnu_Project_Section"
		Me.mnu_Project_Section.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_Section.Text = "Sec&tion"
		'
		'mnu_Project_LateralRestraints
		'
		Me.mnu_Project_LateralRestraints.Image = CType(resources.GetObject("mnu_Project_LateralRestraints.Image"), System.Drawing.Image)
		Me.mnu_Project_LateralRestraints.Name = "mnu_Project_LateralRestraints"
		Me.mnu_Project_LateralRestraints.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_LateralRestraints.Text = "Lateral &restraints"
		'
		'mnu_Project_Restraints_Separateur
		'
		Me.mnu_Project_Restraints_Separateur.Name = "mnu_Project_Restraints_Separateur"
		Me.mnu_Project_Restraints_Separateur.Size = New System.Drawing.Size(200, 6)
		'
		'mnu_Project_Loads
		'
		Me.mnu_Project_Loads.Image = CType(resources.GetObject("mnu_Project_Loads.Image"), System.Drawing.Image)
		Me.mnu_Project_Loads.Name = "mnu_Project_Loads"
		Me.mnu_Project_Loads.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_Loads.Text = "&Loads"
		'
		'mnu_Project_Fire
		'
		Me.mnu_Project_Fire.Image = CType(resources.GetObject("mnu_Project_Fire.Image"), System.Drawing.Image)
		Me.mnu_Project_Fire.Name = "mnu_Project_Fire"
		Me.mnu_Project_Fire.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_Fire.Text = "&Fire resistance"
		'
		'mnu_Project_Coefficients
		'
		Me.mnu_Project_Coefficients.Image = CType(resources.GetObject("mnu_Project_Coefficients.Image"), System.Drawing.Image)
		Me.mnu_Project_Coefficients.Name = "mnu_Project_Coefficients"
		Me.mnu_Project_Coefficients.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_Coefficients.Text = "Design &parameters"
		'
		'mnu_Project_Combinaisons
		'
		Me.mnu_Project_Combinaisons.Image = CType(resources.GetObject("mnu_Project_Combinaisons.Image"), System.Drawing.Image)
		Me.mnu_Project_Combinaisons.Name = "mnu_Project_Combinaisons"
		Me.mnu_Project_Combinaisons.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_Combinaisons.Text = "&Combinaisons"
		'
		'mnu_Project_Combinaisons_Separateur
		'
		Me.mnu_Project_Combinaisons_Separateur.Name = "mnu_Project_Combinaisons_Separateur"
		Me.mnu_Project_Combinaisons_Separateur.Size = New System.Drawing.Size(200, 6)
		'
		'mnu_Project_Calculation
		'
		Me.mnu_Project_Calculation.Image = CType(resources.GetObject("mnu_Project_Calculation.Image"), System.Drawing.Image)
		Me.mnu_Project_Calculation.Name = "mnu_Project_Calculation"
		Me.mnu_Project_Calculation.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_Calculation.Text = "&Calculation"
		'
		'mnu_Project_CalculationSheet
		'
		Me.mnu_Project_CalculationSheet.Image = CType(resources.GetObject("mnu_Project_CalculationSheet.Image"), System.Drawing.Image)
		Me.mnu_Project_CalculationSheet.Name = "mnu_Project_CalculationSheet"
		Me.mnu_Project_CalculationSheet.Size = New System.Drawing.Size(203, 24)
		Me.mnu_Project_CalculationSheet.Text = "Calculation &Sheet"
		'
		'mnu_Tools
		'
		Me.mnu_Tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Tools_NationalFactors, Me.mnu_Tools_PRSCatalogue, Me.mnu_Tools_ProtectionMaterials, Me.mnu_Tools_NationalFactors_Separateur, Me.mnu_Tools_Configuration})
		Me.mnu_Tools.Name = "mnu_Tools"
		Me.mnu_Tools.Size = New System.Drawing.Size(57, 24)
		Me.mnu_Tools.Text = "&Tools"
		'
		'mnu_Tools_NationalFactors
		'
		Me.mnu_Tools_NationalFactors.Image = CType(resources.GetObject("mnu_Tools_NationalFactors.Image"), System.Drawing.Image)
		Me.mnu_Tools_NationalFactors.Name = "mnu_Tools_NationalFactors"
		Me.mnu_Tools_NationalFactors.Size = New System.Drawing.Size(278, 24)
		Me.mnu_Tools_NationalFactors.Text = "&National partial factors"
		'
		'mnu_Tools_PRSCatalogue
		'
		Me.mnu_Tools_PRSCatalogue.Name = "mnu_Tools_PRSCatalogue"
		Me.mnu_Tools_PRSCatalogue.Size = New System.Drawing.Size(278, 24)
		Me.mnu_Tools_PRSCatalogue.Text = "&PRS catalogue"
		'
		'mnu_Tools_ProtectionMaterials
		'
		Me.mnu_Tools_ProtectionMaterials.Name = "mnu_Tools_ProtectionMaterials"
		Me.mnu_Tools_ProtectionMaterials.Size = New System.Drawing.Size(278, 24)
		Me.mnu_Tools_ProtectionMaterials.Text = "Protection &Materials Database"
		'
		'mnu_Tools_NationalFactors_Separateur
		'
		Me.mnu_Tools_NationalFactors_Separateur.Name = "mnu_Tools_NationalFactors_Separateur"
		Me.mnu_Tools_NationalFactors_Separateur.Size = New System.Drawing.Size(275, 6)
		'
		'mnu_Tools_Configuration
		'
		Me.mnu_Tools_Configuration.Name = "mnu_Tools_Configuration"
		Me.mnu_Tools_Configuration.Size = New System.Drawing.Size(278, 24)
		Me.mnu_Tools_Configuration.Text = "&Configuration"
		'
		'mnu_Help
		'
		Me.mnu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Help_Help, Me.mnu_Help_About})
		Me.mnu_Help.Name = "mnu_Help"
		Me.mnu_Help.Size = New System.Drawing.Size(28, 24)
		Me.mnu_Help.Text = "?"
		'
		'mnu_Help_Help
		'
		Me.mnu_Help_Help.Image = CType(resources.GetObject("mnu_Help_Help.Image"), System.Drawing.Image)
		Me.mnu_Help_Help.Name = "mnu_Help_Help"
		Me.mnu_Help_Help.Size = New System.Drawing.Size(234, 24)
		Me.mnu_Help_Help.Text = "&Help"
		'
		'mnu_Help_About
		'
		Me.mnu_Help_About.Name = "mnu_Help_About"
		Me.mnu_Help_About.Size = New System.Drawing.Size(234, 24)
		Me.mnu_Help_About.Text = "&About Member Module"
		'
		'Split_frmMAIN_h
		'
		Me.Split_frmMAIN_h.BackColor = System.Drawing.SystemColors.Control
		Me.Split_frmMAIN_h.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Split_frmMAIN_h.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.Split_frmMAIN_h.IsSplitterFixed = True
		Me.Split_frmMAIN_h.Location = New System.Drawing.Point(0, 28)
		Me.Split_frmMAIN_h.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Split_frmMAIN_h.Name = "Split_frmMAIN_h"
		Me.Split_frmMAIN_h.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'Split_frmMAIN_h.Panel1
		'
		Me.Split_frmMAIN_h.Panel1.BackColor = System.Drawing.Color.Transparent
		Me.Split_frmMAIN_h.Panel1.ContextMenuStrip = Me.ContextMenu_toolbars
		Me.Split_frmMAIN_h.Panel1.Controls.Add(Me.StandardToolbar)
		Me.Split_frmMAIN_h.Panel1MinSize = 30
		'
		'Split_frmMAIN_h.Panel2
		'
		Me.Split_frmMAIN_h.Panel2.Controls.Add(Me.Split_frmMAIN_h2)
		Me.Split_frmMAIN_h.Size = New System.Drawing.Size(1344, 873)
		Me.Split_frmMAIN_h.SplitterDistance = 30
		Me.Split_frmMAIN_h.SplitterWidth = 1
		Me.Split_frmMAIN_h.TabIndex = 2
		'
		'StandardToolbar
		'
		Me.StandardToolbar.AutoSize = False
		Me.StandardToolbar.BackColor = System.Drawing.SystemColors.Control
		Me.StandardToolbar.ContextMenuStrip = Me.ContextMenu_toolbars
		Me.StandardToolbar.Dock = System.Windows.Forms.DockStyle.Fill
		Me.StandardToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.StandardToolbar.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.StandardToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandardToolbar_Grip, Me.StandardToolbar_btn_New, Me.StandardToolbar_btn_Open, Me.StandardToolbar_btn_Save, Me.StandardToolbar_Save_Separateur, Me.StandardToolbar_btn_References, Me.StandardToolbar_btn_MemberData, Me.StandardToolbar_btn_Section, Me.StandardToolbar_btn_LateralRestraints, Me.StandardToolbar_Restraints_Separateur, Me.StandardToolbar_btn_Loads, Me.StandardToolbar_btn_Fire, Me.StandardToolbar_btn_Coefficients, Me.StandardToolbar_btn_Combinaisons, Me.StandardToolbar_Combinaisons_Separateur, Me.StandardToolbar_btn_Calculation, Me.StandardToolbar_Calculation_Separateur, Me.StandardToolbar_btn_CalculationSheet})
		Me.StandardToolbar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.StandardToolbar.Location = New System.Drawing.Point(0, 0)
		Me.StandardToolbar.Name = "StandardToolbar"
		Me.StandardToolbar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.StandardToolbar.Size = New System.Drawing.Size(1344, 30)
		Me.StandardToolbar.TabIndex = 7
		Me.StandardToolbar.Text = "ToolStrip1"
		'
		'StandardToolbar_Grip
		'
		Me.StandardToolbar_Grip.AutoSize = False
		Me.StandardToolbar_Grip.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_Grip.Image = CType(resources.GetObject("StandardToolbar_Grip.Image"), System.Drawing.Image)
		Me.StandardToolbar_Grip.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StandardToolbar_Grip.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.StandardToolbar_Grip.Name = "StandardToolbar_Grip"
		Me.StandardToolbar_Grip.RightToLeftAutoMirrorImage = True
		Me.StandardToolbar_Grip.Size = New System.Drawing.Size(12, 28)
		Me.StandardToolbar_Grip.Text = "ToolStripLabel1"
		'
		'StandardToolbar_btn_New
		'
		Me.StandardToolbar_btn_New.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_New.Image = CType(resources.GetObject("StandardToolbar_btn_New.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_New.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_New.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_New.Name = "StandardToolbar_btn_New"
		Me.StandardToolbar_btn_New.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_New.Text = "ToolStripButton3"
		Me.StandardToolbar_btn_New.ToolTipText = "New"
		'
		'StandardToolbar_btn_Open
		'
		Me.StandardToolbar_btn_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Open.Image = CType(resources.GetObject("StandardToolbar_btn_Open.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Open.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Open.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Open.Name = "StandardToolbar_btn_Open"
		Me.StandardToolbar_btn_Open.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Open.Text = "ToolStripButton2"
		Me.StandardToolbar_btn_Open.ToolTipText = "Open"
		'
		'StandardToolbar_btn_Save
		'
		Me.StandardToolbar_btn_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Save.Image = CType(resources.GetObject("StandardToolbar_btn_Save.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Save.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Save.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Save.Name = "StandardToolbar_btn_Save"
		Me.StandardToolbar_btn_Save.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Save.Text = "ToolStripButton4"
		Me.StandardToolbar_btn_Save.ToolTipText = "Save"
		'
		'StandardToolbar_Save_Separateur
		'
		Me.StandardToolbar_Save_Separateur.Name = "StandardToolbar_Save_Separateur"
		Me.StandardToolbar_Save_Separateur.Size = New System.Drawing.Size(6, 30)
		'
		'StandardToolbar_btn_References
		'
		Me.StandardToolbar_btn_References.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_References.Image = CType(resources.GetObject("StandardToolbar_btn_References.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_References.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_References.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_References.Name = "StandardToolbar_btn_References"
		Me.StandardToolbar_btn_References.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_References.ToolTipText = "References"
		'
		'StandardToolbar_btn_MemberData
		'
		Me.StandardToolbar_btn_MemberData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_MemberData.Image = CType(resources.GetObject("StandardToolbar_btn_MemberData.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_MemberData.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StandardToolbar_btn_MemberData.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_MemberData.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_MemberData.Name = "StandardToolbar_btn_MemberData"
		Me.StandardToolbar_btn_MemberData.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_MemberData.ToolTipText = "Member data"
		'
		'StandardToolbar_btn_Section
		'
		Me.StandardToolbar_btn_Section.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Section.Image = CType(resources.GetObject("StandardToolbar_btn_Section.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Section.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StandardToolbar_btn_Section.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Section.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Section.Name = "StandardToolbar_btn_Section"
		Me.StandardToolbar_btn_Section.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Section.ToolTipText = "Sections"
		'
		'StandardToolbar_btn_LateralRestraints
		'
		Me.StandardToolbar_btn_LateralRestraints.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_LateralRestraints.Image = CType(resources.GetObject("StandardToolbar_btn_LateralRestraints.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_LateralRestraints.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_LateralRestraints.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_LateralRestraints.Name = "StandardToolbar_btn_LateralRestraints"
		Me.StandardToolbar_btn_LateralRestraints.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_LateralRestraints.Text = "ToolStripButton1"
		Me.StandardToolbar_btn_LateralRestraints.ToolTipText = "Lateral restraints"
		'
		'StandardToolbar_Restraints_Separateur
		'
		Me.StandardToolbar_Restraints_Separateur.Name = "StandardToolbar_Restraints_Separateur"
		Me.StandardToolbar_Restraints_Separateur.Size = New System.Drawing.Size(6, 30)
		'
		'StandardToolbar_btn_Loads
		'
		Me.StandardToolbar_btn_Loads.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Loads.Image = CType(resources.GetObject("StandardToolbar_btn_Loads.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Loads.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StandardToolbar_btn_Loads.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Loads.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Loads.Name = "StandardToolbar_btn_Loads"
		Me.StandardToolbar_btn_Loads.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Loads.Text = "ToolStripButton7"
		Me.StandardToolbar_btn_Loads.ToolTipText = "Loads"
		'
		'StandardToolbar_btn_Fire
		'
		Me.StandardToolbar_btn_Fire.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Fire.Image = CType(resources.GetObject("StandardToolbar_btn_Fire.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Fire.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StandardToolbar_btn_Fire.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Fire.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Fire.Name = "StandardToolbar_btn_Fire"
		Me.StandardToolbar_btn_Fire.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Fire.Text = "ToolStripButton7"
		Me.StandardToolbar_btn_Fire.ToolTipText = "Loads"
		'
		'StandardToolbar_btn_Coefficients
		'
		Me.StandardToolbar_btn_Coefficients.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Coefficients.Image = CType(resources.GetObject("StandardToolbar_btn_Coefficients.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Coefficients.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Coefficients.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Coefficients.Name = "StandardToolbar_btn_Coefficients"
		Me.StandardToolbar_btn_Coefficients.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Coefficients.Text = "ToolStripButton9"
		Me.StandardToolbar_btn_Coefficients.ToolTipText = "Design parameters"
		'
		'StandardToolbar_btn_Combinaisons
		'
		Me.StandardToolbar_btn_Combinaisons.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Combinaisons.Image = CType(resources.GetObject("StandardToolbar_btn_Combinaisons.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Combinaisons.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Combinaisons.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Combinaisons.Name = "StandardToolbar_btn_Combinaisons"
		Me.StandardToolbar_btn_Combinaisons.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Combinaisons.Text = "ToolStripButton8"
		Me.StandardToolbar_btn_Combinaisons.ToolTipText = "Combinations"
		'
		'StandardToolbar_Combinaisons_Separateur
		'
		Me.StandardToolbar_Combinaisons_Separateur.Name = "StandardToolbar_Combinaisons_Separateur"
		Me.StandardToolbar_Combinaisons_Separateur.Size = New System.Drawing.Size(6, 30)
		'
		'StandardToolbar_btn_Calculation
		'
		Me.StandardToolbar_btn_Calculation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_Calculation.Image = CType(resources.GetObject("StandardToolbar_btn_Calculation.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_Calculation.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_Calculation.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_Calculation.Name = "StandardToolbar_btn_Calculation"
		Me.StandardToolbar_btn_Calculation.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_Calculation.Text = "ToolStripButton6"
		Me.StandardToolbar_btn_Calculation.ToolTipText = "Calculation"
		'
		'StandardToolbar_Calculation_Separateur
		'
		Me.StandardToolbar_Calculation_Separateur.Name = "StandardToolbar_Calculation_Separateur"
		Me.StandardToolbar_Calculation_Separateur.Size = New System.Drawing.Size(6, 30)
		'
		'StandardToolbar_btn_CalculationSheet
		'
		Me.StandardToolbar_btn_CalculationSheet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StandardToolbar_btn_CalculationSheet.Image = CType(resources.GetObject("StandardToolbar_btn_CalculationSheet.Image"), System.Drawing.Image)
		Me.StandardToolbar_btn_CalculationSheet.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.StandardToolbar_btn_CalculationSheet.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
		Me.StandardToolbar_btn_CalculationSheet.Name = "StandardToolbar_btn_CalculationSheet"
		Me.StandardToolbar_btn_CalculationSheet.Size = New System.Drawing.Size(28, 27)
		Me.StandardToolbar_btn_CalculationSheet.Text = "ToolStripButton1"
		Me.StandardToolbar_btn_CalculationSheet.ToolTipText = "Calculation sheet"
		'
		'Split_frmMAIN_h2
		'
		Me.Split_frmMAIN_h2.BackColor = System.Drawing.Color.Transparent
		Me.Split_frmMAIN_h2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Split_frmMAIN_h2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
		Me.Split_frmMAIN_h2.IsSplitterFixed = True
		Me.Split_frmMAIN_h2.Location = New System.Drawing.Point(0, 0)
		Me.Split_frmMAIN_h2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Split_frmMAIN_h2.Name = "Split_frmMAIN_h2"
		Me.Split_frmMAIN_h2.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'Split_frmMAIN_h2.Panel1
		'
		Me.Split_frmMAIN_h2.Panel1.BackColor = System.Drawing.SystemColors.Control
		Me.Split_frmMAIN_h2.Panel1.Controls.Add(Me.Split_frmMAIN_h2_h)
		'
		'Split_frmMAIN_h2.Panel2
		'
		Me.Split_frmMAIN_h2.Panel2.Controls.Add(Me.status_Time)
		Me.Split_frmMAIN_h2.Panel2.Controls.Add(Me.StatusBar)
		Me.Split_frmMAIN_h2.Size = New System.Drawing.Size(1344, 842)
		Me.Split_frmMAIN_h2.SplitterDistance = 816
		Me.Split_frmMAIN_h2.SplitterWidth = 1
		Me.Split_frmMAIN_h2.TabIndex = 0
		'
		'Split_frmMAIN_h2_h
		'
		Me.Split_frmMAIN_h2_h.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Split_frmMAIN_h2_h.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
		Me.Split_frmMAIN_h2_h.IsSplitterFixed = True
		Me.Split_frmMAIN_h2_h.Location = New System.Drawing.Point(0, 0)
		Me.Split_frmMAIN_h2_h.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Split_frmMAIN_h2_h.Name = "Split_frmMAIN_h2_h"
		Me.Split_frmMAIN_h2_h.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'Split_frmMAIN_h2_h.Panel1
		'
		Me.Split_frmMAIN_h2_h.Panel1.Controls.Add(Me.TabMember_btn_Close)
		Me.Split_frmMAIN_h2_h.Panel1.Controls.Add(Me.img_MAIN)
		Me.Split_frmMAIN_h2_h.Panel1.Controls.Add(Me.TabPage_Member)
		'
		'Split_frmMAIN_h2_h.Panel2
		'
		Me.Split_frmMAIN_h2_h.Panel2.Controls.Add(Me.cmb_BendingAxis)
		Me.Split_frmMAIN_h2_h.Panel2.Controls.Add(Me.cmb_LoadCases)
		Me.Split_frmMAIN_h2_h.Panel2.Controls.Add(Me.AboveStatusbar)
		Me.Split_frmMAIN_h2_h.Size = New System.Drawing.Size(1344, 816)
		Me.Split_frmMAIN_h2_h.SplitterDistance = 790
		Me.Split_frmMAIN_h2_h.SplitterWidth = 1
		Me.Split_frmMAIN_h2_h.TabIndex = 0
		'
		'TabMember_btn_Close
		'
		Me.TabMember_btn_Close.Dock = System.Windows.Forms.DockStyle.Right
		Me.TabMember_btn_Close.FlatAppearance.BorderColor = System.Drawing.SystemColors.GradientInactiveCaption
		Me.TabMember_btn_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.TabMember_btn_Close.Image = CType(resources.GetObject("TabMember_btn_Close.Image"), System.Drawing.Image)
		Me.TabMember_btn_Close.Location = New System.Drawing.Point(1313, 0)
		Me.TabMember_btn_Close.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TabMember_btn_Close.Name = "TabMember_btn_Close"
		Me.TabMember_btn_Close.Size = New System.Drawing.Size(31, 50)
		Me.TabMember_btn_Close.TabIndex = 16
		Me.TabMember_btn_Close.UseVisualStyleBackColor = True
		'
		'img_MAIN
		'
		Me.img_MAIN.BackColor = System.Drawing.SystemColors.Window
		Me.img_MAIN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.img_MAIN.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.img_MAIN.Location = New System.Drawing.Point(0, 50)
		Me.img_MAIN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.img_MAIN.Name = "img_MAIN"
		Me.img_MAIN.Size = New System.Drawing.Size(1344, 740)
		Me.img_MAIN.TabIndex = 15
		Me.img_MAIN.TabStop = False
		'
		'TabPage_Member
		'
		Me.TabPage_Member.ContextMenuStrip = Me.cmnu_TabMembers
		Me.TabPage_Member.Controls.Add(Me.TabPage1)
		Me.TabPage_Member.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TabPage_Member.Location = New System.Drawing.Point(1, 2)
		Me.TabPage_Member.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TabPage_Member.Name = "TabPage_Member"
		Me.TabPage_Member.SelectedIndex = 0
		Me.TabPage_Member.Size = New System.Drawing.Size(1304, 27)
		Me.TabPage_Member.TabIndex = 14
		'
		'cmnu_TabMembers
		'
		Me.cmnu_TabMembers.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnu_TabMembers_Duplicate, Me.cmnu_TabMembers_Duplicate_Separateur, Me.cmnu_TabMembers_Close, Me.cmnu_TabMembers_CloseAll})
		Me.cmnu_TabMembers.Name = "cmnu_TabMembers"
		Me.cmnu_TabMembers.Size = New System.Drawing.Size(143, 82)
		'
		'cmnu_TabMembers_Duplicate
		'
		Me.cmnu_TabMembers_Duplicate.Name = "cmnu_TabMembers_Duplicate"
		Me.cmnu_TabMembers_Duplicate.Size = New System.Drawing.Size(142, 24)
		Me.cmnu_TabMembers_Duplicate.Text = "&Duplicate"
		'
		'cmnu_TabMembers_Duplicate_Separateur
		'
		Me.cmnu_TabMembers_Duplicate_Separateur.Name = "cmnu_TabMembers_Duplicate_Separateur"
		Me.cmnu_TabMembers_Duplicate_Separateur.Size = New System.Drawing.Size(139, 6)
		'
		'cmnu_TabMembers_Close
		'
		Me.cmnu_TabMembers_Close.Name = "cmnu_TabMembers_Close"
		Me.cmnu_TabMembers_Close.Size = New System.Drawing.Size(142, 24)
		Me.cmnu_TabMembers_Close.Text = "&Close"
		'
		'cmnu_TabMembers_CloseAll
		'
		Me.cmnu_TabMembers_CloseAll.Name = "cmnu_TabMembers_CloseAll"
		Me.cmnu_TabMembers_CloseAll.Size = New System.Drawing.Size(142, 24)
		Me.cmnu_TabMembers_CloseAll.Text = "Close &All"
		'
		'TabPage1
		'
		Me.TabPage1.Location = New System.Drawing.Point(4, 25)
		Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TabPage1.Size = New System.Drawing.Size(1296, 0)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "TabPage1"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'cmb_BendingAxis
		'
		Me.cmb_BendingAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_BendingAxis.FormattingEnabled = True
		Me.cmb_BendingAxis.IntegralHeight = False
		Me.cmb_BendingAxis.ItemHeight = 16
		Me.cmb_BendingAxis.Items.AddRange(New Object() {"y-y", "z-z"})
		Me.cmb_BendingAxis.Location = New System.Drawing.Point(405, 1)
		Me.cmb_BendingAxis.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmb_BendingAxis.Name = "cmb_BendingAxis"
		Me.cmb_BendingAxis.Size = New System.Drawing.Size(83, 24)
		Me.cmb_BendingAxis.TabIndex = 15
		'
		'cmb_LoadCases
		'
		Me.cmb_LoadCases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_LoadCases.FormattingEnabled = True
		Me.cmb_LoadCases.IntegralHeight = False
		Me.cmb_LoadCases.ItemHeight = 16
		Me.cmb_LoadCases.Location = New System.Drawing.Point(239, 1)
		Me.cmb_LoadCases.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmb_LoadCases.Name = "cmb_LoadCases"
		Me.cmb_LoadCases.Size = New System.Drawing.Size(157, 24)
		Me.cmb_LoadCases.TabIndex = 14
		'
		'AboveStatusbar
		'
		Me.AboveStatusbar.AutoSize = False
		Me.AboveStatusbar.ContextMenuStrip = Me.ContextMenu_toolbars
		Me.AboveStatusbar.Dock = System.Windows.Forms.DockStyle.Fill
		Me.AboveStatusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboveStatusbas_Grip, Me.AboveStatusbar_Reference, Me.AboveStatusbar_Dimension, Me.AboveStatusbar_Supports, Me.AboveStatusbar_Restraints, Me.AboveStatusbar_Loads, Me.AboveStatusbar_Diagram})
		Me.AboveStatusbar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.AboveStatusbar.Location = New System.Drawing.Point(0, 0)
		Me.AboveStatusbar.Name = "AboveStatusbar"
		Me.AboveStatusbar.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
		Me.AboveStatusbar.ShowItemToolTips = True
		Me.AboveStatusbar.Size = New System.Drawing.Size(1344, 25)
		Me.AboveStatusbar.SizingGrip = False
		Me.AboveStatusbar.TabIndex = 13
		'
		'AboveStatusbas_Grip
		'
		Me.AboveStatusbas_Grip.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
		Me.AboveStatusbas_Grip.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbas_Grip.Image = CType(resources.GetObject("AboveStatusbas_Grip.Image"), System.Drawing.Image)
		Me.AboveStatusbas_Grip.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.AboveStatusbas_Grip.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.AboveStatusbas_Grip.Name = "AboveStatusbas_Grip"
		Me.AboveStatusbas_Grip.Size = New System.Drawing.Size(8, 25)
		Me.AboveStatusbas_Grip.Text = "                      "
		'
		'AboveStatusbar_Reference
		'
		Me.AboveStatusbar_Reference.AutoSize = False
		Me.AboveStatusbar_Reference.BackColor = System.Drawing.SystemColors.Control
		Me.AboveStatusbar_Reference.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.AboveStatusbar_Reference.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.AboveStatusbar_Reference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbar_Reference.DoubleClickEnabled = True
		Me.AboveStatusbar_Reference.Image = CType(resources.GetObject("AboveStatusbar_Reference.Image"), System.Drawing.Image)
		Me.AboveStatusbar_Reference.Margin = New System.Windows.Forms.Padding(1, 3, 1, 2)
		Me.AboveStatusbar_Reference.Name = "AboveStatusbar_Reference"
		Me.AboveStatusbar_Reference.Size = New System.Drawing.Size(25, 20)
		Me.AboveStatusbar_Reference.ToolTipText = "Show/Hide References"
		'
		'AboveStatusbar_Dimension
		'
		Me.AboveStatusbar_Dimension.AutoSize = False
		Me.AboveStatusbar_Dimension.BackColor = System.Drawing.SystemColors.Control
		Me.AboveStatusbar_Dimension.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.AboveStatusbar_Dimension.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.AboveStatusbar_Dimension.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbar_Dimension.DoubleClickEnabled = True
		Me.AboveStatusbar_Dimension.Image = CType(resources.GetObject("AboveStatusbar_Dimension.Image"), System.Drawing.Image)
		Me.AboveStatusbar_Dimension.Margin = New System.Windows.Forms.Padding(1, 3, 1, 2)
		Me.AboveStatusbar_Dimension.Name = "AboveStatusbar_Dimension"
		Me.AboveStatusbar_Dimension.Size = New System.Drawing.Size(25, 20)
		Me.AboveStatusbar_Dimension.ToolTipText = "Show/Hide Dimensions"
		'
		'AboveStatusbar_Supports
		'
		Me.AboveStatusbar_Supports.AutoSize = False
		Me.AboveStatusbar_Supports.BackColor = System.Drawing.SystemColors.Control
		Me.AboveStatusbar_Supports.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.AboveStatusbar_Supports.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.AboveStatusbar_Supports.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbar_Supports.DoubleClickEnabled = True
		Me.AboveStatusbar_Supports.Image = CType(resources.GetObject("AboveStatusbar_Supports.Image"), System.Drawing.Image)
		Me.AboveStatusbar_Supports.Margin = New System.Windows.Forms.Padding(1, 3, 1, 2)
		Me.AboveStatusbar_Supports.Name = "AboveStatusbar_Supports"
		Me.AboveStatusbar_Supports.Size = New System.Drawing.Size(25, 20)
		Me.AboveStatusbar_Supports.ToolTipText = "Show/Hide Supports"
		'
		'AboveStatusbar_Restraints
		'
		Me.AboveStatusbar_Restraints.AutoSize = False
		Me.AboveStatusbar_Restraints.BackColor = System.Drawing.SystemColors.Control
		Me.AboveStatusbar_Restraints.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.AboveStatusbar_Restraints.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.AboveStatusbar_Restraints.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbar_Restraints.DoubleClickEnabled = True
		Me.AboveStatusbar_Restraints.Image = CType(resources.GetObject("AboveStatusbar_Restraints.Image"), System.Drawing.Image)
		Me.AboveStatusbar_Restraints.Margin = New System.Windows.Forms.Padding(1, 3, 1, 2)
		Me.AboveStatusbar_Restraints.Name = "AboveStatusbar_Restraints"
		Me.AboveStatusbar_Restraints.Size = New System.Drawing.Size(25, 20)
		Me.AboveStatusbar_Restraints.ToolTipText = "Show/Hide Lateral restraints"
		'
		'AboveStatusbar_Loads
		'
		Me.AboveStatusbar_Loads.AutoSize = False
		Me.AboveStatusbar_Loads.BackColor = System.Drawing.SystemColors.Control
		Me.AboveStatusbar_Loads.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.AboveStatusbar_Loads.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.AboveStatusbar_Loads.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbar_Loads.DoubleClickEnabled = True
		Me.AboveStatusbar_Loads.Image = CType(resources.GetObject("AboveStatusbar_Loads.Image"), System.Drawing.Image)
		Me.AboveStatusbar_Loads.Margin = New System.Windows.Forms.Padding(1, 3, 1, 2)
		Me.AboveStatusbar_Loads.Name = "AboveStatusbar_Loads"
		Me.AboveStatusbar_Loads.Size = New System.Drawing.Size(25, 20)
		Me.AboveStatusbar_Loads.ToolTipText = "Show/Hide Loads"
		'
		'AboveStatusbar_Diagram
		'
		Me.AboveStatusbar_Diagram.AutoSize = False
		Me.AboveStatusbar_Diagram.BackColor = System.Drawing.SystemColors.Control
		Me.AboveStatusbar_Diagram.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.AboveStatusbar_Diagram.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.AboveStatusbar_Diagram.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboveStatusbar_Diagram.DoubleClickEnabled = True
		Me.AboveStatusbar_Diagram.Image = CType(resources.GetObject("AboveStatusbar_Diagram.Image"), System.Drawing.Image)
		Me.AboveStatusbar_Diagram.Margin = New System.Windows.Forms.Padding(1, 3, 1, 2)
		Me.AboveStatusbar_Diagram.Name = "AboveStatusbar_Diagram"
		Me.AboveStatusbar_Diagram.Size = New System.Drawing.Size(25, 20)
		Me.AboveStatusbar_Diagram.ToolTipText = "Show/Hide Loads"
		'
		'status_Time
		'
		Me.status_Time.AutoSize = False
		Me.status_Time.BackColor = System.Drawing.SystemColors.Control
		Me.status_Time.Dock = System.Windows.Forms.DockStyle.None
		Me.status_Time.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
		Me.status_Time.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status_lbl_Time})
		Me.status_Time.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.status_Time.Location = New System.Drawing.Point(1181, 4)
		Me.status_Time.Name = "status_Time"
		Me.status_Time.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
		Me.status_Time.ShowItemToolTips = True
		Me.status_Time.Size = New System.Drawing.Size(81, 22)
		Me.status_Time.SizingGrip = False
		Me.status_Time.TabIndex = 16
		Me.status_Time.Text = "StatusStrip1"
		'
		'status_lbl_Time
		'
		Me.status_lbl_Time.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.status_lbl_Time.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.status_lbl_Time.Margin = New System.Windows.Forms.Padding(2, 2, 0, 2)
		Me.status_lbl_Time.Name = "status_lbl_Time"
		Me.status_lbl_Time.Size = New System.Drawing.Size(44, 18)
		Me.status_lbl_Time.Text = "00:00"
		'
		'StatusBar
		'
		Me.StatusBar.ContextMenuStrip = Me.ContextMenu_toolbars
		Me.StatusBar.Dock = System.Windows.Forms.DockStyle.Fill
		Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar_lbl_LogoPriroNor, Me.StatusBar_lbl_LogoELNEVIK, Me.StatusBar_lbl_Langue, Me.StatusBar_lbl_LengthsUnit, Me.StatusBar_lbl_DimensionsUnit, Me.StatusBar_lbl_ForcesUnit})
		Me.StatusBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.StatusBar.Location = New System.Drawing.Point(0, 0)
		Me.StatusBar.Name = "StatusBar"
		Me.StatusBar.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
		Me.StatusBar.ShowItemToolTips = True
		Me.StatusBar.Size = New System.Drawing.Size(1344, 25)
		Me.StatusBar.SizingGrip = False
		Me.StatusBar.TabIndex = 15
		'
		'StatusBar_lbl_LogoPriroNor
		'
		Me.StatusBar_lbl_LogoPriroNor.AutoSize = False
		Me.StatusBar_lbl_LogoPriroNor.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.StatusBar_lbl_LogoPriroNor.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.StatusBar_lbl_LogoPriroNor.DoubleClickEnabled = True
		Me.StatusBar_lbl_LogoPriroNor.Image = CType(resources.GetObject("StatusBar_lbl_LogoPriroNor.Image"), System.Drawing.Image)
		Me.StatusBar_lbl_LogoPriroNor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StatusBar_lbl_LogoPriroNor.Name = "StatusBar_lbl_LogoPriroNor"
		Me.StatusBar_lbl_LogoPriroNor.Size = New System.Drawing.Size(160, 20)
		Me.StatusBar_lbl_LogoPriroNor.Text = "PriroNor"
		Me.StatusBar_lbl_LogoPriroNor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'StatusBar_lbl_LogoELNEVIK
		'
		Me.StatusBar_lbl_LogoELNEVIK.AutoSize = False
		Me.StatusBar_lbl_LogoELNEVIK.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.StatusBar_lbl_LogoELNEVIK.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.StatusBar_lbl_LogoELNEVIK.DoubleClickEnabled = True
		Me.StatusBar_lbl_LogoELNEVIK.Image = CType(resources.GetObject("StatusBar_lbl_LogoELNEVIK.Image"), System.Drawing.Image)
		Me.StatusBar_lbl_LogoELNEVIK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.StatusBar_lbl_LogoELNEVIK.ImageTransparentColor = System.Drawing.Color.White
		Me.StatusBar_lbl_LogoELNEVIK.Margin = New System.Windows.Forms.Padding(0)
		Me.StatusBar_lbl_LogoELNEVIK.Name = "StatusBar_lbl_LogoELNEVIK"
		Me.StatusBar_lbl_LogoELNEVIK.Size = New System.Drawing.Size(100, 20)
		Me.StatusBar_lbl_LogoELNEVIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'StatusBar_lbl_Langue
		'
		Me.StatusBar_lbl_Langue.AutoSize = False
		Me.StatusBar_lbl_Langue.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.StatusBar_lbl_Langue.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.StatusBar_lbl_Langue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.StatusBar_lbl_Langue.DoubleClickEnabled = True
		Me.StatusBar_lbl_Langue.Image = CType(resources.GetObject("StatusBar_lbl_Langue.Image"), System.Drawing.Image)
		Me.StatusBar_lbl_Langue.Name = "StatusBar_lbl_Langue"
		Me.StatusBar_lbl_Langue.Size = New System.Drawing.Size(48, 20)
		Me.StatusBar_lbl_Langue.Text = "EN"
		'
		'StatusBar_lbl_LengthsUnit
		'
		Me.StatusBar_lbl_LengthsUnit.AutoSize = False
		Me.StatusBar_lbl_LengthsUnit.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.StatusBar_lbl_LengthsUnit.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.StatusBar_lbl_LengthsUnit.DoubleClickEnabled = True
		Me.StatusBar_lbl_LengthsUnit.Name = "StatusBar_lbl_LengthsUnit"
		Me.StatusBar_lbl_LengthsUnit.Size = New System.Drawing.Size(180, 20)
		Me.StatusBar_lbl_LengthsUnit.Text = "Length Unit : [m]"
		'
		'StatusBar_lbl_DimensionsUnit
		'
		Me.StatusBar_lbl_DimensionsUnit.AutoSize = False
		Me.StatusBar_lbl_DimensionsUnit.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.StatusBar_lbl_DimensionsUnit.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.StatusBar_lbl_DimensionsUnit.DoubleClickEnabled = True
		Me.StatusBar_lbl_DimensionsUnit.Name = "StatusBar_lbl_DimensionsUnit"
		Me.StatusBar_lbl_DimensionsUnit.Size = New System.Drawing.Size(180, 20)
		Me.StatusBar_lbl_DimensionsUnit.Text = "Dimension Unit : [mm]"
		'
		'StatusBar_lbl_ForcesUnit
		'
		Me.StatusBar_lbl_ForcesUnit.AutoSize = False
		Me.StatusBar_lbl_ForcesUnit.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me.StatusBar_lbl_ForcesUnit.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.StatusBar_lbl_ForcesUnit.DoubleClickEnabled = True
		Me.StatusBar_lbl_ForcesUnit.Name = "StatusBar_lbl_ForcesUnit"
		Me.StatusBar_lbl_ForcesUnit.Size = New System.Drawing.Size(150, 20)
		Me.StatusBar_lbl_ForcesUnit.Text = "Force Unit : [kN]"
		'
		'Time
		'
		Me.Time.Enabled = True
		Me.Time.Interval = 1
		'
		'ImgList_Drapeaux_Langue
		'
		Me.ImgList_Drapeaux_Langue.ImageStream = CType(resources.GetObject("ImgList_Drapeaux_Langue.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImgList_Drapeaux_Langue.TransparentColor = System.Drawing.Color.Transparent
		Me.ImgList_Drapeaux_Langue.Images.SetKeyName(0, "English")
		Me.ImgList_Drapeaux_Langue.Images.SetKeyName(1, "France")
		'
		'ImgList_Drapeaux_LangueNDC
		'
		Me.ImgList_Drapeaux_LangueNDC.ImageStream = CType(resources.GetObject("ImgList_Drapeaux_LangueNDC.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImgList_Drapeaux_LangueNDC.TransparentColor = System.Drawing.Color.Transparent
		Me.ImgList_Drapeaux_LangueNDC.Images.SetKeyName(0, "English")
		Me.ImgList_Drapeaux_LangueNDC.Images.SetKeyName(1, "France")
		'
		'frm_MAIN
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(1344, 901)
		Me.Controls.Add(Me.Split_frmMAIN_h)
		Me.Controls.Add(Me.mnu_frmMAIN)
		Me.HelpButton = True
		Me.hlp_Main.SetHelpKeyword(Me, "0002")
		Me.hlp_Main.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MainMenuStrip = Me.mnu_frmMAIN
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MinimumSize = New System.Drawing.Size(1194, 605)
		Me.Name = "frm_MAIN"
		Me.hlp_Main.SetShowHelp(Me, True)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "+"
		Me.mnu_frmMAIN.ResumeLayout(False)
		Me.mnu_frmMAIN.PerformLayout()
		Me.ContextMenu_toolbars.ResumeLayout(False)
		Me.Split_frmMAIN_h.Panel1.ResumeLayout(False)
		Me.Split_frmMAIN_h.Panel2.ResumeLayout(False)
		Me.Split_frmMAIN_h.ResumeLayout(False)
		Me.StandardToolbar.ResumeLayout(False)
		Me.StandardToolbar.PerformLayout()
		Me.Split_frmMAIN_h2.Panel1.ResumeLayout(False)
		Me.Split_frmMAIN_h2.Panel2.ResumeLayout(False)
		Me.Split_frmMAIN_h2.Panel2.PerformLayout()
		Me.Split_frmMAIN_h2.ResumeLayout(False)
		Me.Split_frmMAIN_h2_h.Panel1.ResumeLayout(False)
		Me.Split_frmMAIN_h2_h.Panel2.ResumeLayout(False)
		Me.Split_frmMAIN_h2_h.ResumeLayout(False)
		CType(Me.img_MAIN, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPage_Member.ResumeLayout(False)
		Me.cmnu_TabMembers.ResumeLayout(False)
		Me.AboveStatusbar.ResumeLayout(False)
		Me.AboveStatusbar.PerformLayout()
		Me.status_Time.ResumeLayout(False)
		Me.status_Time.PerformLayout()
		Me.StatusBar.ResumeLayout(False)
		Me.StatusBar.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
