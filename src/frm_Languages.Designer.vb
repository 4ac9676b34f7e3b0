<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Languages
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Languages))
        Me.grp_Interface = New System.Windows.Forms.GroupBox
        Me.cmb_GoToInterface = New System.Windows.Forms.ComboBox
        Me.lbl_GoToInterface = New System.Windows.Forms.Label
        Me.grid_Interface = New System.Windows.Forms.DataGridView
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_Default = New System.Windows.Forms.Button
        Me.grp_Sheet = New System.Windows.Forms.GroupBox
        Me.cmb_GoToSheet = New System.Windows.Forms.ComboBox
        Me.lbl_GoToSheet = New System.Windows.Forms.Label
        Me.grid_Sheet = New System.Windows.Forms.DataGridView
        Me.grp_Default = New System.Windows.Forms.GroupBox
        Me.col_InterfaceBloc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_InterfaceEnglish = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_InterfaceUser = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_SheetBloc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_SheetEnglish = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_SheetUser = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grp_Interface.SuspendLayout()
        CType(Me.grid_Interface, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Sheet.SuspendLayout()
        CType(Me.grid_Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Default.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Interface
        '
        Me.grp_Interface.Controls.Add(Me.cmb_GoToInterface)
        Me.grp_Interface.Controls.Add(Me.lbl_GoToInterface)
        Me.grp_Interface.Controls.Add(Me.grid_Interface)
        Me.grp_Interface.Location = New System.Drawing.Point(12, 12)
        Me.grp_Interface.Name = "grp_Interface"
        Me.grp_Interface.Size = New System.Drawing.Size(994, 296)
        Me.grp_Interface.TabIndex = 1
        Me.grp_Interface.TabStop = False
        Me.grp_Interface.Text = "GUI language"
        '
        'cmb_GoToInterface
        '
        Me.cmb_GoToInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GoToInterface.FormattingEnabled = True
        Me.cmb_GoToInterface.Location = New System.Drawing.Point(98, 19)
        Me.cmb_GoToInterface.Name = "cmb_GoToInterface"
        Me.cmb_GoToInterface.Size = New System.Drawing.Size(242, 21)
        Me.cmb_GoToInterface.TabIndex = 4
        '
        'lbl_GoToInterface
        '
        Me.lbl_GoToInterface.AutoSize = True
        Me.lbl_GoToInterface.Location = New System.Drawing.Point(19, 22)
        Me.lbl_GoToInterface.Name = "lbl_GoToInterface"
        Me.lbl_GoToInterface.Size = New System.Drawing.Size(33, 13)
        Me.lbl_GoToInterface.TabIndex = 3
        Me.lbl_GoToInterface.Text = "Go to"
        '
        'grid_Interface
        '
        Me.grid_Interface.AllowUserToAddRows = False
        Me.grid_Interface.AllowUserToDeleteRows = False
        Me.grid_Interface.AllowUserToResizeColumns = False
        Me.grid_Interface.AllowUserToResizeRows = False
        Me.grid_Interface.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Interface.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grid_Interface.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Interface.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_InterfaceBloc, Me.col_InterfaceEnglish, Me.col_InterfaceUser})
        Me.grid_Interface.GridColor = System.Drawing.SystemColors.Control
        Me.grid_Interface.Location = New System.Drawing.Point(19, 46)
        Me.grid_Interface.MultiSelect = False
        Me.grid_Interface.Name = "grid_Interface"
        Me.grid_Interface.RowHeadersVisible = False
        Me.grid_Interface.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grid_Interface.RowTemplate.Height = 24
        Me.grid_Interface.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid_Interface.Size = New System.Drawing.Size(958, 237)
        Me.grid_Interface.TabIndex = 2
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(850, 685)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(931, 685)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 7
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_Default
        '
        Me.btn_Default.Location = New System.Drawing.Point(19, 19)
        Me.btn_Default.Name = "btn_Default"
        Me.btn_Default.Size = New System.Drawing.Size(958, 23)
        Me.btn_Default.TabIndex = 6
        Me.btn_Default.Text = "Reset with default language"
        Me.btn_Default.UseVisualStyleBackColor = True
        '
        'grp_Sheet
        '
        Me.grp_Sheet.Controls.Add(Me.cmb_GoToSheet)
        Me.grp_Sheet.Controls.Add(Me.lbl_GoToSheet)
        Me.grp_Sheet.Controls.Add(Me.grid_Sheet)
        Me.grp_Sheet.Location = New System.Drawing.Point(12, 314)
        Me.grp_Sheet.Name = "grp_Sheet"
        Me.grp_Sheet.Size = New System.Drawing.Size(994, 303)
        Me.grp_Sheet.TabIndex = 3
        Me.grp_Sheet.TabStop = False
        Me.grp_Sheet.Text = "Calculation sheet language"
        '
        'cmb_GoToSheet
        '
        Me.cmb_GoToSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GoToSheet.FormattingEnabled = True
        Me.cmb_GoToSheet.Location = New System.Drawing.Point(98, 19)
        Me.cmb_GoToSheet.Name = "cmb_GoToSheet"
        Me.cmb_GoToSheet.Size = New System.Drawing.Size(242, 21)
        Me.cmb_GoToSheet.TabIndex = 6
        '
        'lbl_GoToSheet
        '
        Me.lbl_GoToSheet.AutoSize = True
        Me.lbl_GoToSheet.Location = New System.Drawing.Point(19, 22)
        Me.lbl_GoToSheet.Name = "lbl_GoToSheet"
        Me.lbl_GoToSheet.Size = New System.Drawing.Size(33, 13)
        Me.lbl_GoToSheet.TabIndex = 5
        Me.lbl_GoToSheet.Text = "Go to"
        '
        'grid_Sheet
        '
        Me.grid_Sheet.AllowUserToAddRows = False
        Me.grid_Sheet.AllowUserToDeleteRows = False
        Me.grid_Sheet.AllowUserToResizeColumns = False
        Me.grid_Sheet.AllowUserToResizeRows = False
        Me.grid_Sheet.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Sheet.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grid_Sheet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid_Sheet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_SheetBloc, Me.col_SheetEnglish, Me.col_SheetUser})
        Me.grid_Sheet.GridColor = System.Drawing.SystemColors.Control
        Me.grid_Sheet.Location = New System.Drawing.Point(19, 48)
        Me.grid_Sheet.MultiSelect = False
        Me.grid_Sheet.Name = "grid_Sheet"
        Me.grid_Sheet.RowHeadersVisible = False
        Me.grid_Sheet.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grid_Sheet.RowTemplate.Height = 24
        Me.grid_Sheet.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grid_Sheet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grid_Sheet.Size = New System.Drawing.Size(958, 236)
        Me.grid_Sheet.TabIndex = 4
        '
        'grp_Default
        '
        Me.grp_Default.Controls.Add(Me.btn_Default)
        Me.grp_Default.Location = New System.Drawing.Point(12, 623)
        Me.grp_Default.Name = "grp_Default"
        Me.grp_Default.Size = New System.Drawing.Size(994, 56)
        Me.grp_Default.TabIndex = 5
        Me.grp_Default.TabStop = False
        Me.grp_Default.Text = "Default language"
        '
        'col_InterfaceBloc
        '
        Me.col_InterfaceBloc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_InterfaceBloc.FillWeight = 20.0!
        Me.col_InterfaceBloc.HeaderText = "Bloc name"
        Me.col_InterfaceBloc.Name = "col_InterfaceBloc"
        Me.col_InterfaceBloc.ReadOnly = True
        Me.col_InterfaceBloc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_InterfaceBloc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_InterfaceEnglish
        '
        Me.col_InterfaceEnglish.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        Me.col_InterfaceEnglish.DefaultCellStyle = DataGridViewCellStyle2
        Me.col_InterfaceEnglish.FillWeight = 40.0!
        Me.col_InterfaceEnglish.HeaderText = "English"
        Me.col_InterfaceEnglish.Name = "col_InterfaceEnglish"
        Me.col_InterfaceEnglish.ReadOnly = True
        Me.col_InterfaceEnglish.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_InterfaceEnglish.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_InterfaceUser
        '
        Me.col_InterfaceUser.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_InterfaceUser.FillWeight = 40.0!
        Me.col_InterfaceUser.HeaderText = "User language"
        Me.col_InterfaceUser.Name = "col_InterfaceUser"
        Me.col_InterfaceUser.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_InterfaceUser.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_SheetBloc
        '
        Me.col_SheetBloc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_SheetBloc.FillWeight = 20.0!
        Me.col_SheetBloc.HeaderText = "Bloc name"
        Me.col_SheetBloc.Name = "col_SheetBloc"
        Me.col_SheetBloc.ReadOnly = True
        Me.col_SheetBloc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_SheetBloc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_SheetEnglish
        '
        Me.col_SheetEnglish.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        Me.col_SheetEnglish.DefaultCellStyle = DataGridViewCellStyle5
        Me.col_SheetEnglish.FillWeight = 40.0!
        Me.col_SheetEnglish.HeaderText = "English"
        Me.col_SheetEnglish.Name = "col_SheetEnglish"
        Me.col_SheetEnglish.ReadOnly = True
        Me.col_SheetEnglish.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_SheetEnglish.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_SheetUser
        '
        Me.col_SheetUser.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_SheetUser.FillWeight = 40.0!
        Me.col_SheetUser.HeaderText = "User language"
        Me.col_SheetUser.Name = "col_SheetUser"
        Me.col_SheetUser.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_SheetUser.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frm_Languages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 716)
        Me.Controls.Add(Me.grp_Sheet)
        Me.Controls.Add(Me.grp_Default)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Interface)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Languages"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customize the GUI language and the Calculation sheet language"
        Me.grp_Interface.ResumeLayout(False)
        Me.grp_Interface.PerformLayout()
        CType(Me.grid_Interface, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Sheet.ResumeLayout(False)
        Me.grp_Sheet.PerformLayout()
        CType(Me.grid_Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Default.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_Interface As System.Windows.Forms.GroupBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_Default As System.Windows.Forms.Button
    Friend WithEvents grp_Sheet As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Default As System.Windows.Forms.GroupBox
    Friend WithEvents grid_Interface As System.Windows.Forms.DataGridView
    Friend WithEvents grid_Sheet As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_GoToInterface As System.Windows.Forms.Label
    Friend WithEvents cmb_GoToInterface As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_GoToSheet As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_GoToSheet As System.Windows.Forms.Label
    Friend WithEvents col_InterfaceBloc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_InterfaceEnglish As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_InterfaceUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_SheetBloc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_SheetEnglish As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_SheetUser As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
