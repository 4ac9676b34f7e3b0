<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ElementType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ElementType))
        Me.grp_ElementType = New System.Windows.Forms.GroupBox
        Me.rbtn_Fully = New System.Windows.Forms.RadioButton
        Me.rbtn_Partially = New System.Windows.Forms.RadioButton
        Me.rbtn_Steel = New System.Windows.Forms.RadioButton
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.rbtn_HSSteel = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.grp_ElementType.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_ElementType
        '
        Me.grp_ElementType.Controls.Add(Me.RadioButton1)
        Me.grp_ElementType.Controls.Add(Me.rbtn_HSSteel)
        Me.grp_ElementType.Controls.Add(Me.rbtn_Fully)
        Me.grp_ElementType.Controls.Add(Me.rbtn_Partially)
        Me.grp_ElementType.Controls.Add(Me.rbtn_Steel)
        Me.grp_ElementType.Location = New System.Drawing.Point(12, 12)
        Me.grp_ElementType.Name = "grp_ElementType"
        Me.grp_ElementType.Size = New System.Drawing.Size(357, 207)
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
        Me.rbtn_Steel.Size = New System.Drawing.Size(132, 17)
        Me.rbtn_Steel.TabIndex = 2
        Me.rbtn_Steel.Text = "Steel element (I profile)"
        Me.rbtn_Steel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(213, 225)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(294, 225)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'rbtn_HSSteel
        '
        Me.rbtn_HSSteel.AutoSize = True
        Me.rbtn_HSSteel.Location = New System.Drawing.Point(28, 93)
        Me.rbtn_HSSteel.Name = "rbtn_HSSteel"
        Me.rbtn_HSSteel.Size = New System.Drawing.Size(211, 17)
        Me.rbtn_HSSteel.TabIndex = 5
        Me.rbtn_HSSteel.Text = "Steel element (Circulaire hollow section)"
        Me.rbtn_HSSteel.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(28, 116)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(211, 17)
        Me.RadioButton1.TabIndex = 6
        Me.RadioButton1.Text = "Steel element (Circulaire hollow section)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        'frm_ElementType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_Cancel)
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
    Friend WithEvents grp_ElementType As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Partially As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Steel As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Fully As System.Windows.Forms.RadioButton
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents rbtn_HSSteel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
End Class
