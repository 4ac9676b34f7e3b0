<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Fire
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Fire))
        Me.grp_FireCalculation = New System.Windows.Forms.GroupBox
        Me.chk_FireCalculation = New System.Windows.Forms.CheckBox
        Me.grp_Options = New System.Windows.Forms.GroupBox
        Me.panel_Thickness = New System.Windows.Forms.Panel
        Me.rbtn_NoThickness = New System.Windows.Forms.RadioButton
        Me.lbl_Thickness_Unit = New System.Windows.Forms.Label
        Me.rbtn_WithThickness = New System.Windows.Forms.RadioButton
        Me.cmb_Thickness = New System.Windows.Forms.ComboBox
        Me.lbl_Resistance_Unit = New System.Windows.Forms.Label
        Me.lbl_Thickness = New System.Windows.Forms.Label
        Me.lbl_Resistance = New System.Windows.Forms.Label
        Me.cmb_Resistance = New System.Windows.Forms.ComboBox
        Me.rbtn_Thickness = New System.Windows.Forms.RadioButton
        Me.rbtn_Resistance = New System.Windows.Forms.RadioButton
        Me.grp_FireProtection = New System.Windows.Forms.GroupBox
        Me.rbtn_Paint = New System.Windows.Forms.RadioButton
        Me.rbtn_Hollow = New System.Windows.Forms.RadioButton
        Me.rbtn_Contour = New System.Windows.Forms.RadioButton
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.cmb_Material = New System.Windows.Forms.ComboBox
        Me.grp_Material = New System.Windows.Forms.GroupBox
        Me.grp_Exposure = New System.Windows.Forms.GroupBox
        Me.rbtn_4sides = New System.Windows.Forms.RadioButton
        Me.rbtn_3sides = New System.Windows.Forms.RadioButton
        Me.grp_Position = New System.Windows.Forms.GroupBox
        Me.rbtn_Other = New System.Windows.Forms.RadioButton
        Me.rbtn_ColumnIntermediate = New System.Windows.Forms.RadioButton
        Me.rbtn_ColumnTop = New System.Windows.Forms.RadioButton
        Me.grp_BucklingLength = New System.Windows.Forms.GroupBox
        Me.lbl_xL = New System.Windows.Forms.Label
        Me.txt_lfi = New System.Windows.Forms.TextBox
        Me.rtxt_Lfi = New System.Windows.Forms.RichTextBox
        Me.grp_Restraints = New System.Windows.Forms.GroupBox
        Me.chk_Restraints = New System.Windows.Forms.CheckBox
        Me.err_Fire = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Fire = New System.Windows.Forms.HelpProvider
        Me.grp_FireCalculation.SuspendLayout()
        Me.grp_Options.SuspendLayout()
        Me.panel_Thickness.SuspendLayout()
        Me.grp_FireProtection.SuspendLayout()
        Me.grp_Material.SuspendLayout()
        Me.grp_Exposure.SuspendLayout()
        Me.grp_Position.SuspendLayout()
        Me.grp_BucklingLength.SuspendLayout()
        Me.grp_Restraints.SuspendLayout()
        CType(Me.err_Fire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grp_FireCalculation
        '
        Me.grp_FireCalculation.Controls.Add(Me.chk_FireCalculation)
        Me.grp_FireCalculation.Location = New System.Drawing.Point(13, 13)
        Me.grp_FireCalculation.Name = "grp_FireCalculation"
        Me.grp_FireCalculation.Size = New System.Drawing.Size(509, 47)
        Me.grp_FireCalculation.TabIndex = 1
        Me.grp_FireCalculation.TabStop = False
        '
        'chk_FireCalculation
        '
        Me.chk_FireCalculation.AutoSize = True
        Me.chk_FireCalculation.Location = New System.Drawing.Point(118, 19)
        Me.chk_FireCalculation.Name = "chk_FireCalculation"
        Me.chk_FireCalculation.Size = New System.Drawing.Size(220, 17)
        Me.chk_FireCalculation.TabIndex = 2
        Me.chk_FireCalculation.Text = "Calculation of the standard fire resistance"
        Me.chk_FireCalculation.UseVisualStyleBackColor = True
        '
        'grp_Options
        '
        Me.grp_Options.Controls.Add(Me.panel_Thickness)
        Me.grp_Options.Controls.Add(Me.lbl_Resistance_Unit)
        Me.grp_Options.Controls.Add(Me.lbl_Thickness)
        Me.grp_Options.Controls.Add(Me.lbl_Resistance)
        Me.grp_Options.Controls.Add(Me.cmb_Resistance)
        Me.grp_Options.Controls.Add(Me.rbtn_Thickness)
        Me.grp_Options.Controls.Add(Me.rbtn_Resistance)
        Me.grp_Options.Location = New System.Drawing.Point(13, 66)
        Me.grp_Options.Name = "grp_Options"
        Me.grp_Options.Size = New System.Drawing.Size(509, 122)
        Me.grp_Options.TabIndex = 3
        Me.grp_Options.TabStop = False
        Me.grp_Options.Text = "Calculation options"
        '
        'panel_Thickness
        '
        Me.panel_Thickness.Controls.Add(Me.rbtn_NoThickness)
        Me.panel_Thickness.Controls.Add(Me.lbl_Thickness_Unit)
        Me.panel_Thickness.Controls.Add(Me.rbtn_WithThickness)
        Me.panel_Thickness.Controls.Add(Me.cmb_Thickness)
        Me.panel_Thickness.Location = New System.Drawing.Point(325, 64)
        Me.panel_Thickness.Name = "panel_Thickness"
        Me.panel_Thickness.Size = New System.Drawing.Size(155, 49)
        Me.panel_Thickness.TabIndex = 14
        '
        'rbtn_NoThickness
        '
        Me.rbtn_NoThickness.AutoSize = True
        Me.rbtn_NoThickness.Location = New System.Drawing.Point(3, 3)
        Me.rbtn_NoThickness.Name = "rbtn_NoThickness"
        Me.rbtn_NoThickness.Size = New System.Drawing.Size(87, 17)
        Me.rbtn_NoThickness.TabIndex = 12
        Me.rbtn_NoThickness.Text = "No thickness"
        Me.rbtn_NoThickness.UseVisualStyleBackColor = True
        '
        'lbl_Thickness_Unit
        '
        Me.lbl_Thickness_Unit.AutoSize = True
        Me.lbl_Thickness_Unit.Location = New System.Drawing.Point(110, 27)
        Me.lbl_Thickness_Unit.Name = "lbl_Thickness_Unit"
        Me.lbl_Thickness_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Thickness_Unit.TabIndex = 10
        Me.lbl_Thickness_Unit.Text = "mm"
        '
        'rbtn_WithThickness
        '
        Me.rbtn_WithThickness.AutoSize = True
        Me.rbtn_WithThickness.Checked = True
        Me.rbtn_WithThickness.Location = New System.Drawing.Point(3, 26)
        Me.rbtn_WithThickness.Name = "rbtn_WithThickness"
        Me.rbtn_WithThickness.Size = New System.Drawing.Size(14, 13)
        Me.rbtn_WithThickness.TabIndex = 13
        Me.rbtn_WithThickness.TabStop = True
        Me.rbtn_WithThickness.UseVisualStyleBackColor = True
        '
        'cmb_Thickness
        '
        Me.cmb_Thickness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Thickness.FormattingEnabled = True
        Me.cmb_Thickness.Location = New System.Drawing.Point(23, 24)
        Me.cmb_Thickness.Name = "cmb_Thickness"
        Me.cmb_Thickness.Size = New System.Drawing.Size(81, 21)
        Me.cmb_Thickness.TabIndex = 9
        '
        'lbl_Resistance_Unit
        '
        Me.lbl_Resistance_Unit.AutoSize = True
        Me.lbl_Resistance_Unit.Location = New System.Drawing.Point(435, 23)
        Me.lbl_Resistance_Unit.Name = "lbl_Resistance_Unit"
        Me.lbl_Resistance_Unit.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Resistance_Unit.TabIndex = 6
        Me.lbl_Resistance_Unit.Text = "min"
        '
        'lbl_Thickness
        '
        Me.lbl_Thickness.AutoSize = True
        Me.lbl_Thickness.Location = New System.Drawing.Point(36, 92)
        Me.lbl_Thickness.Name = "lbl_Thickness"
        Me.lbl_Thickness.Size = New System.Drawing.Size(227, 13)
        Me.lbl_Thickness.TabIndex = 11
        Me.lbl_Thickness.Text = "The duration of fire resistance will be estimated"
        '
        'lbl_Resistance
        '
        Me.lbl_Resistance.AutoSize = True
        Me.lbl_Resistance.Location = New System.Drawing.Point(36, 42)
        Me.lbl_Resistance.Name = "lbl_Resistance"
        Me.lbl_Resistance.Size = New System.Drawing.Size(233, 13)
        Me.lbl_Resistance.TabIndex = 7
        Me.lbl_Resistance.Text = "The thickness of fire protection will be estimated"
        '
        'cmb_Resistance
        '
        Me.cmb_Resistance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Resistance.FormattingEnabled = True
        Me.cmb_Resistance.Location = New System.Drawing.Point(348, 18)
        Me.cmb_Resistance.Name = "cmb_Resistance"
        Me.cmb_Resistance.Size = New System.Drawing.Size(81, 21)
        Me.cmb_Resistance.TabIndex = 5
        '
        'rbtn_Thickness
        '
        Me.rbtn_Thickness.AutoSize = True
        Me.rbtn_Thickness.Location = New System.Drawing.Point(19, 69)
        Me.rbtn_Thickness.Name = "rbtn_Thickness"
        Me.rbtn_Thickness.Size = New System.Drawing.Size(192, 17)
        Me.rbtn_Thickness.TabIndex = 8
        Me.rbtn_Thickness.TabStop = True
        Me.rbtn_Thickness.Text = "Thickness of fire protection material"
        Me.rbtn_Thickness.UseVisualStyleBackColor = True
        '
        'rbtn_Resistance
        '
        Me.rbtn_Resistance.AutoSize = True
        Me.rbtn_Resistance.Checked = True
        Me.rbtn_Resistance.Location = New System.Drawing.Point(19, 19)
        Me.rbtn_Resistance.Name = "rbtn_Resistance"
        Me.rbtn_Resistance.Size = New System.Drawing.Size(136, 17)
        Me.rbtn_Resistance.TabIndex = 4
        Me.rbtn_Resistance.TabStop = True
        Me.rbtn_Resistance.Text = "Standard fire resistance"
        Me.rbtn_Resistance.UseVisualStyleBackColor = True
        '
        'grp_FireProtection
        '
        Me.grp_FireProtection.Controls.Add(Me.rbtn_Paint)
        Me.grp_FireProtection.Controls.Add(Me.rbtn_Hollow)
        Me.grp_FireProtection.Controls.Add(Me.rbtn_Contour)
        Me.grp_FireProtection.Location = New System.Drawing.Point(13, 194)
        Me.grp_FireProtection.Name = "grp_FireProtection"
        Me.grp_FireProtection.Size = New System.Drawing.Size(242, 127)
        Me.grp_FireProtection.TabIndex = 12
        Me.grp_FireProtection.TabStop = False
        Me.grp_FireProtection.Text = "Type of fire protection"
        '
        'rbtn_Paint
        '
        Me.rbtn_Paint.AutoSize = True
        Me.rbtn_Paint.Location = New System.Drawing.Point(19, 23)
        Me.rbtn_Paint.Name = "rbtn_Paint"
        Me.rbtn_Paint.Size = New System.Drawing.Size(109, 17)
        Me.rbtn_Paint.TabIndex = 15
        Me.rbtn_Paint.TabStop = True
        Me.rbtn_Paint.Text = "Intumescent paint"
        Me.rbtn_Paint.UseVisualStyleBackColor = True
        '
        'rbtn_Hollow
        '
        Me.rbtn_Hollow.AutoSize = True
        Me.rbtn_Hollow.Location = New System.Drawing.Point(19, 70)
        Me.rbtn_Hollow.Name = "rbtn_Hollow"
        Me.rbtn_Hollow.Size = New System.Drawing.Size(53, 17)
        Me.rbtn_Hollow.TabIndex = 14
        Me.rbtn_Hollow.TabStop = True
        Me.rbtn_Hollow.Text = "Board"
        Me.rbtn_Hollow.UseVisualStyleBackColor = True
        '
        'rbtn_Contour
        '
        Me.rbtn_Contour.AutoSize = True
        Me.rbtn_Contour.Checked = True
        Me.rbtn_Contour.Location = New System.Drawing.Point(19, 46)
        Me.rbtn_Contour.Name = "rbtn_Contour"
        Me.rbtn_Contour.Size = New System.Drawing.Size(52, 17)
        Me.rbtn_Contour.TabIndex = 13
        Me.rbtn_Contour.TabStop = True
        Me.rbtn_Contour.Text = "Spray"
        Me.rbtn_Contour.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(447, 480)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 35
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(366, 480)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'cmb_Material
        '
        Me.cmb_Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Material.FormattingEnabled = True
        Me.cmb_Material.Location = New System.Drawing.Point(19, 19)
        Me.cmb_Material.Name = "cmb_Material"
        Me.cmb_Material.Size = New System.Drawing.Size(221, 21)
        Me.cmb_Material.TabIndex = 17
        '
        'grp_Material
        '
        Me.grp_Material.Controls.Add(Me.cmb_Material)
        Me.grp_Material.Location = New System.Drawing.Point(261, 194)
        Me.grp_Material.Name = "grp_Material"
        Me.grp_Material.Size = New System.Drawing.Size(261, 51)
        Me.grp_Material.TabIndex = 16
        Me.grp_Material.TabStop = False
        Me.grp_Material.Text = "Fire protection material"
        '
        'grp_Exposure
        '
        Me.grp_Exposure.Controls.Add(Me.rbtn_4sides)
        Me.grp_Exposure.Controls.Add(Me.rbtn_3sides)
        Me.grp_Exposure.Location = New System.Drawing.Point(261, 251)
        Me.grp_Exposure.Name = "grp_Exposure"
        Me.grp_Exposure.Size = New System.Drawing.Size(261, 70)
        Me.grp_Exposure.TabIndex = 18
        Me.grp_Exposure.TabStop = False
        Me.grp_Exposure.Text = "Fire exposure configuration"
        '
        'rbtn_4sides
        '
        Me.rbtn_4sides.AutoSize = True
        Me.rbtn_4sides.Location = New System.Drawing.Point(88, 43)
        Me.rbtn_4sides.Name = "rbtn_4sides"
        Me.rbtn_4sides.Size = New System.Drawing.Size(58, 17)
        Me.rbtn_4sides.TabIndex = 20
        Me.rbtn_4sides.TabStop = True
        Me.rbtn_4sides.Text = "4 sides"
        Me.rbtn_4sides.UseVisualStyleBackColor = True
        '
        'rbtn_3sides
        '
        Me.rbtn_3sides.AutoSize = True
        Me.rbtn_3sides.Checked = True
        Me.rbtn_3sides.Location = New System.Drawing.Point(88, 19)
        Me.rbtn_3sides.Name = "rbtn_3sides"
        Me.rbtn_3sides.Size = New System.Drawing.Size(58, 17)
        Me.rbtn_3sides.TabIndex = 19
        Me.rbtn_3sides.TabStop = True
        Me.rbtn_3sides.Text = "3 sides"
        Me.rbtn_3sides.UseVisualStyleBackColor = True
        '
        'grp_Position
        '
        Me.grp_Position.Controls.Add(Me.rbtn_Other)
        Me.grp_Position.Controls.Add(Me.rbtn_ColumnIntermediate)
        Me.grp_Position.Controls.Add(Me.rbtn_ColumnTop)
        Me.grp_Position.Location = New System.Drawing.Point(14, 327)
        Me.grp_Position.Name = "grp_Position"
        Me.grp_Position.Size = New System.Drawing.Size(242, 94)
        Me.grp_Position.TabIndex = 21
        Me.grp_Position.TabStop = False
        Me.grp_Position.Text = "Element position"
        '
        'rbtn_Other
        '
        Me.rbtn_Other.AutoSize = True
        Me.rbtn_Other.Location = New System.Drawing.Point(19, 66)
        Me.rbtn_Other.Name = "rbtn_Other"
        Me.rbtn_Other.Size = New System.Drawing.Size(51, 17)
        Me.rbtn_Other.TabIndex = 24
        Me.rbtn_Other.TabStop = True
        Me.rbtn_Other.Text = "Other"
        Me.rbtn_Other.UseVisualStyleBackColor = True
        '
        'rbtn_ColumnIntermediate
        '
        Me.rbtn_ColumnIntermediate.AutoSize = True
        Me.rbtn_ColumnIntermediate.Location = New System.Drawing.Point(19, 43)
        Me.rbtn_ColumnIntermediate.Name = "rbtn_ColumnIntermediate"
        Me.rbtn_ColumnIntermediate.Size = New System.Drawing.Size(177, 17)
        Me.rbtn_ColumnIntermediate.TabIndex = 23
        Me.rbtn_ColumnIntermediate.TabStop = True
        Me.rbtn_ColumnIntermediate.Text = "Column in an intermediate storey"
        Me.rbtn_ColumnIntermediate.UseVisualStyleBackColor = True
        '
        'rbtn_ColumnTop
        '
        Me.rbtn_ColumnTop.AutoSize = True
        Me.rbtn_ColumnTop.Checked = True
        Me.rbtn_ColumnTop.Location = New System.Drawing.Point(19, 19)
        Me.rbtn_ColumnTop.Name = "rbtn_ColumnTop"
        Me.rbtn_ColumnTop.Size = New System.Drawing.Size(138, 17)
        Me.rbtn_ColumnTop.TabIndex = 22
        Me.rbtn_ColumnTop.TabStop = True
        Me.rbtn_ColumnTop.Text = "Column in the top storey"
        Me.rbtn_ColumnTop.UseVisualStyleBackColor = True
        '
        'grp_BucklingLength
        '
        Me.grp_BucklingLength.Controls.Add(Me.lbl_xL)
        Me.grp_BucklingLength.Controls.Add(Me.txt_lfi)
        Me.grp_BucklingLength.Controls.Add(Me.rtxt_Lfi)
        Me.grp_BucklingLength.Location = New System.Drawing.Point(261, 327)
        Me.grp_BucklingLength.Name = "grp_BucklingLength"
        Me.grp_BucklingLength.Size = New System.Drawing.Size(261, 94)
        Me.grp_BucklingLength.TabIndex = 25
        Me.grp_BucklingLength.TabStop = False
        Me.grp_BucklingLength.Text = "Buckling length"
        '
        'lbl_xL
        '
        Me.lbl_xL.AutoSize = True
        Me.lbl_xL.Location = New System.Drawing.Point(173, 44)
        Me.lbl_xL.Name = "lbl_xL"
        Me.lbl_xL.Size = New System.Drawing.Size(21, 13)
        Me.lbl_xL.TabIndex = 28
        Me.lbl_xL.Text = "x L"
        '
        'txt_lfi
        '
        Me.txt_lfi.Location = New System.Drawing.Point(100, 42)
        Me.txt_lfi.Name = "txt_lfi"
        Me.txt_lfi.Size = New System.Drawing.Size(67, 20)
        Me.txt_lfi.TabIndex = 27
        Me.txt_lfi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_Lfi
        '
        Me.rtxt_Lfi.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Lfi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Lfi.Location = New System.Drawing.Point(67, 45)
        Me.rtxt_Lfi.Multiline = False
        Me.rtxt_Lfi.Name = "rtxt_Lfi"
        Me.rtxt_Lfi.Size = New System.Drawing.Size(27, 17)
        Me.rtxt_Lfi.TabIndex = 26
        Me.rtxt_Lfi.TabStop = False
        Me.rtxt_Lfi.Text = "lfi"
        '
        'grp_Restraints
        '
        Me.grp_Restraints.Controls.Add(Me.chk_Restraints)
        Me.grp_Restraints.Location = New System.Drawing.Point(14, 427)
        Me.grp_Restraints.Name = "grp_Restraints"
        Me.grp_Restraints.Size = New System.Drawing.Size(509, 47)
        Me.grp_Restraints.TabIndex = 33
        Me.grp_Restraints.TabStop = False
        Me.grp_Restraints.Text = "Lateral restraints"
        '
        'chk_Restraints
        '
        Me.chk_Restraints.AutoSize = True
        Me.chk_Restraints.Location = New System.Drawing.Point(63, 19)
        Me.chk_Restraints.Name = "chk_Restraints"
        Me.chk_Restraints.Size = New System.Drawing.Size(295, 17)
        Me.chk_Restraints.TabIndex = 34
        Me.chk_Restraints.Text = "Lateral restraints taken into account in the fire calculation"
        Me.chk_Restraints.UseVisualStyleBackColor = True
        '
        'err_Fire
        '
        Me.err_Fire.ContainerControl = Me
        '
        'frm_Fire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 515)
        Me.Controls.Add(Me.grp_Restraints)
        Me.Controls.Add(Me.grp_BucklingLength)
        Me.Controls.Add(Me.grp_Position)
        Me.Controls.Add(Me.grp_Exposure)
        Me.Controls.Add(Me.grp_Material)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_FireProtection)
        Me.Controls.Add(Me.grp_Options)
        Me.Controls.Add(Me.grp_FireCalculation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Fire.SetHelpKeyword(Me, "")
        Me.hlp_Fire.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Fire"
        Me.hlp_Fire.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fire resistance"
        Me.grp_FireCalculation.ResumeLayout(False)
        Me.grp_FireCalculation.PerformLayout()
        Me.grp_Options.ResumeLayout(False)
        Me.grp_Options.PerformLayout()
        Me.panel_Thickness.ResumeLayout(False)
        Me.panel_Thickness.PerformLayout()
        Me.grp_FireProtection.ResumeLayout(False)
        Me.grp_FireProtection.PerformLayout()
        Me.grp_Material.ResumeLayout(False)
        Me.grp_Exposure.ResumeLayout(False)
        Me.grp_Exposure.PerformLayout()
        Me.grp_Position.ResumeLayout(False)
        Me.grp_Position.PerformLayout()
        Me.grp_BucklingLength.ResumeLayout(False)
        Me.grp_BucklingLength.PerformLayout()
        Me.grp_Restraints.ResumeLayout(False)
        Me.grp_Restraints.PerformLayout()
        CType(Me.err_Fire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
