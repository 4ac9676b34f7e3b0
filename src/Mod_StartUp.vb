' Starts the application and prepares its environment. Main sets the software name and version and
' reads the version marker file. It then parses the command line into an execution mode, and
' either runs the interactive main form or processes one member file or table without the normal
' main window. Every mode runs Prepare_Environnement, which builds the per-user Config, Work and
' UserDatabase folders, picks interface, calculation-sheet and help languages from files in the
' installation folder, copies the reference databases into the user folder (refreshing them when
' the installed copy is newer) and sets the default factors. The interactive path also reads the
' INI file and may run InternetUpdate, which downloads a key/value descriptor and compares its
' versions with those of the loaded databases. State passes through module-level globals, so
' Prepare_Environnement must run before any code that reads those paths, lists or indexes.
Imports System.IO

Module Mod_StartUp

    ''' <summary>
    ''' Created only in Normal mode, just before Application.Run; it stays Nothing in the batch and
    ''' table modes.
    ''' </summary>
    Public MyContext As MyApplicationContext

    ''' <summary>
    ''' Set by TraiteArguments: True when a path was taken from the command line; for a plain file
    ''' argument, only when that file exists.
    ''' </summary>
    Public lOuvrirFichier As Boolean
    ''' <summary>
    ''' Path taken from the command line; in the batch modes it is the member file to process, in
    ''' table mode it is copied into FileMEMBER.INITable.
    ''' </summary>
    Public FichierDefaut As String
    ''' <summary>
    ''' Chosen once by TraiteArguments and read again inside Main to pick between the interactive,
    ''' table and batch paths.
    ''' </summary>
    Public ModeExecution As enu_ModeExecution

#Region "Version"

    ''' <summary>
    ''' Fixed names used later to build paths: DirectoryName is the subfolder under AppData and
    ''' Documents, and CommonName is the base of the .bin marker, .INI and user .LNG file names.
    ''' </summary>
    Private Sub Initialise_SoftwareName()
        InformationMEMBER.SoftwareName = "A3C"
        DirectoryMEMBER.DirectoryName = "A3C"
        FileMEMBER.CommonName = "Member"
        FileMEMBER.Extension = "a3c"
    End Sub

    Private Sub Initialise_Version()
        Dim strVersion As String = Application.ProductVersion
        Dim strTabVersion() As String = strVersion.Split(New Char() {"."})

        VersionMEMBER.Principal = strTabVersion(0)
        VersionMEMBER.Secondaire = strTabVersion(1)
        VersionMEMBER.Revision = strTabVersion(2)
        VersionMEMBER.Beta = strTabVersion(3)

        ' These two values are set as constants here, not taken from the product version.
        VersionMEMBER.DataSection = 1
        VersionMEMBER.NewDtBFormat = 2
    End Sub

#End Region

    ''' <summary>
    ''' Command-line arguments are available in the Environment.CommandLine property, 
    ''' or passed to the Sub Main() method as an array of strings.
    ''' </summary>
    Public Sub Main()
        ' Filled by TraiteArguments; False stops every mode from running.
        Dim lOK As Boolean

        ' Called before the first form (warning or splash) is created, so that visual styles apply
        ' to all windows.
        Application.EnableVisualStyles()
        ' Initialisation du nom du logiciel
        Initialise_SoftwareName()

        ' Initialisation de la version du logiciel
        Initialise_Version()

        ' Determine whether version is ELNEVIK or PriroNor
        VersionGarledorOuELNEVIK()

        ' Traitement des arguments
        TraiteArguments(lOK, ModeExecution, lOuvrirFichier, FichierDefaut)

        ' Afficher le Warning
        If ModeExecution = enu_ModeExecution.Normal AndAlso frm_Warning.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Reached in Normal mode only when the warning dialog returned OK; the batch and table
        ' modes never show the warning or the splash. The splash also needs argument parsing to
        ' have succeeded.
        If lOK AndAlso ModeExecution = enu_ModeExecution.Normal Then frm_SplashScreen.Show()
        ' Lets the splash paint before the long, blocking initialisation that follows, since no
        ' message loop runs yet.
        Application.DoEvents()

        ' lOK is False when a mode switch has no path or its path does not exist; Main then
        ' returns and nothing is processed.
        If lOK Then
            Select Case ModeExecution
                Case enu_ModeExecution.Normal
                    ' Initialise le logiciel
                    Initialise_MEMBER()

                    ' Lancer le logiciel = lance Formulaire principal
                    MyContext = New MyApplicationContext()

                    ' Starts the message loop on MyContext; the call returns only when that
                    ' context exits, after which Main ends.
                    Application.Run(MyContext)
                Case enu_ModeExecution.Table
                    ' The environment is prepared first so that languages and databases are
                    ' loaded; the command-line path then reaches the table screen through
                    ' FileMEMBER.INITable.
                    Prepare_Environnement()

                    FileMEMBER.INITable = FichierDefaut
                    PiloteCalculModeTable()
                Case Else
                    ' Covers BatchDetaille and BatchSynthese. Since no warning dialog ran, setting
                    ' indLangueWarning to 1 here makes Prepare_Environnement choose the second
                    ' language found in each list when that list has at least two entries,
                    ' otherwise the first.
                    indLangueWarning = 1
                    ' Prepare l'environnement
                    Prepare_Environnement()

                    ' Creates a new MEMBER
                    Dim MyMember As New cls_Member
                    Dim MemberErrorCode As enu_ErrorCode

                    ' Ajoute un membre
                    MyMember.FileName = FichierDefaut
                    ' Failures come back only through MemberErrorCode; any code other than NoError
                    ' skips all output with no message.
                    MyMember.OpenMemberFile(FichierDefaut, False, False, MemberErrorCode)

                    ' Enregistre la fiche de calculs 
                    If MemberErrorCode = enu_ErrorCode.NoError Then
                        ' MyNote is a module-level sheet that EcrireNote reads after
                        ' CreateCalculationSheet has run; it is disposed once the output file is
                        ' written.
                        MyNote = New cls_CalculationSheet("Arial", 1.5, 3, 3)
                        ' The /BATCH path writes the full note as text beside the member file,
                        ' e.g. beam.a3c produces beam.txt.
                        If ModeExecution = enu_ModeExecution.BatchDetaille Then
                            CreateCalculationSheet(MyMember, True)

                            Dim Lines As New List(Of String)
                            MyNote.EcrireNote(Lines)

                            WriteToTextFile(System.IO.Path.ChangeExtension(MyMember.FileName, "txt"), Lines)
                        Else
                            ' The /SYNTHESIS path forces the detail level to Synthese for this one
                            ' sheet and restores the saved level afterwards. The output comes from
                            ' LinesA3CR and goes beside the member file with extension .a3cr.
                            Dim NiveauNDC As Enum_NiveauDetailNDC
                            NiveauNDC = InformationMEMBER.NiveauNDC
                            InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Synthese
                            CreateCalculationSheet(MyMember, True)
                            WriteToTextFile(System.IO.Path.ChangeExtension(MyMember.FileName, "a3cr"), LinesA3CR)
                            InformationMEMBER.NiveauNDC = NiveauNDC
                        End If

                        MyNote.Dispose()
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Mode Table : Frm_TableScreen lit FileMEMBER.INITable et traite chaque membre de la liste.
    ''' </summary>
    Private Sub PiloteCalculModeTable()
        ' Modal, so Main returns, and the program ends, once the table screen closes.
        Frm_TableScreen.ShowDialog()
    End Sub

    ''' <summary>
    ''' Mode Table : synthese (.a3cr) d'un fichier membre, comme le mode /SYNTHESIS.
    ''' </summary>
    Public Sub TraitePoutreInTable(ByVal FileIn As String, ByVal FileOut As String)
        ' Unlike Main's synthesis path, the caller chooses the output path, and a file that fails
        ' to open is skipped silently. NiveauNDC is saved and restored, so the caller's detail
        ' level survives each call.
        Dim MyMember As New cls_Member
        Dim MemberErrorCode As enu_ErrorCode

        MyMember.FileName = FileIn
        MyMember.OpenMemberFile(FileIn, False, False, MemberErrorCode)
        If MemberErrorCode <> enu_ErrorCode.NoError Then Exit Sub

        MyNote = New cls_CalculationSheet("Arial", 1.5, 3, 3)
        Dim NiveauNDC As Enum_NiveauDetailNDC = InformationMEMBER.NiveauNDC
        InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Synthese
        CreateCalculationSheet(MyMember, True)
        WriteToTextFile(FileOut, LinesA3CR)
        InformationMEMBER.NiveauNDC = NiveauNDC
        MyNote.Dispose()
    End Sub

#Region "Version ELNEVIK ou PriroNor"

    ''' <summary>
    ''' Sets DirectoryMEMBER.Installation first because every later path builds on it. If
    ''' &lt;CommonName&gt;.bin is absent from the installation folder, it is created holding "1000"
    ''' (the argument is True because the flag was just set to its default) and the default stays.
    ''' </summary>
    Private Sub VersionGarledorOuELNEVIK()
        DirectoryMEMBER.Installation = My.Application.Info.DirectoryPath

        ' Initialise par défaut la version en tant que PriroNor
        GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor
        If Not File.Exists(DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & ".bin") Then
            WriteVersionPriroNorToFile(GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor)
            Exit Sub
        End If
        ' The first line of an existing marker file decides the flag: "1001" selects the alternate
        ' enum value, and any other content keeps the default.
        Dim ReadStream As New StreamReader(DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & ".bin")
        ' Read errors are swallowed, so an unreadable marker leaves the default value; Finally
        ' closes the reader on both paths.
        Try
            Dim LineFile As String = ReadStream.ReadLine
            If LineFile = "1001" Then
                GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK
            End If

        Catch Ex As Exception

        Finally
            ReadStream.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds all user folders and global file paths, loads the language lists, databases and
    ''' catalogues, and sets the default factors. Any missing required language or database file
    ''' ends the process with End, whatever the execution mode.
    ''' </summary>
    Friend Sub Prepare_Environnement()
        ' Define the differents Directories and fill the differents files
        Dim strDirAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & DirectoryMEMBER.DirectoryName
        ' The Config folder name includes GetVersion(), so each program version keeps its own
        ' settings folder under AppData.
        DirectoryMEMBER.Config = strDirAppData & "\Config " & GetVersion()
        If Not Directory.Exists(DirectoryMEMBER.Config) Then Directory.CreateDirectory(DirectoryMEMBER.Config)

        ' The working folder is under Documents rather than AppData; it is created when absent.
        DirectoryMEMBER.Working = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & DirectoryMEMBER.DirectoryName & "\Work"
        If Not Directory.Exists(DirectoryMEMBER.Working) Then Directory.CreateDirectory(DirectoryMEMBER.Working)
        DirectoryMEMBER.lWorkDefault = False

        DirectoryMEMBER.UserDatabase = strDirAppData & "\UserDatabase"
        If Not Directory.Exists(DirectoryMEMBER.UserDatabase) Then Directory.CreateDirectory(DirectoryMEMBER.UserDatabase)

        FileMEMBER.LangueUser = DirectoryMEMBER.Config & "\" & FileMEMBER.CommonName & "_US.LNG"
        FileMEMBER.LangueNDCUser = DirectoryMEMBER.Config & "\" & FileMEMBER.CommonName & "_NDC_US.LNG"
        ' The installation INI is copied only when the user has none, so user settings are never
        ' overwritten. Initialise_MEMBER relies on this when it checks for a first run.
        FileMEMBER.INI = DirectoryMEMBER.Config & "\" & FileMEMBER.CommonName & ".INI"
        If Not File.Exists(FileMEMBER.INI) Then
            If File.Exists(DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & ".INI") Then
                File.Copy(DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & ".INI", FileMEMBER.INI)
            End If
        End If

        ' Reset to Detaillee on every preparation; the batch synthesis paths override it only
        ' temporarily.
        InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Detaillee

        Dim myDirInfo As New DirectoryInfo(DirectoryMEMBER.Installation)
        Dim myFILEs() As FileInfo
        Dim strExtraction As String
        Dim ind, indNDC As Int32

        ' The LNG scan builds the interface list (tabLangue) and the calculation-sheet list
        ' (tabLangueNDC) in the order the files are returned.
        myFILEs = myDirInfo.GetFiles("*.LNG")

        tabLangue = New List(Of String)
        tabLangueNDC = New List(Of String)
        ind = -1
        indNDC = -1

        If myFILEs.GetUpperBound(0) > -1 Then
            For Each myFileInSearch As FileInfo In myFILEs
                ' The two letters after the last underscore give the code, e.g. Member_NDC_FR.LNG
                ' gives "FR". A name containing "NDC" goes to the sheet list, any other name to
                ' the interface list, and codes other than EN, ES, FR and DE are ignored.
                ' ImageListOrderChange moves each flag image to the same index as its list entry.
                strExtraction = myFileInSearch.Name.LastIndexOf("_")
                Select Case myFileInSearch.Name.Substring(strExtraction + 1, 2)
                    Case "EN"
                        If myFileInSearch.Name.IndexOf("NDC") < 0 Then
                            ind += 1
                            tabLangue.Add("English")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_Langue, "English", ind)
                        Else
                            indNDC += 1
                            tabLangueNDC.Add("English")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_LangueNDC, "English", indNDC)
                        End If
                    Case "ES"
                        If myFileInSearch.Name.IndexOf("NDC") < 0 Then
                            ind += 1
                            tabLangue.Add("Español")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_Langue, "Español", ind)
                        Else
                            indNDC += 1
                            tabLangueNDC.Add("Español")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_LangueNDC, "Español", indNDC)
                        End If
                    Case "FR"
                        If myFileInSearch.Name.IndexOf("NDC") < 0 Then
                            ind += 1
                            tabLangue.Add("Français")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_Langue, "Français", ind)
                        Else
                            indNDC += 1
                            tabLangueNDC.Add("Français")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_LangueNDC, "Français", indNDC)
                        End If
                    Case "DE"
                        If myFileInSearch.Name.IndexOf("NDC") < 0 Then
                            ind += 1
                            tabLangue.Add("Deutsch")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_Langue, "Deutsch", ind)
                        Else
                            indNDC += 1
                            tabLangueNDC.Add("Deutsch")
                            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_LangueNDC, "Deutsch", indNDC)
                        End If
                    Case Else
                End Select
            Next

            ' Version NDC Francais par defaut (si existe)
            If InformationMEMBER.LangueNDC = String.Empty And tabLangueNDC.Count > 0 Then
                ' Only runs when no language is set yet. An indLangueWarning of -1 or beyond the
                ' list falls back to 0; e.g. a value of 1 with three sheet languages selects the
                ' second one found.
                If indLangueWarning > tabLangueNDC.Count - 1 OrElse indLangueWarning = -1 Then
                    indLangueNDC = 0
                Else
                    indLangueNDC = indLangueWarning
                End If
                InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
                FileMEMBER.LangueNDC = GetLanguageNDCFileName()
            End If

            ' Version Française par défaut (si existe)
            If InformationMEMBER.Langue = String.Empty And tabLangue.Count > 0 Then
                If indLangueWarning > tabLangue.Count - 1 OrElse indLangueWarning = -1 Then
                    indLangue = 0
                Else
                    indLangue = indLangueWarning
                End If
                InformationMEMBER.Langue = tabLangue(indLangue)
                FileMEMBER.Langue = GetLanguageFileName()
            End If
        End If

        ' The chosen installation file is copied into Config as the user file (_US.LNG, or
        ' _NDC_US.LNG for the sheet) when the user file is absent; otherwise both files go to
        ' CompareAndUpdateLNG.
        If File.Exists(FileMEMBER.Langue) Then
            If Not File.Exists(FileMEMBER.LangueUser) Then
                File.Copy(FileMEMBER.Langue, FileMEMBER.LangueUser)
            Else
                ' Compare la version du USER et remplacer
                CompareAndUpdateLNG(FileMEMBER.Langue, FileMEMBER.LangueUser)
            End If
        End If

        If File.Exists(FileMEMBER.LangueNDC) Then
            If Not File.Exists(FileMEMBER.LangueNDCUser) Then
                File.Copy(FileMEMBER.LangueNDC, FileMEMBER.LangueNDCUser)
            Else
                ' Compare la version du USER et remplacer
                CompareAndUpdateLNG(FileMEMBER.LangueNDC, FileMEMBER.LangueNDCUser)
            End If
        End If

        ' Version USER python (si existe)
        If File.Exists(FileMEMBER.LangueUser) Then
            ' An existing user copy becomes an extra "User" entry at the end of the list. Because
            ' ind counts entries from -1, reaching 0 here means no installation file matched, so
            ' the user copy is selected.
            tabLangue.Add("User")
            ind += 1
            If ind = 0 Then
                indLangue = 0
                InformationMEMBER.Langue = tabLangue(indLangue)
                FileMEMBER.Langue = GetLanguageFileName()
            End If
        End If

        ' Version USER python (si existe)
        If File.Exists(FileMEMBER.LangueNDCUser) Then
            tabLangueNDC.Add("User")
            indNDC += 1
            If indNDC = 0 Then
                indLangueNDC = 0
                InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
                FileMEMBER.LangueNDC = GetLanguageNDCFileName()
            End If
        End If

        ' End stops the process at once, in any mode, when no interface or calculation-sheet
        ' language could be chosen.
        If InformationMEMBER.Langue = String.Empty Then
            MsgBox("Language files .LNG for interface cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
            End
        End If

        If InformationMEMBER.LangueNDC = String.Empty Then
            MsgBox("Language files .LNG for calculation sheet cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
            End
        End If

        ' Each required database must exist in the installation folder, or the process ends. It is
        ' copied into UserDatabase only when absent there, and the user copy is what the program
        ' loads.
        If Not File.Exists(DirectoryMEMBER.Installation & "\AM_HRProfiles.bdb") Then
            MsgBox("Profiles database (AM_HRProfiles.bdb) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Mod_StartUp/Prepare_Environnement")
            End
        End If
        FileMEMBER.SectionsNew = DirectoryMEMBER.UserDatabase & "\AM_HRProfiles.bdb"
        If Not File.Exists(FileMEMBER.SectionsNew) Then File.Copy(DirectoryMEMBER.Installation & "\AM_HRProfiles.bdb", FileMEMBER.SectionsNew)

        If Not File.Exists(DirectoryMEMBER.Installation & "\AM_HRSteels.bdb") Then
            MsgBox("Steel database (AM_HRSteels.bdb) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Mod_StartUp/Prepare_Environnement")
            End
        End If
        FileMEMBER.SteelsNew = DirectoryMEMBER.UserDatabase & "\AM_HRSteels.bdb"
        If Not File.Exists(FileMEMBER.SteelsNew) Then File.Copy(DirectoryMEMBER.Installation & "\AM_HRSteels.bdb", FileMEMBER.SteelsNew)

        ' After this check, the version read from each installed file is compared with the version
        ' recorded in OptionsDataBase. When ExisteVersionPlusRecenteMemeFormat reports the
        ' installed one as newer, it overwrites the user copy.
        CheckFormatAndIndiceNewDTB(FileMEMBER.SectionsNew, FileMEMBER.SteelsNew)

        Dim strucVersionDtB_User As New strucVersionDtB
        Dim blnLoadSuccessFul As Boolean

        ' blnLoadSuccessFul chains the steps: a failed version read of the profiles file skips the
        ' steel comparison and the second format check.
        blnLoadSuccessFul = True
        ExtraireVersionFormatBtBase(DirectoryMEMBER.Installation & "\AM_HRProfiles.bdb", strucVersionDtB_User, blnLoadSuccessFul)

        If blnLoadSuccessFul Then
            If ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseProfiles, strucVersionDtB_User) Then File.Copy(DirectoryMEMBER.Installation & "\AM_HRProfiles.bdb", FileMEMBER.SectionsNew, True)
        End If

        If blnLoadSuccessFul Then
            ExtraireVersionFormatBtBase(DirectoryMEMBER.Installation & "\AM_HRSteels.bdb", strucVersionDtB_User, blnLoadSuccessFul)

            If blnLoadSuccessFul Then
                If ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseAciers, strucVersionDtB_User) Then File.Copy(DirectoryMEMBER.Installation & "\AM_HRSteels.bdb", FileMEMBER.SteelsNew, True)
            End If
        End If

        ' Run again so that the check also covers user files that may have just been replaced.
        If blnLoadSuccessFul Then CheckFormatAndIndiceNewDTB(FileMEMBER.SectionsNew, FileMEMBER.SteelsNew)

        ' The steel base is loaded from the user copy, after any refresh.
        InitialiseBaseAciers(FileMEMBER.SteelsNew, 11, NewSteelBase)

        If Not File.Exists(DirectoryMEMBER.Installation & "\CHSProfiles.bdb") Then
            MsgBox("Circular Hollow Sections database (CHSProfiles.bdb) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Mod_StartUp/Prepare_Environnement")
            End
        End If
        FileMEMBER.CHSections = DirectoryMEMBER.UserDatabase & "\CHSProfiles.bdb"
        If Not File.Exists(FileMEMBER.CHSections) Then File.Copy(DirectoryMEMBER.Installation & "\CHSProfiles.bdb", FileMEMBER.CHSections)

        If Not File.Exists(DirectoryMEMBER.Installation & "\SHSProfiles.bdb") Then
            MsgBox("Square Hollow Sections database (SHSProfiles.bdb) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Mod_StartUp/Prepare_Environnement")
            End
        End If
        FileMEMBER.SHSections = DirectoryMEMBER.UserDatabase & "\SHSProfiles.bdb"
        If Not File.Exists(FileMEMBER.SHSections) Then File.Copy(DirectoryMEMBER.Installation & "\SHSProfiles.bdb", FileMEMBER.SHSections)

        If Not File.Exists(DirectoryMEMBER.Installation & "\RHSProfiles.bdb") Then
            MsgBox("Square Hollow Sections database (RHSProfiles.bdb) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Mod_StartUp/Prepare_Environnement")
            End
        End If
        FileMEMBER.RHSections = DirectoryMEMBER.UserDatabase & "\RHSProfiles.bdb"
        If Not File.Exists(FileMEMBER.RHSections) Then File.Copy(DirectoryMEMBER.Installation & "\RHSProfiles.bdb", FileMEMBER.RHSections)

        If Not File.Exists(DirectoryMEMBER.Installation & "\HSSteels.bdb") Then
            MsgBox("Steel database (HSSteels.bdb) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Mod_StartUp/Prepare_Environnement")
            End
        End If
        FileMEMBER.HollowSteels = DirectoryMEMBER.UserDatabase & "\HSSteels.bdb"
        If Not File.Exists(FileMEMBER.HollowSteels) Then File.Copy(DirectoryMEMBER.Installation & "\HSSteels.bdb", FileMEMBER.HollowSteels)


        CheckFormatAndIndiceNewDTB_HS(FileMEMBER.CHSections, FileMEMBER.SHSections, FileMEMBER.RHSections, FileMEMBER.HollowSteels)

        ' This read is not guarded, so it resets blnLoadSuccessFul from the profile/steel block. A
        ' failure here skips the SHS, RHS and hollow-steel comparisons.
        ExtraireVersionFormatBtBase(DirectoryMEMBER.Installation & "\CHSProfiles.bdb", strucVersionDtB_User, blnLoadSuccessFul)

        If blnLoadSuccessFul Then
            If ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseCHS, strucVersionDtB_User) Then File.Copy(DirectoryMEMBER.Installation & "\CHSProfiles.bdb", FileMEMBER.CHSections, True)
        End If

        If blnLoadSuccessFul Then
            ExtraireVersionFormatBtBase(DirectoryMEMBER.Installation & "\SHSProfiles.bdb", strucVersionDtB_User, blnLoadSuccessFul)
            If blnLoadSuccessFul Then
                If ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseSHS, strucVersionDtB_User) Then File.Copy(DirectoryMEMBER.Installation & "\SHSProfiles.bdb", FileMEMBER.SHSections, True)
            End If
        End If

        If blnLoadSuccessFul Then
            ExtraireVersionFormatBtBase(DirectoryMEMBER.Installation & "\RHSProfiles.bdb", strucVersionDtB_User, blnLoadSuccessFul)

            If blnLoadSuccessFul Then
                If ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseRHS, strucVersionDtB_User) Then File.Copy(DirectoryMEMBER.Installation & "\RHSProfiles.bdb", FileMEMBER.RHSections, True)
            End If
        End If

        If blnLoadSuccessFul Then
            ExtraireVersionFormatBtBase(DirectoryMEMBER.Installation & "\HSSteels.bdb", strucVersionDtB_User, blnLoadSuccessFul)

            If blnLoadSuccessFul Then
                If ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseAciersHS, strucVersionDtB_User) Then File.Copy(DirectoryMEMBER.Installation & "\HSSteels.bdb", FileMEMBER.HollowSteels, True)
            End If
        End If

        ' The hollow-section steel base is loaded from the user copy, after any refresh above.
        InitialiseBaseAciers(FileMEMBER.HollowSteels, 11, HSSteelBase)

        ' The PRS and protection-material files are optional: when one is absent a message is
        ' shown, its catalogue is not loaded, and setup continues.
        FileMEMBER.PRS = DirectoryMEMBER.UserDatabase & "\PRS.TXT"
        If Not File.Exists(DirectoryMEMBER.Installation & "\PRS.TXT") Then
            MsgBox("PRS profiles database (PRS.TXT) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        Else
            If Not File.Exists(FileMEMBER.PRS) Then File.Copy(DirectoryMEMBER.Installation & "\PRS.TXT", FileMEMBER.PRS)

            InitialiseCataloguePRS(FileMEMBER.PRS)
        End If

        FileMEMBER.ProtectionMaterial = DirectoryMEMBER.UserDatabase & "\MATERIAUPROTECTION.DB"
        If Not File.Exists(DirectoryMEMBER.Installation & "\MATERIAUPROTECTION.DB") Then
            MsgBox("The protection materials database (MATERIAUPROTECTION.DB) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        Else
            If Not File.Exists(FileMEMBER.ProtectionMaterial) Then File.Copy(DirectoryMEMBER.Installation & "\MATERIAUPROTECTION.DB", FileMEMBER.ProtectionMaterial)

            InitialiseProtectionMaterial(FileMEMBER.ProtectionMaterial)
        End If

        FileMEMBER.Logo = DirectoryMEMBER.UserDatabase & "\A3CLOGO.BMP"

        ' Get Version
        ' Save to User if APPDATAFireProduct .DBB  doesn't exist OR Version(Installtion) > Version(USER)
        FileMEMBER.CommercialFireProduct = DirectoryMEMBER.UserDatabase & "\FIREPROTMAT.DBB"
        ' Both version reads run before the existence check and share blnLoadSuccessFul, whose
        ' result is not used afterwards.
        Dim strucVersionFire_User As New struc_VersionFireDatabase
        Dim strucVersionFire_Install As New struc_VersionFireDatabase

        Load_Version_CommercialProduct(FileMEMBER.CommercialFireProduct, strucVersionFire_User, blnLoadSuccessFul)

        Load_Version_CommercialProduct(DirectoryMEMBER.Installation & "\FIREPROTMAT.DBB", strucVersionFire_Install, blnLoadSuccessFul)

        If Not File.Exists(DirectoryMEMBER.Installation & "\FIREPROTMAT.DBB") Then
            MsgBox("The protection materials database (FIREPROTMAT.DBB) cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        Else
            ' The user copy is replaced when it is missing or when the installed N1/N2 pair is
            ' greater, as decided by ExisteVersionPlusRecente_FireProducts with the user version
            ' as the current one.
            If Not File.Exists(FileMEMBER.CommercialFireProduct) OrElse ExisteVersionPlusRecente_FireProducts(strucVersionFire_User, strucVersionFire_Install) Then File.Copy(DirectoryMEMBER.Installation & "\FIREPROTMAT.DBB", FileMEMBER.CommercialFireProduct, True)
        End If

        ' Product ranges are built only when a fire database copy exists in the user folder.
        If File.Exists(FileMEMBER.CommercialFireProduct) Then
            GetInfo_CommercialProducts()
        End If

        ' Languages CHM
        myFILEs = myDirInfo.GetFiles("*.chm")
        ' Help languages come from the .chm names, using the same two-letter rule as the LNG
        ' files; IT is accepted here, unlike for the LNG files.
        tabLangueHelp = New List(Of String)
        If myFILEs.GetUpperBound(0) > -1 Then

            For Each myFileInSearch As FileInfo In myFILEs
                strExtraction = myFileInSearch.Name.LastIndexOf("_")
                Select Case myFileInSearch.Name.Substring(strExtraction + 1, 2)
                    Case "EN"
                        tabLangueHelp.Add("English")
                        ' EN records its own index, but the block below replaces indLangueHelp
                        ' whenever LangueHelp is still empty.
                        indLangueHelp = tabLangueHelp.Count - 1
                    Case "FR"
                        tabLangueHelp.Add("Français")
                    Case "ES"
                        tabLangueHelp.Add("Español")
                    Case "IT"
                        tabLangueHelp.Add("Italiano")
                    Case "DE"
                        tabLangueHelp.Add("Deutsch")
                    Case Else
                End Select
            Next

            ' Langue de l'aide selon la langue choisie (sinon la premiere)
            If InformationMEMBER.LangueHelp = String.Empty And tabLangueHelp.Count > 0 Then
                Dim LanguageHelpExists As Boolean = False
                For K As Integer = 0 To tabLangueHelp.Count - 1
                    ' Matching compares first letters, e.g. interface "Français" matches help
                    ' "Français", while "User" gives "US", matches nothing and falls back to index
                    ' 0.
                    If tabLangueHelp(K).Substring(0, 2).ToUpper = InformationMEMBER.Langue.Substring(0, 2).Trim.ToUpper Then
                        LanguageHelpExists = True
                        indLangueHelp = K
                        Exit For
                    End If
                Next
                If LanguageHelpExists = False Then indLangueHelp = 0
                InformationMEMBER.LangueHelp = tabLangueHelp(indLangueHelp)
                FileMEMBER.Help = GetHelpFileName()
            End If
        End If

        ' A missing help file only shows a message; unlike a missing language file, it does not
        ' end the process.
        If InformationMEMBER.LangueHelp = String.Empty Then
            MsgBox("Help files .chm cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        End If

        ' These are defaults only: Initialise_MEMBER copies them into GammaFactors and
        ' EurocodesFactors after the INI file has been read.
        GammaFactorsDefaut.GammaGSup = 1.35
        GammaFactorsDefaut.GammaGInf = 1
        GammaFactorsDefaut.GammaQ = 1.5
        GammaFactorsDefaut.GammaM0 = 1
        GammaFactorsDefaut.GammaM1 = 1
        GammaFactorsDefaut.GammaMfi_concrete = 1
        GammaFactorsDefaut.GammaMfi_steel = 1
        GammaFactorsDefaut.GammaMfi_reinforcingbars = 1
        GammaFactorsDefaut.Gammac = 1.5
        GammaFactorsDefaut.Gammas = 1.15

        EurocodesFactorsDefaut.Eta = 1.2
        EurocodesFactorsDefaut.BucklingM = Enum_BucklingM.Clause6322
        EurocodesFactorsDefaut.BucklingMN = Enum_BucklingMN.AnnexeA
        EurocodesFactorsDefaut.RecommendedValues = Enum_RecommendesValues.Eurocodes
        EurocodesFactorsDefaut.WmaxLim = 200
        EurocodesFactorsDefaut.W3Lim = 250
        EurocodesFactorsDefaut.FLim = 2.6
        EurocodesFactorsDefaut.DeflectionsCheck = False
        EurocodesFactorsDefaut.VibrationsCheck = False
        EurocodesFactorsDefaut.LiveLoadsPercent = 20

        EurocodesFactorsDefaut.CorrectionFactor = False
        EurocodesFactorsDefaut.PlasticMoment = Enum_PlasticMoment.Exact
        EurocodesFactorsDefaut.SecondOrder = Enum_SecondOrder.Exact
        EurocodesFactorsDefaut.LTBAnslysis = Enum_LTBAnalysis.EN1993
        EurocodesFactorsDefaut.lMax2Variables = True

        ' Resets expert mode and the database options before Parameters.dat is read or written.
        InitialiseExpertParameters()

        FileMEMBER.ExpertMode = DirectoryMEMBER.Config & "\Parameters.dat"
        ' On first use the defaults just set are saved to Parameters.dat; afterwards the saved
        ' file is opened instead.
        If Not File.Exists(FileMEMBER.ExpertMode) Then
            SaveExpertParameters()
        Else
            OpenExpertParameters()
        End If
    End Sub

    ''' <summary>
    ''' The same settings seed both the default and the expert option sets, so they start out equal.
    ''' </summary>
    Private Sub InitialiseOptionsDataBases()
        OptionsDataBase.lSoftLimited = True
        OptionsDataBase.FiltreSoft = InformationMEMBER.SoftwareName
        OptionsDataBase.ChoiceSteel = EnuChoiceAcier.BaseIfNoStandardSteel
        OptionsDataBase.lNoSteelLowThick = True
        OptionsDataBase.lSaveConfig = False

        OptionsDataBaseDefault = OptionsDataBase
        OptionsDataBaseExpert = OptionsDataBase
    End Sub

    Public Sub InitialiseExpertParameters()
        InformationMEMBER.lExpertMode = False

        InitialiseOptionsDataBases()
    End Sub

    ''' <summary>
    ''' Because of Conditional("DEBUG"), calls are dropped unless DEBUG is defined, so
    ''' ToolsDirectory is redirected two levels up to \Tools only in debug builds.
    ''' </summary>
    <Conditional("DEBUG")> _
    Public Sub InCaseOfDEBUG(ByRef ToolsDirectory As String)
        ToolsDirectory = ToolsDirectory & "\..\..\Tools"
    End Sub

    ''' <summary>
    ''' The interactive initialisation: it reports each step on the splash, prepares the
    ''' environment, reads the INI file, runs the optional online check, then closes the splash
    ''' before any dialog appears.
    ''' </summary>
    Private Sub Initialise_MEMBER()
        Dim lAfficheDetail As Boolean = False

        AfficherSplash("Environment")
        If lAfficheDetail Then Wait_Secondes(1)
        ' Prepare the environnement and test wether the tools are OK
        Prepare_Environnement()

        ' Parameters File test. if not exist create one
        If File.Exists(FileMEMBER.INI) Then
            AfficherSplash("INI File")
            If lAfficheDetail Then Wait_Secondes(1)
            ' Runs after Prepare_Environnement, so an INI copied from the installation folder is
            ' read here as well.
            Read_INIFile()
        End If

        AfficherSplash("Update controls")
        If lAfficheDetail Then Wait_Secondes(1)
        ' Passing False means the check runs only when the network is up and a web control flag is
        ' set.
        InternetUpdate(False)

        ' Copies the defaults built in Prepare_Environnement into the working factor sets.
        GammaFactors = GammaFactorsDefaut
        EurocodesFactors = EurocodesFactorsDefaut

        ' Close the Splashscreen
        frm_SplashScreen.Close()
        ' The splash is disposed before the first-run options dialog, so it cannot cover it.
        frm_SplashScreen.Dispose()

        ' Premier chargement du logiciel
        If Not File.Exists(FileMEMBER.INI) Then
            ' Premier chargement du logiciel
            ' Afficher en FIRST options, seulement lorsque le fichier .ini n'est pas trouvé.
            Frm_Options.StartPosition = FormStartPosition.CenterScreen
            ' The first-run dialog appears only when neither Config nor the installation folder
            ' had an INI file, since Prepare_Environnement copies the installed one. lFirstLoad
            ' and StartPosition are restored because the same form instance is reused later.
            Frm_Options.lFirstLoad = True
            Frm_Options.ShowDialog()
            Frm_Options.lFirstLoad = False
            Frm_Options.StartPosition = FormStartPosition.CenterParent
        End If
    End Sub

    ''' <summary>
    ''' Routine d initialisation des parametres membre
    ''' </summary>
    Public Sub ReinitialiseRestraintsAndLoads(ByVal indMember As Integer)
        ' Resets the member at index indMember: new lateral restraints sized from its length, a
        ' single load case "G" marked current, and empty ULS/SLS/fire combinations, selected
        ' profiles and PRS dimensions.
        With tabMembers(indMember)
            .LateralRestraints = New cls_LateralRestraints(.Length)

            .LoadCases.Clear()
            .LoadCases.Add(New cls_LoadCase("G", String.Empty))
            .indLoadCaseEnCours = 0
            .CombinaisonsELU.Clear()
            .CombinaisonsELS.Clear()
            .CombinaisonsELF.Clear()

            .SelectedProfiles.Clear()
            .CataloguePRSDimensions.Clear()
            ' -1 leaves no profile selected for the calculation sheet.
            .indNDCProfile = -1
        End With

        ' Refreshes the status bar so that it shows the single remaining load case.
        frm_MAIN.AboveStatusbar_LoadCases_Changed()
    End Sub

    ''' <summary>
    ''' Values serve as indices into tabMessagesMAJ, so their order must match the order in which
    ''' InternetUpdate appends the English fallback messages.
    ''' </summary>
    Private Enum enu_NewVersion
        UpdatedProfiles
        UpdateProfiles
        NoVerified
        A3CUpdated
        UpdatedSteels
        UpdateSteels
        NewVersion
        Link
    End Enum

    ''' <summary>
    ''' Chooses the update descriptor file name from the version flag set by
    ''' VersionGarledorOuELNEVIK.
    ''' </summary>
    Private Function FileUpdate() As String
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
            Return FileUpdateELNEVIK
        Else
            Return FileUpdatePriroNor
        End If
    End Function

    ''' <summary>
    ''' The error text defaults to English and is replaced by the DOWNLOAD entry of the
    ''' #MESSAGEERREURS language block when that entry exists.
    ''' </summary>
    Public Sub FileDownload(ByVal SourceFile As String, ByVal TargetFile As String, ByRef DownloadState As Boolean)
        ' Test About File OK
        Dim strError As String = "Error in downloading"
        Dim dicString As New Dictionary(Of String, String)
        Dim lof As New cls_LinesOfFile(GetLanguageFileName, "#MESSAGEERREURS")
        lof.CreationBloc(dicString)
        Try
            strError = dicString("DOWNLOAD")
        Catch ex As Exception

        Finally
            dicString.Clear()
        End Try

        ' DownloadState starts True and becomes False only when deletion or download throws; the
        ' user sees a message naming the source.
        DownloadState = True
        Try
            ' The old target is deleted first, so a failed download leaves no stale descriptor
            ' behind.
            If My.Computer.FileSystem.FileExists(TargetFile) Then My.Computer.FileSystem.DeleteFile(TargetFile)
            My.Computer.Network.DownloadFile(SourceFile, TargetFile)
        Catch ex As Exception
            MsgBox(strError & " : " & SourceFile, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
            DownloadState = False
        End Try
    End Sub

    Private FileUpdateELNEVIK As String = "Update_A3C_ELNEVIK.txt"
    Private FileUpdatePriroNor As String = "Update_A3C_PriroNor.txt"
    Public AdresseInternetMAJ As String = "http://www.update-server.example/maj"

    ''' <summary>
    ''' Builds the current version as Principal + Secondaire/10 + Revision/100, e.g. 2.3.4 gives
    ''' 2.34, and reports an update when that is smaller than the site value.
    ''' </summary>
    Private Function CheckNewVersion(ByVal strVersion As String) As Boolean
        Dim dblVersionSite As Double = RealNumberFormat(strVersion)
        Dim dblVersionActuelle As Double = VersionMEMBER.Principal + VersionMEMBER.Secondaire / 10 + VersionMEMBER.Revision / 100

        Return IsSmaller(dblVersionActuelle, dblVersionSite)
    End Function

    ''' <summary>
    ''' Splits text such as "12_4" at the first underscore into Year "12" and Indice "4". Text
    ''' without an underscore leaves Year and Indice unchanged, while Format is always set.
    ''' </summary>
    Public Sub AnalyseInfoVersion(ByVal strVersion As String, ByVal iFormat As Short, ByRef InfoVersion As strucVersionDtB)
        Dim tailleVersion As Integer = strVersion.Length
        Dim iPosSeparate As Integer = strVersion.IndexOf("_")

        If iPosSeparate > -1 Then
            InfoVersion.Year = strVersion.Substring(0, iPosSeparate)
            InfoVersion.Indice = strVersion.Substring(iPosSeparate + 1, tailleVersion - iPosSeparate - 1)
        End If

        InfoVersion.Format = iFormat
    End Sub

    ''' <summary>
    ''' True when the current format is lower, else when the candidate year is greater, else when
    ''' the years match and the candidate index is greater. E.g. current year 12 index 4 against
    ''' candidate 12 index 5 gives True.
    ''' </summary>
    Public Function ExisteVersionPlusRecenteMemeFormat(ByVal InfoVActuel As strucVersionDtB, ByVal InfoVCandidat As strucVersionDtB) As Boolean
        Dim lSuccess As Boolean = False

        If InfoVActuel.Format < InfoVCandidat.Format Then
            lSuccess = True
        ElseIf InfoVCandidat.Year > InfoVActuel.Year Then
            lSuccess = True
        ElseIf InfoVCandidat.Year = InfoVActuel.Year Then
            If InfoVCandidat.Indice > InfoVActuel.Indice Then
                lSuccess = True
            End If
        End If

        Return lSuccess
    End Function

    ''' <summary>
    ''' Compares N1 first, then N2 only on a tie; e.g. current 3.1 against candidate 3.2 gives True,
    ''' and equal versions give False.
    ''' </summary>
    Public Function ExisteVersionPlusRecente_FireProducts(ByVal InfoVActuel As struc_VersionFireDatabase, ByVal InfoVCandidat As struc_VersionFireDatabase) As Boolean
        Dim lSuccess As Boolean = False

        If InfoVCandidat.N1 > InfoVActuel.N1 Then
            lSuccess = True
        ElseIf InfoVCandidat.N1 = InfoVActuel.N1 Then
            If InfoVCandidat.N2 > InfoVActuel.N2 Then
                lSuccess = True
            End If
        End If

        Return lSuccess
    End Function

    ''' <summary>
    ''' Downloads the update descriptor, decides whether the program version, profiles or steels are
    ''' newer, and shows frm_NewVersion only when at least one is. lOuvertureForcee means a user
    ''' request: it skips the flag test, checks everything, and hides the Exit button.
    ''' </summary>
    Public Sub InternetUpdate(ByVal lOuvertureForcee As Boolean)
        ' Teste si la version actuelle est la derniere version
        If My.Computer.Network.IsAvailable AndAlso (lOuvertureForcee OrElse lWebVersionControl OrElse lWebSectionsControl) Then
            Dim strucVersionDtB_Candidat_profiles As New strucVersionDtB
            Dim strucVersionDtB_Candidat_steel As New strucVersionDtB

            Dim iPosi As Integer = -1
            ' English messages are appended in enu_NewVersion order so that each index matches its
            ' enum value.
            Dim tabMessagesMAJ() As String

            ' Create the componant parts of the message.
            iPosi += 1 : ReDim tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "The current profiles database is updated"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "A new profiles database is available"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "The update is not checked"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "The current version of A3C is updated"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "The current steels database is updated"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "A new steels database is available"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "A new version of A3C is available"
            iPosi += 1 : ReDim Preserve tabMessagesMAJ(iPosi) : tabMessagesMAJ(iPosi) = "Please follow the link below to download"

            Dim dicString As New Dictionary(Of String, String)
            Dim lof As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNEWVERSION")
            lof.CreationBloc(dicString)
            ' A missing key throws and leaves that message and every later one in English; entries
            ' replaced before it stay translated.
            Try
                tabMessagesMAJ(enu_NewVersion.UpdatedProfiles) = dicString("UPDATEDPRO")
                tabMessagesMAJ(enu_NewVersion.UpdateProfiles) = dicString("UPDATEPRO")
                tabMessagesMAJ(enu_NewVersion.NoVerified) = dicString("NOVERIFIED")
                tabMessagesMAJ(enu_NewVersion.A3CUpdated) = dicString("A3CUPDATED")
                tabMessagesMAJ(enu_NewVersion.UpdatedSteels) = dicString("UPDATEDSTE")
                tabMessagesMAJ(enu_NewVersion.UpdateSteels) = dicString("UPDATESTE")
                tabMessagesMAJ(enu_NewVersion.NewVersion) = dicString("NEWVERSION")
                tabMessagesMAJ(enu_NewVersion.Link) = dicString("LINK")
            Catch ex As Exception

            Finally
                dicString.Clear()
            End Try

            If lOuvertureForcee OrElse lWebSectionsControl OrElse lWebVersionControl Then
                ' Supprime l'ancien fichier
                Dim DownloadState As Boolean = True
                ' A forced check reuses a descriptor already in Config; otherwise it is downloaded
                ' again. A failed download skips the rest.
                If (Not lOuvertureForcee) OrElse Not File.Exists(DirectoryMEMBER.Config & "\" & FileUpdate) Then FileDownload(AdresseInternetMAJ & "/" & FileUpdate, DirectoryMEMBER.Config & "\" & FileUpdate, DownloadState)
                If DownloadState Then
                    Dim dicMAJ As New Dictionary(Of String, String)
                    ' Get Information from site
                    Dim lofWEB As New cls_LinesOfFile(DirectoryMEMBER.Config & "\" & FileUpdate)
                    lofWEB.CreationBloc(dicMAJ)
                    Try
                        Dim lUpdateVersion As Boolean = False
                        If lWebVersionControl OrElse lOuvertureForcee Then
                            ' A missing VERSION key means no program update; the same applies to
                            ' the database keys below.
                            If dicMAJ.ContainsKey("VERSION") Then lUpdateVersion = CheckNewVersion(dicMAJ("VERSION"))
                        End If

                        Dim lUpdateProfils As Boolean = False
                        If lWebSectionsControl OrElse lOuvertureForcee Then
                            If dicMAJ.ContainsKey("BASEPRO") AndAlso dicMAJ.ContainsKey("FORMPRO") Then
                                ' CInt throws on a non-numeric format, and the outer Catch then
                                ' ends the whole check silently.
                                AnalyseInfoVersion(dicMAJ("BASEPRO"), CInt(dicMAJ("FORMPRO")), strucVersionDtB_Candidat_profiles)
                                lUpdateProfils = ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseProfiles, strucVersionDtB_Candidat_profiles)
                            End If
                        End If
                        Dim lUpdateAciers As Boolean = False
                        If lWebSectionsControl OrElse lOuvertureForcee Then
                            If dicMAJ.ContainsKey("BASESTE") AndAlso dicMAJ.ContainsKey("FORMSTE") Then
                                AnalyseInfoVersion(dicMAJ("BASESTE"), CInt(dicMAJ("FORMSTE")), strucVersionDtB_Candidat_steel)
                                lUpdateAciers = ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseAciers, strucVersionDtB_Candidat_steel)
                            End If
                        End If
                        ' Nothing is shown when all three checks found no update.
                        If lUpdateVersion OrElse lUpdateProfils OrElse lUpdateAciers Then
                            ' Création du formulaire
                            frm_NewVersion.btn_Exit.Visible = Not lOuvertureForcee

                            ' The labels distinguish "not checked", "new version" with a download
                            ' link, and "up to date", based on the control flags rather than only
                            ' on the results above.
                            If Not lWebVersionControl AndAlso Not lOuvertureForcee Then
                                frm_NewVersion.lbl_Version.Text = tabMessagesMAJ(enu_NewVersion.NoVerified)
                            ElseIf dicMAJ.ContainsKey("VERSION") AndAlso CheckNewVersion(dicMAJ("VERSION")) Then
                                frm_NewVersion.lbl_Version.Text = tabMessagesMAJ(enu_NewVersion.NewVersion)
                                frm_NewVersion.lbl_Download.Visible = True
                                frm_NewVersion.lbl_Download.Text = tabMessagesMAJ(enu_NewVersion.Link)
                                frm_NewVersion.lkl_Update.Visible = True
                                frm_NewVersion.lkl_Update.Text = dicMAJ("ADDRESS")

                            Else
                                frm_NewVersion.lbl_Version.Text = tabMessagesMAJ(enu_NewVersion.A3CUpdated)
                            End If

                            ' When database checking is off, or any of the four database keys is
                            ' missing, only the profile label shows "not checked" and the steel
                            ' label is hidden.
                            If Not lWebSectionsControl AndAlso Not lOuvertureForcee Then
                                ' The update is not checked
                                frm_NewVersion.lbl_DatabaseProfiles.Text = tabMessagesMAJ(enu_NewVersion.NoVerified)
                                frm_NewVersion.lbl_DatabaseSteel.Visible = False
                            ElseIf Not dicMAJ.ContainsKey("BASEPRO") OrElse Not dicMAJ.ContainsKey("BASESTE") OrElse Not dicMAJ.ContainsKey("FORMPRO") OrElse Not dicMAJ.ContainsKey("FORMSTE") Then
                                ' Mean bad information from site
                                frm_NewVersion.lbl_DatabaseProfiles.Text = tabMessagesMAJ(enu_NewVersion.NoVerified)
                                frm_NewVersion.lbl_DatabaseSteel.Visible = False
                            Else
                                AnalyseInfoVersion(dicMAJ("BASEPRO"), CInt(dicMAJ("FORMPRO")), strucVersionDtB_Candidat_profiles)
                                lUpdateProfils = ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseProfiles, strucVersionDtB_Candidat_profiles)

                                If lUpdateProfils Then
                                    frm_NewVersion.lbl_DatabaseProfiles.Text = tabMessagesMAJ(enu_NewVersion.UpdateProfiles)
                                Else
                                    frm_NewVersion.lbl_DatabaseProfiles.Text = tabMessagesMAJ(enu_NewVersion.UpdatedProfiles)
                                End If

                                AnalyseInfoVersion(dicMAJ("BASESTE"), CInt(dicMAJ("FORMSTE")), strucVersionDtB_Candidat_steel)
                                Dim lUpdateSteels As Boolean = ExisteVersionPlusRecenteMemeFormat(OptionsDataBase.VersionBaseAciers, strucVersionDtB_Candidat_steel)

                                If lUpdateSteels Then
                                    frm_NewVersion.lbl_DatabaseSteel.Text = tabMessagesMAJ(enu_NewVersion.UpdateSteels)
                                Else
                                    frm_NewVersion.lbl_DatabaseSteel.Text = tabMessagesMAJ(enu_NewVersion.UpdatedSteels)
                                End If

                                ' The database button is enabled only when the profiles or the
                                ' steels have a newer version.
                                frm_NewVersion.btn_Database.Enabled = (lUpdateProfils OrElse lUpdateSteels)
                            End If

                            ' Affichage du formulaire
                            frm_NewVersion.ShowDialog()

                            ' Update database
                            If frm_NewVersion.Tag = "VERSION" Then
                                ' A Tag of "VERSION" after the dialog closes triggers reloading
                                ' the steel base and copying the current database versions into
                                ' the default and expert option sets.
                                InitialiseBaseAciers(FileMEMBER.SteelsNew, 11, NewSteelBase)
                                OptionsDataBaseDefault.VersionBaseAciers = OptionsDataBase.VersionBaseAciers
                                OptionsDataBaseExpert.VersionBaseAciers = OptionsDataBase.VersionBaseAciers
                                OptionsDataBaseDefault.VersionBaseProfiles = OptionsDataBase.VersionBaseProfiles
                                OptionsDataBaseExpert.VersionBaseProfiles = OptionsDataBase.VersionBaseProfiles
                            End If

                            ' Kill du formulaire
                            frm_NewVersion.Dispose()
                        End If
                    Catch ex As Exception

                    Finally
                        ' Clears the descriptor entries whether or not parsing succeeded.
                        dicMAJ.Clear()
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first image whose key starts with the same two letters as the language and swaps
    ''' it into position Ordre, e.g. "Français" with Ordre 0 swaps the "FR" image at index 3 with
    ''' index 0. Nothing changes when no key matches.
    ''' </summary>
    Private Sub ImageListOrderChange(ByRef IL As ImageList, ByVal Langue As String, ByVal Ordre As Integer)
        For N As Integer = 0 To IL.Images.Count - 1
            If IL.Images.Keys.Item(N).Substring(0, 2).ToUpper = Langue.Substring(0, 2).ToUpper Then
                If N <> Ordre Then
                    Dim NewImage As Image = IL.Images(N)
                    IL.Images(N) = IL.Images(Ordre)
                    IL.Images(Ordre) = NewImage
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refresh repaints at once because, before Application.Run, no message loop would otherwise
    ''' paint the updated task text.
    ''' </summary>
    Private Sub AfficherSplash(ByVal Task As String)
        frm_SplashScreen.Task = Task
        frm_SplashScreen.img_SplashScreen.Invalidate()
        frm_SplashScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Overwrites the marker in the installation folder; write errors are swallowed and Finally
    ''' closes the writer if it was opened.
    ''' </summary>
    Private Sub WriteVersionPriroNorToFile(ByVal lPriroNor As Boolean)
        Dim bw As StreamWriter = Nothing
        Try
            bw = New StreamWriter(DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & ".bin", False)
            If lPriroNor Then
                bw.Write("1000")
            Else
                bw.Write("1001")
            End If
        Catch ex As Exception

        Finally
            If bw IsNot Nothing Then bw.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Pumps messages while waiting. DateDiff("s") counts second boundaries crossed, so the wait
    ''' can be shorter than N whole seconds.
    ''' </summary>
    Public Sub Wait_Secondes(ByVal N As Long)
        ' Wait N secondes
        Dim Date1 As Object = Now
        While DateDiff("s", Date1, Now) < N
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Defaults to Normal mode with no file. The first argument is matched against /BATCH,
    ''' /SYNTHESIS and /TABLE (a backslash is also accepted) by prefix, ignoring case; any other
    ''' argument is treated as a file to open.
    ''' </summary>
    Private Sub TraiteArguments(ByRef lOK As Boolean, ByRef ModeExecution As enu_ModeExecution, ByRef lOuvrirFichier As Boolean, ByRef FichierDefaut As String)
        ' Chargement sans ouvrir un fichier
        lOuvrirFichier = False
        ModeExecution = enu_ModeExecution.Normal
        lOK = True

        If My.Application.CommandLineArgs.Count <= 0 Then Exit Sub

        ' Si argument:  Executer le mode Batch
        If My.Application.CommandLineArgs(0).Length >= 6 Then
            ' The path is cut from the raw Environment.CommandLine after the switch, not taken
            ' from the parsed arguments, so spaces in it survive. E.g. /batch "beam.a3c" skips the
            ' 6 switch characters plus one space, then trims spaces and quotes.
            If My.Application.CommandLineArgs(0).Substring(0, 6).ToUpper = "\BATCH" OrElse My.Application.CommandLineArgs(0).Substring(0, 6).ToUpper = "/BATCH" Then
                ModeExecution = enu_ModeExecution.BatchDetaille

                If My.Application.CommandLineArgs.Count > 1 Then
                    Dim Commande As String
                    Dim ind As Integer

                    Commande = Environment.CommandLine
                    If My.Application.CommandLineArgs(0).Substring(0, 6).ToUpper = "\BATCH" Then
                        ind = Commande.ToUpper.IndexOf("\BATCH")
                    Else
                        ind = Commande.ToUpper.IndexOf("/BATCH")
                    End If

                    FichierDefaut = Commande.Substring(ind + 7).Trim.Trim(New Char() {""""})
                    lOK = File.Exists(FichierDefaut)
                    lOuvrirFichier = True

                    If Not lOK Then
                        MsgBox("File not found")
                    End If
                Else
                    ' A switch with no path sets lOK to False, so Main does nothing.
                    lOK = False
                End If

                Exit Sub
            End If
        End If

        ' Si argument:  Executer le mode Synthese
        If My.Application.CommandLineArgs(0).Length >= 10 Then
            If My.Application.CommandLineArgs(0).Substring(0, 10).ToUpper = "\SYNTHESIS" OrElse My.Application.CommandLineArgs(0).Substring(0, 10).ToUpper = "/SYNTHESIS" Then
                ModeExecution = enu_ModeExecution.BatchSynthese

                If My.Application.CommandLineArgs.Count > 1 Then
                    Dim Commande As String
                    Dim ind As Integer

                    Commande = Environment.CommandLine
                    If My.Application.CommandLineArgs(0).Substring(0, 10).ToUpper = "\SYNTHESIS" Then
                        ind = Commande.ToUpper.IndexOf("\SYNTHESIS")
                    Else
                        ind = Commande.ToUpper.IndexOf("/SYNTHESIS")
                    End If

                    ' Skips 11 characters: 10 for /SYNTHESIS and one separator, then trims spaces
                    ' and quotes.
                    FichierDefaut = Commande.Substring(ind + 11).Trim.Trim(New Char() {""""})
                    lOK = File.Exists(FichierDefaut)
                    lOuvrirFichier = True

                    If Not lOK Then
                        MsgBox("File not found")
                    End If
                Else
                    lOK = False
                End If

                Exit Sub
            End If
        End If

        If My.Application.CommandLineArgs(0).Length >= 6 Then
            If My.Application.CommandLineArgs(0).Substring(0, 6).ToUpper = "\TABLE" OrElse My.Application.CommandLineArgs(0).Substring(0, 6).ToUpper = "/TABLE" Then
                ModeExecution = enu_ModeExecution.Table

                If My.Application.CommandLineArgs.Count > 1 Then
                    Dim Commande As String
                    Dim ind As Integer

                    Commande = Environment.CommandLine
                    If My.Application.CommandLineArgs(0).Substring(0, 6).ToUpper = "\TABLE" Then
                        ind = Commande.ToUpper.IndexOf("\TABLE")
                    Else
                        ind = Commande.ToUpper.IndexOf("/TABLE")
                    End If

                    ' Same cutting as /BATCH; the resulting path must exist, or "File not found"
                    ' is shown and lOK is False.
                    FichierDefaut = Commande.Substring(ind + 7).Trim.Trim(New Char() {""""})
                    lOK = File.Exists(FichierDefaut)
                    lOuvrirFichier = True

                    If Not lOK Then
                        MsgBox("File not found")
                    End If
                Else
                    lOK = False
                End If

                Exit Sub
            End If
        End If

        lOuvrirFichier = True
        FichierDefaut = My.Application.CommandLineArgs(0)
        Dim strCommand As String = Environment.CommandLine
        Dim iPos As Integer = strCommand.ToUpper.IndexOf(".EXE")
        FichierDefaut = strCommand.Substring(iPos + 5).Trim.Trim(New Char() {""""})

        lOuvrirFichier = File.Exists(FichierDefaut)
    End Sub

    ''' <summary>
    ''' Checks each listed block in turn and shows "OK", or the first mismatch that LoadLNGInterface
    ''' records.
    ''' </summary>
    Private Sub CheckLNG()
        Dim strError As String = String.Empty
        ' Controle du fichier de base
        ' for each bloc
        LoadLNGInterface("FRMABOUT", strError)
        LoadLNGInterface("FRMCALCULATION", strError)
        LoadLNGInterface("FRMCALCULATIONCOMPOSITE", strError)
        LoadLNGInterface("FRMCALCULATIONSHEET", strError)
        LoadLNGInterface("FRMCOMBINAISONS", strError)
        LoadLNGInterface("FRMCONFIGURATION", strError)
        LoadLNGInterface("FRMELEMENTTYPE", strError)
        LoadLNGInterface("FRMERREURLOGICIEL", strError)
        LoadLNGInterface("FRMFIRE", strError)
        LoadLNGInterface("FRMLATERALRESTRAINTS", strError)
        LoadLNGInterface("FRMLOADS", strError)
        LoadLNGInterface("FRMMAIN", strError)
        LoadLNGInterface("FRMMEMBERDATA", strError)
        LoadLNGInterface("FRMMSGBOX", strError)
        LoadLNGInterface("FRMMSGYESNOCANCEL", strError)
        LoadLNGInterface("FRMNATIONALCOEFFICIENTS", strError)
        LoadLNGInterface("FRMNEWPRSPROFILE", strError)
        LoadLNGInterface("FRMNEWPRSSERIE", strError)
        LoadLNGInterface("FRMNEWVERSION", strError)
        LoadLNGInterface("FRMPROTECTIONMATERIALS", strError)
        LoadLNGInterface("FRMPRSCATALOGUE", strError)
        LoadLNGInterface("FRMREFERENCES", strError)
        LoadLNGInterface("FRMSECTION", strError)
        LoadLNGInterface("MESSAGEERREURS", strError)
        LoadLNGInterface("WARNING", strError)

        If strError = String.Empty Then
            MsgBox("OK")
        Else
            MsgBox("ERROR : " & strError)
        End If
    End Sub

    ''' <summary>
    ''' Compares one block between tabLangue entries 1 and 2. indLangue, Langue and the file path
    ''' are switched temporarily and restored, so the caller's language is unchanged. It does
    ''' nothing once an error is recorded, and a differing line count records just the block name.
    ''' </summary>
    Private Sub LoadLNGInterface(ByVal BlocName As String, ByRef WordError As String)
        If WordError = String.Empty Then
            Dim indTempLangue As Integer = indLangue

            indLangue = 1
            InformationMEMBER.Langue = tabLangue(indLangue)
            FileMEMBER.Langue = GetLanguageFileName()

            Dim lofBase = New cls_LinesOfFile(FileMEMBER.Langue, "#" & BlocName)
            indLangue = 2
            InformationMEMBER.Langue = tabLangue(indLangue)
            FileMEMBER.Langue = GetLanguageFileName()
            Dim lofWord = New cls_LinesOfFile(FileMEMBER.Langue, "#" & BlocName)
            indLangue = indTempLangue
            InformationMEMBER.Langue = tabLangue(indLangue)
            FileMEMBER.Langue = GetLanguageFileName()

            If lofWord.Lines.Count = lofBase.Lines.Count Then
                Dim indEgalBase As Integer
                Dim indEgalWord As Integer
                Dim strVariableBase As String
                Dim strVariableWord As String
                Dim strContentBase As String
                Dim strContentWord As String

                For ind As Integer = 0 To lofWord.Lines.Count - 1
                    indEgalWord = lofWord.Lines(ind).IndexOf("=")
                    indEgalBase = lofBase.Lines(ind).IndexOf("=")

                    If indEgalWord > 0 Then
                        ' The key is the text before the character preceding "=", trimmed, e.g.
                        ' "TITLE = Beam" gives "TITLE". Line pairs are compared by position, and
                        ' the first key that differs is recorded with its content.
                        strVariableWord = lofWord.Lines(ind).Substring(0, indEgalWord - 1).Trim
                        strContentWord = lofWord.Lines(ind).Substring(indEgalWord + 1).Trim
                        strVariableBase = lofBase.Lines(ind).Substring(0, indEgalBase - 1).Trim
                        strContentBase = lofBase.Lines(ind).Substring(indEgalBase + 1).Trim

                        If strVariableWord <> strVariableBase Then
                            WordError = "#" & BlocName & " : " & strVariableWord & " = " & strContentWord
                            Exit For
                        End If

                        If strContentWord.Length < strContentBase.Length Then
                        End If
                    End If
                Next
            Else
                WordError = "#" & BlocName
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each fire product type and product name, stores in dic_InfoFireDatabase_Type1 the
    ''' smallest and largest thickness found for its two extreme durations; the dictionary is
    ''' cleared first, so each call rebuilds it.
    ''' </summary>
    Private Sub GetInfo_CommercialProducts()
        Dim ProductsType As Mod_Declarations.enu_ProductType_Type1() = Nothing
        Dim tabProductName() As String = Nothing
        Dim tabFamily() As String = Nothing
        Dim tabSeries() As String = Nothing
        Dim tabDuration() As Integer = Nothing
        Dim tabGroup() As Short = Nothing
        Dim tabThicknessV() As Double = Nothing
        Dim InfoFire As Mod_Declarations.struc_InfoFireDatabase
        Dim lFirstMin, lFirstMax As Boolean
        Dim Duration, Duration_min, Duration_max As Integer
        Dim Thickness, Thickness_min, Thickness_max As Double

        dic_InfoFireDatabase_Type1.Clear()

        Load_DefinitionType1_ProductType(ProductsType)

        For i As Integer = 0 To ProductsType.GetUpperBound(0)
            Load_DefinitionType1_ProductName(ProductsType(i), tabProductName, tabFamily, tabSeries)
            dic_InfoFireDatabase_Type1.Add(ProductsType(i), New Dictionary(Of String, Mod_Declarations.struc_InfoFireDatabase))

            For j As Integer = 0 To tabProductName.GetUpperBound(0)
                Load_DefinitionType1_Duration(ProductsType(i), tabProductName(j), tabDuration)

                ' At n = 0 both duration variables take the first value; the later comparisons
                ' then pick the two durations used for the thickness scans.
                For n As Integer = 0 To tabDuration.GetUpperBound(0)
                    Duration = tabDuration(n)

                    If n = 0 OrElse IsGreater(Duration_max, Duration) Then Duration_max = Duration
                    If n = 0 OrElse IsSmaller(Duration_min, Duration) Then Duration_min = Duration
                Next

                Load_DefinitionType1_TandV(ProductsType(i), tabProductName(j), Duration_max, tabGroup, tabThicknessV)
                lFirstMin = True
                lFirstMax = True
                ' Groups and V values are scanned from index 1, so index 0 of each table is not
                ' read.
                For u = 1 To tabGroup.GetUpperBound(0)
                    For Indv As Integer = 1 To tabThicknessV.GetUpperBound(0)
                        Thickness = Load_DefinitionType1_Thickness(ProductsType(i), tabProductName(j), Duration_max, tabGroup(u), tabThicknessV(Indv))
                        ' Only thicknesses greater than -1 count toward the range. lFirstMin and
                        ' lFirstMax are not reset before the second scan, so tmin and tmax cover
                        ' both durations together.
                        If IsGreater(Thickness, -1) Then
                            If lFirstMin OrElse IsSmaller(Thickness, Thickness_min) Then
                                Thickness_min = Thickness
                                lFirstMin = False
                            End If
                            If lFirstMax OrElse IsGreater(Thickness, Thickness_max) Then
                                Thickness_max = Thickness
                                lFirstMax = False
                            End If
                        End If
                    Next
                Next

                Load_DefinitionType1_TandV(ProductsType(i), tabProductName(j), Duration_min, tabGroup, tabThicknessV)
                For u = 1 To tabGroup.GetUpperBound(0)
                    For Indv As Integer = 1 To tabThicknessV.GetUpperBound(0)
                        Thickness = Load_DefinitionType1_Thickness(ProductsType(i), tabProductName(j), Duration_min, tabGroup(u), tabThicknessV(Indv))
                        If IsGreater(Thickness, -1) Then
                            If lFirstMin OrElse IsSmaller(Thickness, Thickness_min) Then
                                Thickness_min = Thickness
                                lFirstMin = False
                            End If
                            If lFirstMax OrElse IsGreater(Thickness, Thickness_max) Then
                                Thickness_max = Thickness
                                lFirstMax = False
                            End If
                        End If
                    Next
                Next

                ' When no thickness passed the filter, tmin and tmax keep whatever values the
                ' previous product left.
                InfoFire.tmin = Thickness_min
                InfoFire.tmax = Thickness_max
                dic_InfoFireDatabase_Type1(ProductsType(i)).Add(tabProductName(j), InfoFire)
            Next
        Next
    End Sub

End Module
