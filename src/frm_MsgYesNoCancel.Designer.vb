Imports A3C
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MsgYesNoCancel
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
        Me.lbl_Msgbox_Question = New System.Windows.Forms.Label()
        Me.btn_No = New System.Windows.Forms.Button()
        Me.btn_Yes = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_Msgbox_Question
        '
        Me.lbl_Msgbox_Question.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Msgbox_Question.Location = New System.Drawing.Point(12, 18)
        Me.lbl_Msgbox_Question.Name = "lbl_Msgbox_Question"
        Me.lbl_Msgbox_Question.Size = New System.Drawing.Size(350, 53)
        Me.lbl_Msgbox_Question.TabIndex = 1
        Me.lbl_Msgbox_Question.Text = "lbl_Msgbox_Question"
        '
        'btn_No
        '
        Me.btn_No.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btn_No.Location = New System.Drawing.Point(206, 83)
        Me.btn_No.Name = "btn_No"
        Me.btn_No.Size = New System.Drawing.Size(75, 23)
        Me.btn_No.TabIndex = 2
        Me.btn_No.Text = "&No"
        Me.btn_No.UseVisualStyleBackColor = True
        '
        'btn_Yes
        '
        Me.btn_Yes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btn_Yes.Location = New System.Drawing.Point(125, 83)
        Me.btn_Yes.Name = "btn_Yes"
        Me.btn_Yes.Size = New System.Drawing.Size(75, 23)
        Me.btn_Yes.TabIndex = 0
        Me.btn_Yes.Text = "&Yes"
        Me.btn_Yes.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(287, 83)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_MsgYesNoCancel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(374, 118)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_Msgbox_Question)
        Me.Controls.Add(Me.btn_No)
        Me.Controls.Add(Me.btn_Yes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_MsgYesNoCancel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_MsgYesNoCancel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Msgbox_Question As System.Windows.Forms.Label
    Friend WithEvents btn_No As System.Windows.Forms.Button
    Friend WithEvents btn_Yes As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
