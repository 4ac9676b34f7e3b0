<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_FirstWindow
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FirstWindow))
        Me.ilst_Sections = New System.Windows.Forms.ImageList(Me.components)
        Me.tab_Main = New System.Windows.Forms.TabControl
        Me.tab_RecentFiles = New System.Windows.Forms.TabPage
        Me.tab_New = New System.Windows.Forms.TabPage
        Me.tab_Open = New System.Windows.Forms.TabPage
        Me.lstv_Sections = New System.Windows.Forms.ListView
        Me.grid_Files = New System.Windows.Forms.DataGridView
        Me.col_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Date = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_Size = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_OK = New System.Windows.Forms.Button
        Me.tab_Main.SuspendLayout()
        CType(Me.grid_Files, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ilst_Sections
        '
        Me.ilst_Sections.ImageStream = CType(resources.GetObject("ilst_Sections.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilst_Sections.TransparentColor = System.Drawing.Color.Transparent
        Me.ilst_Sections.Images.SetKeyName(0, "Acier_I_24.ico")
        Me.ilst_Sections.Images.SetKeyName(1, "Acier_CHS_24.ico")
        Me.ilst_Sections.Images.SetKeyName(2, "Acier_SHS_24.ico")
        Me.ilst_Sections.Images.SetKeyName(3, "Acier_RHS_24.ico")
        Me.ilst_Sections.Images.SetKeyName(4, "Mixte_Total_I_24.ico")
        Me.ilst_Sections.Images.SetKeyName(5, "Mixte_Partiel_I_24.ico")
        Me.ilst_Sections.Images.SetKeyName(6, "Mixte_Circular_I_24.ico")
        Me.ilst_Sections.Images.SetKeyName(7, "Mixte_CHS_I_24.ico")
        '
        'tab_Main
        '
        Me.tab_Main.Controls.Add(Me.tab_RecentFiles)
        Me.tab_Main.Controls.Add(Me.tab_New)
        Me.tab_Main.Controls.Add(Me.tab_Open)
        Me.tab_Main.ItemSize = New System.Drawing.Size(73, 18)
        Me.tab_Main.Location = New System.Drawing.Point(12, 12)
        Me.tab_Main.Multiline = True
        Me.tab_Main.Name = "tab_Main"
        Me.tab_Main.SelectedIndex = 0
        Me.tab_Main.Size = New System.Drawing.Size(356, 23)
        Me.tab_Main.TabIndex = 1
        '
        'tab_RecentFiles
        '
        Me.tab_RecentFiles.Location = New System.Drawing.Point(4, 22)
        Me.tab_RecentFiles.Name = "tab_RecentFiles"
        Me.tab_RecentFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_RecentFiles.Size = New System.Drawing.Size(348, 0)
        Me.tab_RecentFiles.TabIndex = 1
        Me.tab_RecentFiles.Text = "Recent Files"
        Me.tab_RecentFiles.UseVisualStyleBackColor = True
        '
        'tab_New
        '
        Me.tab_New.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_New.Location = New System.Drawing.Point(4, 22)
        Me.tab_New.Name = "tab_New"
        Me.tab_New.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_New.Size = New System.Drawing.Size(348, 0)
        Me.tab_New.TabIndex = 0
        Me.tab_New.Text = "New Section"
        Me.tab_New.UseVisualStyleBackColor = True
        '
        'tab_Open
        '
        Me.tab_Open.Location = New System.Drawing.Point(4, 22)
        Me.tab_Open.Name = "tab_Open"
        Me.tab_Open.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Open.Size = New System.Drawing.Size(348, 0)
        Me.tab_Open.TabIndex = 2
        Me.tab_Open.Text = "Open Files"
        Me.tab_Open.UseVisualStyleBackColor = True
        '
        'lstv_Sections
        '
        Me.lstv_Sections.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstv_Sections.FullRowSelect = True
        Me.lstv_Sections.HideSelection = False
        Me.lstv_Sections.LargeImageList = Me.ilst_Sections
        Me.lstv_Sections.Location = New System.Drawing.Point(12, 32)
        Me.lstv_Sections.MultiSelect = False
        Me.lstv_Sections.Name = "lstv_Sections"
        Me.lstv_Sections.Scrollable = False
        Me.lstv_Sections.Size = New System.Drawing.Size(363, 273)
        Me.lstv_Sections.SmallImageList = Me.ilst_Sections
        Me.lstv_Sections.TabIndex = 2
        Me.lstv_Sections.UseCompatibleStateImageBehavior = False
        Me.lstv_Sections.View = System.Windows.Forms.View.List
        '
        'grid_Files
        '
        Me.grid_Files.AllowUserToAddRows = False
        Me.grid_Files.AllowUserToDeleteRows = False
        Me.grid_Files.AllowUserToResizeColumns = False
        Me.grid_Files.AllowUserToResizeRows = False
        Me.grid_Files.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grid_Files.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.grid_Files.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grid_Files.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Name, Me.col_Date, Me.col_Size})
        Me.grid_Files.GridColor = System.Drawing.SystemColors.Window
        Me.grid_Files.Location = New System.Drawing.Point(12, 32)
        Me.grid_Files.MultiSelect = False
        Me.grid_Files.Name = "grid_Files"
        Me.grid_Files.ReadOnly = True
        Me.grid_Files.RowHeadersVisible = False
        Me.grid_Files.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grid_Files.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid_Files.Size = New System.Drawing.Size(363, 273)
        Me.grid_Files.TabIndex = 4
        '
        'col_Name
        '
        Me.col_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Name.FillWeight = 55.0!
        Me.col_Name.HeaderText = "Name"
        Me.col_Name.Name = "col_Name"
        Me.col_Name.ReadOnly = True
        Me.col_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Date
        '
        Me.col_Date.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Date.DefaultCellStyle = DataGridViewCellStyle14
        Me.col_Date.FillWeight = 25.0!
        Me.col_Date.HeaderText = "Date"
        Me.col_Date.Name = "col_Date"
        Me.col_Date.ReadOnly = True
        Me.col_Date.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Date.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'col_Size
        '
        Me.col_Size.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.col_Size.DefaultCellStyle = DataGridViewCellStyle15
        Me.col_Size.FillWeight = 20.0!
        Me.col_Size.HeaderText = "Size"
        Me.col_Size.Name = "col_Size"
        Me.col_Size.ReadOnly = True
        Me.col_Size.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_Size.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(153, 311)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 5
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'Frm_FirstWindow
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 343)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grid_Files)
        Me.Controls.Add(Me.lstv_Sections)
        Me.Controls.Add(Me.tab_Main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_FirstWindow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open a project"
        Me.tab_Main.ResumeLayout(False)
        CType(Me.grid_Files, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ilst_Sections As System.Windows.Forms.ImageList
    Friend WithEvents tab_Main As System.Windows.Forms.TabControl
    Friend WithEvents tab_New As System.Windows.Forms.TabPage
    Friend WithEvents tab_RecentFiles As System.Windows.Forms.TabPage
    Friend WithEvents lstv_Sections As System.Windows.Forms.ListView
    Friend WithEvents tab_Open As System.Windows.Forms.TabPage
    Friend WithEvents grid_Files As System.Windows.Forms.DataGridView
    Friend WithEvents col_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Size As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_OK As System.Windows.Forms.Button
End Class
