Partial Class frm_Section
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Section))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lbl_Rolled_Serie = New System.Windows.Forms.Label
        Me.lbl_Rolled_Number = New System.Windows.Forms.Label
        Me.pic_Section = New System.Windows.Forms.PictureBox
        Me.grp_TypeOfProfile = New System.Windows.Forms.GroupBox
        Me.lst_TypeOfProfile = New System.Windows.Forms.ListBox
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
        Me.grp_Properties = New System.Windows.Forms.GroupBox
        Me.lbl_NotAvailableSection = New System.Windows.Forms.Label
        Me.grid_Properties = New System.Windows.Forms.DataGridView
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.tip_Section = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button
        Me.err_Section = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Section = New System.Windows.Forms.HelpProvider
        Me.grp_Rolled = New System.Windows.Forms.GroupBox
        Me.grp_PRSDimensions = New System.Windows.Forms.GroupBox
        Me.lbl_PRSDimensions_Profile = New System.Windows.Forms.Label
        Me.lst_PRSDimensions_Profiles = New System.Windows.Forms.ListBox
        Me.btn_PRSDimensions_Remove = New System.Windows.Forms.Button
        Me.grp_PRSCatalogue = New System.Windows.Forms.GroupBox
        Me.lst_PRSCatalogue_Profile = New System.Windows.Forms.ListBox
        Me.lst_PRSCatalogue_Serie = New System.Windows.Forms.ListBox
        Me.lbl_PRSCatalogue_Serie = New System.Windows.Forms.Label
        Me.lbl_PRSCatalogue_Profile = New System.Windows.Forms.Label
        Me.grp_BarsDiameter = New System.Windows.Forms.GroupBox
        Me.rtxt_LongitudinalBars = New System.Windows.Forms.RichTextBox
        Me.rtxt_TransverseBars = New System.Windows.Forms.RichTextBox
        Me.lbl_SteelGrade = New System.Windows.Forms.Label
        Me.cmb_BarsSteelGrade = New System.Windows.Forms.ComboBox
        Me.cmb_TransDiameter = New System.Windows.Forms.ComboBox
        Me.lbl_LongDiameter_mm = New System.Windows.Forms.Label
        Me.lbl_TransDiameter_mm = New System.Windows.Forms.Label
        Me.cmb_LongDiameter = New System.Windows.Forms.ComboBox
        Me.grp_Layers = New System.Windows.Forms.GroupBox
        Me.btn_UniformiseLayers = New System.Windows.Forms.Button
        Me.nud_nbLayers = New System.Windows.Forms.NumericUpDown
        Me.lbl_nbLayers = New System.Windows.Forms.Label
        Me.grid_LayersPosition = New System.Windows.Forms.DataGridView
        Me.grp_SectionDimensions = New System.Windows.Forms.GroupBox
        Me.rtxt_bc = New System.Windows.Forms.RichTextBox
        Me.rtxt_hc = New System.Windows.Forms.RichTextBox
        Me.lbl_bc_mm = New System.Windows.Forms.Label
        Me.txt_bc = New System.Windows.Forms.TextBox
        Me.lbl_hc_mm = New System.Windows.Forms.Label
        Me.txt_hc = New System.Windows.Forms.TextBox
        Me.grp_ConcreteCover = New System.Windows.Forms.GroupBox
        Me.rtxt_cnom = New System.Windows.Forms.RichTextBox
        Me.lbl_cnom_mm = New System.Windows.Forms.Label
        Me.txt_cnom = New System.Windows.Forms.TextBox
        Me.rtxt_caz = New System.Windows.Forms.RichTextBox
        Me.rtxt_cay = New System.Windows.Forms.RichTextBox
        Me.lbl_caz_mm = New System.Windows.Forms.Label
        Me.txt_caz = New System.Windows.Forms.TextBox
        Me.lbl_cay_mm = New System.Windows.Forms.Label
        Me.txt_cay = New System.Windows.Forms.TextBox
        Me.cmb_ExposureClass = New System.Windows.Forms.ComboBox
        Me.rtxt_csz = New System.Windows.Forms.RichTextBox
        Me.lbl_ExposureClass = New System.Windows.Forms.Label
        Me.rtxt_csy = New System.Windows.Forms.RichTextBox
        Me.cmb_StructuralClass = New System.Windows.Forms.ComboBox
        Me.lbl_StructuralClass = New System.Windows.Forms.Label
        Me.lbl_csz_mm = New System.Windows.Forms.Label
        Me.txt_csz = New System.Windows.Forms.TextBox
        Me.lbl_csy_mm = New System.Windows.Forms.Label
        Me.txt_csy = New System.Windows.Forms.TextBox
        Me.grp_1stLayer = New System.Windows.Forms.GroupBox
        Me.nud_nbBars = New System.Windows.Forms.NumericUpDown
        Me.btn_UniformiseBars = New System.Windows.Forms.Button
        Me.lbl_nbBars = New System.Windows.Forms.Label
        Me.grid_BarsPosition = New System.Windows.Forms.DataGridView
        Me.grp_SectionDrawing = New System.Windows.Forms.GroupBox
        Me.lbl_NotAvailableDrawing = New System.Windows.Forms.Label
        Me.grp_Concrete = New System.Windows.Forms.GroupBox
        Me.lbl_RelativeHumidity = New System.Windows.Forms.Label
        Me.lbl_AgeLoading = New System.Windows.Forms.Label
        Me.lbl_AgeLoading_Unit = New System.Windows.Forms.Label
        Me.txt_AgeLoading = New System.Windows.Forms.TextBox
        Me.lbl_RelativeHumidity_Unit = New System.Windows.Forms.Label
        Me.txt_RH = New System.Windows.Forms.TextBox
        Me.lbl_ConcreteClass = New System.Windows.Forms.Label
        Me.cmb_ConcreteClass = New System.Windows.Forms.ComboBox
        Me.col_List = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_HiStar = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Layer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Notation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Position = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_1st_Layer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_1st_Notation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_1st_Position = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_TypeOfProfile.SuspendLayout()
        Me.grp_PRSDimensions_Geometry.SuspendLayout()
        Me.grp_Rolled_SteelGrade.SuspendLayout()
        CType(Me.grid_Rolled_Profiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Properties.SuspendLayout()
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Rolled.SuspendLayout()
        Me.grp_PRSDimensions.SuspendLayout()
        Me.grp_PRSCatalogue.SuspendLayout()
        Me.grp_BarsDiameter.SuspendLayout()
        Me.grp_Layers.SuspendLayout()
        CType(Me.nud_nbLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_LayersPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SectionDimensions.SuspendLayout()
        Me.grp_ConcreteCover.SuspendLayout()
        Me.grp_1stLayer.SuspendLayout()
        CType(Me.nud_nbBars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_BarsPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SectionDrawing.SuspendLayout()
        Me.grp_Concrete.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Rolled_Serie
        '
        Me.lbl_Rolled_Serie.AutoSize = True
        Me.lbl_Rolled_Serie.Location = New System.Drawing.Point(16, 22)
        Me.lbl_Rolled_Serie.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Rolled_Serie.Name = "lbl_Rolled_Serie"
        Me.lbl_Rolled_Serie.Size = New System.Drawing.Size(48, 17)
        Me.lbl_Rolled_Serie.TabIndex = 4
        Me.lbl_Rolled_Serie.Text = "Series"
        '
        'lbl_Rolled_Number
        '
        Me.lbl_Rolled_Number.AutoSize = True
        Me.lbl_Rolled_Number.Location = New System.Drawing.Point(221, 20)
        Me.lbl_Rolled_Number.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Rolled_Number.Name = "lbl_Rolled_Number"
        Me.lbl_Rolled_Number.Size = New System.Drawing.Size(58, 17)
        Me.lbl_Rolled_Number.TabIndex = 6
        Me.lbl_Rolled_Number.Text = "Number"
        '
        'pic_Section
        '
        Me.pic_Section.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Section.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Section.Location = New System.Drawing.Point(HLINEGRID, 27)
        Me.pic_Section.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pic_Section.Name = "pic_Section"
        Me.pic_Section.Size = New System.Drawing.Size(407, 416)
        Me.pic_Section.TabIndex = 14
        Me.pic_Section.TabStop = False
        '
        'grp_TypeOfProfile
        '
        Me.grp_TypeOfProfile.Controls.Add(Me.lst_TypeOfProfile)
        Me.grp_TypeOfProfile.Location = New System.Drawing.Point(16, 15)
        Me.grp_TypeOfProfile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_TypeOfProfile.Name = "grp_TypeOfProfile"
        Me.grp_TypeOfProfile.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_TypeOfProfile.Size = New System.Drawing.Size(233, 150)
        Me.grp_TypeOfProfile.TabIndex = 1
        Me.grp_TypeOfProfile.TabStop = False
        Me.grp_TypeOfProfile.Text = "Types of profile"
        '
        'lst_TypeOfProfile
        '
        Me.lst_TypeOfProfile.FormattingEnabled = True
        Me.lst_TypeOfProfile.ItemHeight = 16
        Me.lst_TypeOfProfile.Location = New System.Drawing.Point(19, 32)
        Me.lst_TypeOfProfile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_TypeOfProfile.Name = "lst_TypeOfProfile"
        Me.lst_TypeOfProfile.Size = New System.Drawing.Size(192, 100)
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
        Me.grp_PRSDimensions_Geometry.Location = New System.Drawing.Point(15, 37)
        Me.grp_PRSDimensions_Geometry.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions_Geometry.Name = "grp_PRSDimensions_Geometry"
        Me.grp_PRSDimensions_Geometry.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions_Geometry.Size = New System.Drawing.Size(160, 172)
        Me.grp_PRSDimensions_Geometry.TabIndex = 14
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
        Me.rtxt_PRSDimensions_Hw.TabIndex = HLINEGRID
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
        Me.rtxt_PRSDimensions_bf.TabIndex = 15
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
        Me.lbl_PRSDimensions_Bf_Unit.TabIndex = 17
        Me.lbl_PRSDimensions_Bf_Unit.Text = "mm"
        '
        'txt_PRSDimensions_Bf
        '
        Me.txt_PRSDimensions_Bf.Location = New System.Drawing.Point(47, 30)
        Me.txt_PRSDimensions_Bf.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_PRSDimensions_Bf.Name = "txt_PRSDimensions_Bf"
        Me.txt_PRSDimensions_Bf.Size = New System.Drawing.Size(64, 22)
        Me.txt_PRSDimensions_Bf.TabIndex = 16
        Me.txt_PRSDimensions_Bf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_PRSDimensions_Add
        '
        Me.btn_PRSDimensions_Add.Image = CType(resources.GetObject("btn_PRSDimensions_Add.Image"), System.Drawing.Image)
        Me.btn_PRSDimensions_Add.Location = New System.Drawing.Point(183, 95)
        Me.btn_PRSDimensions_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_PRSDimensions_Add.Name = "btn_PRSDimensions_Add"
        Me.btn_PRSDimensions_Add.Size = New System.Drawing.Size(35, 28)
        Me.btn_PRSDimensions_Add.TabIndex = 30
        Me.btn_PRSDimensions_Add.UseVisualStyleBackColor = True
        '
        'grp_Rolled_SteelGrade
        '
        Me.grp_Rolled_SteelGrade.Controls.Add(Me.chk_HiStar)
        Me.grp_Rolled_SteelGrade.Controls.Add(Me.cmb_SteelGrade)
        Me.grp_Rolled_SteelGrade.Location = New System.Drawing.Point(16, 172)
        Me.grp_Rolled_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled_SteelGrade.Name = "grp_Rolled_SteelGrade"
        Me.grp_Rolled_SteelGrade.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled_SteelGrade.Size = New System.Drawing.Size(233, 92)
        Me.grp_Rolled_SteelGrade.TabIndex = 34
        Me.grp_Rolled_SteelGrade.TabStop = False
        Me.grp_Rolled_SteelGrade.Text = "Grade"
        '
        'chk_HiStar
        '
        Me.chk_HiStar.AutoSize = True
        Me.chk_HiStar.ForeColor = System.Drawing.Color.Blue
        Me.chk_HiStar.Location = New System.Drawing.Point(57, 57)
        Me.chk_HiStar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_HiStar.Name = "chk_HiStar"
        Me.chk_HiStar.Size = New System.Drawing.Size(90, HLINEGRID)
        Me.chk_HiStar.TabIndex = 36
        Me.chk_HiStar.Text = "HISTAR©"
        Me.chk_HiStar.UseVisualStyleBackColor = True
        '
        'cmb_SteelGrade
        '
        Me.cmb_SteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SteelGrade.FormattingEnabled = True
        Me.cmb_SteelGrade.Location = New System.Drawing.Point(47, 23)
        Me.cmb_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_SteelGrade.Name = "cmb_SteelGrade"
        Me.cmb_SteelGrade.Size = New System.Drawing.Size(141, 24)
        Me.cmb_SteelGrade.TabIndex = 35
        '
        'grid_Rolled_Profiles
        '
        Me.grid_Rolled_Profiles.AllowUserToAddRows = False
        Me.grid_Rolled_Profiles.AllowUserToDeleteRows = False
        Me.grid_Rolled_Profiles.AllowUserToResizeColumns = False
        Me.grid_Rolled_Profiles.AllowUserToResizeRows = False
        Me.grid_Rolled_Profiles.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Rolled_Profiles.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Rolled_Profiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_Rolled_Profiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Rolled_Profiles.ColumnHeadersVisible = False
        Me.grid_Rolled_Profiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_List, Me.col_HiStar})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_Rolled_Profiles.DefaultCellStyle = DataGridViewCellStyle2
        Me.grid_Rolled_Profiles.Location = New System.Drawing.Point(225, 44)
        Me.grid_Rolled_Profiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Rolled_Profiles.MultiSelect = False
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
        Me.grid_Rolled_Profiles.Size = New System.Drawing.Size(249, 177)
        Me.grid_Rolled_Profiles.TabIndex = 7
        '
        'lst_Rolled_Serie
        '
        Me.lst_Rolled_Serie.FormattingEnabled = True
        Me.lst_Rolled_Serie.ItemHeight = 16
        Me.lst_Rolled_Serie.Location = New System.Drawing.Point(16, 44)
        Me.lst_Rolled_Serie.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_Rolled_Serie.Name = "lst_Rolled_Serie"
        Me.lst_Rolled_Serie.Size = New System.Drawing.Size(159, 164)
        Me.lst_Rolled_Serie.TabIndex = 5
        '
        'grp_Properties
        '
        Me.grp_Properties.Controls.Add(Me.lbl_NotAvailableSection)
        Me.grp_Properties.Controls.Add(Me.grid_Properties)
        Me.grp_Properties.Location = New System.Drawing.Point(760, 15)
        Me.grp_Properties.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Properties.Name = "grp_Properties"
        Me.grp_Properties.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Properties.Size = New System.Drawing.Size(392, 250)
        Me.grp_Properties.TabIndex = 81
        Me.grp_Properties.TabStop = False
        Me.grp_Properties.Text = "Profile properties"
        '
        'lbl_NotAvailableSection
        '
        Me.lbl_NotAvailableSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NotAvailableSection.Location = New System.Drawing.Point(HLINEGRID, 26)
        Me.lbl_NotAvailableSection.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_NotAvailableSection.Name = "lbl_NotAvailableSection"
        Me.lbl_NotAvailableSection.Size = New System.Drawing.Size(352, 203)
        Me.lbl_NotAvailableSection.TabIndex = 82
        Me.lbl_NotAvailableSection.Text = "Section properties are not available"
        Me.lbl_NotAvailableSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_NotAvailableSection.Visible = False
        '
        'grid_Properties
        '
        Me.grid_Properties.AllowUserToAddRows = False
        Me.grid_Properties.AllowUserToDeleteRows = False
        Me.grid_Properties.AllowUserToResizeColumns = False
        Me.grid_Properties.AllowUserToResizeRows = False
        Me.grid_Properties.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Properties.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grid_Properties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Properties.ColumnHeadersVisible = False
        Me.grid_Properties.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grid_Properties.DefaultCellStyle = DataGridViewCellStyle5
        Me.grid_Properties.Location = New System.Drawing.Point(HLINEGRID, 26)
        Me.grid_Properties.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Properties.MultiSelect = False
        Me.grid_Properties.Name = "grid_Properties"
        Me.grid_Properties.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Properties.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grid_Properties.RowHeadersVisible = False
        Me.grid_Properties.RowTemplate.Height = 24
        Me.grid_Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Properties.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Properties.ShowCellToolTips = False
        Me.grid_Properties.Size = New System.Drawing.Size(352, 203)
        Me.grid_Properties.TabIndex = 83
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(1052, 843)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 28)
        Me.btn_Cancel.TabIndex = 87
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(944, 843)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_Section
        '
        Me.err_Section.ContainerControl = Me
        '
        'grp_Rolled
        '
        Me.grp_Rolled.Controls.Add(Me.lst_Rolled_Serie)
        Me.grp_Rolled.Controls.Add(Me.lbl_Rolled_Serie)
        Me.grp_Rolled.Controls.Add(Me.grid_Rolled_Profiles)
        Me.grp_Rolled.Controls.Add(Me.lbl_Rolled_Number)
        Me.grp_Rolled.Location = New System.Drawing.Point(257, 15)
        Me.grp_Rolled.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled.Name = "grp_Rolled"
        Me.grp_Rolled.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rolled.Size = New System.Drawing.Size(495, 250)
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
        Me.grp_PRSDimensions.Controls.Add(Me.btn_PRSDimensions_Add)
        Me.grp_PRSDimensions.Location = New System.Drawing.Point(1160, 272)
        Me.grp_PRSDimensions.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions.Name = "grp_PRSDimensions"
        Me.grp_PRSDimensions.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSDimensions.Size = New System.Drawing.Size(495, 250)
        Me.grp_PRSDimensions.TabIndex = 13
        Me.grp_PRSDimensions.TabStop = False
        Me.grp_PRSDimensions.Text = "Welded profiles (by Dimensions)"
        '
        'lbl_PRSDimensions_Profile
        '
        Me.lbl_PRSDimensions_Profile.AutoSize = True
        Me.lbl_PRSDimensions_Profile.Location = New System.Drawing.Point(221, 20)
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
        Me.lst_PRSDimensions_Profiles.Location = New System.Drawing.Point(225, 44)
        Me.lst_PRSDimensions_Profiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_PRSDimensions_Profiles.Name = "lst_PRSDimensions_Profiles"
        Me.lst_PRSDimensions_Profiles.Size = New System.Drawing.Size(248, 148)
        Me.lst_PRSDimensions_Profiles.TabIndex = 32
        '
        'btn_PRSDimensions_Remove
        '
        Me.btn_PRSDimensions_Remove.Location = New System.Drawing.Point(373, 204)
        Me.btn_PRSDimensions_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_PRSDimensions_Remove.Name = "btn_PRSDimensions_Remove"
        Me.btn_PRSDimensions_Remove.Size = New System.Drawing.Size(101, 28)
        Me.btn_PRSDimensions_Remove.TabIndex = 33
        Me.btn_PRSDimensions_Remove.Text = "Remove"
        Me.btn_PRSDimensions_Remove.UseVisualStyleBackColor = True
        '
        'grp_PRSCatalogue
        '
        Me.grp_PRSCatalogue.Controls.Add(Me.lst_PRSCatalogue_Profile)
        Me.grp_PRSCatalogue.Controls.Add(Me.lst_PRSCatalogue_Serie)
        Me.grp_PRSCatalogue.Controls.Add(Me.lbl_PRSCatalogue_Serie)
        Me.grp_PRSCatalogue.Controls.Add(Me.lbl_PRSCatalogue_Profile)
        Me.grp_PRSCatalogue.Location = New System.Drawing.Point(1160, 15)
        Me.grp_PRSCatalogue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSCatalogue.Name = "grp_PRSCatalogue"
        Me.grp_PRSCatalogue.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_PRSCatalogue.Size = New System.Drawing.Size(495, 250)
        Me.grp_PRSCatalogue.TabIndex = 8
        Me.grp_PRSCatalogue.TabStop = False
        Me.grp_PRSCatalogue.Text = "Welded profiles (in Catalogue)"
        '
        'lst_PRSCatalogue_Profile
        '
        Me.lst_PRSCatalogue_Profile.FormattingEnabled = True
        Me.lst_PRSCatalogue_Profile.ItemHeight = 16
        Me.lst_PRSCatalogue_Profile.Location = New System.Drawing.Point(225, 44)
        Me.lst_PRSCatalogue_Profile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_PRSCatalogue_Profile.Name = "lst_PRSCatalogue_Profile"
        Me.lst_PRSCatalogue_Profile.Size = New System.Drawing.Size(248, 180)
        Me.lst_PRSCatalogue_Profile.TabIndex = 12
        '
        'lst_PRSCatalogue_Serie
        '
        Me.lst_PRSCatalogue_Serie.FormattingEnabled = True
        Me.lst_PRSCatalogue_Serie.ItemHeight = 16
        Me.lst_PRSCatalogue_Serie.Location = New System.Drawing.Point(17, 44)
        Me.lst_PRSCatalogue_Serie.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lst_PRSCatalogue_Serie.Name = "lst_PRSCatalogue_Serie"
        Me.lst_PRSCatalogue_Serie.Size = New System.Drawing.Size(159, 164)
        Me.lst_PRSCatalogue_Serie.TabIndex = 10
        '
        'lbl_PRSCatalogue_Serie
        '
        Me.lbl_PRSCatalogue_Serie.AutoSize = True
        Me.lbl_PRSCatalogue_Serie.Location = New System.Drawing.Point(17, 22)
        Me.lbl_PRSCatalogue_Serie.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSCatalogue_Serie.Name = "lbl_PRSCatalogue_Serie"
        Me.lbl_PRSCatalogue_Serie.Size = New System.Drawing.Size(41, 17)
        Me.lbl_PRSCatalogue_Serie.TabIndex = 9
        Me.lbl_PRSCatalogue_Serie.Text = "Serie"
        '
        'lbl_PRSCatalogue_Profile
        '
        Me.lbl_PRSCatalogue_Profile.AutoSize = True
        Me.lbl_PRSCatalogue_Profile.Location = New System.Drawing.Point(221, 22)
        Me.lbl_PRSCatalogue_Profile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_PRSCatalogue_Profile.Name = "lbl_PRSCatalogue_Profile"
        Me.lbl_PRSCatalogue_Profile.Size = New System.Drawing.Size(48, 17)
        Me.lbl_PRSCatalogue_Profile.TabIndex = 11
        Me.lbl_PRSCatalogue_Profile.Text = "Profile"
        '
        'grp_BarsDiameter
        '
        Me.grp_BarsDiameter.Controls.Add(Me.rtxt_LongitudinalBars)
        Me.grp_BarsDiameter.Controls.Add(Me.rtxt_TransverseBars)
        Me.grp_BarsDiameter.Controls.Add(Me.lbl_SteelGrade)
        Me.grp_BarsDiameter.Controls.Add(Me.cmb_BarsSteelGrade)
        Me.grp_BarsDiameter.Controls.Add(Me.cmb_TransDiameter)
        Me.grp_BarsDiameter.Controls.Add(Me.lbl_LongDiameter_mm)
        Me.grp_BarsDiameter.Controls.Add(Me.lbl_TransDiameter_mm)
        Me.grp_BarsDiameter.Controls.Add(Me.cmb_LongDiameter)
        Me.grp_BarsDiameter.Location = New System.Drawing.Point(16, 480)
        Me.grp_BarsDiameter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_BarsDiameter.Name = "grp_BarsDiameter"
        Me.grp_BarsDiameter.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_BarsDiameter.Size = New System.Drawing.Size(680, 96)
        Me.grp_BarsDiameter.TabIndex = 64
        Me.grp_BarsDiameter.TabStop = False
        Me.grp_BarsDiameter.Text = "Diameter of reinforcing bars"
        '
        'rtxt_LongitudinalBars
        '
        Me.rtxt_LongitudinalBars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_LongitudinalBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_LongitudinalBars.Location = New System.Drawing.Point(48, 58)
        Me.rtxt_LongitudinalBars.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_LongitudinalBars.Multiline = False
        Me.rtxt_LongitudinalBars.Name = "rtxt_LongitudinalBars"
        Me.rtxt_LongitudinalBars.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_LongitudinalBars.Size = New System.Drawing.Size(196, 18)
        Me.rtxt_LongitudinalBars.TabIndex = 78
        Me.rtxt_LongitudinalBars.Text = "Longitudinal bars"
        '
        'rtxt_TransverseBars
        '
        Me.rtxt_TransverseBars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_TransverseBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_TransverseBars.Location = New System.Drawing.Point(48, 26)
        Me.rtxt_TransverseBars.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_TransverseBars.Multiline = False
        Me.rtxt_TransverseBars.Name = "rtxt_TransverseBars"
        Me.rtxt_TransverseBars.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_TransverseBars.Size = New System.Drawing.Size(196, 18)
        Me.rtxt_TransverseBars.TabIndex = 77
        Me.rtxt_TransverseBars.Text = "Transverse bars"
        '
        'lbl_SteelGrade
        '
        Me.lbl_SteelGrade.Location = New System.Drawing.Point(373, 60)
        Me.lbl_SteelGrade.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_SteelGrade.Name = "lbl_SteelGrade"
        Me.lbl_SteelGrade.Size = New System.Drawing.Size(152, 16)
        Me.lbl_SteelGrade.TabIndex = 76
        Me.lbl_SteelGrade.Text = "Steel Grade"
        Me.lbl_SteelGrade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_BarsSteelGrade
        '
        Me.cmb_BarsSteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BarsSteelGrade.FormattingEnabled = True
        Me.cmb_BarsSteelGrade.Location = New System.Drawing.Point(533, 57)
        Me.cmb_BarsSteelGrade.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_BarsSteelGrade.Name = "cmb_BarsSteelGrade"
        Me.cmb_BarsSteelGrade.Size = New System.Drawing.Size(84, 24)
        Me.cmb_BarsSteelGrade.TabIndex = 72
        '
        'cmb_TransDiameter
        '
        Me.cmb_TransDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransDiameter.FormattingEnabled = True
        Me.cmb_TransDiameter.Location = New System.Drawing.Point(252, 23)
        Me.cmb_TransDiameter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_TransDiameter.Name = "cmb_TransDiameter"
        Me.cmb_TransDiameter.Size = New System.Drawing.Size(64, 24)
        Me.cmb_TransDiameter.TabIndex = 66
        '
        'lbl_LongDiameter_mm
        '
        Me.lbl_LongDiameter_mm.AutoSize = True
        Me.lbl_LongDiameter_mm.Location = New System.Drawing.Point(325, 59)
        Me.lbl_LongDiameter_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_LongDiameter_mm.Name = "lbl_LongDiameter_mm"
        Me.lbl_LongDiameter_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_LongDiameter_mm.TabIndex = 70
        Me.lbl_LongDiameter_mm.Text = "mm"
        '
        'lbl_TransDiameter_mm
        '
        Me.lbl_TransDiameter_mm.AutoSize = True
        Me.lbl_TransDiameter_mm.Location = New System.Drawing.Point(325, 26)
        Me.lbl_TransDiameter_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_TransDiameter_mm.Name = "lbl_TransDiameter_mm"
        Me.lbl_TransDiameter_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_TransDiameter_mm.TabIndex = 67
        Me.lbl_TransDiameter_mm.Text = "mm"
        '
        'cmb_LongDiameter
        '
        Me.cmb_LongDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LongDiameter.FormattingEnabled = True
        Me.cmb_LongDiameter.Location = New System.Drawing.Point(252, 57)
        Me.cmb_LongDiameter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_LongDiameter.Name = "cmb_LongDiameter"
        Me.cmb_LongDiameter.Size = New System.Drawing.Size(64, 24)
        Me.cmb_LongDiameter.TabIndex = 69
        '
        'grp_Layers
        '
        Me.grp_Layers.Controls.Add(Me.btn_UniformiseLayers)
        Me.grp_Layers.Controls.Add(Me.nud_nbLayers)
        Me.grp_Layers.Controls.Add(Me.lbl_nbLayers)
        Me.grp_Layers.Controls.Add(Me.grid_LayersPosition)
        Me.grp_Layers.Location = New System.Drawing.Point(16, 583)
        Me.grp_Layers.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Layers.Name = "grp_Layers"
        Me.grp_Layers.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Layers.Size = New System.Drawing.Size(336, 252)
        Me.grp_Layers.TabIndex = 71
        Me.grp_Layers.TabStop = False
        Me.grp_Layers.Text = "Layers of longitudinal bars"
        '
        'btn_UniformiseLayers
        '
        Me.btn_UniformiseLayers.Location = New System.Drawing.Point(19, 208)
        Me.btn_UniformiseLayers.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_UniformiseLayers.Name = "btn_UniformiseLayers"
        Me.btn_UniformiseLayers.Size = New System.Drawing.Size(299, 28)
        Me.btn_UniformiseLayers.TabIndex = 75
        Me.btn_UniformiseLayers.Text = "Uniformise the spacing between layers"
        Me.btn_UniformiseLayers.UseVisualStyleBackColor = True
        '
        'nud_nbLayers
        '
        Me.nud_nbLayers.Location = New System.Drawing.Point(203, 27)
        Me.nud_nbLayers.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nud_nbLayers.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nud_nbLayers.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nud_nbLayers.Name = "nud_nbLayers"
        Me.nud_nbLayers.Size = New System.Drawing.Size(85, 22)
        Me.nud_nbLayers.TabIndex = 73
        Me.nud_nbLayers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_nbLayers.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lbl_nbLayers
        '
        Me.lbl_nbLayers.Location = New System.Drawing.Point(39, 31)
        Me.lbl_nbLayers.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_nbLayers.Name = "lbl_nbLayers"
        Me.lbl_nbLayers.Size = New System.Drawing.Size(152, 16)
        Me.lbl_nbLayers.TabIndex = 72
        Me.lbl_nbLayers.Text = "Number of layers"
        Me.lbl_nbLayers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grid_LayersPosition
        '
        Me.grid_LayersPosition.AllowUserToAddRows = False
        Me.grid_LayersPosition.AllowUserToDeleteRows = False
        Me.grid_LayersPosition.AllowUserToResizeColumns = False
        Me.grid_LayersPosition.AllowUserToResizeRows = False
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.grid_LayersPosition.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
        Me.grid_LayersPosition.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_LayersPosition.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.grid_LayersPosition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_LayersPosition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Layer, Me.col_Notation, Me.col_Position})
        Me.grid_LayersPosition.Location = New System.Drawing.Point(17, 63)
        Me.grid_LayersPosition.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_LayersPosition.MultiSelect = False
        Me.grid_LayersPosition.Name = "grid_LayersPosition"
        Me.grid_LayersPosition.RowHeadersVisible = False
        Me.grid_LayersPosition.RowHeadersWidth = HLINEGRID
        Me.grid_LayersPosition.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grid_LayersPosition.RowTemplate.Height = 24
        Me.grid_LayersPosition.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_LayersPosition.Size = New System.Drawing.Size(300, 133)
        Me.grid_LayersPosition.TabIndex = 74
        '
        'grp_SectionDimensions
        '
        Me.grp_SectionDimensions.Controls.Add(Me.rtxt_bc)
        Me.grp_SectionDimensions.Controls.Add(Me.rtxt_hc)
        Me.grp_SectionDimensions.Controls.Add(Me.lbl_bc_mm)
        Me.grp_SectionDimensions.Controls.Add(Me.txt_bc)
        Me.grp_SectionDimensions.Controls.Add(Me.lbl_hc_mm)
        Me.grp_SectionDimensions.Controls.Add(Me.txt_hc)
        Me.grp_SectionDimensions.Location = New System.Drawing.Point(16, 272)
        Me.grp_SectionDimensions.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_SectionDimensions.Name = "grp_SectionDimensions"
        Me.grp_SectionDimensions.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_SectionDimensions.Size = New System.Drawing.Size(233, 97)
        Me.grp_SectionDimensions.TabIndex = 37
        Me.grp_SectionDimensions.TabStop = False
        Me.grp_SectionDimensions.Text = "Section dimensions"
        '
        'rtxt_bc
        '
        Me.rtxt_bc.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_bc.Location = New System.Drawing.Point(44, 62)
        Me.rtxt_bc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_bc.Multiline = False
        Me.rtxt_bc.Name = "rtxt_bc"
        Me.rtxt_bc.ReadOnly = True
        Me.rtxt_bc.Size = New System.Drawing.Size(25, 23)
        Me.rtxt_bc.TabIndex = 41
        Me.rtxt_bc.TabStop = False
        Me.rtxt_bc.Text = "bc"
        '
        'rtxt_hc
        '
        Me.rtxt_hc.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_hc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_hc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_hc.Location = New System.Drawing.Point(44, 30)
        Me.rtxt_hc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_hc.Multiline = False
        Me.rtxt_hc.Name = "rtxt_hc"
        Me.rtxt_hc.ReadOnly = True
        Me.rtxt_hc.Size = New System.Drawing.Size(25, 26)
        Me.rtxt_hc.TabIndex = 38
        Me.rtxt_hc.TabStop = False
        Me.rtxt_hc.Text = "hc"
        '
        'lbl_bc_mm
        '
        Me.lbl_bc_mm.AutoSize = True
        Me.lbl_bc_mm.Location = New System.Drawing.Point(171, 64)
        Me.lbl_bc_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_bc_mm.Name = "lbl_bc_mm"
        Me.lbl_bc_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_bc_mm.TabIndex = 43
        Me.lbl_bc_mm.Text = "mm"
        '
        'txt_bc
        '
        Me.txt_bc.Location = New System.Drawing.Point(77, 60)
        Me.txt_bc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_bc.Name = "txt_bc"
        Me.txt_bc.Size = New System.Drawing.Size(84, 22)
        Me.txt_bc.TabIndex = 42
        Me.txt_bc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_hc_mm
        '
        Me.lbl_hc_mm.AutoSize = True
        Me.lbl_hc_mm.Location = New System.Drawing.Point(171, 32)
        Me.lbl_hc_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_hc_mm.Name = "lbl_hc_mm"
        Me.lbl_hc_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_hc_mm.TabIndex = 40
        Me.lbl_hc_mm.Text = "mm"
        '
        'txt_hc
        '
        Me.txt_hc.Location = New System.Drawing.Point(77, 28)
        Me.txt_hc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_hc.Name = "txt_hc"
        Me.txt_hc.Size = New System.Drawing.Size(84, 22)
        Me.txt_hc.TabIndex = 39
        Me.txt_hc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_ConcreteCover
        '
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_cnom)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_cnom_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_cnom)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_caz)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_cay)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_caz_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_caz)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_cay_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_cay)
        Me.grp_ConcreteCover.Controls.Add(Me.cmb_ExposureClass)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_csz)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_ExposureClass)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_csy)
        Me.grp_ConcreteCover.Controls.Add(Me.cmb_StructuralClass)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_StructuralClass)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_csz_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_csz)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_csy_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_csy)
        Me.grp_ConcreteCover.Location = New System.Drawing.Point(257, 272)
        Me.grp_ConcreteCover.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_ConcreteCover.Name = "grp_ConcreteCover"
        Me.grp_ConcreteCover.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_ConcreteCover.Size = New System.Drawing.Size(895, 97)
        Me.grp_ConcreteCover.TabIndex = 44
        Me.grp_ConcreteCover.TabStop = False
        Me.grp_ConcreteCover.Text = "Concrete cover"
        '
        'rtxt_cnom
        '
        Me.rtxt_cnom.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_cnom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_cnom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rtxt_cnom.Location = New System.Drawing.Point(279, 28)
        Me.rtxt_cnom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_cnom.Multiline = False
        Me.rtxt_cnom.Name = "rtxt_cnom"
        Me.rtxt_cnom.ReadOnly = True
        Me.rtxt_cnom.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_cnom.Size = New System.Drawing.Size(69, 22)
        Me.rtxt_cnom.TabIndex = 49
        Me.rtxt_cnom.TabStop = False
        Me.rtxt_cnom.Text = "cnom"
        '
        'lbl_cnom_mm
        '
        Me.lbl_cnom_mm.AutoSize = True
        Me.lbl_cnom_mm.Location = New System.Drawing.Point(447, 30)
        Me.lbl_cnom_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_cnom_mm.Name = "lbl_cnom_mm"
        Me.lbl_cnom_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_cnom_mm.TabIndex = 51
        Me.lbl_cnom_mm.Text = "mm"
        '
        'txt_cnom
        '
        Me.txt_cnom.Location = New System.Drawing.Point(353, 26)
        Me.txt_cnom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_cnom.Name = "txt_cnom"
        Me.txt_cnom.ReadOnly = True
        Me.txt_cnom.Size = New System.Drawing.Size(84, 22)
        Me.txt_cnom.TabIndex = 50
        Me.txt_cnom.TabStop = False
        Me.txt_cnom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_caz
        '
        Me.rtxt_caz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_caz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_caz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_caz.Location = New System.Drawing.Point(712, 30)
        Me.rtxt_caz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_caz.Multiline = False
        Me.rtxt_caz.Name = "rtxt_caz"
        Me.rtxt_caz.ReadOnly = True
        Me.rtxt_caz.Size = New System.Drawing.Size(35, 23)
        Me.rtxt_caz.TabIndex = 58
        Me.rtxt_caz.TabStop = False
        Me.rtxt_caz.Text = "ca,z"
        '
        'rtxt_cay
        '
        Me.rtxt_cay.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_cay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_cay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_cay.Location = New System.Drawing.Point(711, 60)
        Me.rtxt_cay.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_cay.Multiline = False
        Me.rtxt_cay.Name = "rtxt_cay"
        Me.rtxt_cay.ReadOnly = True
        Me.rtxt_cay.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_cay.Size = New System.Drawing.Size(36, 25)
        Me.rtxt_cay.TabIndex = 61
        Me.rtxt_cay.TabStop = False
        Me.rtxt_cay.Text = "ca,y"
        '
        'lbl_caz_mm
        '
        Me.lbl_caz_mm.AutoSize = True
        Me.lbl_caz_mm.Location = New System.Drawing.Point(848, 32)
        Me.lbl_caz_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_caz_mm.Name = "lbl_caz_mm"
        Me.lbl_caz_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_caz_mm.TabIndex = 60
        Me.lbl_caz_mm.Text = "mm"
        '
        'txt_caz
        '
        Me.txt_caz.Location = New System.Drawing.Point(755, 28)
        Me.txt_caz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_caz.Name = "txt_caz"
        Me.txt_caz.ReadOnly = True
        Me.txt_caz.Size = New System.Drawing.Size(84, 22)
        Me.txt_caz.TabIndex = 59
        Me.txt_caz.TabStop = False
        Me.txt_caz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_cay_mm
        '
        Me.lbl_cay_mm.AutoSize = True
        Me.lbl_cay_mm.Location = New System.Drawing.Point(848, 64)
        Me.lbl_cay_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_cay_mm.Name = "lbl_cay_mm"
        Me.lbl_cay_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_cay_mm.TabIndex = 63
        Me.lbl_cay_mm.Text = "mm"
        '
        'txt_cay
        '
        Me.txt_cay.Location = New System.Drawing.Point(755, 60)
        Me.txt_cay.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_cay.Name = "txt_cay"
        Me.txt_cay.ReadOnly = True
        Me.txt_cay.Size = New System.Drawing.Size(84, 22)
        Me.txt_cay.TabIndex = 62
        Me.txt_cay.TabStop = False
        Me.txt_cay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_ExposureClass
        '
        Me.cmb_ExposureClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExposureClass.FormattingEnabled = True
        Me.cmb_ExposureClass.Location = New System.Drawing.Point(176, 58)
        Me.cmb_ExposureClass.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_ExposureClass.Name = "cmb_ExposureClass"
        Me.cmb_ExposureClass.Size = New System.Drawing.Size(67, 24)
        Me.cmb_ExposureClass.TabIndex = 48
        '
        'rtxt_csz
        '
        Me.rtxt_csz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_csz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_csz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_csz.Location = New System.Drawing.Point(515, 30)
        Me.rtxt_csz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_csz.Multiline = False
        Me.rtxt_csz.Name = "rtxt_csz"
        Me.rtxt_csz.ReadOnly = True
        Me.rtxt_csz.Size = New System.Drawing.Size(35, 23)
        Me.rtxt_csz.TabIndex = 52
        Me.rtxt_csz.TabStop = False
        Me.rtxt_csz.Text = "cs,z"
        '
        'lbl_ExposureClass
        '
        Me.lbl_ExposureClass.Location = New System.Drawing.Point(20, 62)
        Me.lbl_ExposureClass.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ExposureClass.Name = "lbl_ExposureClass"
        Me.lbl_ExposureClass.Size = New System.Drawing.Size(148, 16)
        Me.lbl_ExposureClass.TabIndex = 47
        Me.lbl_ExposureClass.Text = "Exposure Class"
        Me.lbl_ExposureClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rtxt_csy
        '
        Me.rtxt_csy.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_csy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_csy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_csy.Location = New System.Drawing.Point(513, 60)
        Me.rtxt_csy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_csy.Multiline = False
        Me.rtxt_csy.Name = "rtxt_csy"
        Me.rtxt_csy.ReadOnly = True
        Me.rtxt_csy.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_csy.Size = New System.Drawing.Size(36, 25)
        Me.rtxt_csy.TabIndex = 55
        Me.rtxt_csy.TabStop = False
        Me.rtxt_csy.Text = "cs,y"
        '
        'cmb_StructuralClass
        '
        Me.cmb_StructuralClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StructuralClass.FormattingEnabled = True
        Me.cmb_StructuralClass.Location = New System.Drawing.Point(176, 25)
        Me.cmb_StructuralClass.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_StructuralClass.Name = "cmb_StructuralClass"
        Me.cmb_StructuralClass.Size = New System.Drawing.Size(67, 24)
        Me.cmb_StructuralClass.TabIndex = 46
        '
        'lbl_StructuralClass
        '
        Me.lbl_StructuralClass.Location = New System.Drawing.Point(16, 28)
        Me.lbl_StructuralClass.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_StructuralClass.Name = "lbl_StructuralClass"
        Me.lbl_StructuralClass.Size = New System.Drawing.Size(152, 16)
        Me.lbl_StructuralClass.TabIndex = 45
        Me.lbl_StructuralClass.Text = "Structural Class"
        Me.lbl_StructuralClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_csz_mm
        '
        Me.lbl_csz_mm.AutoSize = True
        Me.lbl_csz_mm.Location = New System.Drawing.Point(651, 32)
        Me.lbl_csz_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_csz_mm.Name = "lbl_csz_mm"
        Me.lbl_csz_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_csz_mm.TabIndex = 54
        Me.lbl_csz_mm.Text = "mm"
        '
        'txt_csz
        '
        Me.txt_csz.Location = New System.Drawing.Point(557, 28)
        Me.txt_csz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_csz.Name = "txt_csz"
        Me.txt_csz.Size = New System.Drawing.Size(84, 22)
        Me.txt_csz.TabIndex = 53
        Me.txt_csz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_csy_mm
        '
        Me.lbl_csy_mm.AutoSize = True
        Me.lbl_csy_mm.Location = New System.Drawing.Point(651, 64)
        Me.lbl_csy_mm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_csy_mm.Name = "lbl_csy_mm"
        Me.lbl_csy_mm.Size = New System.Drawing.Size(30, 17)
        Me.lbl_csy_mm.TabIndex = 57
        Me.lbl_csy_mm.Text = "mm"
        '
        'txt_csy
        '
        Me.txt_csy.Location = New System.Drawing.Point(557, 60)
        Me.txt_csy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_csy.Name = "txt_csy"
        Me.txt_csy.Size = New System.Drawing.Size(84, 22)
        Me.txt_csy.TabIndex = 56
        Me.txt_csy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_1stLayer
        '
        Me.grp_1stLayer.Controls.Add(Me.nud_nbBars)
        Me.grp_1stLayer.Controls.Add(Me.btn_UniformiseBars)
        Me.grp_1stLayer.Controls.Add(Me.lbl_nbBars)
        Me.grp_1stLayer.Controls.Add(Me.grid_BarsPosition)
        Me.grp_1stLayer.Location = New System.Drawing.Point(360, 583)
        Me.grp_1stLayer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_1stLayer.Name = "grp_1stLayer"
        Me.grp_1stLayer.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_1stLayer.Size = New System.Drawing.Size(336, 252)
        Me.grp_1stLayer.TabIndex = 76
        Me.grp_1stLayer.TabStop = False
        Me.grp_1stLayer.Text = "First layer of longitudinal bars"
        '
        'nud_nbBars
        '
        Me.nud_nbBars.Location = New System.Drawing.Point(200, 27)
        Me.nud_nbBars.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nud_nbBars.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nud_nbBars.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nud_nbBars.Name = "nud_nbBars"
        Me.nud_nbBars.Size = New System.Drawing.Size(85, 22)
        Me.nud_nbBars.TabIndex = 78
        Me.nud_nbBars.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_nbBars.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'btn_UniformiseBars
        '
        Me.btn_UniformiseBars.Location = New System.Drawing.Point(19, 208)
        Me.btn_UniformiseBars.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_UniformiseBars.Name = "btn_UniformiseBars"
        Me.btn_UniformiseBars.Size = New System.Drawing.Size(300, 28)
        Me.btn_UniformiseBars.TabIndex = 80
        Me.btn_UniformiseBars.Text = "Uniformise the spacing between bars"
        Me.btn_UniformiseBars.UseVisualStyleBackColor = True
        '
        'lbl_nbBars
        '
        Me.lbl_nbBars.Location = New System.Drawing.Point(47, 31)
        Me.lbl_nbBars.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_nbBars.Name = "lbl_nbBars"
        Me.lbl_nbBars.Size = New System.Drawing.Size(145, 16)
        Me.lbl_nbBars.TabIndex = 77
        Me.lbl_nbBars.Text = "Number of bars"
        Me.lbl_nbBars.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grid_BarsPosition
        '
        Me.grid_BarsPosition.AllowUserToAddRows = False
        Me.grid_BarsPosition.AllowUserToDeleteRows = False
        Me.grid_BarsPosition.AllowUserToResizeColumns = False
        Me.grid_BarsPosition.AllowUserToResizeRows = False
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.grid_BarsPosition.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle20
        Me.grid_BarsPosition.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_BarsPosition.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grid_BarsPosition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grid_BarsPosition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_1st_Layer, Me.col_1st_Notation, Me.col_1st_Position})
        Me.grid_BarsPosition.Location = New System.Drawing.Point(19, 63)
        Me.grid_BarsPosition.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_BarsPosition.MultiSelect = False
        Me.grid_BarsPosition.Name = "grid_BarsPosition"
        Me.grid_BarsPosition.RowHeadersVisible = False
        Me.grid_BarsPosition.RowHeadersWidth = HLINEGRID
        Me.grid_BarsPosition.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grid_BarsPosition.RowTemplate.Height = 24
        Me.grid_BarsPosition.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_BarsPosition.Size = New System.Drawing.Size(300, 133)
        Me.grid_BarsPosition.TabIndex = 79
        '
        'grp_SectionDrawing
        '
        Me.grp_SectionDrawing.Controls.Add(Me.lbl_NotAvailableDrawing)
        Me.grp_SectionDrawing.Controls.Add(Me.pic_Section)
        Me.grp_SectionDrawing.Location = New System.Drawing.Point(704, 377)
        Me.grp_SectionDrawing.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_SectionDrawing.Name = "grp_SectionDrawing"
        Me.grp_SectionDrawing.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_SectionDrawing.Size = New System.Drawing.Size(448, 459)
        Me.grp_SectionDrawing.TabIndex = 85
        Me.grp_SectionDrawing.TabStop = False
        '
        'lbl_NotAvailableDrawing
        '
        Me.lbl_NotAvailableDrawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NotAvailableDrawing.Location = New System.Drawing.Point(HLINEGRID, 27)
        Me.lbl_NotAvailableDrawing.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_NotAvailableDrawing.Name = "lbl_NotAvailableDrawing"
        Me.lbl_NotAvailableDrawing.Size = New System.Drawing.Size(408, 416)
        Me.lbl_NotAvailableDrawing.TabIndex = 86
        Me.lbl_NotAvailableDrawing.Text = "The drawing is not available"
        Me.lbl_NotAvailableDrawing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_NotAvailableDrawing.Visible = False
        '
        'grp_Concrete
        '
        Me.grp_Concrete.Controls.Add(Me.lbl_RelativeHumidity)
        Me.grp_Concrete.Controls.Add(Me.lbl_AgeLoading)
        Me.grp_Concrete.Controls.Add(Me.lbl_AgeLoading_Unit)
        Me.grp_Concrete.Controls.Add(Me.txt_AgeLoading)
        Me.grp_Concrete.Controls.Add(Me.lbl_RelativeHumidity_Unit)
        Me.grp_Concrete.Controls.Add(Me.txt_RH)
        Me.grp_Concrete.Controls.Add(Me.lbl_ConcreteClass)
        Me.grp_Concrete.Controls.Add(Me.cmb_ConcreteClass)
        Me.grp_Concrete.Location = New System.Drawing.Point(16, 377)
        Me.grp_Concrete.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Concrete.Name = "grp_Concrete"
        Me.grp_Concrete.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Concrete.Size = New System.Drawing.Size(680, 96)
        Me.grp_Concrete.TabIndex = 88
        Me.grp_Concrete.TabStop = False
        Me.grp_Concrete.Text = "Concrete"
        '
        'lbl_RelativeHumidity
        '
        Me.lbl_RelativeHumidity.Location = New System.Drawing.Point(333, 64)
        Me.lbl_RelativeHumidity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_RelativeHumidity.Name = "lbl_RelativeHumidity"
        Me.lbl_RelativeHumidity.Size = New System.Drawing.Size(192, 16)
        Me.lbl_RelativeHumidity.TabIndex = 82
        Me.lbl_RelativeHumidity.Text = "Relative Humidity (RH)"
        Me.lbl_RelativeHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AgeLoading
        '
        Me.lbl_AgeLoading.Location = New System.Drawing.Point(329, 31)
        Me.lbl_AgeLoading.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AgeLoading.Name = "lbl_AgeLoading"
        Me.lbl_AgeLoading.Size = New System.Drawing.Size(196, 16)
        Me.lbl_AgeLoading.TabIndex = 81
        Me.lbl_AgeLoading.Text = "Age at loading (t0)"
        Me.lbl_AgeLoading.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AgeLoading_Unit
        '
        Me.lbl_AgeLoading_Unit.AutoSize = True
        Me.lbl_AgeLoading_Unit.Location = New System.Drawing.Point(627, 31)
        Me.lbl_AgeLoading_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_AgeLoading_Unit.Name = "lbl_AgeLoading_Unit"
        Me.lbl_AgeLoading_Unit.Size = New System.Drawing.Size(38, 17)
        Me.lbl_AgeLoading_Unit.TabIndex = 77
        Me.lbl_AgeLoading_Unit.Text = "days"
        '
        'txt_AgeLoading
        '
        Me.txt_AgeLoading.Location = New System.Drawing.Point(533, 27)
        Me.txt_AgeLoading.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_AgeLoading.Name = "txt_AgeLoading"
        Me.txt_AgeLoading.Size = New System.Drawing.Size(84, 22)
        Me.txt_AgeLoading.TabIndex = 76
        Me.txt_AgeLoading.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RelativeHumidity_Unit
        '
        Me.lbl_RelativeHumidity_Unit.AutoSize = True
        Me.lbl_RelativeHumidity_Unit.Location = New System.Drawing.Point(627, 63)
        Me.lbl_RelativeHumidity_Unit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_RelativeHumidity_Unit.Name = "lbl_RelativeHumidity_Unit"
        Me.lbl_RelativeHumidity_Unit.Size = New System.Drawing.Size(20, 17)
        Me.lbl_RelativeHumidity_Unit.TabIndex = 80
        Me.lbl_RelativeHumidity_Unit.Text = "%"
        '
        'txt_RH
        '
        Me.txt_RH.Location = New System.Drawing.Point(533, 59)
        Me.txt_RH.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_RH.Name = "txt_RH"
        Me.txt_RH.Size = New System.Drawing.Size(84, 22)
        Me.txt_RH.TabIndex = 79
        Me.txt_RH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ConcreteClass
        '
        Me.lbl_ConcreteClass.Location = New System.Drawing.Point(72, 27)
        Me.lbl_ConcreteClass.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ConcreteClass.Name = "lbl_ConcreteClass"
        Me.lbl_ConcreteClass.Size = New System.Drawing.Size(152, 16)
        Me.lbl_ConcreteClass.TabIndex = 73
        Me.lbl_ConcreteClass.Text = "Concrete Class"
        Me.lbl_ConcreteClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_ConcreteClass
        '
        Me.cmb_ConcreteClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ConcreteClass.FormattingEnabled = True
        Me.cmb_ConcreteClass.Location = New System.Drawing.Point(232, 23)
        Me.cmb_ConcreteClass.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmb_ConcreteClass.Name = "cmb_ConcreteClass"
        Me.cmb_ConcreteClass.Size = New System.Drawing.Size(84, 24)
        Me.cmb_ConcreteClass.TabIndex = 66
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
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Blue
        Me.col_HiStar.DefaultCellStyle = DataGridViewCellStyle8
        Me.col_HiStar.FillWeight = 50.0!
        Me.col_HiStar.HeaderText = "col_HiStar"
        Me.col_HiStar.Name = "col_HiStar"
        Me.col_HiStar.ReadOnly = True
        Me.col_HiStar.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'col_Layer
        '
        Me.col_Layer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        Me.col_Layer.DefaultCellStyle = DataGridViewCellStyle16
        Me.col_Layer.FillWeight = 30.0!
        Me.col_Layer.HeaderText = "Layer No."
        Me.col_Layer.Name = "col_Layer"
        Me.col_Layer.ReadOnly = True
        Me.col_Layer.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Layer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Notation
        '
        Me.col_Notation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        Me.col_Notation.DefaultCellStyle = DataGridViewCellStyle17
        Me.col_Notation.FillWeight = 30.0!
        Me.col_Notation.HeaderText = "Notation"
        Me.col_Notation.Name = "col_Notation"
        Me.col_Notation.ReadOnly = True
        Me.col_Notation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Notation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Position
        '
        Me.col_Position.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Position.DefaultCellStyle = DataGridViewCellStyle18
        Me.col_Position.FillWeight = 40.0!
        Me.col_Position.HeaderText = "Position (mm)"
        Me.col_Position.Name = "col_Position"
        Me.col_Position.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Position.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_1st_Layer
        '
        Me.col_1st_Layer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        Me.col_1st_Layer.DefaultCellStyle = DataGridViewCellStyle9
        Me.col_1st_Layer.FillWeight = 30.0!
        Me.col_1st_Layer.HeaderText = "Bar No."
        Me.col_1st_Layer.Name = "col_1st_Layer"
        Me.col_1st_Layer.ReadOnly = True
        Me.col_1st_Layer.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_1st_Layer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_1st_Notation
        '
        Me.col_1st_Notation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        Me.col_1st_Notation.DefaultCellStyle = DataGridViewCellStyle10
        Me.col_1st_Notation.FillWeight = 30.0!
        Me.col_1st_Notation.HeaderText = "Notation"
        Me.col_1st_Notation.Name = "col_1st_Notation"
        Me.col_1st_Notation.ReadOnly = True
        Me.col_1st_Notation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_1st_Notation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_1st_Position
        '
        Me.col_1st_Position.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_1st_Position.DefaultCellStyle = DataGridViewCellStyle11
        Me.col_1st_Position.FillWeight = 40.0!
        Me.col_1st_Position.HeaderText = "Position (mm)"
        Me.col_1st_Position.Name = "col_1st_Position"
        Me.col_1st_Position.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_1st_Position.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "col_List"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "col_HiStar"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frm_Section
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1165, 881)
        Me.Controls.Add(Me.grp_Concrete)
        Me.Controls.Add(Me.grp_Rolled_SteelGrade)
        Me.Controls.Add(Me.grp_ConcreteCover)
        Me.Controls.Add(Me.grp_SectionDrawing)
        Me.Controls.Add(Me.grp_PRSCatalogue)
        Me.Controls.Add(Me.grp_PRSDimensions)
        Me.Controls.Add(Me.grp_1stLayer)
        Me.Controls.Add(Me.grp_SectionDimensions)
        Me.Controls.Add(Me.grp_Layers)
        Me.Controls.Add(Me.grp_BarsDiameter)
        Me.Controls.Add(Me.grp_Rolled)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_Properties)
        Me.Controls.Add(Me.grp_TypeOfProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Section.SetHelpKeyword(Me, "0019")
        Me.hlp_Section.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Section"
        Me.hlp_Section.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Definition of the cross section"
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_TypeOfProfile.ResumeLayout(False)
        Me.grp_PRSDimensions_Geometry.ResumeLayout(False)
        Me.grp_PRSDimensions_Geometry.PerformLayout()
        Me.grp_Rolled_SteelGrade.ResumeLayout(False)
        Me.grp_Rolled_SteelGrade.PerformLayout()
        CType(Me.grid_Rolled_Profiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Properties.ResumeLayout(False)
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Section, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Rolled.ResumeLayout(False)
        Me.grp_Rolled.PerformLayout()
        Me.grp_PRSDimensions.ResumeLayout(False)
        Me.grp_PRSDimensions.PerformLayout()
        Me.grp_PRSCatalogue.ResumeLayout(False)
        Me.grp_PRSCatalogue.PerformLayout()
        Me.grp_BarsDiameter.ResumeLayout(False)
        Me.grp_BarsDiameter.PerformLayout()
        Me.grp_Layers.ResumeLayout(False)
        CType(Me.nud_nbLayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_LayersPosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SectionDimensions.ResumeLayout(False)
        Me.grp_SectionDimensions.PerformLayout()
        Me.grp_ConcreteCover.ResumeLayout(False)
        Me.grp_ConcreteCover.PerformLayout()
        Me.grp_1stLayer.ResumeLayout(False)
        CType(Me.nud_nbBars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_BarsPosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SectionDrawing.ResumeLayout(False)
        Me.grp_Concrete.ResumeLayout(False)
        Me.grp_Concrete.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
