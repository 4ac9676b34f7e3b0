''' <summary>
''' Modes sans fenêtre (Mod_StartUp.Main / TraiteArguments) lancés comme un utilisateur :
''' "mono A3C.exe /BATCH|/SYNTHESIS|/TABLE fichier" sur des barres enregistrées par
''' SaveMemberEnCoursInFile (une acier, une mixte) ; les résultats sont lus dans .txt / .a3cr.
''' </summary>
Public Class BatchModeTests
    Implements IDisposable

    Private ReadOnly Dir As String

    Public Sub New()
        TestEnvironment.Prepare()
        Dir = Path.Combine(Path.GetTempPath(), "a3c_cli_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>IPE 300 S235, L = 6 m, G = 5 + Q = 10 kN/m, sans poids propre, flèches vérifiées.</summary>
    Private Function SaveSteel(ByVal Name As String) As String
        Dim m As cls_Member = SteelCalculationTests.Beam(10.0, True)
        m.WeightIsTakenIntoAccount = False
        m.ECFactors.DeflectionsCheck = True
        Dim s As cls_Section = SteelCalculationTests.IPE300()
        s.VerifiedState = Enum_VerifiedState.Satisfied
        m.SelectedProfiles.Add(s) : m.indNDCProfile = 0
        m.FileName = Path.Combine(Dir, Name & ".a3c")
        m.SaveMemberEnCoursInFile()
        Return m.FileName
    End Function

    ''' <summary>
    ''' Poteau totalement enrobé par défaut (HE 200 B S355), NEd = 1.35 x 1000 kN, calculé avant
    ''' l'enregistrement comme par frm_CalculationComposite (lCalculated).
    ''' </summary>
    Private Function SaveComposite(ByVal Name As String) As String
        Dim m As cls_Member = CompositeCalculationTests.Column(Enum_ElementTypes.FullyEncased, 1000.0)
        m.WeightIsTakenIntoAccount = False
        CompositeCalculationTests.GammaN(m)
        m.CompositeSection.lCalculated = True
        m.FileName = Path.Combine(Dir, Name & ".a3c")
        m.SaveMemberEnCoursInFile()
        Return m.FileName
    End Function

    ''' <summary>Lance le programme ; il doit finir seul en moins de 120 s.</summary>
    Private Sub RunA3C(ByVal Arguments As String)
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(InstallDir, "A3C.exe") & """ " & Arguments)
        psi.UseShellExecute = False
        psi.WorkingDirectory = Dir
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(Dir, "config")
        psi.EnvironmentVariables("HOME") = Dir
        Using p As Process = Process.Start(psi)
            If Not p.WaitForExit(120000) Then
                p.Kill()
                Throw New Xunit.Sdk.XunitException("A3C.exe " & Arguments & " n'a pas fini en 120 s")
            End If
        End Using
    End Sub

    Private Function Value(ByVal FileName As String, ByVal Key As String) As Double
        Return SteelCalculationTests.SheetValue(New List(Of String)(File.ReadAllLines(FileName)), Key)
    End Function

    ' Mains : M = (1.35 G + 1.5 Q) L² / 8 sur Wpl fy ; flèche G + Q = 5 w L^4 / (384 E Iy) ;
    ' NEd / Npl,Rd du poteau enrobé (voir CompositeCalculationTests)
    Private ReadOnly RatioM As Double = (1.35 * 5.0 + 1.5 * 10.0) * 36 / 8 / (628.4E-6 * 235000)
    Private ReadOnly WzMax As Double = 5 * 15.0 * 6.0 ^ 4 / (384 * 210000000.0 * 8356.0E-8) * 1000
    Private ReadOnly GammaN As Double = 1350.0 / (78.08E-4 * 355000 + 0.85 * (0.32 ^ 2 - 78.08E-4 - Math.PI * 0.02 ^ 2) * 30000 / 1.5 + Math.PI * 0.02 ^ 2 * 500000 / 1.15)

    <Fact>
    Public Sub Batch_WritesTheFullSheetAsText()
        Dim Steel As String = SaveSteel("beam")
        RunA3C("/BATCH " & Steel)
        Dim Txt As String = Path.Combine(Dir, "beam.txt")
        Assert.True(File.Exists(Txt))
        Assert.InRange(Value(Txt, "ΓM,max"), RatioM - 0.001, RatioM + 0.001)
    End Sub

    ''' <summary>
    ''' Flexion bi-axiale avec un maintien à mi-portée : en batch aussi, l'analyse selon z-z passe par
    ''' le calcul de poutre continue (la section de dessin doit être prête après l'ouverture).
    ''' </summary>
    <Fact>
    Public Sub Batch_BiaxialMemberWithIntermediateRestraint_WritesTheSheet()
        Dim m As cls_Member = SteelCalculationTests.Beam(10.0, False)
        m.BendingAxis = Enum_BendingAxis.BiAxial
        m.LateralRestraints.AddRestraints()
        m.LoadCases(1).SurfaceLoad_zz = 1.0
        Dim s As cls_Section = SteelCalculationTests.IPE300()
        s.VerifiedState = Enum_VerifiedState.Satisfied
        m.SelectedProfiles.Add(s) : m.indNDCProfile = 0
        m.FileName = Path.Combine(Dir, "biaxial.a3c")
        m.SaveMemberEnCoursInFile()
        RunA3C("/BATCH " & m.FileName)
        Assert.True(File.Exists(Path.Combine(Dir, "biaxial.txt")))
    End Sub

    <Fact>
    Public Sub Synthesis_WritesTheSummaryLinesOfSteelAndComposite()
        Dim Steel As String = SaveSteel("beam")
        Dim Column As String = SaveComposite("column")
        RunA3C("/SYNTHESIS " & Steel)
        RunA3C("/SYNTHESIS " & Column)
        Assert.InRange(Value(Path.Combine(Dir, "beam.a3cr"), "WZMAX"), WzMax - 0.1, WzMax + 0.1)
        ' La vérification ELU acier écrit aussi sa synthèse : ΓM,max = M / (Wpl fy)
        Assert.InRange(Value(Path.Combine(Dir, "beam.a3cr"), "GAMMAMY"), RatioM - 0.001, RatioM + 0.001)
        Dim Lines As String() = File.ReadAllLines(Path.Combine(Dir, "column.a3cr"))
        Assert.Contains("ULS VERIFICATIONS", Lines)
        Assert.InRange(Value(Path.Combine(Dir, "column.a3cr"), "GAMMAN"), GammaN - 0.001, GammaN + 0.001)
    End Sub

    <Fact>
    Public Sub Table_WritesOneSummaryPerListedMember()
        SaveSteel("beam")
        SaveComposite("column")
        Dim Table As String = Path.Combine(Dir, "table.txt")
        File.WriteAllLines(Table, New String() {"DIRECTORY = " & Dir, "NBFILES = 2", "beam", "column"})
        RunA3C("/TABLE " & Table)
        Assert.InRange(Value(Path.Combine(Dir, "beam.a3cr"), "WZMAX"), WzMax - 0.1, WzMax + 0.1)
        Assert.InRange(Value(Path.Combine(Dir, "column.a3cr"), "GAMMAN"), GammaN - 0.001, GammaN + 0.001)
        ' Le mode Table passe le drapeau du tableau A3C aux vérifications : code d'erreur et NMAX.
        Assert.Equal(0, Value(Path.Combine(Dir, "column.a3cr"), "ERRORCODE"))
        Assert.True(Value(Path.Combine(Dir, "column.a3cr"), "NMAX") > 0)
    End Sub

    <Fact>
    Public Sub FlagWithoutFile_EndsWithoutOutput()
        SaveSteel("beam")
        RunA3C("/BATCH")
        RunA3C("/SYNTHESIS")
        Assert.Equal(New String() {Path.Combine(Dir, "beam.a3c")}, Directory.GetFiles(Dir))
    End Sub

End Class
