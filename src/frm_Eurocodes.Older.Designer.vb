<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Eurocodes
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Eurocodes))
        Me.grp_Loads = New System.Windows.Forms.GroupBox
        Me.txt_GammaQ = New System.Windows.Forms.TextBox
        Me.rtxt_GammaQ = New System.Windows.Forms.RichTextBox
        Me.lbl_GammaQ = New System.Windows.Forms.Label
        Me.txt_GammaGInf = New System.Windows.Forms.TextBox
        Me.rtxt_GammaGInf = New System.Windows.Forms.RichTextBox
        Me.lbl_GammaGSup = New System.Windows.Forms.Label
        Me.txt_GammaGSup = New System.Windows.Forms.TextBox
        Me.lbl_GammaGInf = New System.Windows.Forms.Label
        Me.rtxt_GammaGSup = New System.Windows.Forms.RichTextBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.grp_Resistances = New System.Windows.Forms.GroupBox
        Me.txt_GammaM1 = New System.Windows.Forms.TextBox
        Me.rtxt_GammaM1 = New System.Windows.Forms.RichTextBox
        Me.lbl_GammaM1 = New System.Windows.Forms.Label
        Me.rtxt_GammaM0 = New System.Windows.Forms.RichTextBox
        Me.txt_GammaM0 = New System.Windows.Forms.TextBox
        Me.lbl_GammaM0 = New System.Windows.Forms.Label
        Me.hlp_Eurocodes = New System.Windows.Forms.HelpProvider
        Me.grp_DefaultValues = New System.Windows.Forms.GroupBox
        Me.btn_DefaultValues = New System.Windows.Forms.Button
        Me.Err_Eurocodes = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grp_ULS = New System.Windows.Forms.GroupBox
        Me.lbl_Local2ndOrder = New System.Windows.Forms.Label
        Me.cmb_Local2ndOrder = New System.Windows.Forms.ComboBox
        Me.lbl_Mpl = New System.Windows.Forms.Label
        Me.cmb_Mpl = New System.Windows.Forms.ComboBox
        Me.chk_CorrectionFactor = New System.Windows.Forms.CheckBox
        Me.lbl_RecommandedValues = New System.Windows.Forms.Label
        Me.lbl_BucklingM = New System.Windows.Forms.Label
        Me.lbl_WebShearBuckling = New System.Windows.Forms.Label
        Me.rtxt_kij = New System.Windows.Forms.RichTextBox
        Me.cmb_BucklingM = New System.Windows.Forms.ComboBox
        Me.lbl_eta = New System.Windows.Forms.Label
        Me.cmb_RecommendedValues = New System.Windows.Forms.ComboBox
        Me.cmb_BucklingMN = New System.Windows.Forms.ComboBox
        Me.txt_eta = New System.Windows.Forms.TextBox
        Me.grp_SLS = New System.Windows.Forms.GroupBox
        Me.grp_LimiteDeflection = New System.Windows.Forms.GroupBox
        Me.chk_DeflectionsCheck = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.rtxt_Wmax = New System.Windows.Forms.RichTextBox
        Me.txt_WmaxLim = New System.Windows.Forms.TextBox
        Me.txt_W3Lim = New System.Windows.Forms.TextBox
        Me.rtxt_W3 = New System.Windows.Forms.RichTextBox
        Me.grp_LimiteFrequency = New System.Windows.Forms.GroupBox
        Me.lbl_Percent = New System.Windows.Forms.Label
        Me.lstUpDown_LiveLoadPercent = New System.Windows.Forms.NumericUpDown
        Me.lbl_LiveLoadPercent = New System.Windows.Forms.Label
        Me.chk_VibrationsCheck = New System.Windows.Forms.CheckBox
        Me.lbl_f = New System.Windows.Forms.Label
        Me.lbl_Hz = New System.Windows.Forms.Label
        Me.txt_fLim = New System.Windows.Forms.TextBox
        Me.grp_SteelStandard = New System.Windows.Forms.GroupBox
        Me.cmb_SteelStandard = New System.Windows.Forms.ComboBox
        Me.grp_Fire = New System.Windows.Forms.GroupBox
        Me.txt_GammaMfi_reinforcingbars = New System.Windows.Forms.TextBox
        Me.rtxt_GammaMfi_reinforcingbars = New System.Windows.Forms.RichTextBox
        Me.lbl_GammaMfir = New System.Windows.Forms.Label
        Me.txt_GammaMfi_steel = New System.Windows.Forms.TextBox
        Me.rtxt_GammaMfi_steel = New System.Windows.Forms.RichTextBox
        Me.lbl_GammaMfic = New System.Windows.Forms.Label
        Me.txt_GammaMfi_concrete = New System.Windows.Forms.TextBox
        Me.lbl_GammaMfis = New System.Windows.Forms.Label
        Me.rtxt_GammaMfi_concrete = New System.Windows.Forms.RichTextBox
        Me.grp_CompositeSection = New System.Windows.Forms.GroupBox
        Me.txt_Gammas = New System.Windows.Forms.TextBox
        Me.rtxt_Gammas = New System.Windows.Forms.RichTextBox
        Me.lbl_Gammac = New System.Windows.Forms.Label
        Me.txt_Gammac = New System.Windows.Forms.TextBox
        Me.lbl_Gammas = New System.Windows.Forms.Label
        Me.rtxt_Gammac = New System.Windows.Forms.RichTextBox
        Me.grp_Loads.SuspendLayout()
        Me.grp_Resistances.SuspendLayout()
        Me.grp_DefaultValues.SuspendLayout()
        CType(Me.Err_Eurocodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_ULS.SuspendLayout()
        Me.grp_SLS.SuspendLayout()
        Me.grp_LimiteDeflection.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grp_LimiteFrequency.SuspendLayout()
        CType(Me.lstUpDown_LiveLoadPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SteelStandard.SuspendLayout()
        Me.grp_Fire.SuspendLayout()
        Me.grp_CompositeSection.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Loads
        '
        Me.grp_Loads.Controls.Add(Me.txt_GammaQ)
        Me.grp_Loads.Controls.Add(Me.rtxt_GammaQ)
        Me.grp_Loads.Controls.Add(Me.lbl_GammaQ)
        Me.grp_Loads.Controls.Add(Me.txt_GammaGInf)
        Me.grp_Loads.Controls.Add(Me.rtxt_GammaGInf)
        Me.grp_Loads.Controls.Add(Me.lbl_GammaGSup)
        Me.grp_Loads.Controls.Add(Me.txt_GammaGSup)
        Me.grp_Loads.Controls.Add(Me.lbl_GammaGInf)
        Me.grp_Loads.Controls.Add(Me.rtxt_GammaGSup)
        Me.grp_Loads.Location = New System.Drawing.Point(12, 12)
        Me.grp_Loads.Name = "grp_Loads"
        Me.grp_Loads.Size = New System.Drawing.Size(333, 76)
        Me.grp_Loads.TabIndex = 1
        Me.grp_Loads.TabStop = False
        Me.grp_Loads.Text = "Partial factors for loads"
        '
        'txt_GammaQ
        '
        Me.txt_GammaQ.Location = New System.Drawing.Point(104, 47)
        Me.txt_GammaQ.Name = "txt_GammaQ"
        Me.txt_GammaQ.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaQ.TabIndex = 11
        Me.txt_GammaQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_GammaQ
        '
        Me.rtxt_GammaQ.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaQ.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaQ.Location = New System.Drawing.Point(47, 47)
        Me.rtxt_GammaQ.Multiline = False
        Me.rtxt_GammaQ.Name = "rtxt_GammaQ"
        Me.rtxt_GammaQ.ReadOnly = True
        Me.rtxt_GammaQ.Size = New System.Drawing.Size(29, 21)
        Me.rtxt_GammaQ.TabIndex = 9
        Me.rtxt_GammaQ.TabStop = False
        Me.rtxt_GammaQ.Text = "gQ"
        '
        'lbl_GammaQ
        '
        Me.lbl_GammaQ.AutoSize = True
        Me.lbl_GammaQ.Location = New System.Drawing.Point(90, 50)
        Me.lbl_GammaQ.Name = "lbl_GammaQ"
        Me.lbl_GammaQ.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaQ.TabIndex = 10
        Me.lbl_GammaQ.Text = "="
        Me.lbl_GammaQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_GammaGInf
        '
        Me.txt_GammaGInf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_GammaGInf.Location = New System.Drawing.Point(254, 21)
        Me.txt_GammaGInf.Name = "txt_GammaGInf"
        Me.txt_GammaGInf.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaGInf.TabIndex = 8
        Me.txt_GammaGInf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_GammaGInf
        '
        Me.rtxt_GammaGInf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxt_GammaGInf.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaGInf.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaGInf.Location = New System.Drawing.Point(203, 21)
        Me.rtxt_GammaGInf.Multiline = False
        Me.rtxt_GammaGInf.Name = "rtxt_GammaGInf"
        Me.rtxt_GammaGInf.ReadOnly = True
        Me.rtxt_GammaGInf.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_GammaGInf.Size = New System.Drawing.Size(29, 20)
        Me.rtxt_GammaGInf.TabIndex = 6
        Me.rtxt_GammaGInf.TabStop = False
        Me.rtxt_GammaGInf.Text = "gGInf"
        '
        'lbl_GammaGSup
        '
        Me.lbl_GammaGSup.AutoSize = True
        Me.lbl_GammaGSup.Location = New System.Drawing.Point(90, 24)
        Me.lbl_GammaGSup.Name = "lbl_GammaGSup"
        Me.lbl_GammaGSup.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaGSup.TabIndex = 4
        Me.lbl_GammaGSup.Text = "="
        Me.lbl_GammaGSup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_GammaGSup
        '
        Me.txt_GammaGSup.Location = New System.Drawing.Point(104, 21)
        Me.txt_GammaGSup.Name = "txt_GammaGSup"
        Me.txt_GammaGSup.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaGSup.TabIndex = 5
        Me.txt_GammaGSup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_GammaGInf
        '
        Me.lbl_GammaGInf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_GammaGInf.AutoSize = True
        Me.lbl_GammaGInf.Location = New System.Drawing.Point(240, 24)
        Me.lbl_GammaGInf.Name = "lbl_GammaGInf"
        Me.lbl_GammaGInf.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaGInf.TabIndex = 7
        Me.lbl_GammaGInf.Text = "="
        Me.lbl_GammaGInf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtxt_GammaGSup
        '
        Me.rtxt_GammaGSup.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaGSup.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaGSup.Location = New System.Drawing.Point(47, 21)
        Me.rtxt_GammaGSup.Multiline = False
        Me.rtxt_GammaGSup.Name = "rtxt_GammaGSup"
        Me.rtxt_GammaGSup.ReadOnly = True
        Me.rtxt_GammaGSup.Size = New System.Drawing.Size(41, 20)
        Me.rtxt_GammaGSup.TabIndex = 8
        Me.rtxt_GammaGSup.TabStop = False
        Me.rtxt_GammaGSup.Text = "gGSup"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(404, 710)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 24)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(492, 710)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 24)
        Me.btn_Cancel.TabIndex = 50
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'grp_Resistances
        '
        Me.grp_Resistances.Controls.Add(Me.txt_GammaM1)
        Me.grp_Resistances.Controls.Add(Me.rtxt_GammaM1)
        Me.grp_Resistances.Controls.Add(Me.lbl_GammaM1)
        Me.grp_Resistances.Controls.Add(Me.rtxt_GammaM0)
        Me.grp_Resistances.Controls.Add(Me.txt_GammaM0)
        Me.grp_Resistances.Controls.Add(Me.lbl_GammaM0)
        Me.grp_Resistances.Location = New System.Drawing.Point(351, 12)
        Me.grp_Resistances.Name = "grp_Resistances"
        Me.grp_Resistances.Size = New System.Drawing.Size(223, 76)
        Me.grp_Resistances.TabIndex = 12
        Me.grp_Resistances.TabStop = False
        Me.grp_Resistances.Text = "Partial factors for resistances"
        '
        'txt_GammaM1
        '
        Me.txt_GammaM1.Location = New System.Drawing.Point(107, 47)
        Me.txt_GammaM1.Name = "txt_GammaM1"
        Me.txt_GammaM1.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaM1.TabIndex = 19
        Me.txt_GammaM1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_GammaM1
        '
        Me.rtxt_GammaM1.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaM1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaM1.Location = New System.Drawing.Point(56, 45)
        Me.rtxt_GammaM1.Multiline = False
        Me.rtxt_GammaM1.Name = "rtxt_GammaM1"
        Me.rtxt_GammaM1.ReadOnly = True
        Me.rtxt_GammaM1.Size = New System.Drawing.Size(31, 23)
        Me.rtxt_GammaM1.TabIndex = 17
        Me.rtxt_GammaM1.TabStop = False
        Me.rtxt_GammaM1.Text = "gM1"
        '
        'lbl_GammaM1
        '
        Me.lbl_GammaM1.AutoSize = True
        Me.lbl_GammaM1.Location = New System.Drawing.Point(88, 50)
        Me.lbl_GammaM1.Name = "lbl_GammaM1"
        Me.lbl_GammaM1.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaM1.TabIndex = 18
        Me.lbl_GammaM1.Text = "="
        Me.lbl_GammaM1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtxt_GammaM0
        '
        Me.rtxt_GammaM0.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaM0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaM0.Location = New System.Drawing.Point(51, 19)
        Me.rtxt_GammaM0.Multiline = False
        Me.rtxt_GammaM0.Name = "rtxt_GammaM0"
        Me.rtxt_GammaM0.ReadOnly = True
        Me.rtxt_GammaM0.Size = New System.Drawing.Size(31, 22)
        Me.rtxt_GammaM0.TabIndex = 14
        Me.rtxt_GammaM0.TabStop = False
        Me.rtxt_GammaM0.Text = "gM0"
        '
        'txt_GammaM0
        '
        Me.txt_GammaM0.Location = New System.Drawing.Point(107, 21)
        Me.txt_GammaM0.Name = "txt_GammaM0"
        Me.txt_GammaM0.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaM0.TabIndex = 16
        Me.txt_GammaM0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_GammaM0
        '
        Me.lbl_GammaM0.AutoSize = True
        Me.lbl_GammaM0.Location = New System.Drawing.Point(88, 24)
        Me.lbl_GammaM0.Name = "lbl_GammaM0"
        Me.lbl_GammaM0.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaM0.TabIndex = 15
        Me.lbl_GammaM0.Text = "="
        Me.lbl_GammaM0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_DefaultValues
        '
        Me.grp_DefaultValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grp_DefaultValues.Controls.Add(Me.btn_DefaultValues)
        Me.grp_DefaultValues.Location = New System.Drawing.Point(12, 645)
        Me.grp_DefaultValues.Name = "grp_DefaultValues"
        Me.grp_DefaultValues.Size = New System.Drawing.Size(562, 53)
        Me.grp_DefaultValues.TabIndex = 48
        Me.grp_DefaultValues.TabStop = False
        '
        'btn_DefaultValues
        '
        Me.btn_DefaultValues.Location = New System.Drawing.Point(17, 19)
        Me.btn_DefaultValues.Name = "btn_DefaultValues"
        Me.btn_DefaultValues.Size = New System.Drawing.Size(528, 24)
        Me.btn_DefaultValues.TabIndex = 7
        Me.btn_DefaultValues.Text = "&Reset with default values"
        Me.btn_DefaultValues.UseVisualStyleBackColor = True
        '
        'Err_Eurocodes
        '
        Me.Err_Eurocodes.ContainerControl = Me
        '
        'grp_ULS
        '
        Me.grp_ULS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grp_ULS.Controls.Add(Me.lbl_Local2ndOrder)
        Me.grp_ULS.Controls.Add(Me.cmb_Local2ndOrder)
        Me.grp_ULS.Controls.Add(Me.lbl_Mpl)
        Me.grp_ULS.Controls.Add(Me.cmb_Mpl)
        Me.grp_ULS.Controls.Add(Me.chk_CorrectionFactor)
        Me.grp_ULS.Controls.Add(Me.lbl_RecommandedValues)
        Me.grp_ULS.Controls.Add(Me.lbl_BucklingM)
        Me.grp_ULS.Controls.Add(Me.lbl_WebShearBuckling)
        Me.grp_ULS.Controls.Add(Me.rtxt_kij)
        Me.grp_ULS.Controls.Add(Me.cmb_BucklingM)
        Me.grp_ULS.Controls.Add(Me.lbl_eta)
        Me.grp_ULS.Controls.Add(Me.cmb_RecommendedValues)
        Me.grp_ULS.Controls.Add(Me.cmb_BucklingMN)
        Me.grp_ULS.Controls.Add(Me.txt_eta)
        Me.grp_ULS.Location = New System.Drawing.Point(12, 266)
        Me.grp_ULS.Name = "grp_ULS"
        Me.grp_ULS.Size = New System.Drawing.Size(562, 225)
        Me.grp_ULS.TabIndex = 22
        Me.grp_ULS.TabStop = False
        Me.grp_ULS.Text = "Ultimate Limit States"
        '
        'lbl_Local2ndOrder
        '
        Me.lbl_Local2ndOrder.Location = New System.Drawing.Point(17, 132)
        Me.lbl_Local2ndOrder.Name = "lbl_Local2ndOrder"
        Me.lbl_Local2ndOrder.Size = New System.Drawing.Size(286, 21)
        Me.lbl_Local2ndOrder.TabIndex = 37
        Me.lbl_Local2ndOrder.Text = "Local imperfection and second order effects"
        Me.lbl_Local2ndOrder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_Local2ndOrder
        '
        Me.cmb_Local2ndOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Local2ndOrder.FormattingEnabled = True
        Me.cmb_Local2ndOrder.Location = New System.Drawing.Point(307, 132)
        Me.cmb_Local2ndOrder.Name = "cmb_Local2ndOrder"
        Me.cmb_Local2ndOrder.Size = New System.Drawing.Size(238, 21)
        Me.cmb_Local2ndOrder.TabIndex = 36
        '
        'lbl_Mpl
        '
        Me.lbl_Mpl.Location = New System.Drawing.Point(17, 51)
        Me.lbl_Mpl.Name = "lbl_Mpl"
        Me.lbl_Mpl.Size = New System.Drawing.Size(286, 21)
        Me.lbl_Mpl.TabIndex = 33
        Me.lbl_Mpl.Text = "Design plastic resistant to M-N and M-N-V"
        Me.lbl_Mpl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_Mpl
        '
        Me.cmb_Mpl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mpl.FormattingEnabled = True
        Me.cmb_Mpl.Location = New System.Drawing.Point(307, 51)
        Me.cmb_Mpl.Name = "cmb_Mpl"
        Me.cmb_Mpl.Size = New System.Drawing.Size(238, 21)
        Me.cmb_Mpl.TabIndex = 34
        '
        'chk_CorrectionFactor
        '
        Me.chk_CorrectionFactor.Location = New System.Drawing.Point(20, 185)
        Me.chk_CorrectionFactor.Name = "chk_CorrectionFactor"
        Me.chk_CorrectionFactor.Size = New System.Drawing.Size(506, 26)
        Me.chk_CorrectionFactor.TabIndex = 32
        Me.chk_CorrectionFactor.Text = "Application of the f-factor for LTB, according to EN 1993-1-1 § 6.3.2.3(2)"
        Me.chk_CorrectionFactor.UseVisualStyleBackColor = True
        '
        'lbl_RecommandedValues
        '
        Me.lbl_RecommandedValues.Location = New System.Drawing.Point(17, 23)
        Me.lbl_RecommandedValues.Name = "lbl_RecommandedValues"
        Me.lbl_RecommandedValues.Size = New System.Drawing.Size(286, 21)
        Me.lbl_RecommandedValues.TabIndex = 23
        Me.lbl_RecommandedValues.Text = "National Annexes"
        Me.lbl_RecommandedValues.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_BucklingM
        '
        Me.lbl_BucklingM.Location = New System.Drawing.Point(17, 78)
        Me.lbl_BucklingM.Name = "lbl_BucklingM"
        Me.lbl_BucklingM.Size = New System.Drawing.Size(286, 21)
        Me.lbl_BucklingM.TabIndex = 25
        Me.lbl_BucklingM.Text = "Buckling resistance of members in Bending"
        Me.lbl_BucklingM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_WebShearBuckling
        '
        Me.lbl_WebShearBuckling.Location = New System.Drawing.Point(17, 160)
        Me.lbl_WebShearBuckling.Name = "lbl_WebShearBuckling"
        Me.lbl_WebShearBuckling.Size = New System.Drawing.Size(252, 20)
        Me.lbl_WebShearBuckling.TabIndex = 29
        Me.lbl_WebShearBuckling.Text = "Factor for shear resistance"
        Me.lbl_WebShearBuckling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rtxt_kij
        '
        Me.rtxt_kij.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_kij.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_kij.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtxt_kij.Location = New System.Drawing.Point(16, 108)
        Me.rtxt_kij.Multiline = False
        Me.rtxt_kij.Name = "rtxt_kij"
        Me.rtxt_kij.ReadOnly = True
        Me.rtxt_kij.Size = New System.Drawing.Size(287, 18)
        Me.rtxt_kij.TabIndex = 27
        Me.rtxt_kij.TabStop = False
        Me.rtxt_kij.Text = " Interaction factors kij (Clause 6.3.3)"
        '
        'cmb_BucklingM
        '
        Me.cmb_BucklingM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BucklingM.FormattingEnabled = True
        Me.cmb_BucklingM.Location = New System.Drawing.Point(307, 78)
        Me.cmb_BucklingM.Name = "cmb_BucklingM"
        Me.cmb_BucklingM.Size = New System.Drawing.Size(238, 21)
        Me.cmb_BucklingM.TabIndex = 26
        '
        'lbl_eta
        '
        Me.lbl_eta.AutoSize = True
        Me.lbl_eta.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_eta.Location = New System.Drawing.Point(275, 162)
        Me.lbl_eta.Name = "lbl_eta"
        Me.lbl_eta.Size = New System.Drawing.Size(26, 13)
        Me.lbl_eta.TabIndex = 30
        Me.lbl_eta.Text = "h = "
        Me.lbl_eta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_RecommendedValues
        '
        Me.cmb_RecommendedValues.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_RecommendedValues.FormattingEnabled = True
        Me.cmb_RecommendedValues.Location = New System.Drawing.Point(307, 23)
        Me.cmb_RecommendedValues.Name = "cmb_RecommendedValues"
        Me.cmb_RecommendedValues.Size = New System.Drawing.Size(238, 21)
        Me.cmb_RecommendedValues.TabIndex = 24
        '
        'cmb_BucklingMN
        '
        Me.cmb_BucklingMN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BucklingMN.FormattingEnabled = True
        Me.cmb_BucklingMN.Location = New System.Drawing.Point(307, 105)
        Me.cmb_BucklingMN.Name = "cmb_BucklingMN"
        Me.cmb_BucklingMN.Size = New System.Drawing.Size(238, 21)
        Me.cmb_BucklingMN.TabIndex = 28
        '
        'txt_eta
        '
        Me.txt_eta.Location = New System.Drawing.Point(307, 159)
        Me.txt_eta.Name = "txt_eta"
        Me.txt_eta.Size = New System.Drawing.Size(64, 20)
        Me.txt_eta.TabIndex = 31
        Me.txt_eta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_SLS
        '
        Me.grp_SLS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grp_SLS.Controls.Add(Me.grp_LimiteDeflection)
        Me.grp_SLS.Controls.Add(Me.grp_LimiteFrequency)
        Me.grp_SLS.Location = New System.Drawing.Point(12, 497)
        Me.grp_SLS.Name = "grp_SLS"
        Me.grp_SLS.Size = New System.Drawing.Size(562, 142)
        Me.grp_SLS.TabIndex = 32
        Me.grp_SLS.TabStop = False
        Me.grp_SLS.Text = "Limit States of Seviceability"
        '
        'grp_LimiteDeflection
        '
        Me.grp_LimiteDeflection.Controls.Add(Me.chk_DeflectionsCheck)
        Me.grp_LimiteDeflection.Controls.Add(Me.TableLayoutPanel2)
        Me.grp_LimiteDeflection.Location = New System.Drawing.Point(16, 19)
        Me.grp_LimiteDeflection.Name = "grp_LimiteDeflection"
        Me.grp_LimiteDeflection.Size = New System.Drawing.Size(224, 117)
        Me.grp_LimiteDeflection.TabIndex = 33
        Me.grp_LimiteDeflection.TabStop = False
        Me.grp_LimiteDeflection.Text = "Limit deflection"
        '
        'chk_DeflectionsCheck
        '
        Me.chk_DeflectionsCheck.AutoSize = True
        Me.chk_DeflectionsCheck.Location = New System.Drawing.Point(28, 23)
        Me.chk_DeflectionsCheck.Name = "chk_DeflectionsCheck"
        Me.chk_DeflectionsCheck.Size = New System.Drawing.Size(126, 17)
        Me.chk_DeflectionsCheck.TabIndex = 34
        Me.chk_DeflectionsCheck.Text = "Deflections checking"
        Me.chk_DeflectionsCheck.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.83333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 54.16667!))
        Me.TableLayoutPanel2.Controls.Add(Me.rtxt_Wmax, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txt_WmaxLim, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txt_W3Lim, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.rtxt_W3, 0, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(31, 51)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(168, 54)
        Me.TableLayoutPanel2.TabIndex = 35
        '
        'rtxt_Wmax
        '
        Me.rtxt_Wmax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.rtxt_Wmax.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Wmax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Wmax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rtxt_Wmax.Location = New System.Drawing.Point(21, 5)
        Me.rtxt_Wmax.Multiline = False
        Me.rtxt_Wmax.Name = "rtxt_Wmax"
        Me.rtxt_Wmax.ReadOnly = True
        Me.rtxt_Wmax.Size = New System.Drawing.Size(52, 17)
        Me.rtxt_Wmax.TabIndex = 36
        Me.rtxt_Wmax.TabStop = False
        Me.rtxt_Wmax.Text = "wmax = L/"
        '
        'txt_WmaxLim
        '
        Me.txt_WmaxLim.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_WmaxLim.Location = New System.Drawing.Point(79, 3)
        Me.txt_WmaxLim.Name = "txt_WmaxLim"
        Me.txt_WmaxLim.Size = New System.Drawing.Size(56, 20)
        Me.txt_WmaxLim.TabIndex = 37
        Me.txt_WmaxLim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_W3Lim
        '
        Me.txt_W3Lim.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_W3Lim.Location = New System.Drawing.Point(79, 30)
        Me.txt_W3Lim.Name = "txt_W3Lim"
        Me.txt_W3Lim.Size = New System.Drawing.Size(56, 20)
        Me.txt_W3Lim.TabIndex = 39
        Me.txt_W3Lim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_W3
        '
        Me.rtxt_W3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.rtxt_W3.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_W3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_W3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rtxt_W3.Location = New System.Drawing.Point(32, 32)
        Me.rtxt_W3.Multiline = False
        Me.rtxt_W3.Name = "rtxt_W3"
        Me.rtxt_W3.ReadOnly = True
        Me.rtxt_W3.Size = New System.Drawing.Size(41, 17)
        Me.rtxt_W3.TabIndex = 38
        Me.rtxt_W3.TabStop = False
        Me.rtxt_W3.Text = "w3 = L/"
        '
        'grp_LimiteFrequency
        '
        Me.grp_LimiteFrequency.Controls.Add(Me.lbl_Percent)
        Me.grp_LimiteFrequency.Controls.Add(Me.lstUpDown_LiveLoadPercent)
        Me.grp_LimiteFrequency.Controls.Add(Me.lbl_LiveLoadPercent)
        Me.grp_LimiteFrequency.Controls.Add(Me.chk_VibrationsCheck)
        Me.grp_LimiteFrequency.Controls.Add(Me.lbl_f)
        Me.grp_LimiteFrequency.Controls.Add(Me.lbl_Hz)
        Me.grp_LimiteFrequency.Controls.Add(Me.txt_fLim)
        Me.grp_LimiteFrequency.Location = New System.Drawing.Point(246, 19)
        Me.grp_LimiteFrequency.Name = "grp_LimiteFrequency"
        Me.grp_LimiteFrequency.Size = New System.Drawing.Size(299, 117)
        Me.grp_LimiteFrequency.TabIndex = 40
        Me.grp_LimiteFrequency.TabStop = False
        Me.grp_LimiteFrequency.Text = "Limit natural frequency"
        '
        'lbl_Percent
        '
        Me.lbl_Percent.AutoSize = True
        Me.lbl_Percent.Location = New System.Drawing.Point(274, 75)
        Me.lbl_Percent.Name = "lbl_Percent"
        Me.lbl_Percent.Size = New System.Drawing.Size(15, 13)
        Me.lbl_Percent.TabIndex = 47
        Me.lbl_Percent.Text = "%"
        '
        'lstUpDown_LiveLoadPercent
        '
        Me.lstUpDown_LiveLoadPercent.Location = New System.Drawing.Point(222, 73)
        Me.lstUpDown_LiveLoadPercent.Name = "lstUpDown_LiveLoadPercent"
        Me.lstUpDown_LiveLoadPercent.Size = New System.Drawing.Size(46, 20)
        Me.lstUpDown_LiveLoadPercent.TabIndex = 46
        Me.lstUpDown_LiveLoadPercent.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lbl_LiveLoadPercent
        '
        Me.lbl_LiveLoadPercent.Location = New System.Drawing.Point(13, 75)
        Me.lbl_LiveLoadPercent.Name = "lbl_LiveLoadPercent"
        Me.lbl_LiveLoadPercent.Size = New System.Drawing.Size(203, 13)
        Me.lbl_LiveLoadPercent.TabIndex = 45
        Me.lbl_LiveLoadPercent.Text = "Percentage of live loads"
        Me.lbl_LiveLoadPercent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chk_VibrationsCheck
        '
        Me.chk_VibrationsCheck.AutoSize = True
        Me.chk_VibrationsCheck.Location = New System.Drawing.Point(15, 36)
        Me.chk_VibrationsCheck.Name = "chk_VibrationsCheck"
        Me.chk_VibrationsCheck.Size = New System.Drawing.Size(119, 17)
        Me.chk_VibrationsCheck.TabIndex = 41
        Me.chk_VibrationsCheck.Text = "Vibrations checking"
        Me.chk_VibrationsCheck.UseVisualStyleBackColor = True
        '
        'lbl_f
        '
        Me.lbl_f.AutoSize = True
        Me.lbl_f.Location = New System.Drawing.Point(180, 37)
        Me.lbl_f.Name = "lbl_f"
        Me.lbl_f.Size = New System.Drawing.Size(25, 13)
        Me.lbl_f.TabIndex = 42
        Me.lbl_f.Text = "f >="
        Me.lbl_f.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Hz
        '
        Me.lbl_Hz.AutoSize = True
        Me.lbl_Hz.Location = New System.Drawing.Point(273, 37)
        Me.lbl_Hz.Name = "lbl_Hz"
        Me.lbl_Hz.Size = New System.Drawing.Size(20, 13)
        Me.lbl_Hz.TabIndex = 44
        Me.lbl_Hz.Text = "Hz"
        Me.lbl_Hz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_fLim
        '
        Me.txt_fLim.Location = New System.Drawing.Point(211, 34)
        Me.txt_fLim.Name = "txt_fLim"
        Me.txt_fLim.Size = New System.Drawing.Size(56, 20)
        Me.txt_fLim.TabIndex = 43
        Me.txt_fLim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_SteelStandard
        '
        Me.grp_SteelStandard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grp_SteelStandard.Controls.Add(Me.cmb_SteelStandard)
        Me.grp_SteelStandard.Location = New System.Drawing.Point(12, 208)
        Me.grp_SteelStandard.Name = "grp_SteelStandard"
        Me.grp_SteelStandard.Size = New System.Drawing.Size(562, 52)
        Me.grp_SteelStandard.TabIndex = 20
        Me.grp_SteelStandard.TabStop = False
        Me.grp_SteelStandard.Text = "Reduction in the yield strength depending on the thickness"
        '
        'cmb_SteelStandard
        '
        Me.cmb_SteelStandard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SteelStandard.FormattingEnabled = True
        Me.cmb_SteelStandard.Location = New System.Drawing.Point(184, 19)
        Me.cmb_SteelStandard.Name = "cmb_SteelStandard"
        Me.cmb_SteelStandard.Size = New System.Drawing.Size(194, 21)
        Me.cmb_SteelStandard.TabIndex = 21
        '
        'grp_Fire
        '
        Me.grp_Fire.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grp_Fire.Controls.Add(Me.txt_GammaMfi_reinforcingbars)
        Me.grp_Fire.Controls.Add(Me.rtxt_GammaMfi_reinforcingbars)
        Me.grp_Fire.Controls.Add(Me.lbl_GammaMfir)
        Me.grp_Fire.Controls.Add(Me.txt_GammaMfi_steel)
        Me.grp_Fire.Controls.Add(Me.rtxt_GammaMfi_steel)
        Me.grp_Fire.Controls.Add(Me.lbl_GammaMfic)
        Me.grp_Fire.Controls.Add(Me.txt_GammaMfi_concrete)
        Me.grp_Fire.Controls.Add(Me.lbl_GammaMfis)
        Me.grp_Fire.Controls.Add(Me.rtxt_GammaMfi_concrete)
        Me.grp_Fire.Location = New System.Drawing.Point(12, 151)
        Me.grp_Fire.Name = "grp_Fire"
        Me.grp_Fire.Size = New System.Drawing.Size(562, 51)
        Me.grp_Fire.TabIndex = 51
        Me.grp_Fire.TabStop = False
        Me.grp_Fire.Text = "Partial factors for fire situation"
        '
        'txt_GammaMfi_reinforcingbars
        '
        Me.txt_GammaMfi_reinforcingbars.Location = New System.Drawing.Point(485, 22)
        Me.txt_GammaMfi_reinforcingbars.Name = "txt_GammaMfi_reinforcingbars"
        Me.txt_GammaMfi_reinforcingbars.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaMfi_reinforcingbars.TabIndex = 11
        Me.txt_GammaMfi_reinforcingbars.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_GammaMfi_reinforcingbars
        '
        Me.rtxt_GammaMfi_reinforcingbars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaMfi_reinforcingbars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaMfi_reinforcingbars.Location = New System.Drawing.Point(373, 22)
        Me.rtxt_GammaMfi_reinforcingbars.Multiline = False
        Me.rtxt_GammaMfi_reinforcingbars.Name = "rtxt_GammaMfi_reinforcingbars"
        Me.rtxt_GammaMfi_reinforcingbars.ReadOnly = True
        Me.rtxt_GammaMfi_reinforcingbars.Size = New System.Drawing.Size(102, 21)
        Me.rtxt_GammaMfi_reinforcingbars.TabIndex = 9
        Me.rtxt_GammaMfi_reinforcingbars.TabStop = False
        Me.rtxt_GammaMfi_reinforcingbars.Text = "gMfi_reinforcing bars"
        '
        'lbl_GammaMfir
        '
        Me.lbl_GammaMfir.AutoSize = True
        Me.lbl_GammaMfir.Location = New System.Drawing.Point(471, 25)
        Me.lbl_GammaMfir.Name = "lbl_GammaMfir"
        Me.lbl_GammaMfir.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaMfir.TabIndex = 10
        Me.lbl_GammaMfir.Text = "="
        Me.lbl_GammaMfir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_GammaMfi_steel
        '
        Me.txt_GammaMfi_steel.Location = New System.Drawing.Point(277, 22)
        Me.txt_GammaMfi_steel.Name = "txt_GammaMfi_steel"
        Me.txt_GammaMfi_steel.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaMfi_steel.TabIndex = 8
        Me.txt_GammaMfi_steel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_GammaMfi_steel
        '
        Me.rtxt_GammaMfi_steel.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaMfi_steel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaMfi_steel.Location = New System.Drawing.Point(209, 22)
        Me.rtxt_GammaMfi_steel.Multiline = False
        Me.rtxt_GammaMfi_steel.Name = "rtxt_GammaMfi_steel"
        Me.rtxt_GammaMfi_steel.ReadOnly = True
        Me.rtxt_GammaMfi_steel.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_GammaMfi_steel.Size = New System.Drawing.Size(52, 20)
        Me.rtxt_GammaMfi_steel.TabIndex = 6
        Me.rtxt_GammaMfi_steel.TabStop = False
        Me.rtxt_GammaMfi_steel.Text = "gMfi,steel"
        '
        'lbl_GammaMfic
        '
        Me.lbl_GammaMfic.AutoSize = True
        Me.lbl_GammaMfic.Location = New System.Drawing.Point(90, 25)
        Me.lbl_GammaMfic.Name = "lbl_GammaMfic"
        Me.lbl_GammaMfic.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaMfic.TabIndex = 4
        Me.lbl_GammaMfic.Text = "="
        Me.lbl_GammaMfic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_GammaMfi_concrete
        '
        Me.txt_GammaMfi_concrete.Location = New System.Drawing.Point(104, 22)
        Me.txt_GammaMfi_concrete.Name = "txt_GammaMfi_concrete"
        Me.txt_GammaMfi_concrete.Size = New System.Drawing.Size(56, 20)
        Me.txt_GammaMfi_concrete.TabIndex = 5
        Me.txt_GammaMfi_concrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_GammaMfis
        '
        Me.lbl_GammaMfis.AutoSize = True
        Me.lbl_GammaMfis.Location = New System.Drawing.Point(263, 25)
        Me.lbl_GammaMfis.Name = "lbl_GammaMfis"
        Me.lbl_GammaMfis.Size = New System.Drawing.Size(13, 13)
        Me.lbl_GammaMfis.TabIndex = 7
        Me.lbl_GammaMfis.Text = "="
        Me.lbl_GammaMfis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtxt_GammaMfi_concrete
        '
        Me.rtxt_GammaMfi_concrete.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_GammaMfi_concrete.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_GammaMfi_concrete.Location = New System.Drawing.Point(22, 22)
        Me.rtxt_GammaMfi_concrete.Multiline = False
        Me.rtxt_GammaMfi_concrete.Name = "rtxt_GammaMfi_concrete"
        Me.rtxt_GammaMfi_concrete.ReadOnly = True
        Me.rtxt_GammaMfi_concrete.Size = New System.Drawing.Size(77, 20)
        Me.rtxt_GammaMfi_concrete.TabIndex = 8
        Me.rtxt_GammaMfi_concrete.TabStop = False
        Me.rtxt_GammaMfi_concrete.Text = "gM,fi,concrete"
        '
        'grp_CompositeSection
        '
        Me.grp_CompositeSection.Controls.Add(Me.txt_Gammas)
        Me.grp_CompositeSection.Controls.Add(Me.rtxt_Gammas)
        Me.grp_CompositeSection.Controls.Add(Me.lbl_Gammac)
        Me.grp_CompositeSection.Controls.Add(Me.txt_Gammac)
        Me.grp_CompositeSection.Controls.Add(Me.lbl_Gammas)
        Me.grp_CompositeSection.Controls.Add(Me.rtxt_Gammac)
        Me.grp_CompositeSection.Location = New System.Drawing.Point(12, 94)
        Me.grp_CompositeSection.Name = "grp_CompositeSection"
        Me.grp_CompositeSection.Size = New System.Drawing.Size(562, 51)
        Me.grp_CompositeSection.TabIndex = 52
        Me.grp_CompositeSection.TabStop = False
        Me.grp_CompositeSection.Text = "Partial factors for composite section"
        '
        'txt_Gammas
        '
        Me.txt_Gammas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Gammas.Location = New System.Drawing.Point(373, 21)
        Me.txt_Gammas.Name = "txt_Gammas"
        Me.txt_Gammas.Size = New System.Drawing.Size(56, 20)
        Me.txt_Gammas.TabIndex = 14
        Me.txt_Gammas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_Gammas
        '
        Me.rtxt_Gammas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxt_Gammas.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Gammas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Gammas.Location = New System.Drawing.Point(330, 21)
        Me.rtxt_Gammas.Multiline = False
        Me.rtxt_Gammas.Name = "rtxt_Gammas"
        Me.rtxt_Gammas.ReadOnly = True
        Me.rtxt_Gammas.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_Gammas.Size = New System.Drawing.Size(23, 20)
        Me.rtxt_Gammas.TabIndex = 11
        Me.rtxt_Gammas.TabStop = False
        Me.rtxt_Gammas.Text = "gs"
        '
        'lbl_Gammac
        '
        Me.lbl_Gammac.AutoSize = True
        Me.lbl_Gammac.Location = New System.Drawing.Point(170, 24)
        Me.lbl_Gammac.Name = "lbl_Gammac"
        Me.lbl_Gammac.Size = New System.Drawing.Size(13, 13)
        Me.lbl_Gammac.TabIndex = 9
        Me.lbl_Gammac.Text = "="
        Me.lbl_Gammac.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_Gammac
        '
        Me.txt_Gammac.Location = New System.Drawing.Point(184, 21)
        Me.txt_Gammac.Name = "txt_Gammac"
        Me.txt_Gammac.Size = New System.Drawing.Size(56, 20)
        Me.txt_Gammac.TabIndex = 10
        Me.txt_Gammac.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Gammas
        '
        Me.lbl_Gammas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Gammas.AutoSize = True
        Me.lbl_Gammas.Location = New System.Drawing.Point(359, 24)
        Me.lbl_Gammas.Name = "lbl_Gammas"
        Me.lbl_Gammas.Size = New System.Drawing.Size(13, 13)
        Me.lbl_Gammas.TabIndex = 12
        Me.lbl_Gammas.Text = "="
        Me.lbl_Gammas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtxt_Gammac
        '
        Me.rtxt_Gammac.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Gammac.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Gammac.Location = New System.Drawing.Point(139, 21)
        Me.rtxt_Gammac.Multiline = False
        Me.rtxt_Gammac.Name = "rtxt_Gammac"
        Me.rtxt_Gammac.ReadOnly = True
        Me.rtxt_Gammac.Size = New System.Drawing.Size(25, 20)
        Me.rtxt_Gammac.TabIndex = 13
        Me.rtxt_Gammac.TabStop = False
        Me.rtxt_Gammac.Text = "gc"
        '
        'frm_Eurocodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(586, 746)
        Me.Controls.Add(Me.grp_CompositeSection)
        Me.Controls.Add(Me.grp_Fire)
        Me.Controls.Add(Me.grp_SteelStandard)
        Me.Controls.Add(Me.grp_Loads)
        Me.Controls.Add(Me.grp_Resistances)
        Me.Controls.Add(Me.grp_DefaultValues)
        Me.Controls.Add(Me.grp_SLS)
        Me.Controls.Add(Me.grp_ULS)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Eurocodes.SetHelpKeyword(Me, "0007")
        Me.hlp_Eurocodes.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Eurocodes"
        Me.hlp_Eurocodes.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculation parameters"
        Me.grp_Loads.ResumeLayout(False)
        Me.grp_Loads.PerformLayout()
        Me.grp_Resistances.ResumeLayout(False)
        Me.grp_Resistances.PerformLayout()
        Me.grp_DefaultValues.ResumeLayout(False)
        CType(Me.Err_Eurocodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ULS.ResumeLayout(False)
        Me.grp_ULS.PerformLayout()
        Me.grp_SLS.ResumeLayout(False)
        Me.grp_LimiteDeflection.ResumeLayout(False)
        Me.grp_LimiteDeflection.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grp_LimiteFrequency.ResumeLayout(False)
        Me.grp_LimiteFrequency.PerformLayout()
        CType(Me.lstUpDown_LiveLoadPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SteelStandard.ResumeLayout(False)
        Me.grp_Fire.ResumeLayout(False)
        Me.grp_Fire.PerformLayout()
        Me.grp_CompositeSection.ResumeLayout(False)
        Me.grp_CompositeSection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_SLS As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grp_SteelStandard As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_SteelStandard As System.Windows.Forms.ComboBox
End Class
