''' <summary>
''' Shows the start-up dialog, where the user either creates a new section of a chosen type, reopens
''' a recently used file or browses for an existing file, and hands that choice to the main form's
''' NewSection or OpenFile before closing. On load, the English defaults for the section labels are
''' filled in first, then replaced by entries from the language file when it exists. After that, the
''' section list and the recent-files grid are built. The lBuild flag is raised during this build so
''' the selection handlers do not touch the OK button. List positions are turned back into section
''' types by iTypeSection, which must apply the same filter that decided which items were listed.
''' </summary>
Public Class Frm_FirstWindow
    ''' <summary>
    ''' Values double as tab indexes: tab 0 is the recent-files tab and tab 1 the new-section tab.
    ''' The open-file tab at index 2 has no member here and is tested by its number.
    ''' </summary>
    Private Enum enu_Onglets As Integer
        RecentFiles
        NewSection
    End Enum

    ''' <summary>
    ''' Index k holds the label of the k-th section type in the order Initialise_NewSection walks
    ''' them, from the steel I-profile at 0 to the composite CHS column at 7.
    ''' </summary>
    Private Mots() As String        'Tableau qui va contenir les mots utiles pour la boîte de dialogue,
    'dans la langue choisie.
    Private iSelectedOnglet As Integer = 0      'Index de l'onglet sélectionné
    Private str_Files As String = "Files"       'Traduction du mot "Files" en fonction de la langue choisie

    ''' <summary>
    ''' Checked by both selection handlers so that selections made while the form is being filled do
    ''' not change btn_OK. Load sets btn_OK itself once building is done.
    ''' </summary>
    Private lBuild As Boolean = False       'True si la fenêtre est en cours de construction
    '==================================================================================================
    'Chargement de la fenêtre.
    'Le "Tag" de la fenêtre doit valoir 0 pour que le contenu de l'onglet "Recent Files" soit affiché
    '==================================================================================================
    Private Sub Initialise_DefaultWindow()
        ' Grows Mots by one slot per label, giving eight English entries at indexes 0 to 7. This
        ' must run before GestionLangue, which only overwrites existing slots and would fail on an
        ' empty array.
        Dim i As Integer

        i = -1
        i += 1
        ReDim Mots(i)
        Mots(0) = "Steel element - I-Profile"

        i += 1
        ReDim Preserve Mots(i)
        Mots(1) = "Steel element - Circular Hollow Section"

        i += 1
        ReDim Preserve Mots(i)
        Mots(2) = "Steel element - Square Hollow Section"

        i += 1
        ReDim Preserve Mots(i)
        Mots(3) = "Steel element - Rectangular Hollow Section"

        i += 1
        ReDim Preserve Mots(i)
        Mots(4) = "Fully encased composite column - I-Profile"

        i += 1
        ReDim Preserve Mots(i)
        Mots(5) = "Partially encased composite column - I-Profile"

        i += 1
        ReDim Preserve Mots(i)
        Mots(6) = "Composite column - Circular section - I-Profile"

        i += 1
        ReDim Preserve Mots(i)
        Mots(7) = "Composite column - CHS - I-Profile"
    End Sub
    '==================================================================================================
    'La langue de l'utilisateur influe sur les mots utilisés dans la boîte de dialogue
    '==================================================================================================
    Private Sub GestionLangue()

        ' If there is no language file, the English defaults from Initialise_DefaultWindow and the
        ' designer texts stay in place.
        If System.IO.File.Exists(Mod_Declarations.FileMEMBER.Langue) Then

            Dim LinesOfFile As cls_LinesOfFile
            Dim dic As Dictionary(Of String, String)

            ' Reads the "#GENERAL" block of the language file into key/value pairs, whose keys are
            ' then looked up below.
            LinesOfFile = New cls_LinesOfFile(Mod_Declarations.FileMEMBER.Langue, "#GENERAL")
            dic = New Dictionary(Of String, String)
            LinesOfFile.CreationBloc(dic)
            ' A missing key throws inside the Try and is swallowed. Labels assigned before that
            ' key keep their translation, and the rest keep their English default.
            Try
                Mots(0) = (dic("ACIERI"))             'Steel element - I-Profile
                Mots(1) = (dic("ACIERCHS"))           'Steel element - Circular Hollow Section
                Mots(2) = (dic("ACIERSHS"))           'Steel element - Square Hollow Section
                Mots(3) = (dic("ACIERRHS"))           'Steel element - Rectangular Hollow Section
                Mots(4) = (dic("MIXTETOTALI"))        'Fully encased composite column - I-Profile
                Mots(5) = (dic("MIXTEPARTIELI"))      'Partially encased composite column - I-Profile
                Mots(6) = (dic("MIXTECIRI"))          'Composite column - Circular section - I-Profile
                Mots(7) = (dic("MIXTECHSI"))          'Composite column - CHS - I-Profile
            Catch ex As System.Exception
            Finally
                ' Emptying the dictionary lets the same instance be refilled with the
                ' "#FRMFIRSTWINDOW" block without keys from the first block carrying over.
                dic.Clear()
            End Try

            LinesOfFile = New cls_LinesOfFile(Mod_Declarations.FileMEMBER.Langue, "#FRMFIRSTWINDOW")
            LinesOfFile.CreationBloc(dic)

            Try
                Me.Text = (dic("TITLE"))          'Open a project
                Me.tab_New.Text = dic("NEWSECTION")
                Me.tab_Open.Text = dic("OPENFILE")
                Me.tab_RecentFiles.Text = dic("RECENTFILES")

                Me.col_Name.HeaderText = dic("NAME")
                Me.col_Date.HeaderText = dic("DATE")
                Me.col_Size.HeaderText = dic("SIZE")

                ' Used later as the description text in the open-file dialog's filter.
                str_Files = (dic("FILES"))

                Me.btn_OK.Text = (dic("BTNOK"))

            Catch ex As System.Exception
            Finally
                dic.Clear()
            End Try
        End If

    End Sub
    '==================================================================================================
    'Initialisation de l'onglet permettant la création d'une nouvelle section.
    'Alimentation et affichage de la liste des différents types de section.
    '==================================================================================================
    Private Sub Initialise_NewSection()
        ' Builds one list item per section type, labelled from Mots and given an icon key. The
        ' items' positions are what iTypeSection later decodes.
        Dim itm As ListViewItem = Nothing          'Objet permettant de gérer chaque item de la liste 
        'des types de section.

        Me.lstv_Sections.Items.Clear()
        ' Walks the enum range from Acier_I to Mixte_CHS_I, so each value in that span is either
        ' listed or skipped by the test below.
        For i As enu_TypeSection = enu_TypeSection.Acier_I To enu_TypeSection.Mixte_CHS_I
            Select Case i
                Case enu_TypeSection.Acier_CHS, enu_TypeSection.Acier_RHS, enu_TypeSection.Acier_SHS
                    ' Hollow steel sections are listed only in expert mode or in the ELNEVIK
                    ' version. This test must match the one in iTypeSection, which turns list
                    ' positions back into section types.
                    If Not Mod_Declarations.InformationMEMBER.lExpertMode AndAlso Mod_Declarations.GarledorOuELNEVIK <> Mod_Declarations.Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then Continue For
            End Select
            Select Case i
                Case enu_TypeSection.Acier_I
                    itm = New ListViewItem(Mots(0), ImageKeyFromTypeSection(enu_TypeSection.Acier_I))
                Case enu_TypeSection.Acier_CHS
                    itm = New ListViewItem(Mots(1), ImageKeyFromTypeSection(enu_TypeSection.Acier_CHS))
                Case enu_TypeSection.Acier_SHS
                    itm = New ListViewItem(Mots(2), ImageKeyFromTypeSection(enu_TypeSection.Acier_SHS))
                Case enu_TypeSection.Acier_RHS
                    itm = New ListViewItem(Mots(3), ImageKeyFromTypeSection(enu_TypeSection.Acier_RHS))
                Case enu_TypeSection.Mixte_Total_I
                    itm = New ListViewItem(Mots(4), ImageKeyFromTypeSection(enu_TypeSection.Mixte_Total_I))
                Case enu_TypeSection.Mixte_Partiel_I
                    itm = New ListViewItem(Mots(5), ImageKeyFromTypeSection(enu_TypeSection.Mixte_Partiel_I))
                Case enu_TypeSection.Mixte_Circular_I
                    itm = New ListViewItem(Mots(6), ImageKeyFromTypeSection(enu_TypeSection.Mixte_Circular_I))
                Case enu_TypeSection.Mixte_CHS_I
                    itm = New ListViewItem(Mots(7), ImageKeyFromTypeSection(enu_TypeSection.Mixte_CHS_I))
            End Select
            Me.lstv_Sections.Items.Add(itm)
        Next
        ' Acier_I is never skipped, so item 0 always exists and selecting it cannot fail. Focusing
        ' the list makes that selection visible.
        Me.lstv_Sections.Select()
        Me.lstv_Sections.Items(0).Selected = True
    End Sub
    '==================================================================================================
    'Initialisation de la grille portant la liste des fichiers récemment ouverts.
    '==================================================================================================
    Private Sub Initialise_RecentFiles()
        ' Fills one row per entry of lstRecentFiles, in the same order, so grid row i always
        ' matches list entry i.
        Me.grid_Files.Rows.Clear()
        For i As Integer = 0 To Mod_Declarations.lstRecentFiles.Count - 1
            Me.grid_Files.Rows.Add()
            Me.grid_Files.Rows(i).Height = Mod_Declarations.MyConst.HLINEGRID
            ' Shows only the text after the last backslash. The full path goes into the tooltip,
            ' which the double-click and OK handlers read back to know which file to open.
            Me.grid_Files.Item(Me.col_Name.Index, i).Value = Mod_Declarations.lstRecentFiles.Item(i).Substring(Mod_Declarations.lstRecentFiles.Item(i).LastIndexOf("\") + 1)
            Me.grid_Files.Item(Me.col_Name.Index, i).ToolTipText = Mod_Declarations.lstRecentFiles.Item(i)
            If System.IO.File.Exists(Mod_Declarations.lstRecentFiles.Item(i)) Then
                ' The date is built as day/month/year, with the month padded to two digits and the
                ' day left unpadded.
                Me.grid_Files.Item(Me.col_Date.Index, i).Value = System.IO.File.GetLastWriteTime(Mod_Declarations.lstRecentFiles.Item(i)).Day & "/" &
                    Format(System.IO.File.GetLastWriteTime(Mod_Declarations.lstRecentFiles.Item(i)).Month, "00") & "/" &
                    System.IO.File.GetLastWriteTime(Mod_Declarations.lstRecentFiles.Item(i)).Year
            Else
                ' A recent entry whose file no longer exists still gets a row, with blank date and
                ' size cells.
                Me.grid_Files.Item(Me.col_Date.Index, i).Value = String.Empty
            End If

            If System.IO.File.Exists(Mod_Declarations.lstRecentFiles.Item(i)) Then
                ' FileLen gives the size in bytes.
                Me.grid_Files.Item(Me.col_Size.Index, i).Value = FileLen(Mod_Declarations.lstRecentFiles.Item(i))
            Else
                Me.grid_Files.Item(Me.col_Size.Index, i).Value = String.Empty
            End If

        Next

        ' Preselects the first row so OK can act straight away. The guard avoids indexing an empty
        ' grid.
        If Mod_Declarations.lstRecentFiles.Count > 0 Then
            Me.grid_Files.Rows(0).Selected = True
        End If

    End Sub
    ''' <summary>
    ''' The order matters: default labels, then translations, then the list and the grid. After
    ''' that, the starting tab is chosen.
    ''' </summary>
    Private Sub Frm_FirstWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.lBuild = True
        Initialise_DefaultWindow()                  'Initialisation des mots principaux de la boîte 
        'de dialogue
        GestionLangue()                             'Ajuste les mots en fonction de la langue choisie
        Initialise_NewSection()                     'Initialisation de l'onglet de création d'une nouvelle 
        'section
        Initialise_RecentFiles()                    'Initialisation de l'onglet répertoriant les différents
        ' fichiers récemment ouverts.

        If Mod_Declarations.lstRecentFiles.Count > 0 AndAlso CInt(Me.Tag) = 0 Then
            iSelectedOnglet = enu_Onglets.RecentFiles
            Me.tab_Main.SelectedIndex = enu_Onglets.RecentFiles
            Me.lstv_Sections.Visible = False
            Me.grid_Files.Visible = True
            ' lBuild suppressed the selection events fired while filling, so the OK button state
            ' is set here from the current selection.
            Me.btn_OK.Enabled = (Me.grid_Files.SelectedRows.Count > 0)
        Else
            iSelectedOnglet = enu_Onglets.NewSection
            Me.tab_Main.SelectedIndex = enu_Onglets.NewSection
            Me.lstv_Sections.Visible = True
            Me.grid_Files.Visible = False
            Me.btn_OK.Enabled = (Me.lstv_Sections.SelectedItems.Count > 0)
        End If
        ' Clearing Tag means a later load of this form starts on the new-section tab unless the
        ' caller sets Tag to 0 again.
        Me.Tag = String.Empty
        Me.lBuild = False

    End Sub
    'Fonction permettant d'obtenir le type d'une section à partir d'un entier placé dans la liste des différents
    'types de section.
    Private Function iTypeSection(ByVal indList As Integer) As enu_TypeSection
        ' Mirrors the filter in Initialise_NewSection. When hollow steel sections are listed, the
        ' list position is cast straight to the enum value. When they are hidden, position 0 is
        ' still the steel I-profile, and the composite items sit at positions 1 to 4, so adding 3
        ' skips the three hidden hollow types. For example, position 2 gives value 5, the sixth
        ' type in the loop order.
        If indList = 0 OrElse Mod_Declarations.InformationMEMBER.lExpertMode OrElse Mod_Declarations.GarledorOuELNEVIK = Mod_Declarations.Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
            'Si un Acier I a été sélectionné
            iTypeSection = CType(indList, enu_TypeSection)
        Else
            'Si un profil mixte est sélectionné
            iTypeSection = CType(indList + 3, enu_TypeSection)
        End If
    End Function
    '==================================================================================================
    'Double click sur un profil à créer.
    '==================================================================================================
    Private Sub lstv_Sections_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstv_Sections.DoubleClick
        ' Nothing happens when the double-click lands without a selected item.
        If Me.lstv_Sections.SelectedIndices.Count > 0 Then
            My.Forms.frm_MAIN.NewSection(iTypeSection(lstv_Sections.SelectedIndices(0)))
            Me.Close()
        End If
    End Sub
    '==================================================================================================
    'Click sur un onglet
    '==================================================================================================
    Private Sub tab_Main_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Main.SelectedIndexChanged
        ' The open-file tab works as a button. It opens a file dialog at once rather than showing
        ' content.
        If tab_Main.SelectedIndex = 2 Then
            'Ouverture d'un profil existant
            Dim open As OpenFileDialog = New OpenFileDialog
            Dim inf As System.IO.DirectoryInfo
            Dim Fichiers() As System.IO.FileInfo

            ' Limits the dialog to files with the program's extension, labelled with the software
            ' name and the translated word for files.
            open.Filter = Mod_Declarations.InformationMEMBER.SoftwareName & " " & str_Files & " | *." & Mod_Declarations.FileMEMBER.Extension
            open.InitialDirectory = Mod_Declarations.DirectoryMEMBER.Working
            ' While a member is open, browsing starts in that member's folder rather than the
            ' working directory.
            If Mod_Declarations.indMemberEnCours > -1 Then
                open.InitialDirectory = Mod_Declarations.tabMembers(Mod_Declarations.indMemberEnCours).DirectoryName()
            End If

            ' Prefills the file name with the first matching file in the starting folder, if there
            ' is one.
            inf = New System.IO.DirectoryInfo(open.InitialDirectory)
            Fichiers = inf.GetFiles("*." & Mod_Declarations.FileMEMBER.Extension)
            If Fichiers.GetUpperBound(0) >= 0 Then
                open.FileName = Fichiers(0).Name
            End If

            If open.ShowDialog = Windows.Forms.DialogResult.OK And open.FileName <> String.Empty Then
                ' The path is normalised to backslashes before it is passed on.
                open.FileName = open.FileName.Replace("/", "\")
                My.Forms.frm_MAIN.OpenFile(open.FileName)
                ' The working directory follows the folder of the opened file unless it is fixed
                ' to its default.
                If Not Mod_Declarations.DirectoryMEMBER.lWorkDefault Then Mod_Declarations.DirectoryMEMBER.Working = Mod_Tools.Repertoire(open.FileName)
                Me.Close()
            Else
                ' On cancel, the previously shown tab is selected again. That fires this handler
                ' once more and takes one of the branches below.
                tab_Main.SelectedIndex = iSelectedOnglet
            End If
        ElseIf tab_Main.SelectedIndex = enu_Onglets.RecentFiles Then
            ' Remembers this tab so a cancelled open-file dialog can come back to it.
            iSelectedOnglet = tab_Main.SelectedIndex
            Me.lstv_Sections.Visible = False
            Me.grid_Files.Visible = True
            Me.btn_OK.Enabled = (Me.grid_Files.SelectedRows.Count > 0)
        Else
            ' Any other tab index, in practice the new-section tab, shows the section list.
            iSelectedOnglet = tab_Main.SelectedIndex
            Me.lstv_Sections.Visible = True
            Me.grid_Files.Visible = False
            Me.lstv_Sections.Select()
            Me.btn_OK.Enabled = (Me.lstv_Sections.SelectedItems.Count > 0)
        End If
    End Sub
    '==================================================================================================
    'Double click sur un profil récemment ouvert
    '==================================================================================================
    Private Sub grid_Files_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Files.CellDoubleClick
        ' Opens the file of the selected row, using the full path kept in the name cell's tooltip,
        ' rather than the row that was clicked.
        If grid_Files.SelectedRows.Count > 0 Then
            My.Forms.frm_MAIN.OpenFile(Me.grid_Files.Item(Me.col_Name.Index, Me.grid_Files.SelectedRows(0).Index).ToolTipText)
            Me.Close()
        End If
    End Sub
    '==================================================================================================
    'Click sur le bouton "OK"
    '==================================================================================================
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' btn_OK is enabled only while the visible control has a selection, so reading element 0
        ' here relies on that state being kept.
        Select Case tab_Main.SelectedIndex
            Case enu_Onglets.RecentFiles
                My.Forms.frm_MAIN.OpenFile(Me.grid_Files.Item(Me.col_Name.Index, Me.grid_Files.SelectedRows(0).Index).ToolTipText)
            Case enu_Onglets.NewSection
                My.Forms.frm_MAIN.NewSection(iTypeSection(Me.lstv_Sections.SelectedIndices(0)))
        End Select
        Me.Close()
    End Sub

    Private Sub grid_Files_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Files.SelectionChanged
        ' Ignores selection changes while Load is still filling the grid.
        If Me.lBuild Then Exit Sub
        Me.btn_OK.Enabled = (Me.grid_Files.SelectedRows.Count > 0)
    End Sub

    Private Sub lstv_Sections_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstv_Sections.SelectedIndexChanged
        ' Same guard for the section list, whose first item is selected during the build.
        If Me.lBuild Then Exit Sub
        Me.btn_OK.Enabled = (Me.lstv_Sections.SelectedItems.Count > 0)
    End Sub

    ''' <summary>
    ''' Keys must match the names in the list view's image list. Any value not handled here gives an
    ''' empty key.
    ''' </summary>
    Private Function ImageKeyFromTypeSection(ByVal iSection As enu_TypeSection) As String

        Select Case iSection
            Case enu_TypeSection.Acier_I : Return "Acier_I_24.ico"
            Case enu_TypeSection.Acier_CHS : Return "Acier_CHS_24.ico"
            Case enu_TypeSection.Acier_SHS : Return "Acier_SHS_24.ico"
            Case enu_TypeSection.Acier_RHS : Return "Acier_RHS_24.ico"
            Case enu_TypeSection.Mixte_Total_I : Return "Mixte_Total_I_24.ico"
            Case enu_TypeSection.Mixte_Partiel_I : Return "Mixte_Partiel_I_24.ico"
            Case enu_TypeSection.Mixte_Circular_I : Return "Mixte_Circular_I_24.ico"
            Case enu_TypeSection.Mixte_CHS_I : Return "Mixte_CHS_I_24.ico"
        End Select
        Return String.Empty
    End Function

End Class
