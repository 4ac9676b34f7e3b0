Imports System.Text.RegularExpressions

''' <summary>
''' Note de calcul d'une poutre acier (CreateCalculationSheet puis MyNote.EcrireNote, comme
''' Projet > Note de calcul et le mode /BATCH) : pages numérotées, titres numérotés et rapport
''' MEd / Mc,Rd calculé à la main, au niveau Détaillé puis au niveau Synthèse.
''' </summary>
Public Class CalculationSheetTests

    Private Function Sheet(ByVal Niveau As Enum_NiveauDetailNDC, ByRef nbPages As Integer) As List(Of String)
        Dim s As cls_Section = SteelCalculationTests.IPE300()
        Dim m As cls_Member = SteelCalculationTests.Beam(10.0, True)
        m.Company = "Co" : m.UserName = "Me" : m.JobTitle = "Job" : m.Reference = "R1"
        tabMembers.Add(m) : indMemberEnCours = tabMembers.Count - 1
        s.VerifiedState = Enum_VerifiedState.Satisfied
        m.SelectedProfiles.Add(s) : m.indNDCProfile = 0
        Dim OldNiveau As Enum_NiveauDetailNDC = InformationMEMBER.NiveauNDC
        InformationMEMBER.NiveauNDC = Niveau
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        indDimensionUnit = 2
        CreateCalculationSheet(m, True)
        ' la note s'écrit en cm, puis rend à l'utilisateur son unité de dimension (mm)
        Assert.Equal(2, CInt(indDimensionUnit))
        InformationMEMBER.NiveauNDC = OldNiveau
        tabMembers.Remove(m) : indMemberEnCours = tabMembers.Count - 1
        Dim Lines As New List(Of String)
        MyNote.EcrireNote(Lines)
        nbPages = MyNote.NombrePages
        MyNote.Dispose()
        Return Lines
    End Function

    Private Sub AssertSheet(ByVal Lines As List(Of String), ByVal nbPages As Integer, ByVal FirstTitle As String)
        ' ΓM,max = MEd / Mc,Rd : MEd = (1.35 (G + poids propre) + 1.5 Q) L² / 8, Mc,Rd = Wpl fy / gM0
        Dim gpp As Double = 53.81E-4 * 7850 * 9.81 / 1000
        Dim MEd As Double = (1.35 * (5.0 + gpp) + 1.5 * 10.0) * 6.0 ^ 2 / 8
        Dim Ratio As Double = MEd / (628.4E-6 * 235000)
        Assert.InRange(SteelCalculationTests.SheetValue(Lines, "ΓM,max"), Ratio - 0.001, Ratio + 0.001)
        ' un pied de page "k / n" par page, dans l'ordre
        Dim Footers As List(Of String) = Lines.FindAll(Function(x) Regex.IsMatch(x, "\s\d+ / " & nbPages & "$"))
        Assert.True(nbPages > 1)
        Assert.Equal(nbPages, Footers.Count)
        For k As Integer = 1 To nbPages
            Assert.EndsWith(" " & k & " / " & nbPages, Footers(k - 1))
        Next
        Assert.Contains("Co - Me", Lines)
        Assert.Contains(FirstTitle, Lines)
    End Sub

    <Fact>
    Public Sub DetailedSheet_HoldsNumberedPagesTitlesAndTheBendingRatio()
        Dim nbPages As Integer
        Dim Lines As List(Of String) = Sheet(Enum_NiveauDetailNDC.Detaillee, nbPages)
        AssertSheet(Lines, nbPages, "1 - Parameters")
        Assert.Contains("3.1.2 - Cross sections", Lines)
    End Sub

    <Fact>
    Public Sub SynthesisSheet_HoldsTheBendingRatioUnderItsOwnTitles()
        Dim nbPages As Integer
        Dim Lines As List(Of String) = Sheet(Enum_NiveauDetailNDC.Synthese, nbPages)
        AssertSheet(Lines, nbPages, "1 - Ultimate")
        Assert.Contains("1.1.1 - Cross sections", Lines)
        Assert.DoesNotContain("1 - Parameters", Lines)
    End Sub

    ''' <summary>Note détaillée d'un poteau mixte calculé (lCalculated), comme le mode /BATCH.</summary>
    Private Function CompositeSheet(ByVal MyType As Enum_ElementTypes) As List(Of String)
        Dim m As cls_Member = CompositeCalculationTests.Column(MyType, 1000.0)
        m.WeightIsTakenIntoAccount = False
        CompositeCalculationTests.GammaN(m)
        m.CompositeSection.lCalculated = True
        tabMembers.Add(m) : indMemberEnCours = tabMembers.Count - 1
        Dim OldNiveau As Enum_NiveauDetailNDC = InformationMEMBER.NiveauNDC
        InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Detaillee
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        CreateCalculationSheet(m, True)
        InformationMEMBER.NiveauNDC = OldNiveau
        tabMembers.Remove(m) : indMemberEnCours = tabMembers.Count - 1
        Dim Lines As New List(Of String)
        MyNote.EcrireNote(Lines)
        MyNote.Dispose()
        Return Lines.ConvertAll(Function(x) x.Trim)
    End Function

    <Fact>
    Public Sub CHSComposite_TubePropertiesGiveTheMassOfTheTube()
        ' Tube CHS 406.4 x 8 autour du HE 240 A : m = 7850 x A du tube, et non du profilé intérieur
        Dim Atube As Double = Math.PI / 4 * (0.4064 ^ 2 - 0.3904 ^ 2)
        Dim Line As String = CompositeSheet(Enum_ElementTypes.CHS_I).Find(Function(x) x.StartsWith("A    = 100.13 cm2"))
        Assert.NotNull(Line)
        Assert.EndsWith("m    = " & (7850 * Atube).ToString("0.000", Globalization.CultureInfo.InvariantCulture) & " kg/m", Line)
    End Sub

    <Fact>
    Public Sub FullyEncased_ConcreteCoverAboveTheMinimumIsPrinted()
        ' Béton 320 x 320 autour du HE 200 B : c = (320 - 200) / 2 = 60 mm > max(40 ; 200/6) = 40 mm
        Dim Lines As List(Of String) = CompositeSheet(Enum_ElementTypes.FullyEncased)
        Assert.Contains("ca,y = 60 mm > max(40mm; b/6) = 40.0 mm", Lines)
        Assert.Contains("ca,z = 60 mm > max(40mm; b/6) = 40.0 mm", Lines)
    End Sub

    ''' <summary>
    ''' Vibrations (SLSChecking au niveau None, comme frm_CalculationNew) : G vide, W effort normal
    ''' seul, Q = 10 kN/m ; la seule fréquence, celle de G + 0.2Q, doit décider du résultat.
    ''' </summary>
    <Fact>
    Public Sub Vibrations_FrequencyOfALaterLoadCaseDecidesTheResult()
        Dim m As cls_Member = SteelCalculationTests.Beam(10.0, True, 0.0)
        Dim lcW As New cls_LoadCase("W", "Wind") : lcW.Notation = "W"
        lcW.AxialForce = 10.0
        m.LoadCases.Insert(1, lcW) : m.nbLoadCases = 3
        m.CombinaisonsELU.Clear() : m.CombinaisonsELF.Clear() : m.CombinaisonsELS.Clear()
        m.CombinaisonsELS.Add(New cls_Combinaison("SLS1", "G+W+Q", Enum_TypeOfG.G, 2, New Double() {1.0, 1.0, 1.0}, False, Enum_FirePsi.Psi11))
        LoadsCombinationEL(m)
        m.WeightIsTakenIntoAccount = False
        m.ECFactors.DeflectionsCheck = False
        m.ECFactors.VibrationsCheck = True
        m.ECFactors.LiveLoadsPercent = 20
        ' G + 0.2Q = 2 kN/m : w = 5 x 2 x 6^4 / (384 EI) = 1.9 mm, soit f de l'ordre de 13 Hz
        Dim IsSatisfied As Boolean
        m.ECFactors.FLim = 15.0
        SLSChecking(m, SteelCalculationTests.IPE300(), IsSatisfied, Enum_NiveauDetailNDC.None)
        Assert.False(IsSatisfied)
        m.ECFactors.FLim = 10.0
        SLSChecking(m, SteelCalculationTests.IPE300(), IsSatisfied, Enum_NiveauDetailNDC.None)
        Assert.True(IsSatisfied)
    End Sub

End Class
