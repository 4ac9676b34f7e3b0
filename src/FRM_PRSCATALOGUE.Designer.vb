Imports A3C
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PRSCatalogue
    Inherits System.Windows.Forms.Form

    'Form reremplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PRSCatalogue))
        Me.grp_Series = New System.Windows.Forms.GroupBox
        Me.btn_Series_Modify = New System.Windows.Forms.Button
        Me.btn_Series_Add = New System.Windows.Forms.Button
        Me.btn_Series_Remove = New System.Windows.Forms.Button
        Me.grid_Series = New System.Windows.Forms.DataGridView
        Me.btn_Series_RemoveAll = New System.Windows.Forms.Button
        Me.grp_Profiles = New System.Windows.Forms.GroupBox
        Me.btn_Profiles_Modify = New System.Windows.Forms.Button
        Me.btn_Profiles_Add = New System.Windows.Forms.Button
        Me.btn_Profiles_Remove = New System.Windows.Forms.Button
        Me.grid_Profiles = New System.Windows.Forms.DataGridView
        Me.btn_Profiles_RemoveAll = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.grp_Properties = New System.Windows.Forms.GroupBox
        Me.lbl_NotAvailable = New System.Windows.Forms.Label
        Me.pic_Section = New System.Windows.Forms.PictureBox
        Me.grid_Properties = New System.Windows.Forms.DataGridView
        Me.col_Profile = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_h = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_bf = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_tf = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_tw = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Rc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Serie = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Parameter = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grp_Series.SuspendLayout()
        CType(Me.grid_Series, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Profiles.SuspendLayout()
        CType(Me.grid_Profiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Properties.SuspendLayout()
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grp_Series
        '
        Me.grp_Series.Controls.Add(Me.btn_Series_Modify)
        Me.grp_Series.Controls.Add(Me.btn_Series_Add)
        Me.grp_Series.Controls.Add(Me.btn_Series_Remove)
        Me.grp_Series.Controls.Add(Me.grid_Series)
        Me.grp_Series.Controls.Add(Me.btn_Series_RemoveAll)
        Me.grp_Series.Location = New System.Drawing.Point(17, 16)
        Me.grp_Series.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Series.Name = "grp_Series"
        Me.grp_Series.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Series.Size = New System.Drawing.Size(516, 178)
        Me.grp_Series.TabIndex = 1
        Me.grp_Series.TabStop = False
        Me.grp_Series.Text = "PRS Series"
        '
        'btn_Series_Modify
        '
        Me.btn_Series_Modify.Location = New System.Drawing.Point(128, 138)
        Me.btn_Series_Modify.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Series_Modify.Name = "btn_Series_Modify"
        Me.btn_Series_Modify.Size = New System.Drawing.Size(100, 28)
        Me.btn_Series_Modify.TabIndex = 4
        Me.btn_Series_Modify.Text = "Modify"
        Me.btn_Series_Modify.UseVisualStyleBackColor = True
        '
        'btn_Series_Add
        '
        Me.btn_Series_Add.Location = New System.Drawing.Point(20, 138)
        Me.btn_Series_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Series_Add.Name = "btn_Series_Add"
        Me.btn_Series_Add.Size = New System.Drawing.Size(100, 28)
        Me.btn_Series_Add.TabIndex = 3
        Me.btn_Series_Add.Text = "Add"
        Me.btn_Series_Add.UseVisualStyleBackColor = True
        '
        'btn_Series_Remove
        '
        Me.btn_Series_Remove.Location = New System.Drawing.Point(261, 138)
        Me.btn_Series_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Series_Remove.Name = "btn_Series_Remove"
        Me.btn_Series_Remove.Size = New System.Drawing.Size(100, 28)
        Me.btn_Series_Remove.TabIndex = 5
        Me.btn_Series_Remove.Text = "Remove"
        Me.btn_Series_Remove.UseVisualStyleBackColor = True
        '
        'grid_Series
        '
        Me.grid_Series.AllowUserToAddRows = False
        Me.grid_Series.AllowUserToDeleteRows = False
        Me.grid_Series.AllowUserToResizeColumns = False
        Me.grid_Series.AllowUserToResizeRows = False
        Me.grid_Series.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Series.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_Series.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Series.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_No, Me.col_Serie, Me.col_Description})
        Me.grid_Series.Location = New System.Drawing.Point(20, 27)
        Me.grid_Series.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Series.MultiSelect = False
        Me.grid_Series.Name = "grid_Series"
        Me.grid_Series.RowHeadersVisible = False
        Me.grid_Series.RowTemplate.Height = 24
        Me.grid_Series.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Series.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Series.Size = New System.Drawing.Size(477, 106)
        Me.grid_Series.TabIndex = 2
        '
        'btn_Series_RemoveAll
        '
        Me.btn_Series_RemoveAll.Location = New System.Drawing.Point(369, 138)
        Me.btn_Series_RemoveAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Series_RemoveAll.Name = "btn_Series_RemoveAll"
        Me.btn_Series_RemoveAll.Size = New System.Drawing.Size(128, 28)
        Me.btn_Series_RemoveAll.TabIndex = 6
        Me.btn_Series_RemoveAll.Text = "Remove All"
        Me.btn_Series_RemoveAll.UseVisualStyleBackColor = True
        '
        'grp_Profiles
        '
        Me.grp_Profiles.Controls.Add(Me.btn_Profiles_Modify)
        Me.grp_Profiles.Controls.Add(Me.btn_Profiles_Add)
        Me.grp_Profiles.Controls.Add(Me.btn_Profiles_Remove)
        Me.grp_Profiles.Controls.Add(Me.grid_Profiles)
        Me.grp_Profiles.Controls.Add(Me.btn_Profiles_RemoveAll)
        Me.grp_Profiles.Location = New System.Drawing.Point(17, 202)
        Me.grp_Profiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Profiles.Name = "grp_Profiles"
        Me.grp_Profiles.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Profiles.Size = New System.Drawing.Size(516, 224)
        Me.grp_Profiles.TabIndex = 7
        Me.grp_Profiles.TabStop = False
        Me.grp_Profiles.Text = "PRS Profiles (Serie PRS 1)"
        '
        'btn_Profiles_Modify
        '
        Me.btn_Profiles_Modify.Location = New System.Drawing.Point(128, 180)
        Me.btn_Profiles_Modify.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Profiles_Modify.Name = "btn_Profiles_Modify"
        Me.btn_Profiles_Modify.Size = New System.Drawing.Size(100, 28)
        Me.btn_Profiles_Modify.TabIndex = 10
        Me.btn_Profiles_Modify.Text = "Modify"
        Me.btn_Profiles_Modify.UseVisualStyleBackColor = True
        '
        'btn_Profiles_Add
        '
        Me.btn_Profiles_Add.Location = New System.Drawing.Point(20, 180)
        Me.btn_Profiles_Add.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Profiles_Add.Name = "btn_Profiles_Add"
        Me.btn_Profiles_Add.Size = New System.Drawing.Size(100, 28)
        Me.btn_Profiles_Add.TabIndex = 9
        Me.btn_Profiles_Add.Text = "Add"
        Me.btn_Profiles_Add.UseVisualStyleBackColor = True
        '
        'btn_Profiles_Remove
        '
        Me.btn_Profiles_Remove.Location = New System.Drawing.Point(261, 180)
        Me.btn_Profiles_Remove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Profiles_Remove.Name = "btn_Profiles_Remove"
        Me.btn_Profiles_Remove.Size = New System.Drawing.Size(100, 28)
        Me.btn_Profiles_Remove.TabIndex = 11
        Me.btn_Profiles_Remove.Text = "Remove"
        Me.btn_Profiles_Remove.UseVisualStyleBackColor = True
        '
        'grid_Profiles
        '
        Me.grid_Profiles.AllowUserToAddRows = False
        Me.grid_Profiles.AllowUserToDeleteRows = False
        Me.grid_Profiles.AllowUserToResizeColumns = False
        Me.grid_Profiles.AllowUserToResizeRows = False
        Me.grid_Profiles.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Profiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.grid_Profiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Profiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Profile, Me.col_h, Me.col_bf, Me.col_tf, Me.col_tw, Me.col_Rc})
        Me.grid_Profiles.Location = New System.Drawing.Point(20, 27)
        Me.grid_Profiles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Profiles.Name = "grid_Profiles"
        Me.grid_Profiles.RowHeadersVisible = False
        Me.grid_Profiles.RowTemplate.Height = 24
        Me.grid_Profiles.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Profiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Profiles.Size = New System.Drawing.Size(477, 148)
        Me.grid_Profiles.TabIndex = 8
        '
        'btn_Profiles_RemoveAll
        '
        Me.btn_Profiles_RemoveAll.Location = New System.Drawing.Point(369, 180)
        Me.btn_Profiles_RemoveAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Profiles_RemoveAll.Name = "btn_Profiles_RemoveAll"
        Me.btn_Profiles_RemoveAll.Size = New System.Drawing.Size(128, 28)
        Me.btn_Profiles_RemoveAll.TabIndex = 12
        Me.btn_Profiles_RemoveAll.Text = "Remove All"
        Me.btn_Profiles_RemoveAll.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(717, 438)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 28)
        Me.btn_Cancel.TabIndex = 15
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(609, 438)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'grp_Properties
        '
        Me.grp_Properties.Controls.Add(Me.lbl_NotAvailable)
        Me.grp_Properties.Controls.Add(Me.pic_Section)
        Me.grp_Properties.Controls.Add(Me.grid_Properties)
        Me.grp_Properties.Location = New System.Drawing.Point(541, 16)
        Me.grp_Properties.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Properties.Name = "grp_Properties"
        Me.grp_Properties.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grp_Properties.Size = New System.Drawing.Size(276, 410)
        Me.grp_Properties.TabIndex = 13
        Me.grp_Properties.TabStop = False
        '
        'lbl_NotAvailable
        '
        Me.lbl_NotAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NotAvailable.Location = New System.Drawing.Point(32, 251)
        Me.lbl_NotAvailable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_NotAvailable.Name = "lbl_NotAvailable"
        Me.lbl_NotAvailable.Size = New System.Drawing.Size(212, 62)
        Me.lbl_NotAvailable.TabIndex = 15
        Me.lbl_NotAvailable.Text = "The section drawing is not availablee"
        Me.lbl_NotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_Section
        '
        Me.pic_Section.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Section.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Section.Location = New System.Drawing.Point(20, 175)
        Me.pic_Section.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pic_Section.Name = "pic_Section"
        Me.pic_Section.Size = New System.Drawing.Size(237, 217)
        Me.pic_Section.TabIndex = 0
        Me.pic_Section.TabStop = False
        '
        'grid_Properties
        '
        Me.grid_Properties.AllowUserToAddRows = False
        Me.grid_Properties.AllowUserToDeleteRows = False
        Me.grid_Properties.AllowUserToResizeColumns = False
        Me.grid_Properties.AllowUserToResizeRows = False
        Me.grid_Properties.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grid_Properties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Properties.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Parameter, Me.col_Value})
        Me.grid_Properties.Location = New System.Drawing.Point(20, 27)
        Me.grid_Properties.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grid_Properties.MultiSelect = False
        Me.grid_Properties.Name = "grid_Properties"
        Me.grid_Properties.RowHeadersVisible = False
        Me.grid_Properties.RowTemplate.Height = 24
        Me.grid_Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Properties.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Properties.Size = New System.Drawing.Size(237, 132)
        Me.grid_Properties.TabIndex = 14
        Me.grid_Properties.TabStop = False
        '
        'col_Profile
        '
        Me.col_Profile.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col_Profile.DefaultCellStyle = DataGridViewCellStyle9
        Me.col_Profile.FillWeight = 25.0!
        Me.col_Profile.HeaderText = "Name"
        Me.col_Profile.Name = "col_Profile"
        Me.col_Profile.ReadOnly = True
        Me.col_Profile.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Profile.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_h
        '
        Me.col_h.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_h.DefaultCellStyle = DataGridViewCellStyle10
        Me.col_h.FillWeight = 15.0!
        Me.col_h.HeaderText = "h (mm)"
        Me.col_h.Name = "col_h"
        Me.col_h.ReadOnly = True
        Me.col_h.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_h.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_h.Width = 58
        '
        'col_bf
        '
        Me.col_bf.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_bf.DefaultCellStyle = DataGridViewCellStyle11
        Me.col_bf.FillWeight = 15.0!
        Me.col_bf.HeaderText = "bf (mm)"
        Me.col_bf.Name = "col_bf"
        Me.col_bf.ReadOnly = True
        Me.col_bf.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_bf.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_tf
        '
        Me.col_tf.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_tf.DefaultCellStyle = DataGridViewCellStyle12
        Me.col_tf.FillWeight = 15.0!
        Me.col_tf.HeaderText = "tf (mm)"
        Me.col_tf.Name = "col_tf"
        Me.col_tf.ReadOnly = True
        Me.col_tf.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_tf.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_tw
        '
        Me.col_tw.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_tw.DefaultCellStyle = DataGridViewCellStyle13
        Me.col_tw.FillWeight = 15.0!
        Me.col_tw.HeaderText = "tw (mm)"
        Me.col_tw.Name = "col_tw"
        Me.col_tw.ReadOnly = True
        Me.col_tw.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_tw.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_tw.Width = 63
        '
        'col_Rc
        '
        Me.col_Rc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Rc.DefaultCellStyle = DataGridViewCellStyle14
        Me.col_Rc.FillWeight = 15.0!
        Me.col_Rc.HeaderText = "r (mm)"
        Me.col_Rc.Name = "col_Rc"
        Me.col_Rc.ReadOnly = True
        Me.col_Rc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Rc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col_Rc.Width = 55
        '
        'col_No
        '
        Me.col_No.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_No.DefaultCellStyle = DataGridViewCellStyle15
        Me.col_No.FillWeight = 10.0!
        Me.col_No.HeaderText = "No."
        Me.col_No.Name = "col_No"
        Me.col_No.ReadOnly = True
        Me.col_No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Serie
        '
        Me.col_Serie.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col_Serie.DefaultCellStyle = DataGridViewCellStyle16
        Me.col_Serie.FillWeight = 30.0!
        Me.col_Serie.HeaderText = "Serie"
        Me.col_Serie.Name = "col_Serie"
        Me.col_Serie.ReadOnly = True
        Me.col_Serie.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Serie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Description
        '
        Me.col_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col_Description.DefaultCellStyle = DataGridViewCellStyle17
        Me.col_Description.FillWeight = 60.0!
        Me.col_Description.HeaderText = "Description"
        Me.col_Description.Name = "col_Description"
        Me.col_Description.ReadOnly = True
        Me.col_Description.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Description.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Parameter
        '
        Me.col_Parameter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col_Parameter.DefaultCellStyle = DataGridViewCellStyle18
        Me.col_Parameter.FillWeight = 50.0!
        Me.col_Parameter.HeaderText = "Parameter"
        Me.col_Parameter.Name = "col_Parameter"
        Me.col_Parameter.ReadOnly = True
        Me.col_Parameter.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Parameter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Value
        '
        Me.col_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col_Value.DefaultCellStyle = DataGridViewCellStyle4
        Me.col_Value.FillWeight = 50.0!
        Me.col_Value.HeaderText = "Value"
        Me.col_Value.Name = "col_Value"
        Me.col_Value.ReadOnly = True
        Me.col_Value.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frm_PRSCatalogue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 481)
        Me.Controls.Add(Me.grp_Properties)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_Profiles)
        Me.Controls.Add(Me.grp_Series)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(ComponentResourceManager.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_PRSCatalogue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PRS Catalogue"
        Me.grp_Series.ResumeLayout(False)
        CType(Me.grid_Series, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Profiles.ResumeLayout(False)
        CType(Me.grid_Profiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Properties.ResumeLayout(False)
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_Series As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Profiles As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents grid_Profiles As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Profiles_RemoveAll As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Series_Add As System.Windows.Forms.Button
    Friend WithEvents btn_Series_Remove As System.Windows.Forms.Button
    Friend WithEvents grid_Series As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Series_RemoveAll As System.Windows.Forms.Button
    Friend WithEvents btn_Profiles_Add As System.Windows.Forms.Button
    Friend WithEvents btn_Profiles_Remove As System.Windows.Forms.Button
    Friend WithEvents pic_Section As System.Windows.Forms.PictureBox
    Friend WithEvents grp_Properties As System.Windows.Forms.GroupBox
    Friend WithEvents grid_Properties As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Series_Modify As System.Windows.Forms.Button
    Friend WithEvents btn_Profiles_Modify As System.Windows.Forms.Button
    Friend WithEvents lbl_NotAvailable As System.Windows.Forms.Label
    Friend WithEvents col_Profile As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_h As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_bf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_tf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_tw As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Rc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Serie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Parameter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Value As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
