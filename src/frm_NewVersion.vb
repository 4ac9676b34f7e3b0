Public Class frm_NewVersion
    Private SectionsFile As String = "Sections.dbb"
    ''' <summary>
    ''' Folder name appended to the remote base address to build both database download URLs.
    ''' </summary>
    Private DirectoryMAJ As String = "DataBases"
    ''' <summary>
    ''' Default texts, replaced from the language file by GestionLangue and copied into the labels
    ''' once both databases download.
    ''' </summary>
    Private ProUpdated As String = "The current profiles database is updated"
    Private SteUpdated As String = "The current steels database is updated"

    Private Sub frm_NewVersion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GestionLangue()
        ' Tag stays empty unless btn_Database_Click finishes both downloads, which sets it to
        ' VERSION.
        Me.Tag = String.Empty
    End Sub

    Private Sub GestionLangue()

        Dim TablText As New Dictionary(Of String, String)
        ' Loads the #FRMNEWVERSION block of the language file as key/text pairs; each key read
        ' below must exist or the Dictionary indexer throws.
        Dim m_Lines As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNEWVERSION")
        m_Lines.CreationBloc(TablText)

        Me.Icon = frm_MAIN.Icon
        Me.Text = TablText("TITLE")
        grp_UpdateVersion.Text = TablText("GRPVERSION")
        grp_Database.Text = TablText("GRPDATABASE")
        btn_Database.Text = TablText("DOWNLOAD")
        btn_Continue.Text = TablText("CONTINUE")
        btn_Exit.Text = TablText("EXIT")

        ProUpdated = TablText("UPDATEDPRO")
        SteUpdated = TablText("UPDATEDSTE")

    End Sub


    Private Sub btn_Continue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Continue.Click
        Me.Close()
    End Sub

    Private Sub btn_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Exit.Click
        ' End stops the whole application right after closing, whereas Continue only closes this
        ' dialog.
        Me.Close()
        End
    End Sub

    Private Sub lkl_Update_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkl_Update.LinkClicked
        Dim LinkUri As Uri = Nothing
        ' Only an absolute http or https address in the link text is opened; any other text is
        ' ignored.
        If Uri.TryCreate(Me.lkl_Update.Text, UriKind.Absolute, LinkUri) AndAlso _
           (LinkUri.Scheme = Uri.UriSchemeHttp OrElse LinkUri.Scheme = Uri.UriSchemeHttps) Then
            StartWithSystem(LinkUri.AbsoluteUri)
        End If
    End Sub

    Private Sub btn_Database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Database.Click
        ' Disabled during the downloads so it cannot be clicked again; it is enabled again only if
        ' a download fails.
        btn_Database.Enabled = False

        Dim DownloadSuccess As Boolean
        FileDownload(AdresseInternetMAJ & "/" & DirectoryMAJ & "/AM_HRProfiles.bdb", DirectoryMEMBER.UserDatabase & "\AM_HRProfiles.bdb", DownloadSuccess)
        ' The steels file is fetched only after the profiles file succeeds, so a false flag means
        ' either download failed.
        If DownloadSuccess = True Then
            FileDownload(AdresseInternetMAJ & "/" & DirectoryMAJ & "/AM_HRSteels.bdb", DirectoryMEMBER.UserDatabase & "\AM_HRSteels.bdb", DownloadSuccess)
        End If

        Dim NewVersionError As Boolean
        If DownloadSuccess = False Then
            btn_Database.Enabled = True
        Else
            lbl_DatabaseProfiles.Text = ProUpdated
            lbl_DatabaseSteel.Text = SteUpdated
            'message d'information - La bases de données est mise à jour
            ExtraireVersionFormatBtBase(DirectoryMEMBER.UserDatabase & "\AM_HRProfiles.bdb", OptionsDataBase.VersionBaseProfiles, NewVersionError)
            ExtraireVersionFormatBtBase(DirectoryMEMBER.UserDatabase & "\AM_HRSteels.bdb", OptionsDataBase.VersionBaseAciers, NewVersionError)
            Me.Tag = "VERSION"
        End If
    End Sub
End Class
