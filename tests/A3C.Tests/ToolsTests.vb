' Exercises Tools and Help menu routines by round-tripping data through files. Each file test
' first runs TestEnvironment.Prepare so the program's own startup has filled its globals. It then
' points a global path in FileMEMBER at a per-process temp file, writes the in-memory data, clears
' or reloads it, and checks what comes back. In Finally, each test restores the saved path and
' reloads from it, so later tests see the original data. ModalWatcher.Run collects the texts of
' messages shown during a load, so refusals can be counted instead of blocking. Private members
' are reached by reflection.
Imports System.Reflection

''' <summary>
''' Menu Outils : catalogue PRS (Write_PRSCatalogue / InitialiseCataloguePRS), base des
''' matériaux de protection (SaveProtectionMaterials / InitialiseProtectionMaterial) et règles de
''' décision de la recherche de mise à jour. Les fichiers sont écrits dans le dossier temporaire.
''' </summary>
Public Class ToolsTests

    ''' <summary>
    ''' The process id keeps concurrent runs apart; for process 4242 and "PRS.TXT" this gives
    ''' "A3C.Tests.4242.PRS.TXT" directly in the temp folder, beside the user directory made by
    ''' Prepare rather than inside it.
    ''' </summary>
    Private Shared Function TempFile(ByVal Name As String) As String
        Return Path.Combine(Path.GetTempPath(), "A3C.Tests." & Process.GetCurrentProcess().Id & "." & Name)
    End Function

    <Fact>
    Public Sub WritePRSCatalogue_ThenInitialiseCataloguePRS_GivesBackTheSeriesAndProfiles()
        TestEnvironment.Prepare()
        ' FileMEMBER.PRS is shared global state, so it is saved here and restored in Finally.
        Dim SavedFile As String = FileMEMBER.PRS
        Try
            FileMEMBER.PRS = TempFile("PRS.TXT")
            ' Clearing first means the written file holds only the test series.
            CataloguePRS.Clear()
            Dim MySerie As SeriePRS
            MySerie.Description = "Test beams, S355"
            MySerie.PRS = New Dictionary(Of String, cls_Section)
            ' The five numbers come back as Ht, Bf, Tf, Tw and Rc in metres in the assertion
            ' below, so 0.5 is the 500 mm depth of the name.
            MySerie.PRS.Add("PRS 500x200", New cls_Section(enu_TypeOfProfile.Welded_Catalogue, "TST", "PRS 500x200", 0.5, 0.2, 0.012, 0.008, 0.005))
            CataloguePRS.Add("TST", MySerie)

            Write_PRSCatalogue()
            ' Clearing again before reading proves the values come from the file and not from
            ' memory.
            CataloguePRS.Clear()
            InitialiseCataloguePRS(FileMEMBER.PRS)

            Assert.Equal("Test beams, S355", CataloguePRS("TST").Description)
            Dim s As cls_Section = CataloguePRS("TST").PRS("PRS 500x200")
            Assert.Equal(enu_TypeOfProfile.Welded_Catalogue, s.TypeOfProfile)
            ' Rounding to six decimals absorbs conversion error from the text format.
            Assert.Equal({0.5, 0.2, 0.012, 0.008, 0.005}, {Math.Round(s.Ht, 6), Math.Round(s.Bf, 6), Math.Round(s.Tf, 6), Math.Round(s.Tw, 6), Math.Round(s.Rc, 6)})
        Finally
            File.Delete(FileMEMBER.PRS)
            FileMEMBER.PRS = SavedFile
            ' Reloading the original file puts the real catalogue back for the other tests.
            InitialiseCataloguePRS(SavedFile)
        End Try
    End Sub

    ''' <summary>
    ''' Profil refusé : 2 Rc + Tw doit rester sous Bf ; 2 x 95 + 10 = 200 mm n'est pas sous Bf = 200 mm.
    ''' La lecture s'arrête avec un message, la série garde le profil lu avant.
    ''' </summary>
    <Fact>
    Public Sub InitialiseCataloguePRS_RefusesAProfileWithTooLargeRoot()
        TestEnvironment.Prepare()
        Dim SavedFile As String = FileMEMBER.PRS
        Try
            FileMEMBER.PRS = TempFile("PRS_BAD.TXT")
            ' Values are in millimetres. Profile A has root 5, so 2 x 5 + 10 = 20 mm, far under Bf
            ' = 200 mm, and is accepted; only B breaks the rule.
            File.WriteAllLines(FileMEMBER.PRS, {"NBSERIES = 1", "", "TST,2,Test", "PRS A, 200, 10, 400, 10, 200, 10, 5", "PRS B, 200, 10, 400, 10, 200, 10, 95"})

            Dim Shown As List(Of String) = ModalWatcher.Run(Sub() InitialiseCataloguePRS(FileMEMBER.PRS))

            ' Exactly one message: reading stops at B instead of reporting several errors.
            Assert.Single(Shown)
            Assert.Equal({"PRS A"}, CataloguePRS("TST").PRS.Keys.ToArray())
            ' Ht = Hw + 2 Tf = 400 + 2 x 10 = 420 mm
            Assert.Equal(0.42, CataloguePRS("TST").PRS("PRS A").Ht, 6)
        Finally
            File.Delete(FileMEMBER.PRS)
            FileMEMBER.PRS = SavedFile
            InitialiseCataloguePRS(SavedFile)
        End Try
    End Sub

    <Fact>
    Public Sub SaveProtectionMaterials_ThenInitialiseProtectionMaterial_GivesBackTheMaterial()
        TestEnvironment.Prepare()
        Dim SavedFile As String = FileMEMBER.ProtectionMaterial
        Try
            FileMEMBER.ProtectionMaterial = TempFile("MATERIAUPROTECTION.DB")
            Dim Mat As New cls_GenericMaterial With {.Name = "Test board", .ThicknessMin = 0.012, .nbPointsCP = 2, .nbPointsLambda = 3, .nbPointsRho = 2}
            Mat.CP = {{20, 1200}, {1000, 1100}}
            Mat.Lambda = {{20, 600, 1200}, {0.2, 0.25, 0.3}}
            Mat.Rho = {{20, 1200}, {800, 780}}
            ' The count is taken after the add, so an equal count after reload shows that every
            ' material already loaded was saved and none was doubled.
            ProtectionMaterials(Enum_FireProtection.Hollow).Add(Mat)
            Dim nbHollow As Integer = ProtectionMaterials(Enum_FireProtection.Hollow).Count

            SaveProtectionMaterials()
            Dim Shown As List(Of String) = ModalWatcher.Run(Sub() InitialiseProtectionMaterial(FileMEMBER.ProtectionMaterial))

            ' No message shown means the saved file was read without refusal.
            Assert.Empty(Shown)
            Assert.Equal(nbHollow, ProtectionMaterials(Enum_FireProtection.Hollow).Count)
            Dim Back As cls_GenericMaterial = ProtectionMaterials(Enum_FireProtection.Hollow).Single(Function(m) m.Name = "Test board")
            Assert.True(Back.IsTheSame(Mat))
            ' Lambda(1, 1) is row 1, column 1: the second value of the second row, 0.25, paired
            ' with 600 in the first row.
            Assert.Equal(0.25, Back.Lambda(1, 1), 6)

            ' Le même bloc une seconde fois est refusé (doublon), avec le message ERRMATERIAL
            Dim Lines As String() = File.ReadAllLines(FileMEMBER.ProtectionMaterial)
            ' The copy starts one line before the "#Test board" header and runs to the end, so it
            ' appends the whole block, including the line that precedes the name.
            File.AppendAllLines(FileMEMBER.ProtectionMaterial, Lines.Skip(Array.IndexOf(Lines, "#Test board") - 1))
            Shown = ModalWatcher.Run(Sub() InitialiseProtectionMaterial(FileMEMBER.ProtectionMaterial))

            Assert.Single(Shown)
            ' Still one "Test board": the duplicate is dropped, neither added nor replacing the
            ' first.
            Assert.Single(ProtectionMaterials(Enum_FireProtection.Hollow).Where(Function(m) m.Name = "Test board"))
        Finally
            File.Delete(FileMEMBER.ProtectionMaterial)
            FileMEMBER.ProtectionMaterial = SavedFile
            InitialiseProtectionMaterial(SavedFile)
        End Try
    End Sub

    ''' <summary>
    ''' Recherche de mise à jour : version de base "Année_Indice", version du programme
    ''' Principal + Secondaire / 10 + Revision / 100 = 3 + 0 / 10 + 2 / 100 = 3.02, base FIREPROTMAT N1.N2.
    ''' </summary>
    <Fact>
    Public Sub UpdateCheck_DecisionRules()
        TestEnvironment.Prepare()
        Dim Current, Candidate As strucVersionDtB
        ' "2024_3" with format 2 is split into Year 2024, Indice 3 and Format 2.
        Mod_StartUp.AnalyseInfoVersion("2024_3", 2, Current)
        Assert.Equal({2024, 3, 2}, {Current.Year, Current.Indice, CInt(Current.Format)})

        Dim Newer As Func(Of String, Short, Boolean) = Function(v, f)
                                                           Mod_StartUp.AnalyseInfoVersion(v, f, Candidate)
                                                           Return ExisteVersionPlusRecenteMemeFormat(Current, Candidate)
                                                       End Function
        ' A higher indice or a higher year counts as newer, as does a higher format with the same
        ' year and indice; an identical or older version does not.
        Assert.True(Newer("2024_4", 2))
        Assert.True(Newer("2025_1", 2))
        Assert.True(Newer("2024_3", 3))
        Assert.False(Newer("2024_3", 2))
        Assert.False(Newer("2023_9", 2))
        Assert.False(Newer("2024_2", 2))

        ' CheckNewVersion is not public, so it is called through reflection against the program
        ' version 3.02 set up by Prepare.
        Dim CheckNewVersion As MethodInfo = GetType(cls_Member).Assembly.GetType("A3C.Mod_StartUp").GetMethod("CheckNewVersion", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.True(CBool(CheckNewVersion.Invoke(Nothing, {"3.03"})))
        ' "3.1" is read as 3.10, above 3.02, not as a revision 1.
        Assert.True(CBool(CheckNewVersion.Invoke(Nothing, {"3.1"})))
        Assert.False(CBool(CheckNewVersion.Invoke(Nothing, {"3.02"})))
        Assert.False(CBool(CheckNewVersion.Invoke(Nothing, {"2.99"})))

        Dim Fire1_2 As New struc_VersionFireDatabase With {.N1 = 1, .N2 = 2}
        Assert.True(ExisteVersionPlusRecente_FireProducts(Fire1_2, New struc_VersionFireDatabase With {.N1 = 1, .N2 = 3}))
        Assert.True(ExisteVersionPlusRecente_FireProducts(Fire1_2, New struc_VersionFireDatabase With {.N1 = 2, .N2 = 0}))
        Assert.False(ExisteVersionPlusRecente_FireProducts(Fire1_2, Fire1_2))
        ' N1 is weighed before N2, so 0.9 loses to 1.2 despite N2 = 9.
        Assert.False(ExisteVersionPlusRecente_FireProducts(Fire1_2, New struc_VersionFireDatabase With {.N1 = 0, .N2 = 9}))
    End Sub

    ''' <summary>
    ''' Menu Aide : Aide remet le fichier d'aide (chemin écrit avec "\") et Support le lien mailto de
    ''' PrepareMailSupport à l'ouvreur du système ; un xdg-open de test en tête du PATH note ce qu'il reçoit.
    ''' </summary>
    <Fact>
    Public Sub HelpAndSupport_AreHandedToTheSystemOpener()
        TestEnvironment.Prepare()
        Dim Dir As String = TempFile("opener")
        Directory.CreateDirectory(Dir)
        Dim Received As String = Path.Combine(Dir, "received.txt")
        ' The stub appends its first argument to received.txt; chmod makes it executable so it can
        ' be found on PATH.
        File.WriteAllText(Path.Combine(Dir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & Received & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Dir, "xdg-open")).WaitForExit()
        Dim OldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Putting the stub first on PATH shadows any real xdg-open; the colon is the Unix
        ' separator.
        Environment.SetEnvironmentVariable("PATH", Dir & ":" & OldPath)
        Try
            Dim f As frm_MAIN = Global.A3C.My.MyProject.Forms.frm_MAIN
            ' The click handler is private, so it is invoked by reflection with a null sender.
            GetType(frm_MAIN).GetMethod("mnu_Help_Help_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
            PrepareMailSupport()
            ' Both openers run as separate processes, so the test polls every 100 ms for up to 10
            ' seconds until two lines appear.
            Dim Deadline As Date = Now.AddSeconds(10)
            While (Not File.Exists(Received) OrElse File.ReadAllLines(Received).Length < 2) AndAlso Now < Deadline
                Threading.Thread.Sleep(100)
            End While
            Dim Lines() As String = File.ReadAllLines(Received)
            ' Les deux ouvreurs tournent en même temps : l'ordre des lignes n'est pas sûr.
            Assert.Contains(Path.Combine(InstallDir, "Member_Help_EN.chm"), Lines)
            ' Only the mailto prefix up to "subject=" is checked, because the subject text follows
            ' it.
            Assert.Contains(Lines, Function(l) l.StartsWith("mailto:support@helpdesk.example?subject="))
        Finally
            ' PATH is restored so later process starts find the real system tools.
            Environment.SetEnvironmentVariable("PATH", OldPath)
        End Try
    End Sub

End Class
