<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_References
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_References))
        Me.grp_Information = New System.Windows.Forms.GroupBox
        Me.btn_RemoveLogo = New System.Windows.Forms.Button
        Me.btn_SelectLogo = New System.Windows.Forms.Button
        Me.lbl_logo = New System.Windows.Forms.Label
        Me.txt_MemberReference = New System.Windows.Forms.TextBox
        Me.lbl_MemberReference = New System.Windows.Forms.Label
        Me.txt_UserName = New System.Windows.Forms.TextBox
        Me.txt_JobTitle = New System.Windows.Forms.TextBox
        Me.lbl_JobTitle = New System.Windows.Forms.Label
        Me.lbl_UserName = New System.Windows.Forms.Label
        Me.txt_CompanyName = New System.Windows.Forms.TextBox
        Me.lbl_CompanyName = New System.Windows.Forms.Label
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.hlp_References = New System.Windows.Forms.HelpProvider
        Me.pic_logo = New System.Windows.Forms.PictureBox
        Me.grp_Information.SuspendLayout()
        CType(Me.pic_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grp_Information
        '
        Me.grp_Information.Controls.Add(Me.btn_RemoveLogo)
        Me.grp_Information.Controls.Add(Me.pic_logo)
        Me.grp_Information.Controls.Add(Me.btn_SelectLogo)
        Me.grp_Information.Controls.Add(Me.lbl_logo)
        Me.grp_Information.Controls.Add(Me.txt_MemberReference)
        Me.grp_Information.Controls.Add(Me.lbl_MemberReference)
        Me.grp_Information.Controls.Add(Me.txt_UserName)
        Me.grp_Information.Controls.Add(Me.txt_JobTitle)
        Me.grp_Information.Controls.Add(Me.lbl_JobTitle)
        Me.grp_Information.Controls.Add(Me.lbl_UserName)
        Me.grp_Information.Controls.Add(Me.txt_CompanyName)
        Me.grp_Information.Controls.Add(Me.lbl_CompanyName)
        Me.grp_Information.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grp_Information.Location = New System.Drawing.Point(12, 12)
        Me.grp_Information.Name = "grp_Information"
        Me.grp_Information.Size = New System.Drawing.Size(407, 197)
        Me.grp_Information.TabIndex = 1
        Me.grp_Information.TabStop = False
        Me.grp_Information.Text = "References"
        '
        'btn_RemoveLogo
        '
        Me.btn_RemoveLogo.Location = New System.Drawing.Point(260, 157)
        Me.btn_RemoveLogo.Name = "btn_RemoveLogo"
        Me.btn_RemoveLogo.Size = New System.Drawing.Size(129, 24)
        Me.btn_RemoveLogo.TabIndex = 12
        Me.btn_RemoveLogo.Text = "Supprimer Logo"
        Me.btn_RemoveLogo.UseVisualStyleBackColor = True
        '
        'btn_SelectLogo
        '
        Me.btn_SelectLogo.Location = New System.Drawing.Point(260, 127)
        Me.btn_SelectLogo.Name = "btn_SelectLogo"
        Me.btn_SelectLogo.Size = New System.Drawing.Size(129, 24)
        Me.btn_SelectLogo.TabIndex = 7
        Me.btn_SelectLogo.Text = "Sélectionner Logo"
        Me.btn_SelectLogo.UseVisualStyleBackColor = True
        '
        'lbl_logo
        '
        Me.lbl_logo.AutoSize = True
        Me.lbl_logo.Location = New System.Drawing.Point(26, 133)
        Me.lbl_logo.Name = "lbl_logo"
        Me.lbl_logo.Size = New System.Drawing.Size(74, 13)
        Me.lbl_logo.TabIndex = 11
        Me.lbl_logo.Text = "Company logo"
        '
        'txt_MemberReference
        '
        Me.txt_MemberReference.Location = New System.Drawing.Point(169, 97)
        Me.txt_MemberReference.Name = "txt_MemberReference"
        Me.txt_MemberReference.Size = New System.Drawing.Size(220, 20)
        Me.txt_MemberReference.TabIndex = 10
        '
        'lbl_MemberReference
        '
        Me.lbl_MemberReference.AutoSize = True
        Me.lbl_MemberReference.Location = New System.Drawing.Point(26, 100)
        Me.lbl_MemberReference.Name = "lbl_MemberReference"
        Me.lbl_MemberReference.Size = New System.Drawing.Size(88, 13)
        Me.lbl_MemberReference.TabIndex = 9
        Me.lbl_MemberReference.Text = "Project reference"
        '
        'txt_UserName
        '
        Me.txt_UserName.Location = New System.Drawing.Point(169, 19)
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.Size = New System.Drawing.Size(220, 20)
        Me.txt_UserName.TabIndex = 4
        '
        'txt_JobTitle
        '
        Me.txt_JobTitle.Location = New System.Drawing.Point(169, 71)
        Me.txt_JobTitle.Name = "txt_JobTitle"
        Me.txt_JobTitle.Size = New System.Drawing.Size(220, 20)
        Me.txt_JobTitle.TabIndex = 8
        '
        'lbl_JobTitle
        '
        Me.lbl_JobTitle.AutoSize = True
        Me.lbl_JobTitle.Location = New System.Drawing.Point(26, 75)
        Me.lbl_JobTitle.Name = "lbl_JobTitle"
        Me.lbl_JobTitle.Size = New System.Drawing.Size(69, 13)
        Me.lbl_JobTitle.TabIndex = 7
        Me.lbl_JobTitle.Text = "Project name"
        '
        'lbl_UserName
        '
        Me.lbl_UserName.AutoSize = True
        Me.lbl_UserName.Location = New System.Drawing.Point(26, 23)
        Me.lbl_UserName.Name = "lbl_UserName"
        Me.lbl_UserName.Size = New System.Drawing.Size(65, 13)
        Me.lbl_UserName.TabIndex = 3
        Me.lbl_UserName.Text = "User's name"
        '
        'txt_CompanyName
        '
        Me.txt_CompanyName.Location = New System.Drawing.Point(169, 45)
        Me.txt_CompanyName.Name = "txt_CompanyName"
        Me.txt_CompanyName.Size = New System.Drawing.Size(220, 20)
        Me.txt_CompanyName.TabIndex = 6
        '
        'lbl_CompanyName
        '
        Me.lbl_CompanyName.AutoSize = True
        Me.lbl_CompanyName.Location = New System.Drawing.Point(26, 49)
        Me.lbl_CompanyName.Name = "lbl_CompanyName"
        Me.lbl_CompanyName.Size = New System.Drawing.Size(51, 13)
        Me.lbl_CompanyName.TabIndex = 5
        Me.lbl_CompanyName.Text = "Company"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(337, 215)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 24)
        Me.btn_Cancel.TabIndex = 11
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(249, 215)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 24)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'pic_logo
        '
        Me.pic_logo.BackColor = System.Drawing.Color.White
        Me.pic_logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_logo.Location = New System.Drawing.Point(169, 127)
        Me.pic_logo.Name = "pic_logo"
        Me.pic_logo.Size = New System.Drawing.Size(85, 54)
        Me.pic_logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_logo.TabIndex = 12
        Me.pic_logo.TabStop = False
        '
        'frm_References
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(433, 248)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Information)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_References.SetHelpKeyword(Me, "0003")
        Me.hlp_References.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_References"
        Me.hlp_References.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "References"
        Me.grp_Information.ResumeLayout(False)
        Me.grp_Information.PerformLayout()
        CType(Me.pic_logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_Information As System.Windows.Forms.GroupBox
    Friend WithEvents txt_MemberReference As System.Windows.Forms.TextBox
    Friend WithEvents lbl_MemberReference As System.Windows.Forms.Label
    Friend WithEvents txt_JobTitle As System.Windows.Forms.TextBox
    Friend WithEvents lbl_JobTitle As System.Windows.Forms.Label
    Friend WithEvents txt_CompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CompanyName As System.Windows.Forms.Label
    Friend WithEvents txt_UserName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_UserName As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_SelectLogo As System.Windows.Forms.Button
    Friend WithEvents hlp_References As System.Windows.Forms.HelpProvider
    Friend WithEvents lbl_logo As System.Windows.Forms.Label
    Friend WithEvents btn_RemoveLogo As System.Windows.Forms.Button
    Friend WithEvents pic_logo As System.Windows.Forms.PictureBox
End Class
