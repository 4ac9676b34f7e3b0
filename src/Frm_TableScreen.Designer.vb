<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_TableScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_TableScreen))
        Me.img_Main = New System.Windows.Forms.PictureBox()
        Me.etq_Table = New System.Windows.Forms.Label()
        Me.Pgb_Table = New System.Windows.Forms.ProgressBar()
        Me.MyBackGWork = New System.ComponentModel.BackgroundWorker()
        CType(Me.img_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'img_Main
        '
        Me.img_Main.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.img_Main.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Main.Location = New System.Drawing.Point(12, 12)
        Me.img_Main.Name = "img_Main"
        Me.img_Main.Size = New System.Drawing.Size(613, 199)
        Me.img_Main.TabIndex = 0
        Me.img_Main.TabStop = False
        '
        'etq_Table
        '
        Me.etq_Table.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Table.Location = New System.Drawing.Point(25, 161)
        Me.etq_Table.Name = "etq_Table"
        Me.etq_Table.Size = New System.Drawing.Size(587, 24)
        Me.etq_Table.TabIndex = 1
        Me.etq_Table.Text = "Label1"
        Me.etq_Table.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Pgb_Table
        '
        Me.Pgb_Table.Location = New System.Drawing.Point(29, 188)
        Me.Pgb_Table.Name = "Pgb_Table"
        Me.Pgb_Table.Size = New System.Drawing.Size(583, 15)
        Me.Pgb_Table.TabIndex = 2
        '
        'MyBackGWork
        '
        '
        'Frm_TableScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 223)
        Me.Controls.Add(Me.Pgb_Table)
        Me.Controls.Add(Me.etq_Table)
        Me.Controls.Add(Me.img_Main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_TableScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tables A3C"
        CType(Me.img_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents img_Main As System.Windows.Forms.PictureBox
    Friend WithEvents etq_Table As System.Windows.Forms.Label
    Friend WithEvents Pgb_Table As System.Windows.Forms.ProgressBar
    Friend WithEvents MyBackGWork As System.ComponentModel.BackgroundWorker
End Class
