''' <summary>
''' Shows a localized version-update notice; on load it fills the captions from the language block,
''' then lets the user carry on, quit the whole program, follow the update link or download the
''' sections file.
''' </summary>
Public Class frm_NewVersion

    Private Sub frm_NewVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GestionLangue()
    End Sub

    Private Sub GestionLangue()
        Dim Dic_Langue As New Dictionary(Of String, String)
        Dim lof As New cls_LinesOfFile(FILEMEMBER.Langue, "#FRMNEWVERSION")

        ' Fills the dictionary from the language block; each Item lookup below throws if its key
        ' is missing, and nothing here catches it.
        lof.CreationBloc(Dic_Langue)
        Me.Icon = frm_MAIN.Icon

        Me.Text = Dic_Langue.Item("TITLE")
        Me.grp_UpdateVersion.Text = Dic_Langue.Item("GRPVERSION")
        Me.grp_Database.Text = Dic_Langue.Item("GRPDATABASE")

        Me.btn_Database.Text = Dic_Langue.Item("DOWNLOAD")
        Me.btn_Continue.Text = Dic_Langue.Item("CONTINUE")
        Me.btn_Exit.Text = Dic_Langue.Item("EXIT")

    End Sub
    Private Sub btn_Continue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Continue.Click
        Me.Close()
    End Sub

    Private Sub btn_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Exit.Click
        ' End stops the whole application right after this form closes.
        Me.Close() : End
    End Sub

    Private Sub lkl_Update_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkl_Update.LinkClicked
        ' Hands the link text to the shell, which opens it with the default handler.
        Process.Start(lkl_Update.Text)
    End Sub

    Private Sub btn_Database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Database.Click
        Dim lResult As Boolean
        ' Downloads the file named in SectionsFile; the success flag it returns is not checked.
        FileDownload(SectionsFile, lResult)
    End Sub

    Dim AdresseInternet As String = "http://www.updates.example/maj"
    Dim SectionsFile As String = "Sections.dbb"


End Class
