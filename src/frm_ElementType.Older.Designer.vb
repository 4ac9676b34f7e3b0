<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ElementType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ElementType))
        Me.grp_ElementType = New System.Windows.Forms.GroupBox()
        Me.rbtn_Fully = New System.Windows.Forms.RadioButton()
        Me.rbtn_Partially = New System.Windows.Forms.RadioButton()
        Me.rbtn_Steel = New System.Windows.Forms.RadioButton()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.grp_ElementType.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_ElementType
        '
        Me.grp_ElementType.Controls.Add(Me.rbtn_Fully)
        Me.grp_ElementType.Controls.Add(Me.rbtn_Partially)
        Me.grp_ElementType.Controls.Add(Me.rbtn_Steel)
        Me.grp_ElementType.Location = New System.Drawing.Point(12, 12)
        Me.grp_ElementType.Name = "grp_ElementType"
        Me.grp_ElementType.Size = New System.Drawing.Size(323, 109)
        Me.grp_ElementType.TabIndex = 1
        Me.grp_ElementType.TabStop = False
        Me.grp_ElementType.Text = "Element type"
        '
        'rbtn_Fully
        '
        Me.rbtn_Fully.AutoSize = True
        Me.rbtn_Fully.Location = New System.Drawing.Point(28, 70)
        Me.rbtn_Fully.Name = "rbtn_Fully"
        Me.rbtn_Fully.Size = New System.Drawing.Size(254, 17)
        Me.rbtn_Fully.TabIndex = 4
        Me.rbtn_Fully.Text = "Fully encased composite steel - concrete column"
        Me.rbtn_Fully.UseVisualStyleBackColor = True
        '
        'rbtn_Partially
        '
        Me.rbtn_Partially.AutoSize = True
        Me.rbtn_Partially.Location = New System.Drawing.Point(28, 47)
        Me.rbtn_Partially.Name = "rbtn_Partially"
        Me.rbtn_Partially.Size = New System.Drawing.Size(269, 17)
        Me.rbtn_Partially.TabIndex = 3
        Me.rbtn_Partially.Text = "Partially encased composite steel - concrete column"
        Me.rbtn_Partially.UseVisualStyleBackColor = True
        '
        'rbtn_Steel
        '
        Me.rbtn_Steel.AutoSize = True
        Me.rbtn_Steel.Checked = True
        Me.rbtn_Steel.Location = New System.Drawing.Point(28, 23)
        Me.rbtn_Steel.Name = "rbtn_Steel"
        Me.rbtn_Steel.Size = New System.Drawing.Size(89, 17)
        Me.rbtn_Steel.TabIndex = 2
        Me.rbtn_Steel.TabStop = True
        Me.rbtn_Steel.Text = "Steel element"
        Me.rbtn_Steel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(136, 127)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'frm_ElementType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 161)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_ElementType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ElementType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Element type"
        Me.grp_ElementType.ResumeLayout(False)
        Me.grp_ElementType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
