''' <summary>
''' Shows a notice in one tab per installed language and lets the user read it in any of them. On
''' load, InintialiseWindow reads the version, takes the preferred language from a Member.INI
''' settings file, and scans the program folder for .LNG files to build the tab list. It then
''' selects the matching tab and calls GestionLangue. GestionLangue fills Mots with English
''' defaults, overrides them from the selected language's file, and puts a single label into the
''' selected tab. The lBuild flag stops the tab-change handler from running while the tabs are being
''' rebuilt. The chosen index is also kept in indLangueWarning.
''' </summary>
Public Class frm_Warning

#Region "Membres"
    ''' <summary>Chaine de caractères pour conserver le répertoire du programme</summary>
    Private InstallationDir As String = My.Application.Info.DirectoryPath

    ''' <summary>
    ''' Enuméré pour la gestion du langage ... "Mots" -> Table(String) (1 case par mot) - En fonction du langage il va contenir la chaine correspondante
    ''' </summary>
    Private Mots() As String

    ''' <summary>
    ''' Indexes into Mots, so each value must match the position at which GestionLangue assigns the
    ''' corresponding default text.
    ''' </summary>
    Private Enum enu_Mots As Integer
        Warning = 0
        First = 1
        Second = 2
        Third = 3
        Fourth = 4
    End Enum

    ''' <summary>Liste des langues installées</summary>
    ''' <remarks>
    ''' Chaque modification ou nouveau fichier langue doit avoir son pendant dans cette liste.
    ''' </remarks>
    Private lst_Langue As New List(Of String)

    ''' <summary>
    ''' True only while InintialiseWindow runs, because clearing, adding and selecting tabs raises
    ''' SelectedIndexChanged before the tabs are complete.
    ''' </summary>
    Private lBuild As Boolean
#End Region

#Region "Methodes"

    ''' <summary>
    ''' Rebuilds the text for whichever tab is selected. It is called once at load and again on
    ''' every tab change.
    ''' </summary>
    Private Sub GestionLangue()
        ''---------------------------
        ''Déclarations des variables
        ''---------------------------
        Dim indice As Integer
        Dim file As String
        Dim LNG As Dictionary(Of String, String)
        Dim hFile As cls_LinesOfFile

        ''--------------------------
        ''Gestion des mots par defaut (ANGLAIS en l'occurence)
        ''--------------------------
        indice = -1
        ' The first ReDim has no Preserve, so each call starts from a fresh array before it grows
        ' to five entries.
        indice = indice + 1 : ReDim Mots(indice) : Mots(indice) = "Warning !"
        indice = indice + 1 : ReDim Preserve Mots(indice) : Mots(indice) = "The following software may be used for working out technical solutions during preparatory engineering studies."
        indice = indice + 1 : ReDim Preserve Mots(indice) : Mots(indice) = "Because of the complexity of the calculations involved, the software is only for users who are able to make themselve an accurate idea of its possibilities, its limitations and adequacy to the various practical applications. The user will use it under his own responsibilities at his own risk."
        indice = indice + 1 : ReDim Preserve Mots(indice) : Mots(indice) = "This software is available free of charge. No rights are conferred on the user of the present software. The property and all intellectual rights of the latter continue belonging exclusively to ELNEVIK. The use of this software involves no guarantee for the profit of the user who is committed to keep ELNEVIK released and unharmed from any direct or indirect recourse and damage resulting from an incorrect or improper use or from a use for inadequate or inappropriate ends."
        indice = indice + 1 : ReDim Preserve Mots(indice) : Mots(indice) = "BY PRESSING THE ""ACCEPT"" BUTTON, THE USER EXPRESSLY DECLARES THAT HE HAS ATTENTIVELY READ THE ABOVEMENTIONED TEXT AND THAT HE ACCEPTS ALL THE JURIDICAL EFFECTS AND OBLIGATIONS RESULTING FOR HIM."

        ''----------------------------------
        ''Gestion de la langue du programme
        ''----------------------------------
        file = InstallationDir & "\Member_" & If(lst_Langue.Count = 0, "EN", lst_Langue(tab_Warning.SelectedIndex).Substring(0, 2).ToUpper) & ".LNG"
        LNG = New Dictionary(Of String, String)
        ' The file name uses the first two letters of the selected tab's title, upper-cased; for
        ' example, "Français" gives Member_FR.LNG. When no languages were found, it falls back to
        ' EN. CreationBloc fills LNG, which is then read by key.
        hFile = New cls_LinesOfFile(file, "#WARNING")
        hFile.CreationBloc(LNG)
        ' A missing key throws and the exception is swallowed. Assignments before that key keep
        ' the file's text, while later ones keep the English defaults or the current button
        ' captions.
        Try
            btn_Agree.Text = LNG("AGREE")
            btn_Exit.Text = LNG("EXIT")

            Mots(enu_Mots.Warning) = LNG("WARNING")
            Mots(enu_Mots.First) = LNG("FIRST")
            Mots(enu_Mots.Second) = LNG("SECOND")
            Mots(enu_Mots.Third) = LNG("THIRD")
            Mots(enu_Mots.Fourth) = LNG("FOURTH")

        Catch ex As Exception
        Finally
            ' Runs whether or not a key was missing.
            LNG.Clear()
        End Try

        ''------------------------------------------
        ''Création du label à inclure dans l'onglet
        ''------------------------------------------
        Dim hLabel As New Label
        ' The title is upper-cased, and it and the four paragraphs are separated by blank lines.
        hLabel.Text = Mots(enu_Mots.Warning).ToUpper & vbCrLf & vbCrLf & _
                      Mots(enu_Mots.First) & vbCrLf & vbCrLf & _
                      Mots(enu_Mots.Second) & vbCrLf & vbCrLf & _
                      Mots(enu_Mots.Third) & vbCrLf & vbCrLf & _
                      Mots(enu_Mots.Fourth)
        ' Leaves a 4-pixel margin on every side, which is why 8 is subtracted from the tab's width
        ' and height.
        hLabel.Left = 4 : hLabel.Top = 4
        hLabel.Width = tab_Warning.SelectedTab.Width - 8
        hLabel.Height = tab_Warning.SelectedTab.Height - 8

        ''----------------------------------
        ''Déversement du controle label dans l'onglet
        ''----------------------------------
        For i As Integer = tab_Warning.SelectedTab.Controls.Count - 1 To 0 Step -1
            ' Clear alone would remove the old label without disposing it. The loop goes backwards
            ' because disposing a control also removes it from its parent's collection, so a
            ' forward loop would skip entries.
            tab_Warning.SelectedTab.Controls(i).Dispose()
        Next i
        tab_Warning.SelectedTab.Controls.Clear()
        tab_Warning.SelectedTab.Controls.Add(hLabel)

    End Sub
    ''' <summary>
    ''' Must run before GestionLangue, since that method relies on lst_Langue and the tab pages
    ''' built here.
    ''' </summary>
    Private Sub InintialiseWindow()

        ''---------------------------
        ''Titre de la fenêtre
        ''---------------------------
        Me.Text = "A3C"

        ''--------------------------
        ''Détermination du numéro de version
        ''--------------------------
        Dim version As String = Application.ProductVersion
        Dim strFileINI As String
        Dim di As System.IO.DirectoryInfo
        Dim rgFiles As System.IO.FileInfo()
        Dim indice As Integer  'Compteur de boucle
        Dim delim() As Char = {"."c}
        Dim util() As String = version.Split(delim)
        Dim strLangue As String = "EN" 'Langue par defaut 

        VersionMEMBER.Principal = util(0)
        VersionMEMBER.Secondaire = util(1)
        VersionMEMBER.Revision = util(2)
        VersionMEMBER.Beta = util(3)

        ''--------------------------
        ''Determination de la langue du programme 
        ''si il y a un fichier Member.INI dans le dossier Application Data puis on récupère la langue
        ''--------------------------
        strFileINI = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\A3C\Config " & GetVersion() & "\Member.INI"

        'Recherche de la langue dans le fichier Member.INI
        If IO.File.Exists(strFileINI) Then
            ' If the file or its LANGUE key is missing, strLangue stays "EN".
            Dim INI As Dictionary(Of String, String) = New Dictionary(Of String, String)
            Dim hFile As cls_LinesOfFile = New cls_LinesOfFile(strFileINI)
            hFile.CreationBloc(INI)
            Try
                strLangue = INI("LANGUE")
            Catch ex As Exception
            Finally
                INI.Clear()
            End Try
        End If

        ''Chargement des langues installées
        di = New System.IO.DirectoryInfo(InstallationDir)
        rgFiles = di.GetFiles("*.LNG")
        indice = -1
        ' An upper bound of -1 means the folder held no .LNG file.
        If rgFiles.GetUpperBound(0) > -1 Then

            For Each fi As System.IO.FileInfo In rgFiles

                ' Any file whose name contains NDC is not treated as a language.
                If fi.Name.IndexOf("NDC") >= 0 Then Continue For    ''On écarte toutes les NDC des fichiers de langue.

                indice = indice + 1
                ' Takes the two letters after the last underscore, so Member_EN.LNG gives "EN".
                ' Only EN and FR produce a tab.
                Select Case fi.Name.Substring(fi.Name.LastIndexOf("_") + 1, 2).ToUpper
                    Case "EN" : lst_Langue.Add("English")
                    Case "FR" : lst_Langue.Add("Français")
                End Select

            Next fi
        End If

        ''Chargement des langues dans la boîte de dialogue
        Me.tab_Warning.TabPages.Clear()
        ' No recognised language gives a single English tab. lst_Langue stays empty, so
        ' GestionLangue picks the EN file.
        If lst_Langue.Count = 0 Then
            Me.tab_Warning.TabPages.Add("English")
            indLangueWarning = 0
        Else
            For i As Integer = 0 To lst_Langue.Count - 1
                Me.tab_Warning.TabPages.Add(lst_Langue(i))
                tab_Warning.TabPages(i).BackColor = System.Drawing.SystemColors.Window
            Next i

            ''Gestion de la langue recuperée dans le fichier Member.INI
            Dim trouve As Boolean = False
            For i As Integer = 0 To lst_Langue.Count - 1
                ' Matches on the first two letters, ignoring case; for example, a stored "fr"
                ' selects "Français".
                If lst_Langue(i).Substring(0, 2).ToUpper = strLangue.Substring(0, 2).Trim.ToUpper Then
                    trouve = True
                    indLangueWarning = i
                    Exit For
                End If
            Next i
            ' An unknown stored language falls back to the first tab.
            If Not trouve Then indLangueWarning = 0
        End If

        ' While lBuild is set, this selection does not reach GestionLangue through the event, so
        ' it is called explicitly next.
        Me.tab_Warning.SelectedIndex = indLangueWarning
        GestionLangue()

        ' Tab headers share the width evenly; for example, a width of 404 with two tabs gives 200
        ' each.
        Me.tab_Warning.ItemSize = New System.Drawing.Size((Me.tab_Warning.Width - 4) / Me.tab_Warning.TabCount, Me.tab_Warning.ItemSize.Height)
    End Sub
#End Region

#Region "Evenements"

    ''' <summary>
    ''' lBuild is cleared only after setup, so later tab changes by the user are handled.
    ''' </summary>
    Private Sub Frm_Warning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lBuild = True
        InintialiseWindow()
        lBuild = False
    End Sub

    ''' <summary>
    ''' Records the chosen language index and redraws the notice in that language.
    ''' </summary>
    Private Sub tab_Warning_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Warning.SelectedIndexChanged
        If lBuild Then Exit Sub

        indLangueWarning = tab_Warning.SelectedIndex

        GestionLangue()
    End Sub

#End Region

End Class
