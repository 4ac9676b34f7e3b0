Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Composite_Section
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Composite_Section))
        Me.pic_Section = New System.Windows.Forms.PictureBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.tip_Section = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.err_Section = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Section = New System.Windows.Forms.HelpProvider()
        Me.grp_BarsDiameter = New System.Windows.Forms.GroupBox()
        Me.rtxt_LongitudinalBars = New System.Windows.Forms.RichTextBox()
        Me.rtxt_TransverseBars = New System.Windows.Forms.RichTextBox()
        Me.lbl_SteelGrade = New System.Windows.Forms.Label()
        Me.cmb_BarsSteelGrade = New System.Windows.Forms.ComboBox()
        Me.cmb_TransDiameter = New System.Windows.Forms.ComboBox()
        Me.lbl_LongDiameter_mm = New System.Windows.Forms.Label()
        Me.lbl_TransDiameter_mm = New System.Windows.Forms.Label()
        Me.cmb_LongDiameter = New System.Windows.Forms.ComboBox()
        Me.grp_Layers = New System.Windows.Forms.GroupBox()
        Me.btn_UniformiseLayers = New System.Windows.Forms.Button()
        Me.nud_nbLayers = New System.Windows.Forms.NumericUpDown()
        Me.lbl_nbLayers = New System.Windows.Forms.Label()
        Me.grid_LayersPosition = New System.Windows.Forms.DataGridView()
        Me.col_Layer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Notation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Position = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grp_SectionDimensions = New System.Windows.Forms.GroupBox()
        Me.rtxt_bc = New System.Windows.Forms.RichTextBox()
        Me.rtxt_hc = New System.Windows.Forms.RichTextBox()
        Me.lbl_bc_mm = New System.Windows.Forms.Label()
        Me.txt_bc = New System.Windows.Forms.TextBox()
        Me.lbl_hc_mm = New System.Windows.Forms.Label()
        Me.txt_hc = New System.Windows.Forms.TextBox()
        Me.grp_ConcreteCover = New System.Windows.Forms.GroupBox()
        Me.rtxt_cnom = New System.Windows.Forms.RichTextBox()
        Me.rtxt_caz = New System.Windows.Forms.RichTextBox()
        Me.rtxt_cay = New System.Windows.Forms.RichTextBox()
        Me.lbl_caz_mm = New System.Windows.Forms.Label()
        Me.txt_caz = New System.Windows.Forms.TextBox()
        Me.lbl_cnom_mm = New System.Windows.Forms.Label()
        Me.lbl_cay_mm = New System.Windows.Forms.Label()
        Me.txt_cay = New System.Windows.Forms.TextBox()
        Me.cmb_ExposureClass = New System.Windows.Forms.ComboBox()
        Me.rtxt_csz = New System.Windows.Forms.RichTextBox()
        Me.txt_cnom = New System.Windows.Forms.TextBox()
        Me.lbl_ExposureClass = New System.Windows.Forms.Label()
        Me.rtxt_csy = New System.Windows.Forms.RichTextBox()
        Me.cmb_StructuralClass = New System.Windows.Forms.ComboBox()
        Me.lbl_StructuralClass = New System.Windows.Forms.Label()
        Me.lbl_csz_mm = New System.Windows.Forms.Label()
        Me.txt_csz = New System.Windows.Forms.TextBox()
        Me.lbl_csy_mm = New System.Windows.Forms.Label()
        Me.txt_csy = New System.Windows.Forms.TextBox()
        Me.grp_1stLayer = New System.Windows.Forms.GroupBox()
        Me.nud_nbBars = New System.Windows.Forms.NumericUpDown()
        Me.btn_UniformiseBars = New System.Windows.Forms.Button()
        Me.lbl_nbBars = New System.Windows.Forms.Label()
        Me.grid_BarsPosition = New System.Windows.Forms.DataGridView()
        Me.col_1st_Layer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_1st_Notation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_1st_Position = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grp_SectionDrawing = New System.Windows.Forms.GroupBox()
        Me.lbl_NotAvailableDrawing = New System.Windows.Forms.Label()
        Me.pic_Profile = New System.Windows.Forms.PictureBox()
        Me.grp_Concrete = New System.Windows.Forms.GroupBox()
        Me.lbl_RelativeHumidity = New System.Windows.Forms.Label()
        Me.lbl_AgeLoading = New System.Windows.Forms.Label()
        Me.lbl_AgeLoading_Unit = New System.Windows.Forms.Label()
        Me.txt_AgeLoading = New System.Windows.Forms.TextBox()
        Me.lbl_RelativeHumidity_Unit = New System.Windows.Forms.Label()
        Me.txt_RH = New System.Windows.Forms.TextBox()
        Me.lbl_ConcreteClass = New System.Windows.Forms.Label()
        Me.cmb_ConcreteClass = New System.Windows.Forms.ComboBox()
        Me.grp_Profile = New System.Windows.Forms.GroupBox()
        Me.btn_Profile = New System.Windows.Forms.Button()
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Section, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.pic_Profile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Concrete.SuspendLayout()
        Me.grp_Profile.SuspendLayout()
        Me.SuspendLayout()
        '
        'pic_Section
        '
        Me.pic_Section.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Section.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Section.Location = New System.Drawing.Point(11, 16)
        Me.pic_Section.Name = "pic_Section"
        Me.pic_Section.Size = New System.Drawing.Size(310, 326)
        Me.pic_Section.TabIndex = 14
        Me.pic_Section.TabStop = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(787, 678)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 87
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(706, 678)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_Section
        '
        Me.err_Section.ContainerControl = Me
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
        Me.grp_BarsDiameter.Location = New System.Drawing.Point(12, 289)
        Me.grp_BarsDiameter.Name = "grp_BarsDiameter"
        Me.grp_BarsDiameter.Size = New System.Drawing.Size(510, 78)
        Me.grp_BarsDiameter.TabIndex = 64
        Me.grp_BarsDiameter.TabStop = False
        Me.grp_BarsDiameter.Text = "Diameter of reinforcing bars"
        '
        'rtxt_LongitudinalBars
        '
        Me.rtxt_LongitudinalBars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_LongitudinalBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_LongitudinalBars.Location = New System.Drawing.Point(36, 47)
        Me.rtxt_LongitudinalBars.Multiline = False
        Me.rtxt_LongitudinalBars.Name = "rtxt_LongitudinalBars"
        Me.rtxt_LongitudinalBars.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_LongitudinalBars.Size = New System.Drawing.Size(147, 15)
        Me.rtxt_LongitudinalBars.TabIndex = 78
        Me.rtxt_LongitudinalBars.Text = "Longitudinal bars"
        '
        'rtxt_TransverseBars
        '
        Me.rtxt_TransverseBars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_TransverseBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_TransverseBars.Location = New System.Drawing.Point(36, 21)
        Me.rtxt_TransverseBars.Multiline = False
        Me.rtxt_TransverseBars.Name = "rtxt_TransverseBars"
        Me.rtxt_TransverseBars.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_TransverseBars.Size = New System.Drawing.Size(147, 15)
        Me.rtxt_TransverseBars.TabIndex = 77
        Me.rtxt_TransverseBars.Text = "Transverse bars"
        '
        'lbl_SteelGrade
        '
        Me.lbl_SteelGrade.Location = New System.Drawing.Point(280, 49)
        Me.lbl_SteelGrade.Name = "lbl_SteelGrade"
        Me.lbl_SteelGrade.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SteelGrade.TabIndex = 76
        Me.lbl_SteelGrade.Text = "Steel Grade"
        Me.lbl_SteelGrade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_BarsSteelGrade
        '
        Me.cmb_BarsSteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BarsSteelGrade.FormattingEnabled = True
        Me.cmb_BarsSteelGrade.Location = New System.Drawing.Point(400, 46)
        Me.cmb_BarsSteelGrade.Name = "cmb_BarsSteelGrade"
        Me.cmb_BarsSteelGrade.Size = New System.Drawing.Size(64, 21)
        Me.cmb_BarsSteelGrade.TabIndex = 72
        '
        'cmb_TransDiameter
        '
        Me.cmb_TransDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransDiameter.FormattingEnabled = True
        Me.cmb_TransDiameter.Location = New System.Drawing.Point(189, 19)
        Me.cmb_TransDiameter.Name = "cmb_TransDiameter"
        Me.cmb_TransDiameter.Size = New System.Drawing.Size(49, 21)
        Me.cmb_TransDiameter.TabIndex = 66
        '
        'lbl_LongDiameter_mm
        '
        Me.lbl_LongDiameter_mm.AutoSize = True
        Me.lbl_LongDiameter_mm.Location = New System.Drawing.Point(244, 48)
        Me.lbl_LongDiameter_mm.Name = "lbl_LongDiameter_mm"
        Me.lbl_LongDiameter_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_LongDiameter_mm.TabIndex = 70
        Me.lbl_LongDiameter_mm.Text = "mm"
        '
        'lbl_TransDiameter_mm
        '
        Me.lbl_TransDiameter_mm.AutoSize = True
        Me.lbl_TransDiameter_mm.Location = New System.Drawing.Point(244, 21)
        Me.lbl_TransDiameter_mm.Name = "lbl_TransDiameter_mm"
        Me.lbl_TransDiameter_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_TransDiameter_mm.TabIndex = 67
        Me.lbl_TransDiameter_mm.Text = "mm"
        '
        'cmb_LongDiameter
        '
        Me.cmb_LongDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LongDiameter.FormattingEnabled = True
        Me.cmb_LongDiameter.Location = New System.Drawing.Point(189, 46)
        Me.cmb_LongDiameter.Name = "cmb_LongDiameter"
        Me.cmb_LongDiameter.Size = New System.Drawing.Size(49, 21)
        Me.cmb_LongDiameter.TabIndex = 69
        '
        'grp_Layers
        '
        Me.grp_Layers.Controls.Add(Me.btn_UniformiseLayers)
        Me.grp_Layers.Controls.Add(Me.nud_nbLayers)
        Me.grp_Layers.Controls.Add(Me.lbl_nbLayers)
        Me.grp_Layers.Controls.Add(Me.grid_LayersPosition)
        Me.grp_Layers.Location = New System.Drawing.Point(12, 373)
        Me.grp_Layers.Name = "grp_Layers"
        Me.grp_Layers.Size = New System.Drawing.Size(252, 299)
        Me.grp_Layers.TabIndex = 71
        Me.grp_Layers.TabStop = False
        Me.grp_Layers.Text = "Layers of longitudinal bars"
        '
        'btn_UniformiseLayers
        '
        Me.btn_UniformiseLayers.Location = New System.Drawing.Point(14, 264)
        Me.btn_UniformiseLayers.Name = "btn_UniformiseLayers"
        Me.btn_UniformiseLayers.Size = New System.Drawing.Size(224, 23)
        Me.btn_UniformiseLayers.TabIndex = 75
        Me.btn_UniformiseLayers.Text = "Uniformise the spacing between layers"
        Me.btn_UniformiseLayers.UseVisualStyleBackColor = True
        '
        'nud_nbLayers
        '
        Me.nud_nbLayers.Location = New System.Drawing.Point(152, 22)
        Me.nud_nbLayers.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nud_nbLayers.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nud_nbLayers.Name = "nud_nbLayers"
        Me.nud_nbLayers.Size = New System.Drawing.Size(64, 20)
        Me.nud_nbLayers.TabIndex = 73
        Me.nud_nbLayers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_nbLayers.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lbl_nbLayers
        '
        Me.lbl_nbLayers.Location = New System.Drawing.Point(29, 25)
        Me.lbl_nbLayers.Name = "lbl_nbLayers"
        Me.lbl_nbLayers.Size = New System.Drawing.Size(114, 13)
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.grid_LayersPosition.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_LayersPosition.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_LayersPosition.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.grid_LayersPosition.ColumnHeadersHeight = 21
        Me.grid_LayersPosition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grid_LayersPosition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Layer, Me.col_Notation, Me.col_Position})
        Me.grid_LayersPosition.Location = New System.Drawing.Point(13, 51)
        Me.grid_LayersPosition.MultiSelect = False
        Me.grid_LayersPosition.Name = "grid_LayersPosition"
        Me.grid_LayersPosition.RowHeadersVisible = False
        Me.grid_LayersPosition.RowHeadersWidth = 21
        Me.grid_LayersPosition.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grid_LayersPosition.RowTemplate.Height = 24
        Me.grid_LayersPosition.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_LayersPosition.Size = New System.Drawing.Size(225, 108)
        Me.grid_LayersPosition.TabIndex = 74
        '
        'col_Layer
        '
        Me.col_Layer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        Me.col_Layer.DefaultCellStyle = DataGridViewCellStyle25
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
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        Me.col_Notation.DefaultCellStyle = DataGridViewCellStyle26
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
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Position.DefaultCellStyle = DataGridViewCellStyle9
        Me.col_Position.FillWeight = 40.0!
        Me.col_Position.HeaderText = "Position (mm)"
        Me.col_Position.Name = "col_Position"
        Me.col_Position.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Position.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grp_SectionDimensions
        '
        Me.grp_SectionDimensions.Controls.Add(Me.rtxt_bc)
        Me.grp_SectionDimensions.Controls.Add(Me.rtxt_hc)
        Me.grp_SectionDimensions.Controls.Add(Me.lbl_bc_mm)
        Me.grp_SectionDimensions.Controls.Add(Me.txt_bc)
        Me.grp_SectionDimensions.Controls.Add(Me.lbl_hc_mm)
        Me.grp_SectionDimensions.Controls.Add(Me.txt_hc)
        Me.grp_SectionDimensions.Location = New System.Drawing.Point(12, 12)
        Me.grp_SectionDimensions.Name = "grp_SectionDimensions"
        Me.grp_SectionDimensions.Size = New System.Drawing.Size(510, 48)
        Me.grp_SectionDimensions.TabIndex = 37
        Me.grp_SectionDimensions.TabStop = False
        Me.grp_SectionDimensions.Text = "Section dimensions"
        '
        'rtxt_bc
        '
        Me.rtxt_bc.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_bc.Location = New System.Drawing.Point(313, 20)
        Me.rtxt_bc.Multiline = False
        Me.rtxt_bc.Name = "rtxt_bc"
        Me.rtxt_bc.ReadOnly = True
        Me.rtxt_bc.Size = New System.Drawing.Size(19, 19)
        Me.rtxt_bc.TabIndex = 41
        Me.rtxt_bc.TabStop = False
        Me.rtxt_bc.Text = "bc"
        '
        'rtxt_hc
        '
        Me.rtxt_hc.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_hc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_hc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_hc.Location = New System.Drawing.Point(107, 20)
        Me.rtxt_hc.Multiline = False
        Me.rtxt_hc.Name = "rtxt_hc"
        Me.rtxt_hc.ReadOnly = True
        Me.rtxt_hc.Size = New System.Drawing.Size(19, 21)
        Me.rtxt_hc.TabIndex = 38
        Me.rtxt_hc.TabStop = False
        Me.rtxt_hc.Text = "hc"
        '
        'lbl_bc_mm
        '
        Me.lbl_bc_mm.AutoSize = True
        Me.lbl_bc_mm.Location = New System.Drawing.Point(408, 22)
        Me.lbl_bc_mm.Name = "lbl_bc_mm"
        Me.lbl_bc_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_bc_mm.TabIndex = 43
        Me.lbl_bc_mm.Text = "mm"
        '
        'txt_bc
        '
        Me.txt_bc.Location = New System.Drawing.Point(338, 19)
        Me.txt_bc.Name = "txt_bc"
        Me.txt_bc.Size = New System.Drawing.Size(64, 20)
        Me.txt_bc.TabIndex = 42
        Me.txt_bc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_hc_mm
        '
        Me.lbl_hc_mm.AutoSize = True
        Me.lbl_hc_mm.Location = New System.Drawing.Point(202, 22)
        Me.lbl_hc_mm.Name = "lbl_hc_mm"
        Me.lbl_hc_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_hc_mm.TabIndex = 40
        Me.lbl_hc_mm.Text = "mm"
        '
        'txt_hc
        '
        Me.txt_hc.Location = New System.Drawing.Point(132, 19)
        Me.txt_hc.Name = "txt_hc"
        Me.txt_hc.Size = New System.Drawing.Size(64, 20)
        Me.txt_hc.TabIndex = 39
        Me.txt_hc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_ConcreteCover
        '
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_cnom)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_caz)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_cay)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_caz_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_caz)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_cnom_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_cay_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_cay)
        Me.grp_ConcreteCover.Controls.Add(Me.cmb_ExposureClass)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_csz)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_cnom)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_ExposureClass)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_csy)
        Me.grp_ConcreteCover.Controls.Add(Me.cmb_StructuralClass)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_StructuralClass)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_csz_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_csz)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_csy_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_csy)
        Me.grp_ConcreteCover.Location = New System.Drawing.Point(12, 66)
        Me.grp_ConcreteCover.Name = "grp_ConcreteCover"
        Me.grp_ConcreteCover.Size = New System.Drawing.Size(510, 133)
        Me.grp_ConcreteCover.TabIndex = 44
        Me.grp_ConcreteCover.TabStop = False
        Me.grp_ConcreteCover.Text = "Concrete cover"
        '
        'rtxt_cnom
        '
        Me.rtxt_cnom.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_cnom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_cnom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rtxt_cnom.Location = New System.Drawing.Point(299, 26)
        Me.rtxt_cnom.Multiline = False
        Me.rtxt_cnom.Name = "rtxt_cnom"
        Me.rtxt_cnom.ReadOnly = True
        Me.rtxt_cnom.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_cnom.Size = New System.Drawing.Size(33, 18)
        Me.rtxt_cnom.TabIndex = 49
        Me.rtxt_cnom.TabStop = False
        Me.rtxt_cnom.Text = "cnom"
        '
        'rtxt_caz
        '
        Me.rtxt_caz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_caz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_caz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_caz.Location = New System.Drawing.Point(306, 78)
        Me.rtxt_caz.Multiline = False
        Me.rtxt_caz.Name = "rtxt_caz"
        Me.rtxt_caz.ReadOnly = True
        Me.rtxt_caz.Size = New System.Drawing.Size(26, 19)
        Me.rtxt_caz.TabIndex = 58
        Me.rtxt_caz.TabStop = False
        Me.rtxt_caz.Text = "ca,z"
        '
        'rtxt_cay
        '
        Me.rtxt_cay.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_cay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_cay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_cay.Location = New System.Drawing.Point(305, 103)
        Me.rtxt_cay.Multiline = False
        Me.rtxt_cay.Name = "rtxt_cay"
        Me.rtxt_cay.ReadOnly = True
        Me.rtxt_cay.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_cay.Size = New System.Drawing.Size(27, 20)
        Me.rtxt_cay.TabIndex = 61
        Me.rtxt_cay.TabStop = False
        Me.rtxt_cay.Text = "ca,y"
        '
        'lbl_caz_mm
        '
        Me.lbl_caz_mm.AutoSize = True
        Me.lbl_caz_mm.Location = New System.Drawing.Point(408, 80)
        Me.lbl_caz_mm.Name = "lbl_caz_mm"
        Me.lbl_caz_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_caz_mm.TabIndex = 60
        Me.lbl_caz_mm.Text = "mm"
        '
        'txt_caz
        '
        Me.txt_caz.Location = New System.Drawing.Point(338, 77)
        Me.txt_caz.Name = "txt_caz"
        Me.txt_caz.ReadOnly = True
        Me.txt_caz.Size = New System.Drawing.Size(64, 20)
        Me.txt_caz.TabIndex = 59
        Me.txt_caz.TabStop = False
        Me.txt_caz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_cnom_mm
        '
        Me.lbl_cnom_mm.AutoSize = True
        Me.lbl_cnom_mm.Location = New System.Drawing.Point(408, 26)
        Me.lbl_cnom_mm.Name = "lbl_cnom_mm"
        Me.lbl_cnom_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_cnom_mm.TabIndex = 51
        Me.lbl_cnom_mm.Text = "mm"
        '
        'lbl_cay_mm
        '
        Me.lbl_cay_mm.AutoSize = True
        Me.lbl_cay_mm.Location = New System.Drawing.Point(408, 106)
        Me.lbl_cay_mm.Name = "lbl_cay_mm"
        Me.lbl_cay_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_cay_mm.TabIndex = 63
        Me.lbl_cay_mm.Text = "mm"
        '
        'txt_cay
        '
        Me.txt_cay.Location = New System.Drawing.Point(338, 103)
        Me.txt_cay.Name = "txt_cay"
        Me.txt_cay.ReadOnly = True
        Me.txt_cay.Size = New System.Drawing.Size(64, 20)
        Me.txt_cay.TabIndex = 62
        Me.txt_cay.TabStop = False
        Me.txt_cay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_ExposureClass
        '
        Me.cmb_ExposureClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExposureClass.FormattingEnabled = True
        Me.cmb_ExposureClass.Location = New System.Drawing.Point(145, 50)
        Me.cmb_ExposureClass.Name = "cmb_ExposureClass"
        Me.cmb_ExposureClass.Size = New System.Drawing.Size(51, 21)
        Me.cmb_ExposureClass.TabIndex = 48
        '
        'rtxt_csz
        '
        Me.rtxt_csz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_csz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_csz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_csz.Location = New System.Drawing.Point(100, 78)
        Me.rtxt_csz.Multiline = False
        Me.rtxt_csz.Name = "rtxt_csz"
        Me.rtxt_csz.ReadOnly = True
        Me.rtxt_csz.Size = New System.Drawing.Size(26, 19)
        Me.rtxt_csz.TabIndex = 52
        Me.rtxt_csz.TabStop = False
        Me.rtxt_csz.Text = "cs,z"
        '
        'txt_cnom
        '
        Me.txt_cnom.Location = New System.Drawing.Point(338, 23)
        Me.txt_cnom.Name = "txt_cnom"
        Me.txt_cnom.ReadOnly = True
        Me.txt_cnom.Size = New System.Drawing.Size(64, 20)
        Me.txt_cnom.TabIndex = 50
        Me.txt_cnom.TabStop = False
        Me.txt_cnom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ExposureClass
        '
        Me.lbl_ExposureClass.Location = New System.Drawing.Point(28, 53)
        Me.lbl_ExposureClass.Name = "lbl_ExposureClass"
        Me.lbl_ExposureClass.Size = New System.Drawing.Size(111, 13)
        Me.lbl_ExposureClass.TabIndex = 47
        Me.lbl_ExposureClass.Text = "Exposure Class"
        Me.lbl_ExposureClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rtxt_csy
        '
        Me.rtxt_csy.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_csy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_csy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_csy.Location = New System.Drawing.Point(99, 103)
        Me.rtxt_csy.Multiline = False
        Me.rtxt_csy.Name = "rtxt_csy"
        Me.rtxt_csy.ReadOnly = True
        Me.rtxt_csy.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_csy.Size = New System.Drawing.Size(27, 20)
        Me.rtxt_csy.TabIndex = 55
        Me.rtxt_csy.TabStop = False
        Me.rtxt_csy.Text = "cs,y"
        '
        'cmb_StructuralClass
        '
        Me.cmb_StructuralClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StructuralClass.FormattingEnabled = True
        Me.cmb_StructuralClass.Location = New System.Drawing.Point(145, 23)
        Me.cmb_StructuralClass.Name = "cmb_StructuralClass"
        Me.cmb_StructuralClass.Size = New System.Drawing.Size(51, 21)
        Me.cmb_StructuralClass.TabIndex = 46
        '
        'lbl_StructuralClass
        '
        Me.lbl_StructuralClass.Location = New System.Drawing.Point(25, 26)
        Me.lbl_StructuralClass.Name = "lbl_StructuralClass"
        Me.lbl_StructuralClass.Size = New System.Drawing.Size(114, 13)
        Me.lbl_StructuralClass.TabIndex = 45
        Me.lbl_StructuralClass.Text = "Structural Class"
        Me.lbl_StructuralClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_csz_mm
        '
        Me.lbl_csz_mm.AutoSize = True
        Me.lbl_csz_mm.Location = New System.Drawing.Point(202, 80)
        Me.lbl_csz_mm.Name = "lbl_csz_mm"
        Me.lbl_csz_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_csz_mm.TabIndex = 54
        Me.lbl_csz_mm.Text = "mm"
        '
        'txt_csz
        '
        Me.txt_csz.Location = New System.Drawing.Point(132, 77)
        Me.txt_csz.Name = "txt_csz"
        Me.txt_csz.Size = New System.Drawing.Size(64, 20)
        Me.txt_csz.TabIndex = 53
        Me.txt_csz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_csy_mm
        '
        Me.lbl_csy_mm.AutoSize = True
        Me.lbl_csy_mm.Location = New System.Drawing.Point(202, 106)
        Me.lbl_csy_mm.Name = "lbl_csy_mm"
        Me.lbl_csy_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_csy_mm.TabIndex = 57
        Me.lbl_csy_mm.Text = "mm"
        '
        'txt_csy
        '
        Me.txt_csy.Location = New System.Drawing.Point(132, 103)
        Me.txt_csy.Name = "txt_csy"
        Me.txt_csy.Size = New System.Drawing.Size(64, 20)
        Me.txt_csy.TabIndex = 56
        Me.txt_csy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_1stLayer
        '
        Me.grp_1stLayer.Controls.Add(Me.nud_nbBars)
        Me.grp_1stLayer.Controls.Add(Me.btn_UniformiseBars)
        Me.grp_1stLayer.Controls.Add(Me.lbl_nbBars)
        Me.grp_1stLayer.Controls.Add(Me.grid_BarsPosition)
        Me.grp_1stLayer.Location = New System.Drawing.Point(270, 373)
        Me.grp_1stLayer.Name = "grp_1stLayer"
        Me.grp_1stLayer.Size = New System.Drawing.Size(252, 299)
        Me.grp_1stLayer.TabIndex = 76
        Me.grp_1stLayer.TabStop = False
        Me.grp_1stLayer.Text = "First layer of longitudinal bars"
        '
        'nud_nbBars
        '
        Me.nud_nbBars.Location = New System.Drawing.Point(150, 22)
        Me.nud_nbBars.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nud_nbBars.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nud_nbBars.Name = "nud_nbBars"
        Me.nud_nbBars.Size = New System.Drawing.Size(64, 20)
        Me.nud_nbBars.TabIndex = 78
        Me.nud_nbBars.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_nbBars.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'btn_UniformiseBars
        '
        Me.btn_UniformiseBars.Location = New System.Drawing.Point(16, 264)
        Me.btn_UniformiseBars.Name = "btn_UniformiseBars"
        Me.btn_UniformiseBars.Size = New System.Drawing.Size(225, 23)
        Me.btn_UniformiseBars.TabIndex = 80
        Me.btn_UniformiseBars.Text = "Uniformise the spacing between bars"
        Me.btn_UniformiseBars.UseVisualStyleBackColor = True
        '
        'lbl_nbBars
        '
        Me.lbl_nbBars.Location = New System.Drawing.Point(35, 25)
        Me.lbl_nbBars.Name = "lbl_nbBars"
        Me.lbl_nbBars.Size = New System.Drawing.Size(109, 13)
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
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.grid_BarsPosition.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.grid_BarsPosition.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_BarsPosition.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.grid_BarsPosition.ColumnHeadersHeight = 21
        Me.grid_BarsPosition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grid_BarsPosition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_1st_Layer, Me.col_1st_Notation, Me.col_1st_Position})
        Me.grid_BarsPosition.Location = New System.Drawing.Point(14, 51)
        Me.grid_BarsPosition.MultiSelect = False
        Me.grid_BarsPosition.Name = "grid_BarsPosition"
        Me.grid_BarsPosition.RowHeadersVisible = False
        Me.grid_BarsPosition.RowHeadersWidth = 21
        Me.grid_BarsPosition.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grid_BarsPosition.RowTemplate.Height = 24
        Me.grid_BarsPosition.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_BarsPosition.Size = New System.Drawing.Size(225, 108)
        Me.grid_BarsPosition.TabIndex = 79
        '
        'col_1st_Layer
        '
        Me.col_1st_Layer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        Me.col_1st_Layer.DefaultCellStyle = DataGridViewCellStyle11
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
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        Me.col_1st_Notation.DefaultCellStyle = DataGridViewCellStyle12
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
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_1st_Position.DefaultCellStyle = DataGridViewCellStyle13
        Me.col_1st_Position.FillWeight = 40.0!
        Me.col_1st_Position.HeaderText = "Position (mm)"
        Me.col_1st_Position.Name = "col_1st_Position"
        Me.col_1st_Position.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_1st_Position.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grp_SectionDrawing
        '
        Me.grp_SectionDrawing.Controls.Add(Me.lbl_NotAvailableDrawing)
        Me.grp_SectionDrawing.Controls.Add(Me.pic_Section)
        Me.grp_SectionDrawing.Location = New System.Drawing.Point(528, 317)
        Me.grp_SectionDrawing.Name = "grp_SectionDrawing"
        Me.grp_SectionDrawing.Size = New System.Drawing.Size(334, 355)
        Me.grp_SectionDrawing.TabIndex = 85
        Me.grp_SectionDrawing.TabStop = False
        '
        'lbl_NotAvailableDrawing
        '
        Me.lbl_NotAvailableDrawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NotAvailableDrawing.Location = New System.Drawing.Point(11, 16)
        Me.lbl_NotAvailableDrawing.Name = "lbl_NotAvailableDrawing"
        Me.lbl_NotAvailableDrawing.Size = New System.Drawing.Size(310, 326)
        Me.lbl_NotAvailableDrawing.TabIndex = 86
        Me.lbl_NotAvailableDrawing.Text = "The drawing is not available"
        Me.lbl_NotAvailableDrawing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_NotAvailableDrawing.Visible = False
        '
        'pic_Profile
        '
        Me.pic_Profile.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Profile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Profile.Location = New System.Drawing.Point(14, 48)
        Me.pic_Profile.Name = "pic_Profile"
        Me.pic_Profile.Size = New System.Drawing.Size(306, 237)
        Me.pic_Profile.TabIndex = 14
        Me.pic_Profile.TabStop = False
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
        Me.grp_Concrete.Location = New System.Drawing.Point(12, 205)
        Me.grp_Concrete.Name = "grp_Concrete"
        Me.grp_Concrete.Size = New System.Drawing.Size(510, 78)
        Me.grp_Concrete.TabIndex = 88
        Me.grp_Concrete.TabStop = False
        Me.grp_Concrete.Text = "Concrete"
        '
        'lbl_RelativeHumidity
        '
        Me.lbl_RelativeHumidity.Location = New System.Drawing.Point(250, 52)
        Me.lbl_RelativeHumidity.Name = "lbl_RelativeHumidity"
        Me.lbl_RelativeHumidity.Size = New System.Drawing.Size(144, 13)
        Me.lbl_RelativeHumidity.TabIndex = 82
        Me.lbl_RelativeHumidity.Text = "Relative Humidity (RH)"
        Me.lbl_RelativeHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AgeLoading
        '
        Me.lbl_AgeLoading.Location = New System.Drawing.Point(247, 25)
        Me.lbl_AgeLoading.Name = "lbl_AgeLoading"
        Me.lbl_AgeLoading.Size = New System.Drawing.Size(147, 13)
        Me.lbl_AgeLoading.TabIndex = 81
        Me.lbl_AgeLoading.Text = "Age at loading (t0)"
        Me.lbl_AgeLoading.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AgeLoading_Unit
        '
        Me.lbl_AgeLoading_Unit.AutoSize = True
        Me.lbl_AgeLoading_Unit.Location = New System.Drawing.Point(470, 25)
        Me.lbl_AgeLoading_Unit.Name = "lbl_AgeLoading_Unit"
        Me.lbl_AgeLoading_Unit.Size = New System.Drawing.Size(29, 13)
        Me.lbl_AgeLoading_Unit.TabIndex = 77
        Me.lbl_AgeLoading_Unit.Text = "days"
        '
        'txt_AgeLoading
        '
        Me.txt_AgeLoading.Location = New System.Drawing.Point(400, 22)
        Me.txt_AgeLoading.Name = "txt_AgeLoading"
        Me.txt_AgeLoading.Size = New System.Drawing.Size(64, 20)
        Me.txt_AgeLoading.TabIndex = 76
        Me.txt_AgeLoading.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RelativeHumidity_Unit
        '
        Me.lbl_RelativeHumidity_Unit.AutoSize = True
        Me.lbl_RelativeHumidity_Unit.Location = New System.Drawing.Point(470, 51)
        Me.lbl_RelativeHumidity_Unit.Name = "lbl_RelativeHumidity_Unit"
        Me.lbl_RelativeHumidity_Unit.Size = New System.Drawing.Size(15, 13)
        Me.lbl_RelativeHumidity_Unit.TabIndex = 80
        Me.lbl_RelativeHumidity_Unit.Text = "%"
        '
        'txt_RH
        '
        Me.txt_RH.Location = New System.Drawing.Point(400, 48)
        Me.txt_RH.Name = "txt_RH"
        Me.txt_RH.Size = New System.Drawing.Size(64, 20)
        Me.txt_RH.TabIndex = 79
        Me.txt_RH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ConcreteClass
        '
        Me.lbl_ConcreteClass.Location = New System.Drawing.Point(54, 22)
        Me.lbl_ConcreteClass.Name = "lbl_ConcreteClass"
        Me.lbl_ConcreteClass.Size = New System.Drawing.Size(114, 13)
        Me.lbl_ConcreteClass.TabIndex = 73
        Me.lbl_ConcreteClass.Text = "Concrete Class"
        Me.lbl_ConcreteClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_ConcreteClass
        '
        Me.cmb_ConcreteClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ConcreteClass.FormattingEnabled = True
        Me.cmb_ConcreteClass.Location = New System.Drawing.Point(174, 19)
        Me.cmb_ConcreteClass.Name = "cmb_ConcreteClass"
        Me.cmb_ConcreteClass.Size = New System.Drawing.Size(64, 21)
        Me.cmb_ConcreteClass.TabIndex = 66
        '
        'grp_Profile
        '
        Me.grp_Profile.Controls.Add(Me.btn_Profile)
        Me.grp_Profile.Controls.Add(Me.pic_Profile)
        Me.grp_Profile.Location = New System.Drawing.Point(529, 13)
        Me.grp_Profile.Name = "grp_Profile"
        Me.grp_Profile.Size = New System.Drawing.Size(333, 298)
        Me.grp_Profile.TabIndex = 89
        Me.grp_Profile.TabStop = False
        Me.grp_Profile.Text = "Profile"
        '
        'btn_Profile
        '
        Me.btn_Profile.Location = New System.Drawing.Point(14, 19)
        Me.btn_Profile.Name = "btn_Profile"
        Me.btn_Profile.Size = New System.Drawing.Size(306, 23)
        Me.btn_Profile.TabIndex = 15
        Me.btn_Profile.Text = "Choose Profile"
        Me.btn_Profile.UseVisualStyleBackColor = True
        '
        'frm_Composite_Section
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 708)
        Me.Controls.Add(Me.grp_Profile)
        Me.Controls.Add(Me.grp_Concrete)
        Me.Controls.Add(Me.grp_ConcreteCover)
        Me.Controls.Add(Me.grp_SectionDrawing)
        Me.Controls.Add(Me.grp_1stLayer)
        Me.Controls.Add(Me.grp_SectionDimensions)
        Me.Controls.Add(Me.grp_Layers)
        Me.Controls.Add(Me.grp_BarsDiameter)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Section.SetHelpKeyword(Me, "0019")
        Me.hlp_Section.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Composite_Section"
        Me.hlp_Section.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Definition of the cross section"
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Section, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.pic_Profile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Concrete.ResumeLayout(False)
        Me.grp_Concrete.PerformLayout()
        Me.grp_Profile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic_Section As PictureBox
    Friend WithEvents btn_Cancel As Button
    Friend WithEvents tip_Section As ToolTip
    Friend WithEvents btn_OK As Button
    Friend WithEvents err_Section As ErrorProvider
    Friend WithEvents hlp_Section As HelpProvider
    Friend WithEvents grp_BarsDiameter As GroupBox
    Friend WithEvents lbl_TransDiameter_mm As Label
    Friend WithEvents lbl_LongDiameter_mm As Label
    Friend WithEvents cmb_TransDiameter As ComboBox
    Friend WithEvents cmb_LongDiameter As ComboBox
    Friend WithEvents grp_Layers As GroupBox
    Friend WithEvents grid_LayersPosition As DataGridView
    Friend WithEvents grp_SectionDimensions As GroupBox
    Friend WithEvents lbl_hc_mm As Label
    Friend WithEvents txt_hc As TextBox
    Friend WithEvents rtxt_bc As RichTextBox
    Friend WithEvents rtxt_hc As RichTextBox
    Friend WithEvents lbl_bc_mm As Label
    Friend WithEvents txt_bc As TextBox
    Friend WithEvents grp_ConcreteCover As GroupBox
    Friend WithEvents rtxt_csz As RichTextBox
    Friend WithEvents rtxt_csy As RichTextBox
    Friend WithEvents lbl_csz_mm As Label
    Friend WithEvents txt_csz As TextBox
    Friend WithEvents lbl_csy_mm As Label
    Friend WithEvents txt_csy As TextBox
    Friend WithEvents grp_1stLayer As GroupBox
    Friend WithEvents grid_BarsPosition As DataGridView
    Friend WithEvents lbl_nbBars As Label
    Friend WithEvents lbl_nbLayers As Label
    Friend WithEvents grp_SectionDrawing As GroupBox
    Friend WithEvents lbl_NotAvailableDrawing As Label
    Friend WithEvents btn_UniformiseBars As Button
    Friend WithEvents btn_UniformiseLayers As Button
    Friend WithEvents cmb_ExposureClass As ComboBox
    Friend WithEvents lbl_ExposureClass As Label
    Friend WithEvents cmb_StructuralClass As ComboBox
    Friend WithEvents lbl_StructuralClass As Label
    Friend WithEvents nud_nbBars As NumericUpDown
    Friend WithEvents nud_nbLayers As NumericUpDown
    Friend WithEvents rtxt_cnom As RichTextBox
    Friend WithEvents lbl_cnom_mm As Label
    Friend WithEvents txt_cnom As TextBox
    Friend WithEvents rtxt_caz As RichTextBox
    Friend WithEvents rtxt_cay As RichTextBox
    Friend WithEvents lbl_caz_mm As Label
    Friend WithEvents txt_caz As TextBox
    Friend WithEvents lbl_cay_mm As Label
    Friend WithEvents txt_cay As TextBox
    Friend WithEvents cmb_BarsSteelGrade As ComboBox
    Friend WithEvents grp_Concrete As GroupBox
    Friend WithEvents cmb_ConcreteClass As ComboBox
    Friend WithEvents lbl_RelativeHumidity As Label
    Friend WithEvents lbl_AgeLoading As Label
    Friend WithEvents lbl_AgeLoading_Unit As Label
    Friend WithEvents txt_AgeLoading As TextBox
    Friend WithEvents lbl_RelativeHumidity_Unit As Label
    Friend WithEvents txt_RH As TextBox
    Friend WithEvents lbl_ConcreteClass As Label
    Friend WithEvents lbl_SteelGrade As Label
    Friend WithEvents rtxt_TransverseBars As RichTextBox
    Friend WithEvents rtxt_LongitudinalBars As RichTextBox
    Friend WithEvents col_1st_Layer As DataGridViewTextBoxColumn
    Friend WithEvents col_1st_Notation As DataGridViewTextBoxColumn
    Friend WithEvents col_1st_Position As DataGridViewTextBoxColumn
    Friend WithEvents col_Layer As DataGridViewTextBoxColumn
    Friend WithEvents col_Notation As DataGridViewTextBoxColumn
    Friend WithEvents col_Position As DataGridViewTextBoxColumn
    Friend WithEvents pic_Profile As PictureBox
    Friend WithEvents grp_Profile As GroupBox
    Friend WithEvents btn_Profile As Button
End Class
