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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_References))
        Me.grp_Information = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txt_MemberReference = New System.Windows.Forms.TextBox()
        Me.lbl_MemberReference = New System.Windows.Forms.Label()
        Me.txt_JobTitle = New System.Windows.Forms.TextBox()
        Me.lbl_JobTitle = New System.Windows.Forms.Label()
        Me.txt_CompanyName = New System.Windows.Forms.TextBox()
        Me.lbl_CompanyName = New System.Windows.Forms.Label()
        Me.txt_UserName = New System.Windows.Forms.TextBox()
        Me.lbl_UserName = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_TMP = New System.Windows.Forms.Button()
        Me.hlp_References = New System.Windows.Forms.HelpProvider()
        Me.grp_Information.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Information
        '
        Me.grp_Information.Controls.Add(Me.TableLayoutPanel1)
        Me.grp_Information.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grp_Information.Location = New System.Drawing.Point(12, 12)
        Me.grp_Information.Name = "grp_Information"
        Me.grp_Information.Size = New System.Drawing.Size(384, 156)
        Me.grp_Information.TabIndex = 1
        Me.grp_Information.TabStop = False
        Me.grp_Information.Text = "References"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.02564!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.97436!))
        Me.TableLayoutPanel1.Controls.Add(Me.txt_MemberReference, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_MemberReference, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_JobTitle, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_JobTitle, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_CompanyName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_CompanyName, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_UserName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_UserName, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(18, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(351, 125)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'txt_MemberReference
        '
        Me.txt_MemberReference.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_MemberReference.Location = New System.Drawing.Point(146, 99)
        Me.txt_MemberReference.Name = "txt_MemberReference"
        Me.txt_MemberReference.Size = New System.Drawing.Size(181, 20)
        Me.txt_MemberReference.TabIndex = 10
        '
        'lbl_MemberReference
        '
        Me.lbl_MemberReference.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_MemberReference.AutoSize = True
        Me.lbl_MemberReference.Location = New System.Drawing.Point(3, 102)
        Me.lbl_MemberReference.Name = "lbl_MemberReference"
        Me.lbl_MemberReference.Size = New System.Drawing.Size(88, 13)
        Me.lbl_MemberReference.TabIndex = 9
        Me.lbl_MemberReference.Text = "Project reference"
        '
        'txt_JobTitle
        '
        Me.txt_JobTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_JobTitle.Location = New System.Drawing.Point(146, 67)
        Me.txt_JobTitle.Name = "txt_JobTitle"
        Me.txt_JobTitle.Size = New System.Drawing.Size(181, 20)
        Me.txt_JobTitle.TabIndex = 8
        '
        'lbl_JobTitle
        '
        Me.lbl_JobTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_JobTitle.AutoSize = True
        Me.lbl_JobTitle.Location = New System.Drawing.Point(3, 71)
        Me.lbl_JobTitle.Name = "lbl_JobTitle"
        Me.lbl_JobTitle.Size = New System.Drawing.Size(69, 13)
        Me.lbl_JobTitle.TabIndex = 7
        Me.lbl_JobTitle.Text = "Project name"
        '
        'txt_CompanyName
        '
        Me.txt_CompanyName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_CompanyName.Location = New System.Drawing.Point(146, 36)
        Me.txt_CompanyName.Name = "txt_CompanyName"
        Me.txt_CompanyName.Size = New System.Drawing.Size(181, 20)
        Me.txt_CompanyName.TabIndex = 6
        '
        'lbl_CompanyName
        '
        Me.lbl_CompanyName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_CompanyName.AutoSize = True
        Me.lbl_CompanyName.Location = New System.Drawing.Point(3, 40)
        Me.lbl_CompanyName.Name = "lbl_CompanyName"
        Me.lbl_CompanyName.Size = New System.Drawing.Size(51, 13)
        Me.lbl_CompanyName.TabIndex = 5
        Me.lbl_CompanyName.Text = "Company"
        '
        'txt_UserName
        '
        Me.txt_UserName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_UserName.Location = New System.Drawing.Point(146, 5)
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.Size = New System.Drawing.Size(181, 20)
        Me.txt_UserName.TabIndex = 4
        '
        'lbl_UserName
        '
        Me.lbl_UserName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_UserName.AutoSize = True
        Me.lbl_UserName.Location = New System.Drawing.Point(3, 9)
        Me.lbl_UserName.Name = "lbl_UserName"
        Me.lbl_UserName.Size = New System.Drawing.Size(65, 13)
        Me.lbl_UserName.TabIndex = 3
        Me.lbl_UserName.Text = "User's name"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(314, 182)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(82, 24)
        Me.btn_Cancel.TabIndex = 11
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.Location = New System.Drawing.Point(226, 182)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(82, 24)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_TMP
        '
        Me.btn_TMP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_TMP.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_TMP.Location = New System.Drawing.Point(138, 182)
        Me.btn_TMP.Name = "btn_TMP"
        Me.btn_TMP.Size = New System.Drawing.Size(82, 24)
        Me.btn_TMP.TabIndex = 7
        Me.btn_TMP.Text = "btn_TMP"
        Me.btn_TMP.UseVisualStyleBackColor = True
        Me.btn_TMP.Visible = False
        '
        'frm_References
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(410, 218)
        Me.Controls.Add(Me.btn_TMP)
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
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_TMP As System.Windows.Forms.Button
End Class
