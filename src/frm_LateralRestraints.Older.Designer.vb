<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LateralRestraints
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LateralRestraints))
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.grp_LateralRestraints = New System.Windows.Forms.GroupBox
        Me.btn_UniformiseDistance = New System.Windows.Forms.Button
        Me.btn_RemoveDiscretRestraints = New System.Windows.Forms.Button
        Me.txt_Cotation = New System.Windows.Forms.TextBox
        Me.btn_AddDiscretRestraints = New System.Windows.Forms.Button
        Me.rbtn_DiscretRestraints = New System.Windows.Forms.RadioButton
        Me.rbtn_ContinuousRestraints = New System.Windows.Forms.RadioButton
        Me.img_LateralRestraints = New System.Windows.Forms.PictureBox
        Me.err_Cotation = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_LateralRestraints = New System.Windows.Forms.HelpProvider
        Me.tip_Restraint = New System.Windows.Forms.ToolTip(Me.components)
        Me.grp_LateralRestraints.SuspendLayout()
        CType(Me.img_LateralRestraints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Cotation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.Location = New System.Drawing.Point(814, 482)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 24)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(902, 482)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 24)
        Me.btn_Cancel.TabIndex = 5
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'grp_LateralRestraints
        '
        Me.grp_LateralRestraints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_LateralRestraints.Controls.Add(Me.btn_UniformiseDistance)
        Me.grp_LateralRestraints.Controls.Add(Me.btn_RemoveDiscretRestraints)
        Me.grp_LateralRestraints.Controls.Add(Me.txt_Cotation)
        Me.grp_LateralRestraints.Controls.Add(Me.btn_AddDiscretRestraints)
        Me.grp_LateralRestraints.Controls.Add(Me.rbtn_DiscretRestraints)
        Me.grp_LateralRestraints.Controls.Add(Me.rbtn_ContinuousRestraints)
        Me.grp_LateralRestraints.Controls.Add(Me.img_LateralRestraints)
        Me.grp_LateralRestraints.Location = New System.Drawing.Point(12, 12)
        Me.grp_LateralRestraints.Name = "grp_LateralRestraints"
        Me.grp_LateralRestraints.Size = New System.Drawing.Size(972, 462)
        Me.grp_LateralRestraints.TabIndex = 14
        Me.grp_LateralRestraints.TabStop = False
        '
        'btn_UniformiseDistance
        '
        Me.btn_UniformiseDistance.Location = New System.Drawing.Point(347, 415)
        Me.btn_UniformiseDistance.Name = "btn_UniformiseDistance"
        Me.btn_UniformiseDistance.Size = New System.Drawing.Size(273, 24)
        Me.btn_UniformiseDistance.TabIndex = 3
        Me.btn_UniformiseDistance.Text = "Uniformise distances between restraints"
        Me.btn_UniformiseDistance.UseVisualStyleBackColor = True
        '
        'btn_RemoveDiscretRestraints
        '
        Me.btn_RemoveDiscretRestraints.Location = New System.Drawing.Point(708, 415)
        Me.btn_RemoveDiscretRestraints.Name = "btn_RemoveDiscretRestraints"
        Me.btn_RemoveDiscretRestraints.Size = New System.Drawing.Size(248, 24)
        Me.btn_RemoveDiscretRestraints.TabIndex = 4
        Me.btn_RemoveDiscretRestraints.Text = "Remove a lateral restraint"
        Me.btn_RemoveDiscretRestraints.UseVisualStyleBackColor = True
        '
        'txt_Cotation
        '
        Me.txt_Cotation.Location = New System.Drawing.Point(185, 278)
        Me.txt_Cotation.Name = "txt_Cotation"
        Me.txt_Cotation.Size = New System.Drawing.Size(64, 20)
        Me.txt_Cotation.TabIndex = 12
        Me.txt_Cotation.TabStop = False
        Me.txt_Cotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_AddDiscretRestraints
        '
        Me.btn_AddDiscretRestraints.Location = New System.Drawing.Point(15, 415)
        Me.btn_AddDiscretRestraints.Name = "btn_AddDiscretRestraints"
        Me.btn_AddDiscretRestraints.Size = New System.Drawing.Size(248, 24)
        Me.btn_AddDiscretRestraints.TabIndex = 2
        Me.btn_AddDiscretRestraints.Text = "Add a lateral restraint"
        Me.btn_AddDiscretRestraints.UseVisualStyleBackColor = True
        '
        'rbtn_DiscretRestraints
        '
        Me.rbtn_DiscretRestraints.AutoSize = True
        Me.rbtn_DiscretRestraints.Checked = True
        Me.rbtn_DiscretRestraints.Location = New System.Drawing.Point(25, 47)
        Me.rbtn_DiscretRestraints.Name = "rbtn_DiscretRestraints"
        Me.rbtn_DiscretRestraints.Size = New System.Drawing.Size(134, 17)
        Me.rbtn_DiscretRestraints.TabIndex = 2
        Me.rbtn_DiscretRestraints.TabStop = True
        Me.rbtn_DiscretRestraints.Text = "Discret lateral restraints"
        Me.rbtn_DiscretRestraints.UseVisualStyleBackColor = True
        '
        'rbtn_ContinuousRestraints
        '
        Me.rbtn_ContinuousRestraints.AutoSize = True
        Me.rbtn_ContinuousRestraints.Location = New System.Drawing.Point(25, 24)
        Me.rbtn_ContinuousRestraints.Name = "rbtn_ContinuousRestraints"
        Me.rbtn_ContinuousRestraints.Size = New System.Drawing.Size(154, 17)
        Me.rbtn_ContinuousRestraints.TabIndex = 1
        Me.rbtn_ContinuousRestraints.TabStop = True
        Me.rbtn_ContinuousRestraints.Text = "Continuous lateral restraints"
        Me.rbtn_ContinuousRestraints.UseVisualStyleBackColor = True
        '
        'img_LateralRestraints
        '
        Me.img_LateralRestraints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.img_LateralRestraints.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.img_LateralRestraints.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.img_LateralRestraints.Location = New System.Drawing.Point(15, 76)
        Me.img_LateralRestraints.Name = "img_LateralRestraints"
        Me.img_LateralRestraints.Size = New System.Drawing.Size(941, 332)
        Me.img_LateralRestraints.TabIndex = 0
        Me.img_LateralRestraints.TabStop = False
        '
        'err_Cotation
        '
        Me.err_Cotation.ContainerControl = Me
        '
        'frm_LateralRestraints
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 518)
        Me.Controls.Add(Me.grp_LateralRestraints)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_LateralRestraints.SetHelpKeyword(Me, "0005")
        Me.hlp_LateralRestraints.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LateralRestraints"
        Me.hlp_LateralRestraints.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lateral restraints"
        Me.grp_LateralRestraints.ResumeLayout(False)
        Me.grp_LateralRestraints.PerformLayout()
        CType(Me.img_LateralRestraints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Cotation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
