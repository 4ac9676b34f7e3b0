' Fenêtre de la fiche de calculs : contrôles (barre d'outils, liste des titres, zone des pages).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CalculationSheet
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.Btn_NavPane = New System.Windows.Forms.ToolStripButton()
        Me.Btn_First = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Previous = New System.Windows.Forms.ToolStripButton()
        Me.Lbl_Page = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_Next = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Last = New System.Windows.Forms.ToolStripButton()
        Me.Cmb_Zoom = New System.Windows.Forms.ToolStripComboBox()
        Me.Btn_Print = New System.Windows.Forms.ToolStripButton()
        Me.Btn_ToPDF = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Close = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Perso = New System.Windows.Forms.ToolStripButton()
        Me.Split_Sheet = New System.Windows.Forms.SplitContainer()
        Me.Lst_Titles = New System.Windows.Forms.ListBox()
        Me.Pnl_Page = New System.Windows.Forms.Panel()
        Me.Pic_Page = New System.Windows.Forms.PictureBox()
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.Toolbar.SuspendLayout()
        CType(Me.Split_Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Sheet.Panel1.SuspendLayout()
        Me.Split_Sheet.Panel2.SuspendLayout()
        Me.Split_Sheet.SuspendLayout()
        Me.Pnl_Page.SuspendLayout()
        CType(Me.Pic_Page, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Toolbar
        '
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_NavPane, Me.Btn_First, Me.Btn_Previous, Me.Lbl_Page, Me.Btn_Next, Me.Btn_Last, Me.Cmb_Zoom, Me.Btn_Print, Me.Btn_ToPDF, Me.Btn_Perso, Me.Btn_Close})
        Me.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar.Name = "Toolbar"
        Me.Toolbar.Size = New System.Drawing.Size(884, 25)
        Me.Toolbar.TabIndex = 0
        '
        'Btn_NavPane
        '
        Me.Btn_NavPane.CheckOnClick = True
        Me.Btn_NavPane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_NavPane.Name = "Btn_NavPane"
        Me.Btn_NavPane.Text = "Contents"
        '
        'Btn_First
        '
        Me.Btn_First.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_First.Name = "Btn_First"
        Me.Btn_First.Text = "|<"
        '
        'Btn_Previous
        '
        Me.Btn_Previous.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_Previous.Name = "Btn_Previous"
        Me.Btn_Previous.Text = "<"
        '
        'Lbl_Page
        '
        Me.Lbl_Page.Name = "Lbl_Page"
        Me.Lbl_Page.Text = "1 / 1"
        '
        'Btn_Next
        '
        Me.Btn_Next.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_Next.Name = "Btn_Next"
        Me.Btn_Next.Text = ">"
        '
        'Btn_Last
        '
        Me.Btn_Last.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_Last.Name = "Btn_Last"
        Me.Btn_Last.Text = ">|"
        '
        'Cmb_Zoom
        '
        Me.Cmb_Zoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Zoom.Items.AddRange(New Object() {"50 %", "75 %", "100 %", "125 %", "150 %", "200 %"})
        Me.Cmb_Zoom.Name = "Cmb_Zoom"
        Me.Cmb_Zoom.Size = New System.Drawing.Size(75, 25)
        '
        'Btn_Print
        '
        Me.Btn_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_Print.Name = "Btn_Print"
        Me.Btn_Print.Text = "Print"
        '
        'Btn_ToPDF
        '
        Me.Btn_ToPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_ToPDF.Name = "Btn_ToPDF"
        Me.Btn_ToPDF.Text = "PDF"
        '
        'Btn_Perso
        '
        Me.Btn_Perso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_Perso.Name = "Btn_Perso"
        Me.Btn_Perso.Text = "Custom"
        '
        'Btn_Close
        '
        Me.Btn_Close.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Close.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Text = "Close"
        '
        'Split_Sheet
        '
        Me.Split_Sheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Sheet.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Sheet.Location = New System.Drawing.Point(0, 25)
        Me.Split_Sheet.Name = "Split_Sheet"
        Me.Split_Sheet.Panel1.Controls.Add(Me.Lst_Titles)
        Me.Split_Sheet.Panel2.Controls.Add(Me.Pnl_Page)
        Me.Split_Sheet.Size = New System.Drawing.Size(884, 636)
        Me.Split_Sheet.SplitterDistance = 220
        Me.Split_Sheet.TabIndex = 1
        '
        'Lst_Titles
        '
        Me.Lst_Titles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lst_Titles.IntegralHeight = False
        Me.Lst_Titles.Name = "Lst_Titles"
        Me.Lst_Titles.TabIndex = 0
        '
        'Pnl_Page
        '
        Me.Pnl_Page.AutoScroll = True
        Me.Pnl_Page.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Pnl_Page.Controls.Add(Me.Pic_Page)
        Me.Pnl_Page.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pnl_Page.Name = "Pnl_Page"
        Me.Pnl_Page.TabIndex = 0
        '
        'Pic_Page
        '
        Me.Pic_Page.BackColor = System.Drawing.Color.White
        Me.Pic_Page.Location = New System.Drawing.Point(10, 10)
        Me.Pic_Page.Name = "Pic_Page"
        Me.Pic_Page.Size = New System.Drawing.Size(595, 842)
        Me.Pic_Page.TabStop = False
        '
        'PrintDoc
        '
        Me.PrintDoc.DocumentName = "Calculation sheet"
        '
        'frm_CalculationSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 661)
        Me.Controls.Add(Me.Split_Sheet)
        Me.Controls.Add(Me.Toolbar)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_CalculationSheet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calculation sheet"
        Me.Toolbar.ResumeLayout(False)
        Me.Toolbar.PerformLayout()
        Me.Split_Sheet.Panel1.ResumeLayout(False)
        Me.Split_Sheet.Panel2.ResumeLayout(False)
        CType(Me.Split_Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Sheet.ResumeLayout(False)
        Me.Pnl_Page.ResumeLayout(False)
        CType(Me.Pic_Page, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_NavPane As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_First As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Previous As System.Windows.Forms.ToolStripButton
    Friend WithEvents Lbl_Page As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_Next As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Last As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cmb_Zoom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Btn_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ToPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Close As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Perso As System.Windows.Forms.ToolStripButton
    Friend WithEvents Split_Sheet As System.Windows.Forms.SplitContainer
    Friend WithEvents Lst_Titles As System.Windows.Forms.ListBox
    Friend WithEvents Pnl_Page As System.Windows.Forms.Panel
    Friend WithEvents Pic_Page As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
End Class
