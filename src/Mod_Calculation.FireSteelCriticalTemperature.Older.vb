Partial Module Mod_Calculation
    ' Vérifie la section sous sollicitations combinées de flexion et de compression axiale (situation d'incendie)
    Public Sub FLSsteelCritical(ByVal I As Integer, ByVal MyMember As cls_Member, ByVal MySection As cls_Section, ByVal MyFire As cls_Fire, ByVal TempF As Double, ByRef CombFireSatisfied As Boolean, ByVal NiveauNDC As Enum_NiveauDetailNDC, ByRef GammaFLS() As Double, ByVal i_comb1 As Integer, ByRef indcombFLS() As Integer, ByRef xsection() As Double)
        Dim MyLoadCase As cls_LoadCase
        Dim Aeff, Cmy0 As Double
        Dim indEnd As Integer
        Dim kappa1, kappa2, lambdabar_0, lambdabar_0lim, lambdabar_yfi, lambdabar_zfi, MEdReduced, MPsi, NbfiRd, NcrT, phi_y, phi_z, psi As Double
        Dim Weff_ySup, Weff_yInf, Weff_zSup, Weff_zInf, Weff_y, Weff_z, W As Double
        Dim alpha_LT, aLT, betaLT As Double
        Dim BetaMy(), BetaMLT() As Double
        Dim Buckling_LT, Buckling_yy, Buckling_zz As Enum_BucklingCurves
        Dim C1(), C2() As Double
        Dim SectionClass As Short
        Dim CmLT(), Cmy() As Double
        Dim Cmy0Seg, CmySeg As Double
        Dim Cmz() As Double
        Dim Cmz0 As Double
        Dim Cyy(), Cyz(), Czy(), Czz() As Double
        Dim Epsilon, Epsilon085, EpsilonY As Double
        Dim SupportYYLimited, SupportLTLimited, SupportZZLimited As Boolean
        Dim Kc_LT(), PsiLT() As Double
        Dim fyb As Double
        ' N, V, M, N+M and M+V ratio arrays are indexed by key point. RatioNb, RatioMb and the two
        ' interaction arrays are sized the same way but are written by segment index, so only
        ' their first few entries are ever filled.
        Dim RatioNb(), RatioInteractionY(), RatioInteractionZ(), RatioMax(), RatioMb(), RatioM(), RatioNM(), RatioMV(), RatioN(), RatioV() As Double
        ' Thirteen slots that pair with RatioMax and the caller's xsection array. Slots 0 to 4
        ' receive a position along the member, and slots 6 to 8 receive a segment index.
        Dim xRatioMax(12) As Double
        Dim indSegment, indNextRestraint, indStart As Integer
        Dim chi_min() As Double
        Dim chi_minMember, chi_w As Double
        Dim chi_LTfi(), chi_yfiTab(), chi_zfiTab() As Double
        Dim chi_yfi, chi_zfi As Double
        Dim k_LTfi(), k_yfi(), k_zfi(), k_yy(), k_yz(), k_zy(), k_zz() As Double
        Dim kyTheta, kETheta, kp02Theta As Double
        Dim lambdabar_LT0, lambdabar_max, lambdabar_w As Double
        Dim lambdabar_LT(), lambdabar_LTfi() As Double
        Dim lambda_yTab(), lambdabar_yTab(), lambdabar_yfiTab() As Double
        Dim lambda_zTab(), lambdabar_zTab(), lambdabar_zfiTab() As Double
        Dim lambda_y, lambdabar_y, lambda_z, lambdabar_z As Double
        Dim Lcr, Lcr_y, Lcr_z As Double
        Dim Lcr_yTab(), Lcr_zTab() As Double
        Dim NExceedsNcrT, NExceedsNcrY, NExceedsNcrZ As Boolean
        Dim MEdMax, VEd, MbfiRd, McRd, MEdSection, MfiRd As Double
        Dim Mcr() As Double
        Dim mu_LT(), mu_y(), mu_z() As Double
        Dim MVfiRd, MVRd, MyEd, MzEd As Double
        Dim nbComb As Integer
        Dim NcrTTab(), Ncr_y(), Ncr_z() As Double
        Dim NEd, NfiRd, nRatio, NRd As Double
        Dim indRecommended As Integer
        Dim phi_LT(), phi_yTab(), phi_zTab(), PsiSeg() As Double
        Dim rho As Double
        Dim CombinationText As String
        Dim VbwRd, VEdSection, VplRd As Double
        ' Declared as Object, so the shear ratio divisions that use it are resolved at run time
        ' through late binding rather than as Double arithmetic.
        Dim VfiRd As Object
        Dim Deflection, Wratio_y, Wratio_z As Double
        Dim alpha_y, alpha_z, alphaFire As Double
        Dim iSec, iRatio, iCoef, iSeg, iKey, iPoint As Integer
        Dim BetaMpsi, BetaMQ, M1, M2, MQmax, MQ, qEq, xMax, DeltaM, Mopp As Double
        Dim AtRestraint As Boolean
        Dim BetaMpsi_y, BetaMQ_y, DeltaM_y, M1_y, M2_y, MQmax_y, MQ_y, qEq_y, xMax_y, Mopp_y As Double
        Dim BetaMpsi_LT, qEq_LT, BetaMQ_LT, DeltaM_LT, M1_LT, M2_LT, MQmax_LT, MQ_LT, xMax_LT, Mopp_LT As Double
        Dim Mcr0, DeltaW As Double

        'Partial Safety Factor
        Dim psf As strucCoefficientsPartiels
        ' psf supplies the ambient factors GammaM0 and GammaM1 and the fire factor GammaMfi_steel.
        ' Every resistance below is built from these three values.
        psf = MyMember.Gamma

        ' Calcul de fy en fonction de l'épaisseur de la section (acier laminé à chaud)
        fyb = MySection.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(MySection.Tw, MySection.Tf))

        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            indRecommended = 0
        Else
            indRecommended = 1
        End If
        ' Reduction factors are picked by index: 1 for kyTheta, 2 for kETheta, 3 for kp02Theta.
        ' The last argument is 0 for Eurocode recommended values and 1 for any other choice.
        kyTheta = FacteurReductionTemp(1, TempF, indRecommended)
        ' kETheta is not read here. It is fetched inside the combination block, before any
        ' slenderness is scaled to temperature.
        kp02Theta = FacteurReductionTemp(3, TempF, indRecommended)
        ' The constant 235000 expresses 235 in the same units as fyb. For example, fyb = 355000
        ' gives Epsilon = 0.814.
        Epsilon = Math.Sqrt(235000 / fyb)
        Epsilon085 = 0.85 * Epsilon
        ' Aeff and the four effective moduli come back by reference. They are used only on the
        ' class 4 paths for the area, the moduli and the buckling checks.
        MySection.SectionEfficace(MyMember.ECFactors.SteelStandard, Aeff, Weff_ySup, Weff_yInf, Weff_zSup, Weff_zInf)
        ' The smaller of the two fibre moduli governs each axis.
        Weff_y = Math.Min(Weff_ySup, Weff_yInf)
        Weff_z = Math.Min(Weff_zSup, Weff_zInf)
        ' Thirteen entries, indices 0 to 12, matching the GammaFLS slots that receive the maxima
        ' at the end.
        ReDim RatioMax(12)

        lambdabar_w = MySection.Hw / (86.4 * MySection.Tw * Epsilon)
        ' Web slenderness below 0.83 takes the member's Eta factor. For example, Hw = 0.5, Tw =
        ' 0.008 and Epsilon = 0.814 give 0.5 / 0.5626 = 0.889, which is above 0.83, so chi_w =
        ' 0.83 / 0.889 = 0.934.
        If lambdabar_w < 0.83 Then
            chi_w = MyMember.ECFactors.Eta
        Else
            chi_w = 0.83 / lambdabar_w
        End If
        ' Web shear buckling resistance, computed with GammaM1 rather than GammaM0 and kept at
        ' ambient strength, with no temperature factor.
        VbwRd = chi_w * fyb * MySection.Hw * MySection.Tw / (Math.Sqrt(3) * psf.GammaM1)

        ' The fire buckling coefficient applies only to simply supported members. For example,
        ' Length = 6 with BucklingLengthCoef = 0.7 gives Lcr = 4.2, while any other support type
        ' gives 12.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            Lcr = MyMember.Length * MyFire.BucklingLengthCoef
        Else
            ' Every support type other than simply supported takes twice the member length,
            ' without the fire buckling coefficient.
            Lcr = MyMember.Length * 2
        End If

        ' Exactly one of the three modes is true: continuous restraint, more than two discrete
        ' restraint points, or neither, in which case the whole member is checked as one length.
        SupportYYLimited = MyMember.LateralRestraints.IsContinue AndAlso MyFire.lIntermediateRestraints
        SupportLTLimited = Not SupportYYLimited AndAlso MyMember.LateralRestraints.xSections.Count > 2 AndAlso MyFire.lIntermediateRestraints
        SupportZZLimited = Not SupportYYLimited AndAlso Not SupportLTLimited

        ' Single-length modes keep one entry per array. Ncr is computed from the bending axis, and
        ' the continuously restrained axis gets a tiny length so that its critical force is huge.
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Lcr_yTab(0)
            ReDim Lcr_zTab(0)
            ReDim Ncr_y(0)
            ReDim Ncr_z(0)
            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                Lcr_y = Lcr
                ' Euler critical force pi^2 * E * I / Lcr^2 with E = 210000000. For example, I =
                ' 1e-4 and Lcr = 5 give about 8290.
                Ncr_y(0) = Math.PI ^ 2 * 210000000.0 * MySection.Iyy / Lcr_y ^ 2
                If SupportYYLimited Then
                    ' A near-zero length makes Ncr_z enormous, so buckling about the continuously
                    ' restrained axis can never govern.
                    Lcr_z = 0.000001
                Else
                    Lcr_z = Lcr
                End If
                Ncr_z(0) = Math.PI ^ 2 * 210000000.0 * MySection.Izz / Lcr_z ^ 2
            Else
                If SupportYYLimited Then
                    Lcr_y = 0.000001
                Else
                    Lcr_y = Lcr
                End If
                Ncr_y(0) = Math.PI ^ 2 * 210000000.0 * MySection.Iyy / Lcr_y ^ 2
                Lcr_z = Lcr
                Ncr_z(0) = Math.PI ^ 2 * 210000000.0 * MySection.Izz / Lcr_z ^ 2
            End If
            ' Geometric slenderness L / i for the single entry. The relative slenderness arrays
            ' sized here are filled later, inside the compression block.
            ReDim lambda_yTab(0)
            lambda_yTab(0) = Lcr_y / MySection.iy
            ReDim lambdabar_yTab(0)
            ReDim lambdabar_yfiTab(0)
            ReDim lambda_zTab(0)
            lambda_zTab(0) = Lcr_zTab(0) / MySection.iz
            ReDim lambdabar_zTab(0)
            ReDim lambdabar_zfiTab(0)
        Else
            ' Per-segment arrays need one entry per gap between consecutive restraint points. For
            ' example, 4 points give 3 segments with indices 0 to 2, hence the upper bound Count -
            ' 2.
            ReDim Lcr_yTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambda_yTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_yTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_yfiTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Ncr_y(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Lcr_zTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambda_zTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_zTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_zfiTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Ncr_z(MyMember.LateralRestraints.xSections.Count - 2)
            ' In discrete-restraint mode entry 0 starts with the whole-member length. Per-segment
            ' lengths, slendernesses and critical forces are overwritten later, first in the
            ' compression block and then segment by segment in the key-point loop.
            Lcr_yTab(0) = Lcr
            Lcr_zTab(0) = Lcr
            Lcr_y = Lcr_yTab(0)
            Lcr_z = Lcr_zTab(0)
            Ncr_y(0) = Math.PI ^ 2 * 210000000.0 * MySection.Iyy / Lcr_yTab(0) ^ 2
            Ncr_z(0) = Math.PI ^ 2 * 210000000.0 * MySection.Izz / Lcr_zTab(0) ^ 2
        End If

        ' The two flexural curves and the lateral-torsional curve feed ImperfectionFactor only on
        ' the class 4 path without Eurocode recommended values. Every other path uses 0.65 *
        ' Epsilon.
        Buckling_yy = BucklingCurves_yy(MySection)
        Buckling_zz = BucklingCurves_zz(MySection)
        Buckling_LT = LateralTorsionalBuckling(MyMember.ECFactors.BucklingM, MySection)

        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim phi_LT(0)
            ReDim chi_LTfi(0)
            ReDim lambdabar_yfiTab(0)
            ReDim lambdabar_zfiTab(0)
            ReDim phi_yTab(0)
            ReDim phi_zTab(0)
            ReDim chi_yfiTab(0)
            ReDim chi_zfiTab(0)
            ReDim chi_min(0)
        Else
            ReDim phi_LT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim chi_LTfi(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_yfiTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_zfiTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim phi_yTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim phi_zTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim chi_yfiTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim chi_zfiTab(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim chi_min(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Mcr(0)
            ReDim C1(0)
            ReDim C2(0)
            ReDim lambdabar_LT(0)
            ReDim lambdabar_LTfi(0)
        Else
            ReDim Mcr(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim C1(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim C2(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_LT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim lambdabar_LTfi(MyMember.LateralRestraints.xSections.Count - 2)
        End If

        ' Defaults are 0.4 and 0.75. With national annex values betaLT becomes 1, and
        ' lambdabar_LT0 depends on the clause and the section range. For example, a non-PRS
        ' section with Bf = 0.2 and Ht = 0.4 gives 0.2 + 0.1 * 0.5 = 0.25, while a PRS section
        ' gives 0.3 * 0.5 = 0.15.
        lambdabar_LT0 = 0.4
        betaLT = 0.75
        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.NationalAnnexe Then
            betaLT = 1
            If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                lambdabar_LT0 = 0.2
            ElseIf MySection.Gamme = "PRS" Then
                lambdabar_LT0 = 0.3 * MySection.Bf / MySection.Ht
            Else
                lambdabar_LT0 = 0.2 + 0.1 * MySection.Bf / MySection.Ht
            End If
        End If

        ' Every coefficient array from here down is sized with the same rule: one entry in the
        ' single-length modes, and one per gap between restraints otherwise. After ReDim every
        ' entry is zero until assigned.
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim PsiSeg(0)
            ReDim PsiLT(0)
            ReDim Kc_LT(0)
        Else
            ReDim PsiSeg(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim PsiLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Kc_LT(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim mu_y(0)
        Else
            ReDim mu_y(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim mu_z(0)
        Else
            ReDim mu_z(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim mu_LT(0)
        Else
            ReDim mu_LT(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        ' In the single-length modes a finite NcrT exists before any per-segment value is
        ' computed.
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim NcrTTab(0)
            NcrT = 1000000.0
            NcrTTab(0) = 1000000.0
        Else
            ReDim NcrTTab(MyMember.LateralRestraints.xSections.Count - 2)
        End If

        ' The plastic-to-elastic modulus ratio per axis is capped at 1.5. For example, Wply =
        ' 0.00125 and Wely = 0.001 give 1.25, while a ratio of 1.7 becomes 1.5.
        Wratio_y = Math.Min(MySection.Wply / MySection.Wely, 1.5)
        Wratio_z = Math.Min(MySection.Wplz / MySection.Welz, 1.5)
        ' aLT is clamped at zero so that it is never negative when It exceeds Iyy.
        aLT = Math.Max(1 - MySection.It / MySection.Iyy, 0)
        ' Cmz0 stays 1 unless the class 4 path without recommended values recomputes it for
        ' bending about zz.
        Cmz0 = 1

        ' Because these arrays are ReDim'd fresh on each call, any interaction factor that is
        ' skipped for a segment reads as zero rather than as a value left over from a previous
        ' call.
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim BetaMy(0)
        Else
            ReDim BetaMy(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim BetaMLT(0)
        Else
            ReDim BetaMLT(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_yfi(0)
        Else
            ReDim k_yfi(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_zfi(0)
        Else
            ReDim k_zfi(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Cyy(0)
        Else
            ReDim Cyy(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Cyz(0)
        Else
            ReDim Cyz(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Czy(0)
        Else
            ReDim Czy(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Czz(0)
        Else
            ReDim Czz(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Cmy(0)
        Else
            ReDim Cmy(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim Cmz(0)
        Else
            ReDim Cmz(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim CmLT(0)
        Else
            ReDim CmLT(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_yy(0)
        Else
            ReDim k_yy(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_yz(0)
        Else
            ReDim k_yz(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_zy(0)
        Else
            ReDim k_zy(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_zz(0)
        Else
            ReDim k_zz(MyMember.LateralRestraints.xSections.Count - 2)
        End If
        If SupportYYLimited OrElse SupportZZLimited Then
            ReDim k_LTfi(0)
        Else
            ReDim k_LTfi(MyMember.LateralRestraints.xSections.Count - 2)
        End If

        ' The critical-force flags start false, so the mu, Cmy0 and interaction formulas run
        ' unless a later comparison finds NEd above a critical force. After they are set, the
        ' flags keep their values for the rest of the combination.
        NExceedsNcrZ = False
        NExceedsNcrY = False
        NExceedsNcrT = False
        CombinationText = String.Empty
        ' nbComb counts the combinations handled in this call. It is the only input to the
        ' page-break test below.
        nbComb = 0
        MyLoadCase = Nothing

        ' An unchecked combination leaves CombFireSatisfied and all output arrays untouched.
        If MyMember.CombinaisonsELF(I).IsChecked Then
            ' The flag starts true and is only ever ANDed with check results below.
            CombFireSatisfied = True
            ' The load case stored on the combination carries the key points, forces, moments and
            ' deflections that everything below reads.
            MyLoadCase = MyMember.CombinaisonsELF(I).LoadCase
            ' These calls fill the key points, forces and deflections that the arrays below are
            ' sized from. Deflections use the stiffness about the bending axis.
            MyLoadCase.SectionsDefinition(MyMember)
            MyLoadCase.InternalForces(MyMember)
            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                MyLoadCase.Deflections(MyMember, 210000000.0 * MySection.Iyy)
            Else
                MyLoadCase.Deflections(MyMember, 210000000.0 * MySection.Izz)
            End If
            nbComb = nbComb + 1
            ' Arrays have one slot per key point, indices 0 to Count - 1. They are re-created for
            ' each checked combination, so no ratio carries over from another call.
            ReDim RatioN(MyLoadCase.xSections.Count - 1)
            ReDim RatioV(MyLoadCase.xSections.Count - 1)
            ReDim RatioM(MyLoadCase.xSections.Count - 1)
            ReDim RatioNM(MyLoadCase.xSections.Count - 1)
            ReDim RatioMV(MyLoadCase.xSections.Count - 1)
            ReDim RatioNb(MyLoadCase.xSections.Count - 1)
            ReDim RatioMb(MyLoadCase.xSections.Count - 1)
            ReDim RatioInteractionY(MyLoadCase.xSections.Count - 1)
            ReDim RatioInteractionZ(MyLoadCase.xSections.Count - 1)
            ' Every ratio starts at -1 so that any computed ratio, which is never negative, beats
            ' it in the maxima below. A check that is never evaluated for a point or segment keeps
            ' -1 and still passes the "<= 1" tests.
            For iSec = 0 To MyLoadCase.xSections.Count - 1
                RatioN(iSec) = -1
                RatioV(iSec) = -1
                RatioM(iSec) = -1
                RatioNM(iSec) = -1
                RatioMV(iSec) = -1
                RatioNb(iSec) = -1
                RatioMb(iSec) = -1
                RatioInteractionY(iSec) = -1
                RatioInteractionZ(iSec) = -1
            Next
            ' Slots 0 to 4 hold the cross-section checks (N, V, M, N+M, M+V) with their positions.
            ' Slots 5 to 8 hold buckling, lateral-torsional buckling and the two interaction
            ' ratios, and slots 6 to 8 record a segment index rather than a position.
            For iRatio = 0 To 12
                ' RatioMax uses the same -1 floor as the point arrays. A slot that no check
                ' reaches stays at -1 and cannot raise the caller's maximum.
                RatioMax(iRatio) = -1
                xRatioMax(iRatio) = 0
            Next

            If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Or NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                ' The text is built only at intermediate or detailed level. For example,
                ' Coefficients = {1, 0.5} with BasicLiveLoad = 1 and notation Q gives "Name =
                ' G+0.50Q".
                CombinationText = MyMember.CombinaisonsELF(I).Name & " = "
                ' The factor is compared after rounding to two decimals, so any value that shows
                ' as 1.00 prints a bare "G".
                If Format(MyMember.CombinaisonsELF(I).Coefficients(0), "0.00") <> Format(1, "0.00") Then
                    ' Only the permanent-load factor is written through GetStringInUnit with no
                    ' unit. Every other factor is written with the fixed "0.00" format.
                    CombinationText &= Mod_Tools.GetStringInUnit(MyMember.CombinaisonsELF(I).Coefficients(0), Enum_TypeOfVariable.None, False)
                End If
                CombinationText &= "G"
                ' The basic live load is written right after G, and the loop below skips it so it
                ' is not written twice. Zero coefficients are left out.
                If MyMember.CombinaisonsELF(I).Coefficients.GetUpperBound(0) > 0 Then
                    If Math.Abs(MyMember.CombinaisonsELF(I).Coefficients(MyMember.CombinaisonsELF(I).BasicLiveLoad)) > 0 Then
                        CombinationText &= "+"
                        If Format(MyMember.CombinaisonsELF(I).Coefficients(MyMember.CombinaisonsELF(I).BasicLiveLoad), "0.00") <> Format(1, "0.00") Then
                            CombinationText &= Format(MyMember.CombinaisonsELF(I).Coefficients(MyMember.CombinaisonsELF(I).BasicLiveLoad), "0.00")
                        End If
                        CombinationText &= MyMember.LoadCases(MyMember.CombinaisonsELF(I).BasicLiveLoad).Notation
                    End If
                    ' The loop starts at 1 because index 0 is the permanent load already written
                    ' as G.
                    For iCoef = 1 To MyMember.CombinaisonsELF(I).Coefficients.GetUpperBound(0)
                        If Not (iCoef = MyMember.CombinaisonsELF(I).BasicLiveLoad) And Math.Abs(MyMember.CombinaisonsELF(I).Coefficients(iCoef)) > 0 Then
                            CombinationText &= "+"
                            If Format(MyMember.CombinaisonsELF(I).Coefficients(iCoef), "0.00") <> Format(1, "0.00") Then
                                CombinationText &= Format(MyMember.CombinaisonsELF(I).Coefficients(iCoef), "0.00")
                            End If
                            CombinationText &= MyMember.LoadCases(iCoef).Notation
                        End If
                    Next
                End If
                ' A page break is requested only after more than one combination has been counted
                ' in this call, and only at a level that prints.
                If nbComb > 1 AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    Mod_CalculationSheet.SautePage()
                End If
            End If

            ' One axial force is used for the whole member. It is the same at every key point and
            ' in every segment below.
            NEd = MyLoadCase.AxialForce
            ' Shear and moment are the larger magnitudes of the envelope extremes. The moment is
            ' assigned to the axis named by BendingAxis, and the other axis gets zero.
            VEd = Math.Max(Math.Abs(MyLoadCase.Vmax), Math.Abs(MyLoadCase.Vmin))
            MEdMax = Math.Max(Math.Abs(MyLoadCase.Mmax), Math.Abs(MyLoadCase.Mmin))
            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                MyEd = MEdMax
                MzEd = 0
            Else
                MzEd = MEdMax
                MyEd = 0
            End If
            ' psf is re-read from the member for each combination, so all resistances below use
            ' the current partial factors.
            psf = MyMember.Gamma
            ' The segment index restarts at 0 for each combination, and the key-point loop then
            ' moves it forward.
            indSegment = 0
            ' The class depends on this combination's forces, so every resistance below is chosen
            ' per combination.
            SectionClass = ClassifySectionfi(MyMember, NEd, MEdMax, MySection)
            ' kETheta is index 2 of FacteurReductionTemp. It must be set before the slenderness
            ' scaling below, which divides by it.
            kETheta = FacteurReductionTemp(2, TempF, indRecommended)
            ' Class 1 to 3 sections, or any class with Eurocode recommended values, use the fire
            ' imperfection factor 0.65 * Epsilon for all three buckling modes. For example, fyb =
            ' 355000 gives Epsilon = 0.814 and alpha = 0.529. Class 4 with other values uses the
            ' ambient curves' factors instead.
            If SectionClass < 4 OrElse indRecommended = 0 Then
                ' kyTheta and kp02Theta are re-read with the same TempF and indRecommended as at
                ' the top of the method.
                kyTheta = FacteurReductionTemp(1, TempF, indRecommended)
                kp02Theta = FacteurReductionTemp(3, TempF, indRecommended)
                alphaFire = 0.65 * Epsilon
                alpha_y = alphaFire
                alpha_z = alphaFire
                alpha_LT = alphaFire
            Else
                kp02Theta = FacteurReductionTemp(3, TempF, indRecommended)
                alpha_y = ImperfectionFactor(Buckling_yy)
                alpha_z = ImperfectionFactor(Buckling_zz)
                alpha_LT = ImperfectionFactor(Buckling_LT)
            End If

            ' A positive NEd is treated as compression. Only then may the class 4 effective area
            ' apply and the buckling checks run. Tension always uses the gross area.
            If NEd >= 0 Then
                If SectionClass < 4 Then
                    ' For example, Area = 0.01, fyb = 355000 and GammaM0 = 1 give NRd = 3550. A
                    ' class 4 section with Aeff = 0.008 gives 2840.
                    NRd = MySection.Area * fyb / psf.GammaM0
                Else
                    NRd = Aeff * fyb / psf.GammaM0
                End If
            Else
                NRd = MySection.Area * fyb / psf.GammaM0
                ' The GammaM0 in NRd cancels here, leaving kyTheta * A * fyb / GammaMfi_steel.
                NfiRd = kyTheta * NRd * psf.GammaM0 / psf.GammaMfi_steel
            End If

            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                ' Bending about yy uses the shear area for a load parallel to z, with Eta passed
                ' in. Bending about zz uses Avy. The bending resistance follows the class: plastic
                ' for 1 and 2, elastic for 3, effective for 4.
                VplRd = MySection.Avz(MyMember.ECFactors.Eta) * fyb / Math.Sqrt(3) / psf.GammaM0
                Select Case SectionClass
                    Case 1, 2
                        McRd = MySection.Wply * fyb / psf.GammaM0
                    Case 3
                        McRd = MySection.Wely * fyb / psf.GammaM0
                    Case Else
                        McRd = Weff_y * fyb / psf.GammaM0
                End Select
            Else
                VplRd = MySection.Avy * fyb / Math.Sqrt(3) / psf.GammaM0
                Select Case SectionClass
                    Case 1, 2
                        McRd = MySection.Wplz * fyb / psf.GammaM0
                    Case 3
                        McRd = MySection.Welz * fyb / psf.GammaM0
                    Case Else
                        McRd = Weff_z * fyb / psf.GammaM0
                End Select
            End If
            ' Multiplying by GammaM0 removes the ambient partial factor before the fire factor
            ' GammaMfi_steel is applied.
            VfiRd = kyTheta * VplRd * psf.GammaM0 / psf.GammaMfi_steel

            ' Class 1 to 3 scale by kyTheta. Class 4 scales by kp02Theta, and the kappa adaptation
            ' is applied only when the class is below 4 or recommended values are used.
            If SectionClass < 4 OrElse indRecommended = 0 Then
                If SectionClass < 4 Then
                    MfiRd = kyTheta * McRd * psf.GammaM0 / psf.GammaMfi_steel
                Else
                    MfiRd = kp02Theta * McRd * psf.GammaM0 / psf.GammaMfi_steel
                End If
                ' kappa1 is 1 for four-sided exposure, 0.7 when lNotThickness is set, and 0.85
                ' otherwise. These values are also reused by the shear-reduced moment at each
                ' section.
                If MyFire.FireExposure = Enum_FireExposure.FourSides Then
                    kappa1 = 1
                ElseIf MyFire.lNotThickness Then
                    kappa1 = 0.7
                Else
                    kappa1 = 0.85
                End If
                kappa2 = 1
                ' Dividing by kappa1 * kappa2 can raise the resistance, so the result is capped at
                ' the unreduced value. For example, kyTheta = 1 with kappa1 = 0.7 gives 1.43,
                ' which is capped at 1. kyTheta = 0.6 with kappa1 = 0.85 gives 0.706, which stays.
                MfiRd = Math.Min(McRd * psf.GammaM0 / psf.GammaMfi_steel, MfiRd / (kappa1 * kappa2))
            Else
                MfiRd = kp02Theta * McRd * psf.GammaM0 / psf.GammaMfi_steel
            End If

            ' Compression below 1e-6 counts as zero, so no buckling or interaction check is made
            ' and RatioNb keeps -1.
            If NEd > 0.000001 Then
                ' Class 1 to 3, or recommended values, take slenderness as L / i over the
                ' reference slenderness. The class 4 path without recommended values uses
                ' sqrt(Aeff * fyb / Ncr).
                If SectionClass < 4 OrElse indRecommended = 0 Then
                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        lambda_y = Lcr_y / MySection.iy
                        ' The denominator is the reference slenderness pi * sqrt(E / fy) written
                        ' with Epsilon. It is about 93.9 * Epsilon with E = 210000000 and fy in
                        ' the same units as 235000. For example, Lcr = 5 and i = 0.04 give lambda
                        ' = 125 and a relative slenderness of 1.33 when Epsilon = 1.
                        lambdabar_y = lambda_y / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                        ' The ambient slenderness is scaled by sqrt(kyTheta / kETheta) to the
                        ' steel temperature.
                        lambdabar_yfi = lambdabar_y * Math.Sqrt(kyTheta / kETheta)
                        lambdabar_yTab(0) = lambdabar_y
                        lambdabar_yfiTab(0) = lambdabar_yfi
                        ' Without any restraint the out-of-plane axis uses the single length Lcr.
                        ' With discrete restraints each segment uses its restraint spacing. For
                        ' example, restraints at 0, 2 and 5 give lengths 2 and 3.
                        If SupportZZLimited Then
                            lambda_z = Lcr_z / MySection.iz
                            lambdabar_z = lambda_z / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                            lambdabar_zfi = lambdabar_z * Math.Sqrt(kyTheta / kETheta)
                        ElseIf Not SupportYYLimited Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                Lcr_zTab(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1) - MyMember.LateralRestraints.xSections(iSeg)
                                lambda_zTab(iSeg) = Lcr_zTab(iSeg) / MySection.iz
                                lambdabar_zTab(iSeg) = lambda_zTab(iSeg) / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                                lambdabar_zfiTab(iSeg) = lambdabar_zTab(iSeg) * Math.Sqrt(kyTheta / kETheta)
                            Next
                        End If
                    Else
                        If SupportZZLimited Then
                            lambda_y = Lcr_y / MySection.iy
                            lambdabar_y = lambda_y / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                            lambdabar_yfi = lambdabar_y * Math.Sqrt(kyTheta / kETheta)
                        ElseIf Not SupportYYLimited Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                Lcr_yTab(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1) - MyMember.LateralRestraints.xSections(iSeg)
                                lambda_yTab(iSeg) = Lcr_yTab(iSeg) / MySection.iy
                                lambdabar_yTab(iSeg) = lambda_yTab(iSeg) / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                                lambdabar_yfiTab(iSeg) = lambdabar_yTab(iSeg) * Math.Sqrt(kyTheta / kETheta)
                            Next
                        End If
                        lambda_z = Lcr_z / MySection.iz
                        lambdabar_z = lambda_z / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                        lambdabar_zfi = lambdabar_z * Math.Sqrt(kyTheta / kETheta)
                    End If
                ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' For example, Aeff = 0.008, fyb = 355000 and Ncr_y = 2840 give sqrt(2840 /
                    ' 2840) = 1.0. This path scales by sqrt(kp02Theta / kETheta) instead of
                    ' kyTheta.
                    lambdabar_y = Math.Sqrt(Aeff * fyb / Ncr_y(0))
                    lambdabar_yfi = lambdabar_y * Math.Sqrt(kp02Theta / kETheta)
                    lambdabar_yTab(0) = lambdabar_y
                    lambdabar_yfiTab(0) = lambdabar_yfi
                    If SupportZZLimited Then
                        lambdabar_z = Math.Sqrt(Aeff * fyb / Ncr_z(0))
                        lambdabar_zfi = lambdabar_z * Math.Sqrt(kp02Theta / kETheta)
                    ElseIf Not SupportYYLimited Then
                        For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            Lcr_zTab(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1) - MyMember.LateralRestraints.xSections(iSeg)
                            Ncr_z(iSeg) = Math.PI ^ 2 * 210000000.0 * MySection.Izz / Lcr_zTab(iSeg) ^ 2
                            lambdabar_zTab(iSeg) = Math.Sqrt(Aeff * fyb / Ncr_z(iSeg))
                            lambdabar_zfiTab(iSeg) = lambdabar_zTab(iSeg) * Math.Sqrt(kp02Theta / kETheta)
                        Next
                    End If
                Else
                    If SupportZZLimited Then
                        lambdabar_y = Math.Sqrt(Aeff * fyb / Ncr_y(0))
                        lambdabar_yfi = lambdabar_y * Math.Sqrt(kp02Theta / kETheta)
                    ElseIf Not SupportYYLimited Then
                        For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            Lcr_yTab(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1) - MyMember.LateralRestraints.xSections(iSeg)
                            Ncr_y(iSeg) = Math.PI ^ 2 * 210000000.0 * MySection.Iyy / Lcr_yTab(iSeg) ^ 2
                            lambdabar_yTab(iSeg) = Math.Sqrt(Aeff * fyb / Ncr_y(iSeg))
                            lambdabar_yfiTab(iSeg) = lambdabar_yTab(iSeg) * Math.Sqrt(kp02Theta / kETheta)
                        Next
                    End If
                    lambdabar_z = Math.Sqrt(Aeff * fyb / Ncr_z(0))
                    lambdabar_zfi = lambdabar_z * Math.Sqrt(kp02Theta / kETheta)
                End If

                ' phi is built from the fire slenderness. The recommended or class 1 to 3 branch
                ' has no 0.2 plateau, while the class 4 path without recommended values subtracts
                ' 0.2.
                If SectionClass < 4 OrElse indRecommended = 0 Then
                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        phi_y = (1 + alpha_y * lambdabar_yfi + lambdabar_yfi ^ 2) / 2
                        If SupportZZLimited Then
                            phi_z = (1 + alpha_z * lambdabar_zfi + lambdabar_zfi ^ 2) / 2
                        ElseIf Not SupportYYLimited Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                phi_zTab(iSeg) = (1 + alpha_z * lambdabar_zfiTab(iSeg) + lambdabar_zfiTab(iSeg) ^ 2) / 2
                            Next
                        End If
                    Else
                        If SupportZZLimited Then
                            phi_y = (1 + alpha_z * lambdabar_yfi + lambdabar_yfi ^ 2) / 2
                        ElseIf Not SupportYYLimited Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                phi_yTab(iSeg) = (1 + alpha_y * lambdabar_yfiTab(iSeg) + lambdabar_yfiTab(iSeg) ^ 2) / 2
                            Next
                        End If
                        phi_z = (1 + alpha_y * lambdabar_zfi + lambdabar_zfi ^ 2) / 2
                    End If
                ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' This branch keeps the ambient 0.2 plateau in phi, while the fire branch
                    ' above has no plateau term.
                    phi_y = (1 + alpha_y * (lambdabar_yfi - 0.2) + lambdabar_yfi ^ 2) / 2
                    If SupportZZLimited Then
                        phi_z = (1 + alpha_z * (lambdabar_zfi - 0.2) + lambdabar_zfi ^ 2) / 2
                    ElseIf Not SupportYYLimited Then
                        For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            phi_zTab(iSeg) = (1 + alpha_z * (lambdabar_zfiTab(iSeg) - 0.2) + lambdabar_zfiTab(iSeg) ^ 2) / 2
                        Next
                    End If
                Else
                    If SupportZZLimited Then
                        phi_y = (1 + alpha_y * (lambdabar_yfi - 0.2) + lambdabar_yfi ^ 2) / 2
                    ElseIf Not SupportYYLimited Then
                        For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            phi_yTab(iSeg) = (1 + alpha_y * (lambdabar_yfiTab(iSeg) - 0.2) + lambdabar_yfiTab(iSeg) ^ 2) / 2
                        Next
                    End If
                    phi_z = (1 + alpha_z * (lambdabar_zfi - 0.2) + lambdabar_zfi ^ 2) / 2
                End If

                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' The reduction factor is capped at 1. For example, lambdabar = 1.0 with alpha
                    ' = 0.53 gives phi = 1.265 and chi = 1 / (1.265 + sqrt(1.600 - 1)) = 0.490.
                    chi_yfi = Math.Min(1 / (phi_y + Math.Sqrt(phi_y ^ 2 - lambdabar_yfi ^ 2)), 1)
                    chi_yfiTab(0) = chi_yfi
                    If SupportZZLimited Then
                        chi_zfi = Math.Min(1 / (phi_z + Math.Sqrt(phi_z ^ 2 - lambdabar_zfi ^ 2)), 1)
                    ElseIf Not SupportYYLimited Then
                        ' The member value is the smallest of the segment values, so the weakest
                        ' segment governs.
                        chi_zfi = 1
                        For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            chi_zfiTab(iSeg) = Math.Min(1 / (phi_zTab(iSeg) + Math.Sqrt(phi_zTab(iSeg) ^ 2 - lambdabar_zfiTab(iSeg) ^ 2)), 1)
                            chi_zfi = Math.Min(chi_zfi, chi_zfiTab(iSeg))
                        Next
                    Else
                        ' Under continuous restraint the out-of-plane reduction factor is set to
                        ' 1, so only the in-plane axis can reduce the buckling resistance.
                        Lcr_yTab(0) = Lcr_y
                        chi_zfiTab(0) = 1
                        chi_zfi = 1
                    End If
                Else
                    If SupportZZLimited Then
                        chi_yfi = Math.Min(1 / (phi_y + Math.Sqrt(phi_y ^ 2 - lambdabar_yfi ^ 2)), 1)
                    ElseIf Not SupportYYLimited Then
                        chi_yfi = 1
                        For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            chi_yfiTab(iSeg) = Math.Min(1 / (phi_yTab(iSeg) + Math.Sqrt(phi_yTab(iSeg) ^ 2 - lambdabar_yfiTab(iSeg) ^ 2)), 1)
                            chi_yfi = Math.Min(chi_yfi, chi_yfiTab(iSeg))
                        Next
                    Else
                        Lcr_zTab(0) = Lcr_z
                        chi_yfiTab(0) = 1
                        chi_yfi = 1
                    End If
                    chi_zfi = Math.Min(1 / (phi_z + Math.Sqrt(phi_z ^ 2 - lambdabar_zfi ^ 2)), 1)
                    chi_zfiTab(0) = chi_zfi
                End If
                ' Axial buckling resistance uses the weaker of the two axes.
                chi_minMember = Math.Min(chi_yfi, chi_zfi)
                ' For example, chi = 0.49, Area = 0.01, kyTheta = 0.5, fyb = 355000 and
                ' GammaMfi_steel = 1 give NbfiRd = 869.75. Class 4 uses Aeff and kp02Theta
                ' instead.
                If SectionClass < 4 Then
                    NbfiRd = chi_minMember * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel
                Else
                    NbfiRd = chi_minMember * Aeff * kp02Theta * fyb / psf.GammaMfi_steel
                End If

                ' Only the in-plane critical force at index 0 is compared here. Under continuous
                ' restraint no comparison is made, so both flags stay false.
                If Not SupportYYLimited Then
                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        NExceedsNcrY = NEd > Ncr_y(0)
                    Else
                        NExceedsNcrZ = NEd > Ncr_z(0)
                    End If
                End If
                ' The axial resistance is rescaled from GammaM0 to GammaM1. For example, NRd =
                ' 3550 with both factors equal to 1 and NEd = 1000 gives 0.282.
                nRatio = NEd / (NRd * psf.GammaM0 / psf.GammaM1)
                If Not NExceedsNcrY AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' For example, NEd / Ncr_y = 0.2 with chi = 0.5 gives mu_y = 0.8 / 0.9 =
                    ' 0.889. This value at index 0 later feeds k_yy on the class 4 path.
                    mu_y(0) = (1 - NEd / Ncr_y(0)) / (1 - chi_yfi * NEd / Ncr_y(0))
                End If
                If Not NExceedsNcrZ AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                    mu_z(0) = (1 - NEd / Ncr_z(0)) / (1 - chi_zfi * NEd / Ncr_z(0))
                End If
                ' psi is the end-moment ratio over the whole member, from the first to the last
                ' key point.
                PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MPsi, psi)

                If SectionClass < 4 OrElse indRecommended = 0 Then
                    ' The linear-moment factor is 1.1 for psi = 1 and 2.5 for psi = -1.
                    BetaMpsi = 1.8 - 0.7 * psi
                    ' M1 is the end moment of larger magnitude.
                    If Math.Abs(MyLoadCase.MEd(0)) > Math.Abs(MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)) Then
                        M1 = MyLoadCase.MEd(0)
                        ' M2 is the other end moment. psi relates the two ends through
                        ' PsiForLinearM above.
                        M2 = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                    Else
                        M1 = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                        M2 = MyLoadCase.MEd(0)
                    End If
                    ' The equivalent uniform load over the whole member, from the first to the
                    ' last key point, is taken as a magnitude, so its sign does not matter.
                    qEq = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                    ' The simply supported span moment of the equivalent uniform load. For
                    ' example, q = 10 and L = 6 give 45.
                    MQ = qEq * MyMember.Length ^ 2 / 8
                    BetaMQ = 1.3
                    If Not NExceedsNcrY Then
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            ' The linear part of the moment runs from M1 at x = 0 to psi * M1 at x
                            ' = Length, and xMax depends on qEq.
                            xMax = MyMember.Length - 2 / qEq * (M1 * (1 - psi) / MyMember.Length)
                            MQmax = 0.5 * qEq * (MyMember.Length * xMax - 0.5 * xMax ^ 2) + M1 * (1 - (1 - psi) * xMax / MyMember.Length)
                        Else
                            xMax = MyMember.Length - 2 / qEq * (M1 * (1 - psi) / MyMember.Length)
                            MQmax = 0.5 * qEq * (MyMember.Length * xMax - 0.5 * xMax ^ 2) + M1 * (1 - (1 - psi) * xMax / MyMember.Length)
                        End If
                        ' If psi <= 0 the end moments differ in sign, so DeltaM adds the end
                        ' moment of opposite sign to the span extreme. Otherwise only the span
                        ' extreme counts.
                        If psi <= 0 Then
                            ' VB gives And higher precedence than Or, so the test reads (both >=
                            ' 0) Or (both <= 0). For example, MQmax = 30, M1 = -20 and M2 = 10
                            ' have different signs, so Mopp = M1 and DeltaM = 50.
                            If MQmax >= 0 And M1 >= 0 Or MQmax <= 0 And M1 <= 0 Then
                                Mopp = M2
                            Else
                                Mopp = M1
                            End If
                            DeltaM = Math.Abs(MQmax) + Math.Abs(Mopp)
                        Else
                            DeltaM = Math.Abs(MQmax)
                        End If
                        If DeltaM > 0.000001 Then
                            ' The factor blends from BetaMpsi toward 1.3 as the span load
                            ' dominates. For example, BetaMpsi = 1.8, MQ = 50 and DeltaM = 100
                            ' give 1.55. A DeltaM near zero falls back to BetaMpsi so there is no
                            ' division by zero.
                            BetaMy(0) = BetaMpsi + MQ * (BetaMQ - BetaMpsi) / DeltaM
                        Else
                            BetaMy(0) = BetaMpsi
                        End If
                    End If
                ElseIf Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1)) < 0.000001 Then
                    PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MPsi, psi)
                    If Not NExceedsNcrY AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        ' For example, psi = 1 and NEd / Ncr_y = 0.1 give 0.79 + 0.21 + 0.36 *
                        ' 0.67 * 0.1 = 1.024.
                        Cmy0 = 0.79 + 0.21 * psi + 0.36 * (psi - 0.33) * NEd / Ncr_y(0)
                    End If
                    If Not NExceedsNcrZ AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                        Cmz0 = 0.79 + 0.21 * psi + 0.36 * (psi - 0.33) * NEd / Ncr_z(0)
                    End If
                Else
                    ' The larger magnitude of the two deflection extremes feeds the Cmy0 or Cmz0
                    ' formula for the bending axis.
                    Deflection = Math.Max(Math.Abs(MyLoadCase.Wmax), Math.Abs(MyLoadCase.Wmin))
                    If Not NExceedsNcrY AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        ' This uses the largest absolute deflection of the member together with
                        ' the envelope moment MEdMax.
                        Cmy0 = 1 + (Math.PI ^ 2 * 210000000.0 * MySection.Iyy * Math.Abs(Deflection) / (MyMember.Length ^ 2 * MEdMax) - 1) * NEd / Ncr_y(0)
                    End If
                    If Not NExceedsNcrZ AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                        Cmz0 = 1 + (Math.PI ^ 2 * 210000000.0 * MySection.Izz * Math.Abs(Deflection) / (MyMember.Length ^ 2 * MEdMax) - 1) * NEd / Ncr_z(0)
                    End If
                End If
            End If

            ' Cross-section checks run at every key point. Member-stability checks run in the same
            ' pass, keyed by the current segment.
            For iSec = 0 To MyLoadCase.xSections.Count - 1
                MEdSection = MyLoadCase.MEd(iSec)
                ' The larger magnitude of the two shear values stored for this key point is used.
                VEdSection = Math.Max(Math.Abs(MyLoadCase.VEd(iSec, 0)), Math.Abs(MyLoadCase.VEd(iSec, 1)))
                ' This is recomputed at each section from NRd, so in compression it also carries
                ' the class 4 effective area chosen above.
                NfiRd = kyTheta * NRd * psf.GammaM0 / psf.GammaMfi_steel
                ' Abs makes tension and compression count alike. For example, NEd = 500 or -500
                ' with NfiRd = 1000 both give 0.5.
                RatioN(iSec) = Math.Abs(NEd) / NfiRd
                RatioV(iSec) = VEdSection / VfiRd
                RatioM(iSec) = Math.Abs(MEdSection) / MfiRd
                ' The axial and bending ratios are simply added. For example, 0.4 and 0.5 give
                ' 0.9, which passes.
                RatioNM(iSec) = RatioN(iSec) + RatioM(iSec)
                ' rho is zero up to half the shear resistance and then grows quadratically. For
                ' example, VEd / VfiRd = 0.75 gives rho = (1.5 - 1)^2 = 0.25.
                If RatioV(iSec) <= 0.5 Then
                    rho = 0
                Else
                    rho = (2 * VEdSection / VfiRd - 1) ^ 2
                End If
                ' For example, Wply = 0.001, Avz = 0.004, Tw = 0.01 and rho = 0.25 give a
                ' deduction of 0.25 * 0.000016 / 0.01 / 4 = 0.0001, which leaves a modulus of
                ' 0.0009. About zz the deduction divides by Tf and by 8.
                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' The modulus is reduced by the shear area weighted by rho and capped at McRd,
                    ' so shear can never raise the bending resistance.
                    MVRd = Math.Min((MySection.Wply - rho * MySection.Avz(MyMember.ECFactors.Eta) ^ 2 / MySection.Tw / 4) * fyb / psf.GammaM0, McRd)
                Else
                    MVRd = Math.Min((MySection.Wplz - rho * MySection.Avy ^ 2 / MySection.Tf / 8) * fyb / psf.GammaM0, McRd)
                End If
                ' The shear-reduced moment follows the same temperature factors and kappa cap as
                ' MfiRd: kyTheta for class 1 to 3, and kp02Theta for class 4.
                If SectionClass < 4 OrElse indRecommended = 0 Then
                    If SectionClass < 4 Then
                        MVfiRd = kyTheta * (psf.GammaM0 / psf.GammaMfi_steel) * MVRd
                    Else
                        MVfiRd = kp02Theta * (psf.GammaM0 / psf.GammaMfi_steel) * MVRd
                    End If
                    ' kappa1 and kappa2 are set earlier under the same condition as this branch,
                    ' so they always hold values here.
                    MVfiRd = Math.Min(MVRd * psf.GammaM0 / psf.GammaMfi_steel, MVfiRd / (kappa1 * kappa2))
                Else
                    MVfiRd = kp02Theta * (psf.GammaM0 / psf.GammaMfi_steel) * MVRd
                End If
                ' For example, MEd = 80 with MVfiRd = 100 gives 0.8.
                RatioMV(iSec) = Math.Abs(MEdSection) / MVfiRd
                ' The And operators are not short-circuit, so every ratio is evaluated. One
                ' exceedance at any section fails the whole combination.
                CombFireSatisfied = CombFireSatisfied And RatioN(iSec) <= 1 And RatioV(iSec) <= 1 And RatioM(iSec) <= 1 And (RatioNM(iSec) <= 1 And RatioMV(iSec) <= 1)
                ' The comparisons are strict, so on a tie the first key point keeps the recorded
                ' position.
                If RatioN(iSec) > RatioMax(0) Then
                    RatioMax(0) = RatioN(iSec)
                    xRatioMax(0) = MyLoadCase.xSections(iSec)
                End If
                If RatioV(iSec) > RatioMax(1) Then
                    RatioMax(1) = RatioV(iSec)
                    xRatioMax(1) = MyLoadCase.xSections(iSec)
                End If
                If RatioM(iSec) > RatioMax(2) Then
                    RatioMax(2) = RatioM(iSec)
                    xRatioMax(2) = MyLoadCase.xSections(iSec)
                End If
                If RatioNM(iSec) > RatioMax(3) Then
                    RatioMax(3) = RatioNM(iSec)
                    xRatioMax(3) = MyLoadCase.xSections(iSec)
                End If
                If RatioMV(iSec) > RatioMax(4) Then
                    RatioMax(4) = RatioMV(iSec)
                    xRatioMax(4) = MyLoadCase.xSections(iSec)
                End If
                ' The test holds whenever there are at least two restraint points. It flags a key
                ' point that lies within 1e-6 of the current segment's start restraint.
                If MyMember.LateralRestraints.xSections.Count - 1 > 0.000001 Then
                    AtRestraint = Math.Abs(MyLoadCase.xSections(iSec) - MyMember.LateralRestraints.xSections(indSegment)) <= 0.000001
                End If

                ' With continuous restraint the member-stability block runs once, at the last
                ' section, for segment 0. In every other mode it runs at each section, with
                ' indSegment chosen as below.
                If Not SupportYYLimited OrElse SupportYYLimited AndAlso iSec = MyLoadCase.xSections.Count - 1 Then
                    ' RestraintToKeyPoints gives the first key point of the current segment.
                    ' Continuous restraint then forces it to 0, and a matching key point found
                    ' below replaces it.
                    indStart = RestraintToKeyPoints(MyMember, MyLoadCase, indSegment)
                    If SupportYYLimited Then
                        indStart = 0
                    ElseIf Not MyMember.LateralRestraints.IsContinue Then
                        For iKey = 0 To MyLoadCase.xSections.Count - 1
                            ' Restraint positions are matched to key points within 1e-6. If
                            ' nothing matches, indStart keeps the value from RestraintToKeyPoints.
                            If Math.Abs(MyMember.LateralRestraints.xSections(indSegment) - MyLoadCase.xSections(iKey)) <= 0.000001 Then
                                indStart = iKey
                                Exit For
                            End If
                        Next
                    End If
                    ' Only discrete restraints move to the next restraint point. Every other mode
                    ' keeps index 0, so indSegment never advances.
                    If Not SupportYYLimited AndAlso SupportLTLimited Then
                        indNextRestraint = indSegment + 1
                    Else
                        indNextRestraint = 0
                    End If
                    ' Under continuous restraint indEnd is 0. In single-length mode it is the last
                    ' key point. If no key point matches the next restraint, indEnd keeps its
                    ' value from the previous segment, or 0 at first.
                    If SupportYYLimited Then
                        indEnd = 0
                    ElseIf SupportLTLimited Then
                        For iKey = 0 To MyLoadCase.xSections.Count - 1
                            If Math.Abs(MyMember.LateralRestraints.xSections(indNextRestraint) - MyLoadCase.xSections(iKey)) <= 0.000001 Then
                                indEnd = iKey
                                Exit For
                            End If
                        Next
                    Else
                        indEnd = MyLoadCase.xSections.Count - 1
                    End If
                    ' This scan can only raise MEdMax. It starts from the member envelope and is
                    ' never lowered between segments.
                    For iPoint = indStart To indEnd
                        If Math.Abs(MyLoadCase.MEd(iPoint)) > MEdMax Then
                            MEdMax = Math.Abs(MyLoadCase.MEd(iPoint))
                        End If
                    Next
                    ' Under tension the bending moment for lateral-torsional buckling is reduced
                    ' by 0.8 times the axial stress times W. For example, NEd = -200, Area = 0.01
                    ' and W = 0.0005 give a reduction of 8.
                    If NEd < -0.000001 AndAlso MEdMax > 0 Then
                        ' Class 1 to 3 use the elastic modulus for the tension reduction, and
                        ' class 4 uses the effective modulus about the bending axis. For example,
                        ' with the values above and MEdMax = 50 the reduced moment is 42.
                        If SectionClass < 4 Then
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                W = MySection.Wely
                            Else
                                W = MySection.Welz
                            End If
                        ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            W = Weff_y
                        Else
                            W = Weff_z
                        End If
                        MEdReduced = MEdMax - 0.8 * Math.Abs(NEd) / MySection.Area * W
                    End If

                    ' Each segment's reduction factors are rebuilt from its own lengths. These
                    ' per-segment slendernesses are always scaled by kyTheta, whatever the class.
                    If Not SupportYYLimited Then
                        If Not MyMember.LateralRestraints.IsContinue Then
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                ' Without continuous restraint the in-plane length stays Lcr. The
                                ' out-of-plane length becomes the restraint spacing only when
                                ' discrete restraints are used.
                                Lcr_yTab(indSegment) = Lcr
                                If SupportLTLimited Then
                                    Lcr_zTab(indSegment) = MyMember.LateralRestraints.xSections(indNextRestraint) - MyMember.LateralRestraints.xSections(indSegment)
                                Else
                                    Lcr_zTab(indSegment) = Lcr
                                End If
                            Else
                                Lcr_zTab(indSegment) = Lcr
                                If SupportLTLimited Then
                                    Lcr_yTab(indSegment) = MyMember.LateralRestraints.xSections(indNextRestraint) - MyMember.LateralRestraints.xSections(indSegment)
                                Else
                                    Lcr_yTab(indSegment) = Lcr
                                End If
                            End If
                        ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            Lcr_yTab(indSegment) = Lcr
                            ' A zero length gives a relative slenderness of 0. The reduction
                            ' factor then reaches or exceeds 1 and is capped at 1, so the
                            ' restrained axis adds no reduction.
                            Lcr_zTab(indSegment) = 0
                        Else
                            Lcr_yTab(indSegment) = 0
                            Lcr_zTab(indSegment) = Lcr
                        End If
                        lambda_yTab(indSegment) = Lcr_yTab(indSegment) / MySection.iy
                        lambdabar_yTab(indSegment) = lambda_yTab(indSegment) / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                        lambdabar_yfiTab(indSegment) = lambdabar_yTab(indSegment) * Math.Sqrt(kyTheta / kETheta)
                        lambda_zTab(indSegment) = Lcr_zTab(indSegment) / MySection.iz
                        lambdabar_zTab(indSegment) = lambda_zTab(indSegment) / (Math.PI * Math.Sqrt(210000000.0 / 235000.0) * Epsilon)
                        lambdabar_zfiTab(indSegment) = lambdabar_zTab(indSegment) * Math.Sqrt(kyTheta / kETheta)
                        ' The phi choice matches the member-level one above: no plateau on the
                        ' recommended or class 1 to 3 path, and a 0.2 plateau otherwise.
                        If SectionClass < 4 OrElse indRecommended = 0 Then
                            phi_yTab(indSegment) = (1 + alpha_y * lambdabar_yfiTab(indSegment) + lambdabar_yfiTab(indSegment) ^ 2) / 2
                            phi_zTab(indSegment) = (1 + alpha_z * lambdabar_zfiTab(indSegment) + lambdabar_zfiTab(indSegment) ^ 2) / 2
                        Else
                            phi_yTab(indSegment) = (1 + alpha_y * (lambdabar_yfiTab(indSegment) - 0.2) + lambdabar_yfiTab(indSegment) ^ 2) / 2
                            phi_zTab(indSegment) = (1 + alpha_z * (lambdabar_zfiTab(indSegment) - 0.2) + lambdabar_zfiTab(indSegment) ^ 2) / 2
                        End If
                        chi_yfiTab(indSegment) = Math.Min(1 / (phi_yTab(indSegment) + Math.Sqrt(phi_yTab(indSegment) ^ 2 - lambdabar_yfiTab(indSegment) ^ 2)), 1)
                        chi_zfiTab(indSegment) = Math.Min(1 / (phi_zTab(indSegment) + Math.Sqrt(phi_zTab(indSegment) ^ 2 - lambdabar_zfiTab(indSegment) ^ 2)), 1)
                        chi_min(indSegment) = Math.Min(chi_yfiTab(indSegment), chi_zfiTab(indSegment))
                    Else
                        ' Under continuous restraint the member-level reduction factors at index 0
                        ' stand for the single segment.
                        chi_min(indSegment) = Math.Min(chi_yfiTab(0), chi_zfiTab(0))
                    End If

                    ' The same member-level NbfiRd is used for every segment, so RatioNb is equal
                    ' across segments of one combination.
                    If NEd > 0.000001 Then
                        RatioNb(indSegment) = NEd / NbfiRd
                    End If

                    ' Lateral-torsional buckling is checked only when some moment exists. chi_LTfi
                    ' starts at 1, so continuous restraint, which skips Mcr, leaves no reduction.
                    If MEdMax > 0.000001 Then
                        chi_LTfi(indSegment) = 1
                        If Not SupportYYLimited Then
                            ' Mcr, C1, C2 and the segment psi are computed for the key points from
                            ' indStart to indEnd only.
                            CriticalMoment(MyLoadCase, MySection, indStart, indEnd, Mcr(indSegment), C1(indSegment), C2(indSegment), PsiSeg(indSegment))
                            ' The modulus is always the one about yy (plastic, elastic or
                            ' effective), chosen by class.
                            Select Case SectionClass
                                Case 1, 2
                                    W = MySection.Wply
                                Case 3
                                    W = MySection.Wely
                                Case Else
                                    W = Weff_y
                            End Select
                            ' Relative lateral-torsional slenderness is sqrt(W * fyb / Mcr), where
                            ' W is plastic, elastic or effective depending on the section class.
                            lambdabar_LT(indSegment) = Math.Sqrt(W * fyb / Mcr(indSegment))
                            If SectionClass < 4 OrElse indRecommended = 0 Then
                                If SectionClass < 4 Then
                                    lambdabar_LTfi(indSegment) = lambdabar_LT(indSegment) * Math.Sqrt(kyTheta / kETheta)
                                Else
                                    lambdabar_LTfi(indSegment) = lambdabar_LT(indSegment) * Math.Sqrt(kp02Theta / kETheta)
                                End If
                                ' For example, a fire slenderness of 0.8 with alpha_LT = 0.53
                                ' gives phi = 1.032 and chi = 1 / (1.032 + sqrt(1.065 - 0.64)) =
                                ' 0.594.
                                phi_LT(indSegment) = 0.5 * (1 + alpha_LT * lambdabar_LTfi(indSegment) + lambdabar_LTfi(indSegment) ^ 2)
                                chi_LTfi(indSegment) = Math.Min(1 / (phi_LT(indSegment) + Math.Sqrt(phi_LT(indSegment) ^ 2 - lambdabar_LTfi(indSegment) ^ 2)), 1)
                                If SectionClass < 4 Then
                                    ' For example, chi_LT = 0.7, W = 0.001, kyTheta = 0.5, fyb =
                                    ' 355000 and GammaMfi_steel = 1 give 124.25, and MEdMax = 100
                                    ' then gives RatioMb = 0.805.
                                    MbfiRd = chi_LTfi(indSegment) * W * kyTheta * fyb / psf.GammaMfi_steel
                                Else
                                    MbfiRd = chi_LTfi(indSegment) * W * kp02Theta * fyb / psf.GammaMfi_steel
                                End If
                            Else
                                lambdabar_LTfi(indSegment) = lambdabar_LT(indSegment) * Math.Sqrt(kp02Theta / kETheta)
                                phi_LT(indSegment) = 0.5 * (1 + alpha_LT * (lambdabar_LTfi(indSegment) - 0.2) + lambdabar_LTfi(indSegment) ^ 2)
                                chi_LTfi(indSegment) = Math.Min(1 / (phi_LT(indSegment) + Math.Sqrt(phi_LT(indSegment) ^ 2 - lambdabar_LTfi(indSegment) ^ 2)), 1)
                                MbfiRd = chi_LTfi(indSegment) * W * kp02Theta * fyb / psf.GammaMfi_steel
                            End If
                            ' The lateral-torsional ratio is written only for bending about yy.
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                RatioMb(indSegment) = MEdMax / MbfiRd
                                If NEd < -0.000001 Then
                                    ' In tension the reduced moment replaces the one just used.
                                    ' This ratio is set only for bending about yy, so for zz it
                                    ' stays at -1.
                                    RatioMb(indSegment) = MEdReduced / MbfiRd
                                End If
                            End If
                        End If

                        ' The interaction factors and ratios are built only under compression
                        ' above 1e-6. Otherwise the interaction ratios keep -1.
                        If NEd > 0.000001 Then
                            If SectionClass < 4 OrElse indRecommended = 0 Then
                                ' psi is taken again over the whole member, from the first to the
                                ' last key point, independently of the current segment.
                                PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MPsi, psi)
                                ' When there is no end moment, psi is taken as 1.
                                If Math.Abs(MPsi) < 0.000001 Then
                                    psi = 1
                                End If
                                BetaMpsi_y = 1.8 - 0.7 * psi
                                If Math.Abs(MyLoadCase.MEd(0)) > Math.Abs(MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)) Then
                                    M1_y = MyLoadCase.MEd(0)
                                    M2_y = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                                Else
                                    M1_y = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                                    M2_y = MyLoadCase.MEd(0)
                                End If
                                qEq_y = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                                MQ_y = qEq_y * MyMember.Length ^ 2 / 8
                                BetaMQ_y = 1.3
                                ' xMax_y is where the parabola M(x) = M1 + ((M2 - M1) / L + qL /
                                ' 2) x - q x^2 / 2 peaks. For example, M1 = M2 = 0, q = 10 and L =
                                ' 6 give xMax = 3 and MQmax = 45. With psi = 1, DeltaM = 45 and
                                ' BetaMy = 1.1 + 45 * 0.2 / 45 = 1.3.
                                xMax_y = ((M2_y - M1_y) / MyMember.Length + qEq_y * MyMember.Length / 2) / qEq_y
                                MQmax_y = -0.5 * qEq_y * xMax_y ^ 2 + ((M2_y - M1_y) / MyMember.Length + 0.5 * qEq_y * MyMember.Length) * xMax_y + M1_y
                                If psi <= 0 Then
                                    If MQmax_y >= 0 And M1_y >= 0 Or MQmax_y <= 0 And M1_y <= 0 Then
                                        Mopp_y = M2_y
                                    Else
                                        Mopp_y = M1_y
                                    End If
                                    DeltaM_y = Math.Abs(MQmax_y) + Math.Abs(Mopp_y)
                                Else
                                    DeltaM_y = Math.Abs(MQmax_y)
                                End If
                                If DeltaM_y > 0.000001 Then
                                    BetaMy(indSegment) = BetaMpsi_y + MQ_y * (BetaMQ_y - BetaMpsi_y) / DeltaM_y
                                Else
                                    BetaMy(indSegment) = BetaMpsi_y
                                End If
                                ' The lateral-torsional moment factor is derived only for bending
                                ' about yy without continuous restraint. It uses the segment's own
                                ' end moments, span load and length.
                                If MyMember.BendingAxis = Enum_BendingAxis.yy And Not SupportYYLimited Then
                                    PsiForLinearM(indStart, indEnd, MyLoadCase.MEd, MPsi, PsiSeg(indSegment))
                                    If Math.Abs(MPsi) < 0.000001 Then
                                        PsiSeg(indSegment) = 1
                                    End If
                                    BetaMpsi_LT = 1.8 - 0.7 * PsiSeg(indSegment)
                                    ' A segment without span load takes the linear-moment factor
                                    ' directly, which avoids dividing by a zero load below.
                                    qEq_LT = Math.Abs(EquivalentUniformLoad(MyLoadCase, indStart, indEnd))
                                    If Math.Abs(qEq_LT) < 0.000001 Then
                                        BetaMLT(indSegment) = BetaMpsi_LT
                                    Else
                                        If Math.Abs(MyLoadCase.MEd(indStart)) > Math.Abs(MyLoadCase.MEd(indEnd)) Then
                                            M1_LT = MyLoadCase.MEd(indStart)
                                            M2_LT = MyLoadCase.MEd(indEnd)
                                        Else
                                            M1_LT = MyLoadCase.MEd(indEnd)
                                            M2_LT = MyLoadCase.MEd(indStart)
                                        End If
                                        ' This is the segment counterpart of MQ_y, using the
                                        ' distance between the segment's end key points instead of
                                        ' the member length.
                                        MQ_LT = qEq_LT * (MyLoadCase.xSections(indEnd) - MyLoadCase.xSections(indStart)) ^ 2 / 8
                                        BetaMQ_LT = 1.3
                                        xMax_LT = ((M2_LT - M1_LT) / (MyLoadCase.xSections(indEnd) - MyLoadCase.xSections(indStart)) + qEq_LT * (MyLoadCase.xSections(indEnd) - MyLoadCase.xSections(indStart)) / 2) / qEq_LT
                                        MQmax_LT = -0.5 * qEq_LT * xMax_LT ^ 2 + ((M2_LT - M1_LT) / (MyLoadCase.xSections(indEnd) - MyLoadCase.xSections(indStart)) + 0.5 * qEq_LT * (MyLoadCase.xSections(indEnd) - MyLoadCase.xSections(indStart))) * xMax_LT + M1_LT
                                        If PsiSeg(indSegment) <= 0 Then
                                            If MQmax_LT >= 0 And M1_LT >= 0 Or MQmax_LT <= 0 And M1_LT <= 0 Then
                                                Mopp_LT = M2_LT
                                            Else
                                                Mopp_LT = M1_LT
                                            End If
                                            DeltaM_LT = Math.Abs(MQmax_LT) + Math.Abs(Mopp_LT)
                                        Else
                                            DeltaM_LT = Math.Abs(MQmax_LT)
                                        End If
                                        BetaMLT(indSegment) = BetaMpsi_LT + MQ_LT * (BetaMQ_LT - BetaMpsi_LT) / DeltaM_LT
                                    End If
                                End If
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    ' Above an ambient slenderness of 1.1 the slenderness term is
                                    ' held at 1.1 scaled to temperature, so mu_y stops growing
                                    ' with length.
                                    If lambdabar_yTab(indSegment) <= 1.1 Then
                                        ' mu_y is capped at 0.8. For example, BetaMy = 1.1 with a
                                        ' fire slenderness of 0.5 gives -0.626, so k_yfi exceeds
                                        ' 1.
                                        mu_y(indSegment) = Math.Min((2 * BetaMy(indSegment) - 5) * lambdabar_yfiTab(indSegment) + 0.44 * BetaMy(indSegment) + 0.29, 0.8)
                                    ElseIf SectionClass < 4 Then
                                        mu_y(indSegment) = Math.Min((2 * BetaMy(indSegment) - 5) * (1.1 * Math.Sqrt(kyTheta / kETheta)) + 0.44 * BetaMy(indSegment) + 0.29, 0.8)
                                    Else
                                        mu_y(indSegment) = Math.Min((2 * BetaMy(indSegment) - 5) * (1.1 * Math.Sqrt(kp02Theta / kETheta)) + 0.44 * BetaMy(indSegment) + 0.29, 0.8)
                                    End If
                                    If SectionClass < 4 Then
                                        ' k_yfi is capped at 3, k_LTfi at 1 and mu_LT at 0.9.
                                        k_yfi(indSegment) = Math.Min(1 - mu_y(indSegment) * NEd / (chi_yfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel), 3)
                                    Else
                                        k_yfi(indSegment) = Math.Min(1 - mu_y(indSegment) * NEd / (chi_yfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel), 3)
                                    End If
                                    If Not SupportYYLimited Then
                                        ' For example, a fire slenderness of 1.0 about z with
                                        ' BetaMLT = 1.3 gives 0.195 - 0.15 = 0.045. k_LTfi is then
                                        ' 1 minus 0.045 times NEd over the z buckling resistance,
                                        ' and stays at most 1.
                                        mu_LT(indSegment) = Math.Min(0.15 * lambdabar_zfiTab(indSegment) * BetaMLT(indSegment) - 0.15, 0.9)
                                        If SectionClass < 4 Then
                                            k_LTfi(indSegment) = Math.Min(1 - mu_LT(indSegment) * NEd / (chi_zfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel), 1)
                                        Else
                                            k_LTfi(indSegment) = Math.Min(1 - mu_LT(indSegment) * NEd / (chi_zfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel), 1)
                                        End If
                                    End If
                                    ' For bending about yy, k_zfi is zeroed because only k_yfi and
                                    ' k_LTfi enter the two ratios.
                                    k_zfi(indSegment) = 0
                                End If
                                ' For example, BetaMy = 1.1 with a fire slenderness of 0.5 gives
                                ' (1.32 - 3) * 0.5 + 0.781 - 0.29 = -0.349, so k_zfi exceeds 1,
                                ' capped at 3.
                                If MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                    mu_z(indSegment) = Math.Min((1.2 * BetaMy(indSegment) - 3) * lambdabar_zfiTab(indSegment) + 0.71 * BetaMy(indSegment) - 0.29, 0.8)
                                    If SectionClass < 4 Then
                                        k_zfi(indSegment) = Math.Min(1 - mu_z(indSegment) * NEd / (chi_zfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel), 3)
                                    Else
                                        k_zfi(indSegment) = Math.Min(1 - mu_z(indSegment) * NEd / (chi_zfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel), 3)
                                    End If
                                    ' Zeroing these keeps the yy-only factors out of the zz
                                    ' interaction ratios.
                                    k_yfi(indSegment) = 0
                                    k_LTfi(indSegment) = 0
                                End If
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    If SectionClass < 3 Then
                                        ' Class 1 and 2 use plastic moduli, class 3 elastic and
                                        ' class 4 effective. The y check uses the weaker axis in
                                        ' compression, and the z check adds the lateral-torsional
                                        ' reduction to the moment term.
                                        RatioInteractionY(indSegment) = NEd / (chi_min(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_yfi(indSegment) * MEdMax / (MySection.Wply * kyTheta * fyb / psf.GammaMfi_steel)
                                        ' For example, chi_z = 0.6, chi_LT = 0.7, k_LTfi = 0.95,
                                        ' NEd = 400, MEdMax = 50, Area = 0.01, Wply = 0.001,
                                        ' kyTheta = 0.5 and fyb = 355000 with GammaMfi_steel = 1
                                        ' give 0.376 + 0.382 = 0.758.
                                        RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_LTfi(indSegment) * MEdMax / (chi_LTfi(indSegment) * MySection.Wply * kyTheta * fyb / psf.GammaMfi_steel)
                                    ElseIf SectionClass < 4 Then
                                        RatioInteractionY(indSegment) = NEd / (chi_min(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_yfi(indSegment) * MEdMax / (MySection.Wely * kyTheta * fyb / psf.GammaMfi_steel)
                                        RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_LTfi(indSegment) * MEdMax / (chi_LTfi(indSegment) * MySection.Wely * kyTheta * fyb / psf.GammaMfi_steel)
                                    Else
                                        RatioInteractionY(indSegment) = NEd / (chi_min(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_yfi(indSegment) * MEdMax / (Weff_y * kp02Theta * fyb / psf.GammaMfi_steel)
                                        RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_LTfi(indSegment) * MEdMax / (chi_LTfi(indSegment) * Weff_y * kp02Theta * fyb / psf.GammaMfi_steel)
                                    End If
                                ElseIf SectionClass < 3 Then
                                    RatioInteractionY(indSegment) = NEd / (chi_min(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_zfi(indSegment) * MEdMax / (MySection.Wplz * kyTheta * fyb / psf.GammaMfi_steel)
                                    RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_zfi(indSegment) * MEdMax / (MySection.Wplz * kyTheta * fyb / psf.GammaMfi_steel)
                                ElseIf SectionClass < 4 Then
                                    RatioInteractionY(indSegment) = NEd / (chi_min(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_zfi(indSegment) * MEdMax / (MySection.Welz * kyTheta * fyb / psf.GammaMfi_steel)
                                    RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * MySection.Area * kyTheta * fyb / psf.GammaMfi_steel) + k_zfi(indSegment) * MEdMax / (MySection.Welz * kyTheta * fyb / psf.GammaMfi_steel)
                                Else
                                    RatioInteractionY(indSegment) = NEd / (chi_min(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_zfi(indSegment) * MEdMax / (Weff_z * kp02Theta * fyb / psf.GammaMfi_steel)
                                    RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_zfi(indSegment) * MEdMax / (Weff_z * kp02Theta * fyb / psf.GammaMfi_steel)
                                End If
                            Else
                                ' This is the amplified-moment interaction for class 4 with other
                                ' than recommended values. EpsilonY = M * Aeff / (N * Weff), so M
                                ' = 100, Aeff = 0.008, N = 500 and Weff = 0.0008 give 2.
                                EpsilonY = MEdMax * Aeff / NEd / Weff_y
                                ' Under continuous restraint NcrT keeps 1000000 and the
                                ' out-of-plane flags keep their earlier values.
                                If Not SupportYYLimited Then
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        ' Torsional critical force A * (G * It + pi^2 * E * Iw /
                                        ' L^2) / (Iyy + Izz), with the out-of-plane segment length
                                        ' as L.
                                        NcrT = MySection.Area * (Mod_Declarations.GSHEAR * MySection.It + Math.PI ^ 2 * 210000000.0 * MySection.Iw / Lcr_zTab(indSegment) ^ 2) / (MySection.Iyy + MySection.Izz)
                                    Else
                                        NcrT = MySection.Area * (Mod_Declarations.GSHEAR * MySection.It + Math.PI ^ 2 * 210000000.0 * MySection.Iw / Lcr_yTab(indSegment) ^ 2) / (MySection.Iyy + MySection.Izz)
                                    End If
                                    ' Each segment overwrites the flags. A segment whose force
                                    ' exceeds a critical force therefore skips the factor update
                                    ' below.
                                    NExceedsNcrT = NEd > NcrT
                                    NcrTTab(indSegment) = NcrT
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        Ncr_z(indSegment) = Math.PI ^ 2 * 210000000.0 * MySection.Izz / Lcr_zTab(indSegment) ^ 2
                                        NExceedsNcrZ = NEd > Ncr_z(indSegment)
                                    Else
                                        Ncr_y(indSegment) = Math.PI ^ 2 * 210000000.0 * MySection.Iyy / Lcr_yTab(indSegment) ^ 2
                                        NExceedsNcrY = NEd > Ncr_y(indSegment)
                                    End If
                                End If
                                ' Interaction factors are computed only while NEd stays below
                                ' every critical force. Otherwise k_yy, k_zy, k_yz and k_zz keep
                                ' their previous values, which are zero on the first pass after
                                ' the ReDim.
                                If Not NExceedsNcrT And Not NExceedsNcrY And Not NExceedsNcrZ Then
                                    Cmz(indSegment) = Cmz0
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        lambdabar_max = Math.Max(lambdabar_yTab(0), lambdabar_zTab(indSegment))
                                        If Not SupportYYLimited Then
                                            mu_z(indSegment) = (1 - NEd / Ncr_z(indSegment)) / (1 - chi_zfiTab(indSegment) * NEd / Ncr_z(indSegment))
                                            ' Critical moment under uniform moment for the segment
                                            ' length, used only for lambdabar_0.
                                            Mcr0 = Math.PI ^ 2 * 210000000.0 * MySection.Izz / Lcr_zTab(indSegment) ^ 2 * Math.Sqrt(MySection.Iw / MySection.Izz + Lcr_zTab(indSegment) ^ 2 * Mod_Declarations.GSHEAR * MySection.It / (Math.PI ^ 2 * 210000000.0 * MySection.Izz))
                                            lambdabar_0 = Math.Sqrt(W * fyb / Mcr0)
                                        Else
                                            mu_z(indSegment) = 1
                                        End If
                                        ' Without span load Cmy0Seg follows the psi formula.
                                        ' Otherwise it follows the largest chord-relative
                                        ' deflection and the largest moment in the segment.
                                        If Math.Abs(EquivalentUniformLoad(MyLoadCase, indStart, indEnd)) < 0.000001 Then
                                            PsiForLinearM(indStart, indEnd, MyLoadCase.MEd, MPsi, psi)
                                            Cmy0Seg = 0.79 + 0.21 * psi + 0.36 * (psi - 0.33) * NEd / Ncr_y(0)
                                        Else
                                            ' MPsi is reused here as the largest moment magnitude
                                            ' in the segment, and Deflection as the largest
                                            ' chord-relative deflection.
                                            MPsi = 0
                                            Deflection = 0
                                            For iPoint = indStart To indEnd
                                                If Math.Abs(MyLoadCase.MEd(iPoint)) >= MPsi Then
                                                    MPsi = Math.Abs(MyLoadCase.MEd(iPoint))
                                                End If
                                                ' DeltaW is the deflection measured from the chord
                                                ' joining the segment ends, so rigid displacement of
                                                ' the segment is excluded.
                                                DeltaW = (MyLoadCase.w(indEnd) - MyLoadCase.w(indStart)) / (MyLoadCase.xSections(indEnd) - MyLoadCase.xSections(indStart)) * (MyLoadCase.xSections(iPoint) - MyLoadCase.xSections(indStart)) + MyLoadCase.w(indStart) - MyLoadCase.w(iPoint)
                                                If Math.Abs(DeltaW) >= Deflection Then
                                                    Deflection = Math.Abs(DeltaW)
                                                End If
                                            Next
                                            ' The segment's out-of-plane length Lcr_zTab is the
                                            ' length in this deflection-based formula, while the
                                            ' in-plane critical force stays at index 0.
                                            Cmy0Seg = 1 + (Math.PI ^ 2 * 210000000.0 * MySection.Iyy * Deflection / (Lcr_zTab(indSegment) ^ 2 * MPsi) - 1) * NEd / Ncr_y(0)
                                        End If
                                        If Not SupportYYLimited Then
                                            ' The limit falls as NEd approaches either critical
                                            ' force. For example, C1 = 1 with both factors at 0.8
                                            ' gives 0.2 * 0.894 = 0.179.
                                            lambdabar_0lim = 0.2 * Math.Sqrt(C1(indSegment)) * ((1 - NEd / Ncr_z(indSegment)) * (1 - NEd / NcrT)) ^ 0.25
                                        End If
                                        ' SupportYYLimited is tested first with OrElse because
                                        ' lambdabar_0 and lambdabar_0lim are assigned only when
                                        ' the restraint is not continuous.
                                        If SupportYYLimited OrElse lambdabar_0 <= lambdabar_0lim Then
                                            ' The member-level Cmy0 from the earlier block is
                                            ' used, not the segment value, and CmLT is 1.
                                            Cmy(indSegment) = Cmy0
                                            CmLT(indSegment) = 1
                                        Else
                                            ' The factor rises from Cmy0 toward 1 as EpsilonY *
                                            ' aLT grows. For example, Cmy0 = 0.6, EpsilonY = 4 and
                                            ' aLT = 0.9 give 0.857.
                                            Cmy(indSegment) = Cmy0 + (1 - Cmy0) * Math.Sqrt(EpsilonY) * aLT / (1 + Math.Sqrt(EpsilonY) * aLT)
                                            CmySeg = Cmy0Seg + (1 - Cmy0Seg) * Math.Sqrt(EpsilonY) * aLT / (1 + Math.Sqrt(EpsilonY) * aLT)
                                            ' CmLT is never below 1.
                                            CmLT(indSegment) = Math.Max(CmySeg ^ 2 * aLT / Math.Sqrt((1 - NEd / Ncr_z(indSegment)) * (1 - NEd / NcrTTab(indSegment))), 1)
                                        End If
                                        ' For example, Cmy = 0.9, CmLT = 1, mu_y(0) = 0.95 and NEd
                                        ' / Ncr_y = 0.1 give k_yy = 0.855 / 0.9 = 0.95. CmySeg =
                                        ' 0.9, aLT = 0.9 and force ratios of 0.2 and 0.1 give
                                        ' 0.729 / 0.849 = 0.859 for CmLT, which is raised to 1.
                                        k_yy(indSegment) = Cmy(indSegment) * CmLT(indSegment) * mu_y(0) / (1 - NEd / Ncr_y(0))
                                        k_zy(indSegment) = Cmy(indSegment) * CmLT(indSegment) * mu_z(indSegment) / (1 - NEd / Ncr_y(0))
                                    Else
                                        lambdabar_max = Math.Max(lambdabar_zTab(0), lambdabar_yTab(indSegment))
                                        If Not SupportYYLimited Then
                                            mu_y(indSegment) = (1 - NEd / Ncr_y(indSegment)) / (1 - chi_yfiTab(indSegment) * NEd / Ncr_y(indSegment))
                                        Else
                                            mu_y(indSegment) = 1
                                        End If
                                        ' For bending about zz, both factors divide by 1 - NEd /
                                        ' Ncr_z(0). k_yz uses the segment mu_y and k_zz the member
                                        ' mu_z at index 0.
                                        k_yz(indSegment) = Cmz(indSegment) * mu_y(indSegment) / (1 - NEd / Ncr_z(0))
                                        k_zz(indSegment) = Cmz(indSegment) * mu_z(0) / (1 - NEd / Ncr_z(0))
                                    End If
                                End If
                                ' The class 4 path without recommended values uses each axis's own
                                ' chi, not chi_min. For yy it divides the moment term by chi_LTfi
                                ' in both ratios.
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    RatioInteractionY(indSegment) = NEd / (chi_yfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_yy(indSegment) * MEdMax / (chi_LTfi(indSegment) * Weff_y * kp02Theta * fyb / psf.GammaMfi_steel)
                                    RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_zy(indSegment) * MEdMax / (chi_LTfi(indSegment) * Weff_y * kp02Theta * fyb / psf.GammaMfi_steel)
                                Else
                                    RatioInteractionY(indSegment) = NEd / (chi_yfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_yz(indSegment) * MEdMax / (Weff_z * kp02Theta * fyb / psf.GammaMfi_steel)
                                    RatioInteractionZ(indSegment) = NEd / (chi_zfiTab(indSegment) * Aeff * kp02Theta * fyb / psf.GammaMfi_steel) + k_zz(indSegment) * MEdMax / (Weff_z * kp02Theta * fyb / psf.GammaMfi_steel)
                                End If
                            End If
                        End If
                    End If

                    ' Any segment ratio above 1 fails the combination. Segment ratios never
                    ' computed keep -1 and pass.
                    CombFireSatisfied = CombFireSatisfied And RatioNb(indSegment) <= 1 And RatioMb(indSegment) <= 1 And RatioInteractionY(indSegment) <= 1 And RatioInteractionZ(indSegment) <= 1
                    ' Only the flexural buckling ratio records no position, so xRatioMax(5) stays
                    ' 0.
                    If RatioNb(indSegment) > RatioMax(5) Then
                        RatioMax(5) = RatioNb(indSegment)
                    End If
                    ' Positions recorded for slots 6 to 8 are segment indices, so xsection
                    ' receives an index for these slots.
                    If RatioMb(indSegment) > RatioMax(6) Then
                        RatioMax(6) = RatioMb(indSegment)
                        xRatioMax(6) = indSegment
                    End If
                    If RatioInteractionY(indSegment) > RatioMax(7) Then
                        RatioMax(7) = RatioInteractionY(indSegment)
                        xRatioMax(7) = indSegment
                    End If
                    If RatioInteractionZ(indSegment) > RatioMax(8) Then
                        RatioMax(8) = RatioInteractionZ(indSegment)
                        xRatioMax(8) = indSegment
                    End If
                    ' indSegment only moves to indNextRestraint while that index is at most Count
                    ' - 2, so it never passes the last segment and the per-segment arrays stay in
                    ' bounds.
                    If MyMember.LateralRestraints.xSections.Count - 1 > indNextRestraint Then
                        indSegment = indNextRestraint
                    End If
                End If
            Next

            ' Worst ratios go into the shared arrays only when every check of this combination
            ' passed, or unconditionally when the steel temperature is exactly 20.
            If CombFireSatisfied Or TempF = 20 Then
                For iRatio = 0 To 12
                    ' Strict comparison keeps the earlier combination on a tie. Slots 9 to 12 are
                    ' only ever set to -1 here, so they change a caller entry only if it holds
                    ' less than -1.
                    If RatioMax(iRatio) > GammaFLS(iRatio) Then
                        GammaFLS(iRatio) = RatioMax(iRatio)
                        indcombFLS(iRatio) = I
                        xsection(iRatio) = xRatioMax(iRatio)
                    End If
                Next
            End If
        End If
    End Sub

End Module
