<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Fire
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Fire))
        Me.grp_FireCalculation = New System.Windows.Forms.GroupBox()
        Me.chk_FireCalculation = New System.Windows.Forms.CheckBox()
        Me.grp_Options = New System.Windows.Forms.GroupBox()
        Me.panel_Thickness = New System.Windows.Forms.Panel()
        Me.rbtn_NoThickness = New System.Windows.Forms.RadioButton()
        Me.lbl_Thickness_Unit = New System.Windows.Forms.Label()
        Me.rbtn_WithThickness = New System.Windows.Forms.RadioButton()
        Me.cmb_Thickness = New System.Windows.Forms.ComboBox()
        Me.lbl_Resistance_Unit = New System.Windows.Forms.Label()
        Me.lbl_Thickness = New System.Windows.Forms.Label()
        Me.lbl_Resistance = New System.Windows.Forms.Label()
        Me.cmb_Resistance = New System.Windows.Forms.ComboBox()
        Me.rbtn_Thickness = New System.Windows.Forms.RadioButton()
        Me.rbtn_Resistance = New System.Windows.Forms.RadioButton()
        Me.grp_FireProtection = New System.Windows.Forms.GroupBox()
        Me.rbtn_Paint = New System.Windows.Forms.RadioButton()
        Me.rbtn_Hollow = New System.Windows.Forms.RadioButton()
        Me.rbtn_Contour = New System.Windows.Forms.RadioButton()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.cmb_Material = New System.Windows.Forms.ComboBox()
        Me.grp_Material = New System.Windows.Forms.GroupBox()
        Me.lnk_Fabricant = New System.Windows.Forms.LinkLabel()
        Me.lbl_ForMoreInfo = New System.Windows.Forms.Label()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.lbl_Fabricant = New System.Windows.Forms.Label()
        Me.rbtn_Commercial = New System.Windows.Forms.RadioButton()
        Me.rbtn_Generic = New System.Windows.Forms.RadioButton()
        Me.grp_Exposure = New System.Windows.Forms.GroupBox()
        Me.rbtn_4sides = New System.Windows.Forms.RadioButton()
        Me.rbtn_3sides = New System.Windows.Forms.RadioButton()
        Me.grp_Position = New System.Windows.Forms.GroupBox()
        Me.rbtn_Other = New System.Windows.Forms.RadioButton()
        Me.rbtn_ColumnIntermediate = New System.Windows.Forms.RadioButton()
        Me.rbtn_ColumnTop = New System.Windows.Forms.RadioButton()
        Me.grp_BucklingLength = New System.Windows.Forms.GroupBox()
        Me.lbl_xL = New System.Windows.Forms.Label()
        Me.txt_lfi = New System.Windows.Forms.TextBox()
        Me.rtxt_Lfi = New System.Windows.Forms.RichTextBox()
        Me.grp_Restraints = New System.Windows.Forms.GroupBox()
        Me.chk_Restraints = New System.Windows.Forms.CheckBox()
        Me.err_Fire = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Fire = New System.Windows.Forms.HelpProvider()
        Me.tip_Fire = New System.Windows.Forms.ToolTip(Me.components)
        Me.grp_Galvanization = New System.Windows.Forms.GroupBox()
        Me.chk_Galvanization = New System.Windows.Forms.CheckBox()
        Me.grp_FireCalculation.SuspendLayout()
        Me.grp_Options.SuspendLayout()
        Me.panel_Thickness.SuspendLayout()
        Me.grp_FireProtection.SuspendLayout()
        Me.grp_Material.SuspendLayout()
        Me.grp_Exposure.SuspendLayout()
        Me.grp_Position.SuspendLayout()
        Me.grp_BucklingLength.SuspendLayout()
        Me.grp_Restraints.SuspendLayout()
        CType(Me.err_Fire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Galvanization.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_FireCalculation
        '
        Me.grp_FireCalculation.Controls.Add(Me.chk_FireCalculation)
        Me.grp_FireCalculation.Location = New System.Drawing.Point(13, 13)
        Me.grp_FireCalculation.Name = "grp_FireCalculation"
        Me.grp_FireCalculation.Size = New System.Drawing.Size(544, 47)
        Me.grp_FireCalculation.TabIndex = 1
        Me.grp_FireCalculation.TabStop = False
        '
        'chk_FireCalculation
        '
        Me.chk_FireCalculation.AutoSize = True
        Me.chk_FireCalculation.Location = New System.Drawing.Point(118, 19)
        Me.chk_FireCalculation.Name = "chk_FireCalculation"
        Me.chk_FireCalculation.Size = New System.Drawing.Size(220, 17)
        Me.chk_FireCalculation.TabIndex = 2
        Me.chk_FireCalculation.Text = "Calculation of the standard fire resistance"
        Me.chk_FireCalculation.UseVisualStyleBackColor = True
        '
        'grp_Options
        '
        Me.grp_Options.Controls.Add(Me.panel_Thickness)
        Me.grp_Options.Controls.Add(Me.lbl_Resistance_Unit)
        Me.grp_Options.Controls.Add(Me.lbl_Thickness)
        Me.grp_Options.Controls.Add(Me.lbl_Resistance)
        Me.grp_Options.Controls.Add(Me.cmb_Resistance)
        Me.grp_Options.Controls.Add(Me.rbtn_Thickness)
        Me.grp_Options.Controls.Add(Me.rbtn_Resistance)
        Me.grp_Options.Location = New System.Drawing.Point(13, 66)
        Me.grp_Options.Name = "grp_Options"
        Me.grp_Options.Size = New System.Drawing.Size(544, 122)
        Me.grp_Options.TabIndex = 3
        Me.grp_Options.TabStop = False
        Me.grp_Options.Text = "Calculation options"
        '
        'panel_Thickness
        '
        Me.panel_Thickness.Controls.Add(Me.rbtn_NoThickness)
        Me.panel_Thickness.Controls.Add(Me.lbl_Thickness_Unit)
        Me.panel_Thickness.Controls.Add(Me.rbtn_WithThickness)
        Me.panel_Thickness.Controls.Add(Me.cmb_Thickness)
        Me.panel_Thickness.Location = New System.Drawing.Point(325, 64)
        Me.panel_Thickness.Name = "panel_Thickness"
        Me.panel_Thickness.Size = New System.Drawing.Size(155, 49)
        Me.panel_Thickness.TabIndex = 14
        '
        'rbtn_NoThickness
        '
        Me.rbtn_NoThickness.AutoSize = True
        Me.rbtn_NoThickness.Location = New System.Drawing.Point(3, 3)
        Me.rbtn_NoThickness.Name = "rbtn_NoThickness"
        Me.rbtn_NoThickness.Size = New System.Drawing.Size(87, 17)
        Me.rbtn_NoThickness.TabIndex = 12
        Me.rbtn_NoThickness.Text = "No thickness"
        Me.rbtn_NoThickness.UseVisualStyleBackColor = True
        '
        'lbl_Thickness_Unit
        '
        Me.lbl_Thickness_Unit.AutoSize = True
        Me.lbl_Thickness_Unit.Location = New System.Drawing.Point(110, 27)
        Me.lbl_Thickness_Unit.Name = "lbl_Thickness_Unit"
        Me.lbl_Thickness_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Thickness_Unit.TabIndex = 10
        Me.lbl_Thickness_Unit.Text = "mm"
        '
        'rbtn_WithThickness
        '
        Me.rbtn_WithThickness.AutoSize = True
        Me.rbtn_WithThickness.Checked = True
        Me.rbtn_WithThickness.Location = New System.Drawing.Point(3, 26)
        Me.rbtn_WithThickness.Name = "rbtn_WithThickness"
        Me.rbtn_WithThickness.Size = New System.Drawing.Size(14, 13)
        Me.rbtn_WithThickness.TabIndex = 13
        Me.rbtn_WithThickness.TabStop = True
        Me.rbtn_WithThickness.UseVisualStyleBackColor = True
        '
        'cmb_Thickness
        '
        Me.cmb_Thickness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Thickness.FormattingEnabled = True
        Me.cmb_Thickness.Location = New System.Drawing.Point(23, 24)
        Me.cmb_Thickness.Name = "cmb_Thickness"
        Me.cmb_Thickness.Size = New System.Drawing.Size(81, 21)
        Me.cmb_Thickness.TabIndex = 9
        '
        'lbl_Resistance_Unit
        '
        Me.lbl_Resistance_Unit.AutoSize = True
        Me.lbl_Resistance_Unit.Location = New System.Drawing.Point(435, 23)
        Me.lbl_Resistance_Unit.Name = "lbl_Resistance_Unit"
        Me.lbl_Resistance_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Resistance_Unit.TabIndex = 6
        Me.lbl_Resistance_Unit.Text = "min"
        '
        'lbl_Thickness
        '
        Me.lbl_Thickness.AutoSize = True
        Me.lbl_Thickness.Location = New System.Drawing.Point(36, 92)
        Me.lbl_Thickness.Name = "lbl_Thickness"
        Me.lbl_Thickness.Size = New System.Drawing.Size(227, 13)
        Me.lbl_Thickness.TabIndex = 11
        Me.lbl_Thickness.Text = "The duration of fire resistance will be estimated"
        '
        'lbl_Resistance
        '
        Me.lbl_Resistance.AutoSize = True
        Me.lbl_Resistance.Location = New System.Drawing.Point(36, 42)
        Me.lbl_Resistance.Name = "lbl_Resistance"
        Me.lbl_Resistance.Size = New System.Drawing.Size(233, 13)
        Me.lbl_Resistance.TabIndex = 7
        Me.lbl_Resistance.Text = "The thickness of fire protection will be estimated"
        '
        'cmb_Resistance
        '
        Me.cmb_Resistance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Resistance.FormattingEnabled = True
        Me.cmb_Resistance.Location = New System.Drawing.Point(348, 18)
        Me.cmb_Resistance.Name = "cmb_Resistance"
        Me.cmb_Resistance.Size = New System.Drawing.Size(81, 21)
        Me.cmb_Resistance.TabIndex = 5
        '
        'rbtn_Thickness
        '
        Me.rbtn_Thickness.AutoSize = True
        Me.rbtn_Thickness.Location = New System.Drawing.Point(19, 69)
        Me.rbtn_Thickness.Name = "rbtn_Thickness"
        Me.rbtn_Thickness.Size = New System.Drawing.Size(192, 17)
        Me.rbtn_Thickness.TabIndex = 8
        Me.rbtn_Thickness.TabStop = True
        Me.rbtn_Thickness.Text = "Thickness of fire protection material"
        Me.rbtn_Thickness.UseVisualStyleBackColor = True
        '
        'rbtn_Resistance
        '
        Me.rbtn_Resistance.AutoSize = True
        Me.rbtn_Resistance.Checked = True
        Me.rbtn_Resistance.Location = New System.Drawing.Point(19, 19)
        Me.rbtn_Resistance.Name = "rbtn_Resistance"
        Me.rbtn_Resistance.Size = New System.Drawing.Size(136, 17)
        Me.rbtn_Resistance.TabIndex = 4
        Me.rbtn_Resistance.TabStop = True
        Me.rbtn_Resistance.Text = "Standard fire resistance"
        Me.rbtn_Resistance.UseVisualStyleBackColor = True
        '
        'grp_FireProtection
        '
        Me.grp_FireProtection.Controls.Add(Me.rbtn_Paint)
        Me.grp_FireProtection.Controls.Add(Me.rbtn_Hollow)
        Me.grp_FireProtection.Controls.Add(Me.rbtn_Contour)
        Me.grp_FireProtection.Location = New System.Drawing.Point(13, 194)
        Me.grp_FireProtection.Name = "grp_FireProtection"
        Me.grp_FireProtection.Size = New System.Drawing.Size(242, 103)
        Me.grp_FireProtection.TabIndex = 12
        Me.grp_FireProtection.TabStop = False
        Me.grp_FireProtection.Text = "Type of fire protection"
        '
        'rbtn_Paint
        '
        Me.rbtn_Paint.AutoSize = True
        Me.rbtn_Paint.Location = New System.Drawing.Point(19, 23)
        Me.rbtn_Paint.Name = "rbtn_Paint"
        Me.rbtn_Paint.Size = New System.Drawing.Size(109, 17)
        Me.rbtn_Paint.TabIndex = 15
        Me.rbtn_Paint.TabStop = True
        Me.rbtn_Paint.Text = "Intumescent paint"
        Me.rbtn_Paint.UseVisualStyleBackColor = True
        '
        'rbtn_Hollow
        '
        Me.rbtn_Hollow.AutoSize = True
        Me.rbtn_Hollow.Location = New System.Drawing.Point(19, 69)
        Me.rbtn_Hollow.Name = "rbtn_Hollow"
        Me.rbtn_Hollow.Size = New System.Drawing.Size(53, 17)
        Me.rbtn_Hollow.TabIndex = 14
        Me.rbtn_Hollow.TabStop = True
        Me.rbtn_Hollow.Text = "Board"
        Me.rbtn_Hollow.UseVisualStyleBackColor = True
        '
        'rbtn_Contour
        '
        Me.rbtn_Contour.AutoSize = True
        Me.rbtn_Contour.Checked = True
        Me.rbtn_Contour.Location = New System.Drawing.Point(19, 46)
        Me.rbtn_Contour.Name = "rbtn_Contour"
        Me.rbtn_Contour.Size = New System.Drawing.Size(52, 17)
        Me.rbtn_Contour.TabIndex = 13
        Me.rbtn_Contour.TabStop = True
        Me.rbtn_Contour.Text = "Spray"
        Me.rbtn_Contour.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(482, 518)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 35
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(401, 518)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'cmb_Material
        '
        Me.cmb_Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Material.FormattingEnabled = True
        Me.cmb_Material.Location = New System.Drawing.Point(18, 88)
        Me.cmb_Material.Name = "cmb_Material"
        Me.cmb_Material.Size = New System.Drawing.Size(259, 21)
        Me.cmb_Material.TabIndex = 17
        '
        'grp_Material
        '
        Me.grp_Material.Controls.Add(Me.lnk_Fabricant)
        Me.grp_Material.Controls.Add(Me.lbl_ForMoreInfo)
        Me.grp_Material.Controls.Add(Me.lbl_Version)
        Me.grp_Material.Controls.Add(Me.lbl_Fabricant)
        Me.grp_Material.Controls.Add(Me.rbtn_Commercial)
        Me.grp_Material.Controls.Add(Me.rbtn_Generic)
        Me.grp_Material.Controls.Add(Me.cmb_Material)
        Me.grp_Material.Location = New System.Drawing.Point(261, 194)
        Me.grp_Material.Name = "grp_Material"
        Me.grp_Material.Size = New System.Drawing.Size(296, 160)
        Me.grp_Material.TabIndex = 16
        Me.grp_Material.TabStop = False
        Me.grp_Material.Text = "Fire protection material"
        '
        'lnk_Fabricant
        '
        Me.lnk_Fabricant.AutoSize = True
        Me.lnk_Fabricant.Location = New System.Drawing.Point(26, 132)
        Me.lnk_Fabricant.Name = "lnk_Fabricant"
        Me.lnk_Fabricant.Size = New System.Drawing.Size(206, 13)
        Me.lnk_Fabricant.TabIndex = 28
        Me.lnk_Fabricant.TabStop = True
        Me.lnk_Fabricant.Text = "http://www.international-pc.com/products"
        '
        'lbl_ForMoreInfo
        '
        Me.lbl_ForMoreInfo.AutoSize = True
        Me.lbl_ForMoreInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_ForMoreInfo.Location = New System.Drawing.Point(15, 113)
        Me.lbl_ForMoreInfo.Name = "lbl_ForMoreInfo"
        Me.lbl_ForMoreInfo.Size = New System.Drawing.Size(91, 13)
        Me.lbl_ForMoreInfo.TabIndex = 27
        Me.lbl_ForMoreInfo.Text = "For more info, see"
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Location = New System.Drawing.Point(258, 0)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(31, 13)
        Me.lbl_Version.TabIndex = 26
        Me.lbl_Version.Text = "v 1.1"
        '
        'lbl_Fabricant
        '
        Me.lbl_Fabricant.AutoSize = True
        Me.lbl_Fabricant.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Fabricant.Location = New System.Drawing.Point(15, 69)
        Me.lbl_Fabricant.Name = "lbl_Fabricant"
        Me.lbl_Fabricant.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Fabricant.TabIndex = 25
        Me.lbl_Fabricant.Text = "International Paint"
        '
        'rbtn_Commercial
        '
        Me.rbtn_Commercial.AutoSize = True
        Me.rbtn_Commercial.Location = New System.Drawing.Point(21, 42)
        Me.rbtn_Commercial.Name = "rbtn_Commercial"
        Me.rbtn_Commercial.Size = New System.Drawing.Size(118, 17)
        Me.rbtn_Commercial.TabIndex = 22
        Me.rbtn_Commercial.Text = "Commercial product"
        Me.rbtn_Commercial.UseVisualStyleBackColor = True
        '
        'rbtn_Generic
        '
        Me.rbtn_Generic.AutoSize = True
        Me.rbtn_Generic.Checked = True
        Me.rbtn_Generic.Location = New System.Drawing.Point(21, 19)
        Me.rbtn_Generic.Name = "rbtn_Generic"
        Me.rbtn_Generic.Size = New System.Drawing.Size(101, 17)
        Me.rbtn_Generic.TabIndex = 21
        Me.rbtn_Generic.TabStop = True
        Me.rbtn_Generic.Text = "Generic product"
        Me.rbtn_Generic.UseVisualStyleBackColor = True
        '
        'grp_Exposure
        '
        Me.grp_Exposure.Controls.Add(Me.rbtn_4sides)
        Me.grp_Exposure.Controls.Add(Me.rbtn_3sides)
        Me.grp_Exposure.Location = New System.Drawing.Point(13, 303)
        Me.grp_Exposure.Name = "grp_Exposure"
        Me.grp_Exposure.Size = New System.Drawing.Size(242, 51)
        Me.grp_Exposure.TabIndex = 18
        Me.grp_Exposure.TabStop = False
        Me.grp_Exposure.Text = "Fire exposure configuration"
        '
        'rbtn_4sides
        '
        Me.rbtn_4sides.AutoSize = True
        Me.rbtn_4sides.Location = New System.Drawing.Point(154, 19)
        Me.rbtn_4sides.Name = "rbtn_4sides"
        Me.rbtn_4sides.Size = New System.Drawing.Size(58, 17)
        Me.rbtn_4sides.TabIndex = 20
        Me.rbtn_4sides.TabStop = True
        Me.rbtn_4sides.Text = "4 sides"
        Me.rbtn_4sides.UseVisualStyleBackColor = True
        '
        'rbtn_3sides
        '
        Me.rbtn_3sides.AutoSize = True
        Me.rbtn_3sides.Checked = True
        Me.rbtn_3sides.Location = New System.Drawing.Point(20, 19)
        Me.rbtn_3sides.Name = "rbtn_3sides"
        Me.rbtn_3sides.Size = New System.Drawing.Size(58, 17)
        Me.rbtn_3sides.TabIndex = 19
        Me.rbtn_3sides.TabStop = True
        Me.rbtn_3sides.Text = "3 sides"
        Me.rbtn_3sides.UseVisualStyleBackColor = True
        '
        'grp_Position
        '
        Me.grp_Position.Controls.Add(Me.rbtn_Other)
        Me.grp_Position.Controls.Add(Me.rbtn_ColumnIntermediate)
        Me.grp_Position.Controls.Add(Me.rbtn_ColumnTop)
        Me.grp_Position.Location = New System.Drawing.Point(12, 360)
        Me.grp_Position.Name = "grp_Position"
        Me.grp_Position.Size = New System.Drawing.Size(242, 99)
        Me.grp_Position.TabIndex = 21
        Me.grp_Position.TabStop = False
        Me.grp_Position.Text = "Element position"
        '
        'rbtn_Other
        '
        Me.rbtn_Other.AutoSize = True
        Me.rbtn_Other.Location = New System.Drawing.Point(19, 66)
        Me.rbtn_Other.Name = "rbtn_Other"
        Me.rbtn_Other.Size = New System.Drawing.Size(51, 17)
        Me.rbtn_Other.TabIndex = 24
        Me.rbtn_Other.TabStop = True
        Me.rbtn_Other.Text = "Other"
        Me.rbtn_Other.UseVisualStyleBackColor = True
        '
        'rbtn_ColumnIntermediate
        '
        Me.rbtn_ColumnIntermediate.AutoSize = True
        Me.rbtn_ColumnIntermediate.Location = New System.Drawing.Point(19, 43)
        Me.rbtn_ColumnIntermediate.Name = "rbtn_ColumnIntermediate"
        Me.rbtn_ColumnIntermediate.Size = New System.Drawing.Size(177, 17)
        Me.rbtn_ColumnIntermediate.TabIndex = 23
        Me.rbtn_ColumnIntermediate.TabStop = True
        Me.rbtn_ColumnIntermediate.Text = "Column in an intermediate storey"
        Me.rbtn_ColumnIntermediate.UseVisualStyleBackColor = True
        '
        'rbtn_ColumnTop
        '
        Me.rbtn_ColumnTop.AutoSize = True
        Me.rbtn_ColumnTop.Checked = True
        Me.rbtn_ColumnTop.Location = New System.Drawing.Point(19, 19)
        Me.rbtn_ColumnTop.Name = "rbtn_ColumnTop"
        Me.rbtn_ColumnTop.Size = New System.Drawing.Size(138, 17)
        Me.rbtn_ColumnTop.TabIndex = 22
        Me.rbtn_ColumnTop.TabStop = True
        Me.rbtn_ColumnTop.Text = "Column in the top storey"
        Me.rbtn_ColumnTop.UseVisualStyleBackColor = True
        '
        'grp_BucklingLength
        '
        Me.grp_BucklingLength.Controls.Add(Me.lbl_xL)
        Me.grp_BucklingLength.Controls.Add(Me.txt_lfi)
        Me.grp_BucklingLength.Controls.Add(Me.rtxt_Lfi)
        Me.grp_BucklingLength.Location = New System.Drawing.Point(260, 360)
        Me.grp_BucklingLength.Name = "grp_BucklingLength"
        Me.grp_BucklingLength.Size = New System.Drawing.Size(297, 46)
        Me.grp_BucklingLength.TabIndex = 25
        Me.grp_BucklingLength.TabStop = False
        Me.grp_BucklingLength.Text = "Buckling length"
        '
        'lbl_xL
        '
        Me.lbl_xL.AutoSize = True
        Me.lbl_xL.Location = New System.Drawing.Point(205, 18)
        Me.lbl_xL.Name = "lbl_xL"
        Me.lbl_xL.Size = New System.Drawing.Size(21, 13)
        Me.lbl_xL.TabIndex = 28
        Me.lbl_xL.Text = "x L"
        '
        'txt_lfi
        '
        Me.txt_lfi.Location = New System.Drawing.Point(132, 16)
        Me.txt_lfi.Name = "txt_lfi"
        Me.txt_lfi.Size = New System.Drawing.Size(67, 20)
        Me.txt_lfi.TabIndex = 27
        Me.txt_lfi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_Lfi
        '
        Me.rtxt_Lfi.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Lfi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Lfi.Location = New System.Drawing.Point(99, 19)
        Me.rtxt_Lfi.Multiline = False
        Me.rtxt_Lfi.Name = "rtxt_Lfi"
        Me.rtxt_Lfi.Size = New System.Drawing.Size(27, 17)
        Me.rtxt_Lfi.TabIndex = 26
        Me.rtxt_Lfi.TabStop = False
        Me.rtxt_Lfi.Text = "lfi"
        '
        'grp_Restraints
        '
        Me.grp_Restraints.Controls.Add(Me.chk_Restraints)
        Me.grp_Restraints.Location = New System.Drawing.Point(13, 465)
        Me.grp_Restraints.Name = "grp_Restraints"
        Me.grp_Restraints.Size = New System.Drawing.Size(544, 47)
        Me.grp_Restraints.TabIndex = 33
        Me.grp_Restraints.TabStop = False
        Me.grp_Restraints.Text = "Lateral restraints"
        '
        'chk_Restraints
        '
        Me.chk_Restraints.AutoSize = True
        Me.chk_Restraints.Location = New System.Drawing.Point(30, 19)
        Me.chk_Restraints.Name = "chk_Restraints"
        Me.chk_Restraints.Size = New System.Drawing.Size(295, 17)
        Me.chk_Restraints.TabIndex = 34
        Me.chk_Restraints.Text = "Lateral restraints taken into account in the fire calculation"
        Me.chk_Restraints.UseVisualStyleBackColor = True
        '
        'err_Fire
        '
        Me.err_Fire.ContainerControl = Me
        '
        'grp_Galvanization
        '
        Me.grp_Galvanization.Controls.Add(Me.chk_Galvanization)
        Me.grp_Galvanization.Location = New System.Drawing.Point(261, 412)
        Me.grp_Galvanization.Name = "grp_Galvanization"
        Me.grp_Galvanization.Size = New System.Drawing.Size(296, 47)
        Me.grp_Galvanization.TabIndex = 37
        Me.grp_Galvanization.TabStop = False
        Me.grp_Galvanization.Text = "Hot-dip galvanization"
        '
        'chk_Galvanization
        '
        Me.chk_Galvanization.AutoSize = True
        Me.chk_Galvanization.Location = New System.Drawing.Point(13, 19)
        Me.chk_Galvanization.Name = "chk_Galvanization"
        Me.chk_Galvanization.Size = New System.Drawing.Size(193, 17)
        Me.chk_Galvanization.TabIndex = 34
        Me.chk_Galvanization.Text = "Steel profiles are hot-dip galvanized"
        Me.chk_Galvanization.UseVisualStyleBackColor = True
        '
        'frm_Fire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 553)
        Me.Controls.Add(Me.grp_Galvanization)
        Me.Controls.Add(Me.grp_Restraints)
        Me.Controls.Add(Me.grp_BucklingLength)
        Me.Controls.Add(Me.grp_Position)
        Me.Controls.Add(Me.grp_Exposure)
        Me.Controls.Add(Me.grp_Material)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_FireProtection)
        Me.Controls.Add(Me.grp_Options)
        Me.Controls.Add(Me.grp_FireCalculation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Fire.SetHelpKeyword(Me, "")
        Me.hlp_Fire.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Fire"
        Me.hlp_Fire.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fire resistance"
        Me.grp_FireCalculation.ResumeLayout(False)
        Me.grp_FireCalculation.PerformLayout()
        Me.grp_Options.ResumeLayout(False)
        Me.grp_Options.PerformLayout()
        Me.panel_Thickness.ResumeLayout(False)
        Me.panel_Thickness.PerformLayout()
        Me.grp_FireProtection.ResumeLayout(False)
        Me.grp_FireProtection.PerformLayout()
        Me.grp_Material.ResumeLayout(False)
        Me.grp_Material.PerformLayout()
        Me.grp_Exposure.ResumeLayout(False)
        Me.grp_Exposure.PerformLayout()
        Me.grp_Position.ResumeLayout(False)
        Me.grp_Position.PerformLayout()
        Me.grp_BucklingLength.ResumeLayout(False)
        Me.grp_BucklingLength.PerformLayout()
        Me.grp_Restraints.ResumeLayout(False)
        Me.grp_Restraints.PerformLayout()
        CType(Me.err_Fire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Galvanization.ResumeLayout(False)
        Me.grp_Galvanization.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_FireCalculation As System.Windows.Forms.GroupBox
    Friend WithEvents chk_FireCalculation As System.Windows.Forms.CheckBox
    Friend WithEvents grp_Options As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Thickness As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Resistance As System.Windows.Forms.RadioButton
    Friend WithEvents grp_FireProtection As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Paint As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Hollow As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Contour As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents cmb_Material As System.Windows.Forms.ComboBox
    Friend WithEvents grp_Material As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Resistance As System.Windows.Forms.Label
    Friend WithEvents cmb_Thickness As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Resistance As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Thickness_Unit As System.Windows.Forms.Label
    Friend WithEvents lbl_Resistance_Unit As System.Windows.Forms.Label
    Friend WithEvents lbl_Thickness As System.Windows.Forms.Label
    Friend WithEvents grp_Exposure As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_4sides As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_3sides As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Position As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_ColumnIntermediate As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_ColumnTop As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Other As System.Windows.Forms.RadioButton
    Friend WithEvents grp_BucklingLength As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_xL As System.Windows.Forms.Label
    Friend WithEvents txt_lfi As System.Windows.Forms.TextBox
    Friend WithEvents rtxt_Lfi As System.Windows.Forms.RichTextBox
    Friend WithEvents grp_Restraints As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Restraints As System.Windows.Forms.CheckBox
    Friend WithEvents err_Fire As System.Windows.Forms.ErrorProvider
    Friend WithEvents panel_Thickness As System.Windows.Forms.Panel
    Friend WithEvents rbtn_NoThickness As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_WithThickness As System.Windows.Forms.RadioButton
    Friend WithEvents hlp_Fire As System.Windows.Forms.HelpProvider
    Friend WithEvents rbtn_Commercial As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Generic As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Fabricant As System.Windows.Forms.Label
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents lbl_ForMoreInfo As System.Windows.Forms.Label
    Friend WithEvents lnk_Fabricant As System.Windows.Forms.LinkLabel
    Friend WithEvents tip_Fire As System.Windows.Forms.ToolTip
    Friend WithEvents grp_Galvanization As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Galvanization As System.Windows.Forms.CheckBox
End Class
