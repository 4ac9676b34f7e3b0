Partial Class frm_Calculation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Calculation))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lbl_Rolled_Serie = New System.Windows.Forms.Label
        Me.lbl_Rolled_Number = New System.Windows.Forms.Label
        Me.btn_Add = New System.Windows.Forms.Button
        Me.img_Profile = New System.Windows.Forms.PictureBox
        Me.grp_TypeOfProfile = New System.Windows.Forms.GroupBox
        Me.lst_TypeOfProfile = New System.Windows.Forms.ListBox
        Me.grp_PRSDimensions_SteelGrade = New System.Windows.Forms.GroupBox
        Me.cmb_PRSDimensions_SteelGrade = New System.Windows.Forms.ComboBox
        Me.grp_PRSDimensions_Geometry = New System.Windows.Forms.GroupBox
        Me.rtxt_PRSDimensions_r = New System.Windows.Forms.RichTextBox
        Me.rtxt_PRSDimensions_Hw = New System.Windows.Forms.RichTextBox
        Me.rtxt_PRSDimensions_tw = New System.Windows.Forms.RichTextBox
        Me.rtxt_PRSDimensions_tf = New System.Windows.Forms.RichTextBox
        Me.rtxt_PRSDimensions_bf = New System.Windows.Forms.RichTextBox
        Me.lbl_PRSDimensions_Rc_Unit = New System.Windows.Forms.Label
        Me.txt_PRSDimensions_Rc = New System.Windows.Forms.TextBox
        Me.lbl_PRSDimensions_Tw_Unit = New System.Windows.Forms.Label
        Me.txt_PRSDimensions_Hw = New System.Windows.Forms.TextBox
        Me.lbl_PRSDimensions_Hw_Unit = New System.Windows.Forms.Label
        Me.txt_PRSDimensions_Tw = New System.Windows.Forms.TextBox
        Me.lbl_PRSDimensions_Tf_Unit = New System.Windows.Forms.Label
        Me.txt_PRSDimensions_Tf = New System.Windows.Forms.TextBox
        Me.lbl_PRSDimensions_Bf_Unit = New System.Windows.Forms.Label
        Me.txt_PRSDimensions_Bf = New System.Windows.Forms.TextBox
        Me.btn_PRSDimensions_Add = New System.Windows.Forms.Button
        Me.grp_Rolled_SteelGrade = New System.Windows.Forms.GroupBox
        Me.chk_HiStar = New System.Windows.Forms.CheckBox
        Me.cmb_SteelGrade = New System.Windows.Forms.ComboBox
        Me.grid_Rolled_Profiles = New System.Windows.Forms.DataGridView
        Me.lst_Rolled_Serie = New System.Windows.Forms.ListBox
        Me.grid_SelectedProfiles = New System.Windows.Forms.DataGridView
        Me.grp_Profile = New System.Windows.Forms.GroupBox
        Me.grid_Properties = New System.Windows.Forms.DataGridView
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.tip_Calculation = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button
        Me.err_Calculation = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_Remove = New System.Windows.Forms.Button
        Me.grp_SelectedProfiles = New System.Windows.Forms.GroupBox
        Me.btn_RemoveAll = New System.Windows.Forms.Button
        Me.btn_CalculationSheet = New System.Windows.Forms.Button
        Me.btn_Verify = New System.Windows.Forms.Button
        Me.hlp_Calculation = New System.Windows.Forms.HelpProvider
        Me.grp_Rolled = New System.Windows.Forms.GroupBox
        Me.grp_PRSDimensions = New System.Windows.Forms.GroupBox
        Me.lbl_PRSDimensions_Profile = New System.Windows.Forms.Label
        Me.lst_PRSDimensions_Profiles = New System.Windows.Forms.ListBox
        Me.btn_PRSDimensions_Remove = New System.Windows.Forms.Button
        Me.grp_PRSCatalogue = New System.Windows.Forms.GroupBox
        Me.lst_PRSCatalogue_Profile = New System.Windows.Forms.ListBox
        Me.grp_PRSCatalogue_SteelGrade = New System.Windows.Forms.GroupBox
        Me.cmb_PRSCatalogue_SteelGrade = New System.Windows.Forms.ComboBox
        Me.lst_PRSCatalogue_Serie = New System.Windows.Forms.ListBox
        Me.lbl_PRSCatalogue_Serie = New System.Windows.Forms.Label
        Me.lbl_PRSCatalogue_Profile = New System.Windows.Forms.Label
        Me.col_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Grade = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Mass = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_VerifiedState = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Index = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Property = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_List = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_HiStar = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.img_Profile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_TypeOfProfile.SuspendLayout()
        Me.grp_PRSDimensions_SteelGrade.SuspendLayout()
        Me.grp_PRSDimensions_Geometry.SuspendLayout()
        Me.grp_Rolled_SteelGrade.SuspendLayout()
        CType(Me.grid_Rolled_Profiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_SelectedProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Profile.SuspendLayout()
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Calculation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelectedProfiles.SuspendLayout()
        Me.grp_Rolled.SuspendLayout()
        Me.grp_PRSDimensions.SuspendLayout()
        Me.grp_PRSCatalogue.SuspendLayout()
        Me.grp_PRSCatalogue_SteelGrade.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Rolled_Serie
        '
        Me.lbl_Rolled_Serie.AutoSize = True
        Me.lbl_Rolled_Serie.Location = New System.Drawing.Point(13, 30)
        Me.lbl_Rolled_Serie.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Rolled_Serie.Name = "lbl_Rolled_Serie"
        Me.lbl_Rolled_Serie.Size = New System.Drawing.Size(48, 17)
        Me.lbl_Rolled_Serie.TabIndex = 4
        Me.lbl_Rolled_Serie.Text = "Series"
        '
        'lbl_Rolled_Number
        '
        Me.lbl_Rolled_Number.AutoSize = True
        Me.lbl_Rolled_Number.Location = New System.Drawing.Point(225, 30)
        Me.lbl_Rolled_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Rolled_Number.Name = "lbl_Rolled_Number"
        Me.lbl_Rolled_Number.Size = New System.Drawing.Size(58, 17)
        Me.lbl_Rolled_Number.TabIndex = 9
        Me.lbl_Rolled_Number.Text = "Number"
        '
        'btn_Add
        '
        Me.btn_Add.Image = CType(resources.GetObject("btn_Add.Image"), System.Drawing.Image)
        Me.btn_Add.Location = New System.Drawing.Point(327, 374)
        Me.btn_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(35, 28)
        Me.btn_Add.TabIndex = 41
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'img_Profile
        '
        Me.img_Profile.BackColor = System.Drawing.SystemColors.Window
        Me.img_Profile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Profile.Location = New System.Drawing.Point(20, 384)
        Me.img_Profile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.img_Profile.Name = "img_Profile"
        Me.img_Profile.Size = New System.Drawing.Size(351, 320)
        Me.img_Profile.TabIndex = 14
        Me.img_Profile.TabStop = False
        '
        'grp_TypeOfProfile
        '
        Me.grp_TypeOfProfile.Controls.Add(Me.lst_TypeOfProfile)
        Me.grp_TypeOfProfile.Location = New System.Drawing.Point(16, 23)
        Me.grp_TypeOfProfile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_TypeOfProfile.Name = "grp_TypeOfProfile"
        Me.grp_TypeOfProfile.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_TypeOfProfile.Size = New System.Drawing.Size(177, 343)
        Me.grp_TypeOfProfile.TabIndex = 1
        Me.grp_TypeOfProfile.TabStop = False
        Me.grp_TypeOfProfile.Text = "Type of profile"
        '
        'lst_TypeOfProfile
        '
        Me.lst_TypeOfProfile.FormattingEnabled = True
        Me.lst_TypeOfProfile.ItemHeight = 16
        Me.lst_TypeOfProfile.Location = New System.Drawing.Point(19, 28)
        Me.lst_TypeOfProfile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_TypeOfProfile.Name = "lst_TypeOfProfile"
        Me.lst_TypeOfProfile.Size = New System.Drawing.Size(141, 292)
        Me.lst_TypeOfProfile.TabIndex = 2
        '
        'grp_PRSDimensions_SteelGrade
        '
        Me.grp_PRSDimensions_SteelGrade.Controls.Add(Me.cmb_PRSDimensions_SteelGrade)
        Me.grp_PRSDimensions_SteelGrade.Location = New System.Drawing.Point(13, 233)
        Me.grp_PRSDimensions_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions_SteelGrade.Name = "grp_PRSDimensions_SteelGrade"
        Me.grp_PRSDimensions_SteelGrade.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions_SteelGrade.Size = New System.Drawing.Size(160, 64)
        Me.grp_PRSDimensions_SteelGrade.TabIndex = 30
        Me.grp_PRSDimensions_SteelGrade.TabStop = False
        Me.grp_PRSDimensions_SteelGrade.Text = "Grade"
        '
        'cmb_PRSDimensions_SteelGrade
        '
        Me.cmb_PRSDimensions_SteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PRSDimensions_SteelGrade.FormattingEnabled = True
        Me.cmb_PRSDimensions_SteelGrade.Location = New System.Drawing.Point(13, 23)
        Me.cmb_PRSDimensions_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_PRSDimensions_SteelGrade.Name = "cmb_PRSDimensions_SteelGrade"
        Me.cmb_PRSDimensions_SteelGrade.Size = New System.Drawing.Size(133, 24)
        Me.cmb_PRSDimensions_SteelGrade.TabIndex = 31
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
        Me.grp_PRSDimensions_Geometry.Location = New System.Drawing.Point(13, 44)
        Me.grp_PRSDimensions_Geometry.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions_Geometry.Name = "grp_PRSDimensions_Geometry"
        Me.grp_PRSDimensions_Geometry.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions_Geometry.Size = New System.Drawing.Size(160, 172)
        Me.grp_PRSDimensions_Geometry.TabIndex = 12
        Me.grp_PRSDimensions_Geometry.TabStop = False
        Me.grp_PRSDimensions_Geometry.Text = "Geometry"
        '
        'rtxt_PRSDimensions_r
        '
        Me.rtxt_PRSDimensions_r.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_r.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_r.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_r.Location = New System.Drawing.Point(20, 133)
        Me.rtxt_PRSDimensions_r.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_PRSDimensions_r.Multiline = False
        Me.rtxt_PRSDimensions_r.Name = "rtxt_PRSDimensions_r"
        Me.rtxt_PRSDimensions_r.ReadOnly = True
        Me.rtxt_PRSDimensions_r.Size = New System.Drawing.Size(25, 18)
        Me.rtxt_PRSDimensions_r.TabIndex = 27
        Me.rtxt_PRSDimensions_r.TabStop = False
        Me.rtxt_PRSDimensions_r.Text = "r"
        '
        'rtxt_PRSDimensions_Hw
        '
        Me.rtxt_PRSDimensions_Hw.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_Hw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_Hw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_Hw.Location = New System.Drawing.Point(20, 82)
        Me.rtxt_PRSDimensions_Hw.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_PRSDimensions_Hw.Multiline = False
        Me.rtxt_PRSDimensions_Hw.Name = "rtxt_PRSDimensions_Hw"
        Me.rtxt_PRSDimensions_Hw.ReadOnly = True
        Me.rtxt_PRSDimensions_Hw.Size = New System.Drawing.Size(25, 18)
        Me.rtxt_PRSDimensions_Hw.TabIndex = 20
        Me.rtxt_PRSDimensions_Hw.TabStop = False
        Me.rtxt_PRSDimensions_Hw.Text = "hw"
        '
        'rtxt_PRSDimensions_tw
        '
        Me.rtxt_PRSDimensions_tw.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_tw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_tw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_tw.Location = New System.Drawing.Point(20, 108)
        Me.rtxt_PRSDimensions_tw.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_PRSDimensions_tw.Multiline = False
        Me.rtxt_PRSDimensions_tw.Name = "rtxt_PRSDimensions_tw"
        Me.rtxt_PRSDimensions_tw.ReadOnly = True
        Me.rtxt_PRSDimensions_tw.Size = New System.Drawing.Size(25, 18)
        Me.rtxt_PRSDimensions_tw.TabIndex = 24
        Me.rtxt_PRSDimensions_tw.TabStop = False
        Me.rtxt_PRSDimensions_tw.Text = "tw"
        '
        'rtxt_PRSDimensions_tf
        '
        Me.rtxt_PRSDimensions_tf.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_tf.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_tf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_tf.Location = New System.Drawing.Point(20, 57)
        Me.rtxt_PRSDimensions_tf.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_PRSDimensions_tf.Multiline = False
        Me.rtxt_PRSDimensions_tf.Name = "rtxt_PRSDimensions_tf"
        Me.rtxt_PRSDimensions_tf.ReadOnly = True
        Me.rtxt_PRSDimensions_tf.Size = New System.Drawing.Size(25, 18)
        Me.rtxt_PRSDimensions_tf.TabIndex = 18
        Me.rtxt_PRSDimensions_tf.TabStop = False
        Me.rtxt_PRSDimensions_tf.Text = "tf"
        '
        'rtxt_PRSDimensions_bf
        '
        Me.rtxt_PRSDimensions_bf.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_PRSDimensions_bf.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_PRSDimensions_bf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_PRSDimensions_bf.Location = New System.Drawing.Point(20, 33)
        Me.rtxt_PRSDimensions_bf.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_PRSDimensions_bf.Multiline = False
        Me.rtxt_PRSDimensions_bf.Name = "rtxt_PRSDimensions_bf"
        Me.rtxt_PRSDimensions_bf.ReadOnly = True
        Me.rtxt_PRSDimensions_bf.Size = New System.Drawing.Size(25, 18)
        Me.rtxt_PRSDimensions_bf.TabIndex = 13
        Me.rtxt_PRSDimensions_bf.TabStop = False
        Me.rtxt_PRSDimensions_bf.Text = "bf"
        '
        'lbl_PRSDimensions_Rc_Unit
        '
        Me.lbl_PRSDimensions_Rc_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Rc_Unit.Location = New System.Drawing.Point(120, 134)
        Me.lbl_PRSDimensions_Rc_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSDimensions_Rc_Unit.Name = "lbl_PRSDimensions_Rc_Unit"
        Me.lbl_PRSDimensions_Rc_Unit.Size = New System.Drawing.Size(30, 17)
        Me.lbl_PRSDimensions_Rc_Unit.TabIndex = 29
        Me.lbl_PRSDimensions_Rc_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Rc
        '
        Me.txt_PRSDimensions_Rc.Location = New System.Drawing.Point(47, 130)
        Me.txt_PRSDimensions_Rc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_PRSDimensions_Rc.Name = "txt_PRSDimensions_Rc"
        Me.txt_PRSDimensions_Rc.Size = New System.Drawing.Size(64, 22)
        Me.txt_PRSDimensions_Rc.TabIndex = 28
        Me.txt_PRSDimensions_Rc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Tw_Unit
        '
        Me.lbl_PRSDimensions_Tw_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Tw_Unit.Location = New System.Drawing.Point(120, 110)
        Me.lbl_PRSDimensions_Tw_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSDimensions_Tw_Unit.Name = "lbl_PRSDimensions_Tw_Unit"
        Me.lbl_PRSDimensions_Tw_Unit.Size = New System.Drawing.Size(30, 17)
        Me.lbl_PRSDimensions_Tw_Unit.TabIndex = 26
        Me.lbl_PRSDimensions_Tw_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Hw
        '
        Me.txt_PRSDimensions_Hw.Location = New System.Drawing.Point(47, 80)
        Me.txt_PRSDimensions_Hw.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_PRSDimensions_Hw.Name = "txt_PRSDimensions_Hw"
        Me.txt_PRSDimensions_Hw.Size = New System.Drawing.Size(64, 22)
        Me.txt_PRSDimensions_Hw.TabIndex = 22
        Me.txt_PRSDimensions_Hw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Hw_Unit
        '
        Me.lbl_PRSDimensions_Hw_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Hw_Unit.Location = New System.Drawing.Point(120, 84)
        Me.lbl_PRSDimensions_Hw_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSDimensions_Hw_Unit.Name = "lbl_PRSDimensions_Hw_Unit"
        Me.lbl_PRSDimensions_Hw_Unit.Size = New System.Drawing.Size(30, 17)
        Me.lbl_PRSDimensions_Hw_Unit.TabIndex = 23
        Me.lbl_PRSDimensions_Hw_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Tw
        '
        Me.txt_PRSDimensions_Tw.Location = New System.Drawing.Point(47, 106)
        Me.txt_PRSDimensions_Tw.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_PRSDimensions_Tw.Name = "txt_PRSDimensions_Tw"
        Me.txt_PRSDimensions_Tw.Size = New System.Drawing.Size(64, 22)
        Me.txt_PRSDimensions_Tw.TabIndex = 25
        Me.txt_PRSDimensions_Tw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Tf_Unit
        '
        Me.lbl_PRSDimensions_Tf_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Tf_Unit.Location = New System.Drawing.Point(120, 58)
        Me.lbl_PRSDimensions_Tf_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSDimensions_Tf_Unit.Name = "lbl_PRSDimensions_Tf_Unit"
        Me.lbl_PRSDimensions_Tf_Unit.Size = New System.Drawing.Size(30, 17)
        Me.lbl_PRSDimensions_Tf_Unit.TabIndex = 20
        Me.lbl_PRSDimensions_Tf_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Tf
        '
        Me.txt_PRSDimensions_Tf.Location = New System.Drawing.Point(47, 54)
        Me.txt_PRSDimensions_Tf.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_PRSDimensions_Tf.Name = "txt_PRSDimensions_Tf"
        Me.txt_PRSDimensions_Tf.Size = New System.Drawing.Size(64, 22)
        Me.txt_PRSDimensions_Tf.TabIndex = 19
        Me.txt_PRSDimensions_Tf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PRSDimensions_Bf_Unit
        '
        Me.lbl_PRSDimensions_Bf_Unit.AutoSize = True
        Me.lbl_PRSDimensions_Bf_Unit.Location = New System.Drawing.Point(120, 33)
        Me.lbl_PRSDimensions_Bf_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSDimensions_Bf_Unit.Name = "lbl_PRSDimensions_Bf_Unit"
        Me.lbl_PRSDimensions_Bf_Unit.Size = New System.Drawing.Size(30, 17)
        Me.lbl_PRSDimensions_Bf_Unit.TabIndex = 15
        Me.lbl_PRSDimensions_Bf_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Bf
        '
        Me.txt_PRSDimensions_Bf.Location = New System.Drawing.Point(47, 30)
        Me.txt_PRSDimensions_Bf.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_PRSDimensions_Bf.Name = "txt_PRSDimensions_Bf"
        Me.txt_PRSDimensions_Bf.Size = New System.Drawing.Size(64, 22)
        Me.txt_PRSDimensions_Bf.TabIndex = 14
        Me.txt_PRSDimensions_Bf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_PRSDimensions_Add
        '
        Me.btn_PRSDimensions_Add.Image = CType(resources.GetObject("btn_PRSDimensions_Add.Image"), System.Drawing.Image)
        Me.btn_PRSDimensions_Add.Location = New System.Drawing.Point(183, 95)
        Me.btn_PRSDimensions_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_PRSDimensions_Add.Name = "btn_PRSDimensions_Add"
        Me.btn_PRSDimensions_Add.Size = New System.Drawing.Size(35, 28)
        Me.btn_PRSDimensions_Add.TabIndex = 32
        Me.btn_PRSDimensions_Add.UseVisualStyleBackColor = True
        '
        'grp_Rolled_SteelGrade
        '
        Me.grp_Rolled_SteelGrade.Controls.Add(Me.chk_HiStar)
        Me.grp_Rolled_SteelGrade.Controls.Add(Me.cmb_SteelGrade)
        Me.grp_Rolled_SteelGrade.Location = New System.Drawing.Point(13, 233)
        Me.grp_Rolled_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled_SteelGrade.Name = "grp_Rolled_SteelGrade"
        Me.grp_Rolled_SteelGrade.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled_SteelGrade.Size = New System.Drawing.Size(160, 96)
        Me.grp_Rolled_SteelGrade.TabIndex = 6
        Me.grp_Rolled_SteelGrade.TabStop = False
        Me.grp_Rolled_SteelGrade.Text = "Grade"
        '
        'chk_HiStar
        '
        Me.chk_HiStar.AutoSize = True
        Me.chk_HiStar.ForeColor = System.Drawing.Color.Blue
        Me.chk_HiStar.Location = New System.Drawing.Point(29, 57)
        Me.chk_HiStar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_HiStar.Name = "chk_HiStar"
        Me.chk_HiStar.Size = New System.Drawing.Size(90, 20)
        Me.chk_HiStar.TabIndex = 8
        Me.chk_HiStar.Text = "HISTAR©"
        Me.chk_HiStar.UseVisualStyleBackColor = True
        '
        'cmb_SteelGrade
        '
        Me.cmb_SteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SteelGrade.FormattingEnabled = True
        Me.cmb_SteelGrade.Location = New System.Drawing.Point(13, 23)
        Me.cmb_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_SteelGrade.Name = "cmb_SteelGrade"
        Me.cmb_SteelGrade.Size = New System.Drawing.Size(133, 24)
        Me.cmb_SteelGrade.TabIndex = 7
        '
        'grid_Rolled_Profiles
        '
        Me.grid_Rolled_Profiles.AllowUserToAddRows = False
        Me.grid_Rolled_Profiles.AllowUserToDeleteRows = False
        Me.grid_Rolled_Profiles.AllowUserToResizeColumns = False
        Me.grid_Rolled_Profiles.AllowUserToResizeRows = False
        Me.grid_Rolled_Profiles.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Rolled_Profiles.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Rolled_Profiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grid_Rolled_Profiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Rolled_Profiles.ColumnHeadersVisible = False
        Me.grid_Rolled_Profiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_List, Me.col_HiStar})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_Rolled_Profiles.DefaultCellStyle = DataGridViewCellStyle8
        Me.grid_Rolled_Profiles.Location = New System.Drawing.Point(225, 52)
        Me.grid_Rolled_Profiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Rolled_Profiles.Name = "grid_Rolled_Profiles"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Rolled_Profiles.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grid_Rolled_Profiles.RowHeadersVisible = False
        Me.grid_Rolled_Profiles.RowTemplate.Height = 24
        Me.grid_Rolled_Profiles.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Rolled_Profiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Rolled_Profiles.ShowCellToolTips = False
        Me.grid_Rolled_Profiles.Size = New System.Drawing.Size(249, 229)
        Me.grid_Rolled_Profiles.TabIndex = 10
        '
        'lst_Rolled_Serie
        '
        Me.lst_Rolled_Serie.FormattingEnabled = True
        Me.lst_Rolled_Serie.ItemHeight = 16
        Me.lst_Rolled_Serie.Location = New System.Drawing.Point(13, 52)
        Me.lst_Rolled_Serie.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_Rolled_Serie.Name = "lst_Rolled_Serie"
        Me.lst_Rolled_Serie.Size = New System.Drawing.Size(159, 164)
        Me.lst_Rolled_Serie.TabIndex = 5
        '
        'grid_SelectedProfiles
        '
        Me.grid_SelectedProfiles.AllowUserToAddRows = False
        Me.grid_SelectedProfiles.AllowUserToDeleteRows = False
        Me.grid_SelectedProfiles.AllowUserToResizeColumns = False
        Me.grid_SelectedProfiles.AllowUserToResizeRows = False
        Me.grid_SelectedProfiles.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_SelectedProfiles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_SelectedProfiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grid_SelectedProfiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_SelectedProfiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Name, Me.col_Grade, Me.col_Mass, Me.col_VerifiedState, Me.Index})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_SelectedProfiles.DefaultCellStyle = DataGridViewCellStyle12
        Me.grid_SelectedProfiles.Location = New System.Drawing.Point(27, 33)
        Me.grid_SelectedProfiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_SelectedProfiles.MultiSelect = False
        Me.grid_SelectedProfiles.Name = "grid_SelectedProfiles"
        Me.grid_SelectedProfiles.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_SelectedProfiles.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_SelectedProfiles.RowHeadersVisible = False
        Me.grid_SelectedProfiles.RowTemplate.Height = 24
        Me.grid_SelectedProfiles.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_SelectedProfiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_SelectedProfiles.ShowCellToolTips = False
        Me.grid_SelectedProfiles.Size = New System.Drawing.Size(633, 261)
        Me.grid_SelectedProfiles.TabIndex = 43
        '
        'grp_Profile
        '
        Me.grp_Profile.Controls.Add(Me.grid_Properties)
        Me.grp_Profile.Controls.Add(Me.img_Profile)
        Me.grp_Profile.Location = New System.Drawing.Point(704, 23)
        Me.grp_Profile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Profile.Name = "grp_Profile"
        Me.grp_Profile.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Profile.Size = New System.Drawing.Size(392, 727)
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
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Properties.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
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
        Me.grid_Properties.Location = New System.Drawing.Point(20, 30)
        Me.grid_Properties.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Properties.MultiSelect = False
        Me.grid_Properties.Name = "grid_Properties"
        Me.grid_Properties.ReadOnly = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Properties.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.grid_Properties.RowHeadersVisible = False
        Me.grid_Properties.RowTemplate.Height = 24
        Me.grid_Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Properties.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Properties.ShowCellToolTips = False
        Me.grid_Properties.Size = New System.Drawing.Size(352, 336)
        Me.grid_Properties.TabIndex = 49
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(971, 758)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 28)
        Me.btn_Cancel.TabIndex = 50
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_OK.Location = New System.Drawing.Point(863, 758)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_Calculation
        '
        Me.err_Calculation.ContainerControl = Me
        '
        'btn_Remove
        '
        Me.btn_Remove.Location = New System.Drawing.Point(405, 302)
        Me.btn_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Remove.Name = "btn_Remove"
        Me.btn_Remove.Size = New System.Drawing.Size(101, 28)
        Me.btn_Remove.TabIndex = 46
        Me.btn_Remove.Text = "Remove"
        Me.btn_Remove.UseVisualStyleBackColor = True
        '
        'grp_SelectedProfiles
        '
        Me.grp_SelectedProfiles.Controls.Add(Me.btn_RemoveAll)
        Me.grp_SelectedProfiles.Controls.Add(Me.btn_CalculationSheet)
        Me.grp_SelectedProfiles.Controls.Add(Me.btn_Verify)
        Me.grp_SelectedProfiles.Controls.Add(Me.grid_SelectedProfiles)
        Me.grp_SelectedProfiles.Controls.Add(Me.btn_Remove)
        Me.grp_SelectedProfiles.Location = New System.Drawing.Point(16, 405)
        Me.grp_SelectedProfiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_SelectedProfiles.Name = "grp_SelectedProfiles"
        Me.grp_SelectedProfiles.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_SelectedProfiles.Size = New System.Drawing.Size(680, 346)
        Me.grp_SelectedProfiles.TabIndex = 42
        Me.grp_SelectedProfiles.TabStop = False
        Me.grp_SelectedProfiles.Text = "Selected profiles"
        '
        'btn_RemoveAll
        '
        Me.btn_RemoveAll.Location = New System.Drawing.Point(515, 302)
        Me.btn_RemoveAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_RemoveAll.Name = "btn_RemoveAll"
        Me.btn_RemoveAll.Size = New System.Drawing.Size(145, 28)
        Me.btn_RemoveAll.TabIndex = 47
        Me.btn_RemoveAll.Text = "Remove &All"
        Me.btn_RemoveAll.UseVisualStyleBackColor = True
        '
        'btn_CalculationSheet
        '
        Me.btn_CalculationSheet.Location = New System.Drawing.Point(27, 302)
        Me.btn_CalculationSheet.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_CalculationSheet.Name = "btn_CalculationSheet"
        Me.btn_CalculationSheet.Size = New System.Drawing.Size(161, 28)
        Me.btn_CalculationSheet.TabIndex = 44
        Me.btn_CalculationSheet.Text = "&Calculation Sheet"
        Me.btn_CalculationSheet.UseVisualStyleBackColor = True
        '
        'btn_Verify
        '
        Me.btn_Verify.Location = New System.Drawing.Point(296, 302)
        Me.btn_Verify.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Verify.Name = "btn_Verify"
        Me.btn_Verify.Size = New System.Drawing.Size(101, 28)
        Me.btn_Verify.TabIndex = 45
        Me.btn_Verify.Text = "Verify"
        Me.btn_Verify.UseVisualStyleBackColor = True
        '
        'grp_Rolled
        '
        Me.grp_Rolled.Controls.Add(Me.grp_Rolled_SteelGrade)
        Me.grp_Rolled.Controls.Add(Me.lst_Rolled_Serie)
        Me.grp_Rolled.Controls.Add(Me.lbl_Rolled_Serie)
        Me.grp_Rolled.Controls.Add(Me.grid_Rolled_Profiles)
        Me.grp_Rolled.Controls.Add(Me.lbl_Rolled_Number)
        Me.grp_Rolled.Location = New System.Drawing.Point(201, 23)
        Me.grp_Rolled.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled.Name = "grp_Rolled"
        Me.grp_Rolled.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled.Size = New System.Drawing.Size(495, 343)
        Me.grp_Rolled.TabIndex = 3
        Me.grp_Rolled.TabStop = False
        Me.grp_Rolled.Text = "Rolled profiles"
        '
        'grp_PRSDimensions
        '
        Me.grp_PRSDimensions.Controls.Add(Me.lbl_PRSDimensions_Profile)
        Me.grp_PRSDimensions.Controls.Add(Me.lst_PRSDimensions_Profiles)
        Me.grp_PRSDimensions.Controls.Add(Me.btn_PRSDimensions_Remove)
        Me.grp_PRSDimensions.Controls.Add(Me.grp_PRSDimensions_Geometry)
        Me.grp_PRSDimensions.Controls.Add(Me.grp_PRSDimensions_SteelGrade)
        Me.grp_PRSDimensions.Controls.Add(Me.btn_PRSDimensions_Add)
        Me.grp_PRSDimensions.Location = New System.Drawing.Point(704, 9)
        Me.grp_PRSDimensions.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions.Name = "grp_PRSDimensions"
        Me.grp_PRSDimensions.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions.Size = New System.Drawing.Size(495, 343)
        Me.grp_PRSDimensions.TabIndex = 11
        Me.grp_PRSDimensions.TabStop = False
        Me.grp_PRSDimensions.Text = "Welded profiles (by Dimensions)"
        '
        'lbl_PRSDimensions_Profile
        '
        Me.lbl_PRSDimensions_Profile.AutoSize = True
        Me.lbl_PRSDimensions_Profile.Location = New System.Drawing.Point(225, 30)
        Me.lbl_PRSDimensions_Profile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSDimensions_Profile.Name = "lbl_PRSDimensions_Profile"
        Me.lbl_PRSDimensions_Profile.Size = New System.Drawing.Size(48, 17)
        Me.lbl_PRSDimensions_Profile.TabIndex = 31
        Me.lbl_PRSDimensions_Profile.Text = "Profile"
        '
        'lst_PRSDimensions_Profiles
        '
        Me.lst_PRSDimensions_Profiles.FormattingEnabled = True
        Me.lst_PRSDimensions_Profiles.ItemHeight = 16
        Me.lst_PRSDimensions_Profiles.Location = New System.Drawing.Point(225, 52)
        Me.lst_PRSDimensions_Profiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_PRSDimensions_Profiles.Name = "lst_PRSDimensions_Profiles"
        Me.lst_PRSDimensions_Profiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_PRSDimensions_Profiles.Size = New System.Drawing.Size(248, 228)
        Me.lst_PRSDimensions_Profiles.TabIndex = 33
        '
        'btn_PRSDimensions_Remove
        '
        Me.btn_PRSDimensions_Remove.Location = New System.Drawing.Point(373, 290)
        Me.btn_PRSDimensions_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_PRSDimensions_Remove.Name = "btn_PRSDimensions_Remove"
        Me.btn_PRSDimensions_Remove.Size = New System.Drawing.Size(101, 28)
        Me.btn_PRSDimensions_Remove.TabIndex = 34
        Me.btn_PRSDimensions_Remove.Text = "Remove"
        Me.btn_PRSDimensions_Remove.UseVisualStyleBackColor = True
        '
        'grp_PRSCatalogue
        '
        Me.grp_PRSCatalogue.Controls.Add(Me.lst_PRSCatalogue_Profile)
        Me.grp_PRSCatalogue.Controls.Add(Me.grp_PRSCatalogue_SteelGrade)
        Me.grp_PRSCatalogue.Controls.Add(Me.lst_PRSCatalogue_Serie)
        Me.grp_PRSCatalogue.Controls.Add(Me.lbl_PRSCatalogue_Serie)
        Me.grp_PRSCatalogue.Controls.Add(Me.lbl_PRSCatalogue_Profile)
        Me.grp_PRSCatalogue.Location = New System.Drawing.Point(704, 391)
        Me.grp_PRSCatalogue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSCatalogue.Name = "grp_PRSCatalogue"
        Me.grp_PRSCatalogue.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSCatalogue.Size = New System.Drawing.Size(495, 343)
        Me.grp_PRSCatalogue.TabIndex = 34
        Me.grp_PRSCatalogue.TabStop = False
        Me.grp_PRSCatalogue.Text = "Welded profiles (in Catalogue)"
        '
        'lst_PRSCatalogue_Profile
        '
        Me.lst_PRSCatalogue_Profile.FormattingEnabled = True
        Me.lst_PRSCatalogue_Profile.ItemHeight = 16
        Me.lst_PRSCatalogue_Profile.Location = New System.Drawing.Point(225, 52)
        Me.lst_PRSCatalogue_Profile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_PRSCatalogue_Profile.Name = "lst_PRSCatalogue_Profile"
        Me.lst_PRSCatalogue_Profile.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_PRSCatalogue_Profile.Size = New System.Drawing.Size(248, 228)
        Me.lst_PRSCatalogue_Profile.TabIndex = 40
        '
        'grp_PRSCatalogue_SteelGrade
        '
        Me.grp_PRSCatalogue_SteelGrade.Controls.Add(Me.cmb_PRSCatalogue_SteelGrade)
        Me.grp_PRSCatalogue_SteelGrade.Location = New System.Drawing.Point(13, 233)
        Me.grp_PRSCatalogue_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSCatalogue_SteelGrade.Name = "grp_PRSCatalogue_SteelGrade"
        Me.grp_PRSCatalogue_SteelGrade.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSCatalogue_SteelGrade.Size = New System.Drawing.Size(160, 64)
        Me.grp_PRSCatalogue_SteelGrade.TabIndex = 37
        Me.grp_PRSCatalogue_SteelGrade.TabStop = False
        Me.grp_PRSCatalogue_SteelGrade.Text = "Grade"
        '
        'cmb_PRSCatalogue_SteelGrade
        '
        Me.cmb_PRSCatalogue_SteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PRSCatalogue_SteelGrade.FormattingEnabled = True
        Me.cmb_PRSCatalogue_SteelGrade.Location = New System.Drawing.Point(13, 23)
        Me.cmb_PRSCatalogue_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_PRSCatalogue_SteelGrade.Name = "cmb_PRSCatalogue_SteelGrade"
        Me.cmb_PRSCatalogue_SteelGrade.Size = New System.Drawing.Size(133, 24)
        Me.cmb_PRSCatalogue_SteelGrade.TabIndex = 38
        '
        'lst_PRSCatalogue_Serie
        '
        Me.lst_PRSCatalogue_Serie.FormattingEnabled = True
        Me.lst_PRSCatalogue_Serie.ItemHeight = 16
        Me.lst_PRSCatalogue_Serie.Location = New System.Drawing.Point(13, 52)
        Me.lst_PRSCatalogue_Serie.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_PRSCatalogue_Serie.Name = "lst_PRSCatalogue_Serie"
        Me.lst_PRSCatalogue_Serie.Size = New System.Drawing.Size(159, 164)
        Me.lst_PRSCatalogue_Serie.TabIndex = 36
        '
        'lbl_PRSCatalogue_Serie
        '
        Me.lbl_PRSCatalogue_Serie.AutoSize = True
        Me.lbl_PRSCatalogue_Serie.Location = New System.Drawing.Point(13, 30)
        Me.lbl_PRSCatalogue_Serie.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSCatalogue_Serie.Name = "lbl_PRSCatalogue_Serie"
        Me.lbl_PRSCatalogue_Serie.Size = New System.Drawing.Size(41, 17)
        Me.lbl_PRSCatalogue_Serie.TabIndex = 35
        Me.lbl_PRSCatalogue_Serie.Text = "Serie"
        '
        'lbl_PRSCatalogue_Profile
        '
        Me.lbl_PRSCatalogue_Profile.AutoSize = True
        Me.lbl_PRSCatalogue_Profile.Location = New System.Drawing.Point(225, 30)
        Me.lbl_PRSCatalogue_Profile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSCatalogue_Profile.Name = "lbl_PRSCatalogue_Profile"
        Me.lbl_PRSCatalogue_Profile.Size = New System.Drawing.Size(48, 17)
        Me.lbl_PRSCatalogue_Profile.TabIndex = 39
        Me.lbl_PRSCatalogue_Profile.Text = "Profile"
        '
        'col_Name
        '
        Me.col_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Name.FillWeight = 30.0!
        Me.col_Name.HeaderText = "Name"
        Me.col_Name.Name = "col_Name"
        Me.col_Name.ReadOnly = True
        Me.col_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'col_Grade
        '
        Me.col_Grade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Grade.DefaultCellStyle = DataGridViewCellStyle11
        Me.col_Grade.FillWeight = 20.0!
        Me.col_Grade.HeaderText = "Grade"
        Me.col_Grade.Name = "col_Grade"
        Me.col_Grade.ReadOnly = True
        Me.col_Grade.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'col_Mass
        '
        Me.col_Mass.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.NullValue = Nothing
        Me.col_Mass.DefaultCellStyle = DataGridViewCellStyle13
        Me.col_Mass.FillWeight = 20.0!
        Me.col_Mass.HeaderText = "Mass (kg/m)"
        Me.col_Mass.Name = "col_Mass"
        Me.col_Mass.ReadOnly = True
        Me.col_Mass.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'col_VerifiedState
        '
        Me.col_VerifiedState.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_VerifiedState.DefaultCellStyle = DataGridViewCellStyle7
        Me.col_VerifiedState.FillWeight = 30.0!
        Me.col_VerifiedState.HeaderText = "Criteria"
        Me.col_VerifiedState.Name = "col_VerifiedState"
        Me.col_VerifiedState.ReadOnly = True
        Me.col_VerifiedState.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Index
        '
        Me.Index.HeaderText = "Index"
        Me.Index.Name = "Index"
        Me.Index.ReadOnly = True
        Me.Index.Visible = False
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
        'col_List
        '
        Me.col_List.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_List.FillWeight = 50.0!
        Me.col_List.HeaderText = "col_List"
        Me.col_List.Name = "col_List"
        Me.col_List.ReadOnly = True
        '
        'col_HiStar
        '
        Me.col_HiStar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Blue
        Me.col_HiStar.DefaultCellStyle = DataGridViewCellStyle9
        Me.col_HiStar.FillWeight = 50.0!
        Me.col_HiStar.HeaderText = "col_HiStar"
        Me.col_HiStar.Name = "col_HiStar"
        Me.col_HiStar.ReadOnly = True
        Me.col_HiStar.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frm_Calculation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1112, 796)
        Me.Controls.Add(Me.grp_PRSCatalogue)
        Me.Controls.Add(Me.grp_PRSDimensions)
        Me.Controls.Add(Me.grp_Rolled)
        Me.Controls.Add(Me.grp_SelectedProfiles)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_Profile)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.grp_TypeOfProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Calculation.SetHelpKeyword(Me, "0009")
        Me.hlp_Calculation.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Calculation"
        Me.hlp_Calculation.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculation"
        CType(Me.img_Profile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_TypeOfProfile.ResumeLayout(False)
        Me.grp_PRSDimensions_SteelGrade.ResumeLayout(False)
        Me.grp_PRSDimensions_Geometry.ResumeLayout(False)
        Me.grp_PRSDimensions_Geometry.PerformLayout()
        Me.grp_Rolled_SteelGrade.ResumeLayout(False)
        Me.grp_Rolled_SteelGrade.PerformLayout()
        CType(Me.grid_Rolled_Profiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_SelectedProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Profile.ResumeLayout(False)
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Calculation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelectedProfiles.ResumeLayout(False)
        Me.grp_Rolled.ResumeLayout(False)
        Me.grp_Rolled.PerformLayout()
        Me.grp_PRSDimensions.ResumeLayout(False)
        Me.grp_PRSDimensions.PerformLayout()
        Me.grp_PRSCatalogue.ResumeLayout(False)
        Me.grp_PRSCatalogue.PerformLayout()
        Me.grp_PRSCatalogue_SteelGrade.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
