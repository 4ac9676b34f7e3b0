''' <summary>
''' Dialog that edits the current entry tabMembers(indMemberEnCours) and the logo file at
''' FileMEMBER.Logo; on Load it sets the language texts, then fills the fields, and OK writes them
''' back.
''' </summary>
Public Class frm_References
    ''' <summary>
    ''' Defaults kept when the language block has no FILE or MSGREMOVE entry.
    ''' </summary>
    Private str_File$ = "Bitmap File"
    Private str_Remove$ = "Do you really want to remove the logo"

    Private Sub frm_Reference_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        GestionLangue()
        InitialiseWindow()
    End Sub

    Private Sub GestionLangue()
        Dim c_Chaine As New Dictionary(Of String, String)
        Dim obj_Langue As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMREFERENCES")
        obj_Langue.CreationBloc(c_Chaine)
        ' A missing key throws on lookup, so every assignment after it is skipped and those
        ' controls keep their designer texts.
        Try
            Me.Text = c_Chaine("TITLE")

            Me.btn_OK.Text = c_Chaine("OK")
            Me.btn_Cancel.Text = c_Chaine("CANCEL")

            Me.grp_Information.Text = c_Chaine("TITLE")
            Me.lbl_UserName.Text = c_Chaine("USERNAME")
            Me.lbl_CompanyName.Text = c_Chaine("COMPANY")
            Me.lbl_JobTitle.Text = c_Chaine("JOBTITLE")
            Me.lbl_MemberReference.Text = c_Chaine("MEMBERREF")
            Me.lbl_logo.Text = c_Chaine("LOGO")
            Me.btn_SelectLogo.Text = c_Chaine("SELECTLOGO")
            Me.btn_RemoveLogo.Text = c_Chaine("REMOVELOGO")

            str_File = c_Chaine("FILE")
            str_Remove = c_Chaine("MSGREMOVE")
        Catch ex As Exception

        End Try
        ' Appended outside the Try, so the question mark is added whether the message came from
        ' the language file or from the default.
        str_Remove &= " ?"
    End Sub

    Private Sub InitialiseWindow()
        Me.hlp_References.HelpNamespace = FileMEMBER.Help

        Me.txt_UserName.Text = tabMembers(indMemberEnCours).UserName
        Me.txt_CompanyName.Text = tabMembers(indMemberEnCours).Company
        Me.txt_JobTitle.Text = tabMembers(indMemberEnCours).JobTitle
        Me.txt_MemberReference.Text = tabMembers(indMemberEnCours).Reference

        ' The enabled state of this button also records whether the logo should still exist when
        ' the dialog closes; btn_OK_Click reads it.
        Me.btn_RemoveLogo.Enabled = IO.File.Exists(FileMEMBER.Logo)

        If IO.File.Exists(FileMEMBER.Logo) Then
            Using fs As IO.FileStream = New IO.FileStream(FileMEMBER.Logo, IO.FileMode.Open)
                Using img As Image = Image.FromStream(fs)
                    Me.pic_logo.Image = New Bitmap(img)
                End Using
            End Using
        Else
            Me.pic_logo.Image = Nothing
        End If
    End Sub

    Private Sub SaveData()
        ' The fields are copied and IsModified called only when at least one of the four differs,
        ' so an unchanged dialog leaves the member unmarked.
        If (tabMembers(indMemberEnCours).UserName <> Me.txt_UserName.Text) Or
            (tabMembers(indMemberEnCours).Company <> Me.txt_CompanyName.Text) Or
            (tabMembers(indMemberEnCours).JobTitle <> Me.txt_JobTitle.Text) Or
            (tabMembers(indMemberEnCours).Reference <> Me.txt_MemberReference.Text) Then
            tabMembers(indMemberEnCours).UserName = Me.txt_UserName.Text
            tabMembers(indMemberEnCours).Company = Me.txt_CompanyName.Text
            tabMembers(indMemberEnCours).JobTitle = Me.txt_JobTitle.Text
            tabMembers(indMemberEnCours).Reference = Me.txt_MemberReference.Text
            tabMembers(indMemberEnCours).IsModified()
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        SaveData()
        ' Removal of the logo happens only here: when btn_RemoveLogo_Click has disabled the button
        ' and the file is still present, it is deleted, while Cancel skips this and keeps the
        ' file.
        If Not Me.btn_RemoveLogo.Enabled AndAlso IO.File.Exists(FileMEMBER.Logo) Then IO.File.Delete(FileMEMBER.Logo)
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub frm_References_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UserName.KeyPress, _
        txt_CompanyName.KeyPress, txt_JobTitle.KeyPress, txt_MemberReference.KeyPress
        Select Case e.KeyChar
            ' Enter in any of the four text boxes saves the fields into the member without closing
            ' the dialog.
            Case Chr(Keys.Enter)
                SaveData()
            Case Else

        End Select
    End Sub

    Private Sub btn_SelectLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SelectLogo.Click
        Dim Get_Logo As New OpenFileDialog
        ' With the default text this gives "Bitmap File | *.bmp", the description and the pattern
        ' being split on the bar.
        Get_Logo.Filter = str_File & " | *.bmp"
        Get_Logo.InitialDirectory = DirectoryMEMBER.UserDatabase

        Dim curDir As New System.IO.DirectoryInfo(DirectoryMEMBER.UserDatabase)
        ' The first bitmap found in the user database folder is preselected; an empty folder
        ' leaves the name blank.
        Dim aFiles() As IO.FileInfo = curDir.GetFiles("*.bmp")
        If aFiles.Length > 0 Then
            Get_Logo.FileName = aFiles(0).Name
        End If

        Try
            If Get_Logo.ShowDialog() = DialogResult.OK And Get_Logo.FileName <> String.Empty Then
                ' The chosen file is read first, so a file that is not an image leaves the logo as
                ' it was.
                Using fs As IO.FileStream = New IO.FileStream(Get_Logo.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Using img As Image = Image.FromStream(fs)
                        Me.pic_logo.Image = New Bitmap(img)
                    End Using
                End Using
                ' The chosen file overwrites the logo path at once, so the new logo stays even if
                ' the dialog is then cancelled.
                IO.File.Copy(Get_Logo.FileName, FileMEMBER.Logo, True)
                Me.pic_logo.Invalidate()
                ' Re-enabling the button also drops a pending removal, so OK keeps the new logo.
                Me.btn_RemoveLogo.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_RemoveLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemoveLogo.Click

        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.Icon = Me.Icon
        If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            ' Only the preview and the button change here; the file itself is deleted in
            ' btn_OK_Click.
            Me.pic_logo.Image = Nothing
            Me.btn_RemoveLogo.Enabled = False
        End If
        frm_MsgBoxYesNo.Dispose()
    End Sub
End Class
