<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CalculationComposite
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CalculationComposite))
        Me.grp_Calculation = New System.Windows.Forms.GroupBox
        Me.btn_Calculation = New System.Windows.Forms.Button
        Me.grp_Section = New System.Windows.Forms.GroupBox
        Me.grid_Section = New System.Windows.Forms.DataGridView
        Me.col_Section_Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Section_Combination = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Section_x = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Section_Satisfied = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.rtxt_Vy = New System.Windows.Forms.RichTextBox
        Me.rtxt_Vz = New System.Windows.Forms.RichTextBox
        Me.rtxt_MyMzN = New System.Windows.Forms.RichTextBox
        Me.rtxt_MzN = New System.Windows.Forms.RichTextBox
        Me.rtxt_MyN = New System.Windows.Forms.RichTextBox
        Me.rtxt_N = New System.Windows.Forms.RichTextBox
        Me.img_MzN = New System.Windows.Forms.PictureBox
        Me.grp_Stability = New System.Windows.Forms.GroupBox
        Me.grid_Stability = New System.Windows.Forms.DataGridView
        Me.col_Stability_Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Stability_Combination = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Stability_Satisfied = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.rtxt_bz = New System.Windows.Forms.RichTextBox
        Me.rtxt_by = New System.Windows.Forms.RichTextBox
        Me.rtxt_bMyMzN = New System.Windows.Forms.RichTextBox
        Me.rtxt_bMzN = New System.Windows.Forms.RichTextBox
        Me.rtxt_bMyN = New System.Windows.Forms.RichTextBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.grp_Fire = New System.Windows.Forms.GroupBox
        Me.rtxt_Fire = New System.Windows.Forms.RichTextBox
        Me.grp_MyN = New System.Windows.Forms.GroupBox
        Me.img_MyN = New System.Windows.Forms.PictureBox
        Me.grp_MzN = New System.Windows.Forms.GroupBox
        Me.grp_Calculation.SuspendLayout()
        Me.grp_Section.SuspendLayout()
        CType(Me.grid_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_MzN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Stability.SuspendLayout()
        CType(Me.grid_Stability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Fire.SuspendLayout()
        Me.grp_MyN.SuspendLayout()
        CType(Me.img_MyN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_MzN.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Calculation
        '
        Me.grp_Calculation.Controls.Add(Me.btn_Calculation)
        Me.grp_Calculation.Location = New System.Drawing.Point(13, 13)
        Me.grp_Calculation.Name = "grp_Calculation"
        Me.grp_Calculation.Size = New System.Drawing.Size(717, 59)
        Me.grp_Calculation.TabIndex = 0
        Me.grp_Calculation.TabStop = False
        '
        'btn_Calculation
        '
        Me.btn_Calculation.Location = New System.Drawing.Point(73, 19)
        Me.btn_Calculation.Name = "btn_Calculation"
        Me.btn_Calculation.Size = New System.Drawing.Size(571, 23)
        Me.btn_Calculation.TabIndex = 1
        Me.btn_Calculation.Text = "&Calculation"
        Me.btn_Calculation.UseVisualStyleBackColor = True
        '
        'grp_Section
        '
        Me.grp_Section.Controls.Add(Me.grid_Section)
        Me.grp_Section.Controls.Add(Me.rtxt_Vy)
        Me.grp_Section.Controls.Add(Me.rtxt_Vz)
        Me.grp_Section.Controls.Add(Me.rtxt_MyMzN)
        Me.grp_Section.Controls.Add(Me.rtxt_MzN)
        Me.grp_Section.Controls.Add(Me.rtxt_MyN)
        Me.grp_Section.Controls.Add(Me.rtxt_N)
        Me.grp_Section.Location = New System.Drawing.Point(13, 79)
        Me.grp_Section.Name = "grp_Section"
        Me.grp_Section.Size = New System.Drawing.Size(461, 222)
        Me.grp_Section.TabIndex = 2
        Me.grp_Section.TabStop = False
        Me.grp_Section.Text = "Cross-section resistance criteria"
        '
        'grid_Section
        '
        Me.grid_Section.AllowUserToAddRows = False
        Me.grid_Section.AllowUserToDeleteRows = False
        Me.grid_Section.AllowUserToResizeColumns = False
        Me.grid_Section.AllowUserToResizeRows = False
        Me.grid_Section.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Section.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Section.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_Section.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Section.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Section_Value, Me.col_Section_Combination, Me.col_Section_x, Me.col_Section_Satisfied})
        Me.grid_Section.Location = New System.Drawing.Point(120, 27)
        Me.grid_Section.MultiSelect = False
        Me.grid_Section.Name = "grid_Section"
        Me.grid_Section.ReadOnly = True
        Me.grid_Section.RowHeadersVisible = False
        Me.grid_Section.RowTemplate.Height = 24
        Me.grid_Section.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grid_Section.Size = New System.Drawing.Size(323, 177)
        Me.grid_Section.TabIndex = 9
        '
        'col_Section_Value
        '
        Me.col_Section_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_Value.DefaultCellStyle = DataGridViewCellStyle2
        Me.col_Section_Value.FillWeight = 20.0!
        Me.col_Section_Value.HeaderText = "Value"
        Me.col_Section_Value.Name = "col_Section_Value"
        Me.col_Section_Value.ReadOnly = True
        Me.col_Section_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Section_Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Section_Combination
        '
        Me.col_Section_Combination.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_Combination.DefaultCellStyle = DataGridViewCellStyle3
        Me.col_Section_Combination.FillWeight = 30.0!
        Me.col_Section_Combination.HeaderText = "Combination"
        Me.col_Section_Combination.Name = "col_Section_Combination"
        Me.col_Section_Combination.ReadOnly = True
        Me.col_Section_Combination.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Section_Combination.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Section_x
        '
        Me.col_Section_x.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_x.DefaultCellStyle = DataGridViewCellStyle4
        Me.col_Section_x.FillWeight = 20.0!
        Me.col_Section_x.HeaderText = "x (m)"
        Me.col_Section_x.Name = "col_Section_x"
        Me.col_Section_x.ReadOnly = True
        Me.col_Section_x.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Section_x.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Section_Satisfied
        '
        Me.col_Section_Satisfied.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_Satisfied.DefaultCellStyle = DataGridViewCellStyle5
        Me.col_Section_Satisfied.FillWeight = 30.0!
        Me.col_Section_Satisfied.HeaderText = "G <= 1"
        Me.col_Section_Satisfied.Name = "col_Section_Satisfied"
        Me.col_Section_Satisfied.ReadOnly = True
        Me.col_Section_Satisfied.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Section_Satisfied.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rtxt_Vy
        '
        Me.rtxt_Vy.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Vy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Vy.Location = New System.Drawing.Point(32, 103)
        Me.rtxt_Vy.Multiline = False
        Me.rtxt_Vy.Name = "rtxt_Vy"
        Me.rtxt_Vy.ReadOnly = True
        Me.rtxt_Vy.Size = New System.Drawing.Size(82, 20)
        Me.rtxt_Vy.TabIndex = 5
        Me.rtxt_Vy.TabStop = False
        Me.rtxt_Vy.Text = "GVy,max"
        '
        'rtxt_Vz
        '
        Me.rtxt_Vz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Vz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Vz.Location = New System.Drawing.Point(32, 79)
        Me.rtxt_Vz.Multiline = False
        Me.rtxt_Vz.Name = "rtxt_Vz"
        Me.rtxt_Vz.ReadOnly = True
        Me.rtxt_Vz.Size = New System.Drawing.Size(82, 20)
        Me.rtxt_Vz.TabIndex = 4
        Me.rtxt_Vz.TabStop = False
        Me.rtxt_Vz.Text = "GVz,max"
        '
        'rtxt_MyMzN
        '
        Me.rtxt_MyMzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_MyMzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_MyMzN.Location = New System.Drawing.Point(32, 176)
        Me.rtxt_MyMzN.Multiline = False
        Me.rtxt_MyMzN.Name = "rtxt_MyMzN"
        Me.rtxt_MyMzN.ReadOnly = True
        Me.rtxt_MyMzN.Size = New System.Drawing.Size(77, 20)
        Me.rtxt_MyMzN.TabIndex = 8
        Me.rtxt_MyMzN.TabStop = False
        Me.rtxt_MyMzN.Text = "GMy,Mz,N,max"
        '
        'rtxt_MzN
        '
        Me.rtxt_MzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_MzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_MzN.Location = New System.Drawing.Point(32, 152)
        Me.rtxt_MzN.Multiline = False
        Me.rtxt_MzN.Name = "rtxt_MzN"
        Me.rtxt_MzN.ReadOnly = True
        Me.rtxt_MzN.Size = New System.Drawing.Size(82, 20)
        Me.rtxt_MzN.TabIndex = 7
        Me.rtxt_MzN.TabStop = False
        Me.rtxt_MzN.Text = "GMz,N,max"
        '
        'rtxt_MyN
        '
        Me.rtxt_MyN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_MyN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_MyN.Location = New System.Drawing.Point(32, 128)
        Me.rtxt_MyN.Multiline = False
        Me.rtxt_MyN.Name = "rtxt_MyN"
        Me.rtxt_MyN.ReadOnly = True
        Me.rtxt_MyN.Size = New System.Drawing.Size(82, 20)
        Me.rtxt_MyN.TabIndex = 6
        Me.rtxt_MyN.TabStop = False
        Me.rtxt_MyN.Text = "GMy,N,max"
        '
        'rtxt_N
        '
        Me.rtxt_N.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_N.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_N.Location = New System.Drawing.Point(32, 54)
        Me.rtxt_N.Multiline = False
        Me.rtxt_N.Name = "rtxt_N"
        Me.rtxt_N.ReadOnly = True
        Me.rtxt_N.Size = New System.Drawing.Size(82, 20)
        Me.rtxt_N.TabIndex = 3
        Me.rtxt_N.TabStop = False
        Me.rtxt_N.Text = "GN,max"
        '
        'img_MzN
        '
        Me.img_MzN.BackColor = System.Drawing.SystemColors.Window
        Me.img_MzN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_MzN.Location = New System.Drawing.Point(13, 33)
        Me.img_MzN.Name = "img_MzN"
        Me.img_MzN.Size = New System.Drawing.Size(224, 178)
        Me.img_MzN.TabIndex = 1
        Me.img_MzN.TabStop = False
        '
        'grp_Stability
        '
        Me.grp_Stability.Controls.Add(Me.grid_Stability)
        Me.grp_Stability.Controls.Add(Me.rtxt_bz)
        Me.grp_Stability.Controls.Add(Me.rtxt_by)
        Me.grp_Stability.Controls.Add(Me.rtxt_bMyMzN)
        Me.grp_Stability.Controls.Add(Me.rtxt_bMzN)
        Me.grp_Stability.Controls.Add(Me.rtxt_bMyN)
        Me.grp_Stability.Location = New System.Drawing.Point(13, 307)
        Me.grp_Stability.Name = "grp_Stability"
        Me.grp_Stability.Size = New System.Drawing.Size(461, 221)
        Me.grp_Stability.TabIndex = 10
        Me.grp_Stability.TabStop = False
        Me.grp_Stability.Text = "Element stability criteria"
        '
        'grid_Stability
        '
        Me.grid_Stability.AllowUserToAddRows = False
        Me.grid_Stability.AllowUserToDeleteRows = False
        Me.grid_Stability.AllowUserToResizeColumns = False
        Me.grid_Stability.AllowUserToResizeRows = False
        Me.grid_Stability.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Stability.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Stability.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grid_Stability.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Stability.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Stability_Value, Me.col_Stability_Combination, Me.col_Stability_Satisfied})
        Me.grid_Stability.Location = New System.Drawing.Point(120, 34)
        Me.grid_Stability.MultiSelect = False
        Me.grid_Stability.Name = "grid_Stability"
        Me.grid_Stability.ReadOnly = True
        Me.grid_Stability.RowHeadersVisible = False
        Me.grid_Stability.RowTemplate.Height = 24
        Me.grid_Stability.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grid_Stability.Size = New System.Drawing.Size(243, 152)
        Me.grid_Stability.TabIndex = 16
        '
        'col_Stability_Value
        '
        Me.col_Stability_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Stability_Value.DefaultCellStyle = DataGridViewCellStyle7
        Me.col_Stability_Value.FillWeight = 30.0!
        Me.col_Stability_Value.HeaderText = "Value"
        Me.col_Stability_Value.Name = "col_Stability_Value"
        Me.col_Stability_Value.ReadOnly = True
        Me.col_Stability_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Stability_Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Stability_Combination
        '
        Me.col_Stability_Combination.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Stability_Combination.DefaultCellStyle = DataGridViewCellStyle8
        Me.col_Stability_Combination.FillWeight = 40.0!
        Me.col_Stability_Combination.HeaderText = "Combination"
        Me.col_Stability_Combination.Name = "col_Stability_Combination"
        Me.col_Stability_Combination.ReadOnly = True
        Me.col_Stability_Combination.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Stability_Combination.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Stability_Satisfied
        '
        Me.col_Stability_Satisfied.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Stability_Satisfied.DefaultCellStyle = DataGridViewCellStyle9
        Me.col_Stability_Satisfied.FillWeight = 30.0!
        Me.col_Stability_Satisfied.HeaderText = "G <= 1"
        Me.col_Stability_Satisfied.Name = "col_Stability_Satisfied"
        Me.col_Stability_Satisfied.ReadOnly = True
        Me.col_Stability_Satisfied.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Stability_Satisfied.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'rtxt_bz
        '
        Me.rtxt_bz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bz.Location = New System.Drawing.Point(29, 87)
        Me.rtxt_bz.Multiline = False
        Me.rtxt_bz.Name = "rtxt_bz"
        Me.rtxt_bz.ReadOnly = True
        Me.rtxt_bz.Size = New System.Drawing.Size(85, 20)
        Me.rtxt_bz.TabIndex = 12
        Me.rtxt_bz.TabStop = False
        Me.rtxt_bz.Text = "Gbz"
        '
        'rtxt_by
        '
        Me.rtxt_by.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_by.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_by.Location = New System.Drawing.Point(29, 63)
        Me.rtxt_by.Multiline = False
        Me.rtxt_by.Name = "rtxt_by"
        Me.rtxt_by.ReadOnly = True
        Me.rtxt_by.Size = New System.Drawing.Size(85, 20)
        Me.rtxt_by.TabIndex = 11
        Me.rtxt_by.TabStop = False
        Me.rtxt_by.Text = "Gby"
        '
        'rtxt_bMyMzN
        '
        Me.rtxt_bMyMzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bMyMzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bMyMzN.Location = New System.Drawing.Point(29, 160)
        Me.rtxt_bMyMzN.Multiline = False
        Me.rtxt_bMyMzN.Name = "rtxt_bMyMzN"
        Me.rtxt_bMyMzN.ReadOnly = True
        Me.rtxt_bMyMzN.Size = New System.Drawing.Size(85, 20)
        Me.rtxt_bMyMzN.TabIndex = 15
        Me.rtxt_bMyMzN.TabStop = False
        Me.rtxt_bMyMzN.Text = "Gb,My,Mz,N,max"
        '
        'rtxt_bMzN
        '
        Me.rtxt_bMzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bMzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bMzN.Location = New System.Drawing.Point(29, 136)
        Me.rtxt_bMzN.Multiline = False
        Me.rtxt_bMzN.Name = "rtxt_bMzN"
        Me.rtxt_bMzN.ReadOnly = True
        Me.rtxt_bMzN.Size = New System.Drawing.Size(85, 20)
        Me.rtxt_bMzN.TabIndex = 14
        Me.rtxt_bMzN.TabStop = False
        Me.rtxt_bMzN.Text = "Gb,Mz,N,max"
        '
        'rtxt_bMyN
        '
        Me.rtxt_bMyN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bMyN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bMyN.Location = New System.Drawing.Point(29, 112)
        Me.rtxt_bMyN.Multiline = False
        Me.rtxt_bMyN.Name = "rtxt_bMyN"
        Me.rtxt_bMyN.ReadOnly = True
        Me.rtxt_bMyN.Size = New System.Drawing.Size(85, 20)
        Me.rtxt_bMyN.TabIndex = 13
        Me.rtxt_bMyN.TabStop = False
        Me.rtxt_bMyN.Text = "Gb,My,N,max"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(334, 590)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 18
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'grp_Fire
        '
        Me.grp_Fire.Controls.Add(Me.rtxt_Fire)
        Me.grp_Fire.Location = New System.Drawing.Point(13, 534)
        Me.grp_Fire.Name = "grp_Fire"
        Me.grp_Fire.Size = New System.Drawing.Size(717, 50)
        Me.grp_Fire.TabIndex = 19
        Me.grp_Fire.TabStop = False
        Me.grp_Fire.Text = "Fire calculation"
        '
        'rtxt_Fire
        '
        Me.rtxt_Fire.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Fire.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Fire.Location = New System.Drawing.Point(29, 21)
        Me.rtxt_Fire.Multiline = False
        Me.rtxt_Fire.Name = "rtxt_Fire"
        Me.rtxt_Fire.ReadOnly = True
        Me.rtxt_Fire.Size = New System.Drawing.Size(669, 20)
        Me.rtxt_Fire.TabIndex = 12
        Me.rtxt_Fire.TabStop = False
        Me.rtxt_Fire.Text = ""
        '
        'grp_MyN
        '
        Me.grp_MyN.Controls.Add(Me.img_MyN)
        Me.grp_MyN.Location = New System.Drawing.Point(480, 78)
        Me.grp_MyN.Name = "grp_MyN"
        Me.grp_MyN.Size = New System.Drawing.Size(250, 222)
        Me.grp_MyN.TabIndex = 20
        Me.grp_MyN.TabStop = False
        Me.grp_MyN.Text = "Plastic resistance of the cross-section to combined actions My-N"
        '
        'img_MyN
        '
        Me.img_MyN.BackColor = System.Drawing.SystemColors.Window
        Me.img_MyN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_MyN.Location = New System.Drawing.Point(13, 35)
        Me.img_MyN.Name = "img_MyN"
        Me.img_MyN.Size = New System.Drawing.Size(224, 172)
        Me.img_MyN.TabIndex = 0
        Me.img_MyN.TabStop = False
        '
        'grp_MzN
        '
        Me.grp_MzN.Controls.Add(Me.img_MzN)
        Me.grp_MzN.Location = New System.Drawing.Point(480, 306)
        Me.grp_MzN.Name = "grp_MzN"
        Me.grp_MzN.Size = New System.Drawing.Size(250, 223)
        Me.grp_MzN.TabIndex = 21
        Me.grp_MzN.TabStop = False
        Me.grp_MzN.Text = "Plastic resistance of the cross-section to combined actions Mz-N"
        '
        'frm_CalculationComposite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 625)
        Me.Controls.Add(Me.grp_MzN)
        Me.Controls.Add(Me.grp_MyN)
        Me.Controls.Add(Me.grp_Fire)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Stability)
        Me.Controls.Add(Me.grp_Section)
        Me.Controls.Add(Me.grp_Calculation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_CalculationComposite"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculation"
        Me.grp_Calculation.ResumeLayout(False)
        Me.grp_Section.ResumeLayout(False)
        CType(Me.grid_Section, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_MzN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Stability.ResumeLayout(False)
        CType(Me.grid_Stability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Fire.ResumeLayout(False)
        Me.grp_MyN.ResumeLayout(False)
        CType(Me.img_MyN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_MzN.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_Calculation As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Calculation As System.Windows.Forms.Button
    Friend WithEvents grp_Section As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_MyN As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_N As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_Vy As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_Vz As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_MyMzN As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_MzN As System.Windows.Forms.RichTextBox
    Friend WithEvents grp_Stability As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_bz As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_by As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_bMyMzN As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_bMzN As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_bMyN As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents grid_Section As System.Windows.Forms.DataGridView
    Friend WithEvents grid_Stability As System.Windows.Forms.DataGridView
    Friend WithEvents grp_Fire As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_Fire As System.Windows.Forms.RichTextBox
    Friend WithEvents col_Section_Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Section_Combination As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Section_x As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Section_Satisfied As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Stability_Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Stability_Combination As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Stability_Satisfied As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grp_MyN As System.Windows.Forms.GroupBox
    Friend WithEvents img_MyN As System.Windows.Forms.PictureBox
    Friend WithEvents grp_MzN As System.Windows.Forms.GroupBox
    Friend WithEvents img_MzN As System.Windows.Forms.PictureBox
End Class
