Option Strict Off
Option Explicit On

Imports Quavovik
Imports VB = Microsoft.VisualBasic

Partial Module Mod_Calculation

    ''' <summary>
    ''' Checks one fire combination of a partially encased column for one fire period and records
    ''' the worst ratios. It builds reduced strengths and stiffnesses for the flanges, web, concrete
    ''' and rebars from the period and the section factor, and sums them into a plastic resistance
    ''' and an effective stiffness. From these it derives the axial ratio and the buckling ratio.
    ''' When a moment is present and the eccentricity is within half the flange width, it also finds
    ''' an eccentric-load ratio by bisection. The ratios feed the ByRef arrays GammaFLS and
    ''' indcombFLS, which are shared across calls for every combination and period, and then the
    ''' report lines are written.
    ''' </summary>
    Public Sub FLSpartencaseCalChecking_zz(ByVal I As Integer, ByVal MyMember As cls_Member, ByVal lTableA3C As Boolean, ByVal MyFire As cls_Fire, ByVal period As Integer, ByVal i_comb1 As Integer, ByVal strcomb As String, ByRef GammaFLS() As Double, ByVal j_comb As Integer, ByRef indcombFLS() As Integer, ByRef maxperiod As Integer, ByRef CombFireSatisfied As Boolean, ByVal NiveauNDC As Mod_Declarations.Enum_NiveauDetailNDC, ByVal lOutOfRange As Boolean, ByVal i_period As Integer, ByRef period_zz As Integer, ByRef indN_zz As Integer, ByRef indb_zz As Integer, ByRef indbMN_zz As Integer, ByRef GammaN_zz As Double, ByRef Gammab_zz As Double, ByRef GammabMN_zz As Double, ByRef lambdalim As Boolean)

        Dim C_Rd_minus_MyV_Rd As Double
        Dim A_Rd_minus_MyV_Rd As Double
        Dim NfiRdEcc As Double
        Dim MbUy As Double
        Dim Pasdq As Double
        Dim MbUy_cr As Double
        Dim ValueA As Double
        Dim ValueP As Double
        Dim ResultTemp As Double

        Dim Arbar As Double
        Dim AS355 As Double
        Dim Bcfi As Double
        Dim YoungsModS As Double
        Dim EasT As Double
        Dim EacTsecmax As Double
        Dim Ic As Double
        Dim Iz As Double
        Dim IEmerger As Double
        Dim [Is] As Double
        Dim Iw As Double
        Dim epsUKc As Double
        Dim FykT As Double
        Dim FykweT As Double
        Dim FrC As Double
        Dim Fck As Double
        Dim Fsk As Double
        Dim FydT As Double
        Dim result_T As Double
        Dim result_U As Double
        Dim InForceFlex() As Double
        Dim GammaMfi_steel As Double
        Dim GammaMfi_concrete As Double
        Dim GammaMfi_reinforceingbars As Double
        Dim hwTextred As Double
        Dim hwTextc As Double
        Dim Ir As Double
        Dim Fkc As Double
        Dim Easis As Double
        Dim AmplitudeC As Double
        Dim Kfis As Double
        Dim lamdai As Double
        Dim CompoSection As cls_CompositeSection
        Dim LoadCase As cls_LoadCase
        Dim Section As cls_Section
        Dim Ncrit As Double
        Dim NplRkfi As Double
        Dim NplRdfi As Double
        Dim FalphaMMfi As Double
        Dim NEmerger As Double
        Dim NRdFi_s As Double
        Dim Nw As Double
        Dim NbfiRdz As Double
        Dim TheChoice As Integer
        ' TheChoice picks the set of reduction factors passed to FacteurReductionTemp: 0 when the
        ' member uses Eurocode recommended values, 1 for any other setting.
        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            TheChoice = 0
        Else
            TheChoice = 1
        End If
        Dim NplRdy As Double
        Dim AcrcultedEcef As Double
        Dim Kw As Double
        Dim dTrberBar As Double
        Dim KThetaf As Double
        Dim dLgbBar As Double
        Dim KThetas As Double
        Dim KThetaw As Double
        Dim lresultFire As Boolean
        Dim TitleFLS As String = ""
        LoadCase = Nothing
        Dim theta0 As Double
        Dim Thetac As Double
        Dim thetaT As Double
        Dim FirstChecking As Boolean
        Dim Drbar As Double
        Dim dbbar As Double
        Dim dmoy As Double
        Dim AverageResult() As Double
        Dim result_N As Double
        Dim j As Integer
        Dim TickSatisfied As Boolean
        Dim LocalCombinaison As cls_Combinaison

        ' The three ratio slots used below start at -1, so any computed ratio of zero or more
        ' replaces them; the remaining slots stay at -1.
        ReDim InForceFlex(12)
        For j = 0 To 12
            InForceFlex(j) = -1
        Next
        ReDim AverageResult(12)

        ' A ratio left at -1 means that check did not run; -1 still passes the <= 1 test further
        ' down, so a skipped eccentric check never fails the combination.
        result_N = -1
        result_T = -1
        result_U = -1

        ' Combinations that are unticked or carry no forces leave here, before CombFireSatisfied
        ' and the shared worst-ratio arrays are touched, so the caller keeps its previous values
        ' for them.
        TickSatisfied = MyMember.CombinaisonsELF(I).IsChecked
        If (TickSatisfied = True) Then
            If MyMember.CombinaisonsELF(I).CheckIfNoForces Then
                TickSatisfied = False
            End If
        End If

        If TickSatisfied = False Then Exit Sub

        ' lresultFire marks the mode where a required period is checked; FirstChecking is its
        ' opposite, the search for a fire class, and only that mode appends " R<period>" to the
        ' section titles.
        lresultFire = (MyFire.Options = Enum_FireDesignOptions.Resistance)

        FirstChecking = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)
        If FirstChecking = True Then
            TitleFLS = " " & Bloc("FOR") & " R" & period
        End If

        ' Assumed satisfied here; it is overwritten by the ratio test below, or set False on the
        ' slenderness exit.
        CombFireSatisfied = True

        LocalCombinaison = MyMember.CombinaisonsELF(I)

        LoadCase = LocalCombinaison.LoadCase

        ' Sections and internal forces must be built for this member before AxialForce, Mmax_zz,
        ' Mmin_zz, xSections and MEd_zz are read later on.
        LoadCase.SectionsDefinition(MyMember)
        LoadCase.InternalForces_zz(MyMember)

        CompoSection = MyMember.CompositeSection
        Section = CompoSection.Section

        AS355 = MassivetePartEncase(Section)

        With MyMember
            GammaMfi_steel = .Gamma.GammaMfi_steel
            GammaMfi_concrete = .Gamma.GammaMfi_concrete
            GammaMfi_reinforceingbars = .Gamma.GammaMfi_reinforcingbars
        End With

        ' The factor 1000 scales the yield strength into the units used throughout, the same units
        ' the report multiplies by 0.000001 to print MPa.
        FydT = 1000 * Section.LimiteFy

        YoungsModS = 2.1E+11

        ' The flange temperature grows linearly with the section factor: for example theta0 = 200
        ' and AmplitudeC = 5 with AS355 = 20 give thetaT = 300. Both coefficients come from
        ' Theta0tKt for this period, indices 0 and 1.
        theta0 = Theta0tKt(period, 0)
        AmplitudeC = Theta0tKt(period, 1)

        thetaT = theta0 + AmplitudeC * AS355

        'Stiffness coefficients of flanges, web, concrete and rebars
        KThetaf = CoefReducStif(period, 0)
        ' The four coefficients weight the flange, web, concrete and rebar stiffnesses when they
        ' are summed into Iz; the flange one, index 0, is read just above.
        KThetaw = CoefReducStif(period, 1)
        Kw = CoefReducStif(period, 2)
        KThetas = CoefReducStif(period, 3)

        ' Flange yield strength and modulus are reduced at thetaT with factor kinds 1 and 2 of
        ' FacteurReductionTemp.
        FykT = FydT * FacteurReductionTemp(1, thetaT, TheChoice)
        EasT = YoungsModS * FacteurReductionTemp(2, thetaT, TheChoice)
        'Flanges
        NEmerger = 2 * Section.Bf * Section.Tf * FykT / GammaMfi_steel
        ' Both flanges count. NEmerger is 2·Bf·Tf times the reduced strength over the partial
        ' factor, and IEmerger adds two Tf·Bf³/12 terms about the weak axis, hence the division by
        ' 6.
        IEmerger = EasT * Section.Tf * Section.Bf ^ 3 / 6

        'Web variables
        hwTextred = HwReduction(period)

        ' hwTextc is the depth removed at each end of the clear web, from the ratio of hwTextred
        ' to Ht. Example: hwTextred = 0.1, Ht = 0.4 and Tf = 0.02 give sqrt(1 - 0.04) ≈ 0.9798 and
        ' hwTextc = 0.5 × 0.36 × 0.0202 ≈ 0.0036, printed as 3.6 mm.
        hwTextc = 0.5 * (Section.Ht - 2 * Section.Tf) * (1 - Math.Sqrt(1 - 0.16 * (hwTextred / Section.Ht)))

        ' The same square root reduces the web strength, to about 0.98 × FydT in the example
        ' above; FydT enters here without any temperature factor.
        FykweT = FydT * Math.Sqrt(1 - 0.16 * (hwTextred / Section.Ht))

        ' Only the remaining web depth Ht - 2Tf - 2hwTextc carries load; Iw uses the unreduced
        ' YoungsModS and the web thickness cubed, giving the web's weak-axis stiffness.
        Nw = Section.Tw * (Section.Ht - 2 * Section.Tf - 2 * hwTextc) * FykweT / GammaMfi_steel
        Iw = YoungsModS * (Section.Ht - 2 * Section.Tf - 2 * hwTextc) * (Section.Tw ^ 3) / 12

        'Rebars variables
        dTrberBar = TransDiameters(CInt(CompoSection.ind_dTransBars))
        dLgbBar = LongDiameters(CInt(CompoSection.ind_dLongBars))

        ' Axis distances of the longitudinal bars in the two directions: ef or csy, plus the
        ' transverse bar diameter, plus half the longitudinal bar diameter.
        Drbar = CompoSection.ef + dTrberBar + dLgbBar / 2
        dbbar = CompoSection.csy + dTrberBar + dLgbBar / 2

        ' The total rebar area is the As_Ac ratio times the concrete area Ac.
        Arbar = CompoSection.As_Ac * CompoSection.Ac

        ' Four bars, each with its own circular inertia π·d⁴/64, plus a quarter of Arbar at lever
        ' arm Bf/2 - dbbar about the weak axis.
        Ir = 4 * (Math.PI * (dLgbBar ^ 4) / 64 + 1 / 4 * Arbar * (0.5 * Section.Bf - dbbar) ^ 2)

        ' dmoy is the geometric mean of the two axis distances; when they differ by more than
        ' 0.01, the larger is replaced by the smaller plus 0.01. Example: Drbar = 0.06 and dbbar =
        ' 0.04 give sqrt(0.04 × 0.05) ≈ 0.0447, which the factor 1000 turns into 44.7, printed in
        ' mm.
        dmoy = Math.Sqrt(Drbar * dbbar)

        If (Drbar - dbbar > 0.01) Then
            dmoy = Math.Sqrt(dbbar * (dbbar + 0.01))
        End If
        If (dbbar - Drbar > 0.01) Then
            dmoy = Math.Sqrt(Drbar * (Drbar + 0.01))
        End If

        dmoy = dmoy * 1000

        Fsk = 1000 * CompoSection.fsk
        ' Rebar strength and modulus factors depend on the period and the scaled dmoy; NRdFi_s and
        ' [Is] apply them to Fsk and to the ambient modulus YoungsModS.
        Kfis = FacteurReductionBar(period, 0, dmoy)
        Easis = FacteurReductionBar(period, 1, dmoy)

        NRdFi_s = Arbar * Kfis * Fsk / GammaMfi_reinforceingbars
        [Is] = Easis * YoungsModS * Ir

        'Concrete Variables
        Fck = 1000 * CompoSection.fck
        ' FrC is simply the scaled fck; the concrete partial factor is applied only in FalphaMMfi.
        FrC = Fck

        ' Bcfi is the concrete thickness removed from each exposed face; the concrete temperature
        ' Thetac depends on the period and the section factor.
        Bcfi = BcReduction(period, Section)
        Thetac = ConcreteTemp(period, AS355)

        Fkc = FacteurReductionTemp(5, Thetac, TheChoice)
        epsUKc = FacteurReductionTemp(6, Thetac, TheChoice)
        ' The secant modulus is the reduced strength divided by the strain, both factors coming
        ' from FacteurReductionTemp kinds 5 and 6 at Thetac.
        EacTsecmax = (FrC * Fkc) / epsUKc

        ' Concrete area between the flanges, shrunk by Bcfi on each side and net of the web and
        ' the rebars, times the reduced strength and 0.86, over the partial factor.
        FalphaMMfi = 0.86 * (((Section.Ht - 2 * Section.Tf - (2 * Bcfi)) * (Section.Bf - Section.Tw - (2 * Bcfi))) - Arbar) * FrC * Fkc / GammaMfi_concrete

        ' Ic subtracts Ir so the bars are not counted twice in the concrete stiffness; the web
        ' thickness cubed is taken out of the width term.
        Ic = EacTsecmax * ((Section.Ht - 2 * Section.Tf - (2 * Bcfi)) * ((Section.Bf - (2 * Bcfi)) ^ 3 - (Section.Tw) ^ 3) / 12 - Ir)

        ' The fire plastic resistance is the plain sum of the four parts' design resistances.
        NplRdfi = NEmerger + Nw + FalphaMMfi + NRdFi_s

        Dim a_ss As Double
        Dim Yi() As Double
        Dim Yipps() As Short
        Dim indceY() As Integer
        Dim KIi As Double
        Dim BuckLengthSupp As Double
        Dim MEd_y As Double
        ' MEd holds 1000 times the combination's axial force, on the same scale as the
        ' resistances, so result_N is the axial utilisation.
        Dim MEd As Double = 1000 * LoadCase.AxialForce
        result_N = MEd / NplRdfi

        ' The effective weak-axis stiffness is each part's EI times its stiffness coefficient for
        ' the period.
        Iz = KThetaf * IEmerger + KThetaw * Iw + Kw * Ic + KThetas * [Is]

        ' Simply supported members use the member length times the fire buckling coefficient;
        ' every other support type uses twice the length.
        Select Case MyMember.TypeOfSupport
            Case Is = Enum_TypeOfSupport.SimplySupported
                BuckLengthSupp = MyMember.Length * MyFire.BucklingLengthCoef
            Case Else
                BuckLengthSupp = MyMember.Length * 2
        End Select
        ' Nombre de Euler pour flambement flexion = pi2 * EIZ / L2
        Ncrit = Math.PI ^ 2 * Iz / (BuckLengthSupp ^ 2)

        ' With all three partial factors equal to 1, the design and characteristic resistances
        ' coincide and the sum is reused. Otherwise it is rebuilt term by term without the
        ' factors. The slenderness always uses this unfactored value.
        If (GammaMfi_steel = 1 And GammaMfi_concrete = 1 And GammaMfi_reinforceingbars = 1) Then
            NplRkfi = NplRdfi
        Else
            NplRkfi = 2 * Section.Bf * Section.Tf * FykT + Section.Tw * (Section.Ht - 2 * Section.Tf - 2 * hwTextc) * FykweT + 0.86 * (((Section.Ht - 2 * Section.Tf - (2 * Bcfi)) * (Section.Bf - Section.Tw - (2 * Bcfi))) - Arbar) * FrC * Fkc + Arbar * Kfis * Fsk
        End If
        lamdai = Math.Sqrt(NplRkfi / Ncrit)

        a_ss = ImperfectionFactor(3)

        ' Φ = 0.5(1 + α(λ - 0.2) + λ²) and χ = 1/(Φ + √(Φ² - λ²)), capped at 1. Example: λ = 0.5
        ' and α = 0.5 give Φ = 0.7, √0.24 ≈ 0.49 and χ ≈ 0.84.
        Dim FAi As Double = 0.5 * (1 + a_ss * (lamdai - 0.2) + lamdai ^ 2)
        KIi = Math.Min(1 / (FAi + (FAi ^ 2 - lamdai ^ 2) ^ 0.5), 1)
        NbfiRdz = KIi * NplRdfi

        ' result_T is the axial force over the fire buckling resistance about z.
        result_T = MEd / NbfiRdz

        ' The governing moment is the larger magnitude of Mmax_zz and Mmin_zz, scaled by 1000 like
        ' MEd.
        MEd_y = Math.Max(Math.Abs(LoadCase.Mmax_zz), Math.Abs(LoadCase.Mmin_zz))

        MEd_y = MEd_y * 1000

        ReDim Yi(10)
        ReDim indceY(10)
        Dim ycx(10) As Double
        ReDim Yipps(10)

        Dim values As Double
        Dim Cmy0 As Double
        Dim xinitial As Double
        Dim Ratio As Double
        Dim Bc As Double
        Dim EffStiffY As Double
        Dim Fckfi As Double
        Dim Fskfi As Double
        Dim fydfi As Double
        Dim mcritical1 As Double
        Dim NbUz As Double
        Dim AxialCalc As Double
        Dim testCmy0 As Integer
        Dim NcritEff As Double
        Dim teta_sup As Double
        Dim teta_inf As Double
        Dim UniformLoad As Double

        ' The eccentric check runs only with a nonzero moment and an eccentricity MEd_y/MEd no
        ' larger than half the flange width. With MEd = 0, Double division gives infinity, the
        ' test fails and result_U stays -1.
        If (Math.Abs(MEd_y) > 0) Then
            If (Math.Abs(MEd_y / MEd) <= Section.Bf / 2) Then
                Ratio = Math.Abs(MEd_y / MEd)

                ' The initial imperfection is the member length over 150, added to the load
                ' eccentricity Ratio.
                xinitial = MyMember.Length / 150

                ' These values use the ambient partial factors GammaM0, Gammas and Gammac, not the
                ' fire ones; NplRdy is the ambient plastic resistance and becomes the upper bound
                ' of the bisection.
                fydfi = FydT / MyMember.Gamma.GammaM0
                Fskfi = Fsk / MyMember.Gamma.Gammas
                Fckfi = Fck / MyMember.Gamma.Gammac
                NplRdy = 1000 * CompoSection.NplRd(MyMember, MyMember.Gamma.GammaM0, 0, 1, 0)

                AcrcultedEcef = CompoSection.Ac * 0.85 * Fckfi

                ' PartiallyEncasedSection_MzNVRd returns, through its last ByRef argument, a
                ' section value for the axial load given as its third argument. Loads go in
                ' multiplied by 0.001 and results come back multiplied by 1000. Here it is called
                ' at zero load and at half of AcrcultedEcef.
                PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, 0, 0, ResultTemp, C_Rd_minus_MyV_Rd)
                C_Rd_minus_MyV_Rd *= 1000
                PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, 0.0005 * AcrcultedEcef, 0, ResultTemp, A_Rd_minus_MyV_Rd)
                A_Rd_minus_MyV_Rd *= 1000

                ' FireLoadLevel_CompositeSection fills Yi, indceY and ycx and sets lambdalim; when
                ' lambdalim comes back False, the combination fails and the method leaves before
                ' any ratio is recorded or reported.
                FireLoadLevel_CompositeSection(MyMember, LoadCase, I, MyMember.Length, Yi, indceY, ycx, lambdalim)

                If Not lambdalim Then
                    CombFireSatisfied = False
                    Exit Sub
                End If
                ' The stiffness from Ecefff and EIzeff gives NcritEff over the full member length,
                ' which drives the amplification factor below.
                Bc = CompoSection.Ecefff(MyMember, j_comb)
                EffStiffY = 1000 * CompoSection.EIzeff(0.9, 0.5, Bc)
                NcritEff = Math.PI ^ 2 * EffStiffY / (MyMember.Length ^ 2)

                ' The equivalent uniform load and the end-moment ratio ValueP are taken between
                ' the first and last x-section of the load case.
                testCmy0 = LoadCase.xSections.Count - 1
                UniformLoad = EquivalentUniformLoad_zz(LoadCase, 0, testCmy0)
                PsiForLinearM(0, testCmy0, LoadCase.MEd_zz, ValueA, ValueP)
                ' Cmy0 = max(0.66 + 0.44·ValueP, 0.44) when end moments exist and the uniform-load
                ' moment q·L²/8 is negligible against them, or when neither is present; a
                ' non-negligible uniform load gives 1. Example: ValueP = 0.5 gives 0.88, and
                ' ValueP = -1 gives 0.44.
                If (Math.Abs(ValueA) > 0.00001 AndAlso Math.Abs(UniformLoad) * MyMember.Length ^ 2 / 8 / Math.Abs(ValueA) < 0.00001) Then
                    Cmy0 = Math.Max(0.66 + 0.44 * ValueP, 0.44)
                ElseIf Not (Math.Abs(UniformLoad) <= 0.00001) Then
                    Cmy0 = 1
                Else
                    Cmy0 = Math.Max(0.66 + 0.44 * ValueP, 0.44)
                End If
                ' values scales the section value in the comparison below: 0.9 when
                ' IsNuanceLessOrEqual reports the grade at or below S355, otherwise 0.8.
                If (IsNuanceLessOrEqual(MyMember.CompositeSection.Section, "S355")) Then
                    values = 0.9
                Else : values = 0.8
                End If
                mcritical1 = Math.Max(1, Cmy0 / (1 - MEd / NcritEff))
                Pasdq = 0
                ' MbUy divides the axial force by Yi(7) from FireLoadLevel_CompositeSection; it
                ' later caps Pasdq and is the denominator of the eccentric reduction.
                MbUy = MEd / Yi(7)
                Pasdq = AcrcultedEcef / 2
                PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, 0.001 * Pasdq, 0, ResultTemp, MbUy_cr)
                MbUy_cr *= 1000

                ' mcritical1 is Cmy0/(1 - Pasdq/NcritEff), never below 1; NbUz multiplies it by
                ' the eccentricity plus the imperfection and by the trial axial load Pasdq.
                mcritical1 = Math.Max(1, Cmy0 / (1 - (Pasdq / NcritEff)))

                NbUz = mcritical1 * (Ratio + xinitial) * Pasdq
                ' Bisection on the axial load. If NbUz exceeds values × MbUy_cr at the first
                ' trial, the answer lies between 0 and that trial; otherwise it lies between the
                ' trial and NplRdy.
                If Not (IsEqual(NbUz / (values * MbUy_cr), 1)) Then
                    If (IsGreater((NbUz / (values * MbUy_cr)), 1)) Then
                        teta_inf = 0
                        teta_sup = Pasdq
                    Else
                        teta_inf = Pasdq
                        teta_sup = NplRdy
                    End If
                    Do
                        ' Each pass takes the midpoint, recomputes the amplification and the
                        ' section value there, and compares again.
                        Pasdq = 1 / 2 * (teta_inf + teta_sup)

                        mcritical1 = Math.Max(1, Cmy0 / (1 - (Pasdq / NcritEff)))

                        PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, 0.001 * Pasdq, 0, ResultTemp, MbUy_cr)
                        MbUy_cr *= 1000

                        NbUz = mcritical1 * (Ratio + xinitial) * Pasdq

                        ' The loop ends when demand matches capacity within IsEqual's tolerance,
                        ' or when the two bounds have met.
                        If (IsEqual(NbUz / (values * MbUy_cr), 1) Or IsEqual(teta_inf / teta_sup, 1)) Then
                            AxialCalc = MbUy_cr / C_Rd_minus_MyV_Rd
                            Exit Do

                        End If
                        ' Capacity below demand means the trial load is too high, so the upper
                        ' bound drops; otherwise the lower bound rises.
                        If (IsSmaller(values * MbUy_cr / NbUz, 1)) Then
                            teta_sup = Pasdq
                        Else
                            teta_inf = Pasdq
                        End If
                    Loop While Not (IsEqual(NbUz / (values * MbUy_cr), 1))
                End If
                ' The eccentric resistance cannot exceed MbUy, and NfiRdEcc scales the fire
                ' buckling resistance by Pasdq/MbUy. Example: NbfiRdz = 1000, Pasdq = 600 and MbUy
                ' = 800 give 750; with MEd = 500, result_U ≈ 0.67.
                Pasdq = Math.Min(Pasdq, MbUy)
                NfiRdEcc = NbfiRdz * (Pasdq / MbUy)
                result_U = MEd / NfiRdEcc
            End If
        End If

        ' All three ratios must be at most 1, and a ratio left at -1 passes.
        If result_N <= 1 And result_T <= 1 And result_U <= 1 Then
            CombFireSatisfied = True
        Else
            CombFireSatisfied = False
        End If

        ' Ratios are kept in resistance mode, when the combination holds, or at period 30 even
        ' when it fails.
        If lresultFire = True Or CombFireSatisfied Or period = 30 Then
            If result_N > InForceFlex(0) Then InForceFlex(0) = result_N
            If result_T > InForceFlex(1) Then InForceFlex(1) = result_T
            If result_U > InForceFlex(2) Then InForceFlex(2) = result_U

        End If

        If (CombFireSatisfied Or lresultFire) Or (FirstChecking And period = 30) Then
            For j = 0 To 2

                If InForceFlex(j) > GammaFLS(j) Then
                    If lresultFire = True Or (FirstChecking = True And (CombFireSatisfied = True Or period = 30)) Then
                        GammaFLS(j) = InForceFlex(j)
                        indcombFLS(j) = I
                        ycx(j) = AverageResult(j)
                        maxperiod = period
                        period_zz = period
                    End If
                End If
            Next j
            ' With lOutOfRange set, the current worst ratios and their combination indices are
            ' also copied to the _zz outputs.
            If (lOutOfRange = True) Then
                indN_zz = indcombFLS(0)
                indb_zz = indcombFLS(1)
                indbMN_zz = indcombFLS(2)
                GammaN_zz = GammaFLS(0)
                Gammab_zz = GammaFLS(1)
                GammabMN_zz = GammaFLS(2)
            End If
        End If

        ' For the A3C table, NbfiRdz is written divided by 1000, undoing the scaling applied to
        ' the inputs.
        If lTableA3C Then
            LinesA3CR.Add("ERRORFIRE " & period & " = 0")
            LinesA3CR.Add("NFIZRD " & period & "    = " & Microsoft.VisualBasic.Format(NbfiRdz / 1000, "0.00"))
        End If

        ' With lOutOfRange, a subtitle for the simple-model buckling check is added under the same
        ' detail filter as the report: None and Synthese print nothing, and Perso prints only when
        ' fire details are on and this combination is selected.
        If lOutOfRange Then
            If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                        SauteLigne()
                        AddLigneNDC("\TW2\G\U" & Bloc("SIMPLEMODEL") & " - " & Bloc("BUCKLINGZ") & "\u\g")
                    End If
                End If
            End If
        End If

        ' Detailed parameters are printed for combination i_comb1 in resistance mode. In the class
        ' search they are printed when the combination holds and is either i_comb1 or in a period
        ' other than i_period, or at period 30.
        If NiveauNDC <> Enum_NiveauDetailNDC.None And (CombFireSatisfied = True Or lresultFire = True Or (FirstChecking = True And period = 30)) Then

            If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                    If (I = i_comb1 AndAlso lresultFire) OrElse (FirstChecking AndAlso ((CombFireSatisfied AndAlso (I = i_comb1 OrElse period <> i_period)) OrElse period = 30)) Then
                        If Not lOutOfRange Then
                            If lresultFire Then
                                AddTitre(2, Bloc("MEMBERRESISTANCE"))
                            End If
                        End If

                        AddTitre(3, Bloc("FLANGESPARAMETERS") & TitleFLS)
                        ' Intermediaire detail skips the temperature, factor and modulus lines but
                        ' keeps resistances, stiffnesses and coefficients.
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("TEMPERATURE") & "\T60\I\Sq\s\i\-o,t\=\T68 = " & Microsoft.VisualBasic.Format(theta0, "00") & " °C")
                            AddLigneNDC(TABW2 & Bloc("COEFFICIENT") & "\T60\Ik\i\-t\=\T68 = " & Microsoft.VisualBasic.Format(AmplitudeC, "0.00"))
                            AddLigneNDC(TABW2 & Bloc("SECTIONFACTOR") & "\T60\IA\i\-m\=/ \IV\i\=\T68 = " & Microsoft.VisualBasic.Format(AS355, "0.00") & " m\+-1\=")
                            AddLigneNDC(TABW2 & Bloc("AVERAGETEMP") & "\T60\I\Sq\s\i\-f,t\=\T68 = " & Microsoft.VisualBasic.Format(thetaT, "00") & " °C")
                            AddLigneNDC(TABW2 & Bloc("YIELDFACT") & "\T60\Ik\i\-y,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(FacteurReductionTemp(1, thetaT, TheChoice), "0.000"))
                            ' Printed values undo the internal scaling: stresses are multiplied by
                            ' 0.000001 for MPa, and stiffnesses and forces by 0.001.
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-ay,f,t\=\T68 = " & Microsoft.VisualBasic.Format(FykT * 0.000001, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("YOUNGFACT") & "\T60\Ik\i\-E,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(FacteurReductionTemp(2, thetaT, TheChoice), "0.000"))
                            AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,f,t\=\T68 = " & Microsoft.VisualBasic.Format(EasT * 0.000001, "0.000") & " MPa")
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,f\=\T68 = " & GetStringInUnit(NEmerger * 0.001, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,f,z\=\T68 = " & Microsoft.VisualBasic.Format(IEmerger * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-f,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(KThetaf, "0.0"))

                        AddTitre(3, Bloc("WEBPARAMETERS") & TitleFLS)
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            ' hwTextred and hwTextc are shown multiplied by 1000, in mm.
                            AddLigneNDC(TABW2 & Bloc("DISTANCE") & "\T60\IH\i\-t\=\T68 = " & Microsoft.VisualBasic.Format(hwTextred * 1000, "00") & " mm")
                            AddLigneNDC(TABW2 & Bloc("HREDUCTION") & "\T60\Ih\i\-w,fi\=\T68 = " & Microsoft.VisualBasic.Format(hwTextc * 1000, "0.0") & " mm")
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-ay,w,t\=\T68 = " & Microsoft.VisualBasic.Format(FykweT * 0.000001, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,w\=\T68 = " & Microsoft.VisualBasic.Format(YoungsModS * 0.000001, "0.000") & " MPa")
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,w\=\T68 = " & GetStringInUnit(Nw * 0.001, Enum_TypeOfVariable.Force, True))

                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,w,z\=\T68 = " & Microsoft.VisualBasic.Format(Iw * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-w,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(KThetaw, "0.0"))

                        AddTitre(3, Bloc("CONCRETEPARAMETERS") & TitleFLS)
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("SECTIONFACTOR") & "\T60\IA\i\-m\=/ \IV\i\=\T68 = " & Microsoft.VisualBasic.Format(AS355, "0.00") & " m\+-1\=")
                            AddLigneNDC(TABW2 & Bloc("BREDUCTION") & "\T60\Ib\i\-c,fi\=\T68 = " & Microsoft.VisualBasic.Format(Bcfi * 1000, "0.0") & " mm")
                            AddLigneNDC(TABW2 & Bloc("AVERAGETEMP") & "\T60\I\Sq\s\i\-c,t\=\T68 = " & Microsoft.VisualBasic.Format(Thetac, "00") & " °C")
                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-c,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(Fkc, "0.000"))
                            ' The stress is FrC times the same kind-5 factor at Thetac that
                            ' produced Fkc.
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-c,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(FrC * FacteurReductionTemp(5, Thetac, TheChoice) * 0.000001, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("EPSCUTH") & "\T60\I\Se\i\s\-cu,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(epsUKc * 100, "0.00") & " %")
                            AddLigneNDC(TABW2 & Bloc("SECANTYOUNG") & "\T60\IE\i\-c,sec,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(EacTsecmax * 0.000001, "0.000") & " MPa")
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,c\=\T68 = " & GetStringInUnit(FalphaMMfi * 0.001, Enum_TypeOfVariable.Force, True))
                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,c,z\=\T68 = " & Microsoft.VisualBasic.Format(Ic * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-c,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(Kw, "0.0"))

                        AddTitre(3, Bloc("REBARSPARAMETERS") & TitleFLS)
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            AddLigneNDC(TABW2 & Bloc("AVERAGEAXISDIST") & "\T60\Iu\i\=\T68 = " & Microsoft.VisualBasic.Format(dmoy, "0.0") & " mm")
                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-y,t\=\T68 = " & Microsoft.VisualBasic.Format(Kfis, "0.000"))
                            AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\If\i\-s,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(Kfis * Fsk * 0.000001, "0.000") & " MPa")
                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-E,t\=\T68 = " & Microsoft.VisualBasic.Format(Easis, "0.000"))
                            AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-s,t\=\T68 = " & Microsoft.VisualBasic.Format(Easis * YoungsModS * 0.000001, "0.000") & " MPa")
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,s\=\T68 = " & GetStringInUnit(NRdFi_s * 0.001, Enum_TypeOfVariable.Force, True))
                        If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                            ' Ir is shown multiplied by 100000000 in cm⁴, so it is held in m⁴.
                            AddLigneNDC(TABW2 & Bloc("INERTIA") & "\T60\II\i\-s,z\=\T68 = " & Microsoft.VisualBasic.Format(Ir * 100000000, "0.00") & " cm\+4\=")
                        End If

                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,s,z\=\T68 = " & Microsoft.VisualBasic.Format([Is] * 0.001, "0.000") & " kN m\+2\=")
                        AddLigneNDC(TABW2 & Bloc("STIFFCOEFFICIENT") & "\T60\I\Sf\s\i\-s,\Sq\s\=\T68 = " & Microsoft.VisualBasic.Format(KThetas, "0.0"))

                        AddTitre(3, Bloc("SUMMATION") & TitleFLS)
                        AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd\=\T68 = " & GetStringInUnit(NplRdfi * 0.001, Enum_TypeOfVariable.Force, True))

                        AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,eff,z\=\T68 = " & Microsoft.VisualBasic.Format(Iz * 0.001, "0.000") & " kN m\+2\=")
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & "\T60\Il\i\-\Sq\s,z\=\T68 = " & GetStringInUnit(BuckLengthSupp, Enum_TypeOfVariable.Length, True))
                        AddLigneNDC(TABW2 & Bloc("EULERLOAD") & "\T60\IN\i\-fi,cr,z\=\T68 = " & Microsoft.VisualBasic.Format(Ncrit * 0.001, "0.000") & " kN")
                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\I\Sl\s\i\-\Sq\s,z\=\T68 = " & Microsoft.VisualBasic.Format(lamdai, "0.000"))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGFACT") & "\T60\I\Sc\s\i\-z\=\T68 = " & Microsoft.VisualBasic.Format(KIi, "0.00"))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGSTRENGTH") & "\T60\IN\i\-fi,z,Rd\=\T68 = " & GetStringInUnit(NbfiRdz * 0.001, Enum_TypeOfVariable.Force, True))

                        If Not (lOutOfRange) Then
                            If lresultFire = True Then
                                AddTitre(2, Bloc("FLSVERIFICATIONS"))
                            End If
                        End If

                    End If
                End If
            End If

            ' The verification lines follow the same detail filter, and the same condition on
            ' satisfied, resistance mode or period 30, as the recording step.
            If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then

                    If CombFireSatisfied = True Or lresultFire = True Or (FirstChecking = True And period = 30) Then
                        If Not lOutOfRange Then
                            If lresultFire = True Then
                                AddTitre(3, Bloc("COMBINATION").ToUpper & ": " & strcomb)
                            End If
                        End If

                        AddLigneNDC(TABW2 & Bloc("AXIAL") & "\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(result_N))
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & "\T60\SG\s\-fi,b,z\=\T68" & CriteriaInNDC(result_T))
                        ' The eccentric lines appear for a moment above 0.00001 within half the
                        ' flange width; past that limit only the EXCEQUIECC message is written and
                        ' no eccentric ratio is shown.
                        If Math.Abs(MEd_y) > 0.00001 Then
                            If (Math.Abs(MEd_y) / MEd <= Section.Bf / 2) Then
                                AddLigneNDC(TABW2 & Bloc("AMBIENTLOAD") & "\T60\IN\i\-z,Rd\=\T68 = " & GetStringInUnit(MbUy * 0.001, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TABW2 & Bloc("ECCENTRICLOAD") & "\T60\IN\i\-z,Rd,\Sd\s\=\T68 = " & GetStringInUnit(Pasdq * 0.001, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TABW2 & Bloc("ECCENTRICFIRE") & "\T60\IN\i\-fi,z,Rd,\Sd\s\=\T68 = " & GetStringInUnit(NfiRdEcc * 0.001, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & "\T60\SG\s\-fi,b,z,MN\=\T68" & CriteriaInNDC(result_U))
                            Else
                                AddLigneNDC("\TW2\G" & Bloc("EXCEQUIECC") & "\g")
                            End If
                        End If

                        SauteLigne()

                        ' The closing message confirms the class or "R<period> verified" when
                        ' satisfied. Otherwise it reports the required-period failure in
                        ' resistance mode, or no class at all when the search fails even at period
                        ' 30.
                        If CombFireSatisfied Then
                            If lresultFire = True Then
                                AddLigneNDC("\TW2\G" & Bloc("FIRECLASSOK") & "\g")
                            Else
                                AddLigneNDC(TABW2 & Bloc("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc("ISVERIFIEDM"))
                            End If
                        Else
                            If lresultFire = True Then
                                AddLigneNDC("\TW2\G" & Bloc("FIREREQUIRED") & " " & Bloc("ISNOTVERIFIEDM") & "\g")
                            Else
                                If period = 30 Then
                                    AddLigneNDC("\TW2\G" & Bloc("NOFIRECLASS") & "\g")
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If lOutOfRange = False Then
                If I = j_comb Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                            AddTitre(2, Bloc("SYNTHESIS"))
                            LinesA3CR.Add("FLS VERIFICATIONS")
                            If Math.Abs(GammaFLS(0)) > 0.00001 Then
                                AddLigneNDC(TABW2 & Bloc("AXIAL") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(0)).Name & ")\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(GammaFLS(0)))
                                LinesA3CR.Add("  GAMMAFIN           = " & GetStringInUnit(GammaFLS(0), Enum_TypeOfVariable.None, False))
                            End If
                            If Math.Abs(GammaFLS(1)) > 0.00001 Then
                                AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(1)).Name & ")\T60\SG\s\-fi,b,z\=\T68" & CriteriaInNDC(GammaFLS(1)))
                                LinesA3CR.Add("  GAMMAFIBZ          = " & GetStringInUnit(GammaFLS(1), Enum_TypeOfVariable.None, False))
                            End If
                            ' GammaFLS(2) must also exceed -1, the value result_U keeps when the
                            ' eccentric check is skipped.
                            If (GammaFLS(2) > -1 And Math.Abs(GammaFLS(2)) > 0.00001) Then
                                AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(2)).Name & ")\T60\SG\s\-fi,b,z,MN\=\T68" & CriteriaInNDC(GammaFLS(2)))
                                LinesA3CR.Add("  GAMMAFIBZMN        = " & GetStringInUnit(GammaFLS(2), Enum_TypeOfVariable.None, False))
                            End If

                        End If
                    End If
                End If
            End If
        End If

    End Sub

End Module
