''' <summary>
''' Calcul mixte (ULSChecking_CompositeSection après LoadsCombinationEL, comme btn_Calculation de
''' frm_CalculationComposite) sur la section par défaut que crée cls_CompositeSection, contre
''' Npl,Rd = Aa fy / gM0 + 0.85 Ac fck / gc + As fsk / gs (EN 1994-1-1, 6.7.3.2) calculé à la main.
''' </summary>
Public Class CompositeCalculationTests

    ''' <summary>Poteau mixte neuf (type choisi dans la première fenêtre), profilé S355, N en G.</summary>
    Friend Shared Function Column(ByVal MyType As Enum_ElementTypes, ByVal N As Double) As cls_Member
        TestEnvironment.Prepare()
        Dim m As New cls_Member("C")
        m.ElementType = MyType
        m.CompositeSection = New cls_CompositeSection(MyType)
        m.BendingAxis = Enum_BendingAxis.BiAxial
        m.ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
        m.ECFactors.SecondOrder = Enum_SecondOrder.Exact
        m.LateralRestraints = New cls_LateralRestraints(3.0)
        m.LoadCases.Add(New cls_LoadCase("G", String.Empty))
        m.Gamma.GammaM0 = 1.0 : m.Gamma.GammaM1 = 1.0 : m.Gamma.GammaGSup = 1.35 : m.Gamma.GammaGInf = 1.0 : m.Gamma.GammaQ = 1.5
        m.Gamma.Gammac = 1.5 : m.Gamma.Gammas = 1.15
        m.Length = 3.0 : m.BucklingLength = 3.0
        m.CompositeSection.Section.AcierNew.ImposeFy(355)
        m.LoadCases(0).Notation = "G"
        m.LoadCases(0).AxialForce = N
        m.nbLoadCases = 1
        m.CombinaisonsELU.Add(New cls_Combinaison("ULS1", "1.35G", Enum_TypeOfG.GSup, 0, New Double() {1.35}, False, Enum_FirePsi.Psi11))
        Return m
    End Function

    Friend Shared Function GammaN(ByVal m As cls_Member) As Double
        Dim Gamma() As Double = Nothing, indComb() As Integer = Nothing, x() As Double = Nothing, Imp() As Short = Nothing
        Dim ok, lLambda, lConverge, lRotation As Boolean
        LoadsCombinationEL(m)
        ULSChecking_CompositeSection(m, Enum_NiveauDetailNDC.None, False, Gamma, indComb, x, Imp, ok, lLambda, True, True, True, True, True, lConverge, lRotation)
        Return Gamma(0)
    End Function

    <Fact>
    Public Sub FullyEncased_GammaN_IsNEdOverHandNplRd()
        ' HE 200 B (A = 78.1 cm2), béton 320 x 320 C30/37, 4 HA20 B500
        Dim m As cls_Member = Column(Enum_ElementTypes.FullyEncased, 1000.0)
        Dim Aa As Double = 78.08E-4, As_ As Double = 4 * Math.PI * 0.02 ^ 2 / 4
        Dim Ac As Double = 0.32 * 0.32 - Aa - As_
        Dim NplRd As Double = Aa * 355000 / 1.0 + 0.85 * Ac * 30000 / 1.5 + As_ * 500000 / 1.15
        Assert.Equal(1350.0 / NplRd, GammaN(m), 3)
    End Sub

    <Fact>
    Public Sub OtherTypes_GammaN_IsNEdOverHandNplRd()
        Dim Bar As Double = Math.PI * 0.02 ^ 2 / 4
        ' Partiellement enrobé : HE 200 B, béton entre les ailes 200 x 200, 4 HA20
        Dim m As cls_Member = Column(Enum_ElementTypes.PartiallyEncased, 1000.0)
        Dim Aa As Double = 78.08E-4
        Dim NplRd As Double = Aa * 355000 + 0.85 * (0.2 * 0.2 - Aa - 4 * Bar) * 30000 / 1.5 + 4 * Bar * 500000 / 1.15
        Assert.Equal(1350.0 / NplRd, GammaN(m), 3)
        ' Circulaire : HE 260 A (86.82 cm2) dans D = 500 mm, 8 HA20
        m = Column(Enum_ElementTypes.Circular_I, 3000.0)
        Aa = 86.82E-4
        NplRd = Aa * 355000 + 0.85 * (Math.PI * 0.5 ^ 2 / 4 - Aa - 8 * Bar) * 30000 / 1.5 + 8 * Bar * 500000 / 1.15
        Assert.Equal(4050.0 / NplRd, GammaN(m), 3)
        ' Tube rempli : CHS 406.4 x 8 (S355) et HE 240 A (76.84 cm2), béton sans le facteur 0.85
        m = Column(Enum_ElementTypes.CHS_I, 3000.0)
        m.CompositeSection.CHS_Exterior.AcierNew.ImposeFy(355)
        Aa = 76.84E-4
        Dim Atube As Double = Math.PI / 4 * (0.4064 ^ 2 - 0.3904 ^ 2)
        NplRd = (Aa + Atube) * 355000 + (Math.PI * 0.3904 ^ 2 / 4 - Aa) * 30000 / 1.5
        Assert.Equal(4050.0 / NplRd, GammaN(m), 3)
    End Sub

    ''' <summary>
    ''' Tube rempli CHS 355.6 x 8 : diamètre sous 400 mm, hors du domaine de la vérification
    ''' incendie. FLS_options le dit hors domaine et non satisfait, même si l'appelant passe
    ''' IsSatisfied = True (comme frm_CalculationComposite).
    ''' </summary>
    <Fact>
    Public Sub Fire_CHSBelowMinimumDiameter_IsOutOfScopeAndNotSatisfied()
        Dim m As cls_Member = Column(Enum_ElementTypes.CHS_I, 1000.0)
        m.CompositeSection.CHS_Exterior = New cls_Section(enu_TypeOfProfile.CHS_Catalogue, "CHS", "CHS 355.6x8", 0.3556, 0.008)
        m.CombinaisonsELF.Add(New cls_Combinaison("FIRE1", "G", Enum_TypeOfG.G, 0, New Double() {1.0}, False, Enum_FirePsi.Psi11))
        m.Fire.lCalculation = True
        LoadsCombinationEL(m)
        Dim ok As Boolean = True, lOut As Boolean = False
        FLS_options(m, m.CompositeSection.Section, False, m.Fire, ok, lOut, Enum_NiveauDetailNDC.None)
        Assert.False(ok)
        Assert.True(lOut)
    End Sub

    ''' <summary>
    ''' Flambement (ULSChecking_CompositeSection) : le facteur de réduction chi vaut 1 dès que
    ''' l'élancement ne dépasse pas 0.2, même si une combinaison précédente (plus de fluage) le réduit.
    ''' </summary>
    <Fact>
    Public Sub Buckling_ChiIsOneForACombinationAtLowSlenderness()
        ' Poteau enrobé : ELU1 = 1.35G (fluage maximal), ELU2 = 1.35G + 1.5Q (élancement plus faible)
        Dim m As cls_Member = Column(Enum_ElementTypes.FullyEncased, 300.0)
        m.LoadCases.Add(New cls_LoadCase("Q", String.Empty))
        m.LoadCases(1).Notation = "Q"
        m.LoadCases(1).AxialForce = 1000.0
        m.nbLoadCases = 2
        m.CombinaisonsELU.Clear()
        m.CombinaisonsELU.Add(New cls_Combinaison("ULS1", "1.35G", Enum_TypeOfG.GSup, 0, New Double() {1.35, 0.0}, False, Enum_FirePsi.Psi11))
        m.CombinaisonsELU.Add(New cls_Combinaison("ULS2", "1.35G+1.5Q", Enum_TypeOfG.GSup, 0, New Double() {1.35, 1.5}, False, Enum_FirePsi.Psi11))
        LoadsCombinationEL(m)
        ' Longueur choisie pour un élancement selon z de 0.19 pour ELU2 (plus de 0.2 pour ELU1)
        Dim cs As cls_CompositeSection = m.CompositeSection
        Dim EIz2 As Double = cs.EIzeff(1.0, 0.6, cs.Eceff(m, 1))
        Dim L As Double = 0.19 * Math.PI * Math.Sqrt(EIz2 / cs.NplRk(m, 0.0, 1, 0))
        Assert.True(0.19 * Math.Sqrt(EIz2 / cs.EIzeff(1.0, 0.6, cs.Eceff(m, 0))) > 0.22)
        m.Length = L : m.BucklingLength = L : m.LateralRestraints = New cls_LateralRestraints(L)
        Dim Gamma() As Double = Nothing, indComb() As Integer = Nothing, x() As Double = Nothing, Imp() As Short = Nothing
        Dim ok, lConverge, lRotation As Boolean, lLambda As Boolean = True
        LoadsCombinationEL(m)
        ULSChecking_CompositeSection(m, Enum_NiveauDetailNDC.None, False, Gamma, indComb, x, Imp, ok, lLambda, True, True, True, True, True, lConverge, lRotation)
        ' Gamma(7) : flambement selon z, maximal pour ELU2 = N / Npl,Rd (chi = 1)
        Dim Aa As Double = 78.08E-4, As_ As Double = 4 * Math.PI * 0.02 ^ 2 / 4
        Dim NplRd As Double = Aa * 355000 + 0.85 * (0.32 * 0.32 - Aa - As_) * 30000 / 1.5 + As_ * 500000 / 1.15
        Assert.Equal(1905.0 / NplRd, Gamma(7), 3)
    End Sub

    ''' <summary>
    ''' Résistance M-N au feu d'un poteau circulaire enrobé : les coefficients partiels feu (ici 1.2)
    ''' ne sont appliqués qu'une fois ; à 90 % de Npl,fi,Rd le moment résistant n'est pas nul.
    ''' </summary>
    <Fact>
    Public Sub FireCircular_PartialFactorsAppliedOnce()
        Dim m As cls_Member = Column(Enum_ElementTypes.Circular_I, 3000.0)
        m.Gamma.GammaMfi_steel = 1.2 : m.Gamma.GammaMfi_concrete = 1.2 : m.Gamma.GammaMfi_reinforcingbars = 1.2
        Rayon_c = m.CompositeSection.Dext_BetonCirculaire / 2
        ' HE 260 A dans D = 500 mm, 8 HA20, à 20 °C : Npl,fi,Rd = (Aa fy + 0.85 Ac fck + As fsk) / 1.2,
        ' en N comme la routine (contraintes en Pa)
        Dim Bar As Double = Math.PI * 0.02 ^ 2 / 4, Aa As Double = 86.82E-4
        Dim NplRd As Double = 1000 * (Aa * 355000 + 0.85 * (Math.PI * 0.5 ^ 2 / 4 - Aa - 8 * Bar) * 30000 + 8 * Bar * 500000) / 1.2
        Dim ANP, MRd As Double
        CircularSection_MyNVfiRd_Circulaire(m, 0, 20, 20, 0, 0.9 * NplRd, 0, ANP, MRd)
        Assert.True(MRd > 0)
        CircularSection_MzNVfiRd_Circulaire(m, 0, 20, 20, 0, 0.9 * NplRd, 0, ANP, MRd)
        Assert.True(MRd > 0)
    End Sub

    ''' <summary>
    ''' Réglages incendie d'un poteau mixte CHS (copie faite par l'OK de frm_Fire) : la position
    ''' "Autre" et son coefficient de longueur de flambement 0.60 sont gardés (l_fi = 0.6 L).
    ''' </summary>
    <Fact>
    Public Sub FireSettings_CHSComposite_KeepTheBucklingLengthOfPositionOther()
        TestEnvironment.Prepare()
        Dim MyFire As New cls_Fire
        MyFire.lCalculation = True
        MyFire.ElementPosition = Enum_ElementPosition.Other
        MyFire.BucklingLengthCoef = 0.6
        Dim Kept As New cls_Fire(Enum_ElementTypes.CHS_I, MyFire)
        Assert.Equal(Enum_ElementPosition.Other, Kept.ElementPosition)
        Assert.Equal(0.6, CDbl(Kept.BucklingLengthCoef), 9)
    End Sub

    ''' <summary>
    ''' Inertie des armatures d'un poteau partiellement enrobé (section par défaut : HE 200 B, 2 lits de
    ''' 2 HA20, z0 compté depuis la face intérieure des ailes) : les deux lits sont symétriques, chacun à
    ''' Ht/2 - tf - z1 du centre, d'où Iys = 4 As1 (Ht/2 - tf - z1)².
    ''' </summary>
    <Fact>
    Public Sub PartiallyEncased_Iys_UsesSymmetricLeverArms()
        TestEnvironment.Prepare()
        Dim cs As New cls_CompositeSection(Enum_ElementTypes.PartiallyEncased)
        Dim d As Double = cs.Section.Ht / 2 - cs.Section.Tf - cs.z1()
        Assert.Equal(1.0, cs.Iys() / (4 * Math.PI * cs.TrueLongDiameter() ^ 2 / 4 * d ^ 2), 6)
    End Sub

    ''' <summary>
    ''' Armatures tendues d'un poteau circulaire (section par défaut : 8 HA20 dont une en bas, à z = -r)
    ''' coupées par l'horizontale z = -r : seule la moitié basse du carré équivalent (côté dtr) compte,
    ''' son centre est à -r - dtr/4, donc à D/2 - r - dtr/4 du bas de la section.
    ''' </summary>
    <Fact>
    Public Sub Circular_AsTenZ_CutThroughTheLowestBar_MomentAboutTheBottom()
        TestEnvironment.Prepare()
        Dim cs As New cls_CompositeSection(Enum_ElementTypes.Circular_I)
        Dim Order As New List(Of Integer)
        cs.zBasEnHaut(Order)
        Dim zMin As Double = cs.z0(Order(0))
        Dim dtr As Double = Math.Sqrt(Math.PI) * cs.TrueLongDiameter() / 2
        Dim AsTen, Sinf, Saxe As Double
        cs.Calculer_AsTen_z(zMin, Order, AsTen, Sinf, Saxe)
        Assert.Equal(dtr * dtr / 2, AsTen, 9)
        Assert.Equal(AsTen * (cs.Dext() / 2 + zMin - dtr / 4), Sinf, 9)
    End Sub

End Class
