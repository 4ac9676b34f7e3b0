Partial Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

    'NOTE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Composite_CHS))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbl_Rolled_Serie = New System.Windows.Forms.Label()
        Me.lbl_Rolled_Number = New System.Windows.Forms.Label()
        Me.img_Profile = New System.Windows.Forms.PictureBox()
        Me.grp_TypeOfProfile = New System.Windows.Forms.GroupBox()
        Me.lst_TypeOfProfile = New System.Windows.Forms.ListBox()
        Me.grp_PRSDimensions_Geometry = New System.Windows.Forms.GroupBox()
        Me.rtxt_PRSDimensions_r = New System.Windows.Forms.RichTextBox()
        Me.rtxt_PRSDimensions_Hw = New System.Windows.Forms.RichTextBox()
        Me.rtxt_PRSDimensions_tw = New System.Windows.Forms.RichTextBox()
        Me.rtxt_PRSDimensions_tf = New System.Windows.Forms.RichTextBox()
        Me.rtxt_PRSDimensions_bf = New System.Windows.Forms.RichTextBox()
        Me.lbl_PRSDimensions_Rc_Unit = New System.Windows.Forms.Label()
        Me.txt_PRSDimensions_Rc = New System.Windows.Forms.TextBox()
        Me.lbl_PRSDimensions_Tw_Unit = New System.Windows.Forms.Label()
        Me.txt_PRSDimensions_Hw = New System.Windows.Forms.TextBox()
        Me.lbl_PRSDimensions_Hw_Unit = New System.Windows.Forms.Label()
        Me.txt_PRSDimensions_Tw = New System.Windows.Forms.TextBox()
        Me.lbl_PRSDimensions_Tf_Unit = New System.Windows.Forms.Label()
        Me.txt_PRSDimensions_Tf = New System.Windows.Forms.TextBox()
        Me.lbl_PRSDimensions_Bf_Unit = New System.Windows.Forms.Label()
        Me.txt_PRSDimensions_Bf = New System.Windows.Forms.TextBox()
        Me.btn_PRSDimensions_Add = New System.Windows.Forms.Button()
        Me.lst_Rolled_Serie = New System.Windows.Forms.ListBox()
        Me.grp_Profile = New System.Windows.Forms.GroupBox()
        Me.grid_Properties = New System.Windows.Forms.DataGridView()
        Me.col_Property = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.tip_Calculation = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.err_Calculation = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Calculation = New System.Windows.Forms.HelpProvider()
        Me.grp_Rolled = New System.Windows.Forms.GroupBox()
        Me.lbl_VersionProfiles = New System.Windows.Forms.Label()
        Me.lbl_Delivery = New System.Windows.Forms.Label()
        Me.lst_Rolled_Profiles = New System.Windows.Forms.ListBox()
        Me.grid_Delivery = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grp_PRSDimensions = New System.Windows.Forms.GroupBox()
        Me.lbl_PRSDimensions_Profile = New System.Windows.Forms.Label()
        Me.lst_PRSDimensions_Profiles = New System.Windows.Forms.ListBox()
        Me.btn_PRSDimensions_Remove = New System.Windows.Forms.Button()
        Me.grp_PRSCatalogue = New System.Windows.Forms.GroupBox()
        Me.lst_PRSCatalogue_Profile = New System.Windows.Forms.ListBox()
        Me.lst_PRSCatalogue_Serie = New System.Windows.Forms.ListBox()
        Me.lbl_PRSCatalogue_Serie = New System.Windows.Forms.Label()
        Me.lbl_PRSCatalogue_Profile = New System.Windows.Forms.Label()
        Me.grp_Steel = New System.Windows.Forms.GroupBox()
        Me.lbl_VersionSteels = New System.Windows.Forms.Label()
        Me.lbl_tecom2 = New System.Windows.Forms.Label()
        Me.lnk_tecom = New System.Windows.Forms.LinkLabel()
        Me.lbl_tecom1 = New System.Windows.Forms.Label()
        Me.rtxt_fy = New System.Windows.Forms.RichTextBox()
        Me.img_ReductionCurve = New System.Windows.Forms.PictureBox()
        Me.lbl_fy_Unit = New System.Windows.Forms.Label()
        Me.grid_Steel = New System.Windows.Forms.DataGridView()
        Me.col_Steel_Grade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Steel_Quality = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Steel_Curve = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Steel_Standard = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txt_fy = New System.Windows.Forms.TextBox()
        Me.chk_FyImposed = New System.Windows.Forms.CheckBox()
        Me.img_Expert = New System.Windows.Forms.PictureBox()
        Me.grp_CHS = New System.Windows.Forms.GroupBox()
        Me.lbl_CHS_HotRolled = New System.Windows.Forms.Label()
        Me.lbl_CHS_Class4 = New System.Windows.Forms.Label()
        Me.lbl_VersionCHS = New System.Windows.Forms.Label()
        Me.lst_CHS_Profile = New System.Windows.Forms.ListBox()
        Me.lst_CHS_Serie = New System.Windows.Forms.ListBox()
        Me.lbl_CHS_Serie = New System.Windows.Forms.Label()
        Me.lbl_CHS_Profile = New System.Windows.Forms.Label()
        Me.grp_SHS = New System.Windows.Forms.GroupBox()
        Me.lbl_SHS_HotRolled = New System.Windows.Forms.Label()
        Me.lbl_VersionSHS = New System.Windows.Forms.Label()
        Me.lst_SHS_Profile = New System.Windows.Forms.ListBox()
        Me.lst_SHS_Serie = New System.Windows.Forms.ListBox()
        Me.lbl_SHS_Serie = New System.Windows.Forms.Label()
        Me.lbl_SHS_Profile = New System.Windows.Forms.Label()
        Me.grp_RHS = New System.Windows.Forms.GroupBox()
        Me.lbl_RHS_HotRolled = New System.Windows.Forms.Label()
        Me.lbl_VersionRHS = New System.Windows.Forms.Label()
        Me.lst_RHS_Profile = New System.Windows.Forms.ListBox()
        Me.lst_RHS_Serie = New System.Windows.Forms.ListBox()
        Me.lbl_RHS_Serie = New System.Windows.Forms.Label()
        Me.lbl_RHS_Profile = New System.Windows.Forms.Label()
        Me.grp_CHSDimensions = New System.Windows.Forms.GroupBox()
        Me.lbl_CHSDimensions_Class4 = New System.Windows.Forms.Label()
        Me.lbl_CHSDimensions_Profile = New System.Windows.Forms.Label()
        Me.lst_CHSDimensions_Profiles = New System.Windows.Forms.ListBox()
        Me.btn_CHSDimensions_Remove = New System.Windows.Forms.Button()
        Me.grp_CHSDimensions_Geometry = New System.Windows.Forms.GroupBox()
        Me.rtxt_CHSDimensions_t = New System.Windows.Forms.RichTextBox()
        Me.rtxt_CHSDimensions_Dext = New System.Windows.Forms.RichTextBox()
        Me.lbl_CHSDimensions_t_Unit = New System.Windows.Forms.Label()
        Me.txt_CHSDimensions_t = New System.Windows.Forms.TextBox()
        Me.lbl_CHSDimensions_Dext_Unit = New System.Windows.Forms.Label()
        Me.txt_CHSDimensions_Dext = New System.Windows.Forms.TextBox()
        Me.btn_CHSDimensions_Add = New System.Windows.Forms.Button()
        Me.grp_SHSDimensions = New System.Windows.Forms.GroupBox()
        Me.lbl_SHSDimensions_Profile = New System.Windows.Forms.Label()
        Me.lst_SHSDimensions_Profiles = New System.Windows.Forms.ListBox()
        Me.btn_SHSDimensions_Remove = New System.Windows.Forms.Button()
        Me.grp_SHSDimensions_Geometry = New System.Windows.Forms.GroupBox()
        Me.rtxt_SHSDimensions_Rint = New System.Windows.Forms.RichTextBox()
        Me.rtxt_SHSDimensions_Rext = New System.Windows.Forms.RichTextBox()
        Me.rtxt_SHSDimensions_t = New System.Windows.Forms.RichTextBox()
        Me.rtxt_SHSDimensions_b = New System.Windows.Forms.RichTextBox()
        Me.lbl_SHSDimensions_Rext_Unit = New System.Windows.Forms.Label()
        Me.txt_SHSDimensions_Rint = New System.Windows.Forms.TextBox()
        Me.lbl_SHSDimensions_Rint_Unit = New System.Windows.Forms.Label()
        Me.txt_SHSDimensions_Rext = New System.Windows.Forms.TextBox()
        Me.lbl_SHSDimensions_t_Unit = New System.Windows.Forms.Label()
        Me.txt_SHSDimensions_t = New System.Windows.Forms.TextBox()
        Me.lbl_SHSDimensions_b_Unit = New System.Windows.Forms.Label()
        Me.txt_SHSDimensions_b = New System.Windows.Forms.TextBox()
        Me.btn_SHSDimensions_Add = New System.Windows.Forms.Button()
        Me.grp_RHSDimensions = New System.Windows.Forms.GroupBox()
        Me.lbl_RHSDimensions_Profile = New System.Windows.Forms.Label()
        Me.lst_RHSDimensions_Profiles = New System.Windows.Forms.ListBox()
        Me.btn_RHSDimensions_Remove = New System.Windows.Forms.Button()
        Me.grp_RHSDimensions_Geometry = New System.Windows.Forms.GroupBox()
        Me.rtxt_RHSDimensions_t = New System.Windows.Forms.RichTextBox()
        Me.rtxt_RHSDimensions_Rint = New System.Windows.Forms.RichTextBox()
        Me.rtxt_RHSDimensions_Rext = New System.Windows.Forms.RichTextBox()
        Me.lbl_RHSDimensions_t_Unit = New System.Windows.Forms.Label()
        Me.rtxt_RHSDimensions_h = New System.Windows.Forms.RichTextBox()
        Me.rtxt_RHSDimensions_b = New System.Windows.Forms.RichTextBox()
        Me.txt_RHSDimensions_t = New System.Windows.Forms.TextBox()
        Me.lbl_RHSDimensions_Rext_Unit = New System.Windows.Forms.Label()
        Me.txt_RHSDimensions_Rint = New System.Windows.Forms.TextBox()
        Me.lbl_RHSDimensions_Rint_Unit = New System.Windows.Forms.Label()
        Me.txt_RHSDimensions_Rext = New System.Windows.Forms.TextBox()
        Me.lbl_RHSDimensions_h_Unit = New System.Windows.Forms.Label()
        Me.txt_RHSDimensions_h = New System.Windows.Forms.TextBox()
        Me.txt_RHSDimensions_b = New System.Windows.Forms.TextBox()
        Me.lbl_RHSDimensions_b_Unit = New System.Windows.Forms.Label()
        Me.btn_RHSDimensions_Add = New System.Windows.Forms.Button()
        CType(Me.img_Profile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_TypeOfProfile.SuspendLayout()
        Me.grp_PRSDimensions_Geometry.SuspendLayout()
        Me.grp_Profile.SuspendLayout()
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Calculation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Rolled.SuspendLayout()
        CType(Me.grid_Delivery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_PRSDimensions.SuspendLayout()
        Me.grp_PRSCatalogue.SuspendLayout()
        Me.grp_Steel.SuspendLayout()
        CType(Me.img_ReductionCurve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_Steel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_Expert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_CHS.SuspendLayout()
        Me.grp_SHS.SuspendLayout()
        Me.grp_RHS.SuspendLayout()
        Me.grp_CHSDimensions.SuspendLayout()
        Me.grp_CHSDimensions_Geometry.SuspendLayout()
        Me.grp_SHSDimensions.SuspendLayout()
        Me.grp_SHSDimensions_Geometry.SuspendLayout()
        Me.grp_RHSDimensions.SuspendLayout()
        Me.grp_RHSDimensions_Geometry.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Rolled_Serie
        '
        Me.lbl_Rolled_Serie.AutoSize = True
        Me.lbl_Rolled_Serie.Location = New System.Drawing.Point(10, 24)
        Me.lbl_Rolled_Serie.Name = "lbl_Rolled_Serie"
        Me.lbl_Rolled_Serie.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Rolled_Serie.TabIndex = 4
        Me.lbl_Rolled_Serie.Text = "Series"
        '
        'lbl_Rolled_Number
        '
        Me.lbl_Rolled_Number.AutoSize = True
        Me.lbl_Rolled_Number.Location = New System.Drawing.Point(136, 24)
        Me.lbl_Rolled_Number.Name = "lbl_Rolled_Number"
        Me.lbl_Rolled_Number.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Rolled_Number.TabIndex = 9
        Me.lbl_Rolled_Number.Text = "Profile"
        '
        'img_Profile
        '
        Me.img_Profile.BackColor = System.Drawing.SystemColors.Window
        Me.img_Profile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Profile.Location = New System.Drawing.Point(14, 237)
        Me.img_Profile.Name = "img_Profile"
        Me.img_Profile.Size = New System.Drawing.Size(257, 225)
        Me.img_Profile.TabIndex = 14
        Me.img_Profile.TabStop = False
        '
        'grp_TypeOfProfile
        '
        Me.grp_TypeOfProfile.Controls.Add(Me.lst_TypeOfProfile)
        Me.grp_TypeOfProfile.ForeColor = System.Drawing.Color.DarkRed
        Me.grp_TypeOfProfile.Location = New System.Drawing.Point(12, 12)
        Me.grp_TypeOfProfile.Name = "grp_TypeOfProfile"
        Me.grp_TypeOfProfile.Size = New System.Drawing.Size(133, 163)
        Me.grp_TypeOfProfile.TabIndex = 1
        Me.grp_TypeOfProfile.TabStop = False
        Me.grp_TypeOfProfile.Text = "Type of profile"
        '
        'lst_TypeOfProfile
        '
        Me.lst_TypeOfProfile.FormattingEnabled = True
        Me.lst_TypeOfProfile.Location = New System.Drawing.Point(14, 29)
        Me.lst_TypeOfProfile.Name = "lst_TypeOfProfile"
        Me.lst_TypeOfProfile.Size = New System.Drawing.Size(107, 121)
        Me.lst_TypeOfProfile.TabIndex = 2
        '
        'grp_PRSDimensions_Geometry
        '
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.rtxt_PRSDimensions_r)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.rtxt_PRSDimensions_Hw)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.rtxt_PRSDimensions_tw)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.rtxt_PRSDimensions_tf)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.rtxt_PRSDimensions_bf)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.lbl_PRSDimensions_Rc_Unit)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.txt_PRSDimensions_Rc)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.lbl_PRSDimensions_Tw_Unit)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.txt_PRSDimensions_Hw)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.lbl_PRSDimensions_Hw_Unit)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.txt_PRSDimensions_Tw)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.lbl_PRSDimensions_Tf_Unit)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.txt_PRSDimensions_Tf)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.lbl_PRSDimensions_Bf_Unit)
        Me.grp_PRSDimensions_Geometry.Controls.Add(Me.txt_PRSDimensions_Bf)
        Me.grp_PRSDimensions_Geometry.Location = New System.Drawing.Point(70, 18)
        Me.grp_PRSDimensions_Geometry.Name = "grp_PRSDimensions_Geometry"
        Me.grp_PRSDimensions_Geometry.Size = New System.Drawing.Size(120, 139)
        Me.grp_PRSDimensions_Geometry.TabIndex = 12
        Me.grp_PRSDimensions_Geometry.TabStop = False
        Me.grp_PRSDimensions_Geometry.Text = "Geometry"
        '
        'rtxt_PRSDimensions_r
        '
        Me.rtxt_PRSDimensions_r.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_r.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_r.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_r.Location = New System.Drawing.Point(15, 114)
        Me.rtxt_PRSDimensions_r.Multiline = False
        Me.rtxt_PRSDimensions_r.Name = "rtxt_PRSDimensions_r"
        Me.rtxt_PRSDimensions_r.ReadOnly = True
        Me.rtxt_PRSDimensions_r.Size = New System.Drawing.Size(19, 15)
        Me.rtxt_PRSDimensions_r.TabIndex = 27
        Me.rtxt_PRSDimensions_r.TabStop = False
        Me.rtxt_PRSDimensions_r.Text = "a"
        '
        'rtxt_PRSDimensions_Hw
        '
        Me.rtxt_PRSDimensions_Hw.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_Hw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_Hw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_Hw.Location = New System.Drawing.Point(15, 68)
        Me.rtxt_PRSDimensions_Hw.Multiline = False
        Me.rtxt_PRSDimensions_Hw.Name = "rtxt_PRSDimensions_Hw"
        Me.rtxt_PRSDimensions_Hw.ReadOnly = True
        Me.rtxt_PRSDimensions_Hw.Size = New System.Drawing.Size(19, 15)
        Me.rtxt_PRSDimensions_Hw.TabIndex = 20
        Me.rtxt_PRSDimensions_Hw.TabStop = False
        Me.rtxt_PRSDimensions_Hw.Text = "hw"
        '
        'rtxt_PRSDimensions_tw
        '
        Me.rtxt_PRSDimensions_tw.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_tw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_tw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_tw.Location = New System.Drawing.Point(15, 91)
        Me.rtxt_PRSDimensions_tw.Multiline = False
        Me.rtxt_PRSDimensions_tw.Name = "rtxt_PRSDimensions_tw"
        Me.rtxt_PRSDimensions_tw.ReadOnly = True
        Me.rtxt_PRSDimensions_tw.Size = New System.Drawing.Size(19, 15)
        Me.rtxt_PRSDimensions_tw.TabIndex = 24
        Me.rtxt_PRSDimensions_tw.TabStop = False
        Me.rtxt_PRSDimensions_tw.Text = "tw"
        '
        'rtxt_PRSDimensions_tf
        '
        Me.rtxt_PRSDimensions_tf.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_tf.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_tf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_tf.Location = New System.Drawing.Point(15, 45)
        Me.rtxt_PRSDimensions_tf.Multiline = False
        Me.rtxt_PRSDimensions_tf.Name = "rtxt_PRSDimensions_tf"
        Me.rtxt_PRSDimensions_tf.ReadOnly = True
        Me.rtxt_PRSDimensions_tf.Size = New System.Drawing.Size(19, 15)
        Me.rtxt_PRSDimensions_tf.TabIndex = 18
        Me.rtxt_PRSDimensions_tf.TabStop = False
        Me.rtxt_PRSDimensions_tf.Text = "tf"
        '
        'rtxt_PRSDimensions_bf
        '
        Me.rtxt_PRSDimensions_bf.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_bf.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_bf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_bf.Location = New System.Drawing.Point(15, 24)
        Me.rtxt_PRSDimensions_bf.Multiline = False
        Me.rtxt_PRSDimensions_bf.Name = "rtxt_PRSDimensions_bf"
        Me.rtxt_PRSDimensions_bf.ReadOnly = True
        Me.rtxt_PRSDimensions_bf.Size = New System.Drawing.Size(19, 15)
        Me.rtxt_PRSDimensions_bf.TabIndex = 13
        Me.rtxt_PRSDimensions_bf.TabStop = False
        Me.rtxt_PRSDimensions_bf.Text = "bf"
        '
        'lbl_PRSDimensions_Rc_Unit
        '
        Me.lbl_PRSDimensions_Rc_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Rc_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_PRSDimensions_Rc_Unit.Location = New System.Drawing.Point(90, 115)
        Me.lbl_PRSDimensions_Rc_Unit.Name = "lbl_PRSDimensions_Rc_Unit"
        Me.lbl_PRSDimensions_Rc_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_PRSDimensions_Rc_Unit.TabIndex = 29
        Me.lbl_PRSDimensions_Rc_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Rc
        '
        Me.txt_PRSDimensions_Rc.Location = New System.Drawing.Point(35, 112)
        Me.txt_PRSDimensions_Rc.Name = "txt_PRSDimensions_Rc"
        Me.txt_PRSDimensions_Rc.Size = New System.Drawing.Size(49, 20)
        Me.txt_PRSDimensions_Rc.TabIndex = 18
        Me.txt_PRSDimensions_Rc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Tw_Unit
        '
        Me.lbl_PRSDimensions_Tw_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Tw_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_PRSDimensions_Tw_Unit.Location = New System.Drawing.Point(90, 92)
        Me.lbl_PRSDimensions_Tw_Unit.Name = "lbl_PRSDimensions_Tw_Unit"
        Me.lbl_PRSDimensions_Tw_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_PRSDimensions_Tw_Unit.TabIndex = 26
        Me.lbl_PRSDimensions_Tw_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Hw
        '
        Me.txt_PRSDimensions_Hw.Location = New System.Drawing.Point(35, 66)
        Me.txt_PRSDimensions_Hw.Name = "txt_PRSDimensions_Hw"
        Me.txt_PRSDimensions_Hw.Size = New System.Drawing.Size(49, 20)
        Me.txt_PRSDimensions_Hw.TabIndex = 16
        Me.txt_PRSDimensions_Hw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Hw_Unit
        '
        Me.lbl_PRSDimensions_Hw_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Hw_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_PRSDimensions_Hw_Unit.Location = New System.Drawing.Point(90, 69)
        Me.lbl_PRSDimensions_Hw_Unit.Name = "lbl_PRSDimensions_Hw_Unit"
        Me.lbl_PRSDimensions_Hw_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_PRSDimensions_Hw_Unit.TabIndex = 23
        Me.lbl_PRSDimensions_Hw_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Tw
        '
        Me.txt_PRSDimensions_Tw.Location = New System.Drawing.Point(35, 89)
        Me.txt_PRSDimensions_Tw.Name = "txt_PRSDimensions_Tw"
        Me.txt_PRSDimensions_Tw.Size = New System.Drawing.Size(49, 20)
        Me.txt_PRSDimensions_Tw.TabIndex = 17
        Me.txt_PRSDimensions_Tw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Tf_Unit
        '
        Me.lbl_PRSDimensions_Tf_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Tf_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_PRSDimensions_Tf_Unit.Location = New System.Drawing.Point(90, 46)
        Me.lbl_PRSDimensions_Tf_Unit.Name = "lbl_PRSDimensions_Tf_Unit"
        Me.lbl_PRSDimensions_Tf_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_PRSDimensions_Tf_Unit.TabIndex = 20
        Me.lbl_PRSDimensions_Tf_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Tf
        '
        Me.txt_PRSDimensions_Tf.Location = New System.Drawing.Point(35, 43)
        Me.txt_PRSDimensions_Tf.Name = "txt_PRSDimensions_Tf"
        Me.txt_PRSDimensions_Tf.Size = New System.Drawing.Size(49, 20)
        Me.txt_PRSDimensions_Tf.TabIndex = 15
        Me.txt_PRSDimensions_Tf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Bf_Unit
        '
        Me.lbl_PRSDimensions_Bf_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Bf_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_PRSDimensions_Bf_Unit.Location = New System.Drawing.Point(90, 24)
        Me.lbl_PRSDimensions_Bf_Unit.Name = "lbl_PRSDimensions_Bf_Unit"
        Me.lbl_PRSDimensions_Bf_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_PRSDimensions_Bf_Unit.TabIndex = 15
        Me.lbl_PRSDimensions_Bf_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Bf
        '
        Me.txt_PRSDimensions_Bf.Location = New System.Drawing.Point(35, 20)
        Me.txt_PRSDimensions_Bf.Name = "txt_PRSDimensions_Bf"
        Me.txt_PRSDimensions_Bf.Size = New System.Drawing.Size(49, 20)
        Me.txt_PRSDimensions_Bf.TabIndex = 14
        Me.txt_PRSDimensions_Bf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_PRSDimensions_Add
        '
        Me.btn_PRSDimensions_Add.Image = CType(resources.GetObject("btn_PRSDimensions_Add.Image"), System.Drawing.Image)
        Me.btn_PRSDimensions_Add.Location = New System.Drawing.Point(219, 66)
        Me.btn_PRSDimensions_Add.Name = "btn_PRSDimensions_Add"
        Me.btn_PRSDimensions_Add.Size = New System.Drawing.Size(26, 23)
        Me.btn_PRSDimensions_Add.TabIndex = 19
        Me.btn_PRSDimensions_Add.UseVisualStyleBackColor = True
        '
        'lst_Rolled_Serie
        '
        Me.lst_Rolled_Serie.FormattingEnabled = True
        Me.lst_Rolled_Serie.Location = New System.Drawing.Point(10, 42)
        Me.lst_Rolled_Serie.Name = "lst_Rolled_Serie"
        Me.lst_Rolled_Serie.Size = New System.Drawing.Size(120, 108)
        Me.lst_Rolled_Serie.TabIndex = 5
        '
        'grp_Profile
        '
        Me.grp_Profile.Controls.Add(Me.grid_Properties)
        Me.grp_Profile.Controls.Add(Me.img_Profile)
        Me.grp_Profile.Location = New System.Drawing.Point(707, 12)
        Me.grp_Profile.Name = "grp_Profile"
        Me.grp_Profile.Size = New System.Drawing.Size(284, 475)
        Me.grp_Profile.TabIndex = 48
        Me.grp_Profile.TabStop = False
        '
        'grid_Properties
        '
        Me.grid_Properties.AllowUserToAddRows = False
        Me.grid_Properties.AllowUserToDeleteRows = False
        Me.grid_Properties.AllowUserToResizeColumns = False
        Me.grid_Properties.AllowUserToResizeRows = False
        Me.grid_Properties.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Properties.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_Properties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Properties.ColumnHeadersVisible = False
        Me.grid_Properties.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Property, Me.col_Value})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_Properties.DefaultCellStyle = DataGridViewCellStyle6
        Me.grid_Properties.Location = New System.Drawing.Point(14, 22)
        Me.grid_Properties.MultiSelect = False
        Me.grid_Properties.Name = "grid_Properties"
        Me.grid_Properties.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Properties.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grid_Properties.RowHeadersVisible = False
        Me.grid_Properties.RowTemplate.Height = 24
        Me.grid_Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Properties.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Properties.ShowCellToolTips = False
        Me.grid_Properties.Size = New System.Drawing.Size(257, 209)
        Me.grid_Properties.TabIndex = 49
        '
        'col_Property
        '
        Me.col_Property.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Property.FillWeight = 50.0!
        Me.col_Property.HeaderText = "Properties"
        Me.col_Property.Name = "col_Property"
        Me.col_Property.ReadOnly = True
        '
        'col_Value
        '
        Me.col_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Value.FillWeight = 50.0!
        Me.col_Value.HeaderText = "Value"
        Me.col_Value.Name = "col_Value"
        Me.col_Value.ReadOnly = True
        Me.col_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(913, 493)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 50
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(832, 493)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_Calculation
        '
        Me.err_Calculation.ContainerControl = Me
        '
        'grp_Rolled
        '
        Me.grp_Rolled.Controls.Add(Me.lbl_VersionProfiles)
        Me.grp_Rolled.Controls.Add(Me.lbl_Delivery)
        Me.grp_Rolled.Controls.Add(Me.lst_Rolled_Profiles)
        Me.grp_Rolled.Controls.Add(Me.grid_Delivery)
        Me.grp_Rolled.Controls.Add(Me.lst_Rolled_Serie)
        Me.grp_Rolled.Controls.Add(Me.lbl_Rolled_Serie)
        Me.grp_Rolled.Controls.Add(Me.lbl_Rolled_Number)
        Me.grp_Rolled.ForeColor = System.Drawing.Color.DarkRed
        Me.grp_Rolled.Location = New System.Drawing.Point(151, 12)
        Me.grp_Rolled.Name = "grp_Rolled"
        Me.grp_Rolled.Size = New System.Drawing.Size(546, 163)
        Me.grp_Rolled.TabIndex = 3
        Me.grp_Rolled.TabStop = False
        Me.grp_Rolled.Text = "Rolled profiles"
        '
        'lbl_VersionProfiles
        '
        Me.lbl_VersionProfiles.AutoSize = True
        Me.lbl_VersionProfiles.Location = New System.Drawing.Point(478, -1)
        Me.lbl_VersionProfiles.Name = "lbl_VersionProfiles"
        Me.lbl_VersionProfiles.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_VersionProfiles.Size = New System.Drawing.Size(58, 13)
        Me.lbl_VersionProfiles.TabIndex = 64
        Me.lbl_VersionProfiles.Text = "v 2015_01"
        Me.lbl_VersionProfiles.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Delivery
        '
        Me.lbl_Delivery.AutoSize = True
        Me.lbl_Delivery.Location = New System.Drawing.Point(274, 24)
        Me.lbl_Delivery.Name = "lbl_Delivery"
        Me.lbl_Delivery.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Delivery.TabIndex = 13
        Me.lbl_Delivery.Text = "Delivery conditions"
        '
        'lst_Rolled_Profiles
        '
        Me.lst_Rolled_Profiles.FormattingEnabled = True
        Me.lst_Rolled_Profiles.Location = New System.Drawing.Point(139, 42)
        Me.lst_Rolled_Profiles.Name = "lst_Rolled_Profiles"
        Me.lst_Rolled_Profiles.Size = New System.Drawing.Size(132, 108)
        Me.lst_Rolled_Profiles.TabIndex = 12
        '
        'grid_Delivery
        '
        Me.grid_Delivery.AllowUserToAddRows = False
        Me.grid_Delivery.AllowUserToDeleteRows = False
        Me.grid_Delivery.AllowUserToResizeColumns = False
        Me.grid_Delivery.AllowUserToResizeRows = False
        Me.grid_Delivery.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grid_Delivery.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Delivery.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Delivery.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.grid_Delivery.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Delivery.ColumnHeadersVisible = False
        Me.grid_Delivery.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DarkRed
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_Delivery.DefaultCellStyle = DataGridViewCellStyle3
        Me.grid_Delivery.Location = New System.Drawing.Point(277, 42)
        Me.grid_Delivery.Name = "grid_Delivery"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Delivery.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grid_Delivery.RowHeadersVisible = False
        Me.grid_Delivery.RowTemplate.Height = 24
        Me.grid_Delivery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Delivery.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Delivery.ShowCellToolTips = False
        Me.grid_Delivery.Size = New System.Drawing.Size(255, 108)
        Me.grid_Delivery.TabIndex = 11
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn4.FillWeight = 10.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "col_Delivery_No"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Blue
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn5.FillWeight = 90.0!
        Me.DataGridViewTextBoxColumn5.HeaderText = "col_Delivery_Conditions"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'grp_PRSDimensions
        '
        Me.grp_PRSDimensions.Controls.Add(Me.lbl_PRSDimensions_Profile)
        Me.grp_PRSDimensions.Controls.Add(Me.lst_PRSDimensions_Profiles)
        Me.grp_PRSDimensions.Controls.Add(Me.btn_PRSDimensions_Remove)
        Me.grp_PRSDimensions.Controls.Add(Me.grp_PRSDimensions_Geometry)
        Me.grp_PRSDimensions.Controls.Add(Me.btn_PRSDimensions_Add)
        Me.grp_PRSDimensions.ForeColor = System.Drawing.Color.Maroon
        Me.grp_PRSDimensions.Location = New System.Drawing.Point(798, 505)
        Me.grp_PRSDimensions.Name = "grp_PRSDimensions"
        Me.grp_PRSDimensions.Size = New System.Drawing.Size(547, 163)
        Me.grp_PRSDimensions.TabIndex = 11
        Me.grp_PRSDimensions.TabStop = False
        Me.grp_PRSDimensions.Text = "Welded profiles (by Dimensions)"
        '
        'lbl_PRSDimensions_Profile
        '
        Me.lbl_PRSDimensions_Profile.AutoSize = True
        Me.lbl_PRSDimensions_Profile.Location = New System.Drawing.Point(273, 16)
        Me.lbl_PRSDimensions_Profile.Name = "lbl_PRSDimensions_Profile"
        Me.lbl_PRSDimensions_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_PRSDimensions_Profile.TabIndex = 31
        Me.lbl_PRSDimensions_Profile.Text = "Profile"
        '
        'lst_PRSDimensions_Profiles
        '
        Me.lst_PRSDimensions_Profiles.FormattingEnabled = True
        Me.lst_PRSDimensions_Profiles.Location = New System.Drawing.Point(271, 34)
        Me.lst_PRSDimensions_Profiles.Name = "lst_PRSDimensions_Profiles"
        Me.lst_PRSDimensions_Profiles.Size = New System.Drawing.Size(210, 95)
        Me.lst_PRSDimensions_Profiles.TabIndex = 33
        '
        'btn_PRSDimensions_Remove
        '
        Me.btn_PRSDimensions_Remove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_PRSDimensions_Remove.Location = New System.Drawing.Point(405, 132)
        Me.btn_PRSDimensions_Remove.Name = "btn_PRSDimensions_Remove"
        Me.btn_PRSDimensions_Remove.Size = New System.Drawing.Size(76, 23)
        Me.btn_PRSDimensions_Remove.TabIndex = 34
        Me.btn_PRSDimensions_Remove.Text = "Remove"
        Me.btn_PRSDimensions_Remove.UseVisualStyleBackColor = True
        '
        'grp_PRSCatalogue
        '
        Me.grp_PRSCatalogue.Controls.Add(Me.lst_PRSCatalogue_Profile)
        Me.grp_PRSCatalogue.Controls.Add(Me.lst_PRSCatalogue_Serie)
        Me.grp_PRSCatalogue.Controls.Add(Me.lbl_PRSCatalogue_Serie)
        Me.grp_PRSCatalogue.Controls.Add(Me.lbl_PRSCatalogue_Profile)
        Me.grp_PRSCatalogue.ForeColor = System.Drawing.Color.Maroon
        Me.grp_PRSCatalogue.Location = New System.Drawing.Point(70, 512)
        Me.grp_PRSCatalogue.Name = "grp_PRSCatalogue"
        Me.grp_PRSCatalogue.Size = New System.Drawing.Size(546, 163)
        Me.grp_PRSCatalogue.TabIndex = 34
        Me.grp_PRSCatalogue.TabStop = False
        Me.grp_PRSCatalogue.Text = "Welded profiles (in Catalogue)"
        '
        'lst_PRSCatalogue_Profile
        '
        Me.lst_PRSCatalogue_Profile.FormattingEnabled = True
        Me.lst_PRSCatalogue_Profile.Location = New System.Drawing.Point(273, 42)
        Me.lst_PRSCatalogue_Profile.Name = "lst_PRSCatalogue_Profile"
        Me.lst_PRSCatalogue_Profile.Size = New System.Drawing.Size(207, 108)
        Me.lst_PRSCatalogue_Profile.TabIndex = 40
        '
        'lst_PRSCatalogue_Serie
        '
        Me.lst_PRSCatalogue_Serie.FormattingEnabled = True
        Me.lst_PRSCatalogue_Serie.Location = New System.Drawing.Point(70, 42)
        Me.lst_PRSCatalogue_Serie.Name = "lst_PRSCatalogue_Serie"
        Me.lst_PRSCatalogue_Serie.Size = New System.Drawing.Size(120, 108)
        Me.lst_PRSCatalogue_Serie.TabIndex = 36
        '
        'lbl_PRSCatalogue_Serie
        '
        Me.lbl_PRSCatalogue_Serie.AutoSize = True
        Me.lbl_PRSCatalogue_Serie.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_PRSCatalogue_Serie.Location = New System.Drawing.Point(70, 24)
        Me.lbl_PRSCatalogue_Serie.Name = "lbl_PRSCatalogue_Serie"
        Me.lbl_PRSCatalogue_Serie.Size = New System.Drawing.Size(31, 13)
        Me.lbl_PRSCatalogue_Serie.TabIndex = 35
        Me.lbl_PRSCatalogue_Serie.Text = "Serie"
        '
        'lbl_PRSCatalogue_Profile
        '
        Me.lbl_PRSCatalogue_Profile.AutoSize = True
        Me.lbl_PRSCatalogue_Profile.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_PRSCatalogue_Profile.Location = New System.Drawing.Point(273, 24)
        Me.lbl_PRSCatalogue_Profile.Name = "lbl_PRSCatalogue_Profile"
        Me.lbl_PRSCatalogue_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_PRSCatalogue_Profile.TabIndex = 39
        Me.lbl_PRSCatalogue_Profile.Text = "Profile"
        '
        'grp_Steel
        '
        Me.grp_Steel.Controls.Add(Me.lbl_VersionSteels)
        Me.grp_Steel.Controls.Add(Me.lbl_tecom2)
        Me.grp_Steel.Controls.Add(Me.lnk_tecom)
        Me.grp_Steel.Controls.Add(Me.lbl_tecom1)
        Me.grp_Steel.Controls.Add(Me.rtxt_fy)
        Me.grp_Steel.Controls.Add(Me.img_ReductionCurve)
        Me.grp_Steel.Controls.Add(Me.lbl_fy_Unit)
        Me.grp_Steel.Controls.Add(Me.grid_Steel)
        Me.grp_Steel.Controls.Add(Me.txt_fy)
        Me.grp_Steel.Controls.Add(Me.chk_FyImposed)
        Me.grp_Steel.ForeColor = System.Drawing.Color.DarkRed
        Me.grp_Steel.Location = New System.Drawing.Point(12, 181)
        Me.grp_Steel.Name = "grp_Steel"
        Me.grp_Steel.Size = New System.Drawing.Size(685, 306)
        Me.grp_Steel.TabIndex = 51
        Me.grp_Steel.TabStop = False
        Me.grp_Steel.Text = "Steel"
        '
        'lbl_VersionSteels
        '
        Me.lbl_VersionSteels.AutoSize = True
        Me.lbl_VersionSteels.Location = New System.Drawing.Point(617, 0)
        Me.lbl_VersionSteels.Name = "lbl_VersionSteels"
        Me.lbl_VersionSteels.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_VersionSteels.Size = New System.Drawing.Size(58, 13)
        Me.lbl_VersionSteels.TabIndex = 54
        Me.lbl_VersionSteels.Text = "v 2015_03"
        Me.lbl_VersionSteels.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_tecom2
        '
        Me.lbl_tecom2.BackColor = System.Drawing.SystemColors.Window
        Me.lbl_tecom2.Location = New System.Drawing.Point(346, 112)
        Me.lbl_tecom2.Name = "lbl_tecom2"
        Me.lbl_tecom2.Size = New System.Drawing.Size(304, 25)
        Me.lbl_tecom2.TabIndex = 63
        Me.lbl_tecom2.Text = "L'assistance technique est à votre disposition:"
        Me.lbl_tecom2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lnk_tecom
        '
        Me.lnk_tecom.BackColor = System.Drawing.SystemColors.Window
        Me.lnk_tecom.Location = New System.Drawing.Point(343, 137)
        Me.lnk_tecom.Name = "lnk_tecom"
        Me.lnk_tecom.Size = New System.Drawing.Size(307, 23)
        Me.lnk_tecom.TabIndex = 62
        Me.lnk_tecom.TabStop = True
        Me.lnk_tecom.Text = "technical.help@steelprofiles.example"
        Me.lnk_tecom.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_tecom1
        '
        Me.lbl_tecom1.BackColor = System.Drawing.SystemColors.Window
        Me.lbl_tecom1.Location = New System.Drawing.Point(346, 59)
        Me.lbl_tecom1.Name = "lbl_tecom1"
        Me.lbl_tecom1.Size = New System.Drawing.Size(304, 46)
        Me.lbl_tecom1.TabIndex = 60
        Me.lbl_tecom1.Text = "Les profilés laminés à chaud avec des limites d'élasticité inférieure à 355 N/mm2" & _
            " conduisent en général à des dimensionnements moins économiques."
        Me.lbl_tecom1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'rtxt_fy
        '
        Me.rtxt_fy.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_fy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_fy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_fy.Location = New System.Drawing.Point(207, 20)
        Me.rtxt_fy.Multiline = False
        Me.rtxt_fy.Name = "rtxt_fy"
        Me.rtxt_fy.ReadOnly = True
        Me.rtxt_fy.Size = New System.Drawing.Size(19, 19)
        Me.rtxt_fy.TabIndex = 55
        Me.rtxt_fy.TabStop = False
        Me.rtxt_fy.Text = "fy"
        '
        'img_ReductionCurve
        '
        Me.img_ReductionCurve.BackColor = System.Drawing.SystemColors.Window
        Me.img_ReductionCurve.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_ReductionCurve.Location = New System.Drawing.Point(317, 23)
        Me.img_ReductionCurve.Name = "img_ReductionCurve"
        Me.img_ReductionCurve.Size = New System.Drawing.Size(354, 270)
        Me.img_ReductionCurve.TabIndex = 44
        Me.img_ReductionCurve.TabStop = False
        '
        'lbl_fy_Unit
        '
        Me.lbl_fy_Unit.AutoSize = True
        Me.lbl_fy_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_fy_Unit.Location = New System.Drawing.Point(280, 24)
        Me.lbl_fy_Unit.Name = "lbl_fy_Unit"
        Me.lbl_fy_Unit.Size = New System.Drawing.Size(29, 13)
        Me.lbl_fy_Unit.TabIndex = 57
        Me.lbl_fy_Unit.Text = "MPa"
        '
        'grid_Steel
        '
        Me.grid_Steel.AllowUserToAddRows = False
        Me.grid_Steel.AllowUserToDeleteRows = False
        Me.grid_Steel.AllowUserToResizeColumns = False
        Me.grid_Steel.AllowUserToResizeRows = False
        Me.grid_Steel.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Steel.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Steel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.grid_Steel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Steel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Steel_Grade, Me.col_Steel_Quality, Me.col_Steel_Curve, Me.col_Steel_Standard})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.DarkRed
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_Steel.DefaultCellStyle = DataGridViewCellStyle17
        Me.grid_Steel.Location = New System.Drawing.Point(17, 47)
        Me.grid_Steel.MultiSelect = False
        Me.grid_Steel.Name = "grid_Steel"
        Me.grid_Steel.ReadOnly = True
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Steel.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.grid_Steel.RowHeadersVisible = False
        Me.grid_Steel.RowTemplate.Height = 24
        Me.grid_Steel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Steel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Steel.ShowCellToolTips = False
        Me.grid_Steel.Size = New System.Drawing.Size(295, 246)
        Me.grid_Steel.TabIndex = 43
        '
        'col_Steel_Grade
        '
        Me.col_Steel_Grade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Steel_Grade.FillWeight = 30.0!
        Me.col_Steel_Grade.HeaderText = "Grade"
        Me.col_Steel_Grade.Name = "col_Steel_Grade"
        Me.col_Steel_Grade.ReadOnly = True
        Me.col_Steel_Grade.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Steel_Grade.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Steel_Quality
        '
        Me.col_Steel_Quality.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Steel_Quality.FillWeight = 30.0!
        Me.col_Steel_Quality.HeaderText = "Quality"
        Me.col_Steel_Quality.Name = "col_Steel_Quality"
        Me.col_Steel_Quality.ReadOnly = True
        Me.col_Steel_Quality.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Steel_Quality.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Steel_Curve
        '
        Me.col_Steel_Curve.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle18.NullValue = Nothing
        Me.col_Steel_Curve.DefaultCellStyle = DataGridViewCellStyle18
        Me.col_Steel_Curve.FillWeight = 40.0!
        Me.col_Steel_Curve.HeaderText = "Reduction curve"
        Me.col_Steel_Curve.Name = "col_Steel_Curve"
        Me.col_Steel_Curve.ReadOnly = True
        Me.col_Steel_Curve.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Steel_Curve.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Steel_Standard
        '
        Me.col_Steel_Standard.HeaderText = "Standard"
        Me.col_Steel_Standard.Name = "col_Steel_Standard"
        Me.col_Steel_Standard.ReadOnly = True
        Me.col_Steel_Standard.Visible = False
        '
        'txt_fy
        '
        Me.txt_fy.Location = New System.Drawing.Point(225, 20)
        Me.txt_fy.Name = "txt_fy"
        Me.txt_fy.Size = New System.Drawing.Size(49, 20)
        Me.txt_fy.TabIndex = 56
        Me.txt_fy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_FyImposed
        '
        Me.chk_FyImposed.AutoSize = True
        Me.chk_FyImposed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_FyImposed.Location = New System.Drawing.Point(17, 23)
        Me.chk_FyImposed.Name = "chk_FyImposed"
        Me.chk_FyImposed.Size = New System.Drawing.Size(132, 17)
        Me.chk_FyImposed.TabIndex = 54
        Me.chk_FyImposed.Text = "Yield strength imposed"
        Me.chk_FyImposed.UseVisualStyleBackColor = True
        '
        'img_Expert
        '
        Me.img_Expert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.img_Expert.Image = CType(resources.GetObject("img_Expert.Image"), System.Drawing.Image)
        Me.img_Expert.Location = New System.Drawing.Point(16, 492)
        Me.img_Expert.Name = "img_Expert"
        Me.img_Expert.Size = New System.Drawing.Size(25, 26)
        Me.img_Expert.TabIndex = 53
        Me.img_Expert.TabStop = False
        '
        'grp_CHS
        '
        Me.grp_CHS.Controls.Add(Me.lbl_CHS_HotRolled)
        Me.grp_CHS.Controls.Add(Me.lbl_CHS_Class4)
        Me.grp_CHS.Controls.Add(Me.lbl_VersionCHS)
        Me.grp_CHS.Controls.Add(Me.lst_CHS_Profile)
        Me.grp_CHS.Controls.Add(Me.lst_CHS_Serie)
        Me.grp_CHS.Controls.Add(Me.lbl_CHS_Serie)
        Me.grp_CHS.Controls.Add(Me.lbl_CHS_Profile)
        Me.grp_CHS.ForeColor = System.Drawing.Color.Maroon
        Me.grp_CHS.Location = New System.Drawing.Point(137, 497)
        Me.grp_CHS.Name = "grp_CHS"
        Me.grp_CHS.Size = New System.Drawing.Size(546, 163)
        Me.grp_CHS.TabIndex = 54
        Me.grp_CHS.TabStop = False
        Me.grp_CHS.Text = "Circular Hollow Sections"
        '
        'lbl_CHS_HotRolled
        '
        Me.lbl_CHS_HotRolled.AutoSize = True
        Me.lbl_CHS_HotRolled.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_CHS_HotRolled.Location = New System.Drawing.Point(70, 127)
        Me.lbl_CHS_HotRolled.Name = "lbl_CHS_HotRolled"
        Me.lbl_CHS_HotRolled.Size = New System.Drawing.Size(63, 13)
        Me.lbl_CHS_HotRolled.TabIndex = 67
        Me.lbl_CHS_HotRolled.Text = "Hot finished"
        '
        'lbl_CHS_Class4
        '
        Me.lbl_CHS_Class4.AutoSize = True
        Me.lbl_CHS_Class4.ForeColor = System.Drawing.Color.Red
        Me.lbl_CHS_Class4.Location = New System.Drawing.Point(270, 140)
        Me.lbl_CHS_Class4.Name = "lbl_CHS_Class4"
        Me.lbl_CHS_Class4.Size = New System.Drawing.Size(241, 13)
        Me.lbl_CHS_Class4.TabIndex = 66
        Me.lbl_CHS_Class4.Text = "Section Class 4 : Out of the scope of the software"
        Me.lbl_CHS_Class4.Visible = False
        '
        'lbl_VersionCHS
        '
        Me.lbl_VersionCHS.AutoSize = True
        Me.lbl_VersionCHS.Location = New System.Drawing.Point(480, 1)
        Me.lbl_VersionCHS.Name = "lbl_VersionCHS"
        Me.lbl_VersionCHS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_VersionCHS.Size = New System.Drawing.Size(58, 13)
        Me.lbl_VersionCHS.TabIndex = 65
        Me.lbl_VersionCHS.Text = "v 2016_01"
        Me.lbl_VersionCHS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lst_CHS_Profile
        '
        Me.lst_CHS_Profile.FormattingEnabled = True
        Me.lst_CHS_Profile.Location = New System.Drawing.Point(273, 42)
        Me.lst_CHS_Profile.Name = "lst_CHS_Profile"
        Me.lst_CHS_Profile.Size = New System.Drawing.Size(207, 95)
        Me.lst_CHS_Profile.TabIndex = 40
        '
        'lst_CHS_Serie
        '
        Me.lst_CHS_Serie.FormattingEnabled = True
        Me.lst_CHS_Serie.Location = New System.Drawing.Point(70, 42)
        Me.lst_CHS_Serie.Name = "lst_CHS_Serie"
        Me.lst_CHS_Serie.Size = New System.Drawing.Size(120, 82)
        Me.lst_CHS_Serie.TabIndex = 36
        '
        'lbl_CHS_Serie
        '
        Me.lbl_CHS_Serie.AutoSize = True
        Me.lbl_CHS_Serie.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_CHS_Serie.Location = New System.Drawing.Point(70, 24)
        Me.lbl_CHS_Serie.Name = "lbl_CHS_Serie"
        Me.lbl_CHS_Serie.Size = New System.Drawing.Size(31, 13)
        Me.lbl_CHS_Serie.TabIndex = 35
        Me.lbl_CHS_Serie.Text = "Serie"
        '
        'lbl_CHS_Profile
        '
        Me.lbl_CHS_Profile.AutoSize = True
        Me.lbl_CHS_Profile.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_CHS_Profile.Location = New System.Drawing.Point(273, 24)
        Me.lbl_CHS_Profile.Name = "lbl_CHS_Profile"
        Me.lbl_CHS_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_CHS_Profile.TabIndex = 39
        Me.lbl_CHS_Profile.Text = "Profile"
        '
        'grp_SHS
        '
        Me.grp_SHS.Controls.Add(Me.lbl_SHS_HotRolled)
        Me.grp_SHS.Controls.Add(Me.lbl_VersionSHS)
        Me.grp_SHS.Controls.Add(Me.lst_SHS_Profile)
        Me.grp_SHS.Controls.Add(Me.lst_SHS_Serie)
        Me.grp_SHS.Controls.Add(Me.lbl_SHS_Serie)
        Me.grp_SHS.Controls.Add(Me.lbl_SHS_Profile)
        Me.grp_SHS.ForeColor = System.Drawing.Color.Maroon
        Me.grp_SHS.Location = New System.Drawing.Point(203, 487)
        Me.grp_SHS.Name = "grp_SHS"
        Me.grp_SHS.Size = New System.Drawing.Size(546, 163)
        Me.grp_SHS.TabIndex = 55
        Me.grp_SHS.TabStop = False
        Me.grp_SHS.Text = "Square Hollow Sections"
        '
        'lbl_SHS_HotRolled
        '
        Me.lbl_SHS_HotRolled.AutoSize = True
        Me.lbl_SHS_HotRolled.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_SHS_HotRolled.Location = New System.Drawing.Point(70, 140)
        Me.lbl_SHS_HotRolled.Name = "lbl_SHS_HotRolled"
        Me.lbl_SHS_HotRolled.Size = New System.Drawing.Size(63, 13)
        Me.lbl_SHS_HotRolled.TabIndex = 66
        Me.lbl_SHS_HotRolled.Text = "Hot finished"
        '
        'lbl_VersionSHS
        '
        Me.lbl_VersionSHS.AutoSize = True
        Me.lbl_VersionSHS.Location = New System.Drawing.Point(480, 1)
        Me.lbl_VersionSHS.Name = "lbl_VersionSHS"
        Me.lbl_VersionSHS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_VersionSHS.Size = New System.Drawing.Size(58, 13)
        Me.lbl_VersionSHS.TabIndex = 65
        Me.lbl_VersionSHS.Text = "v 2016_01"
        Me.lbl_VersionSHS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lst_SHS_Profile
        '
        Me.lst_SHS_Profile.FormattingEnabled = True
        Me.lst_SHS_Profile.Location = New System.Drawing.Point(273, 42)
        Me.lst_SHS_Profile.Name = "lst_SHS_Profile"
        Me.lst_SHS_Profile.Size = New System.Drawing.Size(207, 108)
        Me.lst_SHS_Profile.TabIndex = 40
        '
        'lst_SHS_Serie
        '
        Me.lst_SHS_Serie.FormattingEnabled = True
        Me.lst_SHS_Serie.Location = New System.Drawing.Point(70, 42)
        Me.lst_SHS_Serie.Name = "lst_SHS_Serie"
        Me.lst_SHS_Serie.Size = New System.Drawing.Size(120, 95)
        Me.lst_SHS_Serie.TabIndex = 36
        '
        'lbl_SHS_Serie
        '
        Me.lbl_SHS_Serie.AutoSize = True
        Me.lbl_SHS_Serie.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_SHS_Serie.Location = New System.Drawing.Point(70, 24)
        Me.lbl_SHS_Serie.Name = "lbl_SHS_Serie"
        Me.lbl_SHS_Serie.Size = New System.Drawing.Size(31, 13)
        Me.lbl_SHS_Serie.TabIndex = 35
        Me.lbl_SHS_Serie.Text = "Serie"
        '
        'lbl_SHS_Profile
        '
        Me.lbl_SHS_Profile.AutoSize = True
        Me.lbl_SHS_Profile.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_SHS_Profile.Location = New System.Drawing.Point(273, 24)
        Me.lbl_SHS_Profile.Name = "lbl_SHS_Profile"
        Me.lbl_SHS_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_SHS_Profile.TabIndex = 39
        Me.lbl_SHS_Profile.Text = "Profile"
        '
        'grp_RHS
        '
        Me.grp_RHS.Controls.Add(Me.lbl_RHS_HotRolled)
        Me.grp_RHS.Controls.Add(Me.lbl_VersionRHS)
        Me.grp_RHS.Controls.Add(Me.lst_RHS_Profile)
        Me.grp_RHS.Controls.Add(Me.lst_RHS_Serie)
        Me.grp_RHS.Controls.Add(Me.lbl_RHS_Serie)
        Me.grp_RHS.Controls.Add(Me.lbl_RHS_Profile)
        Me.grp_RHS.ForeColor = System.Drawing.Color.Maroon
        Me.grp_RHS.Location = New System.Drawing.Point(772, 511)
        Me.grp_RHS.Name = "grp_RHS"
        Me.grp_RHS.Size = New System.Drawing.Size(546, 163)
        Me.grp_RHS.TabIndex = 56
        Me.grp_RHS.TabStop = False
        Me.grp_RHS.Text = "Rectangular Hollow Sections"
        '
        'lbl_RHS_HotRolled
        '
        Me.lbl_RHS_HotRolled.AutoSize = True
        Me.lbl_RHS_HotRolled.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_RHS_HotRolled.Location = New System.Drawing.Point(74, 138)
        Me.lbl_RHS_HotRolled.Name = "lbl_RHS_HotRolled"
        Me.lbl_RHS_HotRolled.Size = New System.Drawing.Size(52, 13)
        Me.lbl_RHS_HotRolled.TabIndex = 66
        Me.lbl_RHS_HotRolled.Text = "Hot rolled"
        '
        'lbl_VersionRHS
        '
        Me.lbl_VersionRHS.AutoSize = True
        Me.lbl_VersionRHS.Location = New System.Drawing.Point(480, 1)
        Me.lbl_VersionRHS.Name = "lbl_VersionRHS"
        Me.lbl_VersionRHS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_VersionRHS.Size = New System.Drawing.Size(58, 13)
        Me.lbl_VersionRHS.TabIndex = 65
        Me.lbl_VersionRHS.Text = "v 2016_01"
        Me.lbl_VersionRHS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lst_RHS_Profile
        '
        Me.lst_RHS_Profile.FormattingEnabled = True
        Me.lst_RHS_Profile.Location = New System.Drawing.Point(273, 39)
        Me.lst_RHS_Profile.Name = "lst_RHS_Profile"
        Me.lst_RHS_Profile.Size = New System.Drawing.Size(207, 108)
        Me.lst_RHS_Profile.TabIndex = 40
        '
        'lst_RHS_Serie
        '
        Me.lst_RHS_Serie.FormattingEnabled = True
        Me.lst_RHS_Serie.Location = New System.Drawing.Point(74, 39)
        Me.lst_RHS_Serie.Name = "lst_RHS_Serie"
        Me.lst_RHS_Serie.Size = New System.Drawing.Size(120, 95)
        Me.lst_RHS_Serie.TabIndex = 36
        '
        'lbl_RHS_Serie
        '
        Me.lbl_RHS_Serie.AutoSize = True
        Me.lbl_RHS_Serie.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_RHS_Serie.Location = New System.Drawing.Point(74, 20)
        Me.lbl_RHS_Serie.Name = "lbl_RHS_Serie"
        Me.lbl_RHS_Serie.Size = New System.Drawing.Size(31, 13)
        Me.lbl_RHS_Serie.TabIndex = 35
        Me.lbl_RHS_Serie.Text = "Serie"
        '
        'lbl_RHS_Profile
        '
        Me.lbl_RHS_Profile.AutoSize = True
        Me.lbl_RHS_Profile.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_RHS_Profile.Location = New System.Drawing.Point(273, 20)
        Me.lbl_RHS_Profile.Name = "lbl_RHS_Profile"
        Me.lbl_RHS_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_RHS_Profile.TabIndex = 39
        Me.lbl_RHS_Profile.Text = "Profile"
        '
        'grp_CHSDimensions
        '
        Me.grp_CHSDimensions.Controls.Add(Me.lbl_CHSDimensions_Class4)
        Me.grp_CHSDimensions.Controls.Add(Me.lbl_CHSDimensions_Profile)
        Me.grp_CHSDimensions.Controls.Add(Me.lst_CHSDimensions_Profiles)
        Me.grp_CHSDimensions.Controls.Add(Me.btn_CHSDimensions_Remove)
        Me.grp_CHSDimensions.Controls.Add(Me.grp_CHSDimensions_Geometry)
        Me.grp_CHSDimensions.Controls.Add(Me.btn_CHSDimensions_Add)
        Me.grp_CHSDimensions.ForeColor = System.Drawing.Color.Maroon
        Me.grp_CHSDimensions.Location = New System.Drawing.Point(823, 497)
        Me.grp_CHSDimensions.Name = "grp_CHSDimensions"
        Me.grp_CHSDimensions.Size = New System.Drawing.Size(547, 163)
        Me.grp_CHSDimensions.TabIndex = 57
        Me.grp_CHSDimensions.TabStop = False
        Me.grp_CHSDimensions.Text = "Circular Hollow Sections (by Dimensions)"
        '
        'lbl_CHSDimensions_Class4
        '
        Me.lbl_CHSDimensions_Class4.AutoSize = True
        Me.lbl_CHSDimensions_Class4.ForeColor = System.Drawing.Color.Red
        Me.lbl_CHSDimensions_Class4.Location = New System.Drawing.Point(268, 106)
        Me.lbl_CHSDimensions_Class4.Name = "lbl_CHSDimensions_Class4"
        Me.lbl_CHSDimensions_Class4.Size = New System.Drawing.Size(252, 13)
        Me.lbl_CHSDimensions_Class4.TabIndex = 35
        Me.lbl_CHSDimensions_Class4.Text = "Section of class 4 : Out of the scope of the software"
        Me.lbl_CHSDimensions_Class4.Visible = False
        '
        'lbl_CHSDimensions_Profile
        '
        Me.lbl_CHSDimensions_Profile.AutoSize = True
        Me.lbl_CHSDimensions_Profile.Location = New System.Drawing.Point(273, 16)
        Me.lbl_CHSDimensions_Profile.Name = "lbl_CHSDimensions_Profile"
        Me.lbl_CHSDimensions_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_CHSDimensions_Profile.TabIndex = 31
        Me.lbl_CHSDimensions_Profile.Text = "Profile"
        '
        'lst_CHSDimensions_Profiles
        '
        Me.lst_CHSDimensions_Profiles.FormattingEnabled = True
        Me.lst_CHSDimensions_Profiles.Location = New System.Drawing.Point(271, 34)
        Me.lst_CHSDimensions_Profiles.Name = "lst_CHSDimensions_Profiles"
        Me.lst_CHSDimensions_Profiles.Size = New System.Drawing.Size(210, 69)
        Me.lst_CHSDimensions_Profiles.TabIndex = 33
        '
        'btn_CHSDimensions_Remove
        '
        Me.btn_CHSDimensions_Remove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_CHSDimensions_Remove.Location = New System.Drawing.Point(405, 122)
        Me.btn_CHSDimensions_Remove.Name = "btn_CHSDimensions_Remove"
        Me.btn_CHSDimensions_Remove.Size = New System.Drawing.Size(76, 23)
        Me.btn_CHSDimensions_Remove.TabIndex = 34
        Me.btn_CHSDimensions_Remove.Text = "Remove"
        Me.btn_CHSDimensions_Remove.UseVisualStyleBackColor = True
        '
        'grp_CHSDimensions_Geometry
        '
        Me.grp_CHSDimensions_Geometry.Controls.Add(Me.rtxt_CHSDimensions_t)
        Me.grp_CHSDimensions_Geometry.Controls.Add(Me.rtxt_CHSDimensions_Dext)
        Me.grp_CHSDimensions_Geometry.Controls.Add(Me.lbl_CHSDimensions_t_Unit)
        Me.grp_CHSDimensions_Geometry.Controls.Add(Me.txt_CHSDimensions_t)
        Me.grp_CHSDimensions_Geometry.Controls.Add(Me.lbl_CHSDimensions_Dext_Unit)
        Me.grp_CHSDimensions_Geometry.Controls.Add(Me.txt_CHSDimensions_Dext)
        Me.grp_CHSDimensions_Geometry.Location = New System.Drawing.Point(54, 18)
        Me.grp_CHSDimensions_Geometry.Name = "grp_CHSDimensions_Geometry"
        Me.grp_CHSDimensions_Geometry.Size = New System.Drawing.Size(136, 98)
        Me.grp_CHSDimensions_Geometry.TabIndex = 12
        Me.grp_CHSDimensions_Geometry.TabStop = False
        Me.grp_CHSDimensions_Geometry.Text = "Geometry"
        '
        'rtxt_CHSDimensions_t
        '
        Me.rtxt_CHSDimensions_t.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_CHSDimensions_t.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_CHSDimensions_t.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_CHSDimensions_t.Location = New System.Drawing.Point(15, 45)
        Me.rtxt_CHSDimensions_t.Multiline = False
        Me.rtxt_CHSDimensions_t.Name = "rtxt_CHSDimensions_t"
        Me.rtxt_CHSDimensions_t.ReadOnly = True
        Me.rtxt_CHSDimensions_t.Size = New System.Drawing.Size(19, 15)
        Me.rtxt_CHSDimensions_t.TabIndex = 18
        Me.rtxt_CHSDimensions_t.TabStop = False
        Me.rtxt_CHSDimensions_t.Text = "t"
        '
        'rtxt_CHSDimensions_Dext
        '
        Me.rtxt_CHSDimensions_Dext.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_CHSDimensions_Dext.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_CHSDimensions_Dext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_CHSDimensions_Dext.Location = New System.Drawing.Point(15, 24)
        Me.rtxt_CHSDimensions_Dext.Multiline = False
        Me.rtxt_CHSDimensions_Dext.Name = "rtxt_CHSDimensions_Dext"
        Me.rtxt_CHSDimensions_Dext.ReadOnly = True
        Me.rtxt_CHSDimensions_Dext.Size = New System.Drawing.Size(33, 19)
        Me.rtxt_CHSDimensions_Dext.TabIndex = 13
        Me.rtxt_CHSDimensions_Dext.TabStop = False
        Me.rtxt_CHSDimensions_Dext.Text = "Dext"
        '
        'lbl_CHSDimensions_t_Unit
        '
        Me.lbl_CHSDimensions_t_Unit.AutoSize = True
        Me.lbl_CHSDimensions_t_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_CHSDimensions_t_Unit.Location = New System.Drawing.Point(108, 48)
        Me.lbl_CHSDimensions_t_Unit.Name = "lbl_CHSDimensions_t_Unit"
        Me.lbl_CHSDimensions_t_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_CHSDimensions_t_Unit.TabIndex = 20
        Me.lbl_CHSDimensions_t_Unit.Text = "mm"
        '
        'txt_CHSDimensions_t
        '
        Me.txt_CHSDimensions_t.Location = New System.Drawing.Point(53, 45)
        Me.txt_CHSDimensions_t.Name = "txt_CHSDimensions_t"
        Me.txt_CHSDimensions_t.Size = New System.Drawing.Size(49, 20)
        Me.txt_CHSDimensions_t.TabIndex = 15
        Me.txt_CHSDimensions_t.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CHSDimensions_Dext_Unit
        '
        Me.lbl_CHSDimensions_Dext_Unit.AutoSize = True
        Me.lbl_CHSDimensions_Dext_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_CHSDimensions_Dext_Unit.Location = New System.Drawing.Point(108, 26)
        Me.lbl_CHSDimensions_Dext_Unit.Name = "lbl_CHSDimensions_Dext_Unit"
        Me.lbl_CHSDimensions_Dext_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_CHSDimensions_Dext_Unit.TabIndex = 15
        Me.lbl_CHSDimensions_Dext_Unit.Text = "mm"
        '
        'txt_CHSDimensions_Dext
        '
        Me.txt_CHSDimensions_Dext.Location = New System.Drawing.Point(53, 23)
        Me.txt_CHSDimensions_Dext.Name = "txt_CHSDimensions_Dext"
        Me.txt_CHSDimensions_Dext.Size = New System.Drawing.Size(49, 20)
        Me.txt_CHSDimensions_Dext.TabIndex = 14
        Me.txt_CHSDimensions_Dext.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_CHSDimensions_Add
        '
        Me.btn_CHSDimensions_Add.Image = CType(resources.GetObject("btn_CHSDimensions_Add.Image"), System.Drawing.Image)
        Me.btn_CHSDimensions_Add.Location = New System.Drawing.Point(219, 66)
        Me.btn_CHSDimensions_Add.Name = "btn_CHSDimensions_Add"
        Me.btn_CHSDimensions_Add.Size = New System.Drawing.Size(26, 23)
        Me.btn_CHSDimensions_Add.TabIndex = 32
        Me.btn_CHSDimensions_Add.UseVisualStyleBackColor = True
        '
        'grp_SHSDimensions
        '
        Me.grp_SHSDimensions.Controls.Add(Me.lbl_SHSDimensions_Profile)
        Me.grp_SHSDimensions.Controls.Add(Me.lst_SHSDimensions_Profiles)
        Me.grp_SHSDimensions.Controls.Add(Me.btn_SHSDimensions_Remove)
        Me.grp_SHSDimensions.Controls.Add(Me.grp_SHSDimensions_Geometry)
        Me.grp_SHSDimensions.Controls.Add(Me.btn_SHSDimensions_Add)
        Me.grp_SHSDimensions.ForeColor = System.Drawing.Color.Maroon
        Me.grp_SHSDimensions.Location = New System.Drawing.Point(107, 503)
        Me.grp_SHSDimensions.Name = "grp_SHSDimensions"
        Me.grp_SHSDimensions.Size = New System.Drawing.Size(547, 163)
        Me.grp_SHSDimensions.TabIndex = 58
        Me.grp_SHSDimensions.TabStop = False
        Me.grp_SHSDimensions.Text = "Square Hollow Sections (Dimensions)"
        '
        'lbl_SHSDimensions_Profile
        '
        Me.lbl_SHSDimensions_Profile.AutoSize = True
        Me.lbl_SHSDimensions_Profile.Location = New System.Drawing.Point(273, 16)
        Me.lbl_SHSDimensions_Profile.Name = "lbl_SHSDimensions_Profile"
        Me.lbl_SHSDimensions_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_SHSDimensions_Profile.TabIndex = 31
        Me.lbl_SHSDimensions_Profile.Text = "Profile"
        '
        'lst_SHSDimensions_Profiles
        '
        Me.lst_SHSDimensions_Profiles.FormattingEnabled = True
        Me.lst_SHSDimensions_Profiles.Location = New System.Drawing.Point(271, 34)
        Me.lst_SHSDimensions_Profiles.Name = "lst_SHSDimensions_Profiles"
        Me.lst_SHSDimensions_Profiles.Size = New System.Drawing.Size(210, 95)
        Me.lst_SHSDimensions_Profiles.TabIndex = 33
        '
        'btn_SHSDimensions_Remove
        '
        Me.btn_SHSDimensions_Remove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_SHSDimensions_Remove.Location = New System.Drawing.Point(405, 132)
        Me.btn_SHSDimensions_Remove.Name = "btn_SHSDimensions_Remove"
        Me.btn_SHSDimensions_Remove.Size = New System.Drawing.Size(76, 23)
        Me.btn_SHSDimensions_Remove.TabIndex = 34
        Me.btn_SHSDimensions_Remove.Text = "Remove"
        Me.btn_SHSDimensions_Remove.UseVisualStyleBackColor = True
        '
        'grp_SHSDimensions_Geometry
        '
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.rtxt_SHSDimensions_Rint)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.rtxt_SHSDimensions_Rext)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.rtxt_SHSDimensions_t)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.rtxt_SHSDimensions_b)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.lbl_SHSDimensions_Rext_Unit)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.txt_SHSDimensions_Rint)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.lbl_SHSDimensions_Rint_Unit)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.txt_SHSDimensions_Rext)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.lbl_SHSDimensions_t_Unit)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.txt_SHSDimensions_t)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.lbl_SHSDimensions_b_Unit)
        Me.grp_SHSDimensions_Geometry.Controls.Add(Me.txt_SHSDimensions_b)
        Me.grp_SHSDimensions_Geometry.Location = New System.Drawing.Point(54, 18)
        Me.grp_SHSDimensions_Geometry.Name = "grp_SHSDimensions_Geometry"
        Me.grp_SHSDimensions_Geometry.Size = New System.Drawing.Size(136, 139)
        Me.grp_SHSDimensions_Geometry.TabIndex = 12
        Me.grp_SHSDimensions_Geometry.TabStop = False
        Me.grp_SHSDimensions_Geometry.Text = "Geometry"
        '
        'rtxt_SHSDimensions_Rint
        '
        Me.rtxt_SHSDimensions_Rint.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_SHSDimensions_Rint.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_SHSDimensions_Rint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_SHSDimensions_Rint.Location = New System.Drawing.Point(15, 68)
        Me.rtxt_SHSDimensions_Rint.Multiline = False
        Me.rtxt_SHSDimensions_Rint.Name = "rtxt_SHSDimensions_Rint"
        Me.rtxt_SHSDimensions_Rint.ReadOnly = True
        Me.rtxt_SHSDimensions_Rint.Size = New System.Drawing.Size(29, 20)
        Me.rtxt_SHSDimensions_Rint.TabIndex = 20
        Me.rtxt_SHSDimensions_Rint.TabStop = False
        Me.rtxt_SHSDimensions_Rint.Text = "Rint"
        '
        'rtxt_SHSDimensions_Rext
        '
        Me.rtxt_SHSDimensions_Rext.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_SHSDimensions_Rext.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_SHSDimensions_Rext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_SHSDimensions_Rext.Location = New System.Drawing.Point(15, 91)
        Me.rtxt_SHSDimensions_Rext.Multiline = False
        Me.rtxt_SHSDimensions_Rext.Name = "rtxt_SHSDimensions_Rext"
        Me.rtxt_SHSDimensions_Rext.ReadOnly = True
        Me.rtxt_SHSDimensions_Rext.Size = New System.Drawing.Size(29, 20)
        Me.rtxt_SHSDimensions_Rext.TabIndex = 24
        Me.rtxt_SHSDimensions_Rext.TabStop = False
        Me.rtxt_SHSDimensions_Rext.Text = "Rext"
        '
        'rtxt_SHSDimensions_t
        '
        Me.rtxt_SHSDimensions_t.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_SHSDimensions_t.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_SHSDimensions_t.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_SHSDimensions_t.Location = New System.Drawing.Point(15, 45)
        Me.rtxt_SHSDimensions_t.Multiline = False
        Me.rtxt_SHSDimensions_t.Name = "rtxt_SHSDimensions_t"
        Me.rtxt_SHSDimensions_t.ReadOnly = True
        Me.rtxt_SHSDimensions_t.Size = New System.Drawing.Size(29, 15)
        Me.rtxt_SHSDimensions_t.TabIndex = 18
        Me.rtxt_SHSDimensions_t.TabStop = False
        Me.rtxt_SHSDimensions_t.Text = "t"
        '
        'rtxt_SHSDimensions_b
        '
        Me.rtxt_SHSDimensions_b.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_SHSDimensions_b.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_SHSDimensions_b.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_SHSDimensions_b.Location = New System.Drawing.Point(15, 24)
        Me.rtxt_SHSDimensions_b.Multiline = False
        Me.rtxt_SHSDimensions_b.Name = "rtxt_SHSDimensions_b"
        Me.rtxt_SHSDimensions_b.ReadOnly = True
        Me.rtxt_SHSDimensions_b.Size = New System.Drawing.Size(29, 15)
        Me.rtxt_SHSDimensions_b.TabIndex = 13
        Me.rtxt_SHSDimensions_b.TabStop = False
        Me.rtxt_SHSDimensions_b.Text = "b"
        '
        'lbl_SHSDimensions_Rext_Unit
        '
        Me.lbl_SHSDimensions_Rext_Unit.AutoSize = True
        Me.lbl_SHSDimensions_Rext_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_SHSDimensions_Rext_Unit.Location = New System.Drawing.Point(102, 94)
        Me.lbl_SHSDimensions_Rext_Unit.Name = "lbl_SHSDimensions_Rext_Unit"
        Me.lbl_SHSDimensions_Rext_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_SHSDimensions_Rext_Unit.TabIndex = 26
        Me.lbl_SHSDimensions_Rext_Unit.Text = "mm"
        '
        'txt_SHSDimensions_Rint
        '
        Me.txt_SHSDimensions_Rint.Location = New System.Drawing.Point(47, 68)
        Me.txt_SHSDimensions_Rint.Name = "txt_SHSDimensions_Rint"
        Me.txt_SHSDimensions_Rint.Size = New System.Drawing.Size(49, 20)
        Me.txt_SHSDimensions_Rint.TabIndex = 16
        Me.txt_SHSDimensions_Rint.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SHSDimensions_Rint_Unit
        '
        Me.lbl_SHSDimensions_Rint_Unit.AutoSize = True
        Me.lbl_SHSDimensions_Rint_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_SHSDimensions_Rint_Unit.Location = New System.Drawing.Point(102, 71)
        Me.lbl_SHSDimensions_Rint_Unit.Name = "lbl_SHSDimensions_Rint_Unit"
        Me.lbl_SHSDimensions_Rint_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_SHSDimensions_Rint_Unit.TabIndex = 23
        Me.lbl_SHSDimensions_Rint_Unit.Text = "mm"
        '
        'txt_SHSDimensions_Rext
        '
        Me.txt_SHSDimensions_Rext.Location = New System.Drawing.Point(47, 91)
        Me.txt_SHSDimensions_Rext.Name = "txt_SHSDimensions_Rext"
        Me.txt_SHSDimensions_Rext.Size = New System.Drawing.Size(49, 20)
        Me.txt_SHSDimensions_Rext.TabIndex = 17
        Me.txt_SHSDimensions_Rext.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SHSDimensions_t_Unit
        '
        Me.lbl_SHSDimensions_t_Unit.AutoSize = True
        Me.lbl_SHSDimensions_t_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_SHSDimensions_t_Unit.Location = New System.Drawing.Point(102, 48)
        Me.lbl_SHSDimensions_t_Unit.Name = "lbl_SHSDimensions_t_Unit"
        Me.lbl_SHSDimensions_t_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_SHSDimensions_t_Unit.TabIndex = 20
        Me.lbl_SHSDimensions_t_Unit.Text = "mm"
        '
        'txt_SHSDimensions_t
        '
        Me.txt_SHSDimensions_t.Location = New System.Drawing.Point(47, 45)
        Me.txt_SHSDimensions_t.Name = "txt_SHSDimensions_t"
        Me.txt_SHSDimensions_t.Size = New System.Drawing.Size(49, 20)
        Me.txt_SHSDimensions_t.TabIndex = 15
        Me.txt_SHSDimensions_t.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SHSDimensions_b_Unit
        '
        Me.lbl_SHSDimensions_b_Unit.AutoSize = True
        Me.lbl_SHSDimensions_b_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_SHSDimensions_b_Unit.Location = New System.Drawing.Point(102, 26)
        Me.lbl_SHSDimensions_b_Unit.Name = "lbl_SHSDimensions_b_Unit"
        Me.lbl_SHSDimensions_b_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_SHSDimensions_b_Unit.TabIndex = 15
        Me.lbl_SHSDimensions_b_Unit.Text = "mm"
        '
        'txt_SHSDimensions_b
        '
        Me.txt_SHSDimensions_b.Location = New System.Drawing.Point(47, 23)
        Me.txt_SHSDimensions_b.Name = "txt_SHSDimensions_b"
        Me.txt_SHSDimensions_b.Size = New System.Drawing.Size(49, 20)
        Me.txt_SHSDimensions_b.TabIndex = 14
        Me.txt_SHSDimensions_b.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SHSDimensions_Add
        '
        Me.btn_SHSDimensions_Add.Image = CType(resources.GetObject("btn_SHSDimensions_Add.Image"), System.Drawing.Image)
        Me.btn_SHSDimensions_Add.Location = New System.Drawing.Point(219, 66)
        Me.btn_SHSDimensions_Add.Name = "btn_SHSDimensions_Add"
        Me.btn_SHSDimensions_Add.Size = New System.Drawing.Size(26, 23)
        Me.btn_SHSDimensions_Add.TabIndex = 18
        Me.btn_SHSDimensions_Add.UseVisualStyleBackColor = True
        '
        'grp_RHSDimensions
        '
        Me.grp_RHSDimensions.Controls.Add(Me.lbl_RHSDimensions_Profile)
        Me.grp_RHSDimensions.Controls.Add(Me.lst_RHSDimensions_Profiles)
        Me.grp_RHSDimensions.Controls.Add(Me.btn_RHSDimensions_Remove)
        Me.grp_RHSDimensions.Controls.Add(Me.grp_RHSDimensions_Geometry)
        Me.grp_RHSDimensions.Controls.Add(Me.btn_RHSDimensions_Add)
        Me.grp_RHSDimensions.ForeColor = System.Drawing.Color.Maroon
        Me.grp_RHSDimensions.Location = New System.Drawing.Point(47, 518)
        Me.grp_RHSDimensions.Name = "grp_RHSDimensions"
        Me.grp_RHSDimensions.Size = New System.Drawing.Size(547, 163)
        Me.grp_RHSDimensions.TabIndex = 59
        Me.grp_RHSDimensions.TabStop = False
        Me.grp_RHSDimensions.Text = "Rectangular Hollow Sections (Dimensions)"
        '
        'lbl_RHSDimensions_Profile
        '
        Me.lbl_RHSDimensions_Profile.AutoSize = True
        Me.lbl_RHSDimensions_Profile.Location = New System.Drawing.Point(273, 16)
        Me.lbl_RHSDimensions_Profile.Name = "lbl_RHSDimensions_Profile"
        Me.lbl_RHSDimensions_Profile.Size = New System.Drawing.Size(36, 13)
        Me.lbl_RHSDimensions_Profile.TabIndex = 31
        Me.lbl_RHSDimensions_Profile.Text = "Profile"
        '
        'lst_RHSDimensions_Profiles
        '
        Me.lst_RHSDimensions_Profiles.FormattingEnabled = True
        Me.lst_RHSDimensions_Profiles.Location = New System.Drawing.Point(271, 34)
        Me.lst_RHSDimensions_Profiles.Name = "lst_RHSDimensions_Profiles"
        Me.lst_RHSDimensions_Profiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_RHSDimensions_Profiles.Size = New System.Drawing.Size(210, 95)
        Me.lst_RHSDimensions_Profiles.TabIndex = 33
        '
        'btn_RHSDimensions_Remove
        '
        Me.btn_RHSDimensions_Remove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_RHSDimensions_Remove.Location = New System.Drawing.Point(405, 132)
        Me.btn_RHSDimensions_Remove.Name = "btn_RHSDimensions_Remove"
        Me.btn_RHSDimensions_Remove.Size = New System.Drawing.Size(76, 23)
        Me.btn_RHSDimensions_Remove.TabIndex = 34
        Me.btn_RHSDimensions_Remove.Text = "Remove"
        Me.btn_RHSDimensions_Remove.UseVisualStyleBackColor = True
        '
        'grp_RHSDimensions_Geometry
        '
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.rtxt_RHSDimensions_t)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.rtxt_RHSDimensions_Rint)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.rtxt_RHSDimensions_Rext)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.lbl_RHSDimensions_t_Unit)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.rtxt_RHSDimensions_h)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.rtxt_RHSDimensions_b)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.txt_RHSDimensions_t)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.lbl_RHSDimensions_Rext_Unit)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.txt_RHSDimensions_Rint)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.lbl_RHSDimensions_Rint_Unit)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.txt_RHSDimensions_Rext)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.lbl_RHSDimensions_h_Unit)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.txt_RHSDimensions_h)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.txt_RHSDimensions_b)
        Me.grp_RHSDimensions_Geometry.Controls.Add(Me.lbl_RHSDimensions_b_Unit)
        Me.grp_RHSDimensions_Geometry.Location = New System.Drawing.Point(54, 18)
        Me.grp_RHSDimensions_Geometry.Name = "grp_RHSDimensions_Geometry"
        Me.grp_RHSDimensions_Geometry.Size = New System.Drawing.Size(136, 139)
        Me.grp_RHSDimensions_Geometry.TabIndex = 12
        Me.grp_RHSDimensions_Geometry.TabStop = False
        Me.grp_RHSDimensions_Geometry.Text = "Geometry"
        '
        'rtxt_RHSDimensions_t
        '
        Me.rtxt_RHSDimensions_t.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_RHSDimensions_t.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_RHSDimensions_t.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_RHSDimensions_t.Location = New System.Drawing.Point(15, 68)
        Me.rtxt_RHSDimensions_t.Multiline = False
        Me.rtxt_RHSDimensions_t.Name = "rtxt_RHSDimensions_t"
        Me.rtxt_RHSDimensions_t.ReadOnly = True
        Me.rtxt_RHSDimensions_t.Size = New System.Drawing.Size(29, 15)
        Me.rtxt_RHSDimensions_t.TabIndex = 27
        Me.rtxt_RHSDimensions_t.TabStop = False
        Me.rtxt_RHSDimensions_t.Text = "t"
        '
        'rtxt_RHSDimensions_Rint
        '
        Me.rtxt_RHSDimensions_Rint.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_RHSDimensions_Rint.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_RHSDimensions_Rint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_RHSDimensions_Rint.Location = New System.Drawing.Point(15, 91)
        Me.rtxt_RHSDimensions_Rint.Multiline = False
        Me.rtxt_RHSDimensions_Rint.Name = "rtxt_RHSDimensions_Rint"
        Me.rtxt_RHSDimensions_Rint.ReadOnly = True
        Me.rtxt_RHSDimensions_Rint.Size = New System.Drawing.Size(29, 20)
        Me.rtxt_RHSDimensions_Rint.TabIndex = 20
        Me.rtxt_RHSDimensions_Rint.TabStop = False
        Me.rtxt_RHSDimensions_Rint.Text = "Rint"
        '
        'rtxt_RHSDimensions_Rext
        '
        Me.rtxt_RHSDimensions_Rext.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_RHSDimensions_Rext.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_RHSDimensions_Rext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_RHSDimensions_Rext.Location = New System.Drawing.Point(15, 114)
        Me.rtxt_RHSDimensions_Rext.Multiline = False
        Me.rtxt_RHSDimensions_Rext.Name = "rtxt_RHSDimensions_Rext"
        Me.rtxt_RHSDimensions_Rext.ReadOnly = True
        Me.rtxt_RHSDimensions_Rext.Size = New System.Drawing.Size(29, 20)
        Me.rtxt_RHSDimensions_Rext.TabIndex = 24
        Me.rtxt_RHSDimensions_Rext.TabStop = False
        Me.rtxt_RHSDimensions_Rext.Text = "Rext"
        '
        'lbl_RHSDimensions_t_Unit
        '
        Me.lbl_RHSDimensions_t_Unit.AutoSize = True
        Me.lbl_RHSDimensions_t_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_RHSDimensions_t_Unit.Location = New System.Drawing.Point(102, 71)
        Me.lbl_RHSDimensions_t_Unit.Name = "lbl_RHSDimensions_t_Unit"
        Me.lbl_RHSDimensions_t_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_RHSDimensions_t_Unit.TabIndex = 29
        Me.lbl_RHSDimensions_t_Unit.Text = "mm"
        '
        'rtxt_RHSDimensions_h
        '
        Me.rtxt_RHSDimensions_h.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_RHSDimensions_h.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_RHSDimensions_h.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_RHSDimensions_h.Location = New System.Drawing.Point(15, 19)
        Me.rtxt_RHSDimensions_h.Multiline = False
        Me.rtxt_RHSDimensions_h.Name = "rtxt_RHSDimensions_h"
        Me.rtxt_RHSDimensions_h.ReadOnly = True
        Me.rtxt_RHSDimensions_h.Size = New System.Drawing.Size(29, 15)
        Me.rtxt_RHSDimensions_h.TabIndex = 18
        Me.rtxt_RHSDimensions_h.TabStop = False
        Me.rtxt_RHSDimensions_h.Text = "h"
        '
        'rtxt_RHSDimensions_b
        '
        Me.rtxt_RHSDimensions_b.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_RHSDimensions_b.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_RHSDimensions_b.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_RHSDimensions_b.Location = New System.Drawing.Point(15, 44)
        Me.rtxt_RHSDimensions_b.Multiline = False
        Me.rtxt_RHSDimensions_b.Name = "rtxt_RHSDimensions_b"
        Me.rtxt_RHSDimensions_b.ReadOnly = True
        Me.rtxt_RHSDimensions_b.Size = New System.Drawing.Size(29, 15)
        Me.rtxt_RHSDimensions_b.TabIndex = 13
        Me.rtxt_RHSDimensions_b.TabStop = False
        Me.rtxt_RHSDimensions_b.Text = "b"
        '
        'txt_RHSDimensions_t
        '
        Me.txt_RHSDimensions_t.Location = New System.Drawing.Point(47, 68)
        Me.txt_RHSDimensions_t.Name = "txt_RHSDimensions_t"
        Me.txt_RHSDimensions_t.Size = New System.Drawing.Size(49, 20)
        Me.txt_RHSDimensions_t.TabIndex = 16
        Me.txt_RHSDimensions_t.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RHSDimensions_Rext_Unit
        '
        Me.lbl_RHSDimensions_Rext_Unit.AutoSize = True
        Me.lbl_RHSDimensions_Rext_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_RHSDimensions_Rext_Unit.Location = New System.Drawing.Point(102, 117)
        Me.lbl_RHSDimensions_Rext_Unit.Name = "lbl_RHSDimensions_Rext_Unit"
        Me.lbl_RHSDimensions_Rext_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_RHSDimensions_Rext_Unit.TabIndex = 26
        Me.lbl_RHSDimensions_Rext_Unit.Text = "mm"
        '
        'txt_RHSDimensions_Rint
        '
        Me.txt_RHSDimensions_Rint.Location = New System.Drawing.Point(47, 91)
        Me.txt_RHSDimensions_Rint.Name = "txt_RHSDimensions_Rint"
        Me.txt_RHSDimensions_Rint.Size = New System.Drawing.Size(49, 20)
        Me.txt_RHSDimensions_Rint.TabIndex = 17
        Me.txt_RHSDimensions_Rint.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RHSDimensions_Rint_Unit
        '
        Me.lbl_RHSDimensions_Rint_Unit.AutoSize = True
        Me.lbl_RHSDimensions_Rint_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_RHSDimensions_Rint_Unit.Location = New System.Drawing.Point(102, 94)
        Me.lbl_RHSDimensions_Rint_Unit.Name = "lbl_RHSDimensions_Rint_Unit"
        Me.lbl_RHSDimensions_Rint_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_RHSDimensions_Rint_Unit.TabIndex = 23
        Me.lbl_RHSDimensions_Rint_Unit.Text = "mm"
        '
        'txt_RHSDimensions_Rext
        '
        Me.txt_RHSDimensions_Rext.Location = New System.Drawing.Point(47, 114)
        Me.txt_RHSDimensions_Rext.Name = "txt_RHSDimensions_Rext"
        Me.txt_RHSDimensions_Rext.Size = New System.Drawing.Size(49, 20)
        Me.txt_RHSDimensions_Rext.TabIndex = 18
        Me.txt_RHSDimensions_Rext.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RHSDimensions_h_Unit
        '
        Me.lbl_RHSDimensions_h_Unit.AutoSize = True
        Me.lbl_RHSDimensions_h_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_RHSDimensions_h_Unit.Location = New System.Drawing.Point(102, 22)
        Me.lbl_RHSDimensions_h_Unit.Name = "lbl_RHSDimensions_h_Unit"
        Me.lbl_RHSDimensions_h_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_RHSDimensions_h_Unit.TabIndex = 20
        Me.lbl_RHSDimensions_h_Unit.Text = "mm"
        '
        'txt_RHSDimensions_h
        '
        Me.txt_RHSDimensions_h.Location = New System.Drawing.Point(47, 19)
        Me.txt_RHSDimensions_h.Name = "txt_RHSDimensions_h"
        Me.txt_RHSDimensions_h.Size = New System.Drawing.Size(49, 20)
        Me.txt_RHSDimensions_h.TabIndex = 14
        Me.txt_RHSDimensions_h.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_RHSDimensions_b
        '
        Me.txt_RHSDimensions_b.Location = New System.Drawing.Point(47, 43)
        Me.txt_RHSDimensions_b.Name = "txt_RHSDimensions_b"
        Me.txt_RHSDimensions_b.Size = New System.Drawing.Size(49, 20)
        Me.txt_RHSDimensions_b.TabIndex = 15
        Me.txt_RHSDimensions_b.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RHSDimensions_b_Unit
        '
        Me.lbl_RHSDimensions_b_Unit.AutoSize = True
        Me.lbl_RHSDimensions_b_Unit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_RHSDimensions_b_Unit.Location = New System.Drawing.Point(102, 46)
        Me.lbl_RHSDimensions_b_Unit.Name = "lbl_RHSDimensions_b_Unit"
        Me.lbl_RHSDimensions_b_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_RHSDimensions_b_Unit.TabIndex = 15
        Me.lbl_RHSDimensions_b_Unit.Text = "mm"
        '
        'btn_RHSDimensions_Add
        '
        Me.btn_RHSDimensions_Add.Image = CType(resources.GetObject("btn_RHSDimensions_Add.Image"), System.Drawing.Image)
        Me.btn_RHSDimensions_Add.Location = New System.Drawing.Point(219, 66)
        Me.btn_RHSDimensions_Add.Name = "btn_RHSDimensions_Add"
        Me.btn_RHSDimensions_Add.Size = New System.Drawing.Size(26, 23)
        Me.btn_RHSDimensions_Add.TabIndex = 19
        Me.btn_RHSDimensions_Add.UseVisualStyleBackColor = True
        '
        'frm_Composite_CHS
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(1000, 525)
        Me.Controls.Add(Me.grp_RHSDimensions)
        Me.Controls.Add(Me.grp_SHSDimensions)
        Me.Controls.Add(Me.grp_CHSDimensions)
        Me.Controls.Add(Me.grp_RHS)
        Me.Controls.Add(Me.grp_SHS)
        Me.Controls.Add(Me.grp_CHS)
        Me.Controls.Add(Me.img_Expert)
        Me.Controls.Add(Me.grp_PRSCatalogue)
        Me.Controls.Add(Me.grp_Steel)
        Me.Controls.Add(Me.grp_PRSDimensions)
        Me.Controls.Add(Me.grp_Rolled)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_Profile)
        Me.Controls.Add(Me.grp_TypeOfProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Calculation.SetHelpKeyword(Me, "0009")
        Me.hlp_Calculation.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Composite_CHS"
        Me.hlp_Calculation.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exterior Circular Hollow Section"
        CType(Me.img_Profile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_TypeOfProfile.ResumeLayout(False)
        Me.grp_PRSDimensions_Geometry.ResumeLayout(False)
        Me.grp_PRSDimensions_Geometry.PerformLayout()
        Me.grp_Profile.ResumeLayout(False)
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Calculation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Rolled.ResumeLayout(False)
        Me.grp_Rolled.PerformLayout()
        CType(Me.grid_Delivery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_PRSDimensions.ResumeLayout(False)
        Me.grp_PRSDimensions.PerformLayout()
        Me.grp_PRSCatalogue.ResumeLayout(False)
        Me.grp_PRSCatalogue.PerformLayout()
        Me.grp_Steel.ResumeLayout(False)
        Me.grp_Steel.PerformLayout()
        CType(Me.img_ReductionCurve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_Steel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_Expert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_CHS.ResumeLayout(False)
        Me.grp_CHS.PerformLayout()
        Me.grp_SHS.ResumeLayout(False)
        Me.grp_SHS.PerformLayout()
        Me.grp_RHS.ResumeLayout(False)
        Me.grp_RHS.PerformLayout()
        Me.grp_CHSDimensions.ResumeLayout(False)
        Me.grp_CHSDimensions.PerformLayout()
        Me.grp_CHSDimensions_Geometry.ResumeLayout(False)
        Me.grp_CHSDimensions_Geometry.PerformLayout()
        Me.grp_SHSDimensions.ResumeLayout(False)
        Me.grp_SHSDimensions.PerformLayout()
        Me.grp_SHSDimensions_Geometry.ResumeLayout(False)
        Me.grp_SHSDimensions_Geometry.PerformLayout()
        Me.grp_RHSDimensions.ResumeLayout(False)
        Me.grp_RHSDimensions.PerformLayout()
        Me.grp_RHSDimensions_Geometry.ResumeLayout(False)
        Me.grp_RHSDimensions_Geometry.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
