<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ProtectionMaterials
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ProtectionMaterials))
        Me.grp_Materials = New System.Windows.Forms.GroupBox()
        Me.btn_Materials_Remove = New System.Windows.Forms.Button()
        Me.btn_Materials_Add = New System.Windows.Forms.Button()
        Me.grid_Materials = New System.Windows.Forms.DataGridView()
        Me.grp_CP = New System.Windows.Forms.GroupBox()
        Me.lbl_CP_NotAvailable = New System.Windows.Forms.Label()
        Me.btn_CP_Remove = New System.Windows.Forms.Button()
        Me.pic_CP = New System.Windows.Forms.PictureBox()
        Me.btn_CP_Add = New System.Windows.Forms.Button()
        Me.grid_CP = New System.Windows.Forms.DataGridView()
        Me.grp_Lambda = New System.Windows.Forms.GroupBox()
        Me.lbl_Lambda_NotAvailable = New System.Windows.Forms.Label()
        Me.btn_Lambda_Remove = New System.Windows.Forms.Button()
        Me.btn_Lambda_Add = New System.Windows.Forms.Button()
        Me.pic_Lambda = New System.Windows.Forms.PictureBox()
        Me.grid_Lambda = New System.Windows.Forms.DataGridView()
        Me.grp_Rho = New System.Windows.Forms.GroupBox()
        Me.lbl_Rho_NotAvailable = New System.Windows.Forms.Label()
        Me.btn_Rho_Remove = New System.Windows.Forms.Button()
        Me.btn_Rho_Add = New System.Windows.Forms.Button()
        Me.pic_Rho = New System.Windows.Forms.PictureBox()
        Me.grid_Rho = New System.Windows.Forms.DataGridView()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.err_Materials = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Protection = New System.Windows.Forms.HelpProvider()
        Me.col_Materials_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Materials_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Materials_Type = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.col_Materials_ThicknessMin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Materials_TMP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_CP_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_CP_Temp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_CP_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Lambda_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Lambda_Temp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Lambda_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Rho_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Rho_Temp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Rho_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grp_Materials.SuspendLayout()
        CType(Me.grid_Materials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_CP.SuspendLayout()
        CType(Me.pic_CP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_CP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Lambda.SuspendLayout()
        CType(Me.pic_Lambda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_Lambda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Rho.SuspendLayout()
        CType(Me.pic_Rho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_Rho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Materials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grp_Materials
        '
        Me.grp_Materials.Controls.Add(Me.btn_Materials_Remove)
        Me.grp_Materials.Controls.Add(Me.btn_Materials_Add)
        Me.grp_Materials.Controls.Add(Me.grid_Materials)
        Me.grp_Materials.Location = New System.Drawing.Point(16, 15)
        Me.grp_Materials.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Materials.Name = "grp_Materials"
        Me.grp_Materials.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Materials.Size = New System.Drawing.Size(977, 178)
        Me.grp_Materials.TabIndex = 1
        Me.grp_Materials.TabStop = False
        Me.grp_Materials.Text = "Protection materials"
        '
        'btn_Materials_Remove
        '
        Me.btn_Materials_Remove.Location = New System.Drawing.Point(195, 138)
        Me.btn_Materials_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Materials_Remove.Name = "btn_Materials_Remove"
        Me.btn_Materials_Remove.Size = New System.Drawing.Size(100, 28)
        Me.btn_Materials_Remove.TabIndex = 4
        Me.btn_Materials_Remove.Text = "Remove"
        Me.btn_Materials_Remove.UseVisualStyleBackColor = True
        '
        'btn_Materials_Add
        '
        Me.btn_Materials_Add.Location = New System.Drawing.Point(87, 138)
        Me.btn_Materials_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Materials_Add.Name = "btn_Materials_Add"
        Me.btn_Materials_Add.Size = New System.Drawing.Size(100, 28)
        Me.btn_Materials_Add.TabIndex = 3
        Me.btn_Materials_Add.Text = "Add"
        Me.btn_Materials_Add.UseVisualStyleBackColor = True
        '
        'grid_Materials
        '
        Me.grid_Materials.AllowUserToAddRows = False
        Me.grid_Materials.AllowUserToDeleteRows = False
        Me.grid_Materials.AllowUserToResizeColumns = False
        Me.grid_Materials.AllowUserToResizeRows = False
        Me.grid_Materials.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Materials.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.grid_Materials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Materials.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Materials_No, Me.col_Materials_Name, Me.col_Materials_Type, Me.col_Materials_ThicknessMin, Me.col_Materials_TMP})
        Me.grid_Materials.Location = New System.Drawing.Point(87, 25)
        Me.grid_Materials.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Materials.MultiSelect = False
        Me.grid_Materials.Name = "grid_Materials"
        Me.grid_Materials.RowHeadersVisible = False
        Me.grid_Materials.RowTemplate.Height = 24
        Me.grid_Materials.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Materials.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid_Materials.Size = New System.Drawing.Size(737, 106)
        Me.grid_Materials.TabIndex = 2
        '
        'grp_CP
        '
        Me.grp_CP.Controls.Add(Me.lbl_CP_NotAvailable)
        Me.grp_CP.Controls.Add(Me.btn_CP_Remove)
        Me.grp_CP.Controls.Add(Me.pic_CP)
        Me.grp_CP.Controls.Add(Me.btn_CP_Add)
        Me.grp_CP.Controls.Add(Me.grid_CP)
        Me.grp_CP.Location = New System.Drawing.Point(17, 202)
        Me.grp_CP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_CP.Name = "grp_CP"
        Me.grp_CP.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_CP.Size = New System.Drawing.Size(320, 417)
        Me.grp_CP.TabIndex = 5
        Me.grp_CP.TabStop = False
        Me.grp_CP.Text = "CP"
        '
        'lbl_CP_NotAvailable
        '
        Me.lbl_CP_NotAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CP_NotAvailable.Location = New System.Drawing.Point(19, 183)
        Me.lbl_CP_NotAvailable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_CP_NotAvailable.Name = "lbl_CP_NotAvailable"
        Me.lbl_CP_NotAvailable.Size = New System.Drawing.Size(284, 218)
        Me.lbl_CP_NotAvailable.TabIndex = 9
        Me.lbl_CP_NotAvailable.Text = "Drawing is not available"
        Me.lbl_CP_NotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_CP_NotAvailable.Visible = False
        '
        'btn_CP_Remove
        '
        Me.btn_CP_Remove.Location = New System.Drawing.Point(127, 138)
        Me.btn_CP_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_CP_Remove.Name = "btn_CP_Remove"
        Me.btn_CP_Remove.Size = New System.Drawing.Size(100, 28)
        Me.btn_CP_Remove.TabIndex = 8
        Me.btn_CP_Remove.Text = "Remove"
        Me.btn_CP_Remove.UseVisualStyleBackColor = True
        '
        'pic_CP
        '
        Me.pic_CP.BackColor = System.Drawing.SystemColors.Window
        Me.pic_CP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_CP.Location = New System.Drawing.Point(19, 183)
        Me.pic_CP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pic_CP.Name = "pic_CP"
        Me.pic_CP.Size = New System.Drawing.Size(283, 217)
        Me.pic_CP.TabIndex = 4
        Me.pic_CP.TabStop = False
        '
        'btn_CP_Add
        '
        Me.btn_CP_Add.Location = New System.Drawing.Point(19, 138)
        Me.btn_CP_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_CP_Add.Name = "btn_CP_Add"
        Me.btn_CP_Add.Size = New System.Drawing.Size(100, 28)
        Me.btn_CP_Add.TabIndex = 7
        Me.btn_CP_Add.Text = "Add"
        Me.btn_CP_Add.UseVisualStyleBackColor = True
        '
        'grid_CP
        '
        Me.grid_CP.AllowUserToAddRows = False
        Me.grid_CP.AllowUserToDeleteRows = False
        Me.grid_CP.AllowUserToResizeColumns = False
        Me.grid_CP.AllowUserToResizeRows = False
        Me.grid_CP.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_CP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.grid_CP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_CP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_CP_No, Me.col_CP_Temp, Me.col_CP_Value})
        Me.grid_CP.Location = New System.Drawing.Point(19, 25)
        Me.grid_CP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_CP.MultiSelect = False
        Me.grid_CP.Name = "grid_CP"
        Me.grid_CP.RowHeadersVisible = False
        Me.grid_CP.RowTemplate.Height = 24
        Me.grid_CP.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_CP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid_CP.Size = New System.Drawing.Size(284, 106)
        Me.grid_CP.TabIndex = 6
        '
        'grp_Lambda
        '
        Me.grp_Lambda.Controls.Add(Me.lbl_Lambda_NotAvailable)
        Me.grp_Lambda.Controls.Add(Me.btn_Lambda_Remove)
        Me.grp_Lambda.Controls.Add(Me.btn_Lambda_Add)
        Me.grp_Lambda.Controls.Add(Me.pic_Lambda)
        Me.grp_Lambda.Controls.Add(Me.grid_Lambda)
        Me.grp_Lambda.Location = New System.Drawing.Point(345, 202)
        Me.grp_Lambda.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Lambda.Name = "grp_Lambda"
        Me.grp_Lambda.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Lambda.Size = New System.Drawing.Size(320, 417)
        Me.grp_Lambda.TabIndex = 10
        Me.grp_Lambda.TabStop = False
        Me.grp_Lambda.Text = "Lambda"
        '
        'lbl_Lambda_NotAvailable
        '
        Me.lbl_Lambda_NotAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lambda_NotAvailable.Location = New System.Drawing.Point(19, 183)
        Me.lbl_Lambda_NotAvailable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Lambda_NotAvailable.Name = "lbl_Lambda_NotAvailable"
        Me.lbl_Lambda_NotAvailable.Size = New System.Drawing.Size(284, 218)
        Me.lbl_Lambda_NotAvailable.TabIndex = 14
        Me.lbl_Lambda_NotAvailable.Text = "Drawing is not available"
        Me.lbl_Lambda_NotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_Lambda_NotAvailable.Visible = False
        '
        'btn_Lambda_Remove
        '
        Me.btn_Lambda_Remove.Location = New System.Drawing.Point(127, 138)
        Me.btn_Lambda_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Lambda_Remove.Name = "btn_Lambda_Remove"
        Me.btn_Lambda_Remove.Size = New System.Drawing.Size(100, 28)
        Me.btn_Lambda_Remove.TabIndex = 13
        Me.btn_Lambda_Remove.Text = "Remove"
        Me.btn_Lambda_Remove.UseVisualStyleBackColor = True
        '
        'btn_Lambda_Add
        '
        Me.btn_Lambda_Add.Location = New System.Drawing.Point(19, 138)
        Me.btn_Lambda_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Lambda_Add.Name = "btn_Lambda_Add"
        Me.btn_Lambda_Add.Size = New System.Drawing.Size(100, 28)
        Me.btn_Lambda_Add.TabIndex = 12
        Me.btn_Lambda_Add.Text = "Add"
        Me.btn_Lambda_Add.UseVisualStyleBackColor = True
        '
        'pic_Lambda
        '
        Me.pic_Lambda.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Lambda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Lambda.Location = New System.Drawing.Point(19, 183)
        Me.pic_Lambda.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pic_Lambda.Name = "pic_Lambda"
        Me.pic_Lambda.Size = New System.Drawing.Size(283, 217)
        Me.pic_Lambda.TabIndex = 4
        Me.pic_Lambda.TabStop = False
        '
        'grid_Lambda
        '
        Me.grid_Lambda.AllowUserToAddRows = False
        Me.grid_Lambda.AllowUserToDeleteRows = False
        Me.grid_Lambda.AllowUserToResizeColumns = False
        Me.grid_Lambda.AllowUserToResizeRows = False
        Me.grid_Lambda.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Lambda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle37
        Me.grid_Lambda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Lambda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Lambda_No, Me.col_Lambda_Temp, Me.col_Lambda_Value})
        Me.grid_Lambda.Location = New System.Drawing.Point(19, 25)
        Me.grid_Lambda.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Lambda.MultiSelect = False
        Me.grid_Lambda.Name = "grid_Lambda"
        Me.grid_Lambda.RowHeadersVisible = False
        Me.grid_Lambda.RowTemplate.Height = 24
        Me.grid_Lambda.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Lambda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid_Lambda.Size = New System.Drawing.Size(284, 106)
        Me.grid_Lambda.TabIndex = 11
        '
        'grp_Rho
        '
        Me.grp_Rho.Controls.Add(Me.lbl_Rho_NotAvailable)
        Me.grp_Rho.Controls.Add(Me.btn_Rho_Remove)
        Me.grp_Rho.Controls.Add(Me.btn_Rho_Add)
        Me.grp_Rho.Controls.Add(Me.pic_Rho)
        Me.grp_Rho.Controls.Add(Me.grid_Rho)
        Me.grp_Rho.Location = New System.Drawing.Point(673, 201)
        Me.grp_Rho.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rho.Name = "grp_Rho"
        Me.grp_Rho.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Rho.Size = New System.Drawing.Size(320, 418)
        Me.grp_Rho.TabIndex = 15
        Me.grp_Rho.TabStop = False
        Me.grp_Rho.Text = "Rho"
        '
        'lbl_Rho_NotAvailable
        '
        Me.lbl_Rho_NotAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Rho_NotAvailable.Location = New System.Drawing.Point(19, 185)
        Me.lbl_Rho_NotAvailable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Rho_NotAvailable.Name = "lbl_Rho_NotAvailable"
        Me.lbl_Rho_NotAvailable.Size = New System.Drawing.Size(284, 218)
        Me.lbl_Rho_NotAvailable.TabIndex = 19
        Me.lbl_Rho_NotAvailable.Text = "Drawing is not available"
        Me.lbl_Rho_NotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_Rho_NotAvailable.Visible = False
        '
        'btn_Rho_Remove
        '
        Me.btn_Rho_Remove.Location = New System.Drawing.Point(127, 140)
        Me.btn_Rho_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Rho_Remove.Name = "btn_Rho_Remove"
        Me.btn_Rho_Remove.Size = New System.Drawing.Size(100, 28)
        Me.btn_Rho_Remove.TabIndex = 18
        Me.btn_Rho_Remove.Text = "Remove"
        Me.btn_Rho_Remove.UseVisualStyleBackColor = True
        '
        'btn_Rho_Add
        '
        Me.btn_Rho_Add.Location = New System.Drawing.Point(19, 139)
        Me.btn_Rho_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Rho_Add.Name = "btn_Rho_Add"
        Me.btn_Rho_Add.Size = New System.Drawing.Size(100, 28)
        Me.btn_Rho_Add.TabIndex = 17
        Me.btn_Rho_Add.Text = "Add"
        Me.btn_Rho_Add.UseVisualStyleBackColor = True
        '
        'pic_Rho
        '
        Me.pic_Rho.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Rho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Rho.Location = New System.Drawing.Point(19, 185)
        Me.pic_Rho.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pic_Rho.Name = "pic_Rho"
        Me.pic_Rho.Size = New System.Drawing.Size(283, 217)
        Me.pic_Rho.TabIndex = 4
        Me.pic_Rho.TabStop = False
        '
        'grid_Rho
        '
        Me.grid_Rho.AllowUserToAddRows = False
        Me.grid_Rho.AllowUserToDeleteRows = False
        Me.grid_Rho.AllowUserToResizeColumns = False
        Me.grid_Rho.AllowUserToResizeRows = False
        Me.grid_Rho.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Rho.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle38
        Me.grid_Rho.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Rho.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Rho_No, Me.col_Rho_Temp, Me.col_Rho_Value})
        Me.grid_Rho.Location = New System.Drawing.Point(19, 25)
        Me.grid_Rho.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Rho.MultiSelect = False
        Me.grid_Rho.Name = "grid_Rho"
        Me.grid_Rho.RowHeadersVisible = False
        Me.grid_Rho.RowTemplate.Height = 24
        Me.grid_Rho.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Rho.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid_Rho.Size = New System.Drawing.Size(284, 106)
        Me.grid_Rho.TabIndex = 16
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(893, 626)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 28)
        Me.btn_Cancel.TabIndex = 20
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(785, 626)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_Materials
        '
        Me.err_Materials.ContainerControl = Me
        '
        'col_Materials_No
        '
        Me.col_Materials_No.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle41.BackColor = System.Drawing.SystemColors.Control
        Me.col_Materials_No.DefaultCellStyle = DataGridViewCellStyle41
        Me.col_Materials_No.FillWeight = 10.0!
        Me.col_Materials_No.HeaderText = "No."
        Me.col_Materials_No.Name = "col_Materials_No"
        Me.col_Materials_No.ReadOnly = True
        Me.col_Materials_No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Materials_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Materials_Name
        '
        Me.col_Materials_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Materials_Name.DefaultCellStyle = DataGridViewCellStyle42
        Me.col_Materials_Name.FillWeight = 50.0!
        Me.col_Materials_Name.HeaderText = "Name"
        Me.col_Materials_Name.Name = "col_Materials_Name"
        Me.col_Materials_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Materials_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Materials_Type
        '
        Me.col_Materials_Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Materials_Type.DefaultCellStyle = DataGridViewCellStyle43
        Me.col_Materials_Type.FillWeight = 30.0!
        Me.col_Materials_Type.HeaderText = "Type"
        Me.col_Materials_Type.Name = "col_Materials_Type"
        '
        'col_Materials_ThicknessMin
        '
        Me.col_Materials_ThicknessMin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Materials_ThicknessMin.DefaultCellStyle = DataGridViewCellStyle44
        Me.col_Materials_ThicknessMin.FillWeight = 30.0!
        Me.col_Materials_ThicknessMin.HeaderText = "Minimum thickness (mm)"
        Me.col_Materials_ThicknessMin.Name = "col_Materials_ThicknessMin"
        Me.col_Materials_ThicknessMin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Materials_ThicknessMin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Materials_TMP
        '
        Me.col_Materials_TMP.HeaderText = "TMP"
        Me.col_Materials_TMP.Name = "col_Materials_TMP"
        Me.col_Materials_TMP.ReadOnly = True
        Me.col_Materials_TMP.Visible = False
        '
        'col_CP_No
        '
        Me.col_CP_No.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle45.BackColor = System.Drawing.SystemColors.Control
        Me.col_CP_No.DefaultCellStyle = DataGridViewCellStyle45
        Me.col_CP_No.FillWeight = 20.0!
        Me.col_CP_No.HeaderText = "No."
        Me.col_CP_No.Name = "col_CP_No"
        Me.col_CP_No.ReadOnly = True
        Me.col_CP_No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_CP_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_CP_Temp
        '
        Me.col_CP_Temp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_CP_Temp.DefaultCellStyle = DataGridViewCellStyle46
        Me.col_CP_Temp.FillWeight = 40.0!
        Me.col_CP_Temp.HeaderText = "T°C"
        Me.col_CP_Temp.Name = "col_CP_Temp"
        Me.col_CP_Temp.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_CP_Temp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_CP_Value
        '
        Me.col_CP_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_CP_Value.DefaultCellStyle = DataGridViewCellStyle47
        Me.col_CP_Value.FillWeight = 40.0!
        Me.col_CP_Value.HeaderText = "CP"
        Me.col_CP_Value.Name = "col_CP_Value"
        Me.col_CP_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_CP_Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Lambda_No
        '
        Me.col_Lambda_No.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Control
        Me.col_Lambda_No.DefaultCellStyle = DataGridViewCellStyle32
        Me.col_Lambda_No.FillWeight = 20.0!
        Me.col_Lambda_No.HeaderText = "No."
        Me.col_Lambda_No.Name = "col_Lambda_No"
        Me.col_Lambda_No.ReadOnly = True
        Me.col_Lambda_No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Lambda_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Lambda_Temp
        '
        Me.col_Lambda_Temp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Lambda_Temp.DefaultCellStyle = DataGridViewCellStyle33
        Me.col_Lambda_Temp.FillWeight = 40.0!
        Me.col_Lambda_Temp.HeaderText = "T°C"
        Me.col_Lambda_Temp.Name = "col_Lambda_Temp"
        Me.col_Lambda_Temp.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Lambda_Temp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Lambda_Value
        '
        Me.col_Lambda_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Lambda_Value.DefaultCellStyle = DataGridViewCellStyle34
        Me.col_Lambda_Value.FillWeight = 40.0!
        Me.col_Lambda_Value.HeaderText = "Lambda"
        Me.col_Lambda_Value.Name = "col_Lambda_Value"
        Me.col_Lambda_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Lambda_Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Rho_No
        '
        Me.col_Rho_No.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle39.BackColor = System.Drawing.SystemColors.Control
        Me.col_Rho_No.DefaultCellStyle = DataGridViewCellStyle39
        Me.col_Rho_No.FillWeight = 20.0!
        Me.col_Rho_No.HeaderText = "No."
        Me.col_Rho_No.Name = "col_Rho_No"
        Me.col_Rho_No.ReadOnly = True
        Me.col_Rho_No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Rho_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Rho_Temp
        '
        Me.col_Rho_Temp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Rho_Temp.DefaultCellStyle = DataGridViewCellStyle40
        Me.col_Rho_Temp.FillWeight = 40.0!
        Me.col_Rho_Temp.HeaderText = "T°C"
        Me.col_Rho_Temp.Name = "col_Rho_Temp"
        Me.col_Rho_Temp.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Rho_Temp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Rho_Value
        '
        Me.col_Rho_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Rho_Value.DefaultCellStyle = DataGridViewCellStyle35
        Me.col_Rho_Value.FillWeight = 40.0!
        Me.col_Rho_Value.HeaderText = "Rho"
        Me.col_Rho_Value.Name = "col_Rho_Value"
        Me.col_Rho_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Rho_Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frm_ProtectionMaterials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1009, 666)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_Rho)
        Me.Controls.Add(Me.grp_Lambda)
        Me.Controls.Add(Me.grp_CP)
        Me.Controls.Add(Me.grp_Materials)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Protection.SetHelpKeyword(Me, "0020")
        Me.hlp_Protection.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ProtectionMaterials"
        Me.hlp_Protection.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Protection materials database"
        Me.grp_Materials.ResumeLayout(False)
        CType(Me.grid_Materials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_CP.ResumeLayout(False)
        CType(Me.pic_CP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_CP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Lambda.ResumeLayout(False)
        CType(Me.pic_Lambda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_Lambda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Rho.ResumeLayout(False)
        CType(Me.pic_Rho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_Rho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Materials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
