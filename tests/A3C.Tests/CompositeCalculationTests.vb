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

End Class
