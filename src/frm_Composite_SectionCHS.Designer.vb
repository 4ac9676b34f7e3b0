<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Composite_SectionCHS
  Inherits System.Windows.Forms.Form

  'Form surcharge la méthode Dispose pour nettoyer la liste des composants.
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Composite_SectionCHS))
    Me.pic_Section = New System.Windows.Forms.PictureBox()
    Me.btn_Cancel = New System.Windows.Forms.Button()
    Me.tip_Section = New System.Windows.Forms.ToolTip(Me.components)
    Me.btn_OK = New System.Windows.Forms.Button()
    Me.err_Section = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.hlp_Section = New System.Windows.Forms.HelpProvider()
    Me.grp_SectionDrawing = New System.Windows.Forms.GroupBox()
    Me.lbl_NotAvailableDrawing = New System.Windows.Forms.Label()
    Me.pic_Profile = New System.Windows.Forms.PictureBox()
    Me.grp_Concrete = New System.Windows.Forms.GroupBox()
    Me.lbl_RelativeHumidity = New System.Windows.Forms.Label()
    Me.lbl_AgeLoading = New System.Windows.Forms.Label()
    Me.lbl_AgeLoading_Unit = New System.Windows.Forms.Label()
    Me.txt_AgeLoading = New System.Windows.Forms.TextBox()
    Me.lbl_RelativeHumidity_Unit = New System.Windows.Forms.Label()
    Me.txt_RH = New System.Windows.Forms.TextBox()
    Me.lbl_ConcreteClass = New System.Windows.Forms.Label()
    Me.cmb_ConcreteClass = New System.Windows.Forms.ComboBox()
    Me.grp_Profile = New System.Windows.Forms.GroupBox()
    Me.btn_Profile = New System.Windows.Forms.Button()
    Me.grp_CHS = New System.Windows.Forms.GroupBox()
    Me.btn_CHS = New System.Windows.Forms.Button()
    Me.pic_CHS = New System.Windows.Forms.PictureBox()
    Me.chk_confinement = New System.Windows.Forms.CheckBox()
    CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.err_Section, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grp_SectionDrawing.SuspendLayout()
    CType(Me.pic_Profile, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grp_Concrete.SuspendLayout()
    Me.grp_Profile.SuspendLayout()
    Me.grp_CHS.SuspendLayout()
    CType(Me.pic_CHS, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pic_Section
    '
    Me.pic_Section.BackColor = System.Drawing.SystemColors.Window
    Me.pic_Section.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pic_Section.Location = New System.Drawing.Point(11, 16)
    Me.pic_Section.Name = "pic_Section"
    Me.pic_Section.Size = New System.Drawing.Size(326, 326)
    Me.pic_Section.TabIndex = 14
    Me.pic_Section.TabStop = False
    '
    'btn_Cancel
    '
    Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btn_Cancel.Location = New System.Drawing.Point(625, 678)
    Me.btn_Cancel.Name = "btn_Cancel"
    Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
    Me.btn_Cancel.TabIndex = 87
    Me.btn_Cancel.Text = "&Cancel"
    Me.btn_Cancel.UseVisualStyleBackColor = True
    '
    'btn_OK
    '
    Me.btn_OK.Location = New System.Drawing.Point(544, 678)
    Me.btn_OK.Name = "btn_OK"
    Me.btn_OK.Size = New System.Drawing.Size(75, 23)
    Me.btn_OK.TabIndex = 0
    Me.btn_OK.Text = "&OK"
    Me.btn_OK.UseVisualStyleBackColor = True
    '
    'err_Section
    '
    Me.err_Section.ContainerControl = Me
    '
    'hlp_Section
    '
    '
    'grp_SectionDrawing
    '
    Me.grp_SectionDrawing.Controls.Add(Me.lbl_NotAvailableDrawing)
    Me.grp_SectionDrawing.Controls.Add(Me.pic_Section)
    Me.grp_SectionDrawing.Location = New System.Drawing.Point(351, 316)
    Me.grp_SectionDrawing.Name = "grp_SectionDrawing"
    Me.grp_SectionDrawing.Size = New System.Drawing.Size(349, 355)
    Me.grp_SectionDrawing.TabIndex = 85
    Me.grp_SectionDrawing.TabStop = False
    '
    'lbl_NotAvailableDrawing
    '
    Me.lbl_NotAvailableDrawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_NotAvailableDrawing.Location = New System.Drawing.Point(11, 16)
    Me.lbl_NotAvailableDrawing.Name = "lbl_NotAvailableDrawing"
    Me.lbl_NotAvailableDrawing.Size = New System.Drawing.Size(326, 326)
    Me.lbl_NotAvailableDrawing.TabIndex = 86
    Me.lbl_NotAvailableDrawing.Text = "The drawing is not available"
    Me.lbl_NotAvailableDrawing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lbl_NotAvailableDrawing.Visible = False
    '
    'pic_Profile
    '
    Me.pic_Profile.BackColor = System.Drawing.SystemColors.Window
    Me.pic_Profile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pic_Profile.Location = New System.Drawing.Point(14, 48)
    Me.pic_Profile.Name = "pic_Profile"
    Me.pic_Profile.Size = New System.Drawing.Size(306, 291)
    Me.pic_Profile.TabIndex = 14
    Me.pic_Profile.TabStop = False
    '
    'grp_Concrete
    '
    Me.grp_Concrete.Controls.Add(Me.chk_confinement)
    Me.grp_Concrete.Controls.Add(Me.lbl_RelativeHumidity)
    Me.grp_Concrete.Controls.Add(Me.lbl_AgeLoading)
    Me.grp_Concrete.Controls.Add(Me.lbl_AgeLoading_Unit)
    Me.grp_Concrete.Controls.Add(Me.txt_AgeLoading)
    Me.grp_Concrete.Controls.Add(Me.lbl_RelativeHumidity_Unit)
    Me.grp_Concrete.Controls.Add(Me.txt_RH)
    Me.grp_Concrete.Controls.Add(Me.lbl_ConcreteClass)
    Me.grp_Concrete.Controls.Add(Me.cmb_ConcreteClass)
    Me.grp_Concrete.Location = New System.Drawing.Point(351, 12)
    Me.grp_Concrete.Name = "grp_Concrete"
    Me.grp_Concrete.Size = New System.Drawing.Size(349, 298)
    Me.grp_Concrete.TabIndex = 88
    Me.grp_Concrete.TabStop = False
    Me.grp_Concrete.Text = "Concrete"
    '
    'lbl_RelativeHumidity
    '
    Me.lbl_RelativeHumidity.Location = New System.Drawing.Point(24, 76)
    Me.lbl_RelativeHumidity.Name = "lbl_RelativeHumidity"
    Me.lbl_RelativeHumidity.Size = New System.Drawing.Size(144, 13)
    Me.lbl_RelativeHumidity.TabIndex = 82
    Me.lbl_RelativeHumidity.Text = "Relative Humidity (RH)"
    Me.lbl_RelativeHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_AgeLoading
    '
    Me.lbl_AgeLoading.Location = New System.Drawing.Point(21, 49)
    Me.lbl_AgeLoading.Name = "lbl_AgeLoading"
    Me.lbl_AgeLoading.Size = New System.Drawing.Size(147, 13)
    Me.lbl_AgeLoading.TabIndex = 81
    Me.lbl_AgeLoading.Text = "Age at loading (t0)"
    Me.lbl_AgeLoading.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl_AgeLoading_Unit
    '
    Me.lbl_AgeLoading_Unit.AutoSize = True
    Me.lbl_AgeLoading_Unit.Location = New System.Drawing.Point(244, 49)
    Me.lbl_AgeLoading_Unit.Name = "lbl_AgeLoading_Unit"
    Me.lbl_AgeLoading_Unit.Size = New System.Drawing.Size(29, 13)
    Me.lbl_AgeLoading_Unit.TabIndex = 77
    Me.lbl_AgeLoading_Unit.Text = "days"
    '
    'txt_AgeLoading
    '
    Me.txt_AgeLoading.Location = New System.Drawing.Point(174, 46)
    Me.txt_AgeLoading.Name = "txt_AgeLoading"
    Me.txt_AgeLoading.Size = New System.Drawing.Size(64, 20)
    Me.txt_AgeLoading.TabIndex = 76
    Me.txt_AgeLoading.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_RelativeHumidity_Unit
    '
    Me.lbl_RelativeHumidity_Unit.AutoSize = True
    Me.lbl_RelativeHumidity_Unit.Location = New System.Drawing.Point(244, 75)
    Me.lbl_RelativeHumidity_Unit.Name = "lbl_RelativeHumidity_Unit"
    Me.lbl_RelativeHumidity_Unit.Size = New System.Drawing.Size(15, 13)
    Me.lbl_RelativeHumidity_Unit.TabIndex = 80
    Me.lbl_RelativeHumidity_Unit.Text = "%"
    '
    'txt_RH
    '
    Me.txt_RH.Location = New System.Drawing.Point(174, 72)
    Me.txt_RH.Name = "txt_RH"
    Me.txt_RH.Size = New System.Drawing.Size(64, 20)
    Me.txt_RH.TabIndex = 79
    Me.txt_RH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_ConcreteClass
    '
    Me.lbl_ConcreteClass.Location = New System.Drawing.Point(54, 22)
    Me.lbl_ConcreteClass.Name = "lbl_ConcreteClass"
    Me.lbl_ConcreteClass.Size = New System.Drawing.Size(114, 13)
    Me.lbl_ConcreteClass.TabIndex = 73
    Me.lbl_ConcreteClass.Text = "Concrete Class"
    Me.lbl_ConcreteClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'cmb_ConcreteClass
    '
    Me.cmb_ConcreteClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_ConcreteClass.FormattingEnabled = True
    Me.cmb_ConcreteClass.Location = New System.Drawing.Point(174, 19)
    Me.cmb_ConcreteClass.Name = "cmb_ConcreteClass"
    Me.cmb_ConcreteClass.Size = New System.Drawing.Size(64, 21)
    Me.cmb_ConcreteClass.TabIndex = 66
    '
    'grp_Profile
    '
    Me.grp_Profile.Controls.Add(Me.btn_Profile)
    Me.grp_Profile.Controls.Add(Me.pic_Profile)
    Me.grp_Profile.Location = New System.Drawing.Point(12, 316)
    Me.grp_Profile.Name = "grp_Profile"
    Me.grp_Profile.Size = New System.Drawing.Size(333, 355)
    Me.grp_Profile.TabIndex = 89
    Me.grp_Profile.TabStop = False
    Me.grp_Profile.Text = "Profile"
    '
    'btn_Profile
    '
    Me.btn_Profile.Location = New System.Drawing.Point(14, 19)
    Me.btn_Profile.Name = "btn_Profile"
    Me.btn_Profile.Size = New System.Drawing.Size(306, 23)
    Me.btn_Profile.TabIndex = 15
    Me.btn_Profile.Text = "Choose Profile"
    Me.btn_Profile.UseVisualStyleBackColor = True
    '
    'grp_CHS
    '
    Me.grp_CHS.Controls.Add(Me.btn_CHS)
    Me.grp_CHS.Controls.Add(Me.pic_CHS)
    Me.grp_CHS.Location = New System.Drawing.Point(12, 12)
    Me.grp_CHS.Name = "grp_CHS"
    Me.grp_CHS.Size = New System.Drawing.Size(333, 298)
    Me.grp_CHS.TabIndex = 90
    Me.grp_CHS.TabStop = False
    Me.grp_CHS.Text = "Exterior Circular Hollow Section"
    '
    'btn_CHS
    '
    Me.btn_CHS.Location = New System.Drawing.Point(14, 19)
    Me.btn_CHS.Name = "btn_CHS"
    Me.btn_CHS.Size = New System.Drawing.Size(306, 23)
    Me.btn_CHS.TabIndex = 15
    Me.btn_CHS.Text = "Choose CHS"
    Me.btn_CHS.UseVisualStyleBackColor = True
    '
    'pic_CHS
    '
    Me.pic_CHS.BackColor = System.Drawing.SystemColors.Window
    Me.pic_CHS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pic_CHS.Location = New System.Drawing.Point(14, 48)
    Me.pic_CHS.Name = "pic_CHS"
    Me.pic_CHS.Size = New System.Drawing.Size(306, 237)
    Me.pic_CHS.TabIndex = 14
    Me.pic_CHS.TabStop = False
    '
    'chk_confinement
    '
    Me.chk_confinement.AutoSize = True
    Me.chk_confinement.Location = New System.Drawing.Point(37, 113)
    Me.chk_confinement.Name = "chk_confinement"
    Me.chk_confinement.Size = New System.Drawing.Size(230, 17)
    Me.chk_confinement.TabIndex = 83
    Me.chk_confinement.Text = "Taking into account the confinement effect"
    Me.chk_confinement.UseVisualStyleBackColor = True
    '
    'frm_Composite_SectionCHS
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(713, 708)
    Me.Controls.Add(Me.grp_CHS)
    Me.Controls.Add(Me.grp_Profile)
    Me.Controls.Add(Me.grp_Concrete)
    Me.Controls.Add(Me.grp_SectionDrawing)
    Me.Controls.Add(Me.btn_OK)
    Me.Controls.Add(Me.btn_Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.HelpButton = True
    Me.hlp_Section.SetHelpKeyword(Me, "0019")
    Me.hlp_Section.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frm_Composite_SectionCHS"
    Me.hlp_Section.SetShowHelp(Me, True)
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Definition of the cross section"
    CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.err_Section, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grp_SectionDrawing.ResumeLayout(False)
    CType(Me.pic_Profile, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grp_Concrete.ResumeLayout(False)
    Me.grp_Concrete.PerformLayout()
    Me.grp_Profile.ResumeLayout(False)
    Me.grp_CHS.ResumeLayout(False)
    CType(Me.pic_CHS, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents pic_Section As System.Windows.Forms.PictureBox
  Friend WithEvents btn_Cancel As System.Windows.Forms.Button
  Friend WithEvents tip_Section As System.Windows.Forms.ToolTip
  Friend WithEvents btn_OK As System.Windows.Forms.Button
  Friend WithEvents err_Section As System.Windows.Forms.ErrorProvider
  Friend WithEvents hlp_Section As System.Windows.Forms.HelpProvider
  Friend WithEvents grp_SectionDrawing As System.Windows.Forms.GroupBox
  Friend WithEvents lbl_NotAvailableDrawing As System.Windows.Forms.Label
  Friend WithEvents grp_Concrete As System.Windows.Forms.GroupBox
  Friend WithEvents cmb_ConcreteClass As System.Windows.Forms.ComboBox
  Friend WithEvents lbl_RelativeHumidity As System.Windows.Forms.Label
  Friend WithEvents lbl_AgeLoading As System.Windows.Forms.Label
  Friend WithEvents lbl_AgeLoading_Unit As System.Windows.Forms.Label
  Friend WithEvents txt_AgeLoading As System.Windows.Forms.TextBox
  Friend WithEvents lbl_RelativeHumidity_Unit As System.Windows.Forms.Label
  Friend WithEvents txt_RH As System.Windows.Forms.TextBox
  Friend WithEvents lbl_ConcreteClass As System.Windows.Forms.Label
  Friend WithEvents pic_Profile As System.Windows.Forms.PictureBox
  Friend WithEvents grp_Profile As System.Windows.Forms.GroupBox
  Friend WithEvents btn_Profile As System.Windows.Forms.Button
  Friend WithEvents grp_CHS As System.Windows.Forms.GroupBox
  Friend WithEvents btn_CHS As System.Windows.Forms.Button
  Friend WithEvents pic_CHS As System.Windows.Forms.PictureBox
  Friend WithEvents chk_confinement As System.Windows.Forms.CheckBox
End Class
