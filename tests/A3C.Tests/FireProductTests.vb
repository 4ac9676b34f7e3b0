Imports System.Math

''' <summary>
''' Vérification incendie acier (FLS_options) avec un produit commercial de FIREPROTMAT.DBB
''' (choix "produit commercial" de frm_Fire), maintiens latéraux aux appuis et à mi-portée :
''' déversement du tronçon contre EN 1993-1-2 4.2.3.3.
''' </summary>
Public Class FireProductTests

    <Fact>
    Public Sub CommercialProduct_LateralTorsionalBucklingOfTheSegment()
        ' IPE 300, L = 6 m, maintiens à 0, 3 et 6 m ; G + 0.5Q = 5 + 0.5 x 10 kN/m ; R90 (durées du produit : R60, R90), 4 faces
        Dim s As cls_Section = SteelCalculationTests.IPE300()
        Dim m As cls_Member = SteelCalculationTests.Beam(10.0, False)
        m.LateralRestraints.AddRestraints()
        With m.Fire
            .lCalculation = True
            .Options = Enum_FireDesignOptions.Resistance
            .ind_Resistance = Enum_FireResistance.R90
            .FireExposure = Enum_FireExposure.FourSides
            .lIntermediateRestraints = True
            .Protection = Enum_FireProtection.Contour
            .TypeFireProduct = Enum_TypeFireProduct.Commercial
            .CommercialProduct.Name = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.Spray1).Keys(0)
        End With
        LoadsCombinationEL(m)
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        Dim ok As Boolean = True, lOut As Boolean
        FLS_options(m, s, False, m.Fire, ok, lOut, Enum_NiveauDetailNDC.Detaillee)
        Dim Lines As New List(Of String)
        MyNote.EcrireNote(Lines)

        ' Tronçon de 3 m, M de 0 à qL²/8 : C1 par les moments aux quarts (0.4375, 0.75, 0.9375 Mmax),
        ' charge au centre de gravité ; Iz = 603.8 cm4, It = 20.12 cm4, Iw = 125.9E3 cm6
        Dim E As Double = 210000000.0, Gs As Double = E / 2.6, Ls As Double = 3.0
        Dim Iz As Double = 603.8E-8, It As Double = 20.12E-8, Iw As Double = 125900.0E-12
        Dim C1 As Double = 12.5 / (2.5 + 3 * 0.4375 + 4 * 0.75 + 3 * 0.9375)
        Dim Mcr As Double = C1 * PI ^ 2 * E * Iz / Ls ^ 2 * Sqrt(Iw / Iz + Ls ^ 2 * Gs * It / (PI ^ 2 * E * Iz))
        Assert.InRange(SteelCalculationTests.SheetValue(Lines, "Mcr"), 0.98 * Mcr, 1.02 * Mcr)
        ' ky,θ et kE,θ (tableau 3.1) à la température imprimée ; λLT,θ = λLT √(ky/kE), α = 0.65 √(235/fy)
        Dim ThetaA As Double = SteelCalculationTests.SheetValue(Lines, "θa     ")
        Assert.InRange(ThetaA, 500, 600)
        Dim ky As Double = 0.78 - 0.31 * (ThetaA - 500) / 100, kE As Double = 0.6 - 0.29 * (ThetaA - 500) / 100
        Dim Mpl As Double = 628.4E-6 * 235000.0
        Dim lam As Double = Sqrt(Mpl / Mcr) * Sqrt(ky / kE)
        Dim phi As Double = 0.5 * (1 + 0.65 * lam + lam ^ 2)
        Dim chi As Double = 1 / (phi + Sqrt(phi ^ 2 - lam ^ 2))
        Dim Gamma As Double = (5.0 + 0.5 * 10.0) * 6.0 ^ 2 / 8 / (chi * ky * Mpl)
        Assert.InRange(SteelCalculationTests.SheetValue(Lines, "Γfi,LT"), Gamma - 0.01, Gamma + 0.01)
    End Sub

    ''' <summary>
    ''' Fenêtre incendie d'une barre neuve (frm_Fire) : le nom de matériau de la barre neuve n'est pas
    ''' dans la liste ; cocher le calcul puis OK retient le premier matériau générique de la liste.
    ''' </summary>
    <Fact>
    Public Sub FireDialog_NewSteelMember_TickAndOK_TakesTheFirstGenericMaterial()
        TestEnvironment.NewSteelMember()
        Using f As New frm_Fire
            f.Show()
            f.chk_FireCalculation.Checked = True
            Dim First As String = CStr(f.cmb_Material.Items(0))
            f.btn_OK.PerformClick()
            Assert.True(tabMembers(indMemberEnCours).Fire.lCalculation)
            Assert.Equal(First, tabMembers(indMemberEnCours).Fire.GenericMaterial.Name)
        End Using
    End Sub

    ''' <summary>
    ''' Produit commercial, barre trop chargée : G + 0.5Q = 5 + 0.5 x 60 = 35 kN/m, M = 35 x 6² / 8 =
    ''' 157.5 kN.m > Wpl fy = 628.4E-6 x 235000 = 147.7 kN.m dès 20 °C ; aucune épaisseur ne tient la
    ''' durée, la vérification incendie n'est pas satisfaite (durée hors domaine).
    ''' </summary>
    <Fact>
    Public Sub CommercialProduct_OverloadedMember_IsNotSatisfied()
        Dim s As cls_Section = SteelCalculationTests.IPE300()
        Dim m As cls_Member = SteelCalculationTests.Beam(60.0, True)
        With m.Fire
            .lCalculation = True
            .Options = Enum_FireDesignOptions.Resistance
            .ind_Resistance = Enum_FireResistance.R90
            .FireExposure = Enum_FireExposure.FourSides
            .Protection = Enum_FireProtection.Contour
            .TypeFireProduct = Enum_TypeFireProduct.Commercial
            .CommercialProduct.Name = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.Spray1).Keys(0)
        End With
        LoadsCombinationEL(m)
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        Dim ok As Boolean = True, lOut As Boolean
        FLS_options(m, s, False, m.Fire, ok, lOut, Enum_NiveauDetailNDC.Detaillee)
        Assert.False(ok)
    End Sub

    ''' <summary>
    ''' Fenêtre incendie d'une barre acier, peinture commerciale dont la liste des durées commence à
    ''' R30 : la 2e durée choisie (R60) est gardée telle qu'affichée, et la fenêtre rouverte l'affiche.
    ''' </summary>
    <Fact>
    Public Sub FireDialog_CommercialPaint_KeepsTheDurationShown()
        TestEnvironment.NewSteelMember()
        Dim Shown As String
        Using f As New frm_Fire
            f.Show()
            f.chk_FireCalculation.Checked = True
            f.rbtn_Paint.Checked = True
            f.rbtn_Commercial.Checked = True
            f.cmb_Resistance.SelectedIndex = 1
            Shown = CStr(f.cmb_Resistance.SelectedItem)
            f.btn_OK.PerformClick()
        End Using
        Assert.Equal(Shown, "R" & Duration(tabMembers(indMemberEnCours).Fire.ind_Resistance))
        Using f As New frm_Fire
            f.Show()
            Assert.Equal(Shown, CStr(f.cmb_Resistance.SelectedItem))
        End Using
    End Sub

End Class
