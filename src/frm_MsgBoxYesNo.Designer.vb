Imports A3C
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MsgBoxYesNo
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
        Me.btn_Yes = New System.Windows.Forms.Button()
        Me.btn_No = New System.Windows.Forms.Button()
        Me.lbl_Msgbox_Question = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Yes
        '
        Me.btn_Yes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btn_Yes.Location = New System.Drawing.Point(161, 96)
        Me.btn_Yes.Name = "btn_Yes"
        Me.btn_Yes.Size = New System.Drawing.Size(75, 23)
        Me.btn_Yes.TabIndex = 0
        Me.btn_Yes.Text = "&Yes"
        Me.btn_Yes.UseVisualStyleBackColor = True
        '
        'btn_No
        '
        Me.btn_No.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btn_No.Location = New System.Drawing.Point(247, 96)
        Me.btn_No.Name = "btn_No"
        Me.btn_No.Size = New System.Drawing.Size(75, 23)
        Me.btn_No.TabIndex = 3
        Me.btn_No.Text = "&No"
        Me.btn_No.UseVisualStyleBackColor = True
        '
        'lbl_Msgbox_Question
        '
        Me.lbl_Msgbox_Question.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Msgbox_Question.Location = New System.Drawing.Point(28, 24)
        Me.lbl_Msgbox_Question.Name = "lbl_Msgbox_Question"
        Me.lbl_Msgbox_Question.Size = New System.Drawing.Size(285, 46)
        Me.lbl_Msgbox_Question.TabIndex = 2
        Me.lbl_Msgbox_Question.Text = "lbl_Msgbox_Question"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.lbl_Msgbox_Question)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(334, 90)
        Me.Panel1.TabIndex = 1
        '
        'frm_MsgBoxYesNo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_No
        Me.ClientSize = New System.Drawing.Size(334, 131)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_No)
        Me.Controls.Add(Me.btn_Yes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_MsgBoxYesNo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_MsgBoxYesNo"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Yes As System.Windows.Forms.Button
    Friend WithEvents btn_No As System.Windows.Forms.Button
    Friend WithEvents lbl_Msgbox_Question As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
