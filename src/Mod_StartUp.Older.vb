''' <summary>
''' Starts the application in batch or interactive mode and prepares its working environment. Main
''' sets the software names and version numbers, then reads the command line through
''' TraiteArguments. In batch mode it runs Prepare_Environnement, opens the given member file and
''' writes its calculation sheet to a text file. Interactively it shows the warning dialog and
''' splash, runs Initialise_MEMBER (environment, INI file, online update check, default factors) and
''' hands control to frm_MAIN. Prepare_Environnement must run before anything that reads
''' DirectoryMEMBER or FileMEMBER paths, and the default factor sets it fills reach each new member
''' through GammaFactors and EurocodesFactors in InitialiseMemberData.
''' </summary>
Module Mod_StartUp

  ''' <summary>
  ''' Filled by TraiteArguments through ByRef arguments in Main; lBatch decides which path Main
  ''' takes.
  ''' </summary>
  Public lOuvrirFichier As Boolean
  Public FichierDefaut As String
  Public lBatch As Boolean

  'Internet Update
  Dim AdresseInternet As String = "http://updates.example/maj"
  ''' <summary>
  ''' FileUpdate picks one of these two names from GarledorOuELNEVIK, and the same name is reused
  ''' for the local copy in the Config folder.
  ''' </summary>
  Dim FileUpdateELNEVIK As String = "Update_A3C_ELNEVIK.txt"
  Dim FileUpdatePriroNor As String = "Update_A3C_PriroNor.txt"
  ''' <summary>
  ''' Reference order of the flag images: ImageListOrderChange matches a language to an index here
  ''' by its first two letters, so "English" is index 0 and "Français" index 1.
  ''' </summary>
  Dim Drapeaux() As String = {"English", "Français"}

#Region "Initialization"
  ''' <summary>
  ''' These names build the per-user folder under ApplicationData and file names such as Member.INI
  ''' and Member.bin, so they must be set before Prepare_Environnement runs.
  ''' </summary>
  Private Sub Initialise_SoftwareName()
    InformationMEMBER.SoftwareName = "A3C"
    DirectoryMEMBER.DirectoryName = "A3C"
    FileMEMBER.CommonName = "Member"
    FileMEMBER.Extension = "a3c"
  End Sub

  Private Sub Initialise_Version()

    Dim elements() As String = Application.ProductVersion.Split(CChar("."))
    VersionMEMBER.Principal = CInt(elements(0))
    VersionMEMBER.Secondaire = CInt(elements(1))
    VersionMEMBER.Revision = CInt(elements(2))
    VersionMEMBER.Beta = CInt(elements(3))
    ' DataSection is the local profiles database number that InternetUpdate compares with the
    ' SECTION entry of the downloaded update file.
    VersionMEMBER.DataSection = 1

  End Sub

  ' The main entry point of the application.
  <STAThread()> _
  Sub Main()

    Application.EnableVisualStyles()

    Initialise_SoftwareName()
    Initialise_Version()

    Dim lOK As Boolean
    ' All four values are written by TraiteArguments; lOK can only become False on the batch path.
    TraiteArguments(lOK, lBatch, lOuvrirFichier, FichierDefaut)

    '*******************************************************************************
    'Mode Batch
    'A3C.EXE [DrivePath:]lBatch FichierSource
    '*******************************************************************************
    If Not lBatch Then
      'Affichage des avertissements habituels si on n'est pas en mode Batch
      If frm_Warning.ShowDialog <> Windows.Forms.DialogResult.OK Then
        ' Cancelling the warning ends Main before any folder, file or form is set up.
        Exit Sub
      End If
    End If
    ' Display SplashScreen
    If lOK AndAlso Not lBatch Then
      ' The splash is shown only when the arguments are valid and the run is interactive; DoEvents
      ' then lets it paint before the long set-up starts.
      frm_SplashScreen.Show()
    End If
    Application.DoEvents()

    Dim lFichierOuvert As Boolean

    If lOK Then
      If lBatch Then
        ' Batch mode skips Initialise_MEMBER, so there is no splash, no INI reading, no update
        ' check and no configuration dialog, but paths and databases are still prepared.
        Prepare_Environnement()
        Dim NewMEMBER As New cls_Member
        NewMEMBER.FileName = FichierDefaut
        NewMEMBER.OpenMemberFile(FichierDefaut, lFichierOuvert)
        If lFichierOuvert Then
          MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
          CreateCalculationSheet(NewMEMBER, True)
          Dim lstr As New List(Of String)
          MyNote.EcrireNote(lstr)
          ' The sheet is written next to the source file with its extension replaced, for example
          ' "D:\beam.a3c" gives "D:\beam.txt"; LastIndexOf finds the final dot so dotted folder
          ' names stay intact.
          WriteToTextFile(NewMEMBER.FileName.Substring(0, NewMEMBER.FileName.LastIndexOf(".")) + ".txt", lstr)
          ' MyNote is module-level state used by CreateCalculationSheet, so it is created before
          ' that call and disposed only after the text has been written.
          MyNote.Dispose()
        End If
      Else
        'Initialisation des paramètres par défaut
        Initialise_MEMBER()
        ' Application.Run blocks until frm_MAIN closes, so Main ends with the interactive session.
        Application.Run(frm_MAIN)
      End If
    End If

  End Sub

  Private Sub Prepare_Environnement()

    'Dossiers de travail
    DirectoryMEMBER.Installation = My.Application.Info.DirectoryPath
    ' Every per-user folder sits under the roaming ApplicationData folder in a subfolder named
    ' after DirectoryMEMBER.DirectoryName.
    Dim userProfilePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\" + DirectoryMEMBER.DirectoryName
    ' The Config folder name carries the result of GetVersion(), so a different result gives a
    ' separate Config folder and its own INI copy.
    DirectoryMEMBER.Config = userProfilePath + "\Config " + GetVersion()
    If Not IO.Directory.Exists(DirectoryMEMBER.Config) Then
      IO.Directory.CreateDirectory(DirectoryMEMBER.Config)
    End If
    DirectoryMEMBER.Working = userProfilePath + "\Work"
    If Not IO.Directory.Exists(DirectoryMEMBER.Working) Then
      IO.Directory.CreateDirectory(DirectoryMEMBER.Working)
    End If
    DirectoryMEMBER.UserDatabase = userProfilePath + "\UserDatabase"
    If Not IO.Directory.Exists(DirectoryMEMBER.UserDatabase) Then
      IO.Directory.CreateDirectory(DirectoryMEMBER.UserDatabase)
    End If

    'Sauvegarde de la version PriroNor ou ELNEVIK
    GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor
    ' The .bin file in the installation folder chooses the variant: ReadLine returns the whole
    ' content because WriteVersionPriroNorToFile writes it without a line break.
    If IO.File.Exists(DirectoryMEMBER.Installation + "\" + FileMEMBER.CommonName + ".bin") Then
      Dim F As New IO.StreamReader(DirectoryMEMBER.Installation + "\" + FileMEMBER.CommonName + ".bin")
      Try
        Dim lgn As String = F.ReadLine
        ' Any first line other than "1001", including a failed read, leaves the PriroNor setting.
        If lgn = "1001" Then
          GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK
        End If
      Catch ex As Exception

      Finally
        ' Closing in Finally releases the file even when ReadLine throws, because the Catch block
        ' swallows the error.
        F.Close()
      End Try
    Else
      ' The flag was just set to PriroNor, so a missing file is always created with 1000.
      WriteVersionPriroNorToFile(GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor)
    End If

    'Copier le fichier INI
    FileMEMBER.INI = DirectoryMEMBER.Config + "\" + FileMEMBER.CommonName + ".INI"
    ' The installation INI is copied only when the user has none, so user settings survive
    ' restarts; if neither file exists, Initialise_MEMBER treats the missing INI as a first run
    ' and opens the configuration dialog.
    If Not IO.File.Exists(FileMEMBER.INI) Then
      If IO.File.Exists(DirectoryMEMBER.Installation + "\" + FileMEMBER.CommonName + ".INI") Then
        IO.File.Copy(DirectoryMEMBER.Installation + "\" + FileMEMBER.CommonName + ".INI", FileMEMBER.INI)
      End If
    End If

    'Initialisation des valeurs par défaut.
    InformationMEMBER.NiveauNDC = 2

    Dim di As New IO.DirectoryInfo(DirectoryMEMBER.Installation)
    Dim aryFi As IO.FileInfo() = di.GetFiles("*.LNG")
    Dim fi As IO.FileInfo
    Dim strPosit As String
    ' GetUpperBound(0) is -1 for an empty array, so the lists are created only when at least one
    ' .LNG file exists; otherwise both language checks below end the program.
    If aryFi.GetUpperBound(0) > -1 Then
      tabLangue = New List(Of String)
      tabLangueNDC = New List(Of String)
      ' indNDC counts files without "NDC" in the name and ind counts those with it, each starting
      ' at -1 so the first file of a group gets position 0 for ImageListOrderChange.
      Dim ind As Integer = -1
      Dim indNDC As Integer = -1
      For Each fi In aryFi
        strPosit = CStr(fi.Name.LastIndexOf("_"))
        If fi.Name.IndexOf("NDC") < 0 Then
          indNDC += 1
        Else
          ind += 1
        End If
        ' The language code is the two characters after the last underscore, for example
        ' "Member_FR.LNG" gives "FR"; with no underscore LastIndexOf returns -1 and the code is
        ' read from the start of the name.
        Dim strLangue As String = fi.Name.Substring(CInt(strPosit) + 1, 2)
        If strLangue = "EN" Then
          If fi.Name.IndexOf("NDC") < 0 Then
            tabLangue.Add("English")
            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_LangueNDC, "English", indNDC)
          Else
            tabLangueNDC.Add("English")
            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_Langue, "English", ind)
          End If
        ElseIf strLangue = "FR" Then
          If fi.Name.IndexOf("NDC") < 0 Then
            tabLangue.Add("Français")
            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_LangueNDC, "Français", indNDC)
          Else
            tabLangueNDC.Add("Français")
            ImageListOrderChange(frm_MAIN.ImgList_Drapeaux_Langue, "Français", ind)
          End If
        ElseIf strLangue = "ES" Then
          If fi.Name.IndexOf("NDC") < 0 Then
            tabLangue.Add("Espanol")
          Else
            tabLangueNDC.Add("Espanol")
          End If
        ElseIf strLangue = "IT" Then
          If fi.Name.IndexOf("NDC") < 0 Then
            tabLangue.Add("Italiano")
          Else
            tabLangueNDC.Add("Italiano")
          End If
        ElseIf strLangue = "DE" Then
          If fi.Name.IndexOf("NDC") < 0 Then
            tabLangue.Add("Deutsch")
          Else
            tabLangueNDC.Add("Deutsch")
          End If
        End If
        If fi.Name.IndexOf("NDC") >= 0 Then
          ' Only the first recognised file of each group becomes the default, because Langue and
          ' LangueNDC are filled only while still empty; a file with an unknown code adds nothing,
          ' so the Count test keeps it from being chosen.
          If InformationMEMBER.LangueNDC = String.Empty And tabLangueNDC.Count > 0 Then
            indLangueNDC = 0
            InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
            FileMEMBER.LangueNDC = fi.FullName
          End If
        Else
          If InformationMEMBER.Langue = String.Empty And tabLangue.Count > 0 Then
            indLangue = 0
            InformationMEMBER.Langue = tabLangue(indLangue)
            FileMEMBER.Langue = fi.FullName
          End If
        End If
      Next
    End If
    If InformationMEMBER.Langue = String.Empty Then
      ' End stops the process at once, so no later step of the set-up runs when the interface
      ' language is missing.
      MsgBox("Language files .LNG for interface cannot be found in " + DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
      End
    End If
    If InformationMEMBER.LangueNDC = String.Empty Then
      MsgBox("Language files .LNG for calculation sheet cannot be found in " + DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
      End
    End If

    'Base de données des profilés
    FileMEMBER.Sections = DirectoryMEMBER.UserDatabase + "\Sections.dbb"
    ' Sections.dbb is mandatory and, unlike PRS.TXT and MATERIAUPROTECTION.DB, it is copied over
    ' the user copy on every start, so edits to the user copy are lost.
    If Not IO.File.Exists(DirectoryMEMBER.Installation + "\Sections.dbb") Then
      MsgBox("Profiles database (Sections.dbb) cannot be found in " + DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
      End
    Else
      IO.File.Copy(DirectoryMEMBER.Installation + "\Sections.dbb", FileMEMBER.Sections, True)
      InitialiseCatalogue(FileMEMBER.Sections)
    End If

    'Base de données des profilés pour calcul plastique
    FileMEMBER.PRS = DirectoryMEMBER.UserDatabase + "\PRS.TXT"
    ' The PRS database is loaded only for the ELNEVIK variant; when its file is missing the
    ' program warns but keeps running.
    If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
      If Not IO.File.Exists(DirectoryMEMBER.Installation + "\PRS.TXT") Then
        MsgBox("PRS profiles database (PRS.TXT) cannot be found in " + DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
      Else
        ' PRS.TXT and the protection materials file are copied only when absent, so a user copy
        ' that already exists is kept and loaded as it is.
        If Not IO.File.Exists(FileMEMBER.PRS) Then
          IO.File.Copy(DirectoryMEMBER.Installation + "\PRS.TXT", FileMEMBER.PRS)
        End If
        InitialiseCataloguePRS(FileMEMBER.PRS)
      End If
    End If

    'Données matériaux de protection
    FileMEMBER.ProtectionMaterial = DirectoryMEMBER.UserDatabase + "\MATERIAUPROTECTION.DB"
    If Not IO.File.Exists(DirectoryMEMBER.Installation + "\MATERIAUPROTECTION.DB") Then
      MsgBox("The protection materials database (MATERIAUPROTECTION.DB) cannot be found in " + DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
    Else
      If Not IO.File.Exists(FileMEMBER.ProtectionMaterial) Then
        IO.File.Copy(DirectoryMEMBER.Installation + "\MATERIAUPROTECTION.DB", FileMEMBER.ProtectionMaterial)
      End If
      InitialiseProtectionMaterial(FileMEMBER.ProtectionMaterial)
    End If

    'Fichiers d'aide
    aryFi = di.GetFiles("*.chm")
    ' Help files are optional: the same two-letter code rule picks the first recognised .chm file,
    ' and when none is found a warning is shown but start-up continues.
    If aryFi.GetUpperBound(0) > -1 Then
      tabLangueHelp = New List(Of String)
      For Each fi In aryFi
        strPosit = CStr(fi.Name.LastIndexOf("_"))
        Dim strLangue As String = fi.Name.Substring(CInt(strPosit) + 1, 2)
        If strLangue = "EN" Then
          tabLangueHelp.Add("English")
        ElseIf strLangue = "FR" Then
          tabLangueHelp.Add("Français")
        ElseIf strLangue = "ES" Then
          tabLangueHelp.Add("Espanol")
        ElseIf strLangue = "IT" Then
          tabLangueHelp.Add("Italiano")
        ElseIf strLangue = "DE" Then
          tabLangueHelp.Add("Deutsch")
        End If
        If InformationMEMBER.LangueHelp = String.Empty And tabLangueHelp.Count > 0 Then
          indLangueHelp = 0
          InformationMEMBER.LangueHelp = tabLangueHelp(indLangueHelp)
          FileMEMBER.Help = fi.FullName
        End If
      Next
    End If
    If InformationMEMBER.LangueHelp = String.Empty Then
      MsgBox("Help files .chm cannot be found in " + DirectoryMEMBER.Installation, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
    End If

#Region "DEFAUT"
    ' These defaults become GammaFactors and EurocodesFactors in Initialise_MEMBER, and
    ' InitialiseMemberData copies those into each new member.
    GammaFactorsDefaut.GammaGSup = 1.35
    GammaFactorsDefaut.GammaGInf = 1.0
    GammaFactorsDefaut.GammaQ = 1.5
    GammaFactorsDefaut.GammaM0 = 1.0
    GammaFactorsDefaut.GammaM1 = 1.0
    GammaFactorsDefaut.GammaMfi_concrete = 1.0
    GammaFactorsDefaut.GammaMfi_steel = 1.0
    GammaFactorsDefaut.GammaMfi_reinforcingbars = 1.0
    GammaFactorsDefaut.Gammac = 1.5  'concrete
    GammaFactorsDefaut.Gammas = 1.15  'reinforcing bars

    EurocodesFactorsDefaut.Eta = 1.2
    EurocodesFactorsDefaut.BucklingM = Enum_BucklingM.Clause6322
    EurocodesFactorsDefaut.BucklingMN = Enum_BucklingMN.AnnexeA
    EurocodesFactorsDefaut.RecommendedValues = Enum_RecommendesValues.Eurocodes
    EurocodesFactorsDefaut.WmaxLim = 200
    EurocodesFactorsDefaut.W3Lim = 250.0
    EurocodesFactorsDefaut.FLim = 2.6
    EurocodesFactorsDefaut.DeflectionsCheck = True
    EurocodesFactorsDefaut.VibrationsCheck = True
    EurocodesFactorsDefaut.SteelStandard = enu_SteelStandard.EN1993_1_1
    EurocodesFactorsDefaut.LiveLoadsPercent = 20
    EurocodesFactorsDefaut.CorrectionFactor = False
    EurocodesFactorsDefaut.PlasticMoment = Enum_PlasticMoment.Exact
    EurocodesFactorsDefaut.SecondOrder = Enum_SecondOrder.Exact

#End Region

  End Sub

  ''' <summary>
  ''' Calls to this method are left out unless the DEBUG symbol is defined, so in other builds the
  ''' caller's string stays unchanged.
  ''' </summary>
  <Conditional("DEBUG")> _
  Public Sub InCaseOfDEBUG(ByRef ToolsDirectory As String)

    ' Appends a relative path to the caller's variable through ByRef, pointing two folders above
    ' the given directory.
    ToolsDirectory += "\..\..\Tools"

  End Sub

#End Region

  Private Sub Initialise_MEMBER()

    Dim lSplashScreenBoucle As Boolean = False

    AfficherSplash("Environment")
    If lSplashScreenBoucle Then Wait_Secondes(1)

    ' Prepare_Environnement has to come first because it sets FileMEMBER.INI, which the existence
    ' check below depends on.
    Prepare_Environnement()

    'Read OPTION File
    If IO.File.Exists(FileMEMBER.INI) Then
      AfficherSplash("INI File")
      If lSplashScreenBoucle Then Wait_Secondes(1)

      Read_INIFile()
    End If

    'Update TXT
    AfficherSplash("Update controls")
    If lSplashScreenBoucle Then Wait_Secondes(1)

    'Version sur Internet
    InternetUpdate(False)

    ' The factor sets are taken from the defaults after the INI file has been read.
    GammaFactors = GammaFactorsDefaut
    EurocodesFactors = EurocodesFactorsDefaut

    ' The splash is closed before the configuration dialog so the modal dialog is not hidden
    ' behind it.
    frm_SplashScreen.Close()
    frm_SplashScreen.Dispose()

    'First time on the computer. INI File does not exist
    If Not IO.File.Exists(FileMEMBER.INI) Then
      frm_Configuration.ShowDialog()
      frm_Configuration.Dispose()
    End If

  End Sub

  Public Sub ReinitialiseRestraintsAndLoads(ByVal indMember As Integer)

    With tabMembers(indMember)
      ' New lateral restraints are sized from the member's current Length, so Length must be set
      ' before this call, as InitialiseMemberData does.
      .LateralRestraints = New cls_LateralRestraints(.Length)

      '********************************************************************
      'Raz Cas de Charge
      '********************************************************************
      .LoadCases.Clear()
      ' One permanent load case "G" is recreated, so index 0 in indLoadCaseEnCours always points
      ' to an existing case.
      .LoadCases.Add(New cls_LoadCase("G", String.Empty))
      .indLoadCaseEnCours = 0

      '********************************************************************
      'Raz Combinaison de charge
      '********************************************************************
      .CombinaisonsELU.Clear()
      .CombinaisonsELS.Clear()
      .CombinaisonsELF.Clear()

      'Raz de la liste de profiles avec leur section mini
      .SelectedProfiles.Clear()

      'Raz de la liste des profiles User PRS Data
      .CataloguePRSDimensions.Clear()
      ' -1 is outside any list index, so no profile stays selected after the reset.
      .indNDCProfile = -1
    End With

    ' The main form is told that the load cases changed so the status bar reflects the cleared
    ' member.
    frm_MAIN.AboveStatusbar_LoadCases_Changed()

  End Sub

  Public Sub InitialiseMemberData(Optional ByVal lBuild As Boolean = False)

    Dim lInit As Boolean = True
    ' The counter only grows, so each new member gets a distinct default name such as "Member1",
    ' then "Member2".
    nbNewFiles += 1
    tabMembers.Add(New cls_Member(FileMEMBER.CommonName & nbNewFiles))

    ' With no command window open, the new member gets full default settings; otherwise the last
    ' entry, the one just added, is replaced by a copy of the current member.
    If indComandWindow = Enu_Fenetre.Nulle Then
      indMemberEnCours = tabMembers.Count - 1
      With tabMembers(indMemberEnCours)
        '----------------------------------------------------------------------------------------
        'Choix du matériaux
        '----------------------------------------------------------------------------------------
        frm_ElementType.ShowDialog()
        frm_ElementType.Dispose()

        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
          ' In the ELNEVIK variant a steel member is forced horizontal; orientation then decides
          ' the fire element position below.
          If .ElementType = Enum_ElementTypes.Steel Then .Orientation = Enum_Orientation.Horizontal
        End If
        ' Length has to be set before ReinitialiseRestraintsAndLoads and before the Section below,
        ' since both derive sizes from it.
        .Length = 6.0
        .LeftWidth = 6.0
        .RightWidth = 6.0
        .UserName = String.Empty
        .Company = String.Empty
        .JobTitle = String.Empty
        .Reference = String.Empty

        'Lancement de la fiche
        '------------------------------------------
        ' Section
        .Section.TypeOfProfile = enu_TypeOfProfile.Rolled

        ' Member type
        .TypeOfSupport = Enum_TypeOfSupport.SimplySupported
        .BendingAxis = Enum_BendingAxis.yy

        .WeightIsTakenIntoAccount = True

        ' Restraints and Loads
        ReinitialiseRestraintsAndLoads(indMemberEnCours)

        .ECFactors = EurocodesFactors
        ' Members that are not steel always get the Exact settings for plastic moment and second
        ' order, whatever the global factors hold.
        If .ElementType <> Enum_ElementTypes.Steel Then
          .ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
          .ECFactors.SecondOrder = Enum_SecondOrder.Exact
        End If
        .Gamma = GammaFactors

        ' Steel members start at fire resistance R15 and all other element types at R30.
        Select Case .ElementType
          Case Enum_ElementTypes.Steel
            .Fire.ind_Resistance = Enum_FireResistance.R15
          Case Else
            .Fire.ind_Resistance = Enum_FireResistance.R30
        End Select

        If .Orientation = Enum_Orientation.Vertical Then
          .Fire.ElementPosition = Enum_ElementPosition.ColumnTopStorey
        Else
          .Fire.ElementPosition = Enum_ElementPosition.Other
        End If

        ' The default section sizes are fractions of the length; with the 6.0 default they are
        ' 0.3, 0.16, 0.0375, 0.0075 and about 0.018.
        .Section = New cls_Section("IPE", "IPE 000", .Length / 20.0, .Length / 37.5, .Length / 160.0, .Length / 800.0, .Length / 333.0, 0, 0)

      End With

    Else
      ' The member added at the start is overwritten by the copy, so the list grows by one entry
      ' in either branch.
      tabMembers(tabMembers.Count - 1) = New cls_Member(tabMembers(indMemberEnCours))
      indMemberEnCours = tabMembers.Count - 1
    End If

    'Ajout du nom du fichier dans la séquence
    frm_MAIN.AddFilenameToClose(indMemberEnCours)

    'Changement du titre de la fenêtre
    frm_MAIN.Text = InformationMEMBER.SoftwareName & " - " & TitleWithoutStar(tabMembers(indMemberEnCours).Title)

    'Pour indiquer que l'objet est modifié (écriture de *)
    tabMembers(indMemberEnCours).IsModified()

  End Sub

  ''' <summary>
  ''' The update file name depends on GarledorOuELNEVIK, so it is valid only after
  ''' Prepare_Environnement has set that flag.
  ''' </summary>
  Private Function FileUpdate() As String

    If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
      Return FileUpdateELNEVIK
    Else
      Return FileUpdatePriroNor
    End If

  End Function

  Public Sub FileDownload(ByVal FileUpdateName As String, ByRef DownloadState As Boolean)

    Dim AdresseFichier As String = AdresseInternet + "/" + FileUpdateName
    ' The download is stored in the Config folder, where InternetUpdate reads it back under the
    ' same name.
    Dim CheminFichierLocal As String = DirectoryMEMBER.Config + "\" + FileUpdateName
    Dim strIn As String = "Error in downloading"

    'Language
    Dim tabMsger As New Dictionary(Of String, String)
    Dim RWMsger As New cls_LinesOfFile(GetLanguageFileName(), "#MESSAGEERREURS")
    RWMsger.CreationBloc(tabMsger)
    Try
      ' The English default message is kept when the language file lacks a DOWNLOAD entry: the
      ' dictionary throws KeyNotFoundException, which is reported here.
      strIn = tabMsger("DOWNLOAD")
    Catch ex As Exception
      MsgBox("Error in reading Language file : " + FileMEMBER.Langue, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
    Finally
      tabMsger.Clear()
    End Try

    ' DownloadState starts True and becomes False on any exception, whether from deleting or from
    ' downloading.
    DownloadState = True
    Try
      ' The old local copy is deleted first because DownloadFile without the overwrite option
      ' throws when the target file exists.
      If My.Computer.FileSystem.FileExists(CheminFichierLocal) Then
        My.Computer.FileSystem.DeleteFile(CheminFichierLocal)
      End If
      My.Computer.Network.DownloadFile(AdresseFichier, CheminFichierLocal)
    Catch ex As Exception
      MsgBox(strIn + " : " + AdresseInternet + "/" + FileUpdateName, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
      DownloadState = False
    End Try

  End Sub

  Private Function CheckNewVersion(ByVal strVersion As String) As Boolean

    ' The local version is folded into one number, for example 2, 3 and 4 give 2 + 0.3 + 0.04 =
    ' 2.34, so a remote "2.4" counts as newer; Beta is not part of the comparison.
    Dim NewVersion As Double = CDbl(RealNumberFormat(strVersion))
    Dim OldVersion As Double = VersionMEMBER.Principal + VersionMEMBER.Secondaire / 10 + VersionMEMBER.Revision / 100

    Return OldVersion < NewVersion

  End Function

  Public Sub InternetUpdate(ByVal lOuvertureForcee As Boolean)

    ' Nothing is checked without a network connection or when both web control flags are off.
    If My.Computer.Network.IsAvailable Then

      If lWebVersionControl OrElse lWebSectionsControl Then

        'Language
        Dim strOut(3) As String
        ' English defaults, replaced by entries of the #FRMNEWVERSION block; if any key is missing
        ' the Catch keeps the defaults for that key and every later one.
        strOut(0) = "The current profiles database is updated"
        strOut(1) = "A new profiles database is available"
        strOut(2) = "The update is not checked"
        strOut(3) = "The current version of A3C is updated"
        Dim tabMsger As New Dictionary(Of String, String)
        Dim RWMsger As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNEWVERSION")
        RWMsger.CreationBloc(tabMsger)
        Try
          strOut(0) = tabMsger("UPDATED")
          strOut(1) = tabMsger("UPDATE")
          strOut(2) = tabMsger("NOVERIFIED")
          strOut(3) = tabMsger("A3CUPDATED")
        Catch ex As Exception
          'Fichier LNG incomplet. On garde les valeurs par défaut
        Finally
          tabMsger.Clear()
        End Try

        Dim lDownloadOK As Boolean
        If lWebSectionsControl OrElse lWebVersionControl Then
          FileDownload(FileUpdate, lDownloadOK)

          If lDownloadOK Then
            'Analyse of the file
            Dim tabUpdate As New Dictionary(Of String, String)
            Dim RWUpdate As New cls_LinesOfFile(DirectoryMEMBER.Config + "\" + FileUpdate())
            RWUpdate.CreationBloc(tabUpdate)
            Try
              With tabUpdate
                ' AndAlso binds tighter than OrElse, so the dialog opens when forced, or when
                ' section checking is on and the remote SECTION is higher, or when version
                ' checking is on and the remote VERSION is newer; for example DataSection 1 and
                ' SECTION "2" open it.
                If lOuvertureForcee _
                 OrElse lWebSectionsControl AndAlso
                        .ContainsKey("SECTION") AndAlso
                        VersionMEMBER.DataSection < CInt(.Item("SECTION")) OrElse
                    lWebVersionControl AndAlso
                        .ContainsKey("VERSION") AndAlso
                        CheckNewVersion(.Item("VERSION")) Then

                  ' When the dialog is forced open the Exit button is hidden.
                  frm_NewVersion.btn_Exit.Visible = Not lOuvertureForcee

                  'New database
                  If Not lWebSectionsControl Then
                    frm_NewVersion.lbl_Database.Text = strOut(2)
                  Else
                    If .ContainsKey("SECTION") AndAlso VersionMEMBER.DataSection < CInt(.Item("SECTION")) Then
                      frm_NewVersion.lbl_Database.Text = strOut(1)
                      frm_NewVersion.btn_Database.Enabled = True
                    Else
                      frm_NewVersion.lbl_Database.Text = strOut(0)
                    End If
                  End If

                  'New version soft
                  If Not lWebVersionControl Then
                    frm_NewVersion.lbl_Version.Text = strOut(2)
                  Else
                    If .ContainsKey("VERSION") AndAlso CheckNewVersion(.Item("VERSION")) Then
                      ' The message keys use the first two letters of the current interface
                      ' language, for example "Français" gives "MSG01FR"; a missing key throws and
                      ' the outer Catch silently skips the dialog.
                      Dim LangueCourte As String = tabLangue(indLangue).Substring(0, 2).ToUpper
                      frm_NewVersion.lbl_Version.Text = .Item("MSG01" & LangueCourte)
                      frm_NewVersion.lbl_Download.Visible = True
                      frm_NewVersion.lbl_Download.Text = .Item("MSG02" & LangueCourte)
                      frm_NewVersion.lkl_Update.Visible = True
                      frm_NewVersion.lkl_Update.Text = .Item("ADDRESS")
                    Else
                      frm_NewVersion.lbl_Version.Text = strOut(3)  'No new version
                      frm_NewVersion.lbl_Version.Text = strOut(3)  'No new version
                    End If
                  End If

                  'message
                  frm_NewVersion.ShowDialog()
                  frm_NewVersion.Dispose()

                End If
              End With
            Catch ex As Exception
            Finally
              ' Any error while reading the update file, such as a non-numeric SECTION, ends the
              ' check without a message, and the dictionary is cleared either way.
              tabUpdate.Clear()
            End Try
          End If
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Moves the flag of a language to position Ordre by swapping it with the image at that slot, so
  ''' a flag sits at the same index as its language in the list; for "Français" and Ordre 0, images
  ''' 1 and 0 trade places.
  ''' </summary>
  Private Sub ImageListOrderChange(ByRef IL As ImageList, ByVal Langue As String, ByVal Ordre As Integer)

    For i As Integer = 0 To IL.Images.Count - 1
      If Drapeaux(i).Substring(0, 2).ToUpper = Langue.Substring(0, 2).ToUpper Then
        ' The method stops at the first matching flag, and there is no swap when it is already in
        ' place or when Ordre is beyond the image count.
        If i <> Ordre AndAlso Ordre < IL.Images.Count Then
          Dim BG As System.Drawing.Image = IL.Images.Item(i)
          IL.Images.Item(i) = IL.Images.Item(Ordre)
          IL.Images.Item(Ordre) = BG
          Exit Sub
        Else
          Exit Sub
        End If
      End If
    Next

  End Sub

  Private Sub AfficherSplash(ByVal Task As String)

    frm_SplashScreen.Task = Task
    frm_SplashScreen.img_SplashScreen.Invalidate()
    ' Refresh repaints at once, which is needed because the splash is shown before Application.Run
    ' starts the message loop.
    frm_SplashScreen.Refresh()

  End Sub

  Private Sub WriteVersionPriroNorToFile(ByVal lPriroNor As Boolean)
    Dim F As IO.StreamWriter = Nothing
    Try
      ' The file is overwritten and the value is written without a line break; write errors, such
      ' as missing rights on the installation folder, are swallowed and only the in-memory flag
      ' stays set.
      F = New IO.StreamWriter(DirectoryMEMBER.Installation + "\" + FileMEMBER.CommonName + ".bin", False)
      If lPriroNor Then
        F.Write(CStr(1000))
      Else
        F.Write(CStr(1001))
      End If
    Catch ex As Exception
    Finally
      If F IsNot Nothing Then F.Close()
    End Try
  End Sub

  Public Sub Wait_Secondes(ByVal N As Long)
    Dim DS0 As Object = Now
    ' Pumps window messages while waiting, so the forms keep painting during the pause; N of 0 or
    ' less returns at once.
    Do While DateDiff("s", DS0, Now) < N
      Application.DoEvents()
    Loop
  End Sub

  Private Sub TraiteArguments(ByRef lOK As Boolean,
                              ByRef lBatch As Boolean,
                              ByRef lOuvrirFichier As Boolean,
                              ByRef FichierDefaut As String)

    ' Defaults for a plain start: interactive, no file to open, arguments valid.
    lOuvrirFichier = False
    lBatch = False
    lOK = True

    If My.Application.CommandLineArgs.Count > 0 Then

      ' Batch mode needs the first argument to start with "\BATCH" in any letter case.
      If My.Application.CommandLineArgs.Item(0).ToUpper.StartsWith("\BATCH") Then
        'A3C.EXE [DrivePath:]Batch FichierSource
        'Permet de lancer A3C pour sauvegarder tous les fichiers avec les normes utilisées
        'Usage Batch
        lBatch = True
        If My.Application.CommandLineArgs.Count > 1 Then
          Dim entreeString As String = Environment.CommandLine
          Dim deb As Integer = entreeString.ToUpper.IndexOf("\BATCH")
          ' The path is taken from the raw command line after "\BATCH" and the character that
          ' follows it, for example "prog.exe \BATCH D:\my beam.a3c" gives "D:\my beam.a3c", so
          ' spaces inside the path are kept.
          FichierDefaut = entreeString.Substring(deb + 7).Trim
          lOK = IO.File.Exists(FichierDefaut)
          lOuvrirFichier = True
          If Not lOK Then
            MsgBox("File not found")
          End If
        Else
          ' A batch call without a file name makes lOK False, so Main ends without a message or
          ' any further work.
          lOK = False
        End If

      Else
        lOuvrirFichier = True
        FichierDefaut = My.Application.CommandLineArgs.Item(0)

        'chemin complet
        Dim entreeString As String = Environment.CommandLine

        Dim deb As Integer = entreeString.ToUpper.IndexOf(".EXE")
        ' Skipping ".EXE" plus one character drops the closing quote or space after the program
        ' name; the rest is trimmed of spaces and quotes, for example ".EXE" "D:\my beam.a3c"
        ' gives D:\my beam.a3c even when the path was not quoted.
        FichierDefaut = entreeString.Substring(deb + 5).Trim.Trim(CChar(""""))

        ' A path that does not exist only turns off opening the file; lOK stays True, so the
        ' interface still starts.
        lOuvrirFichier = IO.File.Exists(FichierDefaut)

      End If

    End If

  End Sub

End Module
