Imports A3C.LTBeamN

Partial Module Mod_Calculation

    Public Sub FLSsteelCritical(ByVal I As Integer, _
                    ByVal MyMember As cls_Member, _
                    ByVal MySection As cls_Section, _
                    ByVal MyFire As cls_Fire, _
                    ByVal TempF As Double, _
                    ByRef CombFireSatisfied As Boolean, _
                    ByVal NiveauNDC As Enum_NiveauDetailNDC, _
                    ByRef GammaFLS() As Double, _
                    ByVal i_comb1 As Integer, _
                    ByRef indcombFLS() As Integer, _
                    ByRef xsection() As Double)

        ' Every Euler critical force below is PiSquareE * I / Lcr ^ 2. Lcr must therefore be in
        ' the same length unit as the section inertias, and a tiny Lcr makes the force enormous.
        Const PiSquareE As Double = 2072616924.2287652 '// pi² x E

        Dim GAMMA As strucCoefficientsPartiels
        Dim Fy As Double
        ' pas is 0 when the member uses the Eurocode recommended values and 1 otherwise. It goes
        ' into every FacteurReductionTemp call. Together with ClassSection it also picks one of
        ' the two formula sets used throughout: the set taken when ClassSection < 4 OrElse pas =
        ' 0, and the class 4 set taken otherwise.
        Dim pas As Integer
        Dim epsilon_ As Double
        Dim dLength As Double
        Dim NEd As Double
        Dim WEd_max As Double

        Dim FactorReductionKy, FactorReductionK02, FactorReductionKE As Double
        Dim Kappa1, Kappa2 As Double
        Dim AEff As Double
        Dim ClassFlange, ClassWeb, ClassSection As Short
        Dim ClassFlange_y, ClassWeb_y, ClassFlange_z, ClassWeb_z As Short
        Dim AlphaFire, AlphaY, AlphaZ, AlphaLT As Double
        Dim aLT As Double
        Dim BucklingCurve_y, BucklingCurve_z, BucklingCurveLT As Enum_BucklingCurves
        Dim McrMethod As enu_McrAnalytique

        Dim lBool_Continuous, lBool_Intermediate, lBool_Free As Boolean
        Dim lBool_Ncry, lBool_Ncrz, lBool_NcrT As Boolean

        ' Per-axis slenderness, Phi, Chi and Ncr arrays. Each holds one slot per interval between
        ' lateral restraints, or a single slot when the member is continuously restrained or free.
        Dim LcrY, LambdaY, LambdaBarY, LambdaBarYTheta, PhiY, ChiY, NcrY As Double()
        Dim LcrZ, LambdaZ, LambdaBarZ, LambdaBarZTheta, PhiZ, ChiZ, NcrZ As Double()
        Dim ChiMin As Double()
        ' Scalars with a 0 suffix hold whole-member values, which feed the member buckling
        ' resistance NbFiRd. The arrays hold segment values for the lateral-torsional and
        ' interaction checks.
        Dim LcrY0, LambdaY0, LambdaBarY0, LambdaBarYTheta0, PhiY0, ChiY0 As Double
        Dim LcrZ0, LambdaZ0, LambdaBarZ0, LambdaBarZTheta0, PhiZ0, ChiZ0 As Double
        Dim ChiMinFi As Double

        Dim LambdaBarLT, LambdaBarLTTheta, PhiLT, ChiLT, McrLT, C1Factor, C2Factor, PsiLT As Double()
        Dim MuY, MuZ, MuLT, kY, kZ, kLT As Double()
        Dim BetaMY, BetaMZ, BetaMLT As Double()
        Dim CmY, CmZ, CmLT As Double()
        Dim Kyy, Kyz, Kzy, Kzz As Double()
        Dim NcrT As Double
        Dim NcrTSeg As Double()

        ' Cmy0 and Cmz0 are whole-member moment factors for the class 4 branch. Cmy0Seg and CmySeg
        ' are their counterparts over one segment, and EpsilonY is the relative eccentricity used
        ' to adjust them.
        Dim Cmy0, Cmz0, Cmy0Seg, CmySeg, EpsilonY As Double
        Dim LambdaBar0, LambdaBar0Lim, McrLoc, FactorK As Double

        Dim NRk, NfiRd, NbFiRd As Double
        Dim VplRk_y, VplRk_z, VfiRd_y, VfiRd_z As Double
        Dim MyRk, MyRd, MyFiRd, MzRk, MzRd, MzFiRd As Double
        Dim MyVRd, MyVFiRd, MzVRd, MzVFiRd, Rho As Double
        Dim Weff_y, Weff_y1, Weff_y2, Weff_z, Weff_z1, Weff_z2, WyClass As Double
        Dim MbFiRd As Double
        Dim MyEdMax, MzEdMax, MyEdReduced, MyEdSec, MzEdSec, VEd_y, VEd_z As Double
        Dim MaxMEd, WRel As Double
        Dim PsiY, PsiZ As Double
        ' Working values for the equivalent uniform moment factors. M1 is the end moment of larger
        ' magnitude and q the equivalent uniform load, with MQ = q L^2 / 8. MSpan is the span
        ' extreme and DeltaM the range of the moment diagram.
        Dim BetaMPsiY, BetaMQY, M1y, M2y, qY, MQY, MSpanY, MOtherY, DeltaMY As Double
        Dim BetaMPsiZ, BetaMQZ, M1z, M2z, qZ, MQZ, MSpanZ, MOtherZ, DeltaMZ As Double
        Dim BetaMPsiLT, BetaMQLT, M1LT, M2LT, qLT, MQLT, MSpanLT, MOtherLT, DeltaMLT As Double
        Dim xMaxM, xMaxLT As Double

        Dim RatioN, RatioVy, RatioVz, RatioMy, RatioMz, RatioNMy, RatioNMz, RatioNMyMz, RatioMyV, RatioMzV As Double()
        Dim RatioNb, RatioLT, RatioInteract1, RatioInteract2 As Double()
        ' RatioMax and xMax are indexed by check: 0 axial, 1 and 2 shear, 3 and 4 bending, 5 to 7
        ' axial plus bending, 8 and 9 bending with shear. Index 15 is member buckling, 17
        ' lateral-torsional buckling, and 18 and 19 the two interaction checks. The remaining
        ' slots are reset to -1 and never written in this method.
        Dim RatioMax(20) As Double
        Dim xMax(20) As Double

        ' iStart and iEnd index restraint positions in LateralRestraints.xSections. kStart and
        ' kEnd index the matching analysis sections in MyLoadCase.xSections for the current
        ' segment.
        Dim iSeg, iStart, iEnd, kStart, kEnd As Integer
        Dim ErrLTBeam As Integer
        Dim MsgLTBeam As String
        Dim McrRatio As Double
        Dim MyLoadCase As cls_LoadCase
        ' Holds the member's real support type while the zz analysis of a biaxial member runs as
        ' simply supported.
        Dim SupportSaved As Enum_TypeOfSupport

#Region "Loading Coefficients Gamma"

        ' GAMMA supplies GammaM0 and GammaMfi_steel, the two partial factors that every resistance
        ' below divides by or converts between.
        GAMMA = MyMember.Gamma

#End Region

#Region "Characteristic Yield strength for a given temperature"

        Fy = MySection.LimiteFy()

#End Region

#Region "Yield strength, reduction factor owing to temperature"

        ' pas selects the data set inside FacteurReductionTemp. It also decides whether a class 4
        ' section uses the fire formulas (pas = 0) or the separate class 4 formulas with the 0.2
        ' plateau and curve-based imperfection factors.
        If (MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes) Then
            pas = 0
        Else
            pas = 1
        End If

        ' The three reduction factors come from one lookup keyed 1, 2 or 3. Ky reduces yield
        ' strength for classes 1 to 3. FactorReductionK02 replaces it wherever the section is
        ' class 4.
        FactorReductionKy = FacteurReductionTemp(1, TempF, pas) '// reduction factor for the yield strength at a given temperature
        FactorReductionK02 = FacteurReductionTemp(3, TempF, pas)

        ' Kappa1 and Kappa2 start at 1. A member bent only about zz therefore keeps unit
        ' adaptation factors in MzFiRd and in the shear-reduced moments.
        Kappa1 = 1
        Kappa2 = 1

        ' epsilon_ scales both the slenderness normalisation and AlphaFire. Fy = 235000 gives
        ' exactly 1, and a higher Fy gives a value below 1.
        epsilon_ = Math.Sqrt(235000 / Fy)

#End Region

#Region "Buckling lengths"

        '// BUCKLING LENGTH
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            ' A simply supported member uses its length times the fire buckling-length
            ' coefficient. Every other support type uses twice the member length.
            dLength = CDbl(MyMember.Length * MyFire.BucklingLengthCoef)
        Else
            dLength = MyMember.Length * 2
        End If

        ' Exactly one of the three flags is True. Continuous means the restraint is continuous and
        ' the fire case keeps intermediate restraints. Intermediate means there are more than two
        ' discrete restraints and they are kept. Free covers everything else, including any case
        ' where the fire case drops intermediate restraints.
        lBool_Continuous = MyMember.LateralRestraints.IsContinue AndAlso MyFire.lIntermediateRestraints
        lBool_Intermediate = Not MyMember.LateralRestraints.IsContinue AndAlso MyMember.LateralRestraints.nbRealRestraints(MyMember.BendingAxis) > 2 AndAlso MyFire.lIntermediateRestraints
        lBool_Free = Not (lBool_Continuous OrElse lBool_Intermediate)

        ' Every array is first sized to one element so index 0 exists on every path. ReDim without
        ' Preserve also clears any earlier content to 0.
        ReDim LcrY(0)
        ReDim LambdaY(0)
        ReDim LambdaBarY(0)
        ReDim LambdaBarYTheta(0)
        ReDim PhiY(0)
        ReDim ChiY(0)
        ReDim LcrZ(0)
        ReDim LambdaZ(0)
        ReDim LambdaBarZ(0)
        ReDim LambdaBarZTheta(0)
        ReDim PhiZ(0)
        ReDim ChiZ(0)
        ReDim ChiMin(0)
        ReDim NcrY(0)
        ReDim NcrZ(0)

        ' With continuous restraint, the axis the restraint acts on gets a length of 0.00001. Its
        ' Ncr is then PiSquareE * I / 1E-10, so that axis effectively cannot buckle. A free member
        ' uses dLength on both axes. For yy or biaxial bending the restraint acts about zz; for zz
        ' bending it acts about yy.
        If lBool_Continuous OrElse lBool_Free Then
            ReDim LcrY(0)
            ReDim LcrZ(0)
            ReDim NcrY(0)
            ReDim NcrZ(0)
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                LcrY0 = dLength
                NcrY(0) = PiSquareE * MySection.Iyy() / LcrY0 ^ 2
                If lBool_Continuous Then
                    LcrZ0 = 0.00001
                Else
                    LcrZ0 = dLength
                End If
                NcrZ(0) = PiSquareE * MySection.Izz() / LcrZ0 ^ 2
            Else
                If lBool_Continuous Then
                    LcrY0 = 0.00001
                Else
                    LcrY0 = dLength
                End If
                NcrY(0) = PiSquareE * MySection.Iyy() / LcrY0 ^ 2
                LcrZ0 = dLength
                NcrZ(0) = PiSquareE * MySection.Izz() / LcrZ0 ^ 2
            End If
            ' The whole-member lengths are carried by LcrY0 and LcrZ0. The arrays at index 0 are
            ' refilled later by the segment loop.
            ReDim LambdaY(0)
            LambdaY(0) = LcrY(0) / MySection.iy()
            ReDim LambdaBarY(0)
            ReDim LambdaBarYTheta(0)
            ReDim LambdaZ(0)
            LambdaZ(0) = LcrZ(0) / MySection.iz()
            ReDim LambdaBarZ(0)
            ReDim LambdaBarZTheta(0)
        Else
            ' Count restraint positions bound Count - 1 intervals, so an upper bound of Count - 2
            ' gives one slot per interval. For example, restraints at four positions give indices
            ' 0 to 2. Index 0 first receives the whole-member length as the member-level value.
            ReDim LcrY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarYTheta(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim NcrY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LcrZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarZTheta(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim NcrZ(MyMember.LateralRestraints.xSections.Count - 2)
            LcrY(0) = dLength
            LcrZ(0) = dLength
            LcrY0 = LcrY(0)
            LcrZ0 = LcrZ(0)
            NcrY(0) = PiSquareE * MySection.Iyy() / LcrY(0) ^ 2
            NcrZ(0) = PiSquareE * MySection.Izz() / LcrZ(0) ^ 2
        End If

#End Region

#Region "Buckling curve - Choosing the buckling curves for your Section"

        ' Buckling curves depend only on the section. They matter only in the class 4 branch with
        ' pas not 0, because the other branch uses AlphaFire for every axis.
        BucklingCurve_y = BucklingCurves_yy(MySection)
        BucklingCurve_z = BucklingCurves_zz(MySection)
        BucklingCurveLT = LateralTorsionalBuckling(MyMember.ECFactors.BucklingM, MySection)

#End Region

        ' Same sizing rule as the buckling arrays: one slot when continuous or free, otherwise one
        ' per restraint interval.
        ReDim PhiLT(0)
        ReDim ChiLT(0)
        ReDim LambdaBarLTTheta(0)
        ReDim McrLT(0)
        ReDim C1Factor(0)
        ReDim C2Factor(0)
        ReDim LambdaBarLT(0)
        ReDim PsiLT(0)

        If lBool_Continuous OrElse lBool_Free Then
            ReDim PhiLT(0)
            ReDim ChiLT(0)
            ReDim LambdaBarYTheta(0)
            ReDim LambdaBarZTheta(0)
            ReDim PhiY(0)
            ReDim PhiZ(0)
            ReDim ChiY(0)
            ReDim ChiZ(0)
            ReDim ChiMin(0)
            ReDim McrLT(0)
            ReDim C1Factor(0)
            ReDim C2Factor(0)
            ReDim LambdaBarLT(0)
            ReDim LambdaBarLTTheta(0)
            ReDim PsiLT(0)
        Else
            ReDim PhiLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim ChiLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarYTheta(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarZTheta(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim PhiY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim PhiZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim ChiY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim ChiZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim ChiMin(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim McrLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim C1Factor(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim C2Factor(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim LambdaBarLTTheta(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim PsiLT(MyMember.LateralRestraints.xSections.Count - 2)
        End If

        ' aLT = 1 - It / Iyy, floored at 0; for example, It / Iyy = 0.01 gives 0.99. It weights
        ' the lateral-torsional part of CmY and CmLT in the class 4 interaction. Cmz0 stays at 1
        ' unless a z moment factor is derived below.
        aLT = Math.Max(1 - MySection.It() / MySection.Iyy(), 0)
        Cmz0 = 1

        ' Only in this branch do NcrT and NcrTSeg(0) get a fixed large starting value. With
        ' discrete restraints, NcrTSeg is filled per segment inside the class 4 interaction
        ' branch.
        If lBool_Continuous OrElse lBool_Free Then
            ReDim MuY(0)
            ReDim MuZ(0)
            ReDim MuLT(0)
            ReDim NcrTSeg(0)
            NcrT = 99999.99999999999
            NcrTSeg(0) = 99999.99999999999
            ReDim BetaMY(0)
            ReDim BetaMZ(0)
            ReDim BetaMLT(0)
            ReDim kY(0)
            ReDim kZ(0)
            ReDim CmY(0)
            ReDim CmZ(0)
            ReDim CmLT(0)
            ReDim Kyy(0)
            ReDim Kyz(0)
            ReDim Kzy(0)
            ReDim Kzz(0)
            ReDim kLT(0)
        Else
            ReDim MuY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim MuZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim MuLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim NcrTSeg(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim BetaMY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim BetaMZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim BetaMLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim kY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim kZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim CmY(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim CmZ(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim CmLT(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Kyy(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Kyz(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Kzy(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim Kzz(MyMember.LateralRestraints.xSections.Count - 2)
            ReDim kLT(MyMember.LateralRestraints.xSections.Count - 2)
        End If

        ' The three flags become True only when NEd exceeds the matching critical force. That
        ' skips the Mu and Cm formulas, whose factors 1 - NEd / Ncr would turn negative.
        lBool_Ncrz = False
        lBool_Ncry = False
        lBool_NcrT = False
        MyLoadCase = Nothing
        McrMethod = enu_McrAnalytique.Non

        ' McrRatio -1 means no critical moment has been computed yet. The value -2 is set later
        ' when LTBeamN reports an error, and it blocks RatioLT.
        McrRatio = -1
        MsgLTBeam = String.Empty
        ' FactorReductionKE scales the stiffness in the deflection analysis. It also enters every
        ' theta slenderness as Sqrt(Ky / KE); for example, Ky 0.6 and KE 0.4 multiply the ambient
        ' slenderness by about 1.22.
        FactorReductionKE = FacteurReductionTemp(2, TempF, pas)

        ' Only ticked combinations that carry forces are checked. Otherwise the method ends
        ' without touching CombFireSatisfied or the running maxima. Once inside, CombFireSatisfied
        ' starts True and each failed ratio test clears it for the rest of the call.
        If MyMember.CombinaisonsELF(I).IsChecked AndAlso Not MyMember.CombinaisonsELF(I).CheckIfNoForces() Then
            CombFireSatisfied = True
            MyLoadCase = MyMember.CombinaisonsELF(I).LoadCase
            ' McrMethod is fixed before the analysis. The value enu_McrAnalytique.Non later routes
            ' the critical moment to LTBeamN instead of CriticalMoment.
            McrMethod = IsMcrAnalytique(MyMember, MyLoadCase)
            ' The load case defines its sections and then its forces. Every later iSec, kStart and
            ' kEnd indexes MyLoadCase.xSections and the force arrays built here.
            MyLoadCase.SectionsDefinition(MyMember)
            MyLoadCase.InternalForces(MyMember)

            ' Deflections use a stiffness of FactorReductionKE times the fixed factor 210000000.0
            ' times the inertia of the bending axis, so fire softening enlarges them. The class 4
            ' Cm formulas later read these deflections through Wmax, Wmin and w.
            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                MyLoadCase.Deflections(MyMember, FactorReductionKE * EYOUNG * MySection.Iyy())
                ' For biaxial bending with discrete restraints kept, a 2D elastic analysis
                ' supplies the zz forces. Otherwise the member is switched to SimplySupported for
                ' the two zz calls and restored straight after, so all later code sees its real
                ' support type.
                If MyMember.LateralRestraints.xSections.Count > 2 AndAlso MyFire.lIntermediateRestraints Then
                    Mod_Analyse2D.ElasticAnalysis2D_zz(MyMember, MySection, MyLoadCase, My.Forms.frm_MAIN.txt_TagAnalyse2D)
                Else
                    SupportSaved = MyMember.TypeOfSupport
                    MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                    MyLoadCase.InternalForces_zz(MyMember)
                    MyLoadCase.Deflections_zz(MyMember, FactorReductionKE * EYOUNG * MySection.Izz())
                    MyMember.TypeOfSupport = SupportSaved
                End If
            ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                MyLoadCase.Deflections(MyMember, FactorReductionKE * EYOUNG * MySection.Iyy())
            Else
                MyLoadCase.Deflections(MyMember, FactorReductionKE * EYOUNG * MySection.Izz())
            End If

            ' Every ratio array gets one slot per analysis section. The segment ratios use only
            ' their first few indices.
            ReDim RatioN(MyLoadCase.xSections.Count - 1)
            ReDim RatioVy(MyLoadCase.xSections.Count - 1)
            ReDim RatioVz(MyLoadCase.xSections.Count - 1)
            ReDim RatioMy(MyLoadCase.xSections.Count - 1)
            ReDim RatioMz(MyLoadCase.xSections.Count - 1)
            ReDim RatioNMy(MyLoadCase.xSections.Count - 1)
            ReDim RatioNMz(MyLoadCase.xSections.Count - 1)
            ReDim RatioNMyMz(MyLoadCase.xSections.Count - 1)
            ReDim RatioMyV(MyLoadCase.xSections.Count - 1)
            ReDim RatioMzV(MyLoadCase.xSections.Count - 1)
            ReDim RatioNb(MyLoadCase.xSections.Count - 1)
            ReDim RatioLT(MyLoadCase.xSections.Count - 1)
            ReDim RatioInteract1(MyLoadCase.xSections.Count - 1)
            ReDim RatioInteract2(MyLoadCase.xSections.Count - 1)

            ' -1 marks a check that does not apply. It passes every <= 1 test feeding
            ' CombFireSatisfied and never beats a stored maximum. For example, a yy-only member
            ' keeps RatioVz, RatioMz and RatioMzV at -1.
            For iSec As Integer = 0 To MyLoadCase.xSections.Count - 1
                RatioN(iSec) = -1
                RatioVy(iSec) = -1
                RatioVz(iSec) = -1
                RatioMy(iSec) = -1
                RatioMz(iSec) = -1
                RatioNMy(iSec) = -1
                RatioNMz(iSec) = -1
                RatioNMyMz(iSec) = -1
                RatioMyV(iSec) = -1
                RatioMzV(iSec) = -1
                RatioNb(iSec) = -1
                RatioLT(iSec) = -1
                RatioInteract1(iSec) = -1
                RatioInteract2(iSec) = -1
            Next

            ' The maxima are reset on each call, so only this combination's values are compared
            ' against GammaFLS at the end.
            For iRatio As Integer = 0 To 20
                RatioMax(iRatio) = -1
                xMax(iRatio) = 0
            Next

            ' NEd is a single value for the whole member, and positive values are treated as
            ' compression. Buckling, effective area and interaction are evaluated only for
            ' positive NEd. The tension moment reduction applies only below -0.00001.
            NEd = MyLoadCase.AxialForce

            ' These are member-wide absolute peaks; an axis that is not bent keeps its default 0.
            ' The buckling loop later overwrites them with segment peaks.
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                MyEdMax = Math.Max(Math.Abs(MyLoadCase.Mmax), Math.Abs(MyLoadCase.Mmin))
            Else
                MzEdMax = Math.Max(Math.Abs(MyLoadCase.Mmax), Math.Abs(MyLoadCase.Mmin))
            End If
            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                MzEdMax = Math.Max(Math.Abs(MyLoadCase.Mmax_zz), Math.Abs(MyLoadCase.Mmin_zz))
            End If

            GAMMA = MyMember.Gamma

#Region "Classes of cross sections"

            ' With no bending, the section is classified for compression alone, with 0.0 as the
            ' fourth argument. Otherwise each bent axis is classified with 1.0 and the worse
            ' flange and web classes are kept. The per-axis classes start at 1, so an unbent axis
            ' never raises the result. For example, yy giving flange 2 and web 3 with zz unbent
            ' yields ClassFlange 2 and ClassWeb 3.
            If MyEdMax + MzEdMax <= 0.00001 Then
                ClassifySectionfi(MyMember, 0, NEd, 0.0, MySection, ClassFlange, ClassWeb)
            Else
                ClassFlange_y = 1
                ClassWeb_y = 1
                ClassFlange_z = 1
                ClassWeb_z = 1
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ClassifySectionfi(MyMember, 0, NEd, 1.0, MySection, ClassFlange_y, ClassWeb_y)
                End If
                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                    ClassifySectionfi(MyMember, 1, NEd, 1.0, MySection, ClassFlange_z, ClassWeb_z)
                End If
                ClassFlange = Math.Max(ClassFlange_y, ClassFlange_z)
                ClassWeb = Math.Max(ClassWeb_y, ClassWeb_z)
            End If
            ' Class 4 alone triggers the effective properties and every K02-based branch below.
            ClassSection = Math.Max(ClassFlange, ClassWeb)

            ' For each axis the smaller of the two effective moduli is kept, so the weaker fibre
            ' governs the class 4 bending resistance.
            If ClassSection = 4 Then
                AEff = MySection.AireEfficace(ClassFlange, ClassWeb, epsilon_)
                MySection.ModuleEfficace_yy(ClassFlange, ClassWeb, epsilon_, Weff_y1, Weff_y2)
                Weff_y = Math.Min(Weff_y1, Weff_y2)
                MySection.ModuleEfficace_zz(ClassFlange, ClassWeb, epsilon_, Weff_z1, Weff_z2)
                Weff_z = Math.Min(Weff_z1, Weff_z2)
            End If

#End Region

#Region "Imperfection factors"

            ' For classes 1 to 3, or any class with pas = 0, all three imperfection factors equal
            ' 0.65 * epsilon_ whatever the buckling curve; epsilon_ = 1 gives 0.65. Otherwise each
            ' axis and lateral-torsional buckling takes its curve-based factor. FactorReductionKy
            ' is recomputed with unchanged arguments.
            If ClassSection < 4 OrElse pas = 0 Then
                FactorReductionKy = FacteurReductionTemp(1, TempF, pas)
                AlphaFire = 0.65 * epsilon_
                AlphaY = AlphaFire
                AlphaZ = AlphaFire
                AlphaLT = AlphaFire
            Else
                AlphaY = ImperfectionFactor(BucklingCurve_y)
                AlphaZ = ImperfectionFactor(BucklingCurve_z)
                AlphaLT = ImperfectionFactor(BucklingCurveLT)
            End If

#End Region

#Region "Resistance of cross-sections"

            ' Compression on a class 4 section uses the effective area. Tension, zero force and
            ' classes 1 to 3 use the gross area.
            If NEd >= 0 Then
                If ClassSection = 4 Then
                    NRk = AEff * Fy
                Else
                    NRk = MySection.Area() * Fy
                End If
            Else
                NRk = MySection.Area() * Fy
            End If

            ' Ambient plastic shear resistance is shear area times Fy / Sqrt(3). VplRk_y uses Avz
            ' with the member's Eta and is checked against the shear of the primary bending axis.
            ' The bending resistance uses the plastic modulus for classes 1 to 2, the elastic
            ' modulus for class 3 and the effective modulus for class 4.
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                VplRk_y = MySection.Avz(MyMember.ECFactors.Eta) * Fy / Math.Sqrt(3)
                Select Case ClassSection
                    Case 1, 2
                        MyRk = MySection.Wply() * Fy
                    Case 3
                        MyRk = MySection.Wely() * Fy
                    Case Else
                        MyRk = Weff_y * Fy
                End Select
                MyRd = MyRk / GAMMA.GammaM0
            End If

            ' The minor-axis shear resistance takes Avy without Eta. The minor-axis bending
            ' resistance uses the same class-based choice of modulus.
            If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                VplRk_z = MySection.Avy() * Fy / Math.Sqrt(3)
                Select Case ClassSection
                    Case 1, 2
                        MzRk = MySection.Wplz() * Fy
                    Case 3
                        MzRk = MySection.Welz() * Fy
                    Case Else
                        MzRk = Weff_z * Fy
                End Select
                MzRd = MzRk / GAMMA.GammaM0
            End If

            ' Fire shear resistance scales the ambient value by Ky, or by K02 for class 4, and
            ' divides by GammaMfi_steel. For an axis that is not bent, VplRk stays 0, but its
            ' ratio is never formed.
            If ClassSection <> 4 Then
                VfiRd_y = FactorReductionKy * VplRk_y / GAMMA.GammaMfi_steel
                VfiRd_z = FactorReductionKy * VplRk_z / GAMMA.GammaMfi_steel
            Else
                VfiRd_y = FactorReductionK02 * VplRk_y / GAMMA.GammaMfi_steel
                VfiRd_z = FactorReductionK02 * VplRk_z / GAMMA.GammaMfi_steel
            End If

            ' Kappa1 is 1 for four-sided exposure or a vertical member, 0.7 when lNotThickness is
            ' set, and 0.85 otherwise. The Or evaluates both tests but has no side effects.
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                If ClassSection < 4 OrElse pas = 0 Then
                    If MyFire.FireExposure = Enum_FireExposure.FourSides Or MyMember.Orientation = Enum_Orientation.Vertical Then
                        Kappa1 = 1
                    ElseIf MyFire.lNotThickness Then
                        Kappa1 = 0.7
                    Else
                        Kappa1 = 0.85
                    End If
                    Kappa2 = 1
                    ' The fire moment is the smaller of two values: MyRd rescaled by GammaM0 /
                    ' GammaMfi_steel, and MyRd times the reduction over Kappa1 * Kappa2. For
                    ' example, Ky 0.6, Kappa1 0.85, Kappa2 1 and equal partial factors give min(1,
                    ' 0.706), so MyFiRd is 0.706 MyRd.
                    If ClassSection < 4 Then
                        MyFiRd = MyRd * Math.Min(GAMMA.GammaM0 / GAMMA.GammaMfi_steel, FactorReductionKy / (Kappa1 * Kappa2))
                    Else
                        MyFiRd = MyRd * Math.Min(GAMMA.GammaM0 / GAMMA.GammaMfi_steel, FactorReductionK02 / (Kappa1 * Kappa2))
                    End If
                Else
                    ' Class 4 with pas not 0 applies K02 directly, with no adaptation factors and
                    ' no cap, after converting MyRd from GammaM0 to GammaMfi_steel.
                    MyFiRd = FactorReductionK02 * MyRd * GAMMA.GammaM0 / GAMMA.GammaMfi_steel
                End If
            End If

            If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                If ClassSection < 4 OrElse pas = 0 Then
                    ' Biaxial bending re-derives Kappa1 with the same rule as for yy. Pure zz
                    ' bending leaves it at its initial 1, so exposure and orientation do not
                    ' change MzFiRd.
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        If MyFire.FireExposure = Enum_FireExposure.FourSides Or MyMember.Orientation = Enum_Orientation.Vertical Then
                            Kappa1 = 1
                        ElseIf MyFire.lNotThickness Then
                            Kappa1 = 0.7
                        Else
                            Kappa1 = 0.85
                        End If
                    End If
                    Kappa2 = 1
                    If ClassSection < 4 Then
                        MzFiRd = MzRd * Math.Min(GAMMA.GammaM0 / GAMMA.GammaMfi_steel, FactorReductionKy / (Kappa1 * Kappa2))
                    Else
                        MzFiRd = MzRd * Math.Min(GAMMA.GammaM0 / GAMMA.GammaMfi_steel, FactorReductionK02 / (Kappa1 * Kappa2))
                    End If
                Else
                    MzFiRd = FactorReductionK02 * MzRd * GAMMA.GammaM0 / GAMMA.GammaMfi_steel
                End If
            End If

#End Region

#Region "Flexural buckling"

            ' Buckling terms are evaluated only for compression above 0.00001. Otherwise NbFiRd,
            ' Mu and the moment factors keep their defaults, and RatioNb stays -1.
            If NEd > 0.00001 Then
                ' Three branch sets follow. Classes 1 to 3, or pas = 0, use the geometric
                ' slenderness Lcr / i, except class 4 within that set, which uses Sqrt(AEff * Fy /
                ' Ncr). The class 4 set with pas not 0 always uses Ncr. In each set the bent axis
                ' uses the whole-member length, and the restrained axis works per segment when
                ' discrete restraints exist.
                If ClassSection < 4 OrElse pas = 0 Then
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        If ClassSection < 4 Then
                            LambdaY0 = LcrY0 / MySection.iy()
                            ' The geometric slenderness is divided by Math.PI *
                            ' Math.Sqrt(893.6170212765958) * epsilon_ to make it non-dimensional.
                            ' The theta value then multiplies by Sqrt(Ky / KE); a bar slenderness
                            ' of 0.8 with Ky / KE = 1.5 becomes about 0.98.
                            LambdaBarY0 = LambdaY0 / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                            LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                        Else
                            ' Class 4 with pas = 0 takes the slenderness from the effective area
                            ' and the whole-member NcrY(0). Its temperature factor uses K02
                            ' instead of Ky.
                            LambdaBarY0 = Math.Sqrt(AEff * Fy / NcrY(0))
                            LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                        End If
                        If lBool_Free Then
                            If ClassSection < 4 Then
                                LambdaZ0 = LcrZ0 / MySection.iz()
                                LambdaBarZ0 = LambdaZ0 / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                                LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                            Else
                                LambdaBarZ0 = Math.Sqrt(AEff * Fy / NcrZ(0))
                                LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                            End If
                        ElseIf Not lBool_Continuous Then
                            ' Reaching this point means lBool_Intermediate is True, because Free
                            ' and Continuous are both False. The loop walks from iStart to the
                            ' next restraint with both flanges held and stores that interval as
                            ' the weak-axis length of segment iSeg. For example, restraints at 0,
                            ' 2, 5 and 8, held on both flanges only at 2 and 8, give segments of 2
                            ' and 6. The loop stops once iEnd is the last restraint.
                            iSeg = 0
                            iStart = 0
                            iEnd = 0
                            While (Not lBool_Intermediate AndAlso iSeg = 0) OrElse (lBool_Intermediate AndAlso iEnd < MyMember.LateralRestraints.xSections.Count - 1)
                                If lBool_Intermediate Then
                                    For iRest As Integer = iStart + 1 To MyMember.LateralRestraints.xSections.Count - 1
                                        If MyMember.LateralRestraints.xSections(iRest).RestrainedFlanges = enu_RestrainedFlanges.Both Then
                                            iEnd = iRest
                                            Exit For
                                        End If
                                    Next
                                End If
                                LcrZ(iSeg) = MyMember.LateralRestraints.xSections(iEnd).x - MyMember.LateralRestraints.xSections(iStart).x
                                LambdaZ(iSeg) = LcrZ(iSeg) / MySection.iz()
                                LambdaBarZ(iSeg) = LambdaZ(iSeg) / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                                If ClassSection < 4 Then
                                    LambdaBarZTheta(iSeg) = LambdaBarZ(iSeg) * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                                Else
                                    LambdaBarZTheta(iSeg) = LambdaBarZ(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                End If
                                iSeg += 1
                                iStart = iEnd
                            End While
                        End If
                    Else
                        ' For zz bending the roles swap: zz is bent over the whole member and yy
                        ' is the restrained axis.
                        If lBool_Free Then
                            If ClassSection < 4 Then
                                LambdaY0 = LcrY0 / MySection.iy()
                                LambdaBarY0 = LambdaY0 / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                                LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                            Else
                                LambdaBarY0 = Math.Sqrt(AEff * Fy / NcrY(0))
                                LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                            End If
                        ElseIf Not lBool_Continuous Then
                            If ClassSection < 4 Then
                                LambdaY0 = LcrY0 / MySection.iy()
                                LambdaBarY0 = LambdaY0 / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                                LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                            Else
                                LambdaBarY0 = Math.Sqrt(AEff * Fy / NcrY(0))
                                LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                            End If
                            ' The yy intervals here run between consecutive restraints whatever
                            ' flanges they hold. The zz loop above instead skips ahead to the next
                            ' restraint with both flanges held.
                            For iRest As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                LcrY(iRest) = MyMember.LateralRestraints.xSections(iRest + 1).x - MyMember.LateralRestraints.xSections(iRest).x
                                If ClassSection < 4 Then
                                    LambdaY(iRest) = LcrY(iRest) / MySection.iy()
                                    LambdaBarY(iRest) = LambdaY(iRest) / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                                    LambdaBarYTheta(iRest) = LambdaBarY(iRest) * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                                Else
                                    NcrY(iRest) = PiSquareE * MySection.Iyy() / LcrY(iRest) ^ 2
                                    LambdaBarY(iRest) = Math.Sqrt(AEff * Fy / NcrY(iRest))
                                    LambdaBarYTheta(iRest) = LambdaBarY(iRest) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                End If
                            Next
                        End If
                        ' The z axis, bent in this branch, always uses the whole-member length
                        ' LcrZ0.
                        If ClassSection < 4 Then
                            LambdaZ0 = LcrZ0 / MySection.iz()
                            LambdaBarZ0 = LambdaZ0 / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                            LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                        Else
                            LambdaBarZ0 = Math.Sqrt(AEff * Fy / NcrZ(0))
                            LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                        End If
                    End If
                ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' Class 4 with pas not 0 takes every slenderness from the effective area and
                    ' Ncr. The restrained axis gets both a whole-member value, held in the
                    ' 0-suffixed scalars, and per-segment values.
                    LambdaBarY0 = Math.Sqrt(AEff * Fy / NcrY(0))
                    LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                    If lBool_Free Then
                        LambdaBarZ0 = Math.Sqrt(AEff * Fy / NcrZ(0))
                        LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                    ElseIf Not lBool_Continuous Then
                        LambdaBarZ0 = Math.Sqrt(AEff * Fy / NcrZ(0))
                        LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                        iSeg = 0
                        iStart = 0
                        iEnd = 0
                        While (Not lBool_Intermediate AndAlso iSeg = 0) OrElse (lBool_Intermediate AndAlso iEnd < MyMember.LateralRestraints.xSections.Count - 1)
                            If lBool_Intermediate Then
                                For iRest As Integer = iStart + 1 To MyMember.LateralRestraints.xSections.Count - 1
                                    If MyMember.LateralRestraints.xSections(iRest).RestrainedFlanges = enu_RestrainedFlanges.Both Then
                                        iEnd = iRest
                                        Exit For
                                    End If
                                Next
                            End If
                            LcrZ(iSeg) = MyMember.LateralRestraints.xSections(iEnd).x - MyMember.LateralRestraints.xSections(iStart).x
                            NcrZ(iSeg) = PiSquareE * MySection.Izz() / LcrZ(iSeg) ^ 2
                            LambdaBarZ(iSeg) = Math.Sqrt(AEff * Fy / NcrZ(iSeg))
                            LambdaBarZTheta(iSeg) = LambdaBarZ(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                            iSeg += 1
                            iStart = iEnd
                        End While
                    End If
                Else
                    If lBool_Free Then
                        LambdaBarY0 = Math.Sqrt(AEff * Fy / NcrY(0))
                        LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                    ElseIf Not lBool_Continuous Then
                        LambdaBarY0 = Math.Sqrt(AEff * Fy / NcrY(0))
                        LambdaBarYTheta0 = LambdaBarY0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                        For iRest As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            LcrY(iRest) = MyMember.LateralRestraints.xSections(iRest + 1).x - MyMember.LateralRestraints.xSections(iRest).x
                            NcrY(iRest) = PiSquareE * MySection.Iyy() / LcrY(iRest) ^ 2
                            LambdaBarY(iRest) = Math.Sqrt(AEff * Fy / NcrY(iRest))
                            LambdaBarYTheta(iRest) = LambdaBarY(iRest) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                        Next
                    End If
                    LambdaBarZ0 = Math.Sqrt(AEff * Fy / NcrZ(0))
                    LambdaBarZTheta0 = LambdaBarZ0 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                End If

                ' This set uses the fire form Phi = (1 + Alpha * LambdaTheta + LambdaTheta^2) / 2,
                ' with no 0.2 plateau. For example, Alpha 0.65 and LambdaTheta 1.0 give 1.325.
                If ClassSection < 4 OrElse pas = 0 Then
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        PhiY0 = (1 + AlphaY * LambdaBarYTheta0 + LambdaBarYTheta0 ^ 2) / 2
                        If lBool_Free Then
                            PhiZ0 = (1 + AlphaZ * LambdaBarZTheta0 + LambdaBarZTheta0 ^ 2) / 2
                        ElseIf Not lBool_Continuous Then
                            PhiZ0 = (1 + AlphaZ * LambdaBarZTheta0 + LambdaBarZTheta0 ^ 2) / 2
                            For iRest As Integer = 0 To MyMember.LateralRestraints.nbRealRestraints(MyMember.BendingAxis) - 2
                                PhiZ(iRest) = (1 + AlphaZ * LambdaBarZTheta(iRest) + LambdaBarZTheta(iRest) ^ 2) / 2
                            Next
                        End If
                    Else
                        PhiZ0 = (1 + AlphaZ * LambdaBarZTheta0 + LambdaBarZTheta0 ^ 2) / 2
                        If lBool_Free Then
                            PhiY0 = (1 + AlphaY * LambdaBarYTheta0 + LambdaBarYTheta0 ^ 2) / 2
                        ElseIf Not lBool_Continuous Then
                            For iRest As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                PhiY(iRest) = (1 + AlphaY * LambdaBarYTheta(iRest) + LambdaBarYTheta(iRest) ^ 2) / 2
                            Next
                        End If
                    End If
                ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' The class 4 set with pas not 0 uses LambdaTheta - 0.2, which lowers Phi by
                    ' Alpha * 0.1. For example, Alpha 0.34 and LambdaTheta 1.0 give 1.136 instead
                    ' of 1.17.
                    PhiY0 = (1 + AlphaY * (LambdaBarYTheta0 - 0.2) + LambdaBarYTheta0 ^ 2) / 2
                    If lBool_Free Then
                        PhiZ0 = (1 + AlphaZ * (LambdaBarZTheta0 - 0.2) + LambdaBarZTheta0 ^ 2) / 2
                    ElseIf Not lBool_Continuous Then
                        For iRest As Integer = 0 To MyMember.LateralRestraints.nbRealRestraints(MyMember.BendingAxis) - 2
                            PhiZ(iRest) = (1 + AlphaZ * (LambdaBarZTheta(iRest) - 0.2) + LambdaBarZTheta(iRest) ^ 2) / 2
                        Next
                    End If
                Else
                    If lBool_Free Then
                        PhiY0 = (1 + AlphaY * (LambdaBarYTheta0 - 0.2) + LambdaBarYTheta0 ^ 2) / 2
                    ElseIf Not lBool_Continuous Then
                        For iRest As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            PhiY(iRest) = (1 + AlphaY * (LambdaBarYTheta(iRest) - 0.2) + LambdaBarYTheta(iRest) ^ 2) / 2
                        Next
                    End If
                    PhiZ0 = (1 + AlphaZ * (LambdaBarZTheta0 - 0.2) + LambdaBarZTheta0 ^ 2) / 2
                End If

                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' Chi = 1 / (Phi + Sqrt(Phi^2 - LambdaTheta^2)), capped at 1. Phi 1.325 and
                    ' LambdaTheta 1.0 give about 0.456, and zero slenderness gives Phi 0.5 and Chi
                    ' exactly 1.
                    ChiY0 = Math.Min(1 / (PhiY0 + Math.Sqrt(PhiY0 ^ 2 - LambdaBarYTheta0 ^ 2)), 1)
                    ChiY(0) = ChiY0
                    If lBool_Free Then
                        ChiZ0 = Math.Min(1 / (PhiZ0 + Math.Sqrt(PhiZ0 ^ 2 - LambdaBarZTheta0 ^ 2)), 1)
                    ElseIf Not lBool_Continuous Then
                        ' The restrained axis keeps the smallest segment Chi in ChiZ0, so the
                        ' weakest interval governs member buckling.
                        ChiZ0 = 1
                        For iRest As Integer = 0 To MyMember.LateralRestraints.nbRealRestraints(MyMember.BendingAxis) - 2
                            ChiZ(iRest) = Math.Min(1 / (PhiZ(iRest) + Math.Sqrt(PhiZ(iRest) ^ 2 - LambdaBarZTheta(iRest) ^ 2)), 1)
                            ChiZ0 = Math.Min(ChiZ0, ChiZ(iRest))
                        Next
                    Else
                        ' Under continuous restraint the restrained axis cannot buckle, so its Chi
                        ' is set to 1 directly. LcrY(0) receives the whole-member length.
                        LcrY(0) = LcrY0
                        ChiZ(0) = 1
                        ChiZ0 = 1
                    End If
                Else
                    If lBool_Free Then
                        ChiY0 = Math.Min(1 / (PhiY0 + Math.Sqrt(PhiY0 ^ 2 - LambdaBarYTheta0 ^ 2)), 1)
                    ElseIf Not lBool_Continuous Then
                        ChiY0 = 1
                        For iRest As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 2
                            ChiY(iRest) = Math.Min(1 / (PhiY(iRest) + Math.Sqrt(PhiY(iRest) ^ 2 - LambdaBarYTheta(iRest) ^ 2)), 1)
                            ChiY0 = Math.Min(ChiY0, ChiY(iRest))
                        Next
                    Else
                        LcrZ(0) = LcrZ0
                        ChiY(0) = 1
                        ChiY0 = 1
                    End If
                    ChiZ0 = Math.Min(1 / (PhiZ0 + Math.Sqrt(PhiZ0 ^ 2 - LambdaBarZTheta0 ^ 2)), 1)
                    ChiZ(0) = ChiZ0
                End If

                ' Member buckling uses the lower of the two whole-member Chi values. For example,
                ' ChiZ0 0.456, Ky 0.6, NRk 1000 and GammaMfi_steel 1 give NbFiRd of about 274.
                ChiMinFi = Math.Min(ChiY0, ChiZ0)
                If ClassSection < 4 Then
                    NbFiRd = ChiMinFi * FactorReductionKy * NRk / GAMMA.GammaMfi_steel
                Else
                    NbFiRd = ChiMinFi * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel
                End If

                ' The critical-force flags are set only for the bent axis and only without
                ' continuous restraint; a continuous member keeps both flags False.
                If Not lBool_Continuous Then
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        lBool_Ncry = NEd > NcrY(0)
                    Else
                        lBool_Ncrz = NEd > NcrZ(0)
                    End If
                End If

                ' MuY = (1 - NEd / NcrY) / (1 - ChiY0 * NEd / NcrY), computed only while NEd stays
                ' below NcrY. For example, NEd / NcrY 0.2 and ChiY0 0.5 give 0.8 / 0.9 = 0.889.
                ' Only one of MuY(0) and MuZ(0) is written, chosen by bending axis.
                If Not lBool_Ncry AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    MuY(0) = (1 - NEd / NcrY(0)) / (1 - ChiY0 * NEd / NcrY(0))
                End If
                If Not lBool_Ncrz AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                    MuZ(0) = (1 - NEd / NcrZ(0)) / (1 - ChiZ0 * NEd / NcrZ(0))
                End If

#Region "Equivalent uniform moment factors"

                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' The factor blends BetaMPsi = 1.8 - 0.7 Psi with BetaMQ = 1.3 in proportion
                    ' to MQ over DeltaM. For example, Psi 0, MQ 50 and DeltaM 150 give 1.8 + 50 *
                    ' (1.3 - 1.8) / 150 = 1.633.
                    PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MaxMEd, PsiY)
                    If ClassSection < 4 OrElse pas = 0 Then
                        BetaMPsiY = 1.8 - 0.7 * PsiY
                        ' M1 is the end moment of larger magnitude and M2 the other one. When the
                        ' magnitudes are equal, the last section becomes M1.
                        If Math.Abs(MyLoadCase.MEd(0)) > Math.Abs(MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)) Then
                            M1y = MyLoadCase.MEd(0)
                            M2y = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                        Else
                            M1y = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                            M2y = MyLoadCase.MEd(0)
                        End If
                        qY = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                        MQY = qY * MyMember.Length ^ 2 / 8
                        BetaMQY = 1.3
                        If Not lBool_Ncry Then
                            ' xMaxM and MSpanY locate and evaluate the span extreme of the
                            ' end-moment line plus the parabola from q. For Psi <= 0, MOther is
                            ' whichever end moment has the opposite sign to MSpan, so DeltaM spans
                            ' the whole diagram. For positive Psi only the span moment counts.
                            xMaxM = MyMember.Length - 2 / qY * (M1y * (1 - PsiY) / MyMember.Length)
                            MSpanY = 0.5 * qY * (MyMember.Length * xMaxM - 0.5 * xMaxM ^ 2) + M1y * (1 - (1 - PsiY) * xMaxM / MyMember.Length)
                            If PsiY <= 0 Then
                                If (MSpanY >= 0 And M1y >= 0) Or (MSpanY <= 0 And M1y <= 0) Then
                                    MOtherY = M2y
                                Else
                                    MOtherY = M1y
                                End If
                                DeltaMY = Math.Abs(MSpanY) + Math.Abs(MOtherY)
                            Else
                                DeltaMY = Math.Abs(MSpanY)
                            End If
                            ' When DeltaM is near zero the blend cannot be formed. A non-positive
                            ' Psi then takes BetaMQ and a positive Psi takes BetaMPsi.
                            If DeltaMY > 0.00001 Then
                                BetaMY(0) = BetaMPsiY + MQY * (BetaMQY - BetaMPsiY) / DeltaMY
                            ElseIf PsiY < 0.00001 Then
                                BetaMY(0) = BetaMQY
                            Else
                                BetaMY(0) = BetaMPsiY
                            End If
                        End If
                    ElseIf Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1)) < 0.00001 Then
                        ' Class 4 with pas not 0 uses Cmy0 in place of BetaM. With no transverse
                        ' load, Cmy0 = 0.79 + 0.21 Psi + 0.36 (Psi - 0.33) NEd / NcrY; for
                        ' example, Psi 1 and NEd / NcrY 0.1 give about 1.024.
                        PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MaxMEd, PsiY)
                        If Not lBool_Ncry Then
                            Cmy0 = 0.79 + 0.21 * PsiY + 0.36 * (PsiY - 0.33) * NEd / NcrY(0)
                        End If
                    Else
                        ' With transverse load, Cmy0 uses the peak deflection: 1 + (PiSquareE Iyy
                        ' |w| / (L^2 MyEdMax) - 1) NEd / NcrY. A bracket ratio of exactly 1 leaves
                        ' Cmy0 at 1.
                        WEd_max = Math.Max(Math.Abs(MyLoadCase.Wmax), Math.Abs(MyLoadCase.Wmin))
                        If Not lBool_Ncry Then
                            Cmy0 = 1 + (PiSquareE * MySection.Iyy() * Math.Abs(WEd_max) / (MyMember.Length ^ 2 * MyEdMax) - 1) * NEd / NcrY(0)
                        End If
                    End If
                Else
                    ' Bending about zz alone repeats the same derivation on MEd, which then
                    ' carries the zz moments, and writes BetaMZ(0) or Cmz0.
                    PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MaxMEd, PsiZ)
                    If ClassSection < 4 OrElse pas = 0 Then
                        BetaMPsiZ = 1.8 - 0.7 * PsiZ
                        If Math.Abs(MyLoadCase.MEd(0)) > Math.Abs(MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)) Then
                            M1z = MyLoadCase.MEd(0)
                            M2z = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                        Else
                            M1z = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                            M2z = MyLoadCase.MEd(0)
                        End If
                        qZ = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                        MQZ = qZ * MyMember.Length ^ 2 / 8
                        BetaMQZ = 1.3
                        If Not lBool_Ncry Then
                            xMaxM = MyMember.Length - 2 / qZ * (M1z * (1 - PsiZ) / MyMember.Length)
                            MSpanZ = 0.5 * qZ * (MyMember.Length * xMaxM - 0.5 * xMaxM ^ 2) + M1z * (1 - (1 - PsiZ) * xMaxM / MyMember.Length)
                            If PsiZ <= 0 Then
                                If (MSpanZ >= 0 And M1z >= 0) Or (MSpanZ <= 0 And M1z <= 0) Then
                                    MOtherZ = M2z
                                Else
                                    MOtherZ = M1z
                                End If
                                DeltaMZ = Math.Abs(MSpanZ) + Math.Abs(MOtherZ)
                            Else
                                DeltaMZ = Math.Abs(MSpanZ)
                            End If
                            If DeltaMZ > 0.00001 Then
                                BetaMZ(0) = BetaMPsiZ + MQZ * (BetaMQZ - BetaMPsiZ) / DeltaMZ
                            ElseIf PsiZ < 0.00001 Then
                                BetaMZ(0) = BetaMQZ
                            Else
                                BetaMZ(0) = BetaMPsiZ
                            End If
                        End If
                    ElseIf Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1)) < 0.00001 Then
                        PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MaxMEd, PsiZ)
                        If Not lBool_Ncrz Then
                            Cmz0 = 0.79 + 0.21 * PsiZ + 0.36 * (PsiZ - 0.33) * NEd / NcrZ(0)
                        End If
                    Else
                        WEd_max = Math.Max(Math.Abs(MyLoadCase.Wmax), Math.Abs(MyLoadCase.Wmin))
                        If Not lBool_Ncrz Then
                            Cmz0 = 1 + (PiSquareE * MySection.Izz() * Math.Abs(WEd_max) / (MyMember.Length ^ 2 * MzEdMax) - 1) * NEd / NcrZ(0)
                        End If
                    End If
                End If

                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                    ' A biaxial member derives its z factor again from MEd_zz. Only BetaMZ(0) or
                    ' Cmz0 is written, so the y results above are kept.
                    PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd_zz, MaxMEd, PsiZ)
                    If ClassSection < 4 OrElse pas = 0 Then
                        BetaMPsiZ = 1.8 - 0.7 * PsiZ
                        If Math.Abs(MyLoadCase.MEd_zz(0)) > Math.Abs(MyLoadCase.MEd_zz(MyLoadCase.xSections.Count - 1)) Then
                            M1z = MyLoadCase.MEd_zz(0)
                            M2z = MyLoadCase.MEd_zz(MyLoadCase.xSections.Count - 1)
                        Else
                            M1z = MyLoadCase.MEd_zz(MyLoadCase.xSections.Count - 1)
                            M2z = MyLoadCase.MEd_zz(0)
                        End If
                        qZ = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                        MQZ = qZ * MyMember.Length ^ 2 / 8
                        BetaMQZ = 1.3
                        If Not lBool_Ncry Then
                            xMaxM = MyMember.Length - 2 / qZ * (M1z * (1 - PsiZ) / MyMember.Length)
                            MSpanZ = 0.5 * qZ * (MyMember.Length * xMaxM - 0.5 * xMaxM ^ 2) + M1z * (1 - (1 - PsiZ) * xMaxM / MyMember.Length)
                            If PsiZ <= 0 Then
                                If (MSpanZ >= 0 And M1z >= 0) Or (MSpanZ <= 0 And M1z <= 0) Then
                                    MOtherZ = M2z
                                Else
                                    MOtherZ = M1z
                                End If
                                DeltaMZ = Math.Abs(MSpanZ) + Math.Abs(MOtherZ)
                            Else
                                DeltaMZ = Math.Abs(MSpanZ)
                            End If
                            If DeltaMZ > 0.00001 Then
                                BetaMZ(0) = BetaMPsiZ + MQZ * (BetaMQZ - BetaMPsiZ) / DeltaMZ
                            ElseIf PsiZ < 0.00001 Then
                                BetaMZ(0) = BetaMQY
                            Else
                                BetaMZ(0) = BetaMPsiZ
                            End If
                        End If
                    ElseIf Math.Abs(EquivalentUniformLoad_zz(MyLoadCase, 0, MyLoadCase.xSections.Count - 1)) < 0.00001 Then
                        PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd_zz, MaxMEd, PsiZ)
                        If Not lBool_Ncrz Then
                            Cmz0 = 0.79 + 0.21 * PsiZ + 0.36 * (PsiZ - 0.33) * NEd / NcrZ(0)
                        End If
                    Else
                        WEd_max = Math.Max(Math.Abs(MyLoadCase.Wmax), Math.Abs(MyLoadCase.Wmin))
                        If Not lBool_Ncrz Then
                            Cmz0 = 1 + (PiSquareE * MySection.Izz() * Math.Abs(WEd_max) / (MyMember.Length ^ 2 * MzEdMax) - 1) * NEd / NcrZ(0)
                        End If
                    End If
                End If

#End Region

            End If

#End Region

#Region "Check of the cross-sections"

            ' The cross-section checks run at every analysis section. Shears and the shear-reduced
            ' moments vary with iSec. The bending ratios use the member-wide peaks, so RatioMy and
            ' RatioMz are the same at every section. Because only a strictly larger ratio replaces
            ' the stored maximum, xMax keeps the first section.
            For iSec As Integer = 0 To MyLoadCase.xSections.Count - 1
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    MyEdSec = MyLoadCase.MEd(iSec)
                    ' VEd holds two values per section, and the larger absolute value governs; for
                    ' example, -30 and 25 give 30.
                    VEd_y = Math.Max(Math.Abs(MyLoadCase.VEd(iSec, 0)), Math.Abs(MyLoadCase.VEd(iSec, 1)))
                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                        MzEdSec = MyLoadCase.MEd_zz(iSec)
                        VEd_z = Math.Max(Math.Abs(MyLoadCase.VEd_zz(iSec, 0)), Math.Abs(MyLoadCase.VEd_zz(iSec, 1)))
                    End If
                Else
                    MzEdSec = MyLoadCase.MEd(iSec)
                    VEd_z = Math.Max(Math.Abs(MyLoadCase.VEd(iSec, 0)), Math.Abs(MyLoadCase.VEd(iSec, 1)))
                End If

                ' NfiRd does not depend on iSec. For example, Ky 0.6, NRk 1000 and GammaMfi_steel
                ' 1 give 600, so NEd of -300 or 300 gives RatioN 0.5.
                If ClassSection < 4 Then
                    NfiRd = FactorReductionKy * NRk / GAMMA.GammaMfi_steel
                Else
                    NfiRd = FactorReductionK02 * NRk / GAMMA.GammaMfi_steel
                End If

                RatioN(iSec) = Math.Abs(NEd) / NfiRd
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    RatioVy(iSec) = VEd_y / VfiRd_y
                End If
                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                    RatioVz(iSec) = VEd_z / VfiRd_z
                End If
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    RatioMy(iSec) = Math.Abs(MyEdMax) / MyFiRd
                End If
                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                    RatioMz(iSec) = Math.Abs(MzEdMax) / MzFiRd
                End If
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' At section level, axial force plus bending is checked as the plain sum of
                    ' the separate ratios; RatioN 0.3 and RatioMy 0.5 give 0.8.
                    RatioNMy(iSec) = RatioN(iSec) + RatioMy(iSec)
                End If
                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                    RatioNMz(iSec) = RatioN(iSec) + RatioMz(iSec)
                End If
                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                    RatioNMyMz(iSec) = RatioN(iSec) + RatioMy(iSec) + RatioMz(iSec)
                End If

                ' Shear up to half the fire shear resistance leaves the moment unreduced. Above
                ' that, Rho = (2 r - 1)^2, so r = 0.75 gives 0.25 and r = 1 gives 1.
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    If RatioVy(iSec) <= 0.5 Then
                        Rho = 0
                    Else
                        Rho = (2 * RatioVy(iSec) - 1) ^ 2
                    End If
                    ' The reduced plastic moment depends on profile type. I-sections subtract Rho
                    ' times (Hw Tw)^2 / (4 Tw), tubes scale Wply by 1 - Rho, and rectangular
                    ' hollow sections subtract twice the wall term. The result never exceeds MyRd.
                    ' Other profile types leave MyVRd at its earlier value.
                    Select Case MySection.TypeOfProfile
                        Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                            MyVRd = Math.Min((MySection.Wply() - Rho * (MySection.Hw() * MySection.Tw) ^ 2 / MySection.Tw / 4) * Fy / GAMMA.GammaM0, MyRd)
                        Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                            MyVRd = Math.Min(MySection.Wply() * (1 - Rho) * Fy / GAMMA.GammaM0, MyRd)
                        Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                            MyVRd = Math.Min((MySection.Wply() - 2 * Rho * (MySection.H_HS() * MySection.t) ^ 2 / MySection.t / 4) * Fy / GAMMA.GammaM0, MyRd)
                    End Select
                    ' The shear-reduced moment gets the same fire treatment as MyFiRd. The
                    ' reduction factor and partial-factor ratio come first, then the result is
                    ' divided by the Kappa factors and capped at MyVRd * GammaM0 / GammaMfi_steel.
                    ' Class 4 with pas not 0 skips the Kappa step.
                    If ClassSection < 4 OrElse pas = 0 Then
                        If ClassSection < 4 Then
                            MyVFiRd = FactorReductionKy * (GAMMA.GammaM0 / GAMMA.GammaMfi_steel) * MyVRd
                        Else
                            MyVFiRd = FactorReductionK02 * (GAMMA.GammaM0 / GAMMA.GammaMfi_steel) * MyVRd
                        End If
                        MyVFiRd = Math.Min(MyVRd * GAMMA.GammaM0 / GAMMA.GammaMfi_steel, MyVFiRd / (Kappa1 * Kappa2))
                    Else
                        MyVFiRd = FactorReductionK02 * (GAMMA.GammaM0 / GAMMA.GammaMfi_steel) * MyVRd
                    End If
                    RatioMyV(iSec) = Math.Abs(MyEdSec) / MyVFiRd
                End If

                If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                    If RatioVz(iSec) <= 0.5 Then
                        Rho = 0
                    Else
                        Rho = (2 * RatioVz(iSec) - 1) ^ 2
                    End If
                    Select Case MySection.TypeOfProfile
                        Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                            ' For minor-axis bending, I-sections subtract Rho * Avy^2 / (8 Tf).
                            ' The rectangular hollow section term uses the width B instead of the
                            ' height.
                            MzVRd = Math.Min((MySection.Wplz() - Rho * MySection.Avy() ^ 2 / MySection.Tf / 8) * Fy / GAMMA.GammaM0, MzRd)
                        Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                            MzVRd = Math.Min(MySection.Wplz() * (1 - Rho) * Fy / GAMMA.GammaM0, MzRd)
                        Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                            MzVRd = Math.Min((MySection.Wplz() - 2 * Rho * (MySection.B * MySection.t) ^ 2 / MySection.t / 4) * Fy / GAMMA.GammaM0, MzRd)
                    End Select
                    If ClassSection < 4 OrElse pas = 0 Then
                        If ClassSection < 4 Then
                            MzVFiRd = FactorReductionKy * (GAMMA.GammaM0 / GAMMA.GammaMfi_steel) * MzVRd
                        Else
                            MzVFiRd = FactorReductionK02 * (GAMMA.GammaM0 / GAMMA.GammaMfi_steel) * MzVRd
                        End If
                        MzVFiRd = Math.Min(MzVRd * GAMMA.GammaM0 / GAMMA.GammaMfi_steel, MzVFiRd / (Kappa1 * Kappa2))
                    Else
                        MzVFiRd = FactorReductionK02 * (GAMMA.GammaM0 / GAMMA.GammaMfi_steel) * MzVRd
                    End If
                    RatioMzV(iSec) = Math.Abs(MzEdSec) / MzVFiRd
                End If

                ' A section that fails any ratio clears CombFireSatisfied for the rest of the
                ' call, because the chain includes its previous value. Ratios left at -1 always
                ' pass.
                CombFireSatisfied = CombFireSatisfied AndAlso RatioN(iSec) <= 1 AndAlso RatioVz(iSec) <= 1 AndAlso RatioVy(iSec) <= 1 AndAlso RatioMy(iSec) <= 1 AndAlso RatioMz(iSec) <= 1 AndAlso RatioNMy(iSec) <= 1 AndAlso RatioNMz(iSec) <= 1 AndAlso RatioNMyMz(iSec) <= 1 AndAlso RatioMyV(iSec) <= 1 AndAlso RatioMzV(iSec) <= 1

                ' Each maximum keeps the largest ratio and the position xSections(iSec) where it
                ' first occurs. Slot 1 tracks RatioVy and slot 2 RatioVz.
                If RatioN(iSec) > RatioMax(0) Then
                    RatioMax(0) = RatioN(iSec)
                    xMax(0) = MyLoadCase.xSections(iSec)
                End If
                If RatioVz(iSec) > RatioMax(2) Then
                    RatioMax(2) = RatioVz(iSec)
                    xMax(2) = MyLoadCase.xSections(iSec)
                End If
                If RatioVy(iSec) > RatioMax(1) Then
                    RatioMax(1) = RatioVy(iSec)
                    xMax(1) = MyLoadCase.xSections(iSec)
                End If
                If RatioMy(iSec) > RatioMax(3) Then
                    RatioMax(3) = RatioMy(iSec)
                    xMax(3) = MyLoadCase.xSections(iSec)
                End If
                If RatioMz(iSec) > RatioMax(4) Then
                    RatioMax(4) = RatioMz(iSec)
                    xMax(4) = MyLoadCase.xSections(iSec)
                End If
                If RatioNMy(iSec) > RatioMax(5) Then
                    RatioMax(5) = RatioNMy(iSec)
                    xMax(5) = MyLoadCase.xSections(iSec)
                End If
                If RatioNMz(iSec) > RatioMax(6) Then
                    RatioMax(6) = RatioNMz(iSec)
                    xMax(6) = MyLoadCase.xSections(iSec)
                End If
                If RatioNMyMz(iSec) > RatioMax(7) Then
                    RatioMax(7) = RatioNMyMz(iSec)
                    xMax(7) = MyLoadCase.xSections(iSec)
                End If
                If RatioMyV(iSec) > RatioMax(8) Then
                    RatioMax(8) = RatioMyV(iSec)
                    xMax(8) = MyLoadCase.xSections(iSec)
                End If
                If RatioMzV(iSec) > RatioMax(9) Then
                    RatioMax(9) = RatioMzV(iSec)
                    xMax(9) = MyLoadCase.xSections(iSec)
                End If
            Next

#End Region

#Region "Buckling resistance of the segments"

            ' Without intermediate restraints, the segment loop runs once over the whole member.
            ' Otherwise it moves iStart to iEnd, the next restraint with both flanges held, until
            ' iEnd is the last restraint. RestraintToKeyPoints turns restraint indices into
            ' section indices.
            iSeg = 0
            iStart = 0
            iEnd = 0
            While (Not lBool_Intermediate AndAlso iSeg = 0) OrElse (lBool_Intermediate AndAlso iEnd < MyMember.LateralRestraints.xSections.Count - 1)
                If Not lBool_Intermediate Then
                    kStart = 0
                Else
                    kStart = RestraintToKeyPoints(MyMember, MyLoadCase, iStart)
                End If
                If lBool_Intermediate Then
                    For iRest As Integer = iStart + 1 To MyMember.LateralRestraints.xSections.Count - 1
                        If MyMember.LateralRestraints.xSections(iRest).RestrainedFlanges = enu_RestrainedFlanges.Both Then
                            iEnd = iRest
                            Exit For
                        End If
                    Next
                End If
                If Not lBool_Intermediate Then
                    kEnd = MyLoadCase.xSections.Count - 1
                Else
                    kEnd = RestraintToKeyPoints(MyMember, MyLoadCase, iEnd)
                End If

                ' Segment peaks replace the member peaks, so each segment's LTB and interaction
                ' checks see only the moments from kStart to kEnd, both ends included. For zz
                ' bending MEd feeds MzEdMax, and biaxial members also scan MEd_zz.
                MyEdMax = 0
                MzEdMax = 0
                For iSec As Integer = kStart To kEnd
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        If Math.Abs(MyLoadCase.MEd(iSec)) > MyEdMax Then
                            MyEdMax = Math.Abs(MyLoadCase.MEd(iSec))
                        End If
                    ElseIf Math.Abs(MyLoadCase.MEd(iSec)) > MzEdMax Then
                        MzEdMax = Math.Abs(MyLoadCase.MEd(iSec))
                    End If
                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial AndAlso Math.Abs(MyLoadCase.MEd_zz(iSec)) > MzEdMax Then
                        MzEdMax = Math.Abs(MyLoadCase.MEd_zz(iSec))
                    End If
                Next

                ' In tension the major moment is reduced by 0.8 times the axial stress times the
                ' elastic or effective modulus before the LTB ratio. For example, |NEd| 100, Area
                ' 0.01 and Wely 0.001 reduce MyEdMax by 8.
                If NEd < -0.00001 AndAlso MyEdMax > 0 AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    If ClassSection < 4 Then
                        MyEdReduced = MyEdMax - 0.8 * Math.Abs(NEd) / MySection.Area() * MySection.Wely()
                    Else
                        MyEdReduced = MyEdMax - 0.8 * Math.Abs(NEd) / MySection.Area() * Weff_y
                    End If
                End If

                ' Without continuous restraint each segment gets its own lengths. The bent axis
                ' takes dLength. The other axis takes the segment length under discrete restraints
                ' and dLength otherwise. An IsContinue member that lands here gives the other axis
                ' 0, which yields zero slenderness when it is recomputed below.
                If Not lBool_Continuous Then
                    PsiY = 0
                    PsiZ = 0
                    PsiLT(iSeg) = 0
                    If Not MyMember.LateralRestraints.IsContinue Then
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            LcrY(iSeg) = dLength
                            If lBool_Intermediate Then
                                LcrZ(iSeg) = MyMember.LateralRestraints.xSections(iEnd).x - MyMember.LateralRestraints.xSections(iStart).x
                            Else
                                LcrZ(iSeg) = dLength
                            End If
                        Else
                            LcrZ(iSeg) = dLength
                            If lBool_Intermediate Then
                                LcrY(iSeg) = MyMember.LateralRestraints.xSections(iEnd).x - MyMember.LateralRestraints.xSections(iStart).x
                            Else
                                LcrY(iSeg) = dLength
                            End If
                        End If
                    ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        LcrY(iSeg) = dLength
                        LcrZ(iSeg) = 0
                    Else
                        LcrY(iSeg) = 0
                        LcrZ(iSeg) = dLength
                    End If

                    ' Segment slenderness and fire-form Phi are recomputed only for classes 1 to 3
                    ' or pas = 0. The class 4 set with pas not 0 keeps the PhiY and PhiZ values
                    ' from the flexural buckling block.
                    If ClassSection < 4 OrElse pas = 0 Then
                        If ClassSection < 4 Then
                            LambdaY(iSeg) = LcrY(iSeg) / MySection.iy()
                            LambdaBarY(iSeg) = LambdaY(iSeg) / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                            LambdaBarYTheta(iSeg) = LambdaBarY(iSeg) * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                            LambdaZ(iSeg) = LcrZ(iSeg) / MySection.iz()
                            LambdaBarZ(iSeg) = LambdaZ(iSeg) / (Math.PI * Math.Sqrt(893.6170212765958) * epsilon_)
                            LambdaBarZTheta(iSeg) = LambdaBarZ(iSeg) * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                        Else
                            NcrY(iSeg) = PiSquareE * MySection.Iyy() / LcrY(iSeg) ^ 2
                            LambdaBarY(iSeg) = Math.Sqrt(AEff * Fy / NcrY(iSeg))
                            LambdaBarYTheta(iSeg) = LambdaBarY(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                            NcrZ(iSeg) = PiSquareE * MySection.Izz() / LcrZ(iSeg) ^ 2
                            LambdaBarZ(iSeg) = Math.Sqrt(AEff * Fy / NcrZ(iSeg))
                            LambdaBarZTheta(iSeg) = LambdaBarZ(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                        End If
                        PhiY(iSeg) = (1 + AlphaY * LambdaBarYTheta(iSeg) + LambdaBarYTheta(iSeg) ^ 2) / 2
                        PhiZ(iSeg) = (1 + AlphaZ * LambdaBarZTheta(iSeg) + LambdaBarZTheta(iSeg) ^ 2) / 2
                    End If
                    ' ChiMin(iSeg) is the lower of the two segment Chi values. It feeds
                    ' RatioInteract1 in the first interaction branch.
                    ChiY(iSeg) = Math.Min(1 / (PhiY(iSeg) + Math.Sqrt(PhiY(iSeg) ^ 2 - LambdaBarYTheta(iSeg) ^ 2)), 1)
                    ChiZ(iSeg) = Math.Min(1 / (PhiZ(iSeg) + Math.Sqrt(PhiZ(iSeg) ^ 2 - LambdaBarZTheta(iSeg) ^ 2)), 1)
                    ChiMin(iSeg) = Math.Min(ChiY(iSeg), ChiZ(iSeg))
                Else
                    ' Continuous members reuse the index 0 values from the member-level buckling
                    ' block.
                    ChiMin(iSeg) = Math.Min(ChiY(0), ChiZ(0))
                    LambdaBarY(0) = LambdaBarY0
                    LambdaBarYTheta(0) = LambdaBarYTheta0
                    LambdaBarZTheta(0) = LambdaBarZTheta0
                End If

                ' RatioNb divides NEd by the member-level NbFiRd, so every segment gets the same
                ' ratio.
                If NEd > 0.00001 Then
                    RatioNb(iSeg) = NEd / NbFiRd
                End If

                ' Lateral-torsional buckling runs only if three conditions hold. The segment must
                ' carry major-axis moment above 0.00001, the restraint must not be continuous, and
                ' MySection.IsDeversement() must be True. Otherwise RatioLT of the segment stays
                ' -1, and the combined checks below run on their own conditions. ChiLT
                ' starts at 1, so the interaction formulas have a value even if the critical
                ' moment fails.
                If (MyEdMax > 0.00001 AndAlso Not lBool_Continuous AndAlso MySection.IsDeversement()) OrElse (NEd > 0.00001 AndAlso (MyEdMax > 0.00001 Or MzEdMax > 0.00001)) Then
                    ChiLT(iSeg) = 1

#Region "Lateral torsional buckling"

                    If MyEdMax > 0.00001 AndAlso Not lBool_Continuous AndAlso MySection.IsDeversement() Then
                        ErrLTBeam = 0
                        MsgLTBeam = String.Empty
                        ' The modulus follows the section class: plastic for classes 1 to 2,
                        ' elastic for class 3 and effective for class 4.
                        Select Case ClassSection
                            Case 1, 2
                                WyClass = MySection.Wply()
                            Case 3
                                WyClass = MySection.Wely()
                            Case Else
                                WyClass = Weff_y
                        End Select

                        ' An analytical method calls CriticalMoment, which returns Mcr, C1, C2 and
                        ' Psi for the section range kStart to kEnd. Otherwise LTBeamN runs once,
                        ' on the first segment, and returns McrRatio. Each segment's Mcr is then
                        ' McrRatio times its own peak moment; McrRatio 2.5 and MyEdMax 120 give
                        ' 300.
                        If McrMethod <> enu_McrAnalytique.Non Then
                            CriticalMoment(MyMember, MyLoadCase, MySection, kStart, kEnd, McrMethod, McrLT(iSeg), C1Factor(iSeg), C2Factor(iSeg), PsiLT(iSeg))
                        Else
                            If iSeg = 0 Then
                                Mod_LTBeamN.CriticalMomentbyLTBeamN(MyMember, MySection, MyLoadCase, True, Not lBool_Intermediate, ErrLTBeam, MsgLTBeam, McrRatio, McrLT(0))
                            End If
                            McrLT(iSeg) = McrRatio * MyEdMax
                        End If

                        ' Any LTBeamN error code or message sets McrRatio to -2. McrRatio is not
                        ' reset between segments, so -2 then blocks RatioLT for this segment and
                        ' every later one in the call.
                        If ErrLTBeam = 0 AndAlso MsgLTBeam = String.Empty Then
                            ' LambdaBarLT = Sqrt(WyClass Fy / Mcr); for example, WyClass Fy 300
                            ' and Mcr 600 give 0.707. The temperature factor then scales it the
                            ' same way as the flexural slenderness.
                            LambdaBarLT(iSeg) = Math.Sqrt(WyClass * Fy / McrLT(iSeg))
                            If ClassSection < 4 OrElse pas = 0 Then
                                If ClassSection < 4 Then
                                    LambdaBarLTTheta(iSeg) = LambdaBarLT(iSeg) * Math.Sqrt(FactorReductionKy / FactorReductionKE)
                                Else
                                    LambdaBarLTTheta(iSeg) = LambdaBarLT(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                End If
                                ' Lateral-torsional Phi and Chi follow the flexural forms: the
                                ' fire form here, and the form with the 0.2 plateau in the class 4
                                ' branch. MbFiRd = ChiLT WyClass k Fy / GammaMfi_steel, where k is
                                ' Ky or K02.
                                PhiLT(iSeg) = 0.5 * (1 + AlphaLT * LambdaBarLTTheta(iSeg) + LambdaBarLTTheta(iSeg) ^ 2)
                                ChiLT(iSeg) = Math.Min(1 / (PhiLT(iSeg) + Math.Sqrt(PhiLT(iSeg) ^ 2 - LambdaBarLTTheta(iSeg) ^ 2)), 1)
                                If ClassSection < 4 Then
                                    MbFiRd = ChiLT(iSeg) * WyClass * FactorReductionKy * Fy / GAMMA.GammaMfi_steel
                                Else
                                    MbFiRd = ChiLT(iSeg) * WyClass * FactorReductionK02 * Fy / GAMMA.GammaMfi_steel
                                End If
                            Else
                                LambdaBarLTTheta(iSeg) = LambdaBarLT(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                PhiLT(iSeg) = 0.5 * (1 + AlphaLT * (LambdaBarLTTheta(iSeg) - 0.2) + LambdaBarLTTheta(iSeg) ^ 2)
                                ChiLT(iSeg) = Math.Min(1 / (PhiLT(iSeg) + Math.Sqrt(PhiLT(iSeg) ^ 2 - LambdaBarLTTheta(iSeg) ^ 2)), 1)
                                MbFiRd = ChiLT(iSeg) * WyClass * FactorReductionK02 * Fy / GAMMA.GammaMfi_steel
                            End If
                        Else
                            McrRatio = -2
                        End If

                        ' RatioLT is formed only for yy or biaxial bending. In tension,
                        ' MyEdReduced replaces MyEdMax.
                        If McrRatio <> -2 AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            RatioLT(iSeg) = MyEdMax / MbFiRd
                            If NEd < -0.00001 Then
                                RatioLT(iSeg) = MyEdReduced / MbFiRd
                            End If
                        End If
                    End If

#End Region

#Region "Combined bending and axial compression"

                    ' The combined checks need compression above 0.00001 and some moment. The
                    ' first branch uses the fire factors kY, kZ and kLT. The class 4 branch with
                    ' pas not 0 uses the Cm-based factors Kyy, Kyz, Kzy and Kzz.
                    If NEd > 0.00001 AndAlso (MyEdMax > 0.00001 Or MzEdMax > 0.00001) Then
                        If ClassSection < 4 OrElse pas = 0 Then
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                ' BetaMY is rebuilt over the whole member, not the segment, and
                                ' stored in the segment's slot.
                                PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MaxMEd, PsiY)
                                BetaMPsiY = 1.8 - 0.7 * PsiY
                                If Math.Abs(MyLoadCase.MEd(0)) > Math.Abs(MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)) Then
                                    M1y = MyLoadCase.MEd(0)
                                    M2y = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                                Else
                                    M1y = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                                    M2y = MyLoadCase.MEd(0)
                                End If
                                qY = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                                MQY = qY * MyMember.Length ^ 2 / 8
                                BetaMQY = 1.3
                                ' xMaxM is the vertex of M(x) = -q x^2 / 2 + ((M2 - M1) / L + q L
                                ' / 2) x + M1, measured from the M1 end, so equal end moments give
                                ' L / 2. MSpanY is the parabola evaluated there.
                                xMaxM = ((M2y - M1y) / MyMember.Length + qY * MyMember.Length / 2) / qY
                                MSpanY = -0.5 * qY * xMaxM ^ 2 + ((M2y - M1y) / MyMember.Length + 0.5 * qY * MyMember.Length) * xMaxM + M1y
                                If PsiY <= 0 Then
                                    If (MSpanY >= 0 And M1y >= 0) Or (MSpanY <= 0 And M1y <= 0) Then
                                        MOtherY = M2y
                                    Else
                                        MOtherY = M1y
                                    End If
                                    DeltaMY = Math.Abs(MSpanY) + Math.Abs(MOtherY)
                                Else
                                    DeltaMY = Math.Abs(MSpanY)
                                End If
                                If qY < 0.00001 Then
                                    BetaMY(iSeg) = BetaMPsiY
                                ElseIf DeltaMY > 0.00001 Then
                                    BetaMY(iSeg) = BetaMPsiY + MQY * (BetaMQY - BetaMPsiY) / DeltaMY
                                ElseIf PsiY < 0.00001 Then
                                    BetaMY(iSeg) = BetaMQY
                                Else
                                    BetaMY(iSeg) = BetaMPsiY
                                End If

                                ' BetaMLT uses the segment's own end moments and load between
                                ' kStart and kEnd, with the segment length in place of L. With no
                                ' segment load it reduces to BetaMPsiLT.
                                If Not lBool_Continuous Then
                                    PsiForLinearM(kStart, kEnd, MyLoadCase.MEd, MaxMEd, PsiLT(iSeg))
                                    BetaMPsiLT = 1.8 - 0.7 * PsiLT(iSeg)
                                    qLT = Math.Abs(EquivalentUniformLoad(MyLoadCase, kStart, kEnd))
                                    If Math.Abs(qLT) < 0.00001 Then
                                        BetaMLT(iSeg) = BetaMPsiLT
                                    Else
                                        If Math.Abs(MyLoadCase.MEd(kStart)) > Math.Abs(MyLoadCase.MEd(kEnd)) Then
                                            M1LT = MyLoadCase.MEd(kStart)
                                            M2LT = MyLoadCase.MEd(kEnd)
                                        Else
                                            M1LT = MyLoadCase.MEd(kEnd)
                                            M2LT = MyLoadCase.MEd(kStart)
                                        End If
                                        MQLT = qLT * (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) ^ 2 / 8
                                        BetaMQLT = 1.3
                                        xMaxLT = ((M2LT - M1LT) / (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) + qLT * (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) / 2) / qLT
                                        MSpanLT = -0.5 * qLT * xMaxLT ^ 2 + ((M2LT - M1LT) / (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) + 0.5 * qLT * (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart))) * xMaxLT + M1LT
                                        If PsiLT(iSeg) <= 0 Then
                                            If (MSpanLT >= 0 And M1LT >= 0) Or (MSpanLT <= 0 And M1LT <= 0) Then
                                                MOtherLT = M2LT
                                            Else
                                                MOtherLT = M1LT
                                            End If
                                            DeltaMLT = Math.Abs(MSpanLT) + Math.Abs(MOtherLT)
                                        Else
                                            DeltaMLT = Math.Abs(MSpanLT)
                                        End If
                                        If DeltaMLT > 0.00001 Then
                                            BetaMLT(iSeg) = BetaMPsiLT + MQLT * (BetaMQLT - BetaMPsiLT) / DeltaMLT
                                        ElseIf PsiLT(iSeg) < 0.00001 Then
                                            BetaMLT(iSeg) = BetaMQLT
                                        Else
                                            BetaMLT(iSeg) = BetaMPsiLT
                                        End If
                                    End If
                                End If
                            Else
                                ' Pure zz bending derives BetaMZ over the whole member from MEd,
                                ' using the same vertex construction.
                                PsiForLinearM(0, MyLoadCase.xSections.Count - 1, MyLoadCase.MEd, MaxMEd, PsiZ)
                                BetaMPsiZ = 1.8 - 0.7 * PsiZ
                                If Math.Abs(MyLoadCase.MEd(0)) > Math.Abs(MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)) Then
                                    M1z = MyLoadCase.MEd(0)
                                    M2z = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                                Else
                                    M1z = MyLoadCase.MEd(MyLoadCase.xSections.Count - 1)
                                    M2z = MyLoadCase.MEd(0)
                                End If
                                qZ = Math.Abs(EquivalentUniformLoad(MyLoadCase, 0, MyLoadCase.xSections.Count - 1))
                                MQZ = qZ * MyMember.Length ^ 2 / 8
                                BetaMQZ = 1.3
                                xMaxM = ((M2z - M1z) / MyMember.Length + qZ * MyMember.Length / 2) / qZ
                                MSpanZ = -0.5 * qZ * xMaxM ^ 2 + ((M2z - M1z) / MyMember.Length + 0.5 * qZ * MyMember.Length) * xMaxM + M1z
                                If PsiZ <= 0 Then
                                    If (MSpanZ >= 0 And M1z >= 0) Or (MSpanZ <= 0 And M1z <= 0) Then
                                        MOtherZ = M2z
                                    Else
                                        MOtherZ = M1z
                                    End If
                                    DeltaMZ = Math.Abs(MSpanZ) + Math.Abs(MOtherZ)
                                Else
                                    DeltaMZ = Math.Abs(MSpanZ)
                                End If
                                If DeltaMZ > 0.00001 Then
                                    BetaMZ(iSeg) = BetaMPsiZ + MQZ * (BetaMQZ - BetaMPsiZ) / DeltaMZ
                                ElseIf PsiZ < 0.00001 Then
                                    BetaMZ(iSeg) = BetaMQZ
                                Else
                                    BetaMZ(iSeg) = BetaMPsiZ
                                End If
                            End If

                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                ' For biaxial bending the z factor is taken per segment from
                                ' MEd_zz and EquivalentUniformLoad_zz. With no segment load it
                                ' falls back to BetaMPsiZ.
                                PsiForLinearM(kStart, kEnd, MyLoadCase.MEd_zz, MaxMEd, PsiZ)
                                BetaMPsiZ = 1.8 - 0.7 * PsiZ
                                qZ = Math.Abs(EquivalentUniformLoad_zz(MyLoadCase, kStart, kEnd))
                                If Math.Abs(qZ) < 0.00001 Then
                                    BetaMZ(iSeg) = BetaMPsiZ
                                Else
                                    If Math.Abs(MyLoadCase.MEd_zz(kStart)) > Math.Abs(MyLoadCase.MEd_zz(kEnd)) Then
                                        M1z = MyLoadCase.MEd_zz(kStart)
                                        M2z = MyLoadCase.MEd_zz(kEnd)
                                    Else
                                        M1z = MyLoadCase.MEd_zz(kEnd)
                                        M2z = MyLoadCase.MEd_zz(kStart)
                                    End If
                                    MQZ = qZ * (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) ^ 2 / 8
                                    BetaMQZ = 1.3
                                    xMaxM = ((M2z - M1z) / (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) + qZ * (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) / 2) / qZ
                                    MSpanZ = -0.5 * qZ * xMaxM ^ 2 + ((M2z - M1z) / (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) + 0.5 * qZ * (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart))) * xMaxM + M1z
                                    If PsiZ <= 0 Then
                                        If (MSpanZ >= 0 And M1z >= 0) Or (MSpanZ <= 0 And M1z <= 0) Then
                                            MOtherZ = M2z
                                        Else
                                            MOtherZ = M1z
                                        End If
                                        DeltaMZ = Math.Abs(MSpanZ) + Math.Abs(MOtherZ)
                                    Else
                                        DeltaMZ = Math.Abs(MSpanZ)
                                    End If
                                    If DeltaMZ > 0.00001 Then
                                        BetaMZ(iSeg) = BetaMPsiZ + MQZ * (BetaMQZ - BetaMPsiZ) / DeltaMZ
                                    ElseIf PsiZ < 0.00001 Then
                                        BetaMZ(iSeg) = BetaMQZ
                                    Else
                                        BetaMZ(iSeg) = BetaMPsiZ
                                    End If
                                End If
                            End If

                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                ' MuY uses the theta slenderness while the ambient LambdaBarY is
                                ' at most 1.1; beyond that, the slenderness term is fixed at 1.1
                                ' times the temperature factor. MuY is capped at 0.8. For example,
                                ' BetaMY 1.8 and LambdaBarYTheta 0.5 give -0.7 + 0.792 + 0.29 =
                                ' 0.382.
                                If LambdaBarY(iSeg) <= 1.1 Then
                                    MuY(iSeg) = Math.Min((2 * BetaMY(iSeg) - 5) * LambdaBarYTheta(iSeg) + 0.44 * BetaMY(iSeg) + 0.29, 0.8)
                                ElseIf ClassSection < 4 Then
                                    MuY(iSeg) = Math.Min((2 * BetaMY(iSeg) - 5) * (1.1 * Math.Sqrt(FactorReductionKy / FactorReductionKE)) + 0.44 * BetaMY(iSeg) + 0.29, 0.8)
                                Else
                                    MuY(iSeg) = Math.Min((2 * BetaMY(iSeg) - 5) * (1.1 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)) + 0.44 * BetaMY(iSeg) + 0.29, 0.8)
                                End If
                                ' kY = 1 - MuY NEd / (ChiY A k Fy / GammaMfi_steel), capped at 3.
                                ' MuY 0.382 with that axial utilisation at 0.5 gives 0.809. A
                                ' negative MuY raises kY above 1.
                                If ClassSection < 4 Then
                                    kY(iSeg) = Math.Min(1 - MuY(iSeg) * NEd / (ChiY(iSeg) * MySection.Area() * FactorReductionKy * Fy / GAMMA.GammaMfi_steel), 3)
                                Else
                                    kY(iSeg) = Math.Min(1 - MuY(iSeg) * NEd / (ChiY(iSeg) * AEff * FactorReductionK02 * Fy / GAMMA.GammaMfi_steel), 3)
                                End If
                                If Not lBool_Continuous Then
                                    ' MuLT = 0.15 LambdaBarZTheta BetaMLT - 0.15, capped at 0.9,
                                    ' and kLT is capped at 1. For example, LambdaBarZTheta 1 and
                                    ' BetaMLT 1.8 give MuLT 0.12, so an axial utilisation of 0.5
                                    ' gives kLT 0.94.
                                    MuLT(iSeg) = Math.Min(0.15 * LambdaBarZTheta(iSeg) * BetaMLT(iSeg) - 0.15, 0.9)
                                    If ClassSection < 4 Then
                                        kLT(iSeg) = Math.Min(1 - MuLT(iSeg) * NEd / (ChiZ(iSeg) * MySection.Area() * FactorReductionKy * Fy / GAMMA.GammaMfi_steel), 1)
                                    Else
                                        kLT(iSeg) = Math.Min(1 - MuLT(iSeg) * NEd / (ChiZ(iSeg) * AEff * FactorReductionK02 * Fy / GAMMA.GammaMfi_steel), 1)
                                    End If
                                End If
                                kZ(iSeg) = 0
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                ' MuZ = (1.2 BetaMZ - 3) LambdaBarZTheta + 0.71 BetaMZ - 0.29,
                                ' capped at 0.8. kZ is then formed like kY with ChiZ and NRk, and
                                ' capped at 3.
                                MuZ(iSeg) = Math.Min((1.2 * BetaMZ(iSeg) - 3) * LambdaBarZTheta(iSeg) + 0.71 * BetaMZ(iSeg) - 0.29, 0.8)
                                If ClassSection < 4 Then
                                    kZ(iSeg) = Math.Min(1 - MuZ(iSeg) * NEd / (ChiZ(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel), 3)
                                Else
                                    kZ(iSeg) = Math.Min(1 - MuZ(iSeg) * NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel), 3)
                                End If
                                kY(iSeg) = 0
                                kLT(iSeg) = 0
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                If LambdaBarY(iSeg) <= 1.1 Then
                                    MuY(iSeg) = Math.Min((2 * BetaMY(iSeg) - 5) * LambdaBarYTheta(iSeg) + 0.44 * BetaMY(iSeg) + 0.29, 0.8)
                                ElseIf ClassSection < 4 Then
                                    MuY(iSeg) = Math.Min((2 * BetaMY(iSeg) - 5) * (1.1 * Math.Sqrt(FactorReductionKy / FactorReductionKE)) + 0.44 * BetaMY(iSeg) + 0.29, 0.8)
                                Else
                                    MuY(iSeg) = Math.Min((2 * BetaMY(iSeg) - 5) * (1.1 * Math.Sqrt(FactorReductionK02 / FactorReductionKE)) + 0.44 * BetaMY(iSeg) + 0.29, 0.8)
                                End If
                                If ClassSection < 4 Then
                                    kY(iSeg) = Math.Min(1 - MuY(iSeg) * NEd / (ChiY(iSeg) * MySection.Area() * FactorReductionKy * Fy / GAMMA.GammaMfi_steel), 3)
                                Else
                                    kY(iSeg) = Math.Min(1 - MuY(iSeg) * NEd / (ChiY(iSeg) * AEff * FactorReductionK02 * Fy / GAMMA.GammaMfi_steel), 3)
                                End If
                                If Not lBool_Continuous Then
                                    MuLT(iSeg) = Math.Min(0.15 * LambdaBarZTheta(iSeg) * BetaMLT(iSeg) - 0.15, 0.9)
                                    If ClassSection < 4 Then
                                        kLT(iSeg) = Math.Min(1 - MuLT(iSeg) * NEd / (ChiZ(iSeg) * MySection.Area() * FactorReductionKy * Fy / GAMMA.GammaMfi_steel), 1)
                                    Else
                                        kLT(iSeg) = Math.Min(1 - MuLT(iSeg) * NEd / (ChiZ(iSeg) * AEff * FactorReductionK02 * Fy / GAMMA.GammaMfi_steel), 1)
                                    End If
                                End If
                                MuZ(iSeg) = Math.Min((1.2 * BetaMZ(iSeg) - 3) * LambdaBarZTheta(iSeg) + 0.71 * BetaMZ(iSeg) - 0.29, 0.8)
                                If ClassSection < 4 Then
                                    kZ(iSeg) = Math.Min(1 - MuZ(iSeg) * NEd / (ChiZ(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel), 3)
                                Else
                                    kZ(iSeg) = Math.Min(1 - MuZ(iSeg) * NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel), 3)
                                End If
                            End If

                            ' RatioInteract1 adds the axial ratio on ChiMin to the bending ratios
                            ' scaled by kY and kZ. RatioInteract2 adds the axial ratio on ChiZ to
                            ' major bending reduced through kLT and ChiLT. For example, 0.3 + 0.9
                            ' * 0.5 = 0.75.
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                If ClassSection < 4 Then
                                    RatioInteract1(iSeg) = NEd / (ChiMin(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel) + kY(iSeg) * MyEdMax / (FactorReductionKy * MyRk / GAMMA.GammaMfi_steel)
                                    RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel) + kLT(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionKy * MyRk / GAMMA.GammaMfi_steel)
                                Else
                                    RatioInteract1(iSeg) = NEd / (ChiMin(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + kY(iSeg) * MyEdMax / (FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel)
                                    RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + kLT(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel)
                                End If
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                If ClassSection < 4 Then
                                    RatioInteract1(iSeg) = NEd / (ChiMin(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionKy * MzRk / GAMMA.GammaMfi_steel)
                                    RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionKy * MzRk / GAMMA.GammaMfi_steel)
                                Else
                                    RatioInteract1(iSeg) = NEd / (ChiMin(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                                    RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                                End If
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                If ClassSection < 4 Then
                                    RatioInteract1(iSeg) = NEd / (ChiMin(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel) + kY(iSeg) * MyEdMax / (FactorReductionKy * MyRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionKy * MzRk / GAMMA.GammaMfi_steel)
                                    RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionKy * NRk / GAMMA.GammaMfi_steel) + kLT(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionKy * MyRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionKy * MzRk / GAMMA.GammaMfi_steel)
                                Else
                                    RatioInteract1(iSeg) = NEd / (ChiMin(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + kY(iSeg) * MyEdMax / (FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                                    RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + kLT(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel) + kZ(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                                End If
                            End If
                        Else
                            ' EpsilonY = MyEdMax AEff / (NEd Weff_y); for example, moment 50, AEff
                            ' 0.01, NEd 500 and Weff_y 0.001 give 1.
                            EpsilonY = MyEdMax * AEff / NEd / Weff_y
                            If Not lBool_Continuous Then
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    ' The torsional critical force is Area (GSHEAR It + PiSquareE
                                    ' Iw / Lcr^2) / (Iyy + Izz), with the restrained-axis segment
                                    ' length as Lcr. Exceeding it, or the segment's critical force
                                    ' about the restrained axis, sets a flag that skips the Cm and
                                    ' K factors.
                                    NcrT = MySection.Area() * (Mod_Declarations.GSHEAR * MySection.It() + PiSquareE * MySection.Iw() / LcrZ(iSeg) ^ 2) / (MySection.Iyy() + MySection.Izz())
                                Else
                                    NcrT = MySection.Area() * (Mod_Declarations.GSHEAR * MySection.It() + PiSquareE * MySection.Iw() / LcrY(iSeg) ^ 2) / (MySection.Iyy() + MySection.Izz())
                                End If
                                lBool_NcrT = NEd > NcrT
                                NcrTSeg(iSeg) = NcrT
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    NcrZ(iSeg) = PiSquareE * MySection.Izz() / LcrZ(iSeg) ^ 2
                                    ' For zz bending the yy critical-force test is stored in
                                    ' lBool_Ncry, so the member-level lBool_Ncrz is kept.
                                    lBool_Ncrz = NEd > NcrZ(iSeg)
                                Else
                                    NcrY(iSeg) = PiSquareE * MySection.Iyy() / LcrY(iSeg) ^ 2
                                    lBool_Ncry = NEd > NcrY(iSeg)
                                End If
                            End If

                            If Not lBool_NcrT And Not lBool_Ncry And Not lBool_Ncrz Then
                                CmZ(iSeg) = Cmz0
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    ' ChiY(0) is recomputed from the whole-member NcrY(0) with the
                                    ' 0.2 form and copied into this segment's slot. The minor axis
                                    ' is then computed from the segment's own NcrZ.
                                    LambdaBarY(0) = Math.Sqrt(AEff * Fy / NcrY(0))
                                    LambdaBarYTheta(0) = LambdaBarY(0) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                    PhiY(0) = 0.5 * (1 + AlphaY * (LambdaBarYTheta(0) - 0.2) + LambdaBarYTheta(0) ^ 2)
                                    ChiY(0) = Math.Min(1 / (PhiY(0) + Math.Sqrt(PhiY(0) ^ 2 - LambdaBarYTheta(0) ^ 2)), 1)
                                    If iSeg > 0 Then
                                        ChiY(iSeg) = ChiY(0)
                                    End If
                                    LambdaBarZ(iSeg) = Math.Sqrt(AEff * Fy / NcrZ(iSeg))
                                    LambdaBarZTheta(iSeg) = LambdaBarZ(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                    PhiZ(iSeg) = 0.5 * (1 + AlphaZ * (LambdaBarZTheta(iSeg) - 0.2) + LambdaBarZTheta(iSeg) ^ 2)
                                    ChiZ(iSeg) = Math.Min(1 / (PhiZ(iSeg) + Math.Sqrt(PhiZ(iSeg) ^ 2 - LambdaBarZTheta(iSeg) ^ 2)), 1)
                                    If Not lBool_Continuous Then
                                        MuZ(iSeg) = (1 - NEd / NcrZ(iSeg)) / (1 - ChiZ(iSeg) * NEd / NcrZ(iSeg))
                                        ' McrLoc is the elastic critical moment of the segment
                                        ' length without a C1 factor. Other profile types divide
                                        ' it by Sqrt(FactorK) when IsDeversement is True, and
                                        ' otherwise take LambdaBar0 = 0.
                                        Select Case MySection.TypeOfProfile
                                            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                                                McrLoc = PiSquareE * MySection.Izz() / LcrZ(iSeg) ^ 2 * Math.Sqrt(MySection.Iw() / MySection.Izz() + LcrZ(iSeg) ^ 2 * Mod_Declarations.GSHEAR * MySection.It() / (PiSquareE * MySection.Izz()))
                                                LambdaBar0 = Math.Sqrt(WyClass * Fy / McrLoc)
                                            Case Else
                                                If MySection.IsDeversement() Then
                                                    FactorK = (1 - MySection.Izz() / MySection.Iyy()) * (1 - Mod_Declarations.GSHEAR * MySection.It() / (420000000.0 * MySection.Iyy()))
                                                    McrLoc = PiSquareE * MySection.Izz() / LcrZ(iSeg) ^ 2 / Math.Sqrt(FactorK) * Math.Sqrt(MySection.Iw() / MySection.Izz() + LcrZ(iSeg) ^ 2 * Mod_Declarations.GSHEAR * MySection.It() / (PiSquareE * MySection.Izz()))
                                                    LambdaBar0 = Math.Sqrt(WyClass * Fy / McrLoc)
                                                Else
                                                    LambdaBar0 = 0
                                                End If
                                        End Select
                                    Else
                                        MuZ(iSeg) = 1
                                    End If

                                    ' Cmy0Seg mirrors Cmy0 over the segment. Without segment load
                                    ' it uses the segment Psi. Otherwise it uses the largest
                                    ' segment moment and the largest deflection measured from the
                                    ' chord joining the segment's end deflections.
                                    If Math.Abs(EquivalentUniformLoad(MyLoadCase, kStart, kEnd)) < 0.00001 Then
                                        PsiForLinearM(kStart, kEnd, MyLoadCase.MEd, MaxMEd, PsiY)
                                        Cmy0Seg = 0.79 + 0.21 * PsiY + 0.36 * (PsiY - 0.33) * NEd / NcrY(0)
                                    Else
                                        MaxMEd = 0
                                        WEd_max = 0
                                        For iSec As Integer = kStart To kEnd
                                            If Math.Abs(MyLoadCase.MEd(iSec)) >= MaxMEd Then
                                                MaxMEd = Math.Abs(MyLoadCase.MEd(iSec))
                                            End If
                                            ' WRel is the chord deflection at xSections(iSec)
                                            ' minus w(iSec). For example, end deflections 0 and 10
                                            ' over a segment 4 long with w = 12 at the midpoint
                                            ' give 5 - 12, so WEd_max becomes 7.
                                            WRel = (MyLoadCase.w(kEnd) - MyLoadCase.w(kStart)) / (MyLoadCase.xSections(kEnd) - MyLoadCase.xSections(kStart)) * (MyLoadCase.xSections(iSec) - MyLoadCase.xSections(kStart)) + MyLoadCase.w(kStart) - MyLoadCase.w(iSec)
                                            If Math.Abs(WRel) >= WEd_max Then
                                                WEd_max = Math.Abs(WRel)
                                            End If
                                        Next
                                        Cmy0Seg = 1 + (PiSquareE * MySection.Iyy() * WEd_max / (LcrZ(iSeg) ^ 2 * MaxMEd) - 1) * NEd / NcrY(0)
                                    End If

                                    If Not lBool_Continuous Then
                                        ' LambdaBar0Lim = 0.2 Sqrt(C1) ((1 - NEd / NcrZ) (1 - NEd
                                        ' / NcrT))^0.25. C1Factor(iSeg) is written only by
                                        ' CriticalMoment, so on the LTBeamN path it stays 0 and so
                                        ' does the limit.
                                        LambdaBar0Lim = 0.2 * Math.Sqrt(C1Factor(iSeg)) * ((1 - NEd / NcrZ(iSeg)) * (1 - NEd / NcrT)) ^ 0.25
                                    End If
                                    ' At or below the limit, CmY takes Cmy0 and CmLT is 1. Above
                                    ' it, both grow with Sqrt(EpsilonY) aLT. For example, Cmy0
                                    ' 0.6, EpsilonY 4 and aLT 0.99 give CmY = 0.6 + 0.4 * 1.98 /
                                    ' 2.98 = 0.866.
                                    If lBool_Continuous OrElse LambdaBar0 <= LambdaBar0Lim Then
                                        CmY(iSeg) = Cmy0
                                        CmLT(iSeg) = 1
                                    Else
                                        CmY(iSeg) = Cmy0 + (1 - Cmy0) * Math.Sqrt(EpsilonY) * aLT / (1 + Math.Sqrt(EpsilonY) * aLT)
                                        CmySeg = Cmy0Seg + (1 - Cmy0Seg) * Math.Sqrt(EpsilonY) * aLT / (1 + Math.Sqrt(EpsilonY) * aLT)
                                        ' CmLT = CmySeg^2 aLT / Sqrt((1 - NEd / NcrZ) (1 - NEd /
                                        ' NcrTSeg)), never less than 1.
                                        CmLT(iSeg) = Math.Max(CmySeg ^ 2 * aLT / Math.Sqrt((1 - NEd / NcrZ(iSeg)) * (1 - NEd / NcrTSeg(iSeg))), 1)
                                    End If
                                    ' Kyy and Kzy divide by 1 - NEd / NcrY(0), and Kyz and Kzz by
                                    ' 1 - NEd / NcrZ(iSeg). MuY(0) is the whole-member value from
                                    ' the flexural buckling block.
                                    Kyy(iSeg) = CmY(iSeg) * CmLT(iSeg) * MuY(0) / (1 - NEd / NcrY(0))
                                    Kzy(iSeg) = CmY(iSeg) * CmLT(iSeg) * MuZ(iSeg) / (1 - NEd / NcrY(0))
                                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                        Kyz(iSeg) = CmZ(iSeg) * MuY(0) / (1 - NEd / NcrZ(iSeg))
                                        Kzz(iSeg) = CmZ(iSeg) * MuZ(iSeg) / (1 - NEd / NcrZ(iSeg))
                                    End If
                                Else
                                    ' For zz bending the roles swap. ChiZ(0) is the whole-member
                                    ' value copied into the segment, and the yy axis uses the
                                    ' segment's NcrY.
                                    LambdaBarZ(0) = Math.Sqrt(AEff * Fy / NcrZ(0))
                                    LambdaBarZTheta(0) = LambdaBarZ(0) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                    PhiZ(0) = 0.5 * (1 + AlphaZ * (LambdaBarZTheta(0) - 0.2) + LambdaBarZTheta(0) ^ 2)
                                    ChiZ(0) = Math.Min(1 / (PhiZ(0) + Math.Sqrt(PhiZ(0) ^ 2 - LambdaBarZTheta(0) ^ 2)), 1)
                                    If iSeg > 0 Then
                                        ChiZ(iSeg) = ChiZ(0)
                                    End If
                                    LambdaBarY(iSeg) = Math.Sqrt(AEff * Fy / NcrY(iSeg))
                                    LambdaBarYTheta(iSeg) = LambdaBarY(iSeg) * Math.Sqrt(FactorReductionK02 / FactorReductionKE)
                                    PhiY(iSeg) = 0.5 * (1 + AlphaY * (LambdaBarYTheta(iSeg) - 0.2) + LambdaBarYTheta(iSeg) ^ 2)
                                    ChiY(iSeg) = Math.Min(1 / (PhiY(iSeg) + Math.Sqrt(PhiY(iSeg) ^ 2 - LambdaBarYTheta(iSeg) ^ 2)), 1)
                                    If Not lBool_Continuous Then
                                        MuY(iSeg) = (1 - NEd / NcrY(iSeg)) / (1 - ChiY(iSeg) * NEd / NcrY(iSeg))
                                    Else
                                        MuY(iSeg) = 1
                                    End If
                                    ' This branch sets only Kyz and Kzz, both divided by 1 - NEd /
                                    ' NcrZ(0).
                                    Kyz(iSeg) = CmZ(iSeg) * MuY(iSeg) / (1 - NEd / NcrZ(0))
                                    Kzz(iSeg) = CmZ(iSeg) * MuZ(0) / (1 - NEd / NcrZ(0))
                                End If
                            End If

                            ' In the class 4 interaction each ratio adds one axis's axial term to
                            ' the k-factor bending terms. The major-axis terms divide by ChiLT, so
                            ' lateral-torsional buckling enters through the bending resistance.
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                RatioInteract1(iSeg) = NEd / (ChiY(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + Kyy(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel)
                                RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + Kzy(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel)
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                RatioInteract1(iSeg) = NEd / (ChiY(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + Kyz(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                                RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + Kzz(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                RatioInteract1(iSeg) = NEd / (ChiY(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + Kyy(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel) + Kyz(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                                RatioInteract2(iSeg) = NEd / (ChiZ(iSeg) * FactorReductionK02 * NRk / GAMMA.GammaMfi_steel) + Kzy(iSeg) * MyEdMax / (ChiLT(iSeg) * FactorReductionK02 * MyRk / GAMMA.GammaMfi_steel) + Kzz(iSeg) * MzEdMax / (FactorReductionK02 * MzRk / GAMMA.GammaMfi_steel)
                            End If
                        End If
                    End If

#End Region

                End If

                ' Segment ratios clear CombFireSatisfied in the same way as section ratios. Checks
                ' that do not apply stay at -1 and pass.
                CombFireSatisfied = CombFireSatisfied And RatioNb(iSeg) <= 1 And RatioLT(iSeg) <= 1 And RatioInteract1(iSeg) <= 1 And RatioInteract2(iSeg) <= 1

                ' Segment maxima store iSeg in xMax rather than a position. RatioMax(15) records
                ' no location, so xMax(15) stays 0.
                If RatioNb(iSeg) > RatioMax(15) Then
                    RatioMax(15) = RatioNb(iSeg)
                End If
                If RatioLT(iSeg) > RatioMax(17) Then
                    RatioMax(17) = RatioLT(iSeg)
                    xMax(17) = iSeg
                End If
                If RatioInteract1(iSeg) > RatioMax(18) Then
                    RatioMax(18) = RatioInteract1(iSeg)
                    xMax(18) = iSeg
                End If
                If RatioInteract2(iSeg) > RatioMax(19) Then
                    RatioMax(19) = RatioInteract2(iSeg)
                    xMax(19) = iSeg
                End If

                ' The next segment starts at the restraint where this one ended. Without
                ' intermediate restraints iSeg becomes 1 and the loop condition ends the loop.
                iSeg += 1
                iStart = iEnd
            End While

#End Region

            If CombFireSatisfied Or TempF = 20 Then
                For iRatio As Integer = 0 To 20
                    If RatioMax(iRatio) > GammaFLS(iRatio) Then
                        GammaFLS(iRatio) = RatioMax(iRatio)
                        indcombFLS(iRatio) = I
                        xsection(iRatio) = xMax(iRatio)
                    End If
                Next
            End If
        End If

    End Sub


End Module
