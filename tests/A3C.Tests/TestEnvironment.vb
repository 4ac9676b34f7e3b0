Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Prépare l'environnement du programme une seule fois, par ses propres routines de démarrage
''' (Mod_StartUp : nom du logiciel, édition, Prepare_Environnement), dans un dossier utilisateur
''' temporaire. La version vient de l'assemblage A3C, car l'hôte de test a la sienne.
''' </summary>
Friend Module TestEnvironment

    Private lPrepared As Boolean

    Public ReadOnly Property InstallDir As String
        Get
            Return Path.GetDirectoryName(GetType(cls_Member).Assembly.Location)
        End Get
    End Property

    Public Sub Prepare()
        If lPrepared Then Exit Sub
        lPrepared = True

        Dim UserDir As String = Path.Combine(Path.GetTempPath(), "A3C.Tests." & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(UserDir)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", UserDir)

        StartUp("Initialise_SoftwareName")
        Dim MyVersion As Version = GetType(cls_Member).Assembly.GetName().Version
        VersionMEMBER.Principal = MyVersion.Major
        VersionMEMBER.Secondaire = MyVersion.Minor
        VersionMEMBER.Revision = MyVersion.Build
        VersionMEMBER.Beta = MyVersion.Revision
        VersionMEMBER.DataSection = 1
        VersionMEMBER.NewDtBFormat = 2
        StartUp("VersionGarledorOuELNEVIK")
        StartUp("Prepare_Environnement")
        GammaFactors = GammaFactorsDefaut
        EurocodesFactors = EurocodesFactorsDefaut
    End Sub

    ''' <summary>
    ''' Fenêtre principale affichée, avec une barre acier neuve (frm_MAIN.NewSection), comme Fichier > Nouveau.
    ''' </summary>
    Public Sub NewSteelMember()
        Prepare()
        Dim Main As frm_MAIN = Global.A3C.My.MyProject.Forms.frm_MAIN
        If Not Main.Visible Then Main.Show()
        Main.NewSection(enu_TypeSection.Acier_I)
    End Sub

    Public Sub StartUp(ByVal Name As String, ParamArray Args() As Object)
        GetType(cls_Member).Assembly.GetType("A3C.Mod_StartUp").GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, Args)
    End Sub

End Module
