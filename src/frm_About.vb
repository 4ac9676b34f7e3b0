''' <summary>
''' About box whose labels come from the #FRMABOUT block of the language file, falling back to the
''' English texts in str.
''' </summary>
Public Class frm_About

#Region "Délcaration des variables"
    'Tableaux de chaînes de caractères permettant de gerer l'affichage de la langue dans le formulaire
    '#FRMABOUT
    Dim str() As String = {"Verification of members in bending and axial compression", _
                           "The internet access is not available"}
#End Region

#Region "Evénéments"

    'Chargement du formulaire
    Private Sub frm_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Appel à la gestion de la langue
        GestionLangue()

    End Sub

    'Gestion de la langue
    Private Sub GestionLangue()

        'Instanciation du dictionnaire qui va nous servir pour la langue
        Dim langueFRM As New Dictionary(Of String, String)
        'Class qui permet de lire les lignes de fichier
        Dim cls As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMABOUT")

        'Creation du bloc
        cls.CreationBloc(langueFRM)

        ' A missing key throws at its own line, so assignments made before it stay and the
        ' remaining str entries keep their English defaults.
        Try
            'Langue
            Me.Text = langueFRM.Item("TITLE") & " " & InformationMEMBER.SoftwareName
            str(0) = langueFRM.Item("VERIFICATION")
            ' The link handlers show str(1) as their warning, so it must be filled here before any
            ' link can be clicked.
            str(1) = langueFRM.Item("INTERNET")

        Catch ex As Exception
            MsgBox("Error in reading Language file : " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            langueFRM.Clear()
        End Try

        'Titre de la verification
        lbl_Verification.Text = str(0)

    End Sub

    'Bouton OK
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Escape also triggers this button because it is the form's CancelButton.
        Me.Close()

    End Sub

    'Fond du formulaire
    Private Sub frm_About_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Dim lineargrad As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.White, SystemColors.InactiveBorder, Drawing2D.LinearGradientMode.Vertical)

        e.Graphics.FillRectangle(lineargrad, 0, 0, Me.Width, Me.Height)

        lineargrad.Dispose()

    End Sub

    'Mise en forme de l'entete
    Private Sub panel_entete_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel_entete.Paint

        'Variables de taille de police à l'entete
        Dim sglSigneW As Single
        Dim sglSigneH As Single
        'Nom du logiciel
        Dim SoftwareName As String = InformationMEMBER.SoftwareName
        Dim NameFont As New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        Dim versionFont As New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)

        ' The width of the first letter sets where the second and third letters and the version
        ' text are drawn.
        sglSigneW = e.Graphics.MeasureString(SoftwareName.Substring(0, 1), NameFont).Width
        sglSigneH = e.Graphics.MeasureString(SoftwareName, NameFont).Height

        'Logo
        e.Graphics.DrawString(SoftwareName.Substring(0, 1), NameFont, Brushes.Blue, 25, 15)
        ' SoftwareName needs at least three characters, or Substring throws while painting.
        e.Graphics.DrawString(SoftwareName.Substring(1, 1), NameFont, Brushes.Gray, 10 + sglSigneW, 15)
        e.Graphics.DrawString(SoftwareName.Substring(2, 1), NameFont, Brushes.Blue, 32 + sglSigneW, 15)

        e.Graphics.DrawString(GetVersion(), versionFont, Brushes.White, 80 + sglSigneW, 32)

    End Sub

    'Hyperlien vers le site PriroNor
    Private Sub lnk_PriroNor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_PriroNor.LinkClicked

        Try
            'Lancement du lien
            StartWithSystem("www.prironor.example/sections")
        Catch ex As Exception
            ' Any failure to open the link is reported as missing internet access.
            MsgBox(str(1), MsgBoxStyle.Exclamation, Me.Text)
        End Try


    End Sub

    'Hyperlien vers le site ELNEVIK
    Private Sub lnk_elnevik_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_elnevik.LinkClicked

        Try
            'Lancement du lien
            StartWithSystem("www.elnevik.example")
        Catch ex As Exception
            MsgBox(str(1), MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

#End Region

End Class
