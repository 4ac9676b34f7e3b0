<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CalculationComposite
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CalculationComposite))
        Me.grp_Calculation = New System.Windows.Forms.GroupBox()
        Me.btn_Calculation = New System.Windows.Forms.Button()
        Me.grp_Section = New System.Windows.Forms.GroupBox()
        Me.grid_Section = New System.Windows.Forms.DataGridView()
        Me.rtxt_Vy = New System.Windows.Forms.RichTextBox()
        Me.rtxt_Vz = New System.Windows.Forms.RichTextBox()
        Me.rtxt_MyMzN = New System.Windows.Forms.RichTextBox()
        Me.rtxt_MzN = New System.Windows.Forms.RichTextBox()
        Me.rtxt_MyN = New System.Windows.Forms.RichTextBox()
        Me.rtxt_N = New System.Windows.Forms.RichTextBox()
        Me.grp_Stability = New System.Windows.Forms.GroupBox()
        Me.grid_Stability = New System.Windows.Forms.DataGridView()
        Me.rtxt_bz = New System.Windows.Forms.RichTextBox()
        Me.rtxt_by = New System.Windows.Forms.RichTextBox()
        Me.rtxt_bMyMzN = New System.Windows.Forms.RichTextBox()
        Me.rtxt_bMzN = New System.Windows.Forms.RichTextBox()
        Me.rtxt_bMyN = New System.Windows.Forms.RichTextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.grp_Fire = New System.Windows.Forms.GroupBox()
        Me.rtxt_Fire = New System.Windows.Forms.RichTextBox()
        Me.col_Section_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Section_Combination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Section_x = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Section_Satisfied = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Stability_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Stability_Combination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Stability_Satisfied = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grp_Calculation.SuspendLayout()
        Me.grp_Section.SuspendLayout()
        CType(Me.grid_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Stability.SuspendLayout()
        CType(Me.grid_Stability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Fire.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Calculation
        '
        Me.grp_Calculation.Controls.Add(Me.btn_Calculation)
        Me.grp_Calculation.Location = New System.Drawing.Point(17, 16)
        Me.grp_Calculation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Calculation.Name = "grp_Calculation"
        Me.grp_Calculation.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Calculation.Size = New System.Drawing.Size(641, 73)
        Me.grp_Calculation.TabIndex = 0
        Me.grp_Calculation.TabStop = False
        '
        'btn_Calculation
        '
        Me.btn_Calculation.Location = New System.Drawing.Point(96, 23)
        Me.btn_Calculation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Calculation.Name = "btn_Calculation"
        Me.btn_Calculation.Size = New System.Drawing.Size(449, 28)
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
        Me.grp_Section.Location = New System.Drawing.Point(17, 97)
        Me.grp_Section.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Section.Name = "grp_Section"
        Me.grp_Section.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Section.Size = New System.Drawing.Size(641, 273)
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
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Section.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.grid_Section.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Section.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Section_Value, Me.col_Section_Combination, Me.col_Section_x, Me.col_Section_Satisfied})
        Me.grid_Section.Location = New System.Drawing.Point(160, 33)
        Me.grid_Section.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Section.MultiSelect = False
        Me.grid_Section.Name = "grid_Section"
        Me.grid_Section.ReadOnly = True
        Me.grid_Section.RowHeadersVisible = False
        Me.grid_Section.RowTemplate.Height = 24
        Me.grid_Section.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grid_Section.Size = New System.Drawing.Size(431, 218)
        Me.grid_Section.TabIndex = 9
        '
        'rtxt_Vy
        '
        Me.rtxt_Vy.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Vy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Vy.Location = New System.Drawing.Point(43, 127)
        Me.rtxt_Vy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_Vy.Multiline = False
        Me.rtxt_Vy.Name = "rtxt_Vy"
        Me.rtxt_Vy.ReadOnly = True
        Me.rtxt_Vy.Size = New System.Drawing.Size(109, 25)
        Me.rtxt_Vy.TabIndex = 5
        Me.rtxt_Vy.TabStop = False
        Me.rtxt_Vy.Text = "GVy,max"
        '
        'rtxt_Vz
        '
        Me.rtxt_Vz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Vz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Vz.Location = New System.Drawing.Point(43, 97)
        Me.rtxt_Vz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_Vz.Multiline = False
        Me.rtxt_Vz.Name = "rtxt_Vz"
        Me.rtxt_Vz.ReadOnly = True
        Me.rtxt_Vz.Size = New System.Drawing.Size(109, 25)
        Me.rtxt_Vz.TabIndex = 4
        Me.rtxt_Vz.TabStop = False
        Me.rtxt_Vz.Text = "GVz,max"
        '
        'rtxt_MyMzN
        '
        Me.rtxt_MyMzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_MyMzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_MyMzN.Location = New System.Drawing.Point(43, 217)
        Me.rtxt_MyMzN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_MyMzN.Multiline = False
        Me.rtxt_MyMzN.Name = "rtxt_MyMzN"
        Me.rtxt_MyMzN.ReadOnly = True
        Me.rtxt_MyMzN.Size = New System.Drawing.Size(103, 25)
        Me.rtxt_MyMzN.TabIndex = 8
        Me.rtxt_MyMzN.TabStop = False
        Me.rtxt_MyMzN.Text = "GMy,Mz,N,max"
        '
        'rtxt_MzN
        '
        Me.rtxt_MzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_MzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_MzN.Location = New System.Drawing.Point(43, 187)
        Me.rtxt_MzN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_MzN.Multiline = False
        Me.rtxt_MzN.Name = "rtxt_MzN"
        Me.rtxt_MzN.ReadOnly = True
        Me.rtxt_MzN.Size = New System.Drawing.Size(109, 25)
        Me.rtxt_MzN.TabIndex = 7
        Me.rtxt_MzN.TabStop = False
        Me.rtxt_MzN.Text = "GMz,N,max"
        '
        'rtxt_MyN
        '
        Me.rtxt_MyN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_MyN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_MyN.Location = New System.Drawing.Point(43, 157)
        Me.rtxt_MyN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_MyN.Multiline = False
        Me.rtxt_MyN.Name = "rtxt_MyN"
        Me.rtxt_MyN.ReadOnly = True
        Me.rtxt_MyN.Size = New System.Drawing.Size(109, 25)
        Me.rtxt_MyN.TabIndex = 6
        Me.rtxt_MyN.TabStop = False
        Me.rtxt_MyN.Text = "GMy,N,max"
        '
        'rtxt_N
        '
        Me.rtxt_N.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_N.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_N.Location = New System.Drawing.Point(43, 67)
        Me.rtxt_N.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_N.Multiline = False
        Me.rtxt_N.Name = "rtxt_N"
        Me.rtxt_N.ReadOnly = True
        Me.rtxt_N.Size = New System.Drawing.Size(109, 25)
        Me.rtxt_N.TabIndex = 3
        Me.rtxt_N.TabStop = False
        Me.rtxt_N.Text = "GN,max"
        '
        'grp_Stability
        '
        Me.grp_Stability.Controls.Add(Me.grid_Stability)
        Me.grp_Stability.Controls.Add(Me.rtxt_bz)
        Me.grp_Stability.Controls.Add(Me.rtxt_by)
        Me.grp_Stability.Controls.Add(Me.rtxt_bMyMzN)
        Me.grp_Stability.Controls.Add(Me.rtxt_bMzN)
        Me.grp_Stability.Controls.Add(Me.rtxt_bMyN)
        Me.grp_Stability.Location = New System.Drawing.Point(17, 378)
        Me.grp_Stability.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Stability.Name = "grp_Stability"
        Me.grp_Stability.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Stability.Size = New System.Drawing.Size(641, 242)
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
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Stability.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.grid_Stability.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Stability.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Stability_Value, Me.col_Stability_Combination, Me.col_Stability_Satisfied})
        Me.grid_Stability.Location = New System.Drawing.Point(160, 30)
        Me.grid_Stability.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Stability.MultiSelect = False
        Me.grid_Stability.Name = "grid_Stability"
        Me.grid_Stability.ReadOnly = True
        Me.grid_Stability.RowHeadersVisible = False
        Me.grid_Stability.RowTemplate.Height = 24
        Me.grid_Stability.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grid_Stability.Size = New System.Drawing.Size(324, 187)
        Me.grid_Stability.TabIndex = 16
        '
        'rtxt_bz
        '
        Me.rtxt_bz.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bz.Location = New System.Drawing.Point(39, 95)
        Me.rtxt_bz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_bz.Multiline = False
        Me.rtxt_bz.Name = "rtxt_bz"
        Me.rtxt_bz.ReadOnly = True
        Me.rtxt_bz.Size = New System.Drawing.Size(113, 25)
        Me.rtxt_bz.TabIndex = 12
        Me.rtxt_bz.TabStop = False
        Me.rtxt_bz.Text = "Gbz"
        '
        'rtxt_by
        '
        Me.rtxt_by.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_by.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_by.Location = New System.Drawing.Point(39, 65)
        Me.rtxt_by.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_by.Multiline = False
        Me.rtxt_by.Name = "rtxt_by"
        Me.rtxt_by.ReadOnly = True
        Me.rtxt_by.Size = New System.Drawing.Size(113, 25)
        Me.rtxt_by.TabIndex = 11
        Me.rtxt_by.TabStop = False
        Me.rtxt_by.Text = "Gby"
        '
        'rtxt_bMyMzN
        '
        Me.rtxt_bMyMzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bMyMzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bMyMzN.Location = New System.Drawing.Point(39, 185)
        Me.rtxt_bMyMzN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_bMyMzN.Multiline = False
        Me.rtxt_bMyMzN.Name = "rtxt_bMyMzN"
        Me.rtxt_bMyMzN.ReadOnly = True
        Me.rtxt_bMyMzN.Size = New System.Drawing.Size(113, 25)
        Me.rtxt_bMyMzN.TabIndex = 15
        Me.rtxt_bMyMzN.TabStop = False
        Me.rtxt_bMyMzN.Text = "Gb,My,Mz,N,max"
        '
        'rtxt_bMzN
        '
        Me.rtxt_bMzN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bMzN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bMzN.Location = New System.Drawing.Point(39, 155)
        Me.rtxt_bMzN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_bMzN.Multiline = False
        Me.rtxt_bMzN.Name = "rtxt_bMzN"
        Me.rtxt_bMzN.ReadOnly = True
        Me.rtxt_bMzN.Size = New System.Drawing.Size(113, 25)
        Me.rtxt_bMzN.TabIndex = 14
        Me.rtxt_bMzN.TabStop = False
        Me.rtxt_bMzN.Text = "Gb,Mz,N,max"
        '
        'rtxt_bMyN
        '
        Me.rtxt_bMyN.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_bMyN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_bMyN.Location = New System.Drawing.Point(39, 125)
        Me.rtxt_bMyN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_bMyN.Multiline = False
        Me.rtxt_bMyN.Name = "rtxt_bMyN"
        Me.rtxt_bMyN.ReadOnly = True
        Me.rtxt_bMyN.Size = New System.Drawing.Size(113, 25)
        Me.rtxt_bMyN.TabIndex = 13
        Me.rtxt_bMyN.TabStop = False
        Me.rtxt_bMyN.Text = "Gb,My,N,max"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(288, 703)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 18
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'grp_Fire
        '
        Me.grp_Fire.Controls.Add(Me.rtxt_Fire)
        Me.grp_Fire.Location = New System.Drawing.Point(17, 629)
        Me.grp_Fire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Fire.Name = "grp_Fire"
        Me.grp_Fire.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Fire.Size = New System.Drawing.Size(641, 62)
        Me.grp_Fire.TabIndex = 19
        Me.grp_Fire.TabStop = False
        Me.grp_Fire.Text = "Fire calculation"
        '
        'rtxt_Fire
        '
        Me.rtxt_Fire.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Fire.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Fire.Location = New System.Drawing.Point(39, 26)
        Me.rtxt_Fire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtxt_Fire.Multiline = False
        Me.rtxt_Fire.Name = "rtxt_Fire"
        Me.rtxt_Fire.ReadOnly = True
        Me.rtxt_Fire.Size = New System.Drawing.Size(552, 25)
        Me.rtxt_Fire.TabIndex = 12
        Me.rtxt_Fire.TabStop = False
        Me.rtxt_Fire.Text = ""
        '
        'col_Section_Value
        '
        Me.col_Section_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_Value.DefaultCellStyle = dataGridViewCellStyle5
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
        dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_Combination.DefaultCellStyle = dataGridViewCellStyle6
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
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_x.DefaultCellStyle = dataGridViewCellStyle7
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
        dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Section_Satisfied.DefaultCellStyle = dataGridViewCellStyle8
        Me.col_Section_Satisfied.FillWeight = 30.0!
        Me.col_Section_Satisfied.HeaderText = "G <= 1"
        Me.col_Section_Satisfied.Name = "col_Section_Satisfied"
        Me.col_Section_Satisfied.ReadOnly = True
        Me.col_Section_Satisfied.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Section_Satisfied.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Stability_Value
        '
        Me.col_Stability_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Stability_Value.DefaultCellStyle = dataGridViewCellStyle9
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
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Stability_Combination.DefaultCellStyle = dataGridViewCellStyle3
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
        dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Stability_Satisfied.DefaultCellStyle = dataGridViewCellStyle4
        Me.col_Stability_Satisfied.FillWeight = 30.0!
        Me.col_Stability_Satisfied.HeaderText = "G <= 1"
        Me.col_Stability_Satisfied.Name = "col_Stability_Satisfied"
        Me.col_Stability_Satisfied.ReadOnly = True
        Me.col_Stability_Satisfied.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Stability_Satisfied.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frm_CalculationComposite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(675, 746)
        Me.Controls.Add(Me.grp_Fire)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Stability)
        Me.Controls.Add(Me.grp_Section)
        Me.Controls.Add(Me.grp_Calculation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_CalculationComposite"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculation"
        Me.grp_Calculation.ResumeLayout(False)
        Me.grp_Section.ResumeLayout(False)
        CType(Me.grid_Section, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Stability.ResumeLayout(False)
        CType(Me.grid_Stability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Fire.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
