Imports System.Math
Imports System.Text.RegularExpressions

''' <summary>
''' Vérification ELU acier (ULSChecking_Steel après LoadsCombinationEL, comme btn_Verify de
''' frm_CalculationNew) et vérification incendie (FLS_options) d'une poutre sur deux appuis,
''' G + Q uniformes, contre un calcul à la main (EN 1993-1-1 et EN 1993-1-2).
''' </summary>
Public Class SteelCalculationTests

    Private Const L As Double = 6.0
    Private Const G0 As Double = 5.0
    Private Const FY As Double = 235000.0

    Friend Shared Function IPE300() As cls_Section
        TestEnvironment.Prepare()
        Dim s As New cls_Section(enu_TypeOfProfile.Rolled_Catalogue, "IPE", "IPE 300", 0.3, 0.15, 0.0107, 0.0071, 0.015)
        s.AcierNew = New Cls_SteelNew()
        s.AcierNew.ImposeFy(235)
        Return s
    End Function

    ''' <summary>Poutre L = 6 m, G et Q uniformes au centre de gravité, 1.35G + 1.5Q, G + 0.5Q en incendie.</summary>
    Friend Shared Function Beam(ByVal q As Double, ByVal lContinuous As Boolean, Optional ByVal g As Double = G0) As cls_Member
        TestEnvironment.Prepare()
        Dim m As New cls_Member("T")
        m.Length = L : m.BucklingLength = L : m.LeftWidth = 3 : m.RightWidth = 3
        m.Orientation = Enum_Orientation.Horizontal
        m.Gamma.GammaM0 = 1.0 : m.Gamma.GammaM1 = 1.0 : m.Gamma.GammaGSup = 1.35 : m.Gamma.GammaGInf = 1.0 : m.Gamma.GammaQ = 1.5
        m.Gamma.GammaMfi_steel = 1.0
        m.ECFactors.Eta = 1.2
        m.ECFactors.BucklingM = Enum_BucklingM.Clause6322
        m.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA
        m.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes
        m.ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
        m.ECFactors.CorrectionFactor = False
        m.ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993
        m.LateralRestraints = New cls_LateralRestraints(L)
        m.LateralRestraints.IsContinue = lContinuous
        Dim lcG As New cls_LoadCase("G", "Dead") : lcG.Notation = "G"
        lcG.DistributedLoads.Add(New cls_DistributedLoads(0.0, g, L, g, enu_LoadApplicationPoint.CentreG))
        Dim lcQ As New cls_LoadCase("Q", "Live") : lcQ.Notation = "Q"
        lcQ.Psi0 = 0.7 : lcQ.Psi1 = 0.5 : lcQ.Psi2 = 0.3
        lcQ.DistributedLoads.Add(New cls_DistributedLoads(0.0, q, L, q, enu_LoadApplicationPoint.CentreG))
        m.LoadCases.Add(lcG) : m.LoadCases.Add(lcQ) : m.nbLoadCases = 2
        m.CombinaisonsELU.Add(New cls_Combinaison("ULS1", "1.35G+1.5Q", Enum_TypeOfG.GSup, 1, New Double() {1.35, 1.5}, False, Enum_FirePsi.Psi11))
        m.CombinaisonsELS.Add(New cls_Combinaison("SLS1", "G+Q", Enum_TypeOfG.G, 1, New Double() {1.0, 1.0}, False, Enum_FirePsi.Psi11))
        m.CombinaisonsELF.Add(New cls_Combinaison("FIRE1", "G+0.5Q", Enum_TypeOfG.G, 1, New Double() {1.0, 0.5}, False, Enum_FirePsi.Psi11))
        Return m
    End Function

    Private Function ULS(ByVal s As cls_Section, ByVal q As Double, ByVal lContinuous As Boolean, Optional ByVal g As Double = G0) As Boolean
        Dim m As cls_Member = Beam(q, lContinuous, g)
        LoadsCombinationEL(m)
        Dim ok As Boolean
        ULSChecking_Steel(m, s, ok, Enum_NiveauDetailNDC.None, False)
        Return ok
    End Function

    ''' <summary>Charge Q qui porte 1.35G + 1.5Q à la résistance M : M = (1.35 G + 1.5 Q) L² / 8.</summary>
    Private Function LimitQ(ByVal MRd As Double, Optional ByVal g As Double = G0) As Double
        Return (8 * MRd / L ^ 2 - 1.35 * g) / 1.5
    End Function

    <Fact>
    Public Sub RestrainedIPE_BendingResistanceSeparatesSatisfiedFromNot()
        ' IPE 300 : Wpl,y = 628.4 cm3 ; Mc,Rd = Wpl fy / gM0 = 147.7 kNm ; classe 1, V faible
        Dim qLim As Double = LimitQ(628.4E-6 * FY / 1.0)
        Assert.True(ULS(IPE300(), 0.99 * qLim, True))
        Assert.False(ULS(IPE300(), 1.01 * qLim, True))
    End Sub

    <Fact>
    Public Sub UnrestrainedIPE_LateralTorsionalBucklingGoverns()
        ' Maintiens aux appuis seulement : Mcr (C1 = 1.127, charge au centre de gravité),
        ' Iz = 603.8 cm4, It = 20.12 cm4, Iw = 125.9E3 cm6 ; courbe a (h/b <= 2, 6.3.2.2)
        Dim E As Double = 210000000.0, Gs As Double = E / 2.6
        Dim Iz As Double = 603.8E-8, It As Double = 20.12E-8, Iw As Double = 125900.0E-12
        Dim Mcr As Double = 1.127 * PI ^ 2 * E * Iz / L ^ 2 * Sqrt(Iw / Iz + L ^ 2 * Gs * It / (PI ^ 2 * E * Iz))
        Dim Mpl As Double = 628.4E-6 * FY
        Dim lam As Double = Sqrt(Mpl / Mcr)
        Dim phi As Double = 0.5 * (1 + 0.21 * (lam - 0.2) + lam ^ 2)
        Dim chi As Double = 1 / (phi + Sqrt(phi ^ 2 - lam ^ 2))
        Dim qLim As Double = LimitQ(chi * Mpl / 1.0)
        Assert.True(ULS(IPE300(), 0.98 * qLim, False))
        Assert.False(ULS(IPE300(), 1.02 * qLim, False))
        ' la même charge passe avec un maintien continu
        Assert.True(ULS(IPE300(), 1.02 * qLim, True))
    End Sub

    <Fact>
    Public Sub CHS_PlasticBendingOfTheTube()
        ' CHS 114.3 x 5 (classe 1) : Wpl = (D³ - (D - 2t)³) / 6
        TestEnvironment.Prepare()
        Dim s As New cls_Section(enu_TypeOfProfile.CHS_Catalogue, "CHS", "CHS 114.3x5", 0.1143, 0.005)
        s.AcierNew = New Cls_SteelNew() : s.AcierNew.ImposeFy(235)
        Dim Wpl As Double = (0.1143 ^ 3 - 0.1043 ^ 3) / 6
        Dim qLim As Double = LimitQ(Wpl * FY, 0.5)
        Assert.True(ULS(s, 0.99 * qLim, True, 0.5))
        Assert.False(ULS(s, 1.01 * qLim, True, 0.5))
    End Sub

    <Fact>
    Public Sub BiaxialIPE_MyAndMzAddUpInTheCrossSectionCheck()
        ' Flexion bi-axiale, maintien continu, N = 0 : My / Mpl,y + Mz / Mpl,z <= 1 (6.2.9.1 (6),
        ' exposants 1), My selon y-y comme une barre fléchie selon y-y seule ; gz = 2 kN/m dans G
        ' selon z-z : Mz = 1.35 gz L² / 8, Wpl,z = 125.2 cm3
        Dim RatioMz As Double = 1.35 * 2.0 * L ^ 2 / 8 / (125.2E-6 * FY)
        Dim qLim As Double = LimitQ((1 - RatioMz) * 628.4E-6 * FY)
        For Each k As Double In {0.98, 1.02}
            Dim m As cls_Member = Beam(k * qLim, True)
            m.BendingAxis = Enum_BendingAxis.BiAxial
            m.LoadCases(0).DistributedLoads_zz.Add(New cls_DistributedLoads(0.0, 2.0, L, 2.0, enu_LoadApplicationPoint.CentreG))
            LoadsCombinationEL(m)
            Dim ok As Boolean
            ULSChecking_Steel(m, IPE300(), ok, Enum_NiveauDetailNDC.None, False)
            Assert.Equal(k < 1, ok)
        Next
    End Sub

    <Fact>
    Public Sub ZZColumn_OutOfPlaneBucklingJoinsTheVerdict()
        ' Poteau fléchi selon z-z sous N seul, PRS 200 x 400 x 25 x 10 S235 : iy < iz, le flambement
        ' y-y entre maintiens (courbe b) gouverne devant z-z (courbe c) ;
        ' Nb,y,Rd = chi A fy / gM1, chi = 1 / (phi + Sqrt(phi² - lam²)) (6.46, 6.49)
        TestEnvironment.Prepare()
        Dim s As New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "PRS", "PRS 200x400", 0.2, 0.4, 0.025, 0.01, 0.0)
        s.AcierNew = New Cls_SteelNew() : s.AcierNew.ImposeFy(235)
        Dim A As Double = 2 * 0.4 * 0.025 + 0.15 * 0.01
        Dim lam As Double = L / Sqrt((0.4 * 0.2 ^ 3 - 0.39 * 0.15 ^ 3) / 12 / A) / (PI * Sqrt(210000.0 / 235))
        Dim phi As Double = 0.5 * (1 + 0.34 * (lam - 0.2) + lam ^ 2)
        Dim chi As Double = 1 / (phi + Sqrt(phi ^ 2 - lam ^ 2))
        For Each k As Double In {0.98, 1.02}
            Dim m As cls_Member = Beam(0.0, False, 0.0)
            m.BendingAxis = Enum_BendingAxis.zz
            m.LoadCases(1).AxialForce = k * chi * A * FY / 1.5
            LoadsCombinationEL(m)
            Dim ok As Boolean
            ULSChecking_Steel(m, s, ok, Enum_NiveauDetailNDC.None, False)
            Assert.Equal(k < 1, ok)
        Next
    End Sub

    ''' <summary>Première valeur "Symbole = nombre" de la note (texte de EcrireNote).</summary>
    Friend Shared Function SheetValue(ByVal Lines As List(Of String), ByVal Symbol As String) As Double
        For Each Line As String In Lines
            Dim mt As Match = Regex.Match(Line, Regex.Escape(Symbol) & "\s*=\s*(-?[0-9.]+)")
            If mt.Success Then Return Double.Parse(mt.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
        Next
        Throw New Xunit.Sdk.XunitException(Symbol & " absent de la note")
    End Function

    ''' <summary>R30, 4 faces, maintien continu, matériau générique de la base (frm_Fire) : note détaillée de FLS_options.</summary>
    Private Function FireSheet(ByVal m As cls_Member, ByRef ok As Boolean, ByRef lOut As Boolean) As List(Of String)
        Dim s As cls_Section = IPE300()
        With m.Fire
            .lCalculation = True
            .Options = Enum_FireDesignOptions.Resistance
            .ind_Resistance = Enum_FireResistance.R30
            .FireExposure = Enum_FireExposure.FourSides
            .lIntermediateRestraints = True
            .GenericMaterial = New cls_GenericMaterial(ProtectionMaterials(Enum_FireProtection.Contour)(0))
        End With
        LoadsCombinationEL(m)
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        LinesA3CR.Clear()
        ok = True
        FLS_options(m, s, False, m.Fire, ok, lOut, Enum_NiveauDetailNDC.Detaillee)
        Dim Lines As New List(Of String)
        MyNote.EcrireNote(Lines)
        Return Lines
    End Function

    <Fact>
    Public Sub Fire_CriticalTemperatureAndMomentRatioFollowKyTheta()
        ' G + 0.5Q
        Dim ok As Boolean, lOut As Boolean
        Dim Lines As List(Of String) = FireSheet(Beam(20.0, True), ok, lOut)

        ' EN 1993-1-2 : mu0 = Mfi,Ed / Mpl (kappa1 = kappa2 = 1, gM,fi = 1) ; ky,theta du tableau 3.1
        Dim Tky(,) As Double = {{400, 1.0}, {500, 0.78}, {600, 0.47}, {700, 0.23}, {800, 0.11}}
        Dim mu0 As Double = (5.0 + 0.5 * 20.0) * L ^ 2 / 8 / (628.4E-6 * FY)
        Dim ThetaCrit As Double = 0
        For i As Integer = 0 To 3
            If mu0 <= Tky(i, 1) AndAlso mu0 >= Tky(i + 1, 1) Then ThetaCrit = Tky(i, 0) + (Tky(i, 1) - mu0) / (Tky(i, 1) - Tky(i + 1, 1)) * 100
        Next
        Assert.InRange(SheetValue(Lines, "a,crit"), ThetaCrit - 1.5, ThetaCrit + 1)
        ' température de l'acier protégé à 30 min, puis Gamma fi,M = mu0 / ky,theta(theta a)
        Dim ThetaA As Double = SheetValue(Lines, "θa     ")
        Dim ky As Double = If(ThetaA <= 400, 1.0, 1.0 - 0.22 * (ThetaA - 400) / 100)
        Assert.InRange(ThetaA, 400, 500)
        Assert.Equal(mu0 / ky, SheetValue(Lines, "Γfi,M,max"), 2)
        Assert.True(ok)
        Assert.False(lOut)
    End Sub

    <Fact>
    Public Sub Fire_SynthesisKeepsTheWorstCombinationOfAll()
        ' G + 0.5Q puis G + 0.3Q : la synthèse (et le .a3cr) garde le rapport de la première
        Dim m As cls_Member = Beam(20.0, True)
        m.CombinaisonsELF.Add(New cls_Combinaison("FIRE2", "G+0.3Q", Enum_TypeOfG.G, 1, New Double() {1.0, 0.3}, False, Enum_FirePsi.Psi11))
        Dim ok As Boolean, lOut As Boolean
        Dim Lines As List(Of String) = FireSheet(m, ok, lOut)
        Dim Gamma As Double = SheetValue(Lines, "Γfi,M,max")
        Dim Synthesis As String = LinesA3CR.FindLast(Function(x) x.StartsWith("  GAMMAFIMY "))
        Assert.EndsWith(", FIRE1)", Synthesis)
        Assert.Equal(Gamma, SheetValue(New List(Of String) From {Synthesis}, "GAMMAFIMY"), 3)
    End Sub

    <Fact>
    Public Sub Fire_SynthesisFollowsTheLastCheckedCombination()
        ' G + 0.5Q cochée, puis G + 0.3Q décochée : la synthèse est écrite après la première
        Dim m As cls_Member = Beam(20.0, True)
        m.CombinaisonsELF.Add(New cls_Combinaison("FIRE2", "G+0.3Q", Enum_TypeOfG.G, 1, New Double() {1.0, 0.3}, False, Enum_FirePsi.Psi11))
        m.CombinaisonsELF(1).IsChecked = False
        Dim ok As Boolean, lOut As Boolean
        Dim Lines As List(Of String) = FireSheet(m, ok, lOut)
        Dim Synthesis As String = LinesA3CR.Find(Function(x) x.StartsWith("  GAMMAFIMY "))
        Assert.EndsWith(", FIRE1)", Synthesis)
        Assert.Equal(SheetValue(Lines, "Γfi,M,max"), SheetValue(New List(Of String) From {Synthesis}, "GAMMAFIMY"), 3)
    End Sub

    <Fact>
    Public Sub Fire_ThickProtection_SteelTemperatureNeverFallsBelowAmbient()
        ' EN 1993-1-2 (4.27) : 50 mm de protection, 15 min ; le terme (e^(phi/10) - 1) Δθg,t ne fait
        ' pas baisser l'acier tant que les gaz s'échauffent (Δθa,t >= 0).
        Dim m As cls_Member = Beam(0.0, True)
        m.Fire.FireExposure = Enum_FireExposure.FourSides
        m.Fire.GenericMaterial = New cls_GenericMaterial(ProtectionMaterials(Enum_FireProtection.Contour)(0))
        Assert.InRange(CDbl(Calcul_Temp(50, 15, m.Fire, IPE300(), m.Fire.GenericMaterial)), 20.0, 100.0)
    End Sub

    <Fact>
    Public Sub Fire_ZZColumn_CriticalTemperatureTakesTheInteractionCheck()
        ' Poteau IPE 300 fléchi selon z-z, maintiens aux appuis, N = 40 kN et gz = 2 kN/m dans G :
        ' (4.42) N / (chi,min,fi A ky fy) + kz Mz / (Wpl,z ky fy) <= 1 avec kz >= 1 (muz < 0 pour
        ' betaM = 1.3 et lambda z,theta > 0.44). theta,crit ne dépasse pas la température où cette
        ' borne inférieure (kz = 1) atteint 1 ; chi du 4.2.3.2 (alpha = 0.65), tableau 3.1.
        Dim m As cls_Member = Beam(0.0, False, 2.0)
        m.BendingAxis = Enum_BendingAxis.zz
        m.LoadCases(0).AxialForce = 40.0
        Dim ok As Boolean, lOut As Boolean
        Dim Lines As List(Of String) = FireSheet(m, ok, lOut)
        Dim A As Double = 53.81E-4, Wplz As Double = 125.2E-6, Mz As Double = 2.0 * L ^ 2 / 8
        Dim Lam As Double = L / Sqrt(603.8E-8 / A) / (PI * Sqrt(210000.0 / 235))
        Dim T() As Double = {400, 500, 600, 700, 800}, Ky() As Double = {1.0, 0.78, 0.47, 0.23, 0.11}, KE() As Double = {0.7, 0.6, 0.31, 0.13, 0.09}
        Dim ThetaLim As Double = 800
        For Theta As Double = 800 To 400 Step -0.5
            Dim i As Integer = Math.Min(CInt(Math.Floor((Theta - 400) / 100)), 3)
            Dim f As Double = (Theta - T(i)) / 100
            Dim k_y As Double = Ky(i) + f * (Ky(i + 1) - Ky(i)), k_E As Double = KE(i) + f * (KE(i + 1) - KE(i))
            Dim LamT As Double = Lam * Sqrt(k_y / k_E)
            Dim phi As Double = 0.5 * (1 + 0.65 * LamT + LamT ^ 2)
            Dim chi As Double = 1 / (phi + Sqrt(phi ^ 2 - LamT ^ 2))
            If 40.0 / (chi * A * k_y * FY) + Mz / (Wplz * k_y * FY) <= 1 Then ThetaLim = Theta : Exit For
        Next
        Assert.True(SheetValue(Lines, "a,crit") <= ThetaLim + 1, SheetValue(Lines, "a,crit") & " > " & ThetaLim)
    End Sub

    <Fact>
    Public Sub BiaxialColumn_MzAloneStillTakesTheMemberCheck()
        ' HE 400 B S355 JR (tf = 24 mm : fy = 345), bi-axiale, maintiens aux appuis, N = 2000 kN et
        ' qz = 28 kN/m selon z-z dans G, sans My. Annexe A, classe 1 : (6.62) = NEd / (chiz NRk)
        ' + kzz Mz / Mz,Rk = 0.697 + 1.44 x 0.447 > 1, avec chiz = 0.568 (courbe b, lamz = 1.047),
        ' kzz = Cmz muz / (1 - NEd / Ncr,z) / Czz = 1.012 x 0.751 / 0.567 / 0.933, Wpl,z = 1104 cm3
        TestEnvironment.Prepare()
        Dim s As New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)
        Dim lOK As Boolean
        s.Gamme = "HE" : s.Etiquette = "HE 400 B"
        s.TransfertFromNewBase(s.Gamme, s.Etiquette, lOK)
        s.AcierNew = New Cls_SteelNew() : s.AcierNew.ImposeFy(345)
        Dim m As cls_Member = Beam(0.0, False, 0.0)
        m.BendingAxis = Enum_BendingAxis.BiAxial
        m.LoadCases(0).AxialForce = 2000.0
        m.LoadCases(0).DistributedLoads_zz.Add(New cls_DistributedLoads(0.0, 28.0, L, 28.0, enu_LoadApplicationPoint.CentreG))
        LoadsCombinationEL(m)
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        Dim ok As Boolean
        ULSChecking_Steel(m, s, ok, Enum_NiveauDetailNDC.Intermediaire, False)
        Dim Lines As New List(Of String)
        MyNote.EcrireNote(Lines)
        Assert.False(ok)
        Assert.Equal(0.697 + 1.44 * 1.35 * 28.0 * L ^ 2 / 8 / (1104.0E-6 * 345000.0), SheetValue(Lines, "ΓbMN2"), 2)
    End Sub

    ''' <summary>
    ''' Moment plastique réduit par N d'un PRS (cls_Section.CalculMply) : un PRS n'a pas de congé, donc
    ''' le rayon Rc saisi ne change rien, quelle que soit la position de l'axe neutre (N de compression
    ''' ou de traction, jusqu'à l'axe dans une semelle). Npl = (2 x 0.2 x 0.01 + 0.38 x 0.008) fy = 1654 kN.
    ''' </summary>
    <Fact>
    Public Sub WeldedSection_Mply_IgnoresTheRootRadius()
        TestEnvironment.Prepare()
        Dim s0 As New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "PRS", "PRS", 0.4, 0.2, 0.01, 0.008, 0.0)
        Dim sR As New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "PRS", "PRS", 0.4, 0.2, 0.01, 0.008, 0.02)
        For NEd As Double = -1600.0 To 1600.0 Step 100.0
            Assert.Equal(s0.CalculMply(FY, FY, 0.2, NEd, 100.0), sR.CalculMply(FY, FY, 0.2, NEd, 100.0), 6)
            Assert.Equal(s0.CalculMply(FY, FY, 0.2, NEd, -100.0), sR.CalculMply(FY, FY, 0.2, NEd, -100.0), 6)
        Next
    End Sub

End Class
