''' <summary>
''' Shows the user name, company, job title and reference of the member at indMemberEnCours in
''' tabMembers, and lets the user edit them. On load, captions are translated from the language file
''' first, then the text boxes are filled from that member. Edits reach the member only through
''' SaveData, which OK runs before closing and Enter runs in any text box. Cancel just closes, so
''' anything already saved by Enter stays.
''' </summary>
Public Class frm_References
    '__________________________________________________
    '
    ' METHODE DE CLASSE
    '__________________________________________________
    Private Sub frm_Reference_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GestionLangue()
        InitialiseWindow()
    End Sub

    Private Sub GestionLangue()
        'Langue
        Dim dico As Dictionary(Of String, String) = New Dictionary(Of String, String)

        ' Reads the #FRMREFERENCES block of the language file into dico, where each caption is
        ' then looked up by key.
        Dim FichierLang As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMREFERENCES")
        FichierLang.CreationBloc(dico)

        ' A missing key makes Item throw, so captions set before it keep their new text and the
        ' rest keep their designer text.
        Try
            Me.Text = dico.Item("TITLE")

            Me.btn_OK.Text = dico.Item("OK")
            Me.btn_Cancel.Text = dico.Item("CANCEL")

            Me.grp_Information.Text = dico.Item("TITLE")
            Me.lbl_UserName.Text = dico.Item("USERNAME")
            Me.lbl_CompanyName.Text = dico.Item("COMPANY")
            Me.lbl_JobTitle.Text = dico.Item("JOBTITLE")
            Me.lbl_MemberReference.Text = dico.Item("MEMBERREF")
        Catch ex As Exception
            ' The error text comes from the #MESSAGEERREURS block, loaded into the same
            ' dictionary.
            Dim FichierLang2 = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            FichierLang2.CreationBloc(dico)
            MsgBox(dico.Item("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try


    End Sub
    Private Sub InitialiseWindow()
        'Help
        Me.hlp_References.HelpNamespace = FileMEMBER.Help

        txt_UserName.Text = tabMembers(indMemberEnCours).UserName
        txt_CompanyName.Text = tabMembers(indMemberEnCours).Company
        txt_JobTitle.Text = tabMembers(indMemberEnCours).JobTitle
        txt_MemberReference.Text = tabMembers(indMemberEnCours).Reference
    End Sub

    Private Sub SaveData()
        ' Writes back and flags the member as modified only when at least one box differs, so
        ' pressing OK with no change leaves the member unflagged.
        If tabMembers(indMemberEnCours).UserName <> txt_UserName.Text _
            Or tabMembers(indMemberEnCours).Company <> txt_CompanyName.Text _
            Or tabMembers(indMemberEnCours).JobTitle <> txt_JobTitle.Text _
            Or tabMembers(indMemberEnCours).Reference <> txt_MemberReference.Text Then

            tabMembers(indMemberEnCours).UserName = txt_UserName.Text
            tabMembers(indMemberEnCours).Company = txt_CompanyName.Text
            tabMembers(indMemberEnCours).JobTitle = txt_JobTitle.Text
            tabMembers(indMemberEnCours).Reference = txt_MemberReference.Text

            tabMembers(indMemberEnCours).IsModified()
        End If
    End Sub

    '__________________________________________________
    '
    ' GESTION DES EVENEMENTS
    '__________________________________________________
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        SaveData()
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub frm_References_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UserName.KeyPress, txt_CompanyName.KeyPress, txt_JobTitle.KeyPress, txt_MemberReference.KeyPress

        Select Case e.KeyChar
            ' Enter saves without closing the form.
            Case Chr(Keys.Enter)
                SaveData()
        End Select
    End Sub

End Class
