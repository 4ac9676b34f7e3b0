Imports System.Math
Imports A3C.Mod_Declarations
Imports A3C.Mod_Generic
Imports A3C.Mod_GenericGraphic
Imports A3C.Mod_Tools
Imports A3C.Mod_TextFiles
Imports A3C.Mod_Language
Imports A3C.Mod_Section
Partial Module Mod_Calculation


#Region "Fire - Low Strength Method - Part 2 - Encase sections"


    ''' <summary>
    ''' Calculation of the gamma coefficients in fire situation for partially encased sections
    ''' </summary>
    Public Sub FLSpartencaseCalChecking(ByVal I As Integer, MyMember As cls_Member, MyFire As cls_Fire, ByVal period As Integer, ByVal i_comb1 As Integer, ByVal strcomb As String, _
     ByRef GammaFLS() As Double, ByVal j_Comb As Integer, ByRef indcombFLS() As Integer, ByRef maxperiod As Integer, ByRef CombFireSatisfied As Boolean, NiveauNDC As Enum_NiveauDetailNDC)

        ' MomentEnd and PsiM are handed to PsiForLinearM further down, and PsiM is then read to
        ' choose BetaM for the interaction check.
        Dim NfiRd_Eccentric, NRd_Ambiant, NRd_Eccentric, MomentEnd, PsiM As Double

        ' ec selects which set of temperature reduction factors FacteurReductionTemp uses: 0 when
        ' the Eurocode recommended values are chosen, 1 for any other choice.
        Dim ec As Integer
        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            ec = 0
        Else
            ec = 1
        End If

        ' Passing indvar (0) as the second argument makes Theta0tKt return Theta0; the same
        ' function called with 1 returns factower.
        Const indvar As Integer = 0
        Dim Titre As String = ""
        Dim ForceFeu As Double
        Dim AnycombChecked As Boolean
        Dim MyLoadCase As cls_LoadCase = Nothing
        ' Only slots 0 to 2 of u are used, holding the axial, buckling and M-N ratios of this
        ' call; starting at -1 lets any computed ratio replace them.
        Dim u(12) As Double
        Dim index As Integer
        Dim fk_steel, fk_bars As Double
        Dim Econcrete As Double
        Dim GammaFLSAmbiant As Double
        Dim GammaFLSFeu As Double
        Dim GammaFLSMN As Double

        Dim Theta0 As Double
        Dim Mp_flanges, EI_flanges As Double
        Dim k1, k2 As Double

        Dim hwReduc As Double
        Dim Mp_web, EI_web As Double
        Dim Theta2, k3, k4 As Double
        Dim DiamTransverseBars, DiamLongBars, Hs As Double

        Dim AreaBars, B_PartConcrete As Double
        Dim IzBars As Double
        Dim c_Ratio As Double
        Dim EI_concrete, EI_bars, Mp_PartConcrete As Double
        Dim k9 As Double
        Dim N_Rdparbar As Double

        Dim k1_flanges, k1_web, k1_PartConcrete, k1_bars As Double
        Dim EI_coursIncendie, Ncr_coursIncendie As Double

        Dim MyCompositeSection As cls_CompositeSection
        Dim MySection As cls_Section

        For j = 0 To 12
            u(j) = -1
        Next

        Dim members(12) As Double

        ' -1 marks a ratio as not computed. GammaFLSMN keeps this value when the M-N branch is
        ' skipped, so it still passes the <= 1 test and is filtered out of the synthesis by the >
        ' -1 test.
        GammaFLSAmbiant = -1
        GammaFLSFeu = -1
        GammaFLSMN = -1

        ' All calculation and note output depend on the combination being checked; otherwise every
        ' ByRef argument, CombFireSatisfied included, is left as the caller passed it.
        If MyMember.CombinaisonsELF(I).IsChecked Then

            'Calculation for fire resistance calculation
            Dim FireResistanceCode As Boolean

            AnycombChecked = (MyFire.Options = Enum_FireDesignOptions.Resistance) '0: resistance, 1: class
            FireResistanceCode = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)

            ' The " FOR R<period>" suffix is added to section titles only in fire-class mode,
            ' where the routine is run once per period.
            If FireResistanceCode Then
                Titre = " " & Bloc("FOR") & " R" & period
            End If

            CombFireSatisfied = True

            MyLoadCase = MyMember.CombinaisonsELF(I).LoadCase
            ' Both load-case methods are called before any force, moment or section list of the
            ' load case is read below.
            MyLoadCase.SectionsDefinition(MyMember)
            MyLoadCase.InternalForces_zz(MyMember)
            MyCompositeSection = MyMember.CompositeSection
            MySection = MyCompositeSection.Section

            ' B_PartConcrete is printed as the section factor Am/V in m^-1 and feeds both the
            ' flange temperature and the concrete temperature.
            B_PartConcrete = MassivetePartEncase(MySection)

            Dim GammaMfi_steel As Double = MyMember.Gamma.GammaMfi_steel
            Dim GammaMfi_concrete As Double = MyMember.Gamma.GammaMfi_concrete
            Dim GammaMfi_reinforcingbars As Double = MyMember.Gamma.GammaMfi_reinforcingbars

            'Resistance de Npart
            fk_steel = 1000 * MySection.LimiteFy(MyMember.ECFactors.SteelStandard, Max(MySection.Tf, MySection.Tw))
            ' Econcrete is the elastic modulus applied to the steel parts below: reduced for the
            ' flanges, unreduced for the web, and scaled by k4 for the bars.
            Econcrete = 210000 * 10 ^ 6

            Theta0 = Theta0tKt(period, indvar)
            Dim factower As Double = Theta0tKt(period, 1)

            ' Flange temperature grows linearly with the section factor; for example, Theta0 =
            ' 550, factower = 9.65 and B_PartConcrete = 10 give TempMoy = 646.5.
            Dim TempMoy As Double = Theta0 + factower * B_PartConcrete

            ' Reduction-factor types 1 and 2 give the flange yield-strength factor and modulus
            ' factor at TempMoy; both are printed again in the note.
            Dim fySteelBar As Double = fk_steel * FacteurReductionTemp(1, TempMoy, ec)
            Dim eaSteelBar As Double = Econcrete * FacteurReductionTemp(2, TempMoy, ec)


            'Resistance et recuperation des propriétés en semelle 
            Mp_flanges = 2 * MySection.Bf * MySection.Tf * fySteelBar / GammaMfi_steel
            ' Tf*Bf^3/6 is the weak-axis second moment of area of the two flanges together (2 *
            ' Tf*Bf^3/12).
            EI_flanges = eaSteelBar * MySection.Tf * MySection.Bf ^ 3 / 6

            'Resistance et recuperation des propriétés en ame 
            hwReduc = HwReduction(period)

            ' Theta2 is the web height lost at each end. For example, Ht = 0.3, Tf = 0.02 and
            ' hwReduc = 0.06 give sqrt(1 - 0.032) = 0.98387 and Theta2 = 0.5 * 0.26 * 0.01613 =
            ' 0.0021, printed as 2.1 mm. The sqrt argument must stay >= 0, meaning hwReduc <= 6.25
            ' * Ht, or the result is NaN.
            Theta2 = 0.5 * (MySection.Ht - 2 * MySection.Tf) * (1 - Sqrt(1 - 0.16 * (hwReduc / MySection.Ht)))

            ' The web yield strength uses the same square-root factor (0.98387 in the example).
            ' Mp_web and EI_web then use the remaining web height Ht - 2*Tf - 2*Theta2, which is
            ' 0.2558 there.
            Dim fyWebSteel As Double = fk_steel * Sqrt(1 - 0.16 * (hwReduc / MySection.Ht))
            Mp_web = MySection.Tw * (MySection.Ht - 2 * MySection.Tf - 2 * Theta2) * fyWebSteel / GammaMfi_steel
            EI_web = Econcrete * (MySection.Ht - 2 * MySection.Tf - 2 * Theta2) * MySection.Tw ^ 3 / 12

            DiamTransverseBars = TransDiameters(MyCompositeSection.ind_dTransBars)
            DiamLongBars = LongDiameters(MyCompositeSection.ind_dLongBars)

            ' k1 and k2 are the vertical and horizontal axis distances of the longitudinal bars,
            ' each cover plus the stirrup diameter plus half a bar diameter; k1 is also measured
            ' past the flange thickness.
            k1 = MySection.Tf + MyCompositeSection.ef + DiamTransverseBars + 0.5 * DiamLongBars

            k2 = MyCompositeSection.csy + DiamTransverseBars + 0.5 * DiamLongBars

            AreaBars = MyCompositeSection.As_Ac() * MyCompositeSection.Ac()
            ' IzBars treats four bars at lever arm Bf/2 - k2 from the web axis: each gets its own
            ' circular inertia plus a quarter of the total bar area times the lever arm squared.
            IzBars = 4 * (PI * DiamLongBars ^ 4 / 64 + 0.25 * AreaBars * (0.5 * MySection.Bf - k2) ^ 2)

            ' Hs is the geometric mean of k1 and k2, except that when they differ by more than
            ' 0.01 the larger is replaced by the smaller + 0.01. For example, k1 = 0.08 and k2 =
            ' 0.05 give sqrt(0.05 * 0.06) = 0.0548, printed as 54.8 mm after the x1000.
            Hs = Sqrt(k1 * k2)

            If k1 - k2 > 0.01 Then
                Hs = Sqrt(k2 * (k2 + 0.01))
            End If

            If k2 - k1 > 0.01 Then
                Hs = Sqrt(k1 * (k1 + 0.01))
            End If

            Hs = 1000 * Hs

            fk_bars = 1000 * MyCompositeSection.fsk()

            ' The second argument selects the bar factor: 0 for strength (k3) and 1 for modulus
            ' (k4), both at period and axis distance Hs in mm.
            k3 = FacteurReductionBar(period, 0, Hs)

            k4 = FacteurReductionBar(period, 1, Hs)

            'Resistance et recup des prop des barres
            N_Rdparbar = AreaBars * k3 * fk_bars / GammaMfi_reinforcingbars

            EI_bars = k4 * Econcrete * IzBars

            Dim fk_concrete As Double = 1000 * MyCompositeSection.fck()
            ' EcSecTemp is set to the concrete characteristic strength, so the concrete stress
            ' printed in the note is fck times the factor EpsCuTemp.
            Dim EcSecTemp As Double = fk_concrete

            ' c_Ratio is the concrete thickness removed from each exposed face for the period,
            ' printed as b_c,fi in mm.
            c_Ratio = BcReduction(period, MySection)

            'Facteur de reducation sur la partie beton
            Dim TempConcrete As Double = ConcreteTemp(period, B_PartConcrete)

            ' Factor types 5 and 6 at the concrete temperature give the strength factor k_c,theta
            ' (EpsCuTemp) and the strain eps_cu,theta (EpsCUThTemp, printed in %). Their ratio
            ' times fck is the secant modulus k9.
            Dim EpsCuTemp As Double = FacteurReductionTemp(5, TempConcrete, ec)
            Dim EpsCUThTemp As Double = FacteurReductionTemp(6, TempConcrete, ec)

            k9 = EcSecTemp * EpsCuTemp / EpsCUThTemp

            ' The concrete between the flanges, reduced by c_Ratio on every face, minus the bar
            ' area, carries 0.86 * fck * k_c / gamma. For example, hw = 0.26, Bf = 0.3, Tw = 0.01
            ' and c = 0.01 give 0.24 * 0.27 = 0.0648 before the bar area is removed.
            Mp_PartConcrete = 0.86 * ((MySection.Ht - 2 * MySection.Tf - 2 * c_Ratio) * (MySection.Bf - MySection.Tw - 2 * c_Ratio) - AreaBars) * _
            EcSecTemp * EpsCuTemp / GammaMfi_concrete

            ' Gross reduced width (Bf - 2c) cubed minus the web thickness cubed, over 12 and times
            ' the reduced height, minus the bar inertia, gives the concrete weak-axis inertia.
            EI_concrete = k9 * ((MySection.Ht - 2 * MySection.Tf - 2 * c_Ratio) * ((MySection.Bf - 2 * c_Ratio) ^ 3 - MySection.Tw ^ 3) / 12 - IzBars)

            '****** STEP1: Calculation of Aire Fi,pl,Rd
            Dim N_Rdpart As Double = Mp_flanges + Mp_web + Mp_PartConcrete + N_Rdparbar

            Dim AmbFireMinLoad As Double = 1000 * MyLoadCase.AxialForce

            ' Plastic axial ratio N_fi,Ed / N_fi,pl,Rd; a value above 1 fails the combination.
            GammaFLSAmbiant = AmbFireMinLoad / N_Rdpart

            'Verification au flambement par flexion dans l'incendie
            k1_flanges = CDbl(CoefReducStif(period, 0))
            k1_web = CDbl(CoefReducStif(period, 1))
            k1_PartConcrete = CDbl(CoefReducStif(period, 2))
            k1_bars = CDbl(CoefReducStif(period, 3))

            EI_coursIncendie = k1_flanges * EI_flanges + k1_web * EI_web + k1_PartConcrete * EI_concrete + k1_bars * EI_bars

            Dim LoadLengthCoef As Double
            ' Buckling length is Length times the fire buckling-length coefficient for a simply
            ' supported member, and twice the length for any other support type.
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                LoadLengthCoef = MyMember.Length * MyFire.BucklingLengthCoef
            Else
                LoadLengthCoef = MyMember.Length * 2
            End If

            Ncr_coursIncendie = PI ^ 2 * EI_coursIncendie / LoadLengthCoef ^ 2

            '******* Prise en compte des imperfections
            'ky facteur de flambement dans l'axe faible (ici z)
            Dim Ncr_enCoursIncendie, lambda_coursIncendie As Double
            Dim coefImperfect As Double

            ' When all three fire partial factors equal 1, N_Rdpart already is the unfactored
            ' plastic resistance. Otherwise the same four terms are summed without the gamma
            ' divisions to obtain the resistance used in the slenderness.
            If GammaMfi_steel = 1 And GammaMfi_concrete = 1 And GammaMfi_reinforcingbars = 1 Then
                Ncr_enCoursIncendie = N_Rdpart
            Else
                Ncr_enCoursIncendie = 2 * MySection.Bf * MySection.Tf * fySteelBar + MySection.Tw * (MySection.Ht - 2 * MySection.Tf - 2 * Theta2) * fyWebSteel + 0.86 * _
                    ((MySection.Ht - 2 * MySection.Tf - 2 * c_Ratio) * (MySection.Bf - MySection.Tw - 2 * c_Ratio) - AreaBars) * _
                    EcSecTemp * EpsCuTemp + AreaBars * k3 * fk_bars
            End If

            lambda_coursIncendie = Sqrt(Ncr_enCoursIncendie / Ncr_coursIncendie)

            Dim ImpFact_y As Double = ImperfectionFactor(3)
            ' Standard buckling-curve reduction. For example, alpha = 0.49 and lambda = 0.8 give
            ' Phi = 0.967 and chi = 1 / (0.967 + sqrt(0.935 - 0.64)) = 0.662; chi is capped at 1.
            Dim Phi As Double = 0.5 * (1 + ImpFact_y * (lambda_coursIncendie - 0.2) + lambda_coursIncendie ^ 2)
            coefImperfect = Min(1 / (Phi + (Phi ^ 2 - lambda_coursIncendie ^ 2) ^ 0.5), 1)

            ForceFeu = coefImperfect * N_Rdpart

            ' Buckling ratio: the axial force over chi times the fire plastic resistance.
            GammaFLSFeu = AmbFireMinLoad / ForceFeu

            ''''''''''
            'Verification M,N
            ''''''''''
            Dim MomentFeu As Double

            ' The governing weak-axis moment is the larger magnitude of the maximum and minimum,
            ' scaled by 1000 like the forces.
            MomentFeu = Max(Abs(MyLoadCase.Mmax_zz), Abs(MyLoadCase.Mmin_zz))
            MomentFeu = 1000 * MomentFeu

            Dim TabForcesParBar(10) As Double
            Dim TabLimitZones(10) As Integer
            Dim TabIPointParBar(10) As Double
            Dim TabSP(10) As Short

            ' The M-N check runs only for a non-zero moment whose eccentricity M/N does not exceed
            ' half the flange width. Otherwise GammaFLSMN stays -1, and the note prints the
            ' eccentricity message when the moment exceeds 10^-6.
            If Abs(MomentFeu) > 0.0 AndAlso Abs(MomentFeu / AmbFireMinLoad) <= MySection.Bf / 2 Then

                Dim AreaBarsInHn, AlphaM, BetaM, StepN, Ecm_eff, EIeff_z, fcd, fsd As Double
                Dim fyd As Double = fk_steel / MyMember.Gamma.GammaM0
                fsd = fk_bars / MyMember.Gamma.Gammas
                fcd = fk_concrete / MyMember.Gamma.Gammac

                Dim hn, kFactor, MuD, MmaxRd, MuRequired, MplRd, InterceptC, InterceptA, InterceptB As Double
                Dim LastSection As Integer
                Dim curNcr_z, NPlRd, NpmRd, SlopeC, SlopeA, SlopeB, EquivLoad, Wpan As Double

                ' Wpa is the steel plastic modulus about the weak axis, with root-radius terms.
                ' Wps covers four bars of area pi*d^2/4 at lever arm Bf/2 - k2, and the concrete
                ' modulus Wpc is the gross rectangle Ht*Bf^2/4 minus both.
                Dim Wpa As Double = MySection.Tf * MySection.Bf ^ 2 / 2 + (MySection.Ht - 2 * MySection.Tf) * MySection.Tw ^ 2 / 4 + (4 - PI) * MySection.R() ^ 2 * MySection.Tw / 2 + (3 * PI - 10) * MySection.R() ^ 3 / 3
                Dim Wpcn, Wpc, Wpsn As Double
                Dim Wps As Double = 4 * DiamLongBars ^ 2 * PI * 0.25 * (0.5 * MySection.Bf - k2)
                Wpc = MySection.Ht * MySection.Bf ^ 2 / 4 - Wpa - Wps

                AreaBarsInHn = 0
                ' The neutral axis depth hn is first found assuming it lies within the web with no
                ' bars. If it exceeds Tw/2 it is recomputed with the flanges crossing it. If it
                ' then passes the bar axis (Bf/2 - hn < k2), one bar area is added and hn is found
                ' again.
                hn = (MyCompositeSection.Ac() * fcd - AreaBarsInHn * (2 * fsd - fcd)) / (2 * MySection.Ht * fcd + 2 * MySection.Ht * (2 * fyd - fcd))
                If hn <= 0.5 * MySection.Tw Then
                    Wpan = MySection.Ht * hn ^ 2
                Else
                    hn = (MyCompositeSection.Ac() * fcd - AreaBarsInHn * (2 * fsd - fcd) + MySection.Tw * (2 * MySection.Tf - MySection.Ht) * (2 * fyd - fcd)) / (2 * MySection.Ht * fcd + 4 * MySection.Tf * (2 * fyd - fcd))
                    If 0.5 * MySection.Bf - hn < k2 Then
                        AreaBarsInHn = PI / 4 * DiamLongBars ^ 2
                        hn = (MyCompositeSection.Ac() * fcd - AreaBarsInHn * (2 * fsd - fcd) + MySection.Tw * (2 * MySection.Tf - MySection.Ht) * (2 * fyd - fcd)) / (2 * MySection.Ht * fcd + 4 * MySection.Tf * (2 * fyd - fcd))
                    End If
                    Wpan = 2 * MySection.Tf * hn ^ 2 + 0.25 * (MySection.Ht - 2 * MySection.Tf) * MySection.Tw ^ 2
                End If

                ' Within the web no bars or concrete lie in the 2*hn zone; otherwise the whole Wps
                ' is deducted and the concrete share is the rest of Ht*hn^2.
                If hn <= 0.5 * MySection.Tw Then
                    Wpsn = 0
                    Wpcn = 0
                Else
                    Wpsn = 4 * DiamLongBars ^ 2 * PI * 0.25 * (0.5 * MySection.Bf - k2)
                    Wpcn = MySection.Ht * hn ^ 2 - Wpan - Wpsn
                End If

                NPlRd = 1000 * MyCompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM0)
                NpmRd = MyCompositeSection.Ac() * 0.85 * fcd
                MplRd = (Wpa - Wpan) * fyd + (Wps - Wpsn) * fsd + (Wpc - Wpcn) * 0.85 * fcd / 2
                MmaxRd = Wpa * fyd + Wps * fsd + 0.5 * Wpc * 0.85 * fcd
                ' These lines define a three-segment N-M polygon. Segment C runs from (M = 0,
                ' NPlRd) to (MplRd, NpmRd), segment B from (MplRd, NpmRd) to (MmaxRd, NpmRd/2),
                ' and segment A from (MplRd, 0) to (MmaxRd, NpmRd/2). MmaxRd must differ from
                ' MplRd.
                SlopeC = (NpmRd - NPlRd) / MplRd
                InterceptC = NPlRd
                SlopeB = 0.5 * NpmRd / (MplRd - MmaxRd)
                InterceptB = NpmRd * (1 - 0.5 * MplRd / (MplRd - MmaxRd))
                SlopeA = 0.5 * NpmRd / (MmaxRd - MplRd)
                InterceptA = -0.5 * NpmRd * MplRd / (MmaxRd - MplRd)

                'FireLoadLevel_CompositeSection calcule les repartitions de moment et les sauvegarde
                FireLoadLevel_CompositeSection(MyMember, MyLoadCase, I, MyMember.Length, TabForcesParBar, TabLimitZones, TabIPointParBar)

                ' curNcr_z uses the effective weak-axis stiffness with factors 0.9 and 0.5 and the
                ' plain member length rather than the buckling length used earlier.
                Ecm_eff = MyMember.CompositeSection.Ecefff(MyMember, j_Comb)
                EIeff_z = 1000 * MyCompositeSection.EIzeff(0.9, 0.5, Ecm_eff)
                curNcr_z = PI ^ 2 * EIeff_z / MyMember.Length ^ 2
                LastSection = MyLoadCase.xSections.Count - 1
                EquivLoad = EquivalentUniformLoad_zz(MyLoadCase)
                PsiForLinearM(0, LastSection, MyLoadCase.MEd_zz, MomentEnd, PsiM)

                ' BetaM = max(0.66 + 0.44 * psi, 0.44) when the equivalent uniform load is
                ' negligible against the end moment or is zero, and 1 otherwise. For example, psi
                ' = -1 gives 0.44 and psi = 0.5 gives 0.88.
                If (Abs(MomentEnd) > 10 ^ -6 AndAlso Abs(EquivLoad) * MyMember.Length ^ 2 / 8 / Abs(MomentEnd) < 10 ^ -6) OrElse Abs(EquivLoad) <= 10 ^ -6 Then
                    BetaM = Max(0.66 + 0.44 * PsiM, 0.44)
                Else
                    BetaM = 1
                End If

                If MyMember.CompositeSection.Section.indNuance <= 2 Then
                    AlphaM = 0.9
                Else
                    AlphaM = 0.8
                End If

                ' kFactor depends only on the acting force, so the recomputation inside the loop
                ' yields the same value every pass.
                kFactor = Max(1, BetaM / (1 - AmbFireMinLoad / curNcr_z))
                ' MuRequired is the moment on the polygon at the acting axial force, found by
                ' inverting the segment that contains it.
                If AmbFireMinLoad <= 0.5 * NpmRd Then
                    MuRequired = (AmbFireMinLoad - InterceptA) / SlopeA
                ElseIf AmbFireMinLoad <= NpmRd Then
                    MuRequired = (AmbFireMinLoad - InterceptB) / SlopeB
                Else
                    MuRequired = (AmbFireMinLoad - InterceptC) / SlopeC
                End If

                StepN = 0.5
                NRd_Eccentric = 0
                ' NRd_Eccentric climbs from 0 in steps of 0.5 until kFactor * MuD <= AlphaM *
                ' MuRequired, or until it reaches AmbFireMinLoad / TabForcesParBar(7). The step
                ' count grows with that bound.
                Do
                    kFactor = Max(1, BetaM / (1 - AmbFireMinLoad / curNcr_z))
                    If NRd_Eccentric <= 0.5 * NpmRd Then
                        MuD = (NRd_Eccentric - InterceptA) / SlopeA
                    ElseIf NRd_Eccentric <= NpmRd Then
                        MuD = (NRd_Eccentric - InterceptB) / SlopeB
                    Else
                        MuD = (NRd_Eccentric - InterceptC) / SlopeC
                    End If
                    If kFactor * MuD <= AlphaM * MuRequired Or NRd_Eccentric >= AmbFireMinLoad / TabForcesParBar(7) Then
                        Exit Do
                    End If
                    NRd_Eccentric += StepN
                Loop

                NRd_Ambiant = AmbFireMinLoad / TabForcesParBar(7)
                ' The eccentric-to-ambient ratio scales the fire buckling resistance. For example,
                ' 400 / 800 with ForceFeu = 1000 gives 500, and an axial force of 450 then gives
                ' GammaFLSMN = 0.9.
                NfiRd_Eccentric = ForceFeu * (NRd_Eccentric / NRd_Ambiant)
                GammaFLSMN = AmbFireMinLoad / NfiRd_Eccentric

            End If

            If GammaFLSAmbiant > u(0) Then
                u(0) = GammaFLSAmbiant
            End If

            If GammaFLSFeu > u(1) Then
                u(1) = GammaFLSFeu
            End If

            If GammaFLSMN > u(2) Then
                u(2) = GammaFLSMN
            End If


            ' The combination is satisfied only when all three ratios are at most 1; an uncomputed
            ' GammaFLSMN of -1 counts as satisfied.
            If GammaFLSAmbiant <= 1 And GammaFLSFeu <= 1 And GammaFLSMN <= 1 Then
                CombFireSatisfied = True
            Else
                CombFireSatisfied = False
            End If

            ' The running maxima are raised only when the combination passes, in resistance mode,
            ' or at R30 in class mode. Each raise records the combination index and overwrites
            ' maxperiod with this period.
            If CombFireSatisfied Or AnycombChecked Or (FireResistanceCode And period = 30) Then
                For index = 0 To 2
                    If u(index) > GammaFLS(index) Then
                        GammaFLS(index) = u(index)
                        indcombFLS(index) = I
                        TabIPointParBar(index) = members(index)
                        maxperiod = period
                    End If
                Next
            End If

            If NiveauNDC <> Enum_NiveauDetailNDC.None And (CombFireSatisfied Or AnycombChecked Or (FireResistanceCode And period = 30)) Then

                ' The component breakdown is skipped at Synthese. It is written for the first
                ' combination i_comb1 in resistance mode, or in class mode when the combination
                ' passes or the period is 30.
                If Not (NiveauNDC = Enum_NiveauDetailNDC.Synthese) Then
                    If (i_comb1 = I And AnycombChecked) Or (FireResistanceCode And CombFireSatisfied) Or (FireResistanceCode And period = 30) Then

                        If AnycombChecked Then AddTitre(2, Bloc("MEMBERRESISTANCE"))

                        AddTitre(3, Bloc("FLANGESPARAMETERS") & Titre)

                        ' Intermediaire detail omits the temperature and material lines but keeps
                        ' each component's resistance, stiffness and weighting.
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("TEMPERATURE") & "\T60\I\Sq\s\i\-o,t\=\T68 = " & Format(Theta0, "00") & " °C")
                            AddLigneNDC(TABW2 & Bloc("COEFFICIENT") & "\T60\Ik\i\-t\=\T68 = " & Format(factower, "0.00"))
                            AddLigneNDC(TABW2 & Bloc("SECTIONFACTOR") & "\T60\IA\i\-m\=/ \IV\i\=\T68 = " & Format(B_PartConcrete, "0.00") & " m\+-1\=")
                            AddLigneNDC(TABW2 & Bloc("TEMPERATURE") & "\T60\I\Sq\s\i\-f,t\=\T68 = " & Format(TempMoy, "00") & " °C")
                            AddLigneNDC(TABW2 & Bloc("YIELDFACT") & "\T60\Ik\i\-y,\Sq\s\=\T68 = " & Format(FacteurReductionTemp(1, TempMoy, ec), "0.000"))
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-ay,f,t\=\T68 = " & Format(fySteelBar * 10 ^ -6, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("YOUNGFACT") & "\T60\Ik\i\-E,\Sq\s\=\T68 = " & Format(FacteurReductionTemp(2, TempMoy, ec), "0.000"))
                            AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,f,t\=\T68 = " & Format(eaSteelBar * 10 ^ -6, "0.000") & " MPa")
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,f\=\T68 = " & GetStringInUnit(Mp_flanges * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,f,z\=\T68 = " & Format(EI_flanges * 10 ^ -3, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-f,\Sq\s\=\T68 = " & Format(k1_flanges, "0.0"))


                        AddTitre(3, Bloc("WEBPARAMETERS") & Titre)

                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("DISTANCE") & "\T60\IH\i\-t\=\T68 = " & Format(hwReduc * 1000, "00") & " mm")
                            AddLigneNDC(TABW2 & Bloc("HREDUCTION") & "\T60\Ih\i\-w,fi\=\T68 = " & Format(Theta2 * 1000, "0.0") & " mm")
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-ay,w,t\=\T68 = " & Format(fyWebSteel * 10 ^ -6, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,w\=\T68 = " & Format(Econcrete * 10 ^ -6, "0.000") & " MPa")
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,w\=\T68 = " & GetStringInUnit(Mp_web * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,w,z\=\T68 = " & Format(EI_web * 10 ^ -3, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-w,\Sq\s\=\T68 = " & Format(k1_web, "0.0"))

                        AddTitre(3, Bloc("CONCRETEPARAMETERS") & Titre)
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("SECTIONFACTOR") & "\T60\IA\i\-m\=/ \IV\i\=\T68 = " & Format(B_PartConcrete, "0.00") & " m\+-1\=")
                            AddLigneNDC(TABW2 & Bloc("BREDUCTION") & "\T60\Ib\i\-c,fi\=\T68 = " & Format(c_Ratio * 1000, "0.0") & " mm")
                            AddLigneNDC(TABW2 & Bloc("AVERAGETEMP") & "\T60\I\Sq\s\i\-c,t\=\T68 = " & Format(TempConcrete, "00") & " °C")
                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-c,\Sq\s\=\T68 = " & Format(EpsCuTemp, "0.000"))
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-c,\Sq\s\=\T68 = " & Format(EcSecTemp * FacteurReductionTemp(5, TempConcrete, ec) * 10 ^ -6, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("EPSCUTH") & "\T60\I\Se\i\s\-cu,\Sq\s\=\T68 = " & Format(EpsCUThTemp * 10 ^ 2, "0.00") & " %")
                            AddLigneNDC(TABW2 & Bloc("SECANTYOUNG") & "\T60\IE\i\-c,sec,\Sq\s\=\T68 = " & Format(k9 * 10 ^ -6, "0.000") & " MPa")
                        End If
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,c\=\T68 = " & GetStringInUnit(Mp_PartConcrete * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,c,z\=\T68 = " & Format(EI_concrete * 10 ^ -3, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-c,\Sq\s\=\T68 = " & Format(k1_PartConcrete, "0.0"))

                        AddTitre(3, Bloc("REBARSPARAMETERS") & Titre)
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("AVERAGEAXISDIST") & "\T60\Iu\i\=\T68 = " & Format(Hs, "0.0") & " mm")
                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-y,t\=\T68 = " & Format(k3, "0.000"))
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-s,\Sq\s\=\T68 = " & Format(k3 * fk_bars * 10 ^ -6, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-E,t\=\T68 = " & Format(k4, "0.000"))
                            AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-s,t\=\T68 = " & Format(k4 * Econcrete * 10 ^ -6, "0.000") & " MPa")
                        End If
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,s\=\T68 = " & GetStringInUnit(N_Rdparbar * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("INERTIA") & "\T60\II\i\-s,z\=\T68 = " & Format(IzBars * 10 ^ 8, "0.00") & " cm\+4\=")
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,s,z\=\T68 = " & Format(EI_bars * 10 ^ -3, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-s,\Sq\s\=\T68 = " & Format(k1_bars, "0.0"))

                        AddTitre(3, Bloc("SUMMATION") & Titre)

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd\=\T68 = " & GetStringInUnit(N_Rdpart * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,eff,z\=\T68 = " & Format(EI_coursIncendie * 10 ^ -3, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & "\T60\Il\i\-\Sq\s\=\T68 = " & GetStringInUnit(LoadLengthCoef, Enum_TypeOfVariable.Length, True))
                        AddLigneNDC(TABW2 & Bloc("EULERLOAD") & "\T60\IN\i\-fi,cr,z\=\T68 = " & Format(Ncr_coursIncendie * 10 ^ -3, "0.000") & " kN" & "")
                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\I\Sl\s\i\-\Sq\s\=\T68 = " & Format(lambda_coursIncendie, "0.000"))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGFACT") & "\T60\I\Sc\s\i\-z\=\T68 = " & Format(coefImperfect, "0.00"))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGSTRENGTH") & "\T60\IN\i\-fi,Rd,z\=\T68 = " & GetStringInUnit(ForceFeu * 10 ^ -3, Enum_TypeOfVariable.Force, True) & "")

                        If AnycombChecked Then AddTitre(2, Bloc("FLSVERIFICATIONS"))
                    End If
                End If

                If Not (NiveauNDC = Enum_NiveauDetailNDC.Synthese) And (CombFireSatisfied Or AnycombChecked Or (FireResistanceCode And period = 30)) Then
                    If AnycombChecked Then
                        AddTitre(3, Bloc("COMBINATION").ToUpper() & ": " & strcomb)
                    End If

                    AddLigneNDC(TABW2 & Bloc("AXIAL") & "\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(GammaFLSAmbiant))
                    AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & "\T60\SG\s\-fi,b\=\T68" & CriteriaInNDC(GammaFLSFeu))
                    ' This repeats the eccentricity test of the M-N branch so the three eccentric
                    ' values are printed only when they were computed.
                    If Abs(MomentFeu) > 10 ^ -6 Then
                        If Abs(MomentFeu) / AmbFireMinLoad <= MySection.Bf / 2 Then
                            AddLigneNDC(TABW2 & Bloc("AMBIENTLOAD") & "\T60\IN\i\-Rd\=\T68 = " & GetStringInUnit(NRd_Ambiant * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                            AddLigneNDC(TABW2 & Bloc("ECCENTRICLOAD") & "\T60\IN\i\-Rd,\Sd\s\=\T68 = " & GetStringInUnit(NRd_Eccentric * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                            AddLigneNDC(TABW2 & Bloc("ECCENTRICFIRE") & "\T60\IN\i\-fi,Rd,\Sd\s\=\T68 = " & GetStringInUnit(NfiRd_Eccentric * 10 ^ -3, Enum_TypeOfVariable.Force, True))
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & "\T60\SG\s\-fi,bMN\=\T68" & CriteriaInNDC(GammaFLSMN))
                        Else
                            AddLigneNDC("\TW2\G" & Bloc("EXCEQUIECC") & "\g\=")
                        End If
                    End If
                    ' Resistance mode reports FIRECLASSOK or FIREREQUIRED not verified. Class mode
                    ' reports the verified period, or NOFIRECLASS only when R30 itself fails.
                    If CombFireSatisfied Then 'Cas Vert Ok
                        If AnycombChecked Then 'on est en matiere d'ELS (et non à minima sur period = 30)
                            AddLigneNDC("\TW2\G" & Bloc("FIRECLASSOK") & "\g\=")
                        Else
                            'ici on est au moins dans l'encadré (avec period = 30)
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("FIRERESISTANCE") & "\G R" & period & "\g\= " & Bloc("ISVERIFIEDM"))
                        End If
                    Else 'Cas vert NOK
                        If AnycombChecked Then 'On est en ELS et CombFireSatisfied = False
                            AddLigneNDC("\TW2\G" & Bloc("FIREREQUIRED") & " " & Bloc("ISNOTVERIFIEDM") & "\g\=")
                        Else ' ici on est à minima
                            If period = 30 Then
                                SauteLigne()
                                AddLigneNDC("\TW2\G" & Bloc("NOFIRECLASS") & "\g\=")
                            End If
                        End If
                    End If
                End If

                If I = j_Comb Then
                    AddTitre(2, Bloc("SYNTHESIS"))
                    AddLigneNDC(TABW2 & Bloc("FIRECLASS") & "\T60R" & CStr(maxperiod))
                    SauteLigne()
                    If Abs(GammaFLS(0)) > 1 * 10 ^ -6 Then
                        AddLigneNDC(TABW2 & Bloc("AXIAL") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(0)).Name & ")" & "\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(GammaFLS(0)))
                    End If
                    If Abs(GammaFLS(1)) > 1 * 10 ^ -6 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(1)).Name & ")" & "\T60\SG\s\-fi,b\=\T68" & CriteriaInNDC(GammaFLS(1)))
                    End If
                    If GammaFLS(2) > -1 And Abs(GammaFLS(2)) > 1 * 10 ^ -6 Then
                        AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(2)).Name & ")" & "\T60\SG\s\-fi,bMN\=\T68" & CriteriaInNDC(GammaFLS(2)))
                    End If
                End If
            End If

        End If

    End Sub


#End Region

End Module
