<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DatabaseOptions
    Inherits System.Windows.Forms.Form

    'Form réélère la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_DatabaseOptions))
        Me.chk_AciersNonCompatibleEpaisseur = New System.Windows.Forms.CheckBox()
        Me.grp_SaveOptions = New System.Windows.Forms.GroupBox()
        Me.chk_Sauvegarde = New System.Windows.Forms.CheckBox()
        Me.lbl_ChoixSteel = New System.Windows.Forms.Label()
        Me.cmb_ChoixAcier = New System.Windows.Forms.ComboBox()
        Me.grp_Steel = New System.Windows.Forms.GroupBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.chk_HideProfileFilter = New System.Windows.Forms.CheckBox()
        Me.grp_Profiles = New System.Windows.Forms.GroupBox()
        Me.txt_FiltreSoft = New System.Windows.Forms.TextBox()
        Me.lbl_FiltreSolft = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.grp_SaveOptions.SuspendLayout
        Me.grp_Steel.SuspendLayout
        Me.grp_Profiles.SuspendLayout
        Me.SuspendLayout
        '
        'chk_AciersNonCompatibleEpaisseur
        '
        Me.chk_AciersNonCompatibleEpaisseur.AutoSize = true
        Me.chk_AciersNonCompatibleEpaisseur.Location = New System.Drawing.Point(17, 27)
        Me.chk_AciersNonCompatibleEpaisseur.Name = "chk_AciersNonCompatibleEpaisseur"
        Me.chk_AciersNonCompatibleEpaisseur.Size = New System.Drawing.Size(251, 17)
        Me.chk_AciersNonCompatibleEpaisseur.TabIndex = 8
        Me.chk_AciersNonCompatibleEpaisseur.Text = "Hide steels not compatible with profile thickness"
        Me.chk_AciersNonCompatibleEpaisseur.UseVisualStyleBackColor = true
        '
        'grp_SaveOptions
        '
        Me.grp_SaveOptions.Controls.Add(Me.chk_Sauvegarde)
        Me.grp_SaveOptions.Location = New System.Drawing.Point(15, 235)
        Me.grp_SaveOptions.Name = "grp_SaveOptions"
        Me.grp_SaveOptions.Size = New System.Drawing.Size(494, 62)
        Me.grp_SaveOptions.TabIndex = 25
        Me.grp_SaveOptions.TabStop = false
        Me.grp_SaveOptions.Text = "Save options"
        '
        'chk_Sauvegarde
        '
        Me.chk_Sauvegarde.AutoSize = true
        Me.chk_Sauvegarde.Location = New System.Drawing.Point(20, 28)
        Me.chk_Sauvegarde.Name = "chk_Sauvegarde"
        Me.chk_Sauvegarde.Size = New System.Drawing.Size(244, 17)
        Me.chk_Sauvegarde.TabIndex = 0
        Me.chk_Sauvegarde.Text = "Save these options for the next Expert session"
        Me.chk_Sauvegarde.UseVisualStyleBackColor = true
        '
        'lbl_ChoixSteel
        '
        Me.lbl_ChoixSteel.AutoSize = true
        Me.lbl_ChoixSteel.Location = New System.Drawing.Point(26, 56)
        Me.lbl_ChoixSteel.Name = "lbl_ChoixSteel"
        Me.lbl_ChoixSteel.Size = New System.Drawing.Size(149, 13)
        Me.lbl_ChoixSteel.TabIndex = 2
        Me.lbl_ChoixSteel.Text = "Options for the steel  selection"
        '
        'cmb_ChoixAcier
        '
        Me.cmb_ChoixAcier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ChoixAcier.FormattingEnabled = true
        Me.cmb_ChoixAcier.Location = New System.Drawing.Point(52, 83)
        Me.cmb_ChoixAcier.Name = "cmb_ChoixAcier"
        Me.cmb_ChoixAcier.Size = New System.Drawing.Size(408, 21)
        Me.cmb_ChoixAcier.TabIndex = 9
        '
        'grp_Steel
        '
        Me.grp_Steel.Controls.Add(Me.cmb_ChoixAcier)
        Me.grp_Steel.Controls.Add(Me.chk_AciersNonCompatibleEpaisseur)
        Me.grp_Steel.Controls.Add(Me.lbl_ChoixSteel)
        Me.grp_Steel.Location = New System.Drawing.Point(15, 106)
        Me.grp_Steel.Name = "grp_Steel"
        Me.grp_Steel.Size = New System.Drawing.Size(494, 123)
        Me.grp_Steel.TabIndex = 24
        Me.grp_Steel.TabStop = false
        Me.grp_Steel.Text = "Steels database"
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(339, 303)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 24)
        Me.btn_OK.TabIndex = 20
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = true
        '
        'chk_HideProfileFilter
        '
        Me.chk_HideProfileFilter.AutoSize = true
        Me.chk_HideProfileFilter.Location = New System.Drawing.Point(17, 51)
        Me.chk_HideProfileFilter.Name = "chk_HideProfileFilter"
        Me.chk_HideProfileFilter.Size = New System.Drawing.Size(148, 17)
        Me.chk_HideProfileFilter.TabIndex = 0
        Me.chk_HideProfileFilter.Text = "Hide unauthorized profiles"
        Me.chk_HideProfileFilter.UseVisualStyleBackColor = true
        '
        'grp_Profiles
        '
        Me.grp_Profiles.Controls.Add(Me.txt_FiltreSoft)
        Me.grp_Profiles.Controls.Add(Me.lbl_FiltreSolft)
        Me.grp_Profiles.Controls.Add(Me.chk_HideProfileFilter)
        Me.grp_Profiles.Location = New System.Drawing.Point(15, 12)
        Me.grp_Profiles.Name = "grp_Profiles"
        Me.grp_Profiles.Size = New System.Drawing.Size(494, 88)
        Me.grp_Profiles.TabIndex = 23
        Me.grp_Profiles.TabStop = false
        Me.grp_Profiles.Text = "Profiles database"
        '
        'txt_FiltreSoft
        '
        Me.txt_FiltreSoft.Location = New System.Drawing.Point(147, 18)
        Me.txt_FiltreSoft.Name = "txt_FiltreSoft"
        Me.txt_FiltreSoft.Size = New System.Drawing.Size(100, 20)
        Me.txt_FiltreSoft.TabIndex = 2
        '
        'lbl_FiltreSolft
        '
        Me.lbl_FiltreSolft.Location = New System.Drawing.Point(11, 21)
        Me.lbl_FiltreSolft.Name = "lbl_FiltreSolft"
        Me.lbl_FiltreSolft.Size = New System.Drawing.Size(130, 17)
        Me.lbl_FiltreSolft.TabIndex = 1
        Me.lbl_FiltreSolft.Text = "Software filter"
        Me.lbl_FiltreSolft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(427, 303)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 24)
        Me.btn_Cancel.TabIndex = 21
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = true
        '
        'frm_DatabaseOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(521, 336)
        Me.Controls.Add(Me.grp_SaveOptions)
        Me.Controls.Add(Me.grp_Steel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Profiles)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = true
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frm_DatabaseOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database options"
        Me.grp_SaveOptions.ResumeLayout(false)
        Me.grp_SaveOptions.PerformLayout
        Me.grp_Steel.ResumeLayout(false)
        Me.grp_Steel.PerformLayout
        Me.grp_Profiles.ResumeLayout(false)
        Me.grp_Profiles.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents chk_AciersNonCompatibleEpaisseur As System.Windows.Forms.CheckBox
    Friend WithEvents grp_SaveOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Sauvegarde As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_ChoixSteel As System.Windows.Forms.Label
    Friend WithEvents cmb_ChoixAcier As System.Windows.Forms.ComboBox
    Friend WithEvents grp_Steel As System.Windows.Forms.GroupBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents chk_HideProfileFilter As System.Windows.Forms.CheckBox
    Friend WithEvents grp_Profiles As System.Windows.Forms.GroupBox
    Friend WithEvents txt_FiltreSoft As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FiltreSolft As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
