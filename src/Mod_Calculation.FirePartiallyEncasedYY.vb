Imports System.Math, Elnevik_Analys2D_A3C.Mod_Tools
Imports A3C.Mod_Declarations

Partial Module Mod_Calculation

    Public Sub FLSpartencaseCalChecking_yy(I As Integer, MyMember As cls_Member, MyFire As cls_Fire,
                                             period As Integer, i_comb1 As Integer, strcomb As String,
                                             ByRef GammaFLS() As Double, j_comb As Integer,
                                             ByRef indcombFLS As Integer(),
                                              ByRef maxperiod As Integer, ByRef CombFireSatisfied As Boolean, NiveauNDC As Enum_NiveauDetailNDC,
                                              i_period As Integer, ByRef period_yy As Integer,
                                              ByRef indN_yy As Integer, ByRef indb_yy As Integer, ByRef indbMN_yy As Integer,
                                              ByRef GammaN_yy As Double, ByRef Gammab_yy As Double, ByRef GammabMN_yy As Double, ByRef lambdalim As Boolean)


        Dim CritereAxialFLS, critereflexionyy, critereInteractionFLS As Double

        Dim b, teta0, kE_t, teta, tetaC, fy_teta, Ea_teta, fy_web, hw, hw_red, E, _
        fypMfi, fskMfi, fckMfi, fcMfi, Asbar, Is_y, dStirrup, dLong_y, ef, csy, dbarLfi, _
        ky_u_teta, kE_u_teta, bc, ky_p_teta, epscu_teta, EpMod_teta As Double

        Dim NfiplRd_f, NfiplRd_w, NfiplRd_c, NfiplRd_s, NfiplRd As Double
        Dim EIfi_f, EIfi_w, EIfi_c, EIfi_s, EIfi_eff As Double
        Dim phi_f, phi_w, phi_c, phi_s As Double

        Dim NyRd, NyRd_d, NfiyRd_d As Double
        Dim Mma, Mny0Rd, MnyRd_half, Md, med, psi As Double

        ' option_Euro is 0 when the Eurocode recommended values are selected and 1 otherwise;
        ' every FacteurReductionTemp call receives it so that all temperature factors come from
        ' the same choice.
        Dim option_Euro As Integer
        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            option_Euro = 0
        Else
            option_Euro = 1
        End If

        Dim GammaMfi_steel, GammaMfi_conc, GammaMfi_bar As Double

        Dim CheckFire As Boolean

        Dim comb As String = ""

        Dim LC As cls_LoadCase = Nothing

        Dim compSect As cls_CompositeSection

        Dim symase As cls_Section

        ' Only slots 0 to 2 are filled (axial, buckling, interaction); -1 lets any computed ratio
        ' of zero or more replace the start value.
        Dim Gamma(0 To 12) As Double

        For iG As Integer = 0 To 12
            Gamma(iG) = -1
        Next

        Dim CheckSteel As Boolean

        Dim Gamma_fct(0 To 12) As Double

        ' A ratio that is never computed keeps -1, so it passes the "<= 1" test and never beats a
        ' real maximum; the interaction ratio stays -1 whenever no moment is checked.
        CritereAxialFLS = -1
        critereflexionyy = -1
        critereInteractionFLS = -1

        ' Combinations that are unchecked or carry no forces are skipped entirely, and every ByRef
        ' output keeps the value it came in with.
        If MyMember.CombinaisonsELF(I).IsChecked AndAlso Not MyMember.CombinaisonsELF(I).CheckIfNoForces Then

            ' The two flags are always opposite. In Resistance mode a required class is checked;
            ' in the other mode each period gets its own verdict, and report titles carry the
            ' suffix " FOR R<period>".
            CheckFire = MyFire.Options = Enum_FireDesignOptions.Resistance
            CheckSteel = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)

            If CheckSteel Then
                comb = " " & Bloc("FOR") & " R" & period
            End If

            '-------------------------------------------
            'The resistance period is achieved
            '-------------------------------------------
            CombFireSatisfied = True

            ' Sections are defined and internal forces computed before any force is read;
            ' AxialForce, Mmax, Mmin, MEd and xSections used below all come from this load case.
            LC = MyMember.CombinaisonsELF(I).LoadCase
            LC.SectionsDefinition(MyMember)
            LC.InternalForces(MyMember)
            compSect = MyMember.CompositeSection
            symase = compSect.Section


            ' b is the section factor, printed as Am/V in m^-1; it scales the flange temperature
            ' and is also passed to ConcreteTemp.
            b = MassivetePartEncase(symase)

            'partial safety factors in fire situation
            GammaMfi_steel = MyMember.Gamma.GammaMfi_steel
            GammaMfi_conc = MyMember.Gamma.GammaMfi_concrete
            GammaMfi_bar = MyMember.Gamma.GammaMfi_reinforcingbars

            ' The report divides stresses and moduli by 1e6 to print MPa, so fypMfi, fy_teta and E
            ' (210e9, printed as 210000 MPa) are handled as Pa; lengths are handled as metres.
            fypMfi = 1000 * symase.LimiteFy

            E = 210000000000.0

            'computation of temperature at current time
            teta0 = Theta0tKt(period, 0)
            kE_t = Theta0tKt(period, 1)

            teta = teta0 + kE_t * b

            'flanges
            fy_teta = fypMfi * FacteurReductionTemp(1, teta, option_Euro)
            Ea_teta = E * FacteurReductionTemp(2, teta, option_Euro)
            ' Two flanges, each of area Bf*Tf, at the reduced yield stress, divided by the fire
            ' partial factor for steel.
            NfiplRd_f = 2 * symase.Bf * symase.Tf * fy_teta / GammaMfi_steel

            'inertia of the flanges for yy axis
            EIfi_f = Ea_teta * (symase.Bf * symase.Tf ^ 3 / 6 + 0.5 * symase.Bf * symase.Tf * (symase.Ht - symase.Tf) ^ 2)

            'web
            hw = HwReduction(period)
            hw_red = 0.5 * (symase.Ht - 2 * symase.Tf) * (1 - Sqrt(1 - 0.16 * (hw / symase.Ht)))
            fy_web = fypMfi * Sqrt(1 - 0.16 * (hw / symase.Ht))

            ' The web width Tw times the web height left after removing hw_red at top and bottom,
            ' at the reduced web yield stress.
            NfiplRd_w = symase.Tw * (symase.Ht - 2 * symase.Tf - 2 * hw_red) * fy_web / GammaMfi_steel

            ' The web stiffness uses the unreduced modulus E, the same value the report prints for
            ' the web.
            EIfi_w = E * symase.Tw * (symase.Ht - 2 * symase.Tf - 2 * hw_red) ^ 3 / 12

            'rebars
            'diameters
            dStirrup = TransDiameters(compSect.ind_dTransBars)
            dLong_y = LongDiameters(compSect.ind_dLongBars)

            'axis distances of the longitudinal bars
            ef = compSect.ef + dStirrup + 0.5 * dLong_y
            csy = compSect.csy + dStirrup + 0.5 * dLong_y

            ' The total bar area is the reinforcement ratio times the concrete area.
            Asbar = compSect.As_Ac * compSect.Ac
            'inertia of rebars
            Is_y = 4 * (PI * dLong_y ^ 4 / 64 + 0.25 * Asbar * (0.5 * symase.Ht - symase.Tf - ef) ^ 2)

            ' The mean axis distance is the geometric mean of ef and csy. When they differ by more
            ' than 0.01 (same length unit as ef), the larger one is replaced by the smaller +
            ' 0.01, and only one branch can apply. For example, ef = 0.05 and csy = 0.03 give
            ' sqrt(0.03*0.04) = 0.0346, which becomes 34.6 mm after the conversion.
            dbarLfi = Sqrt(ef * csy)
            If ef - csy > 0.01 Then
                dbarLfi = Sqrt(csy * (csy + 0.01))
            End If
            If csy - ef > 0.01 Then
                dbarLfi = Sqrt(ef * (ef + 0.01))
            End If
            dbarLfi *= 1000 'converts to mm

            'material properties of the reinforcing bars
            fskMfi = 1000 * compSect.fsk

            'reduction factors
            ky_u_teta = FacteurReductionBar(period, 0, dbarLfi)
            kE_u_teta = FacteurReductionBar(period, 1, dbarLfi)

            ' The bar resistance and stiffness both use the reduced factors; the stiffness has no
            ' partial factor.
            NfiplRd_s = Asbar * ky_u_teta * fskMfi / GammaMfi_bar
            EIfi_s = kE_u_teta * E * Is_y

            'concrete part of the composite section
            fckMfi = 1000 * compSect.fck

            'material properties of the concrete
            fcMfi = fckMfi

            'Reduction of the width of the concrete encasement
            bc = BcReduction(period, symase)

            tetaC = ConcreteTemp(period, b)

            'reduction factors at the concrete temperature
            ky_p_teta = FacteurReductionTemp(5, tetaC, option_Euro)
            epscu_teta = FacteurReductionTemp(6, tetaC, option_Euro)

            'secant modulus of the concrete
            EpMod_teta = fcMfi * ky_p_teta / epscu_teta
            ' The concrete area is the rectangle between the flanges on both sides of the web,
            ' shrunk by bc on each face, minus the bar area, times 0.86 and the reduced strength.
            NfiplRd_c = 0.86 * ((symase.Ht - 2 * symase.Tf - 2 * bc) * (symase.Bf - symase.Tw - 2 * bc) - Asbar) * fcMfi * ky_p_teta / GammaMfi_conc

            ' The inertia of the same reduced concrete rectangle, height^3*width/12, minus the bar
            ' inertia, times the secant modulus.
            EIfi_c = EpMod_teta * ((symase.Ht - 2 * symase.Tf - 2 * bc) ^ 3 * ((symase.Bf - 2 * bc - symase.Tw) / 12) - Is_y)

            'plastic resistance of the whole section in fire
            NfiplRd = NfiplRd_f + NfiplRd_w + NfiplRd_c + NfiplRd_s

            Dim NEd As Double = 1000 * LC.AxialForce

            CritereAxialFLS = NEd / NfiplRd

            'buckling criterion about yy axis
            phi_f = CDbl(CoefReducStif(period, 0))
            phi_w = CDbl(CoefReducStif(period, 1))
            phi_c = CDbl(CoefReducStif(period, 2))
            phi_s = CDbl(CoefReducStif(period, 3))

            EIfi_eff = phi_f * EIfi_f + phi_w * EIfi_w + phi_c * EIfi_c + phi_s * EIfi_s

            Dim Lcr As Double

            ' Simply supported members use the fire buckling length coefficient; all other support
            ' types use twice the length. For example, L = 4 m with a coefficient of 0.5 gives 2
            ' m.
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                Lcr = MyMember.Length * MyFire.BucklingLengthCoef
            Else
                Lcr = MyMember.Length * 2
            End If

            Dim NfiCr As Double = PI ^ 2 * EIfi_eff / Lcr ^ 2

            Dim NpllRk As Double
            ' When all three fire partial factors are 1 the design value already equals the
            ' characteristic one and is reused; otherwise the same four terms are summed again
            ' without dividing by the factors, so the slenderness always uses the unfactored
            ' resistance.
            If GammaMfi_steel = 1.0 AndAlso GammaMfi_conc = 1.0 AndAlso GammaMfi_bar = 1.0 Then
                NpllRk = NfiplRd
            Else
                NpllRk = 2 * symase.Bf * symase.Tf * fy_teta + symase.Tw * (symase.Ht - 2 * symase.Tf - 2 * hw_red) * fy_web + 0.86 * ((symase.Ht - 2 * symase.Tf - 2 * bc) * (symase.Bf - symase.Tw - 2 * bc) - Asbar) * fcMfi * ky_p_teta + Asbar * ky_u_teta * fskMfi
            End If

            Dim lamb As Double
            ' For example, NpllRk = 2e6 and NfiCr = 8e6 give lamb = 0.5.
            lamb = Sqrt(NpllRk / NfiCr)

            Dim Alpha As Double

            'imperfection factor rules from EN1994-1-2
            Alpha = ImperfectionFactor(3)

            Dim Phy As Double
            ' At lamb = 0.2 the Alpha term vanishes: Phy = 0.52, sqrt(0.2704 - 0.04) = 0.48, so
            ' ffi = 1/1.0 = 1. Below that the formula gives more than 1, and Min caps it at 1.
            Phy = 0.5 * (1 + Alpha * (lamb - 0.2) + lamb ^ 2)

            Dim ffi As Double
            ffi = Min(1 / (Phy + (Phy ^ 2 - lamb ^ 2) ^ 0.5), 1.0)

            Dim NRd_f As Double
            NRd_f = ffi * NfiplRd

            critereflexionyy = NEd / NRd_f

            ''''''------------'''''''''''''--------------'''''''''''''-------------
            ' Moment resistance
            ''''''------------'''''''''''''--------------'''''''''''''-------------

            Dim M_yy_ed As Double

            ' The larger magnitude of the extreme moments along the member, scaled by 1000 like
            ' the axial force.
            M_yy_ed = Max(Abs(LC.Mmax), Abs(LC.Mmin))
            M_yy_ed = 1000.0# * M_yy_ed

            Dim Mn_fct(10) As Double
            Dim indMn_fct(10) As Integer
            Dim EccSect(10) As Double

            Dim indb(10) As Short

            ' The interaction is checked only when a moment exists and the eccentricity M/N is no
            ' more than Ht/2. With NEd = 0 and a moment present, the division gives Infinity and
            ' the block is skipped.
            If Abs(M_yy_ed) > 0 AndAlso Abs(M_yy_ed / NEd) <= symase.Ht / 2 Then

                'eccentricity of the axial force
                Dim pi_d As Double = Abs(M_yy_ed / NEd)

                'initial imperfection
                Dim e0 As Double = MyMember.Length / 200

                ' These strengths use the normal-temperature partial factors GammaM0, Gammas and
                ' Gammac, not the fire factors.
                Dim fyd As Double = fypMfi / MyMember.Gamma.GammaM0
                Dim fsd As Double = fskMfi / MyMember.Gamma.Gammas
                Dim fcd As Double = fckMfi / MyMember.Gamma.Gammac

                'plastic design resistance at normal temperature
                Dim NRd_y As Double = 1000 * compSect.NplRd(MyMember, MyMember.Gamma.GammaM0, 0, 1, 0)
                Dim NcRd As Double = compSect.Ac * 0.85 * fcd

                'Moment resistance with N = 0
                PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, 0, 0, Mma, Mny0Rd)
                Mny0Rd *= 1000.0#

                PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, 0.0005 * NcRd, 0, Mma, MnyRd_half)
                MnyRd_half *= 1000.0#

                ' Fills Mn_fct, indMn_fct and EccSect and sets lambdalim through the ByRef
                ' argument; only Mn_fct(6) is read afterwards, to derive NyRd.
                FireLoadLevel_CompositeSection(MyMember, LC, I, MyMember.Length, Mn_fct, indMn_fct, EccSect, lambdalim)

                'effective stiffness for second order effects
                Dim Ecefff_comb As Double = MyMember.CompositeSection.Ecefff(MyMember, j_comb)
                Dim EIyeff_2nd As Double = 1000 * compSect.EIyeff(0.9, 0.5, Ecefff_comb)
                Dim NcrEff As Double = PI ^ 2 * EIyeff_2nd / MyMember.Length ^ 2

                ' wed and psi are taken over all sections from the first (0) to the last (iLC) of
                ' the load case.
                Dim iLC As Integer = LC.xSections.Count - 1

                Dim wed As Double = EquivalentUniformLoad_zz(LC, 0, iLC)
                PsiForLinearM(0, iLC, LC.MEd, med, psi)

                'equivalent moment factor
                Dim Beta_M_My As Double
                ' If the uniform-load moment wL^2/8 is negligible against med, or wed itself is
                ' negligible, the linear-moment factor 0.66+0.44*psi with a floor of 0.44 is used;
                ' otherwise the factor is 1. For example, psi = -1 gives 0.22, which is raised to
                ' 0.44, and psi = 1 gives 1.1.
                If Abs(med) > 0.00001 AndAlso Abs(wed) * MyMember.Length ^ 2 / 8 / Abs(med) < 0.00001 Then
                    Beta_M_My = Max(0.66 + 0.44 * psi, 0.44)
                ElseIf Abs(wed) <= 0.00001 Then
                    Beta_M_My = Max(0.66 + 0.44 * psi, 0.44)
                Else
                    Beta_M_My = 1.0#
                End If

                Dim kappa As Double

                ' Grades up to S355 take 0.9 and higher grades take 0.8; this factor scales Md in
                ' every comparison below.
                If IsNuanceLessOrEqual(MyMember.CompositeSection.Section, "S355") Then
                    kappa = 0.9
                Else
                    kappa = 0.8
                End If

                ' NyRd is the reference that caps NyRd_d and scales NRd_f further down.
                NyRd = NEd / Mn_fct(6)
                NyRd_d = NyRd

                ' The axial force search starts from half the concrete resistance.
                NyRd_d = NcRd / 2

                PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, 0.001 * NyRd_d, 0, Mma, Md)
                Md *= 1000.0#

                ' The amplification is never below 1. For example, Beta = 0.66 and N/Ncr = 0.2
                ' give 0.825, which is raised to 1.
                Dim kappaX As Double = Max(1.0#, Beta_M_My / (1 - NyRd_d / NcrEff))

                ' The second-order moment of the trial force applied at eccentricity pi_d plus the
                ' imperfection e0.
                Dim MEd_2nd As Double = kappaX * (pi_d + e0) * NyRd_d

                Dim UR_MNRd As Double

                ' A bisection looks for the N at which MEd_2nd equals kappa*Md. If the start value
                ' already matches, it is kept. If demand exceeds capacity, the search runs over
                ' [0, start]; otherwise over [start, NRd_y].
                If Not IsEqual(MEd_2nd / (kappa * Md), 1.0#) Then

                    Dim deltymin As Double
                    Dim deltymax As Double

                    If IsGreater(MEd_2nd / (kappa * Md), 1.0#) Then
                        deltymin = 0.0#
                        deltymax = NyRd_d
                    Else
                        deltymin = NyRd_d
                        deltymax = NRd_y
                    End If

                    ' The loop ends only through Exit Do, either on a match or when the bracket
                    ' has closed (deltymin/deltymax equal to 1).
                    Do

                        NyRd_d = 0.5 * (deltymin + deltymax)

                        kappaX = Max(1.0#, Beta_M_My / (1 - NyRd_d / NcrEff))

                        PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, 0.001 * NyRd_d, 0, Mma, Md)
                        Md *= 1000.0#

                        MEd_2nd = kappaX * (pi_d + e0) * NyRd_d

                        If IsEqual(MEd_2nd / (kappa * Md), 1.0#) OrElse IsEqual(deltymin / deltymax, 1.0) Then

                            UR_MNRd = Md / Mny0Rd
                            Exit Do

                        End If

                        ' When capacity is below demand the trial N is too high, so the upper
                        ' bound drops. For example, the bracket [0, 1000 kN] gives a midpoint of
                        ' 500, and if that fails the bracket becomes [0, 500].
                        If IsSmaller(kappa * Md / MEd_2nd, 1.0#) Then
                            deltymax = NyRd_d
                        Else
                            deltymin = NyRd_d
                        End If

                    Loop

                End If

                ' The force found is capped at NyRd, so the ratio below never exceeds 1.
                NyRd_d = Min(NyRd_d, NyRd)

                ' The fire buckling resistance is scaled by the same ratio. For example, NRd_f =
                ' 1500 kN with NyRd_d/NyRd = 0.8 gives 1200 kN.
                NfiyRd_d = NRd_f * (NyRd_d / NyRd)

                critereInteractionFLS = NEd / NfiyRd_d

            End If

            ' One combination per call, so these simply copy every non-negative ratio into Gamma.
            If CritereAxialFLS > Gamma(0) Then Gamma(0) = CritereAxialFLS
            If critereflexionyy > Gamma(1) Then Gamma(1) = critereflexionyy
            If critereInteractionFLS > Gamma(2) Then Gamma(2) = critereInteractionFLS

            ' Ratios left at -1 pass this test, so a case with no moment is judged on the axial
            ' and buckling ratios only.
            If CritereAxialFLS <= 1.0 AndAlso critereflexionyy <= 1.0 AndAlso critereInteractionFLS <= 1.0 Then
                CombFireSatisfied = True
            Else
                CombFireSatisfied = False
            End If

            ' Member maxima are updated when the combination passes, in Resistance mode, or at
            ' period 30 in the other mode even when it fails.
            If CombFireSatisfied Or CheckFire Or (CheckSteel And period = 30) Then

                For iG As Integer = 0 To 2

                    ' Only a strictly larger ratio replaces the stored maximum, so on a tie the
                    ' earlier combination and period are kept.
                    If Gamma(iG) > GammaFLS(iG) Then
                        'critere maximum for the member
                        If CheckFire OrElse (CheckSteel AndAlso (CombFireSatisfied OrElse period = 30)) Then

                            GammaFLS(iG) = Gamma(iG)

                            indcombFLS(iG) = I
                            EccSect(iG) = Gamma_fct(iG)
                            maxperiod = period
                            period_yy = maxperiod

                        End If
                    End If

                Next iG

                ' The yy outputs are refreshed on every update, so they always mirror GammaFLS and
                ' indcombFLS.
                indN_yy = indcombFLS(0)
                indb_yy = indcombFLS(1)
                indbMN_yy = indcombFLS(2)

                GammaN_yy = GammaFLS(0)
                Gammab_yy = GammaFLS(1)
                GammabMN_yy = GammaFLS(2)

            End If

            '-------------------------------------------
            '     Screen notes
            '-------------------------------------------

            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                ' The Perso level prints only when fire details are enabled and this combination
                ' is selected; Detailed and Intermediate always print.
                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                    SauteLigne()
                    AddLigneNDC("\TW2\G\U" & Bloc("SIMPLEMODEL") & " - " & Bloc("BUCKLINGY") & "\u\g")
                End If
            End If

            If NiveauNDC <> Enum_NiveauDetailNDC.None Then

                ' The same gate as the update of the maxima, so the printed values correspond to
                ' what may have been recorded.
                If CombFireSatisfied = True Or CheckFire Or (CheckSteel And period = 30) Then

                    ' Resistance mode details only combination i_comb1. The other mode details
                    ' passing combinations when I = i_comb1 or the period differs from i_period,
                    ' and every combination at period 30.
                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese AndAlso (NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected)) AndAlso _
                       ((I = i_comb1 AndAlso CheckFire) OrElse (CheckSteel AndAlso ((CombFireSatisfied AndAlso (I = i_comb1 OrElse period <> i_period)) OrElse period = 30))) Then

                        AddTitre(3, Bloc("FLANGESPARAMETERS") & comb)

                        ' The Intermediate level jumps past the intermediate values and prints
                        ' only each component's resistance, stiffness and coefficient.
                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Then GoTo suite4
                        AddLigneNDC(TABW2 & Bloc("TEMPERATURE") & "\T60\I\Sq\s\i\-o,t\=\T68 = " & Format(teta0, "00") & " °C")
                        AddLigneNDC(TABW2 & Bloc("COEFFICIENT") & "\T60\Ik\i\-t\=\T68 = " & Format(kE_t, "0.00"))
                        AddLigneNDC(TABW2 & Bloc("SECTIONFACTOR") & "\T60\IA\i\-m\=/ \IV\i\=\T68 = " & Format(b, "0.00") & " m\+-1\=")
                        AddLigneNDC(TABW2 & Bloc("AVERAGETEMP") & "\T60\I\Sq\s\i\-f,t\=\T68 = " & Format(teta, "00") & " °C")

                        ' Recomputed with the same arguments as for fy_teta, so the printed factor
                        ' matches the one used.
                        AddLigneNDC(TABW2 & Bloc("YIELDFACT") & "\T60\Ik\i\-y,\Sq\s\=\T68 = " & Format(FacteurReductionTemp(1, teta, option_Euro), "0.000"))
                        AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-ay,f,t\=\T68 = " & Format(fy_teta * 0.000001, "0.000") & " MPa")
                        AddLigneNDC(TABW2 & Bloc("YOUNGFACT") & "\T60\Ik\i\-E,\Sq\s\=\T68 = " & Format(FacteurReductionTemp(2, teta, option_Euro), "0.000"))
                        AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,f,t\=\T68 = " & Format(Ea_teta * 0.000001, "0.000") & " MPa")

suite4:
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,f\=\T68 = " & GetStringInUnit(NfiplRd_f * 0.001, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,f,y\=\T68 = " & Format(EIfi_f * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-f,\Sq\s\=\T68 = " & Format(phi_f, "0.0"))

                        ' web parameters

                        AddTitre(3, Bloc("WEBPARAMETERS") & comb)

                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Then GoTo suite5

                        AddLigneNDC(TABW2 & Bloc("DISTANCE") & "\T60\IH\i\-t\=\T68 = " & Format(hw * 1000, "00") & " mm")
                        AddLigneNDC(TABW2 & Bloc("HREDUCTION") & "\T60\Ih\i\-w,fi\=\T68 = " & Format(hw_red * 1000, "0.0") & " mm")

                        AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-ay,w,t\=\T68 = " & Format(fy_web * 0.000001, "0.000") & " MPa")
                        ' The unreduced E is printed because that is what EIfi_w uses.
                        AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,w\=\T68 = " & Format(E * 0.000001, "0.000") & " MPa")


suite5:
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,w\=\T68 = " & GetStringInUnit(NfiplRd_w * 0.001, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,w,y\=\T68 = " & Format(EIfi_w * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-w,\Sq\s\=\T68 = " & Format(phi_w, "0.0"))


                        ''''''------------'''''''''''''--------------'''''''''''''-------------
                        ' concrete parts
                        ''''''------------'''''''''''''--------------'''''''''''''-------------

                        AddTitre(3, Bloc("CONCRETEPARAMETERS") & comb)

                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Then GoTo suite6

                        AddLigneNDC(TABW2 & Bloc("SECTIONFACTOR") & "\T60\IA\i\-m\=/ \IV\i\=\T68 = " & Format(b, "0.00") & " m\+-1\=")
                        AddLigneNDC(TABW2 & Bloc("BREDUCTION") & "\T60\Ib\i\-c,fi\=\T68 = " & Format(bc * 1000, "0.0") & " mm")

                        AddLigneNDC(TABW2 & Bloc("AVERAGETEMP") & "\T60\I\Sq\s\i\-c,t\=\T68 = " & Format(tetaC, "00") & " °C")

                        AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-c,\Sq\s\=\T68 = " & Format(ky_p_teta, "0.000"))
                        ' Recomputes the same factor as ky_p_teta, applied to fcMfi.
                        AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-c,\Sq\s\=\T68 = " & Format(fcMfi * FacteurReductionTemp(5, tetaC, option_Euro) * 0.000001, "0.000") & " MPa")
                        ' The strain is printed in percent.
                        AddLigneNDC(TABW2 & Bloc("EPSCUTH") & "\T60\I\Se\i\s\-cu,\Sq\s\=\T68 = " & Format(epscu_teta * 100, "0.00") & " %")
                        AddLigneNDC(TABW2 & Bloc("SECANTYOUNG") & "\T60\IE\i\-c,sec,\Sq\s\=\T68 = " & Format(EpMod_teta * 0.000001, "0.000") & " MPa")

suite6:
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,c\=\T68 = " & GetStringInUnit(NfiplRd_c * 0.001, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,c,y\=\T68 = " & Format(EIfi_c * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-c,\Sq\s\=\T68 = " & Format(phi_c, "0.0"))

                        ' rebars parameters

                        AddTitre(3, Bloc("REBARSPARAMETERS") & comb)

                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Then GoTo suite7

                        ' dbarLfi was already converted to mm, so it is printed without scaling.
                        AddLigneNDC(TABW2 & Bloc("AVERAGEAXISDIST") & "\T60\Iu\i\=\T68 = " & Format(dbarLfi, "0.0") & " mm")
                        AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-y,t\=\T68 = " & Format(ky_u_teta, "0.000"))
                        AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-s,\Sq\s\=\T68 = " & Format(ky_u_teta * fskMfi * 0.000001, "0.000") & " MPa")
                        AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-E,t\=\T68 = " & Format(kE_u_teta, "0.000"))
                        AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-s,t\=\T68 = " & Format(kE_u_teta * E * 0.000001, "0.000") & " MPa")

suite7:
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,s\=\T68 = " & GetStringInUnit(NfiplRd_s * 0.001, Enum_TypeOfVariable.Force, True))
                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Then GoTo suite8
                        ' m^4 times 1e8 gives cm^4; the Intermediate level skips this line as
                        ' well.
                        AddLigneNDC(TABW2 & Bloc("INERTIA") & "\T60\II\i\-s,y\=\T68 = " & Format(Is_y * 10 ^ 8, "0.00") & " cm\+4\=")

suite8:
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,s,y\=\T68 = " & Format(EIfi_s * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-s,\Sq\s\=\T68 = " & Format(phi_s, "0.0"))

                        'compression and bending

                        AddTitre(3, Bloc("SUMMATION") & comb)
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd\=\T68 = " & GetStringInUnit(NfiplRd * 0.001, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,eff,y\=\T68 = " & Format(EIfi_eff * 0.001, "0.000") & " kN m\+2\=")
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & "\T60\Il\i\-\Sq\s,y\=\T68 = " & GetStringInUnit(Lcr, Enum_TypeOfVariable.Length, True))
                        AddLigneNDC(TABW2 & Bloc("EULERLOAD") & "\T60\IN\i\-fi,cr,y\=\T68 = " & Format(NfiCr * 0.001, "0.000") & " kN")
                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\I\Sl\s\i\-\Sq\s,y\=\T68 = " & Format(lamb, "0.000"))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGFACT") & "\T60\I\Sc\s\i\-y\=\T68 = " & Format(ffi, "0.00"))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGSTRENGTH") & "\T60\IN\i\-fi,y,Rd\=\T68 = " & GetStringInUnit(NRd_f * 0.001, Enum_TypeOfVariable.Force, True))

                    End If

                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then

                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then

                            ' The same pass, Resistance-mode or period 30 gate as above, applied
                            ' to the ratio lines.
                            If CombFireSatisfied = True Or CheckFire Or (CheckSteel And period = 30) Then
                                AddLigneNDC(TABW2 & Bloc("AXIAL") & "\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(CritereAxialFLS))
                                AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & "\T60\SG\s\-fi,b,y\=\T68" & CriteriaInNDC(critereflexionyy))
                                ' Lines on the eccentricity beyond Ht/2 replace the interaction
                                ' lines, because no interaction ratio was computed in that case.
                                If Abs(M_yy_ed) > 0.00001 Then

                                    If Abs(M_yy_ed / NEd) <= symase.Ht / 2 Then
                                        AddLigneNDC(TABW2 & Bloc("AMBIENTLOAD") & "\T60\IN\i\-y,Rd\=\T68 = " & GetStringInUnit(NyRd * 0.001, Enum_TypeOfVariable.Force, True))
                                        AddLigneNDC(TABW2 & Bloc("ECCENTRICLOAD") & "\T60\IN\i\-y,Rd,\Sd\s\=\T68 = " & GetStringInUnit(NyRd_d * 0.001, Enum_TypeOfVariable.Force, True))
                                        AddLigneNDC(TABW2 & Bloc("ECCENTRICFIRE") & "\T60\IN\i\-fi,y,Rd,\Sd\s\=\T68 = " & GetStringInUnit(NfiyRd_d * 0.001, Enum_TypeOfVariable.Force, True))
                                        AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & "\T60\SG\s\-fi,b,y,MN\=\T68" & CriteriaInNDC(critereInteractionFLS))
                                    Else
                                        AddLigneNDC("\TW2\G" & Bloc("EXCEQUIECC") & "\g")
                                    End If
                                End If

                                SauteLigne()

                                ' Pass: class OK in Resistance mode, otherwise "R<period>" is
                                ' verified. Failure in Resistance mode: the required class is not
                                ' verified. Failure at period 30 in the other mode: no fire class;
                                ' any other failing period prints no verdict.
                                If CombFireSatisfied Then
                                    If CheckFire Then
                                        AddLigneNDC("\TW2\G" & Bloc("FIRECLASSOK") & "\g")
                                    Else
                                        AddLigneNDC(TABW2 & Bloc("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc("ISVERIFIEDM"))
                                    End If
                                ElseIf CheckFire Then
                                    AddLigneNDC("\TW2\G" & Bloc("FIREREQUIRED") & " " & Bloc("ISNOTVERIFIEDM") & "\g")
                                ElseIf period = 30 Then
                                    AddLigneNDC("\TW2\G" & Bloc("NOFIRECLASS") & "\g")
                                End If
                            End If

                        End If

                    End If

                End If

            End If

        End If
    End Sub
End Module
