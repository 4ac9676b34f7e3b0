<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Configuration
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Configuration))
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.etq_UnitPoisson = New System.Windows.Forms.Label()
        Me.txt_Poisson = New System.Windows.Forms.TextBox()
        Me.etq_Poisson = New System.Windows.Forms.Label()
        Me.etq_UnitShear = New System.Windows.Forms.Label()
        Me.txt_ShearM = New System.Windows.Forms.TextBox()
        Me.etq_ShearM = New System.Windows.Forms.Label()
        Me.etq_UnitYoung = New System.Windows.Forms.Label()
        Me.txt_Young = New System.Windows.Forms.TextBox()
        Me.etq_RhoAcier = New System.Windows.Forms.Label()
        Me.etq_Young = New System.Windows.Forms.Label()
        Me.txt_RhoAcier = New System.Windows.Forms.TextBox()
        Me.etq_UnitRhoAcier = New System.Windows.Forms.Label()
        Me.etq_UnitPesanteur = New System.Windows.Forms.Label()
        Me.txt_Pesanteur = New System.Windows.Forms.TextBox()
        Me.etq_Pesanteur = New System.Windows.Forms.Label()
        Me.etq_Forces = New System.Windows.Forms.Label()
        Me.cmb_Forces = New System.Windows.Forms.ComboBox()
        Me.etq_Dimension = New System.Windows.Forms.Label()
        Me.cmb_Dimensions = New System.Windows.Forms.ComboBox()
        Me.etq_Longueur = New System.Windows.Forms.Label()
        Me.cmb_Longueur = New System.Windows.Forms.ComboBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.tip_frmConfiguration = New System.Windows.Forms.ToolTip(Me.components)
        Me.SelectFolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenSectionsFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.btn_Apply = New System.Windows.Forms.Button()
        Me.tab_Consts = New System.Windows.Forms.TabPage()
        Me.grp_SteelConsts = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_SteelPoisson = New System.Windows.Forms.Label()
        Me.lbl_SteelRho = New System.Windows.Forms.Label()
        Me.txt_SteelRho = New System.Windows.Forms.TextBox()
        Me.lbl_SteelYoung = New System.Windows.Forms.Label()
        Me.txt_SteelYoung = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_SteelShear = New System.Windows.Forms.Label()
        Me.txt_SteelShear = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_SteelPoisson = New System.Windows.Forms.TextBox()
        Me.rtxt_SteelRhoUnit = New System.Windows.Forms.RichTextBox()
        Me.grp_GeneralConsts = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Gravity = New System.Windows.Forms.Label()
        Me.txt_Gravity = New System.Windows.Forms.TextBox()
        Me.rtxt_GravityUnit = New System.Windows.Forms.RichTextBox()
        Me.tab_Environment = New System.Windows.Forms.TabPage()
        Me.grp_Directories = New System.Windows.Forms.GroupBox()
        Me.txt_SectionsDir = New System.Windows.Forms.TextBox()
        Me.txt_WorkingDir = New System.Windows.Forms.TextBox()
        Me.txt_ConfigDir = New System.Windows.Forms.TextBox()
        Me.txt_InstallDir = New System.Windows.Forms.TextBox()
        Me.lbl_SectionsDir = New System.Windows.Forms.Label()
        Me.lbl_InstallDir = New System.Windows.Forms.Label()
        Me.lbl_WorkingDir = New System.Windows.Forms.Label()
        Me.lbl_ConfigDir = New System.Windows.Forms.Label()
        Me.tab_General = New System.Windows.Forms.TabPage()
        Me.grp_InternetUpdate = New System.Windows.Forms.GroupBox()
        Me.btn_UpdateControl = New System.Windows.Forms.Button()
        Me.chk_VersionControl = New System.Windows.Forms.CheckBox()
        Me.chk_SectionsControl = New System.Windows.Forms.CheckBox()
        Me.grp_NiveauNDC = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmb_NiveauNDC = New System.Windows.Forms.ComboBox()
        Me.lbl_NiveauNDC = New System.Windows.Forms.Label()
        Me.grp_Units = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmb_UnitsForce = New System.Windows.Forms.ComboBox()
        Me.cmb_UnitsDimension = New System.Windows.Forms.ComboBox()
        Me.lbl_Forces = New System.Windows.Forms.Label()
        Me.lbl_Dimensions = New System.Windows.Forms.Label()
        Me.cmb_UnitsLength = New System.Windows.Forms.ComboBox()
        Me.lbl_Lengths = New System.Windows.Forms.Label()
        Me.grp_Language = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_LanguageHelp = New System.Windows.Forms.Label()
        Me.cmb_LanguageNDC = New System.Windows.Forms.ComboBox()
        Me.lbl_Language_NDC = New System.Windows.Forms.Label()
        Me.lbl_Language_Interface = New System.Windows.Forms.Label()
        Me.cmb_LanguageInterface = New System.Windows.Forms.ComboBox()
        Me.cmb_LanguageHelp = New System.Windows.Forms.ComboBox()
        Me.tab_frmConfiguration = New System.Windows.Forms.TabControl()
        Me.hlp_Configuration = New System.Windows.Forms.HelpProvider()
        Me.tab_Consts.SuspendLayout()
        Me.grp_SteelConsts.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.grp_GeneralConsts.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tab_Environment.SuspendLayout()
        Me.grp_Directories.SuspendLayout()
        Me.tab_General.SuspendLayout()
        Me.grp_InternetUpdate.SuspendLayout()
        Me.grp_NiveauNDC.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.grp_Units.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grp_Language.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tab_frmConfiguration.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(362, 428)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 24)
        Me.btn_Cancel.TabIndex = 54
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.Location = New System.Drawing.Point(186, 428)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 24)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'etq_UnitPoisson
        '
        Me.etq_UnitPoisson.Location = New System.Drawing.Point(278, 100)
        Me.etq_UnitPoisson.Name = "etq_UnitPoisson"
        Me.etq_UnitPoisson.Size = New System.Drawing.Size(44, 19)
        Me.etq_UnitPoisson.TabIndex = 14
        Me.etq_UnitPoisson.Text = "Label1"
        Me.etq_UnitPoisson.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Poisson
        '
        Me.txt_Poisson.Location = New System.Drawing.Point(210, 100)
        Me.txt_Poisson.Name = "txt_Poisson"
        Me.txt_Poisson.Size = New System.Drawing.Size(62, 20)
        Me.txt_Poisson.TabIndex = 13
        '
        'etq_Poisson
        '
        Me.etq_Poisson.Location = New System.Drawing.Point(6, 100)
        Me.etq_Poisson.Name = "etq_Poisson"
        Me.etq_Poisson.Size = New System.Drawing.Size(198, 19)
        Me.etq_Poisson.TabIndex = 12
        Me.etq_Poisson.Text = "etq_Poisson"
        Me.etq_Poisson.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_UnitShear
        '
        Me.etq_UnitShear.Location = New System.Drawing.Point(278, 74)
        Me.etq_UnitShear.Name = "etq_UnitShear"
        Me.etq_UnitShear.Size = New System.Drawing.Size(44, 19)
        Me.etq_UnitShear.TabIndex = 11
        Me.etq_UnitShear.Text = "Label1"
        Me.etq_UnitShear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_ShearM
        '
        Me.txt_ShearM.Location = New System.Drawing.Point(210, 74)
        Me.txt_ShearM.Name = "txt_ShearM"
        Me.txt_ShearM.Size = New System.Drawing.Size(62, 20)
        Me.txt_ShearM.TabIndex = 10
        '
        'etq_ShearM
        '
        Me.etq_ShearM.Location = New System.Drawing.Point(6, 74)
        Me.etq_ShearM.Name = "etq_ShearM"
        Me.etq_ShearM.Size = New System.Drawing.Size(198, 19)
        Me.etq_ShearM.TabIndex = 9
        Me.etq_ShearM.Text = "etq_ShearM"
        Me.etq_ShearM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_UnitYoung
        '
        Me.etq_UnitYoung.Location = New System.Drawing.Point(278, 48)
        Me.etq_UnitYoung.Name = "etq_UnitYoung"
        Me.etq_UnitYoung.Size = New System.Drawing.Size(44, 19)
        Me.etq_UnitYoung.TabIndex = 8
        Me.etq_UnitYoung.Text = "Label1"
        Me.etq_UnitYoung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Young
        '
        Me.txt_Young.Location = New System.Drawing.Point(210, 48)
        Me.txt_Young.Name = "txt_Young"
        Me.txt_Young.Size = New System.Drawing.Size(62, 20)
        Me.txt_Young.TabIndex = 7
        '
        'etq_RhoAcier
        '
        Me.etq_RhoAcier.Location = New System.Drawing.Point(6, 22)
        Me.etq_RhoAcier.Name = "etq_RhoAcier"
        Me.etq_RhoAcier.Size = New System.Drawing.Size(198, 19)
        Me.etq_RhoAcier.TabIndex = 3
        Me.etq_RhoAcier.Text = "etq_RhoAcier"
        Me.etq_RhoAcier.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_Young
        '
        Me.etq_Young.Location = New System.Drawing.Point(6, 48)
        Me.etq_Young.Name = "etq_Young"
        Me.etq_Young.Size = New System.Drawing.Size(198, 19)
        Me.etq_Young.TabIndex = 6
        Me.etq_Young.Text = "etq_Young"
        Me.etq_Young.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_RhoAcier
        '
        Me.txt_RhoAcier.Location = New System.Drawing.Point(210, 22)
        Me.txt_RhoAcier.Name = "txt_RhoAcier"
        Me.txt_RhoAcier.Size = New System.Drawing.Size(62, 20)
        Me.txt_RhoAcier.TabIndex = 4
        '
        'etq_UnitRhoAcier
        '
        Me.etq_UnitRhoAcier.Location = New System.Drawing.Point(278, 22)
        Me.etq_UnitRhoAcier.Name = "etq_UnitRhoAcier"
        Me.etq_UnitRhoAcier.Size = New System.Drawing.Size(44, 19)
        Me.etq_UnitRhoAcier.TabIndex = 5
        Me.etq_UnitRhoAcier.Text = "Label1"
        Me.etq_UnitRhoAcier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'etq_UnitPesanteur
        '
        Me.etq_UnitPesanteur.Location = New System.Drawing.Point(278, 23)
        Me.etq_UnitPesanteur.Name = "etq_UnitPesanteur"
        Me.etq_UnitPesanteur.Size = New System.Drawing.Size(44, 19)
        Me.etq_UnitPesanteur.TabIndex = 2
        Me.etq_UnitPesanteur.Text = "Label1"
        Me.etq_UnitPesanteur.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Pesanteur
        '
        Me.txt_Pesanteur.Location = New System.Drawing.Point(210, 23)
        Me.txt_Pesanteur.Name = "txt_Pesanteur"
        Me.txt_Pesanteur.Size = New System.Drawing.Size(62, 20)
        Me.txt_Pesanteur.TabIndex = 1
        '
        'etq_Pesanteur
        '
        Me.etq_Pesanteur.Location = New System.Drawing.Point(6, 23)
        Me.etq_Pesanteur.Name = "etq_Pesanteur"
        Me.etq_Pesanteur.Size = New System.Drawing.Size(198, 19)
        Me.etq_Pesanteur.TabIndex = 0
        Me.etq_Pesanteur.Text = "etq_Pesanteur"
        Me.etq_Pesanteur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_Forces
        '
        Me.etq_Forces.Location = New System.Drawing.Point(12, 76)
        Me.etq_Forces.Name = "etq_Forces"
        Me.etq_Forces.Size = New System.Drawing.Size(94, 18)
        Me.etq_Forces.TabIndex = 6
        Me.etq_Forces.Text = "etq_Forces"
        Me.etq_Forces.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Forces
        '
        Me.cmb_Forces.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forces.FormattingEnabled = True
        Me.cmb_Forces.Location = New System.Drawing.Point(112, 73)
        Me.cmb_Forces.Name = "cmb_Forces"
        Me.cmb_Forces.Size = New System.Drawing.Size(57, 21)
        Me.cmb_Forces.TabIndex = 5
        '
        'etq_Dimension
        '
        Me.etq_Dimension.Location = New System.Drawing.Point(12, 49)
        Me.etq_Dimension.Name = "etq_Dimension"
        Me.etq_Dimension.Size = New System.Drawing.Size(94, 18)
        Me.etq_Dimension.TabIndex = 4
        Me.etq_Dimension.Text = "etq_Dimension"
        Me.etq_Dimension.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Dimensions
        '
        Me.cmb_Dimensions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dimensions.FormattingEnabled = True
        Me.cmb_Dimensions.Location = New System.Drawing.Point(112, 46)
        Me.cmb_Dimensions.Name = "cmb_Dimensions"
        Me.cmb_Dimensions.Size = New System.Drawing.Size(57, 21)
        Me.cmb_Dimensions.TabIndex = 3
        '
        'etq_Longueur
        '
        Me.etq_Longueur.Location = New System.Drawing.Point(12, 22)
        Me.etq_Longueur.Name = "etq_Longueur"
        Me.etq_Longueur.Size = New System.Drawing.Size(94, 18)
        Me.etq_Longueur.TabIndex = 2
        Me.etq_Longueur.Text = "etq_Longueur"
        Me.etq_Longueur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Longueur
        '
        Me.cmb_Longueur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Longueur.FormattingEnabled = True
        Me.cmb_Longueur.Location = New System.Drawing.Point(112, 19)
        Me.cmb_Longueur.Name = "cmb_Longueur"
        Me.cmb_Longueur.Size = New System.Drawing.Size(57, 21)
        Me.cmb_Longueur.TabIndex = 1
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(60, 157)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(78, 17)
        Me.ListBox1.TabIndex = 0
        '
        'OpenSectionsFileDialog
        '
        Me.OpenSectionsFileDialog.FileName = "OpenFileDialog1"
        '
        'btn_Apply
        '
        Me.btn_Apply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Apply.Location = New System.Drawing.Point(274, 428)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(82, 24)
        Me.btn_Apply.TabIndex = 53
        Me.btn_Apply.Text = "&Apply"
        Me.btn_Apply.UseVisualStyleBackColor = True
        '
        'tab_Consts
        '
        Me.tab_Consts.BackColor = System.Drawing.Color.Transparent
        Me.tab_Consts.Controls.Add(Me.grp_SteelConsts)
        Me.tab_Consts.Controls.Add(Me.grp_GeneralConsts)
        Me.tab_Consts.Location = New System.Drawing.Point(4, 22)
        Me.tab_Consts.Name = "tab_Consts"
        Me.tab_Consts.Size = New System.Drawing.Size(426, 384)
        Me.tab_Consts.TabIndex = 4
        Me.tab_Consts.Text = "Constants"
        Me.tab_Consts.UseVisualStyleBackColor = True
        '
        'grp_SteelConsts
        '
        Me.grp_SteelConsts.Controls.Add(Me.TableLayoutPanel4)
        Me.grp_SteelConsts.Location = New System.Drawing.Point(18, 90)
        Me.grp_SteelConsts.Name = "grp_SteelConsts"
        Me.grp_SteelConsts.Size = New System.Drawing.Size(392, 157)
        Me.grp_SteelConsts.TabIndex = 40
        Me.grp_SteelConsts.TabStop = False
        Me.grp_SteelConsts.Text = "Steel constants"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.92473!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.43011!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.37634!))
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelPoisson, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelRho, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelRho, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelYoung, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelYoung, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelShear, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelShear, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelPoisson, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.rtxt_SteelRhoUnit, 2, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(6, 24)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 4
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(372, 114)
        Me.TableLayoutPanel4.TabIndex = 41
        '
        'lbl_SteelPoisson
        '
        Me.lbl_SteelPoisson.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_SteelPoisson.AutoSize = True
        Me.lbl_SteelPoisson.Location = New System.Drawing.Point(105, 92)
        Me.lbl_SteelPoisson.Name = "lbl_SteelPoisson"
        Me.lbl_SteelPoisson.Size = New System.Drawing.Size(74, 13)
        Me.lbl_SteelPoisson.TabIndex = 51
        Me.lbl_SteelPoisson.Text = "Poisson factor"
        '
        'lbl_SteelRho
        '
        Me.lbl_SteelRho.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_SteelRho.AutoSize = True
        Me.lbl_SteelRho.Location = New System.Drawing.Point(137, 7)
        Me.lbl_SteelRho.Name = "lbl_SteelRho"
        Me.lbl_SteelRho.Size = New System.Drawing.Size(42, 13)
        Me.lbl_SteelRho.TabIndex = 42
        Me.lbl_SteelRho.Text = "Density"
        '
        'txt_SteelRho
        '
        Me.txt_SteelRho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_SteelRho.Location = New System.Drawing.Point(185, 3)
        Me.txt_SteelRho.Name = "txt_SteelRho"
        Me.txt_SteelRho.ReadOnly = True
        Me.txt_SteelRho.Size = New System.Drawing.Size(70, 20)
        Me.txt_SteelRho.TabIndex = 43
        Me.txt_SteelRho.Text = "7850"
        Me.txt_SteelRho.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_SteelYoung
        '
        Me.lbl_SteelYoung.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_SteelYoung.AutoSize = True
        Me.lbl_SteelYoung.Location = New System.Drawing.Point(98, 35)
        Me.lbl_SteelYoung.Name = "lbl_SteelYoung"
        Me.lbl_SteelYoung.Size = New System.Drawing.Size(81, 13)
        Me.lbl_SteelYoung.TabIndex = 45
        Me.lbl_SteelYoung.Text = "Young Modulus"
        '
        'txt_SteelYoung
        '
        Me.txt_SteelYoung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_SteelYoung.Location = New System.Drawing.Point(185, 31)
        Me.txt_SteelYoung.Name = "txt_SteelYoung"
        Me.txt_SteelYoung.ReadOnly = True
        Me.txt_SteelYoung.Size = New System.Drawing.Size(70, 20)
        Me.txt_SteelYoung.TabIndex = 46
        Me.txt_SteelYoung.Text = "210000"
        Me.txt_SteelYoung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(261, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "MPa"
        '
        'lbl_SteelShear
        '
        Me.lbl_SteelShear.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_SteelShear.AutoSize = True
        Me.lbl_SteelShear.Location = New System.Drawing.Point(101, 63)
        Me.lbl_SteelShear.Name = "lbl_SteelShear"
        Me.lbl_SteelShear.Size = New System.Drawing.Size(78, 13)
        Me.lbl_SteelShear.TabIndex = 48
        Me.lbl_SteelShear.Text = "Shear Modulus"
        '
        'txt_SteelShear
        '
        Me.txt_SteelShear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_SteelShear.Location = New System.Drawing.Point(185, 59)
        Me.txt_SteelShear.Name = "txt_SteelShear"
        Me.txt_SteelShear.ReadOnly = True
        Me.txt_SteelShear.Size = New System.Drawing.Size(70, 20)
        Me.txt_SteelShear.TabIndex = 49
        Me.txt_SteelShear.Text = "80769"
        Me.txt_SteelShear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(261, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "MPa"
        '
        'txt_SteelPoisson
        '
        Me.txt_SteelPoisson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_SteelPoisson.Location = New System.Drawing.Point(185, 87)
        Me.txt_SteelPoisson.Name = "txt_SteelPoisson"
        Me.txt_SteelPoisson.ReadOnly = True
        Me.txt_SteelPoisson.Size = New System.Drawing.Size(70, 20)
        Me.txt_SteelPoisson.TabIndex = 52
        Me.txt_SteelPoisson.Text = "0,30"
        Me.txt_SteelPoisson.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rtxt_SteelRhoUnit
        '
        Me.rtxt_SteelRhoUnit.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_SteelRhoUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_SteelRhoUnit.Dock = System.Windows.Forms.DockStyle.Top
        Me.rtxt_SteelRhoUnit.Location = New System.Drawing.Point(261, 3)
        Me.rtxt_SteelRhoUnit.Multiline = False
        Me.rtxt_SteelRhoUnit.Name = "rtxt_SteelRhoUnit"
        Me.rtxt_SteelRhoUnit.ReadOnly = True
        Me.rtxt_SteelRhoUnit.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_SteelRhoUnit.Size = New System.Drawing.Size(108, 21)
        Me.rtxt_SteelRhoUnit.TabIndex = 44
        Me.rtxt_SteelRhoUnit.Text = "kg/m3"
        '
        'grp_GeneralConsts
        '
        Me.grp_GeneralConsts.Controls.Add(Me.TableLayoutPanel3)
        Me.grp_GeneralConsts.Location = New System.Drawing.Point(17, 12)
        Me.grp_GeneralConsts.Name = "grp_GeneralConsts"
        Me.grp_GeneralConsts.Size = New System.Drawing.Size(393, 67)
        Me.grp_GeneralConsts.TabIndex = 35
        Me.grp_GeneralConsts.TabStop = False
        Me.grp_GeneralConsts.Text = "General constants"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.65591!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.69893!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.37634!))
        Me.TableLayoutPanel3.Controls.Add(Me.lbl_Gravity, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txt_Gravity, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rtxt_GravityUnit, 2, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(7, 19)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(372, 31)
        Me.TableLayoutPanel3.TabIndex = 36
        '
        'lbl_Gravity
        '
        Me.lbl_Gravity.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_Gravity.AutoSize = True
        Me.lbl_Gravity.Location = New System.Drawing.Point(138, 9)
        Me.lbl_Gravity.Name = "lbl_Gravity"
        Me.lbl_Gravity.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Gravity.TabIndex = 37
        Me.lbl_Gravity.Text = "Gravity"
        '
        'txt_Gravity
        '
        Me.txt_Gravity.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Gravity.Location = New System.Drawing.Point(184, 5)
        Me.txt_Gravity.Name = "txt_Gravity"
        Me.txt_Gravity.ReadOnly = True
        Me.txt_Gravity.Size = New System.Drawing.Size(71, 20)
        Me.txt_Gravity.TabIndex = 38
        Me.txt_Gravity.Text = "9,81"
        Me.txt_Gravity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rtxt_GravityUnit
        '
        Me.rtxt_GravityUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.rtxt_GravityUnit.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GravityUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GravityUnit.Location = New System.Drawing.Point(261, 4)
        Me.rtxt_GravityUnit.Multiline = False
        Me.rtxt_GravityUnit.Name = "rtxt_GravityUnit"
        Me.rtxt_GravityUnit.ReadOnly = True
        Me.rtxt_GravityUnit.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_GravityUnit.Size = New System.Drawing.Size(100, 22)
        Me.rtxt_GravityUnit.TabIndex = 39
        Me.rtxt_GravityUnit.Text = "m/s2"
        '
        'tab_Environment
        '
        Me.tab_Environment.BackColor = System.Drawing.Color.Transparent
        Me.tab_Environment.Controls.Add(Me.grp_Directories)
        Me.tab_Environment.Location = New System.Drawing.Point(4, 22)
        Me.tab_Environment.Name = "tab_Environment"
        Me.tab_Environment.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Environment.Size = New System.Drawing.Size(426, 384)
        Me.tab_Environment.TabIndex = 1
        Me.tab_Environment.Text = "Environment"
        Me.tab_Environment.UseVisualStyleBackColor = True
        '
        'grp_Directories
        '
        Me.grp_Directories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Directories.Controls.Add(Me.txt_SectionsDir)
        Me.grp_Directories.Controls.Add(Me.txt_WorkingDir)
        Me.grp_Directories.Controls.Add(Me.txt_ConfigDir)
        Me.grp_Directories.Controls.Add(Me.txt_InstallDir)
        Me.grp_Directories.Controls.Add(Me.lbl_SectionsDir)
        Me.grp_Directories.Controls.Add(Me.lbl_InstallDir)
        Me.grp_Directories.Controls.Add(Me.lbl_WorkingDir)
        Me.grp_Directories.Controls.Add(Me.lbl_ConfigDir)
        Me.grp_Directories.Location = New System.Drawing.Point(15, 9)
        Me.grp_Directories.Name = "grp_Directories"
        Me.grp_Directories.Size = New System.Drawing.Size(399, 243)
        Me.grp_Directories.TabIndex = 26
        Me.grp_Directories.TabStop = False
        Me.grp_Directories.Text = "Directories"
        '
        'txt_SectionsDir
        '
        Me.txt_SectionsDir.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_SectionsDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.txt_SectionsDir.Location = New System.Drawing.Point(25, 199)
        Me.txt_SectionsDir.Name = "txt_SectionsDir"
        Me.txt_SectionsDir.ReadOnly = True
        Me.txt_SectionsDir.Size = New System.Drawing.Size(348, 20)
        Me.txt_SectionsDir.TabIndex = 34
        '
        'txt_WorkingDir
        '
        Me.txt_WorkingDir.BackColor = System.Drawing.SystemColors.Window
        Me.txt_WorkingDir.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_WorkingDir.Location = New System.Drawing.Point(25, 148)
        Me.txt_WorkingDir.Name = "txt_WorkingDir"
        Me.txt_WorkingDir.ReadOnly = True
        Me.txt_WorkingDir.Size = New System.Drawing.Size(348, 20)
        Me.txt_WorkingDir.TabIndex = 32
        '
        'txt_ConfigDir
        '
        Me.txt_ConfigDir.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_ConfigDir.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_ConfigDir.Location = New System.Drawing.Point(25, 95)
        Me.txt_ConfigDir.Name = "txt_ConfigDir"
        Me.txt_ConfigDir.ReadOnly = True
        Me.txt_ConfigDir.Size = New System.Drawing.Size(348, 20)
        Me.txt_ConfigDir.TabIndex = 30
        '
        'txt_InstallDir
        '
        Me.txt_InstallDir.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_InstallDir.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_InstallDir.Location = New System.Drawing.Point(25, 42)
        Me.txt_InstallDir.Name = "txt_InstallDir"
        Me.txt_InstallDir.ReadOnly = True
        Me.txt_InstallDir.Size = New System.Drawing.Size(348, 20)
        Me.txt_InstallDir.TabIndex = 28
        '
        'lbl_SectionsDir
        '
        Me.lbl_SectionsDir.AutoSize = True
        Me.lbl_SectionsDir.Location = New System.Drawing.Point(6, 183)
        Me.lbl_SectionsDir.Name = "lbl_SectionsDir"
        Me.lbl_SectionsDir.Size = New System.Drawing.Size(148, 13)
        Me.lbl_SectionsDir.TabIndex = 33
        Me.lbl_SectionsDir.Text = "PriroNor profiles database"
        Me.lbl_SectionsDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_InstallDir
        '
        Me.lbl_InstallDir.AutoSize = True
        Me.lbl_InstallDir.Location = New System.Drawing.Point(6, 26)
        Me.lbl_InstallDir.Name = "lbl_InstallDir"
        Me.lbl_InstallDir.Size = New System.Drawing.Size(100, 13)
        Me.lbl_InstallDir.TabIndex = 27
        Me.lbl_InstallDir.Text = "Installation directory"
        Me.lbl_InstallDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_WorkingDir
        '
        Me.lbl_WorkingDir.AutoSize = True
        Me.lbl_WorkingDir.Location = New System.Drawing.Point(6, 132)
        Me.lbl_WorkingDir.Name = "lbl_WorkingDir"
        Me.lbl_WorkingDir.Size = New System.Drawing.Size(90, 13)
        Me.lbl_WorkingDir.TabIndex = 31
        Me.lbl_WorkingDir.Text = "Working directory"
        Me.lbl_WorkingDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_ConfigDir
        '
        Me.lbl_ConfigDir.AutoSize = True
        Me.lbl_ConfigDir.Location = New System.Drawing.Point(6, 79)
        Me.lbl_ConfigDir.Name = "lbl_ConfigDir"
        Me.lbl_ConfigDir.Size = New System.Drawing.Size(112, 13)
        Me.lbl_ConfigDir.TabIndex = 29
        Me.lbl_ConfigDir.Text = "Configuration directory"
        Me.lbl_ConfigDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tab_General
        '
        Me.tab_General.BackColor = System.Drawing.Color.Transparent
        Me.tab_General.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tab_General.Controls.Add(Me.grp_InternetUpdate)
        Me.tab_General.Controls.Add(Me.grp_NiveauNDC)
        Me.tab_General.Controls.Add(Me.grp_Units)
        Me.tab_General.Controls.Add(Me.grp_Language)
        Me.tab_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tab_General.Location = New System.Drawing.Point(4, 22)
        Me.tab_General.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_General.Name = "tab_General"
        Me.tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_General.Size = New System.Drawing.Size(426, 384)
        Me.tab_General.TabIndex = 0
        Me.tab_General.Text = "General"
        Me.tab_General.UseVisualStyleBackColor = True
        '
        'grp_InternetUpdate
        '
        Me.grp_InternetUpdate.Controls.Add(Me.btn_UpdateControl)
        Me.grp_InternetUpdate.Controls.Add(Me.chk_VersionControl)
        Me.grp_InternetUpdate.Controls.Add(Me.chk_SectionsControl)
        Me.grp_InternetUpdate.Location = New System.Drawing.Point(15, 254)
        Me.grp_InternetUpdate.Name = "grp_InternetUpdate"
        Me.grp_InternetUpdate.Size = New System.Drawing.Size(397, 114)
        Me.grp_InternetUpdate.TabIndex = 22
        Me.grp_InternetUpdate.TabStop = False
        Me.grp_InternetUpdate.Text = "Interne Update"
        '
        'btn_UpdateControl
        '
        Me.btn_UpdateControl.Location = New System.Drawing.Point(17, 80)
        Me.btn_UpdateControl.Name = "btn_UpdateControl"
        Me.btn_UpdateControl.Size = New System.Drawing.Size(361, 24)
        Me.btn_UpdateControl.TabIndex = 25
        Me.btn_UpdateControl.Text = "Check updates now"
        Me.btn_UpdateControl.UseVisualStyleBackColor = True
        '
        'chk_VersionControl
        '
        Me.chk_VersionControl.Checked = True
        Me.chk_VersionControl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_VersionControl.Location = New System.Drawing.Point(17, 20)
        Me.chk_VersionControl.Name = "chk_VersionControl"
        Me.chk_VersionControl.Size = New System.Drawing.Size(361, 24)
        Me.chk_VersionControl.TabIndex = 23
        Me.chk_VersionControl.Text = "New version checking at launch"
        Me.chk_VersionControl.UseVisualStyleBackColor = True
        '
        'chk_SectionsControl
        '
        Me.chk_SectionsControl.Checked = True
        Me.chk_SectionsControl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SectionsControl.Location = New System.Drawing.Point(17, 50)
        Me.chk_SectionsControl.Name = "chk_SectionsControl"
        Me.chk_SectionsControl.Size = New System.Drawing.Size(361, 24)
        Me.chk_SectionsControl.TabIndex = 24
        Me.chk_SectionsControl.Text = "New sections database checking at launch"
        Me.chk_SectionsControl.UseVisualStyleBackColor = True
        '
        'grp_NiveauNDC
        '
        Me.grp_NiveauNDC.Controls.Add(Me.TableLayoutPanel5)
        Me.grp_NiveauNDC.Location = New System.Drawing.Point(15, 130)
        Me.grp_NiveauNDC.Name = "grp_NiveauNDC"
        Me.grp_NiveauNDC.Size = New System.Drawing.Size(199, 118)
        Me.grp_NiveauNDC.TabIndex = 10
        Me.grp_NiveauNDC.TabStop = False
        Me.grp_NiveauNDC.Text = "Calculation Sheet"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.33333!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.66667!))
        Me.TableLayoutPanel5.Controls.Add(Me.cmb_NiveauNDC, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lbl_NiveauNDC, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(180, 30)
        Me.TableLayoutPanel5.TabIndex = 11
        '
        'cmb_NiveauNDC
        '
        Me.cmb_NiveauNDC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_NiveauNDC.FormattingEnabled = True
        Me.cmb_NiveauNDC.Location = New System.Drawing.Point(89, 3)
        Me.cmb_NiveauNDC.Name = "cmb_NiveauNDC"
        Me.cmb_NiveauNDC.Size = New System.Drawing.Size(88, 21)
        Me.cmb_NiveauNDC.TabIndex = 13
        '
        'lbl_NiveauNDC
        '
        Me.lbl_NiveauNDC.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_NiveauNDC.AutoSize = True
        Me.lbl_NiveauNDC.Location = New System.Drawing.Point(50, 8)
        Me.lbl_NiveauNDC.Name = "lbl_NiveauNDC"
        Me.lbl_NiveauNDC.Size = New System.Drawing.Size(33, 13)
        Me.lbl_NiveauNDC.TabIndex = 12
        Me.lbl_NiveauNDC.Text = "Level"
        '
        'grp_Units
        '
        Me.grp_Units.Controls.Add(Me.TableLayoutPanel1)
        Me.grp_Units.Location = New System.Drawing.Point(228, 130)
        Me.grp_Units.Name = "grp_Units"
        Me.grp_Units.Size = New System.Drawing.Size(184, 118)
        Me.grp_Units.TabIndex = 14
        Me.grp_Units.TabStop = False
        Me.grp_Units.Text = "Units"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 53.75723!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.24277!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmb_UnitsForce, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmb_UnitsDimension, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Forces, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Dimensions, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmb_UnitsLength, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Lengths, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(159, 93)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        'cmb_UnitsForce
        '
        Me.cmb_UnitsForce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UnitsForce.FormattingEnabled = True
        Me.cmb_UnitsForce.Location = New System.Drawing.Point(88, 65)
        Me.cmb_UnitsForce.Name = "cmb_UnitsForce"
        Me.cmb_UnitsForce.Size = New System.Drawing.Size(66, 21)
        Me.cmb_UnitsForce.TabIndex = 21
        '
        'cmb_UnitsDimension
        '
        Me.cmb_UnitsDimension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UnitsDimension.FormattingEnabled = True
        Me.cmb_UnitsDimension.Location = New System.Drawing.Point(88, 34)
        Me.cmb_UnitsDimension.Name = "cmb_UnitsDimension"
        Me.cmb_UnitsDimension.Size = New System.Drawing.Size(66, 21)
        Me.cmb_UnitsDimension.TabIndex = 19
        '
        'lbl_Forces
        '
        Me.lbl_Forces.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_Forces.AutoSize = True
        Me.lbl_Forces.Location = New System.Drawing.Point(48, 71)
        Me.lbl_Forces.Name = "lbl_Forces"
        Me.lbl_Forces.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Forces.TabIndex = 20
        Me.lbl_Forces.Text = "Force"
        '
        'lbl_Dimensions
        '
        Me.lbl_Dimensions.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_Dimensions.AutoSize = True
        Me.lbl_Dimensions.Location = New System.Drawing.Point(26, 40)
        Me.lbl_Dimensions.Name = "lbl_Dimensions"
        Me.lbl_Dimensions.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Dimensions.TabIndex = 18
        Me.lbl_Dimensions.Text = "Dimension"
        '
        'cmb_UnitsLength
        '
        Me.cmb_UnitsLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UnitsLength.FormattingEnabled = True
        Me.cmb_UnitsLength.Location = New System.Drawing.Point(88, 3)
        Me.cmb_UnitsLength.Name = "cmb_UnitsLength"
        Me.cmb_UnitsLength.Size = New System.Drawing.Size(66, 21)
        Me.cmb_UnitsLength.TabIndex = 17
        '
        'lbl_Lengths
        '
        Me.lbl_Lengths.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_Lengths.AutoSize = True
        Me.lbl_Lengths.Location = New System.Drawing.Point(42, 9)
        Me.lbl_Lengths.Name = "lbl_Lengths"
        Me.lbl_Lengths.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Lengths.TabIndex = 16
        Me.lbl_Lengths.Text = "Length"
        '
        'grp_Language
        '
        Me.grp_Language.Controls.Add(Me.TableLayoutPanel2)
        Me.grp_Language.Location = New System.Drawing.Point(15, 6)
        Me.grp_Language.Name = "grp_Language"
        Me.grp_Language.Size = New System.Drawing.Size(397, 118)
        Me.grp_Language.TabIndex = 2
        Me.grp_Language.TabStop = False
        Me.grp_Language.Text = "Languages"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.76471!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.23529!))
        Me.TableLayoutPanel2.Controls.Add(Me.lbl_LanguageHelp, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cmb_LanguageNDC, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl_Language_NDC, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lbl_Language_Interface, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmb_LanguageInterface, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmb_LanguageHelp, 1, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(57, 19)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(255, 93)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'lbl_LanguageHelp
        '
        Me.lbl_LanguageHelp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_LanguageHelp.AutoSize = True
        Me.lbl_LanguageHelp.Location = New System.Drawing.Point(100, 71)
        Me.lbl_LanguageHelp.Name = "lbl_LanguageHelp"
        Me.lbl_LanguageHelp.Size = New System.Drawing.Size(29, 13)
        Me.lbl_LanguageHelp.TabIndex = 8
        Me.lbl_LanguageHelp.Text = "Help"
        '
        'cmb_LanguageNDC
        '
        Me.cmb_LanguageNDC.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmb_LanguageNDC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LanguageNDC.FormattingEnabled = True
        Me.cmb_LanguageNDC.Location = New System.Drawing.Point(135, 36)
        Me.cmb_LanguageNDC.Name = "cmb_LanguageNDC"
        Me.cmb_LanguageNDC.Size = New System.Drawing.Size(102, 21)
        Me.cmb_LanguageNDC.TabIndex = 7
        '
        'lbl_Language_NDC
        '
        Me.lbl_Language_NDC.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_Language_NDC.AutoSize = True
        Me.lbl_Language_NDC.Location = New System.Drawing.Point(39, 40)
        Me.lbl_Language_NDC.Name = "lbl_Language_NDC"
        Me.lbl_Language_NDC.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Language_NDC.TabIndex = 6
        Me.lbl_Language_NDC.Text = "Calculation Sheet"
        '
        'lbl_Language_Interface
        '
        Me.lbl_Language_Interface.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_Language_Interface.AutoSize = True
        Me.lbl_Language_Interface.Location = New System.Drawing.Point(80, 9)
        Me.lbl_Language_Interface.Name = "lbl_Language_Interface"
        Me.lbl_Language_Interface.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Language_Interface.TabIndex = 4
        Me.lbl_Language_Interface.Text = "Interface"
        '
        'cmb_LanguageInterface
        '
        Me.cmb_LanguageInterface.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmb_LanguageInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LanguageInterface.FormattingEnabled = True
        Me.cmb_LanguageInterface.Location = New System.Drawing.Point(135, 5)
        Me.cmb_LanguageInterface.Name = "cmb_LanguageInterface"
        Me.cmb_LanguageInterface.Size = New System.Drawing.Size(102, 21)
        Me.cmb_LanguageInterface.TabIndex = 5
        '
        'cmb_LanguageHelp
        '
        Me.cmb_LanguageHelp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmb_LanguageHelp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LanguageHelp.FormattingEnabled = True
        Me.cmb_LanguageHelp.Location = New System.Drawing.Point(135, 67)
        Me.cmb_LanguageHelp.Name = "cmb_LanguageHelp"
        Me.cmb_LanguageHelp.Size = New System.Drawing.Size(102, 21)
        Me.cmb_LanguageHelp.TabIndex = 9
        '
        'tab_frmConfiguration
        '
        Me.tab_frmConfiguration.Controls.Add(Me.tab_General)
        Me.tab_frmConfiguration.Controls.Add(Me.tab_Environment)
        Me.tab_frmConfiguration.Controls.Add(Me.tab_Consts)
        Me.tab_frmConfiguration.Location = New System.Drawing.Point(12, 12)
        Me.tab_frmConfiguration.Name = "tab_frmConfiguration"
        Me.tab_frmConfiguration.SelectedIndex = 0
        Me.tab_frmConfiguration.Size = New System.Drawing.Size(434, 410)
        Me.tab_frmConfiguration.TabIndex = 1
        '
        'frm_Configuration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(456, 464)
        Me.Controls.Add(Me.btn_Apply)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.tab_frmConfiguration)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Configuration.SetHelpKeyword(Me, "0013")
        Me.hlp_Configuration.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Configuration"
        Me.hlp_Configuration.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuration"
        Me.tab_Consts.ResumeLayout(False)
        Me.grp_SteelConsts.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.grp_GeneralConsts.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.tab_Environment.ResumeLayout(False)
        Me.grp_Directories.ResumeLayout(False)
        Me.grp_Directories.PerformLayout()
        Me.tab_General.ResumeLayout(False)
        Me.grp_InternetUpdate.ResumeLayout(False)
        Me.grp_NiveauNDC.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.grp_Units.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grp_Language.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tab_frmConfiguration.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents etq_UnitPoisson As System.Windows.Forms.Label
    Friend WithEvents txt_Poisson As System.Windows.Forms.TextBox
    Friend WithEvents etq_Poisson As System.Windows.Forms.Label
    Friend WithEvents etq_UnitShear As System.Windows.Forms.Label
    Friend WithEvents txt_ShearM As System.Windows.Forms.TextBox
    Friend WithEvents etq_ShearM As System.Windows.Forms.Label
    Friend WithEvents etq_UnitYoung As System.Windows.Forms.Label
    Friend WithEvents txt_Young As System.Windows.Forms.TextBox
    Friend WithEvents etq_RhoAcier As System.Windows.Forms.Label
    Friend WithEvents etq_Young As System.Windows.Forms.Label
    Friend WithEvents txt_RhoAcier As System.Windows.Forms.TextBox
    Friend WithEvents etq_UnitRhoAcier As System.Windows.Forms.Label
    Friend WithEvents etq_UnitPesanteur As System.Windows.Forms.Label
    Friend WithEvents txt_Pesanteur As System.Windows.Forms.TextBox
    Friend WithEvents etq_Pesanteur As System.Windows.Forms.Label
    Friend WithEvents etq_Forces As System.Windows.Forms.Label
    Friend WithEvents cmb_Forces As System.Windows.Forms.ComboBox
    Friend WithEvents etq_Dimension As System.Windows.Forms.Label
    Friend WithEvents cmb_Dimensions As System.Windows.Forms.ComboBox
    Friend WithEvents etq_Longueur As System.Windows.Forms.Label
    Friend WithEvents cmb_Longueur As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents tip_frmConfiguration As System.Windows.Forms.ToolTip
    Friend WithEvents SelectFolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenSectionsFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btn_Apply As System.Windows.Forms.Button
    Friend WithEvents tab_Consts As System.Windows.Forms.TabPage
    Friend WithEvents grp_SteelConsts As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_SteelPoisson As System.Windows.Forms.Label
    Friend WithEvents lbl_SteelRho As System.Windows.Forms.Label
    Friend WithEvents txt_SteelRho As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SteelYoung As System.Windows.Forms.Label
    Friend WithEvents txt_SteelYoung As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_SteelShear As System.Windows.Forms.Label
    Friend WithEvents txt_SteelShear As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_SteelPoisson As System.Windows.Forms.TextBox
    Friend WithEvents grp_GeneralConsts As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Gravity As System.Windows.Forms.Label
    Friend WithEvents txt_Gravity As System.Windows.Forms.TextBox
    Friend WithEvents tab_Environment As System.Windows.Forms.TabPage
    Friend WithEvents grp_Directories As System.Windows.Forms.GroupBox
    Friend WithEvents txt_SectionsDir As System.Windows.Forms.TextBox
    Friend WithEvents txt_WorkingDir As System.Windows.Forms.TextBox
    Friend WithEvents txt_ConfigDir As System.Windows.Forms.TextBox
    Friend WithEvents txt_InstallDir As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SectionsDir As System.Windows.Forms.Label
    Friend WithEvents lbl_InstallDir As System.Windows.Forms.Label
    Friend WithEvents lbl_WorkingDir As System.Windows.Forms.Label
    Friend WithEvents lbl_ConfigDir As System.Windows.Forms.Label
    Friend WithEvents tab_General As System.Windows.Forms.TabPage
    Friend WithEvents grp_InternetUpdate As System.Windows.Forms.GroupBox
    Friend WithEvents btn_UpdateControl As System.Windows.Forms.Button
    Friend WithEvents chk_VersionControl As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SectionsControl As System.Windows.Forms.CheckBox
    Friend WithEvents grp_NiveauNDC As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmb_NiveauNDC As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NiveauNDC As System.Windows.Forms.Label
    Friend WithEvents grp_Units As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmb_UnitsForce As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_UnitsDimension As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Forces As System.Windows.Forms.Label
    Friend WithEvents lbl_Dimensions As System.Windows.Forms.Label
    Friend WithEvents cmb_UnitsLength As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Lengths As System.Windows.Forms.Label
    Friend WithEvents grp_Language As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmb_LanguageNDC As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Language_NDC As System.Windows.Forms.Label
    Friend WithEvents lbl_Language_Interface As System.Windows.Forms.Label
    Friend WithEvents cmb_LanguageInterface As System.Windows.Forms.ComboBox
    Friend WithEvents tab_frmConfiguration As System.Windows.Forms.TabControl
    Friend WithEvents hlp_Configuration As System.Windows.Forms.HelpProvider
    Friend WithEvents lbl_LanguageHelp As System.Windows.Forms.Label
    Friend WithEvents cmb_LanguageHelp As System.Windows.Forms.ComboBox
    Friend WithEvents rtxt_GravityUnit As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_SteelRhoUnit As System.Windows.Forms.RichTextBox
End Class
