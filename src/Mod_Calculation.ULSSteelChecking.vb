' Checks a steel member at the ultimate limit state for each checked load combination and writes
' the results into the calculation report and a plain-text summary. Values that do not depend on
' the loads are set once: yield strength, effective properties, web shear buckling resistance,
' buckling lengths and curves. For each combination, ratios are computed at each section point,
' and member-stability checks run once per segment between lateral restraints. Combination maxima
' in GovCritCombo merge into GovCrit, ComboForGovCrit and PositionForGovCrit, which the synthesis
' prints. Bloc must be filled from the language file before any report text, and MplN_HS supplies
' N-reduced plastic moments for hollow sections.
Imports System.Math

Partial Module Mod_Calculation

#Region "ULS Checking Steel"
    ''' <summary>
    ''' Runs the ULS checks for every checked combination of MyMember and writes the report at
    ''' the level NiveauNDC. IsSatisfied is set to True at entry and becomes False if any
    ''' evaluated ratio exceeds 1. With no checked combination nothing is written and
    ''' IsSatisfied stays True.
    ''' </summary>
    Sub ULSChecking_Steel(MyMember As cls_Member, MySection As cls_Section, ByRef IsSatisfied As Boolean, NiveauNDC As Enum_NiveauDetailNDC, Optional lTableA3C As Boolean = False)

        ' n is only the counter of the scan that follows. Every later loop declares its own
        ' counter, so n carries nothing beyond that scan.
        Dim n As Integer

        ' Each later update ANDs a new condition into IsSatisfied. Once any ratio exceeds 1, the
        ' flag stays False for the rest of the call, through every later combination and segment.
        ' The value at exit therefore reflects all checked combinations together, not the last
        ' one.
        IsSatisfied = True

        ' One checked combination is enough to write the whole section. Without one, even the
        ' title and page break are skipped.
        Dim ToVerify As Boolean = False
        ' Only the existence of one checked combination matters here, so the scan stops at the
        ' first one found. The main loop walks the same CombinaisonsELU list again in full and
        ' skips the unchecked entries itself.
        For n = 0 To MyMember.CombinaisonsELU.Count - 1
            If MyMember.CombinaisonsELU(n).IsChecked Then
                ToVerify = True
                Exit For
            End If
        Next

        If ToVerify Then

            'We load the language file using the current language.
            Dim MyNDCFile = New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCULS")
            ' Fills Bloc from the "#NDCULS" block of the language file. Every Bloc key used
            ' below needs it, so it must come before the first title.
            MyNDCFile.CreationBloc(Bloc)

            ' Every level but None gets the level-1 title (Perso comes here only with lULS). The
            ' levels that print the combinations add a level-2 title; under Perso that needs
            ' lULS_Details and a checked combination that is also selected.
            If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                ' The ULS part of the report opens on a fresh page whenever it writes anything.
                ' With level None no title, page break or combination text is written anywhere
                ' below, but every check still runs and still updates IsSatisfied.
                SautePage()
                AddTitre(1, Bloc("ULTIMATE"))
            End If
            ' The same three-way condition decides the combination heading and the per-combination
            ' sheet, where IsSelected of the current combination replaces this Exists scan. If one
            ' copy changes, the others must change with it. Otherwise a level-2 title can appear
            ' with no sheet under it, or sheets can appear without their title.
            If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lULS_Details AndAlso MyMember.CombinaisonsELU.Exists(Function(c) c.IsChecked AndAlso c.IsSelected)) Then
                AddTitre(2, Bloc("ULSVERIFICATIONS"))
            End If

            'Material and section
            Dim MyGamma As strucCoefficientsPartiels
            ' fy and epsilon depend only on the section. They are fixed for the whole call and
            ' shared by every combination, section point and segment.
            Dim fy As Double, epsilon As Double
            Dim Aeff As Double, Weff_y_com As Double, Weff_y_ten As Double, Weff_z_com As Double, Weff_z_ten As Double
            Dim Weff_y As Double, Weff_z As Double
            Dim EffSection As cls_Section
            'Web
            Dim lambdabar_w As Double, ChiW As Double, Vbw_Rd As Double
            'Buckling y and z
            Dim Lcr_y As Double(), Lcr_z As Double(), lambda_y As Double(), lambda_z As Double()
            ' In-plane arrays have one entry, index 0, for the whole member. Out-of-plane arrays
            ' get one entry per segment between lateral restraints, or a single entry under
            ' continuous restraint. The segment step reads index 0 of the in-plane arrays for
            ' every segment, so that entry must be set before the section loop of a combination
            ' starts.
            Dim lambdabar_y As Double(), lambdabar_z As Double(), Nb_y_Rd As Double(), Nb_z_Rd As Double()
            ' The y-y and z-z curves depend only on the section, and the lateral-torsional curve
            ' also on the method in ECFactors.BucklingM, so all three are chosen once. The report
            ' prints their names through lst_BucklingCurves, indexed by these values.
            Dim MySwitch_yy As Enum_BucklingCurves, MySwitch_zz As Enum_BucklingCurves, MySwitch_LT As Enum_BucklingCurves
            ' AlphaY and AlphaZ stay fixed for the call. ImperfectionLT starts from the
            ' lateral-torsional curve. Under the National Annex with a method other than
            ' Clause6322, it is replaced inside a segment step and is not restored afterwards.
            Dim AlphaY As Double, AlphaZ As Double, ImperfectionLT As Double
            ' ChiY and ChiZ are single values, not arrays, and each holds the last reduction
            ' factor computed. For a y-y member, a segment's interaction reads ChiY from the
            ' in-plane step of the combination and ChiZ from that segment's out-of-plane step. For
            ' a z-z member the roles are reversed.
            Dim ChiY As Double, ChiZ As Double, Phi As Double
            'LT buckling
            Dim PhiLT As Double(), ChiLT As Double(), Mcr As Double(), C1Factor As Double(), C2Factor As Double(), CritMomentAux As Double()
            ' Per-segment lateral-torsional values are kept in arrays so that the detailed report
            ' can print each segment after all checks of the combination have run.
            Dim lambdabar_LT As Double(), kc As Double(), fMod As Double()
            'Critical loads
            Dim mu_y As Double(), mu_z As Double(), N_cr_y As Double(), N_cr_z As Double(), N_cr_TF As Double(), Ncr_T As Double
            'Interaction factors
            Dim Cyy As Double(), Cyz As Double(), Czy As Double(), Czz As Double(), Cmy As Double(), Cmz As Double(), CmLT As Double()
            Dim kyy As Double(), kyz As Double(), kzy As Double(), kzz As Double()
            ' Cmy0 is taken over the whole member once per combination. Cmy0Segment is taken over
            ' the current segment only and feeds CmLT. CmFactor is the Annex B factor: it is first
            ' taken over the whole member, then recomputed over the segment for CmLT.
            Dim Cmy0 As Double, Cmy0Segment As Double, CmLT0 As Double, CmFactor As Double
            ' Cross terms of the Annex A interaction. They are reset to 0 in every segment and
            ' become nonzero only for a bi-axial member with discrete restraints.
            Dim bLT As Double, cLT As Double, dLT As Double, eLT As Double
            ' lambdabar_0 is the slenderness under uniform moment, taken from Mcr0.
            ' lambdabar_0_lim decides whether Cmy and CmLT get the lateral-torsional correction.
            ' lambdabar_max is the larger of the in-plane and out-of-plane slenderness and is used
            ' in the C factors.
            Dim lambdabar_0 As Double, lambdabar_0_lim As Double, lambdabar_max As Double, Mcr0 As Double, epsilon_y As Double
            'Internal forces and resistances
            Dim NEd As Double, MEd As Double, VEd As Double, MEdMax As Double, MEdEff As Double, VEdMax As Double
            ' [Class] is the worse of the web and flange classes for the current combination. It
            ' selects gross, elastic, plastic or effective properties throughout. Nc_Rd, Vpl_Rd
            ' and Mc_Rd are cross-section resistances; Mb_Rd is the lateral-torsional resistance
            ' of one segment.
            Dim [Class] As Short, ClassWeb As Short, ClassFlange As Short, Nc_Rd As Double, Vpl_Rd As Double, Mc_Rd As Double, M_f_Rd As Double, Mb_Rd As Double
            ' MN_Rd, MV_Rd and MNV_Rd are recomputed at every section point. MN_Rd_Eff is the
            ' N-reduced plastic moment of EffSection and is used only by the web interaction.
            Dim MN_Rd As Double, MN_Rd_Eff As Double, MV_Rd As Double, MNV_Rd As Double
            'Bi-axial bending: z-z part
            Dim MEdz As Double, MEdzMax As Double, Mcz_Rd As Double, MNz_Rd As Double, Vply_Rd As Double, SupportSaved As Enum_TypeOfSupport
            ' nPl is set only under Annex A. RhoV is the shear reduction shared by the MV and MNV
            ' checks of the same point. aWeb and aWebEff are the web share of the area, capped at
            ' 0.5. W_Mod is a modulus chosen by class and reused across the steps of a segment.
            Dim nPl As Double, nRatio As Double, nRatioEff As Double, aWeb As Double, aWebEff As Double, nLimV As Double, RhoV As Double, W_Mod As Double
            ' Psi, Mh and MaxMoment come back from PsiForLinearM, and Ms is the moment at the
            ' centre point found by CenterOfSegment. DeflectionMax and DeflectionRel feed the
            ' deflection-based equivalent moment factors.
            Dim Psi As Double, Mh As Double, Ms As Double, MaxMoment As Double, DeflectionMax As Double, DeflectionRel As Double
            'Criteria
            Dim CritN As Double(), CritV As Double(), CritM As Double(), CritMN As Double(), CritMV As Double(), CritMNV As Double()
            ' Each criterion array has one slot per section point of the current combination. The
            ' arrays are rebuilt for each combination, so no ratio carries over from one
            ' combination to the next.
            Dim CritVb As Double(), CritMNVb As Double(), CritBy As Double(), CritBz As Double(), CritLT As Double()
            ' BMN1 and BMN2 hold the two member interaction ratios. eta1 and eta3 hold the bending
            ' and shear utilisations of a slender web at each point.
            Dim BMN1 As Double(), BMN2 As Double(), eta1 As Double(), eta3 As Double()
            ' iSegment counts segments while the section loop walks the points. KeyPointStart and
            ' KeyPointEnd are the point indices at the two restraints that bound the current
            ' segment. The segment's forces and deflections are read between them, both ends
            ' included.
            Dim iSegment As Integer, KeyPointStart As Integer, KeyPointEnd As Integer
            'Calculation sheet
            Dim ReasonText As String, InstabilityText As String
            ' NeglectedCount is passed to ValueInTableOfNDC with each criterion cell. A value
            ' above 0 after the rows prints the footnote under the table, and the count is reset
            ' before every table.
            Dim NeglectedCount As Integer
            ' Column widths of each report table. Their sum centres the table: the left offset is
            ' 50 minus half the total width.
            Dim ColWidths As Integer(), TableWidth As Integer
            Dim ColWidthsWeb As Integer(), TableWidthWeb As Integer
            Dim ColWidthsBz As Integer(), TableWidthBz As Integer
            Dim ColWidthsBy As Integer(), TableWidthBy As Integer

            ' MyGamma supplies GammaM0 and GammaM1 to every resistance below. It is read again
            ' from the member at the start of each combination.
            MyGamma = MyMember.Gamma
            ' The yield strength comes from the section's steel, the lower of the flange and
            ' web values.
            fy = MySection.LimiteFy()
            ' fy is in the same units as 235000. fy = 235000 gives epsilon = 1; fy = 355000
            ' gives epsilon ≈ 0.81. epsilon feeds the web slenderness, the web buckling limit,
            ' the member slenderness and the effective flange.
            epsilon = Sqrt(235000 / fy)
            ' Aeff and the effective moduli are used only in the class 4 branches below, and
            ' in the tension and epsilon_y steps when the class is above 3.
            Aeff = MySection.AireEfficace(4, 4, epsilon)
            ' Fills the compression-side and tension-side effective moduli about y-y; the next
            ' call does the same about z-z. Both take the same leading arguments as the
            ' AireEfficace call above.
            MySection.ModuleEfficace_yy(4, 4, epsilon, Weff_y_com, Weff_y_ten)
            MySection.ModuleEfficace_zz(4, 4, epsilon, Weff_z_com, Weff_z_ten)
            ' The smaller of the compression and tension moduli is taken, so the weaker fibre
            ' governs.
            Weff_y = Min(Weff_y_com, Weff_y_ten)
            Weff_z = Min(Weff_z_com, Weff_z_ten)
            ' EffSection starts from MySection, and only its flange width is then changed. It
            ' is used for the flange moment resistance and for the web interaction check.
            EffSection = New cls_Section(MySection)
            ' Hollow sections (CHS, SHS, RHS) have no flanges and web of this kind: they skip the
            ' effective flange, the web buckling and take their own M-N and M-V resistances.
            Dim lSectionI As Boolean = MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
            If lSectionI Then EffSection.Bf = MySection.EffectiveFlange(epsilon, 1.0)

            'Governing criteria for all combinations
            ' Slots 13 (Mz) and 14 (Vy) are the z-z part of a bi-axial member.
            Dim GovCrit As Double() = {-1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0, -1.0}
            'Index of the governing combination
            Dim ComboForGovCrit(14) As Integer
            ' For slots 0 to 7, 13 and 14 the position is an x coordinate along the member. For
            ' slots 9 to 12 it is a segment index stored as a Double, printed as CInt(...) + 1.
            ' Slot 8 never gets a position.
            Dim PositionForGovCrit(14) As Double
            'Governing criteria for the current combination
            Dim GovCritCombo(14) As Double
            ' Slot meanings, shared by the per-combination and overall arrays: 0 N, 1 V, 2 M, 3
            ' M-N, 4 M-V, 5 M-N-V, 6 web shear buckling, 7 web interaction, 8 in-plane buckling, 9
            ' out-of-plane buckling, 10 lateral-torsional buckling, 11 and 12 the two member
            ' interaction criteria, 13 Mz, 14 Vy.
            Dim PositionForGovCritCombo(14) As Double

            'Shear buckling of the web
            lambdabar_w = MySection.Hw() / (86.4 * MySection.Tw * epsilon)
            ' Example: Hw/Tw = 50 with epsilon = 1 gives 50 / 86.4 ≈ 0.58. That is below 0.83, so
            ' ChiW = Eta. A slenderness of 1.2 gives ChiW = 0.83 / 1.2 ≈ 0.69.
            If lambdabar_w < 0.83 Then
                ChiW = MyMember.ECFactors.Eta
            Else
                ChiW = 0.83 / lambdabar_w
            End If
            ' ChiW is capped at Eta. Vbw_Rd does not depend on the combination, so it is
            ' computed once here.
            Vbw_Rd = Min(ChiW, MyMember.ECFactors.Eta) * fy * MySection.Hw() * MySection.Tw / (Sqrt(3) * MyGamma.GammaM1)

            'Buckling lengths about y-y
            If MyMember.BendingAxis <> Enum_BendingAxis.zz OrElse MyMember.LateralRestraints.IsContinue AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                ' There is one entry when y-y is the bending axis, or when y-y is the out-of-plane
                ' axis under continuous restraint. In the second case the 0 set below is later
                ' replaced by the member length in the segment step of each combination.
                ReDim Lcr_y(0)
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                        Lcr_y(0) = MyMember.Length
                    Else
                        ' Any support type other than simply supported doubles the length; a 4
                        ' m member gets Lcr = 8 m.
                        Lcr_y(0) = 2.0 * MyMember.Length
                    End If
                Else
                    ' With bending about z-z and continuous restraint, the y-y length is 0.
                    ' lambdabar_y(0) stays 0, and N_cr_y(0) is set to +Infinity below instead
                    ' of dividing by this length.
                    Lcr_y(0) = 0.0
                End If
                ReDim lambda_y(0)
                ' Geometric slenderness Lcr / i. With the 0 length of the continuous z-z case it
                ' is 0, and lambdabar_y(0) then keeps the 0 it got from the ReDim.
                lambda_y(0) = Lcr_y(0) / MySection.iy()
                ReDim lambdabar_y(0)
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' The same slenderness denominator appears at every place lambdabar is
                    ' computed. All copies must stay identical or in-plane and out-of-plane
                    ' results diverge.
                    lambdabar_y(0) = lambda_y(0) / (PI * Sqrt(893.6170212765958) * epsilon)
                End If
                ' Nb_y_Rd(0) is filled per combination in the compression step, because the class,
                ' and so the area used, can change with the loads.
                ReDim Nb_y_Rd(0)
            Else
                ' With discrete restraints, Count positions bound Count - 1 segments, indexed
                ' 0 to Count - 2. At least two positions (the member ends) are expected for
                ' these arrays to hold a segment.
                ReDim Lcr_y(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambda_y(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdabar_y(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim Nb_y_Rd(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            'Buckling lengths about z-z
            If MyMember.BendingAxis = Enum_BendingAxis.zz OrElse MyMember.LateralRestraints.IsContinue AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                ' Mirror of the y-y block. It holds the whole-member length when z-z is the
                ' bending axis. When z-z is the out-of-plane axis under continuous restraint, it
                ' holds a 0 placeholder, later replaced by the member length.
                ReDim Lcr_z(0)
                If MyMember.BendingAxis = Enum_BendingAxis.zz Then
                    If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                        Lcr_z(0) = MyMember.Length
                    Else
                        Lcr_z(0) = 2.0 * MyMember.Length
                    End If
                Else
                    Lcr_z(0) = 0.0
                End If
                ReDim lambda_z(0)
                lambda_z(0) = Lcr_z(0) / MySection.iz()
                ReDim lambdabar_z(0)
                If MyMember.BendingAxis = Enum_BendingAxis.zz Then
                    lambdabar_z(0) = lambda_z(0) / (PI * Sqrt(893.6170212765958) * epsilon)
                End If
                ReDim Nb_z_Rd(0)
            Else
                ReDim Lcr_z(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambda_z(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdabar_z(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim Nb_z_Rd(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            ' The curves depend only on the section, so they are chosen once for all combinations,
            ' and AlphaY and AlphaZ follow from them.
            MySwitch_yy = BucklingCurves_yy(MySection)
            MySwitch_zz = BucklingCurves_zz(MySection)
            AlphaY = ImperfectionFactor(MySwitch_yy)
            AlphaZ = ImperfectionFactor(MySwitch_zz)
            ' Under continuous restraint the out-of-plane reduction factor is fixed at 1, so
            ' out-of-plane buckling never reduces the interaction terms.
            If MyMember.LateralRestraints.IsContinue Then
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ChiZ = 1.0
                Else
                    ChiY = 1.0
                End If
            End If

            ' The lateral-torsional curve depends on the chosen method, BucklingM, as well as on
            ' the section.
            MySwitch_LT = LateralTorsionalBuckling(MyMember.ECFactors.BucklingM, MySection)
            ImperfectionLT = ImperfectionFactor(MySwitch_LT)

            If MyMember.LateralRestraints.IsContinue Then
                ' Under continuous restraint these arrays have one entry. The segment step still
                ' sets ChiLT(0) to 1 there, but PhiLT is never written because lateral-torsional
                ' buckling is skipped in that case.
                ReDim PhiLT(0)
                ReDim ChiLT(0)
            Else
                ReDim PhiLT(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim ChiLT(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            If MyMember.LateralRestraints.IsContinue Then
                ReDim Mcr(0)
                ReDim C1Factor(0)
                ReDim C2Factor(0)
                ReDim lambdabar_LT(0)
            Else
                ReDim Mcr(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim C1Factor(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim C2Factor(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdabar_LT(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            ' Plateau slenderness: at or below it, ChiLT stays 1 and the lateral-torsional ratio
            ' is not computed. The value 0.4 applies unless the National Annex branch below
            ' replaces it, and the report prints whichever value is in force.
            Dim alpha_m_lim As Double = 0.4

            'Coeff. of the reduction factor for LT buckling
            Dim AlphaLT As Double = 0.75
            ' AlphaLT scales lambdabar_LT² in the method other than Clause6322 and is printed
            ' under Clause6323. It is 0.75 by default and 1.0 under the National Annex, where the
            ' plateau also changes with the method and the section.
            If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.NationalAnnexe Then
                AlphaLT = 1.0
                If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                    alpha_m_lim = 0.2
                Else
                    ' "PRS" is matched exactly against Gamme. Any other value takes the
                    ' rolled-section expressions here and in the National Annex imperfection
                    ' below.
                    If MySection.Gamme = "PRS" Then
                        ' Example: Bf = 0.3 and Ht = 0.6 give 0.3 × 0.5 = 0.15.
                        alpha_m_lim = 0.3 * MySection.Bf / MySection.Ht
                    Else
                        ' Example: Bf = 0.2 and Ht = 0.4 give 0.2 + 0.1 × 0.5 = 0.25.
                        alpha_m_lim = 0.2 + 0.1 * MySection.Bf / MySection.Ht
                    End If
                End If
            End If

            ' kc and fMod start at 0 from the ReDim. They are written only in the
            ' lateral-torsional step of a segment above the plateau, and kc only when the
            ' correction factor is on. CriticalMoment fills CritMomentAux whenever that segment's
            ' lateral-torsional step runs.
            If MyMember.LateralRestraints.IsContinue Then
                ReDim CritMomentAux(0)
                ReDim kc(0)
                ReDim fMod(0)
            Else
                ReDim CritMomentAux(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim kc(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim fMod(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            ' Under continuous restraint mu has one entry, preset to 1. Under Annex A, each
            ' compressive combination recomputes index 0 for the bending axis, while the other
            ' axis keeps 1.
            If MyMember.LateralRestraints.IsContinue Then
                ReDim mu_y(0)
                mu_y(0) = 1.0
            Else
                ' With discrete restraints, a y-y member writes only mu_y(0), the in-plane factor,
                ' under Annex A. The per-segment entries of mu_y are written only for a z-z
                ' member, whose out-of-plane axis is y-y. mu_z mirrors this.
                ReDim mu_y(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            If MyMember.LateralRestraints.IsContinue Then
                ReDim mu_z(0)
                mu_z(0) = 1.0
            Else
                ReDim mu_z(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            If (MyMember.BendingAxis <> Enum_BendingAxis.zz) OrElse (MyMember.BendingAxis = Enum_BendingAxis.zz AndAlso MyMember.LateralRestraints.IsContinue) Then
                ReDim N_cr_y(0)
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' Critical load = constant × I / Lcr². Example: Iyy = 8.0E-5 and Lcr = 4
                    ' give 2.0726E+9 × 8.0E-5 / 16 ≈ 10363.
                    N_cr_y(0) = 2.0726169242287652E+9 * MySection.Iyy() / (Lcr_y(0) ^ 2)
                Else
                    'We suppose here that the buckling is not possible about y-y axis
                    N_cr_y(0) = Double.PositiveInfinity
                End If
            Else
                ' With discrete restraints and bending about z-z, y-y is the out-of-plane axis.
                ' N_cr_y is then filled per segment in the compression step, and its entries are 0
                ' until that step writes them.
                ReDim N_cr_y(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            ' Mirror for z-z: a single in-plane value for a z-z member, +Infinity for the
            ' out-of-plane axis under continuous restraint, or one entry per segment otherwise.
            If (MyMember.BendingAxis = Enum_BendingAxis.zz) OrElse (MyMember.BendingAxis <> Enum_BendingAxis.zz AndAlso MyMember.LateralRestraints.IsContinue) Then
                ReDim N_cr_z(0)
                If MyMember.BendingAxis = Enum_BendingAxis.zz Then
                    N_cr_z(0) = 2.0726169242287652E+9 * MySection.Izz() / (Lcr_z(0) ^ 2)
                Else
                    'We suppose here that the buckling is not possible about z-z axis
                    N_cr_z(0) = Double.PositiveInfinity
                End If
            Else
                ReDim N_cr_z(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            If MyMember.LateralRestraints.IsContinue Then
                ' +Infinity makes NEd > Ncr_T always false and the ratios NEd / N_cr_TF equal
                ' 0, so continuous restraint never triggers torsional instability.
                Ncr_T = Double.PositiveInfinity
                ReDim N_cr_TF(0)
                N_cr_TF(0) = Double.PositiveInfinity
            Else
                ' With discrete restraints the torsional critical load is computed per segment,
                ' and only under compression. Ncr_T keeps the value of the last segment computed,
                ' and N_cr_TF stores each segment's value.
                ReDim N_cr_TF(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            ' Capped at 1.5. Wpl/Wel = 1.14 stays 1.14; 1.56 becomes 1.5.
            Dim alpha_pl_y As Double = Min(MySection.Wply() / MySection.Wely(), 1.5)
            ' Same cap for the z-z shape factor. alpha_pl_y and alpha_pl_z enter the Annex A C and
            ' k factors together, often as a ratio.
            Dim alpha_pl_z As Double = Min(MySection.Wplz() / MySection.Welz(), 1.5)

            ' Never negative. It = 2.0E-7 with Iyy = 8.0E-5 gives 0.9975. Used only in the Cmy
            ' and CmLT corrections under Annex A.
            Dim beta_Mw3 As Double = Max(1 - MySection.It() / MySection.Iyy(), 0.0)
            ' Stays 1.0 unless Annex A with bending about z-z overwrites it. It is copied into
            ' Cmz for each segment.
            Dim Cmz0 As Double = 1.0

            ' These interaction arrays, like the buckling and lateral-torsional arrays above,
            ' are allocated once for all combinations. An entry changes only where a branch
            ' assigns it, so a segment that skips a branch keeps the value from an earlier
            ' combination.
            If MyMember.LateralRestraints.IsContinue Then
                ReDim Cyy(0)
            Else
                ReDim Cyy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim Cyz(0)
            Else
                ReDim Cyz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim Czy(0)
            Else
                ReDim Czy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim Czz(0)
            Else
                ReDim Czz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim Cmy(0)
            Else
                ReDim Cmy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim Cmz(0)
            Else
                ReDim Cmz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim CmLT(0)
            Else
                ReDim CmLT(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim kyy(0)
            Else
                ReDim kyy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim kyz(0)
            Else
                ReDim kyz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim kzy(0)
            Else
                ReDim kzy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If MyMember.LateralRestraints.IsContinue Then
                ReDim kzz(0)
            Else
                ReDim kzz(MyMember.LateralRestraints.xSections.Count - 2)
            End If

            'Instability flags (current combination and any combination)
            Dim NcrZIsExceeded As Boolean = False
            Dim NcrYIsExceeded As Boolean = False
            Dim NcrTIsExceeded As Boolean = False
            ' The Once flags record that a critical load was exceeded in any combination; they
            ' steer the ranking of slots 11 and 12 and the synthesis. The IsExceeded flags hold
            ' the most recent comparison of NEd with a critical load. The segment ranking and the
            ' per-combination sheet read these.
            Dim NcrZExceededOnce As Boolean = False
            Dim NcrYExceededOnce As Boolean = False
            Dim NcrTExceededOnce As Boolean = False
            ' Rebuilt for each combination that gets a heading.
            Dim ComboText As String = String.Empty
            ' Counts checked combinations whether or not they are printed. Its only use is to
            ' decide the page break before a combination heading.
            Dim CombinationCount As Integer = 0
            ' Holds the section points, forces and deflections of the current combination and is
            ' replaced for each checked one.
            Dim MyCombinations As cls_LoadCase = Nothing

            ' Unchecked combinations are skipped entirely. They do not count in
            ' CombinationCount and do not affect IsSatisfied.
            For iCombo As Integer = 0 To MyMember.CombinaisonsELU.Count - 1
                If MyMember.CombinaisonsELU(iCombo).IsChecked Then
                    'we load the results for each combination
                    MyCombinations = New cls_LoadCase(MyMember.CombinaisonsELU(iCombo).LoadCase)
                    ' Called before InternalForces and Deflections, which fill values on the
                    ' member's section points.
                    MyCombinations.SectionsDefinition(MyMember)
                    MyCombinations.InternalForces(MyMember)
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        MyCombinations.Deflections(MyMember, EYOUNG * MySection.Iyy())
                    Else
                        MyCombinations.Deflections(MyMember, EYOUNG * MySection.Izz())
                    End If
                    ' A bi-axial member takes its z-z forces as the calculation sheet does: the
                    ' continuous beam over the intermediate restraints, otherwise the member
                    ' simply supported about z-z (its support type is restored at once).
                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                        If MyMember.LateralRestraints.xSections.Count > 2 Then
                            ElasticAnalysis2D_zz(MyMember, MySection, MyCombinations, frm_MAIN.txt_TagAnalyse2D)
                        Else
                            ' TypeOfSupport is changed only across the two z-z calls and is
                            ' restored at once. The member is therefore unchanged for the checks
                            ' that follow and for later combinations.
                            SupportSaved = MyMember.TypeOfSupport
                            MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                            MyCombinations.InternalForces_zz(MyMember)
                            MyCombinations.Deflections_zz(MyMember, EYOUNG * MySection.Izz())
                            MyMember.TypeOfSupport = SupportSaved
                        End If
                    End If
                    ' Incremented before the heading, so the first checked combination has count 1
                    ' and gets no page break.
                    CombinationCount += 1

                    ' Criterion arrays are sized per section point of this combination. -1
                    ' marks a check that did not run; it passes the <= 1 test in IsSatisfied
                    ' and is never taken as governing. eta1 and eta3 are not reset here, so
                    ' they start at 0 from the ReDim.
                    ReDim CritN(MyCombinations.xSections.Count - 1)
                    ReDim CritV(MyCombinations.xSections.Count - 1)
                    ReDim CritM(MyCombinations.xSections.Count - 1)
                    ReDim CritMN(MyCombinations.xSections.Count - 1)
                    ReDim CritMV(MyCombinations.xSections.Count - 1)
                    ReDim CritMNV(MyCombinations.xSections.Count - 1)
                    ReDim CritVb(MyCombinations.xSections.Count - 1)
                    ReDim CritMNVb(MyCombinations.xSections.Count - 1)
                    ReDim CritBy(MyCombinations.xSections.Count - 1)
                    ReDim CritBz(MyCombinations.xSections.Count - 1)
                    ReDim CritLT(MyCombinations.xSections.Count - 1)
                    ReDim BMN1(MyCombinations.xSections.Count - 1)
                    ReDim BMN2(MyCombinations.xSections.Count - 1)
                    ReDim eta1(MyCombinations.xSections.Count - 1)
                    ReDim eta3(MyCombinations.xSections.Count - 1)
                    ' The segment-indexed writes and reads of CritBy, CritBz, CritLT, BMN1 and
                    ' BMN2 fall on these point slots. A segment whose check is skipped keeps this
                    ' -1 and is never ranked as governing.
                    For iSection As Integer = 0 To MyCombinations.xSections.Count - 1
                        CritN(iSection) = -1.0
                        CritV(iSection) = -1.0
                        CritM(iSection) = -1.0
                        CritMN(iSection) = -1.0
                        CritMV(iSection) = -1.0
                        CritMNV(iSection) = -1.0
                        CritVb(iSection) = -1.0
                        CritMNVb(iSection) = -1.0
                        CritBy(iSection) = -1.0
                        CritBz(iSection) = -1.0
                        CritLT(iSection) = -1.0
                        BMN1(iSection) = -1.0
                        BMN2(iSection) = -1.0
                    Next
                    ' Per-combination maxima restart at -1 so any evaluated ratio, even 0,
                    ' replaces them.
                    For iCrit As Integer = 0 To 14
                        GovCritCombo(iCrit) = -1.0
                        ' Positions start at 0, which is what the sheet prints for a slot whose
                        ' check never ran in this combination.
                        PositionForGovCritCombo(iCrit) = 0.0
                    Next

                    ' Builds e.g. "ELU1 = 1.35G+1.5Q+1.05S". Index 0 is always G. The basic
                    ' live load comes right after G, then the others in index order. Terms
                    ' with coefficient 0 are dropped, and a coefficient whose text is "1" is
                    ' not written.
                    If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lULS_Details AndAlso MyMember.CombinaisonsELU(iCombo).IsSelected) Then
                        ComboText = MyMember.CombinaisonsELU(iCombo).Name & " = "
                        If GetStringInUnit(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), 0), Enum_TypeOfVariable.None, False) <> "1" Then
                            ComboText &= GetStringInUnit(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), 0), Enum_TypeOfVariable.None, False)
                        End If
                        ComboText &= "G"
                        ' An upper bound above 0 means at least one load besides G. With G alone
                        ' the text ends at "G".
                        If MyMember.CombinaisonsELU(iCombo).Coefficients.GetUpperBound(0) > 0 Then
                            ' Only an exactly zero coefficient is dropped. The test uses its
                            ' magnitude, so negative coefficients are still written.
                            If Abs(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), MyMember.CombinaisonsELU(iCombo).BasicLiveLoad)) > 0 Then
                                ComboText &= "+"
                                If GetStringInUnit(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), MyMember.CombinaisonsELU(iCombo).BasicLiveLoad), Enum_TypeOfVariable.None, False) <> "1" Then
                                    ComboText &= GetStringInUnit(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), MyMember.CombinaisonsELU(iCombo).BasicLiveLoad), Enum_TypeOfVariable.None, False)
                                End If
                                ComboText &= MyMember.LoadCases(MyMember.CombinaisonsELU(iCombo).BasicLiveLoad).Notation
                            End If
                            ' Starts at 1 because index 0 is G, already written. It skips
                            ' BasicLiveLoad, already written right after G, so every other nonzero
                            ' load follows in index order.
                            For iLoad As Integer = 1 To MyMember.CombinaisonsELU(iCombo).Coefficients.GetUpperBound(0)
                                If Not (iLoad = MyMember.CombinaisonsELU(iCombo).BasicLiveLoad) And Abs(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), iLoad)) > 0 Then
                                    ComboText &= "+"
                                    If GetStringInUnit(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), iLoad), Enum_TypeOfVariable.None, False) <> "1" Then
                                        ComboText &= GetStringInUnit(coefELU(MyMember, MyMember.CombinaisonsELU(iCombo), iLoad), Enum_TypeOfVariable.None, False)
                                    End If
                                    ComboText &= MyMember.LoadCases(iLoad).Notation
                                End If
                            Next
                        End If
                        ' The first combination follows the section title directly; each later
                        ' one starts on a new page.
                        If CombinationCount > 1 Then
                            SautePage()
                        End If
                        AddTitre(3, Bloc("COMBINATION").ToUpper() & ": " & ComboText)
                    End If

                    ' NEd is one value for the whole member in this combination. Positive is
                    ' compression: buckling runs only for NEd > 0, and NEd < 0 takes the
                    ' tension branches.
                    NEd = MyCombinations.AxialForce
                    ' Largest shear magnitude over the member for this combination. It is read
                    ' only by the web-resistance parts of the report, to decide whether the web is
                    ' reported at all.
                    VEdMax = Max(Abs(MyCombinations.Vmax), Abs(MyCombinations.Vmin))
                    ' Whole-member maximum |M|. It is passed to the classification below and used
                    ' for Cmy0 before the segment step reuses the variable for segment maxima.
                    MEdMax = Max(Abs(MyCombinations.Mmax), Abs(MyCombinations.Mmin))
                    MyGamma = MyMember.Gamma
                    ' The segment counter restarts for each combination. The section loop advances
                    ' it each time a section point matches the next restraint position.
                    iSegment = 0
                    ' One class for the whole member per combination, derived from NEd and the
                    ' largest absolute moment.
                    Select Case MySection.TypeOfProfile
                        ' Circular hollow sections take one class from the section alone. It is
                        ' used for both parts and does not depend on the forces.
                        Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                            ClassWeb = MySection.Classe_CHS() : ClassFlange = ClassWeb
                        Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                            ' Square and rectangular hollow sections are classified from NEd and
                            ' the whole-member |M|, with the _zz variant for bending about z-z.
                            ' Every other profile goes through the general pair of routines in the
                            ' same way.
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then ClassifySectionHS(MyMember, NEd, MEdMax, MySection, ClassWeb, ClassFlange) Else ClassifySectionHS_zz(MyMember, NEd, MEdMax, MySection, ClassWeb, ClassFlange)
                        Case Else
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then ClassifySection(MyMember, NEd, MEdMax, MySection, ClassWeb, ClassFlange) Else ClassifySection_zz(MyMember, NEd, MEdMax, MySection, ClassWeb, ClassFlange)
                    End Select
                    ' Example: web class 3 and flange class 1 give class 3 for the member in this
                    ' combination.
                    [Class] = Max(ClassWeb, ClassFlange)
                    ' A bi-axial member bent about z-z also classifies its z-z part under the
                    ' largest Mz and keeps the worse class, as the fire check does.
                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                        MEdzMax = Max(Abs(MyCombinations.Mmax_zz), Abs(MyCombinations.Mmin_zz))
                        ' The z-z part is classified only when |Mz| exceeds 1e-6. Otherwise
                        ' ClassWeb and ClassFlange keep their y-y values, and the Max that follows
                        ' leaves the class unchanged.
                        If MEdzMax > 0.000001 Then
                            Select Case MySection.TypeOfProfile
                                ' For CHS this case does nothing. Its class does not depend on the
                                ' axis, so the y-y values stand.
                                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                                Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                                    ClassifySectionHS_zz(MyMember, NEd, MEdzMax, MySection, ClassWeb, ClassFlange)
                                Case Else
                                    ClassifySection_zz(MyMember, NEd, MEdzMax, MySection, ClassWeb, ClassFlange)
                            End Select
                        End If
                        [Class] = Max([Class], Max(ClassWeb, ClassFlange))
                    End If

                    'Axial resistance
                    If NEd >= 0 Then
                        ' Class 4 compression uses the effective area. Tension always uses the
                        ' gross area, whatever the class.
                        If [Class] <= 3 Then
                            Nc_Rd = MySection.Area() * fy / MyGamma.GammaM0
                        Else
                            Nc_Rd = Aeff * fy / MyGamma.GammaM0
                        End If
                    Else
                        Nc_Rd = MySection.Area() * fy / MyGamma.GammaM0
                    End If

                    'Shear and bending resistances
                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                        ' Example: Avz = 0.0026, fy = 235000, GammaM0 = 1 give 0.0026 × 235000
                        ' / 1.732 ≈ 353.
                        Vpl_Rd = MySection.Avz(MyMember.ECFactors.Eta) * fy / Sqrt(3) / MyGamma.GammaM0
                        ' Classes 1 and 2 use Wpl, class 3 uses Wel, and class 4 uses Weff_y, the
                        ' weaker of the two effective moduli.
                        Select Case [Class]
                            Case 1, 2
                                Mc_Rd = MySection.Wply() * fy / MyGamma.GammaM0
                            Case 3
                                Mc_Rd = MySection.Wely() * fy / MyGamma.GammaM0
                            Case Else
                                Mc_Rd = Weff_y * fy / MyGamma.GammaM0
                        End Select
                    End If
                    ' Vpl,y,Rd and Mc,z,Rd: those of a z-z member, and the z-z part of a bi-axial
                    ' member.
                    If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                        Vply_Rd = MySection.Avy() * fy / Sqrt(3) / MyGamma.GammaM0
                        Select Case [Class]
                            Case 1, 2
                                Mcz_Rd = MySection.Wplz() * fy / MyGamma.GammaM0
                            Case 3
                                Mcz_Rd = MySection.Welz() * fy / MyGamma.GammaM0
                            Case Else
                                Mcz_Rd = Weff_z * fy / MyGamma.GammaM0
                        End Select
                        ' For a z-z member the z-z resistances become the main ones. The checks
                        ' below can then use Vpl_Rd and Mc_Rd without testing the axis again.
                        If MyMember.BendingAxis = Enum_BendingAxis.zz Then
                            Vpl_Rd = Vply_Rd
                            Mc_Rd = Mcz_Rd
                        End If
                    End If

                    'Moment resistance of the flanges
                    M_f_Rd = fy * (EffSection.Bf * MySection.Tf) * (MySection.Ht - MySection.Tf) / MyGamma.GammaM0 * (1 - Abs(NEd) / (2 * MySection.Bf * MySection.Tf * fy / MyGamma.GammaM0))

                    'Flexural buckling in the bending plane
                    If NEd > 0.000001 Then
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            If [Class] = 4 Then
                                ' For class 4 the slenderness is scaled by √(Aeff/A). Aeff/A =
                                ' 0.81 lowers it by 10%.
                                lambdabar_y(0) = lambda_y(0) / (PI * Sqrt(893.6170212765958) * epsilon) * Sqrt(Aeff / MySection.Area())
                            End If
                            ' Example: lambdabar = 1.0 and alpha = 0.34 give Phi = 1.136 and
                            ' Chi = 1 / (1.136 + 0.539) ≈ 0.597. Min(..., 1) caps Chi at 1 for
                            ' short members.
                            Phi = (1 + AlphaY * (lambdabar_y(0) - 0.2) + lambdabar_y(0) ^ 2) / 2
                            ChiY = Min(1 / (Phi + Sqrt(Phi ^ 2 - lambdabar_y(0) ^ 2)), 1)
                            If MyMember.LateralRestraints.IsContinue Then
                                ChiZ = 1.0
                            End If
                            ' Gross area for classes 1 to 3 and effective area for class 4,
                            ' divided by GammaM1 rather than GammaM0.
                            If [Class] <= 3 Then
                                Nb_y_Rd(0) = ChiY * MySection.Area() * fy / MyGamma.GammaM1
                            Else
                                Nb_y_Rd(0) = ChiY * Aeff * fy / MyGamma.GammaM1
                            End If
                        Else
                            If [Class] = 4 Then
                                lambdabar_z(0) = lambda_z(0) / (PI * Sqrt(893.6170212765958) * epsilon) * Sqrt(Aeff / MySection.Area())
                            End If
                            Phi = (1 + AlphaZ * (lambdabar_z(0) - 0.2) + lambdabar_z(0) ^ 2) / 2
                            ChiZ = Min(1 / (Phi + Sqrt(Phi ^ 2 - lambdabar_z(0) ^ 2)), 1)
                            If MyMember.LateralRestraints.IsContinue Then
                                ChiY = 1.0
                            End If
                            If [Class] <= 3 Then
                                Nb_z_Rd(0) = ChiZ * MySection.Area() * fy / MyGamma.GammaM1
                            Else
                                Nb_z_Rd(0) = ChiZ * Aeff * fy / MyGamma.GammaM1
                            End If
                        End If

                        ' When NEd exceeds the critical load, the mu and Cmy0 updates below
                        ' are skipped, because 1 - NEd/Ncr would be negative. The member
                        ' interaction is then reported as unstable.
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            NcrYIsExceeded = NEd > N_cr_y(0)
                            If NcrYIsExceeded Then
                                NcrYExceededOnce = True
                            End If
                        Else
                            NcrZIsExceeded = NEd > N_cr_z(0)
                            If NcrZIsExceeded Then
                                NcrZExceededOnce = True
                            End If
                        End If

                        ' The Annex A terms of the in-plane axis are set here once per
                        ' combination; the segment step adds the out-of-plane ones.
                        If MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                            ' nPl = NEd / (A·fy/GammaM1) for class 1 to 3, i.e. Nc_Rd rescaled
                            ' from GammaM0 to GammaM1.
                            nPl = NEd / (Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                            If Not NcrYIsExceeded AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                ' Example: NEd/Ncr = 0.2 and ChiY = 0.6 give 0.8 / 0.88 ≈
                                ' 0.909.
                                mu_y(0) = (1 - NEd / N_cr_y(0)) / (1 - ChiY * NEd / N_cr_y(0))
                            End If
                            ' Mirror for z-z: mu_z(0) is the in-plane factor of a z-z member.
                            If Not NcrZIsExceeded AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                mu_z(0) = (1 - NEd / N_cr_z(0)) / (1 - ChiZ * NEd / N_cr_z(0))
                            End If
                            ' No equivalent uniform load means a linear moment diagram, so
                            ' Cmy0 comes from the end-moment ratio Psi. Example: Psi = 1 and
                            ' NEd/Ncr = 0.1 give 0.79 + 0.21 + 0.36 × 0.67 × 0.1 ≈ 1.024.
                            ' Otherwise the peak deflection is used.
                            If Abs(EquivalentUniformLoad(MyCombinations, 0, MyCombinations.xSections.Count - 1)) < 0.000001 Then
                                ' Fills MaxMoment and Psi for the whole member, from its first
                                ' point to its last.
                                PsiForLinearM(0, MyCombinations.xSections.Count - 1, MyCombinations.MEd, MaxMoment, Psi)
                                If Not NcrYIsExceeded AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    Cmy0 = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * NEd / N_cr_y(0)
                                End If
                                ' Cmz0 is written only for a z-z member under Annex A. For other
                                ' members it keeps the 1.0 set before the loop.
                                If Not NcrZIsExceeded AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                    Cmz0 = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * NEd / N_cr_z(0)
                                End If
                            Else
                                ' Largest deflection magnitude over the member, taken from the two
                                ' extremes of the combination.
                                DeflectionMax = Max(Abs(MyCombinations.Wmax), Abs(MyCombinations.Wmin))
                                If Not NcrYIsExceeded AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    ' This block must run before the section loop. Here MEdMax
                                    ' still holds the whole-member maximum taken at the start
                                    ' of the combination; the segment step further down
                                    ' overwrites it with each segment's own maximum.
                                    Cmy0 = 1 + (2.0726169242287652E+9 * MySection.Iyy() * Abs(DeflectionMax) / (MyMember.Length ^ 2 * MEdMax) - 1) * NEd / N_cr_y(0)
                                End If
                                If Not NcrZIsExceeded AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                    Cmz0 = 1 + (2.0726169242287652E+9 * MySection.Izz() * Abs(DeflectionMax) / (MyMember.Length ^ 2 * MEdMax) - 1) * NEd / N_cr_z(0)
                                End If
                            End If
                        End If
                    End If

                    ' All section checks share NEd. VEd is the larger magnitude of the two
                    ' shear values stored for the point.
                    For iSect As Integer = 0 To MyCombinations.xSections.Count - 1
                        ' MEd keeps its sign here. The class 3 and 4 stress checks combine N/A
                        ' with ±M/W, and the MN and MNV resistance routines receive the signed
                        ' value.
                        MEd = MyCombinations.MEd(iSect)
                        VEd = Max(Abs(MyCombinations.VEd(iSect, 0)), Abs(MyCombinations.VEd(iSect, 1)))
                        ' |NEd| is used so that tension and compression are both checked against
                        ' Nc_Rd. Example: 400 against 1264 gives about 0.32.
                        CritN(iSect) = Abs(NEd) / Nc_Rd
                        CritV(iSect) = VEd / Vpl_Rd
                        CritM(iSect) = Abs(MEd) / Mc_Rd
                        ' The z-z part of a bi-axial member: Mz against Mc,z,Rd (slot 13) and Vy
                        ' against Vpl,y,Rd (slot 14), joined at once.
                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                            ' MEdz is kept for the bi-axial additions to the MN and MNV ratios
                            ' further down the loop.
                            MEdz = MyCombinations.MEd_zz(iSect)
                            If Abs(MEdz) / Mcz_Rd > GovCritCombo(13) Then
                                GovCritCombo(13) = Abs(MEdz) / Mcz_Rd
                                PositionForGovCritCombo(13) = MyCombinations.xSections(iSect)
                            End If
                            If Max(Abs(MyCombinations.VEd_zz(iSect, 0)), Abs(MyCombinations.VEd_zz(iSect, 1))) / Vply_Rd > GovCritCombo(14) Then
                                GovCritCombo(14) = Max(Abs(MyCombinations.VEd_zz(iSect, 0)), Abs(MyCombinations.VEd_zz(iSect, 1))) / Vply_Rd
                                PositionForGovCritCombo(14) = MyCombinations.xSections(iSect)
                            End If
                            IsSatisfied = IsSatisfied And GovCritCombo(13) <= 1 And GovCritCombo(14) <= 1
                        End If

                        'Bending and axial force
                        If CritN(iSect) <= 1 AndAlso CritM(iSect) <= 1 Then
                            ' Hollow sections take MplN_HS. I-sections follow the axis-specific
                            ' rules below.
                            If Not lSectionI Then
                                MN_Rd = MplN_HS(MyMember, MySection, fy / MyGamma.GammaM0, NEd)
                            ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                ' About y-y the plastic moment is not reduced while |N| is
                                ' below both a quarter of the squash load and half the web
                                ' yield force.
                                If Abs(NEd) < 0.25 * MySection.Area() * fy / MyGamma.GammaM0 And Abs(NEd) < 0.5 * MySection.Hw() * MySection.Tw * fy / MyGamma.GammaM0 Then
                                    MN_Rd = MySection.Wply() * fy / MyGamma.GammaM0
                                ElseIf MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified Then
                                    ' nRatio is |NEd| over the plastic squash load A·fy/GammaM0.
                                    nRatio = Abs(NEd) / (MySection.Area() * fy / MyGamma.GammaM0)
                                    ' aWeb is capped at 0.5. Example: A = 0.00538, Bf × Tf =
                                    ' 0.0016 gives aWeb ≈ 0.40. With nRatio = 0.4 the factor
                                    ' is 0.6 / 0.8 = 0.75.
                                    aWeb = Min((MySection.Area() - 2 * MySection.Bf * MySection.Tf) / MySection.Area(), 0.5)
                                    MN_Rd = MySection.Wply() * fy / MyGamma.GammaM0 * Min((1 - nRatio) / (1 - 0.5 * aWeb), 1)
                                Else
                                    ' The two strength arguments are equal here. In the
                                    ' shear-reduced calls below, one of them is multiplied by
                                    ' (1 - RhoV).
                                    MN_Rd = MySection.CalculMply(fy / MyGamma.GammaM0, fy / MyGamma.GammaM0, MySection.Bf, NEd, MEd)
                                End If
                            ElseIf Abs(NEd) < MySection.Hw() * MySection.Tw * fy / MyGamma.GammaM0 Then
                                ' About z-z the plastic moment is not reduced while |N| stays
                                ' below the web yield force hw·tw·fy/GammaM0.
                                MN_Rd = MySection.Wplz() * fy / MyGamma.GammaM0
                            ElseIf MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified Then
                                nRatio = Abs(NEd) / (MySection.Area() * fy / MyGamma.GammaM0)
                                aWeb = Min((MySection.Area() - 2 * MySection.Bf * MySection.Tf) / MySection.Area(), 0.5)
                                ' While nRatio is at most aWeb, the full z-z plastic moment
                                ' stands. Example: aWeb = 0.4 and nRatio = 0.3 give no reduction.
                                If nRatio <= aWeb Then
                                    MN_Rd = MySection.Wplz() * fy / MyGamma.GammaM0
                                Else
                                    ' Example: aWeb = 0.4 and nRatio = 0.6 give 1 - (0.2/0.6)²
                                    ' ≈ 0.889.
                                    MN_Rd = MySection.Wplz() * fy / MyGamma.GammaM0 * (1 - ((nRatio - aWeb) / (1 - aWeb)) ^ 2)
                                End If
                            Else
                                MN_Rd = MySection.CalculMplz(fy / MyGamma.GammaM0, fy / MyGamma.GammaM0, NEd, MEd)
                            End If
                            ' Classes 1 and 2 compare with the reduced plastic moment. Classes
                            ' 3 and 4 check the worst extreme-fibre stress |N/A ± M/W| against
                            ' fy/GammaM0. Example: 100000 + 100000 over 235000 ≈ 0.85.
                            If [Class] <= 2 Then
                                CritMN(iSect) = Abs(MEd) / MN_Rd
                            ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                Select Case [Class]
                                    Case 3
                                        ' Example: N/A = 100000 and M/W = 50000 give max(150000,
                                        ' 50000) = 150000. With GammaM0 = 1, the ratio is 150000 /
                                        ' 235000 ≈ 0.64.
                                        CritMN(iSect) = Max(Abs(NEd / MySection.Area() + MEd / MySection.Wely()), Abs(NEd / MySection.Area() - MEd / MySection.Wely())) / (fy / MyGamma.GammaM0)
                                    Case 4
                                        CritMN(iSect) = Max(Abs(NEd / Aeff + MEd / Weff_y), Abs(NEd / Aeff - MEd / Weff_y)) / (fy / MyGamma.GammaM0)
                                End Select
                            Else
                                Select Case [Class]
                                    Case 3
                                        CritMN(iSect) = Max(Abs(NEd / MySection.Area() + MEd / MySection.Welz()), Abs(NEd / MySection.Area() - MEd / MySection.Welz())) / (fy / MyGamma.GammaM0)
                                    Case 4
                                        CritMN(iSect) = Max(Abs(NEd / Aeff + MEd / Weff_z), Abs(NEd / Aeff - MEd / Weff_z)) / (fy / MyGamma.GammaM0)
                                End Select
                            End If
                            ' A bi-axial member adds its Mz part linearly (6.2.9.1 (6) with both
                            ' exponents 1): over Mc,z,Rd for classes 3 and 4, else over the plastic
                            ' moment about z-z reduced for N as in the z-z branch above.
                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                ' MNz_Rd starts as Mcz_Rd. It is replaced by an N-reduced plastic
                                ' value only for classes 1 and 2, and for I-sections only once |N|
                                ' reaches the web yield force.
                                MNz_Rd = Mcz_Rd
                                If [Class] <= 2 AndAlso Not lSectionI Then
                                    MNz_Rd = MplN_HS(MyMember, MySection, fy / MyGamma.GammaM0, NEd, True)
                                ElseIf [Class] <= 2 AndAlso Abs(NEd) >= MySection.Hw() * MySection.Tw * fy / MyGamma.GammaM0 Then
                                    If MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified Then
                                        nRatio = Abs(NEd) / (MySection.Area() * fy / MyGamma.GammaM0)
                                        aWeb = Min((MySection.Area() - 2 * MySection.Bf * MySection.Tf) / MySection.Area(), 0.5)
                                        ' Max(..., 0) keeps the reduction off while nRatio is at
                                        ' most aWeb. Example: aWeb = 0.4 and nRatio = 0.7 give 1 −
                                        ' (0.3 / 0.6)² = 0.75.
                                        MNz_Rd = Mcz_Rd * (1 - (Max(nRatio - aWeb, 0) / (1 - aWeb)) ^ 2)
                                    Else
                                        MNz_Rd = MySection.CalculMplz(fy / MyGamma.GammaM0, fy / MyGamma.GammaM0, NEd, MEdz)
                                    End If
                                End If
                                ' The z-z ratio is simply added. Example: 0.5 for My with N plus
                                ' 0.3 for Mz gives 0.8. The MNV addition reuses the MNz_Rd set
                                ' here, and its guard implies this block ran for the same point.
                                CritMN(iSect) += Abs(MEdz) / MNz_Rd
                            End If
                        End If

                        'Bending and shear
                        If CritM(iSect) <= 1 AndAlso CritV(iSect) <= 1 Then
                            ' RhoV is assigned only inside this block, and the bending, axial
                            ' and shear block below reuses it. That block's condition implies
                            ' this one, so RhoV is always fresh there; keep the two blocks in
                            ' this order.
                            If CritV(iSect) <= 0.5 Then
                                ' Shear up to half of Vpl_Rd leaves the bending resistance
                                ' unreduced.
                                RhoV = 0.0
                            Else
                                ' Example: V/Vpl = 0.75 gives RhoV = (1.5 - 1)² = 0.25. At 0.5
                                ' or below there is no reduction.
                                RhoV = (2 * VEd / Vpl_Rd - 1) ^ 2
                            End If
                            If Not lSectionI Then
                                ' Hollow sections reduce Wpl as in the fire check: the whole tube for
                                ' CHS, the two walls parallel to the shear for SHS / RHS.
                                Select Case MySection.TypeOfProfile
                                    Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                                        ' CHS reduces the whole plastic modulus by (1 − RhoV).
                                        ' Example: RhoV = 0.25 keeps 75 % of Wply·fy/GammaM0,
                                        ' which is then capped at Mc_Rd.
                                        MV_Rd = Min(MySection.Wply() * (1 - RhoV) * fy / MyGamma.GammaM0, Mc_Rd)
                                    Case Else
                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            ' Example: H_HS = 0.2, t = 0.01 and RhoV = 0.25 remove
                                            ' 2 × 0.25 × 4.0E-6 / 0.01 / 4 = 5.0E-5 from Wply.
                                            MV_Rd = Min((MySection.Wply() - 2 * RhoV * (MySection.H_HS() * MySection.t) ^ 2 / MySection.t / 4) * fy / MyGamma.GammaM0, Mc_Rd)
                                        Else
                                            MV_Rd = Min((MySection.Wplz() - 2 * RhoV * (MySection.B * MySection.t) ^ 2 / MySection.t / 4) * fy / MyGamma.GammaM0, Mc_Rd)
                                        End If
                                End Select
                            ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                ' The shear reduction removes RhoV × hw² × tw / 4 from Wpl.
                                ' The result is capped at Mc_Rd so the class-based resistance
                                ' still bounds it.
                                MV_Rd = Min((MySection.Wply() - RhoV * (MySection.Hw() * MySection.Tw) ^ 2 / MySection.Tw / 4) * fy / MyGamma.GammaM0, Mc_Rd)
                            Else
                                ' I-sections about z-z spread the shear area Avy over the flange
                                ' thickness: RhoV·Avy² / (8·Tf) is removed from Wplz.
                                MV_Rd = Min((MySection.Wplz() - RhoV * MySection.Avy() ^ 2 / MySection.Tf / 8) * fy / MyGamma.GammaM0, Mc_Rd)
                            End If
                            ' Where M or V fails on its own, this line is not reached, CritMV
                            ' stays -1 and the table prints "-".
                            CritMV(iSect) = Abs(MEd) / MV_Rd
                        End If

                        'Bending, axial force and shear
                        If CritM(iSect) <= 1 AndAlso CritN(iSect) <= 1 AndAlso CritV(iSect) <= 1 Then
                            ' With low shear the combined ratio is the same as the MN ratio.
                            If CritV(iSect) <= 0.5 Then
                                CritMNV(iSect) = CritMN(iSect)
                            Else
                                If Not lSectionI Then
                                    ' Hollow sections reduce the strength by (1 − RhoV) before
                                    ' MplN_HS applies its N reduction.
                                    MNV_Rd = MplN_HS(MyMember, MySection, fy * (1 - RhoV) / MyGamma.GammaM0, NEd)
                                ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    MNV_Rd = (MySection.Wply() - RhoV * (MySection.Hw() * MySection.Tw) ^ 2 / MySection.Tw / 4) * fy / MyGamma.GammaM0 - NEd ^ 2 / ((1 - RhoV) * fy / MyGamma.GammaM0) / MySection.Tw / 4
                                    If MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified Then
                                        nRatio = Abs(NEd) / (MySection.Area() * fy / MyGamma.GammaM0)
                                        aWeb = Min((MySection.Area() - 2 * MySection.Bf * MySection.Tf) / MySection.Area(), 0.5)
                                        ' Example: RhoV = 0.25 and Bf×Tf/A = 0.3 give nLimV =
                                        ' 0.75 + 0.15 = 0.9.
                                        nLimV = 1 - RhoV + 2 * RhoV * (MySection.Bf * MySection.Tf) / MySection.Area()
                                        ' Capped at MV_Rd. The MV block has just computed that
                                        ' value for the same point, and this block's guard implies
                                        ' the MV block's guard.
                                        MNV_Rd = Min(MySection.Wply() * fy / MyGamma.GammaM0 * (nLimV - nRatio) / (1 - 0.5 * aWeb), MV_Rd)
                                    Else
                                        MNV_Rd = MySection.CalculMply(fy / MyGamma.GammaM0, fy * (1 - RhoV) / MyGamma.GammaM0, MySection.Bf, NEd, MEd)
                                    End If
                                ElseIf Abs(NEd) < MySection.Hw() * MySection.Tw * fy * (1 - RhoV) / MyGamma.GammaM0 Then
                                    ' About z-z the web alone carries N while |N| stays below the
                                    ' shear-reduced web yield force. The plastic moment is then
                                    ' reduced only by (1 − RhoV).
                                    MNV_Rd = MySection.Wplz() * fy * (1 - RhoV) / MyGamma.GammaM0
                                ElseIf MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified Then
                                    nRatio = Abs(NEd) / (MySection.Area() * fy * (1 - RhoV) / MyGamma.GammaM0)
                                    aWeb = Min((MySection.Area() - 2 * MySection.Bf * MySection.Tf) / MySection.Area(), 0.5)
                                    ' This nLimV subtracts the flange share. Example: RhoV = 0.25
                                    ' and Bf·Tf/A = 0.3 give 1 − 0.15 = 0.85.
                                    nLimV = 1 - 2 * RhoV * (MySection.Bf * MySection.Tf) / MySection.Area()
                                    If nRatio <= aWeb Then
                                        MNV_Rd = MySection.Wplz() * fy * (1 - RhoV) / MyGamma.GammaM0
                                    Else
                                        MNV_Rd = MySection.Wplz() * fy * (1 - RhoV) / MyGamma.GammaM0 * (1 - ((nRatio - aWeb) / (nLimV - aWeb)) ^ 2)
                                    End If
                                Else
                                    MNV_Rd = MySection.CalculMplz(fy * (1 - RhoV) / MyGamma.GammaM0, fy / MyGamma.GammaM0, NEd, MEd)
                                End If
                                ' Every class uses the plastic MNV_Rd here. The elastic MN ratio
                                ' is brought back for classes 3 and 4 just below.
                                CritMNV(iSect) = Abs(MEd) / MNV_Rd
                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                    ' MEdz and MNz_Rd are those of the MN block for this same
                                    ' point.
                                    CritMNV(iSect) += Abs(MEdz) / MNz_Rd
                                End If
                                ' MNV_Rd is a plastic value, so classes 3 and 4 also keep the
                                ' elastic MN ratio if it is larger.
                                If [Class] >= 3 Then
                                    CritMNV(iSect) = Max(CritMNV(iSect), CritMN(iSect))
                                End If
                            End If
                        End If

                        'Shear buckling of the web
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            ' eta3 is filled at every point of a y-y or bi-axial member, even when
                            ' the web is not slender enough for the check.
                            eta3(iSect) = VEd / Vbw_Rd
                            ' Only I-sections with c/tw above 72·epsilon/Eta get the web check.
                            ' Otherwise CritVb and CritMNVb stay -1 and eta1 stays 0.
                            If lSectionI AndAlso MySection.c_tw() > 72 * epsilon / MyMember.ECFactors.Eta Then
                                CritVb(iSect) = eta3(iSect)
                                ' MN_Rd_Eff follows the simplified y-y reduction of MN_Rd, applied
                                ' to the effective-flange section EffSection.
                                If Abs(NEd) <= 0.25 * EffSection.Area() * fy / MyGamma.GammaM0 AndAlso Abs(NEd) <= 0.5 * EffSection.Hw() * EffSection.Tw * fy / MyGamma.GammaM0 Then
                                    MN_Rd_Eff = EffSection.Wply() * fy / MyGamma.GammaM0
                                Else
                                    nRatioEff = Abs(NEd) / (EffSection.Area() * fy / MyGamma.GammaM0)
                                    aWebEff = Min((EffSection.Area() - 2 * EffSection.Bf * EffSection.Tf) / EffSection.Area(), 0.5)
                                    MN_Rd_Eff = EffSection.Wply() * fy / MyGamma.GammaM0 * Min((1 - nRatioEff) / (1 - 0.5 * aWebEff), 1)
                                End If
                                ' M_f_Rd, computed once per combination, is the flange-only
                                ' moment: effective flange force times the lever arm Ht − Tf. It
                                ' is reduced by |NEd| over twice the gross flange yield force.
                                ' Example: |NEd| equal to one flange's yield force halves it.
                                eta1(iSect) = Abs(MEd) / MN_Rd_Eff
                                ' The interaction applies only when eta3 > 0.5 and eta1
                                ' reaches M_f_Rd/MN_Rd_Eff. Otherwise CritMNVb stays -1 and
                                ' the table marks it as not verified.
                                If eta3(iSect) > 0.5 AndAlso eta1(iSect) >= M_f_Rd / MN_Rd_Eff Then
                                    ' (2·eta3 - 1)² is the share of web yield force taken by
                                    ' shear. eta3 = 0.75 gives 0.25.
                                    If Abs(NEd) < MySection.Hw() * MySection.Tw * fy * (2 * eta3(iSect) - 1) ^ 2 / MyGamma.GammaM0 Then
                                        ' Example: eta1 = 0.8, M_f_Rd/MN_Rd_Eff = 0.6 and eta3 =
                                        ' 0.75 give 0.8 + 0.4 × 0.25 = 0.9.
                                        CritMNVb(iSect) = eta1(iSect) + (1 - M_f_Rd / MN_Rd_Eff) * (2 * eta3(iSect) - 1) ^ 2
                                    Else
                                        ' The part of |NEd| above the web's remaining capacity is
                                        ' taken as a fraction of the two flanges' yield force and
                                        ' added to |MEd| / M_f_Rd.
                                        CritMNVb(iSect) = (Abs(NEd) - MySection.Hw() * MySection.Tw * fy * (2 * eta3(iSect) - 1) ^ 2 / MyGamma.GammaM0) / (2 * MySection.Bf * MySection.Tf * fy / MyGamma.GammaM0) + Abs(MEd) / M_f_Rd
                                    End If
                                End If
                            End If
                        End If

                        ' NEd and the buckling resistance are constant along the member, so
                        ' every section point gets the same in-plane buckling ratio. It is
                        ' skipped at lambdabar ≤ 0.2.
                        If NEd > 0.000001 Then
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz AndAlso lambdabar_y(0) > 0.2 Then
                                CritBy(iSect) = NEd / Nb_y_Rd(0)
                            End If
                            If MyMember.BendingAxis = Enum_BendingAxis.zz AndAlso lambdabar_z(0) > 0.2 Then
                                CritBz(iSect) = NEd / Nb_z_Rd(0)
                            End If
                        End If

                        ' Covers only the section-point checks. Segment checks are joined
                        ' after each segment step.
                        IsSatisfied = IsSatisfied And CritN(iSect) <= 1 And CritV(iSect) <= 1 And CritM(iSect) <= 1 And CritMN(iSect) <= 1 And CritMV(iSect) <= 1 And CritMNV(iSect) <= 1 And CritVb(iSect) <= 1 And CritMNVb(iSect) <= 1 And CritBy(iSect) <= 1 And CritBz(iSect) <= 1

                        ' Strict > keeps the first position on ties.
                        If CritN(iSect) > GovCritCombo(0) Then
                            GovCritCombo(0) = CritN(iSect)
                            PositionForGovCritCombo(0) = MyCombinations.xSections(iSect)
                        End If
                        If CritV(iSect) > GovCritCombo(1) Then
                            GovCritCombo(1) = CritV(iSect)
                            PositionForGovCritCombo(1) = MyCombinations.xSections(iSect)
                        End If
                        If CritM(iSect) > GovCritCombo(2) Then
                            GovCritCombo(2) = CritM(iSect)
                            PositionForGovCritCombo(2) = MyCombinations.xSections(iSect)
                        End If
                        If CritMN(iSect) > GovCritCombo(3) Then
                            GovCritCombo(3) = CritMN(iSect)
                            PositionForGovCritCombo(3) = MyCombinations.xSections(iSect)
                        End If
                        If CritMV(iSect) > GovCritCombo(4) Then
                            GovCritCombo(4) = CritMV(iSect)
                            PositionForGovCritCombo(4) = MyCombinations.xSections(iSect)
                        End If
                        If CritMNV(iSect) > GovCritCombo(5) Then
                            GovCritCombo(5) = CritMNV(iSect)
                            PositionForGovCritCombo(5) = MyCombinations.xSections(iSect)
                        End If
                        If CritVb(iSect) > GovCritCombo(6) Then
                            GovCritCombo(6) = CritVb(iSect)
                            PositionForGovCritCombo(6) = MyCombinations.xSections(iSect)
                        End If
                        If CritMNVb(iSect) > GovCritCombo(7) Then
                            GovCritCombo(7) = CritMNVb(iSect)
                            PositionForGovCritCombo(7) = MyCombinations.xSections(iSect)
                        End If
                        ' Slot 8 holds in-plane buckling, whose value is the same at every
                        ' point, so no position is recorded.
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            If CritBy(iSect) > GovCritCombo(8) Then
                                GovCritCombo(8) = CritBy(iSect)
                            End If
                        ElseIf CritBz(iSect) > GovCritCombo(8) Then
                            GovCritCombo(8) = CritBz(iSect)
                        End If

                        'Member checks for each segment between lateral restraints
                        If (Not MyMember.LateralRestraints.IsContinue AndAlso Abs(MyCombinations.xSections(iSect) - MyMember.LateralRestraints.xSections(iSegment).x) <= 0.000001 AndAlso iSegment < MyMember.LateralRestraints.xSections.Count - 1) OrElse (MyMember.LateralRestraints.IsContinue AndAlso iSect = MyCombinations.xSections.Count - 1) Then
                            ' RestraintToKeyPoints turns restraint iSegment and the next one into
                            ' section point indices. The segment's moments, deflections and
                            ' diagram shape are read between these two indices.
                            KeyPointStart = RestraintToKeyPoints(MyMember, MyCombinations, iSegment)
                            KeyPointEnd = RestraintToKeyPoints(MyMember, MyCombinations, iSegment + 1)
                            ' From here on MEdMax is the maximum over this segment only. After
                            ' the loop it keeps the value of the last segment processed, and
                            ' the report sections for lateral-torsional buckling and bending
                            ' with compression test that value against 1e-6.
                            MEdMax = 0.0
                            ' MEdzMax restarts too. It stays 0 for members that are not bi-axial,
                            ' and the later moment tests rely on that.
                            MEdzMax = 0.0
                            For iKey As Integer = KeyPointStart To KeyPointEnd
                                If Abs(MyCombinations.MEd(iKey)) > MEdMax Then
                                    MEdMax = Abs(MyCombinations.MEd(iKey))
                                End If
                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial AndAlso Abs(MyCombinations.MEd_zz(iKey)) > MEdzMax Then
                                    MEdzMax = Abs(MyCombinations.MEd_zz(iKey))
                                End If
                            Next

                            'Effective moment with tension
                            If NEd < -0.000001 AndAlso MEdMax > 0 Then
                                ' Example: NEd = −200, A = 0.005, W = 0.0005 and MEdMax = 30 give
                                ' 30 − 0.8 × 40000 × 0.0005 = 14.
                                If [Class] <= 3 Then
                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        W_Mod = MySection.Wely()
                                    Else
                                        W_Mod = MySection.Welz()
                                    End If
                                ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    W_Mod = Weff_y
                                Else
                                    W_Mod = Weff_z
                                End If
                                MEdEff = MEdMax - 0.8 * Abs(NEd) / MySection.Area() * W_Mod
                            End If

                            ' Restraints at 0, 2 and 5 give segment lengths 2 and 3. Under
                            ' continuous restraint the whole length is stored, but the
                            ' out-of-plane checks below are skipped.
                            If MyMember.LateralRestraints.IsContinue Then
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    Lcr_z(iSegment) = MyMember.Length
                                Else
                                    Lcr_y(iSegment) = MyMember.Length
                                End If
                            ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                ' The segment length is the distance between the two restraints
                                ' that bound it.
                                Lcr_z(iSegment) = MyMember.LateralRestraints.xSections(iSegment + 1).x - MyMember.LateralRestraints.xSections(iSegment).x
                            Else
                                Lcr_y(iSegment) = MyMember.LateralRestraints.xSections(iSegment + 1).x - MyMember.LateralRestraints.xSections(iSegment).x
                            End If

                            'Flexural buckling out of the bending plane
                            If Not MyMember.LateralRestraints.IsContinue Then
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    ' Only the class 4 scaling depends on the loads. The length
                                    ' and base slenderness are the same in every combination, but
                                    ' all are recomputed at each step.
                                    lambda_z(iSegment) = Lcr_z(iSegment) / MySection.iz()
                                    lambdabar_z(iSegment) = lambda_z(iSegment) / (PI * Sqrt(893.6170212765958) * epsilon)
                                    If [Class] = 4 Then
                                        lambdabar_z(iSegment) = lambda_z(iSegment) / (PI * Sqrt(893.6170212765958) * epsilon) * Sqrt(Aeff / MySection.Area())
                                    End If
                                    ' Same reduction curve as in-plane, with AlphaZ. Example:
                                    ' lambdabar = 0.5 and alpha = 0.49 give Phi ≈ 0.699 and Chi ≈
                                    ' 1 / (0.699 + 0.488) ≈ 0.84.
                                    Phi = (1 + AlphaZ * (lambdabar_z(iSegment) - 0.2) + lambdabar_z(iSegment) ^ 2) / 2
                                    ChiZ = Min(1 / (Phi + Sqrt(Phi ^ 2 - lambdabar_z(iSegment) ^ 2)), 1)
                                    If [Class] <= 3 Then
                                        ' Class 4 uses the effective area, as the in-plane
                                        ' resistance does.
                                        Nb_z_Rd(iSegment) = ChiZ * MySection.Area() * fy / MyGamma.GammaM1
                                    Else
                                        Nb_z_Rd(iSegment) = ChiZ * Aeff * fy / MyGamma.GammaM1
                                    End If
                                    If NEd > 0.000001 AndAlso lambdabar_z(iSegment) > 0.2 Then
                                        ' Out-of-plane buckling results are stored by segment
                                        ' index in arrays sized by section count. The report
                                        ' tables and the segment part of IsSatisfied read them
                                        ' back by segment. CritLT, BMN1 and BMN2 are indexed
                                        ' the same way.
                                        CritBz(iSegment) = NEd / Nb_z_Rd(iSegment)
                                    End If
                                Else
                                    ' Mirror of the z-z block for a z-z member, whose out-of-plane
                                    ' axis is y-y.
                                    lambda_y(iSegment) = Lcr_y(iSegment) / MySection.iy()
                                    lambdabar_y(iSegment) = lambda_y(iSegment) / (PI * Sqrt(893.6170212765958) * epsilon)
                                    If [Class] = 4 Then
                                        lambdabar_y(iSegment) = lambda_y(iSegment) / (PI * Sqrt(893.6170212765958) * epsilon) * Sqrt(Aeff / MySection.Area())
                                    End If
                                    Phi = (1 + AlphaY * (lambdabar_y(iSegment) - 0.2) + lambdabar_y(iSegment) ^ 2) / 2
                                    ChiY = Min(1 / (Phi + Sqrt(Phi ^ 2 - lambdabar_y(iSegment) ^ 2)), 1)
                                    If [Class] <= 3 Then
                                        Nb_y_Rd(iSegment) = ChiY * MySection.Area() * fy / MyGamma.GammaM1
                                    Else
                                        Nb_y_Rd(iSegment) = ChiY * Aeff * fy / MyGamma.GammaM1
                                    End If
                                    If NEd > 0.000001 AndAlso lambdabar_y(iSegment) > 0.2 Then
                                        CritBy(iSegment) = NEd / Nb_y_Rd(iSegment)
                                    End If
                                End If
                            End If

                            ' ChiLT resets to 1 per segment, so the interaction uses 1 when
                            ' lateral-torsional buckling is not computed. A bi-axial segment
                            ' with Mz alone (MEdzMax stays 0 for the other axes) takes the
                            ' member check below, but no lateral-torsional buckling.
                            If MEdMax > 0.000001 OrElse MEdzMax > 0.000001 Then
                                ChiLT(iSegment) = 1.0
                                'Lateral torsional buckling (not for CHS, SHS and square RHS)
                                If MEdMax > 0.000001 AndAlso Not MyMember.LateralRestraints.IsContinue AndAlso MySection.IsDeversement() Then
                                    ' CriticalMoment fills Mcr, C1, C2 and CritMomentAux of this
                                    ' segment from the key points between its two restraints. The
                                    ' flag from IsMcrAnalytique is passed through to it.
                                    CriticalMoment(MyMember, MyCombinations, MySection, KeyPointStart, KeyPointEnd, IsMcrAnalytique(MyMember, MyCombinations), Mcr(iSegment), C1Factor(iSegment), C2Factor(iSegment), CritMomentAux(iSegment))
                                    ' W_Mod follows the class, with Weff_y for class 4. It is
                                    ' reused for lambdabar_0 below.
                                    Select Case [Class]
                                        Case 1, 2
                                            W_Mod = MySection.Wply()
                                        Case 3
                                            W_Mod = MySection.Wely()
                                        Case Else
                                            W_Mod = Weff_y
                                    End Select
                                    ' Example: W = 6.28E-4, fy = 235000, Mcr = 200 give √0.738
                                    ' ≈ 0.86.
                                    lambdabar_LT(iSegment) = Sqrt(W_Mod * fy / Mcr(iSegment))
                                    ' At or below the plateau, ChiLT stays 1, fMod is not set
                                    ' and CritLT stays -1.
                                    If lambdabar_LT(iSegment) > alpha_m_lim Then
                                        fMod(iSegment) = 1.0
                                        If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                                            ' Example: lambdabar_LT = 1.0 and alpha = 0.49 give
                                            ' PhiLT = 0.5 × (1 + 0.392 + 1) = 1.196. ChiLT is then
                                            ' 1 / (1.196 + 0.656) ≈ 0.54.
                                            PhiLT(iSegment) = 0.5 * (1 + ImperfectionLT * (lambdabar_LT(iSegment) - 0.2) + lambdabar_LT(iSegment) ^ 2)
                                            ChiLT(iSegment) = Min(1 / (PhiLT(iSegment) + Sqrt(PhiLT(iSegment) ^ 2 - lambdabar_LT(iSegment) ^ 2)), 1)
                                        Else
                                            If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.NationalAnnexe Then
                                                If MySection.Gamme = "PRS" Then
                                                    ' The National Annex recomputes ImperfectionLT from
                                                    ' this segment's λLT. The value printed in the
                                                    ' report is the last one computed. Bf/Ht = 0.5 and λ
                                                    ' = 1 give 0.3.
                                                    ImperfectionLT = Max(0.5 - 0.25 * MySection.Bf / MySection.Ht * lambdabar_LT(iSegment) ^ 2, 0)
                                                Else
                                                    ImperfectionLT = Max(0.4 - 0.2 * MySection.Bf / MySection.Ht * lambdabar_LT(iSegment) ^ 2, 0)
                                                End If
                                            End If
                                            ' Example: lambdabar_LT = 1.2, ImperfectionLT = 0.49,
                                            ' plateau 0.4 and AlphaLT = 0.75 give PhiLT = 1.236.
                                            ' ChiLT is then 1 / (1.236 + 0.669) ≈ 0.52, below the
                                            ' 1/λ² cap of 0.69.
                                            PhiLT(iSegment) = 0.5 * (1 + ImperfectionLT * (lambdabar_LT(iSegment) - alpha_m_lim) + AlphaLT * lambdabar_LT(iSegment) ^ 2)
                                            ChiLT(iSegment) = Min(Min(1 / (PhiLT(iSegment) + Sqrt(PhiLT(iSegment) ^ 2 - AlphaLT * lambdabar_LT(iSegment) ^ 2)), 1), 1 / lambdabar_LT(iSegment) ^ 2)
                                        End If
                                        If MyMember.ECFactors.CorrectionFactor Then
                                            ' Example: C1 = 1.77 gives kc ≈ 0.75. With λLT = 1,
                                            ' f ≈ 1 - 0.5 × 0.25 × 0.92 ≈ 0.886, and ChiLT is
                                            ' divided by it.
                                            kc(iSegment) = 1 / Sqrt(C1Factor(iSegment))
                                            fMod(iSegment) = Min(1 - 0.5 * (1 - kc(iSegment)) * (1 - 2 * (lambdabar_LT(iSegment) - 0.8) ^ 2), 1)
                                            ' Dividing by fMod, which is at most 1, raises ChiLT,
                                            ' and the result is capped at 1.
                                            ChiLT(iSegment) = Min(ChiLT(iSegment) / fMod(iSegment), 1)
                                            If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.NationalAnnexe Then
                                                ChiLT(iSegment) = Min(ChiLT(iSegment), 1 / lambdabar_LT(iSegment) ^ 2)
                                            End If
                                        End If
                                        ' Mb_Rd uses the same class-based W_Mod as lambdabar_LT,
                                        ' divided by GammaM1.
                                        Mb_Rd = ChiLT(iSegment) * W_Mod * fy / MyGamma.GammaM1
                                        ' CritLT is set only for bending about y-y. Under
                                        ' tension it uses the effective moment.
                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            CritLT(iSegment) = MEdMax / Mb_Rd
                                            If NEd < -0.000001 Then
                                                CritLT(iSegment) = MEdEff / Mb_Rd
                                            End If
                                        End If
                                    End If
                                End If

                                'Bending and axial compression
                                If NEd > 0.000001 Then
                                    ' epsilon_y uses Wely or Weff_y by class, whichever axis the
                                    ' member bends about. It feeds the Annex A correction of Cmy
                                    ' and CmLT.
                                    If [Class] <= 3 Then
                                        ' Example: M = 50, A = 0.005, N = 500, W = 0.0005 give
                                        ' epsilon_y = 1.
                                        epsilon_y = MEdMax * MySection.Area() / NEd / MySection.Wely()
                                    Else
                                        epsilon_y = MEdMax * Aeff / NEd / Weff_y
                                    End If
                                    ' With discrete restraints, the torsional and out-of-plane
                                    ' critical loads are computed for this segment and compared
                                    ' with NEd. Under continuous restraint they stay at +Infinity.
                                    If Not MyMember.LateralRestraints.IsContinue Then
                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            ' Uses this segment's out-of-plane length for the
                                            ' warping term.
                                            Ncr_T = MySection.Area() * (GSHEAR * MySection.It() + 2.0726169242287652E+9 * MySection.Iw() / Lcr_z(iSegment) ^ 2) / (MySection.Iyy() + MySection.Izz())
                                        Else
                                            Ncr_T = MySection.Area() * (GSHEAR * MySection.It() + 2.0726169242287652E+9 * MySection.Iw() / Lcr_y(iSegment) ^ 2) / (MySection.Iyy() + MySection.Izz())
                                        End If
                                        ' Each compressive segment reassigns the flag. After the
                                        ' loop it holds the last segment's comparison, which the
                                        ' instability message on the sheet reads.
                                        NcrTIsExceeded = NEd > Ncr_T
                                        If NcrTIsExceeded Then
                                            NcrTExceededOnce = True
                                        End If
                                        ' Stored per segment for the CmLT formula and the detailed
                                        ' report.
                                        N_cr_TF(iSegment) = Ncr_T
                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            ' The out-of-plane critical load uses this segment's
                                            ' length, so each segment between restraints gets its
                                            ' own value.
                                            N_cr_z(iSegment) = 2.0726169242287652E+9 * MySection.Izz() / Lcr_z(iSegment) ^ 2
                                            NcrZIsExceeded = NEd > N_cr_z(iSegment)
                                            If NcrZIsExceeded Then
                                                NcrZExceededOnce = True
                                            End If
                                        Else
                                            N_cr_y(iSegment) = 2.0726169242287652E+9 * MySection.Iyy() / Lcr_y(iSegment) ^ 2
                                            NcrYIsExceeded = NEd > N_cr_y(iSegment)
                                            If NcrYIsExceeded Then
                                                NcrYExceededOnce = True
                                            End If
                                        End If
                                    End If

                                    ' Any exceeded critical load leaves BMN1 and BMN2 at -1
                                    ' for this segment.
                                    If Not NcrTIsExceeded And Not NcrYIsExceeded And Not NcrZIsExceeded Then
                                        ' Cmz starts from Cmz0. The bi-axial Annex A branch and
                                        ' the Annex B branches overwrite it for this segment.
                                        Cmz(iSegment) = Cmz0
                                        If MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                                ' The larger of the whole-member in-plane
                                                ' slenderness and this segment's out-of-plane
                                                ' slenderness.
                                                lambdabar_max = Max(lambdabar_y(0), lambdabar_z(iSegment))
                                                ' Only with discrete restraints are the out-of-plane
                                                ' mu, the uniform-moment critical moment Mcr0,
                                                ' lambdabar_0, Cmy0Segment and the limit
                                                ' lambdabar_0_lim computed.
                                                If Not MyMember.LateralRestraints.IsContinue Then
                                                    ' Example: NEd/Ncr,z = 0.2 and ChiZ = 0.7 give 0.8 /
                                                    ' 0.86 ≈ 0.93.
                                                    mu_z(iSegment) = (1 - NEd / N_cr_z(iSegment)) / (1 - ChiZ * NEd / N_cr_z(iSegment))
                                                    ' Mcr0 depends only on the section and the segment
                                                    ' length, not on the loads.
                                                    Mcr0 = 2.0726169242287652E+9 * MySection.Izz() / Lcr_z(iSegment) ^ 2 * Sqrt(MySection.Iw() / MySection.Izz() + Lcr_z(iSegment) ^ 2 * GSHEAR * MySection.It() / (2.0726169242287652E+9 * MySection.Izz()))
                                                    ' lambdabar_0 reuses W_Mod as chosen by class in
                                                    ' this segment's lateral-torsional step. That step
                                                    ' runs under the same guards (discrete restraints
                                                    ' and a segment moment above 1e-6), so W_Mod is
                                                    ' current here. If either block moves or its guard
                                                    ' changes, this value goes stale. A bi-axial segment
                                                    ' with Mz alone skips that step; its Cmy and CmLT are
                                                    ' then set to 1 below.
                                                    lambdabar_0 = Sqrt(W_Mod * fy / Mcr0)
                                                    ' A segment with no equivalent uniform load is
                                                    ' treated as having a linear diagram, as Cmy0 is for
                                                    ' the whole member.
                                                    If Abs(EquivalentUniformLoad(MyCombinations, KeyPointStart, KeyPointEnd)) < 0.000001 Then
                                                        PsiForLinearM(KeyPointStart, KeyPointEnd, MyCombinations.MEd, MaxMoment, Psi)
                                                        ' Uses the segment's moment shape with the
                                                        ' whole-member in-plane critical load.
                                                        Cmy0Segment = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * NEd / N_cr_y(0)
                                                    Else
                                                        ' Otherwise, the largest |M| and the largest
                                                        ' deflection measured from the segment chord are
                                                        ' found over the segment's key points.
                                                        MaxMoment = 0.0
                                                        DeflectionMax = 0.0
                                                        For iPoint As Integer = KeyPointStart To KeyPointEnd
                                                            If Abs(MyCombinations.MEd(iPoint)) >= MaxMoment Then
                                                                MaxMoment = Abs(MyCombinations.MEd(iPoint))
                                                            End If
                                                            ' Deflection measured from the chord between the
                                                            ' segment ends. Example: ends at 0 and -0.01 over 4
                                                            ' m, and -0.02 at mid-span give 0.015.
                                                            DeflectionRel = (MyCombinations.w(KeyPointEnd) - MyCombinations.w(KeyPointStart)) / (MyCombinations.xSections(KeyPointEnd) - MyCombinations.xSections(KeyPointStart)) * (MyCombinations.xSections(iPoint) - MyCombinations.xSections(KeyPointStart)) + MyCombinations.w(KeyPointStart) - MyCombinations.w(iPoint)
                                                            If Abs(DeflectionRel) >= DeflectionMax Then
                                                                DeflectionMax = Abs(DeflectionRel)
                                                            End If
                                                        Next
                                                        ' Same deflection form as Cmy0, with this segment's
                                                        ' largest moment and deflection and Lcr_z².
                                                        Cmy0Segment = 1 + (2.0726169242287652E+9 * MySection.Iyy() * DeflectionMax / (Lcr_z(iSegment) ^ 2 * MaxMoment) - 1) * NEd / N_cr_y(0)
                                                    End If
                                                    ' Example: C1 = 1 with both N/Ncr ratios at 0.1
                                                    ' gives 0.2 × 0.81^0.25 ≈ 0.19.
                                                    lambdabar_0_lim = 0.2 * Sqrt(C1Factor(iSegment)) * ((1 - NEd / N_cr_z(iSegment)) * (1 - NEd / Ncr_T)) ^ 0.25
                                                End If
                                                ' OrElse keeps continuous restraint from reading
                                                ' lambdabar_0, which is not computed in that case.
                                                If MyMember.LateralRestraints.IsContinue OrElse lambdabar_0 <= lambdabar_0_lim Then
                                                    ' Cmy takes the whole-member Cmy0 unchanged, and
                                                    ' CmLT is 1.
                                                    Cmy(iSegment) = Cmy0
                                                    CmLT(iSegment) = 1.0
                                                Else
                                                    ' Example: Cmy0 = 0.8, epsilon_y = 1 and beta_Mw3 =
                                                    ' 1 give 0.8 + 0.2 × 0.5 = 0.9.
                                                    Cmy(iSegment) = Cmy0 + (1 - Cmy0) * Sqrt(epsilon_y) * beta_Mw3 / (1 + Sqrt(epsilon_y) * beta_Mw3)
                                                    CmLT0 = Cmy0Segment + (1 - Cmy0Segment) * Sqrt(epsilon_y) * beta_Mw3 / (1 + Sqrt(epsilon_y) * beta_Mw3)
                                                    ' CmLT never drops below 1.
                                                    CmLT(iSegment) = Max(CmLT0 ^ 2 * beta_Mw3 / Sqrt((1 - NEd / N_cr_z(iSegment)) * (1 - NEd / N_cr_TF(iSegment))), 1)
                                                End If
                                                ' A bi-axial segment with Mz alone has no My diagram
                                                ' for Cmy,0 and no C1: Cmy and CmLT are taken as 1, the
                                                ' My terms being 0.
                                                If MEdMax <= 0.000001 Then
                                                    Cmy(iSegment) = 1.0
                                                    CmLT(iSegment) = 1.0
                                                End If
                                                ' With one moment the cross terms bLT, cLT, dLT and eLT
                                                ' are 0. A bi-axial member takes Cmz,0 from its z-z
                                                ' moments over the segment (Table A.2, as Cmy,0) and the
                                                ' cross terms of Table A.1 (aLT = beta_Mw3; no
                                                ' lambdabar_0 under continuous restraint).
                                                bLT = 0.0
                                                cLT = 0.0
                                                dLT = 0.0
                                                eLT = 0.0
                                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                    If Abs(EquivalentUniformLoad_zz(MyCombinations, KeyPointStart, KeyPointEnd)) < 0.000001 Then
                                                        PsiForLinearM(KeyPointStart, KeyPointEnd, MyCombinations.MEd_zz, MaxMoment, Psi)
                                                        ' Linear Mz diagram over the segment: Cmz comes from
                                                        ' its end-moment ratio, with the segment's Ncr,z.
                                                        Cmz(iSegment) = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * NEd / N_cr_z(iSegment)
                                                    Else
                                                        DeflectionMax = 0.0
                                                        For iPoint As Integer = KeyPointStart To KeyPointEnd
                                                            DeflectionRel = (MyCombinations.w_zz(KeyPointEnd) - MyCombinations.w_zz(KeyPointStart)) / (MyCombinations.xSections(KeyPointEnd) - MyCombinations.xSections(KeyPointStart)) * (MyCombinations.xSections(iPoint) - MyCombinations.xSections(KeyPointStart)) + MyCombinations.w_zz(KeyPointStart) - MyCombinations.w_zz(iPoint)
                                                            DeflectionMax = Max(DeflectionMax, Abs(DeflectionRel))
                                                        Next
                                                        ' Otherwise the z-z deflection from the segment
                                                        ' chord is used, as for Cmy0Segment, with Lcr_z² and
                                                        ' MEdzMax.
                                                        Cmz(iSegment) = 1 + (2.0726169242287652E+9 * MySection.Izz() * DeflectionMax / (Lcr_z(iSegment) ^ 2 * MEdzMax) - 1) * NEd / N_cr_z(iSegment)
                                                    End If
                                                    If Not MyMember.LateralRestraints.IsContinue Then
                                                        ' The cross terms divide by this segment's Cmy and
                                                        ' ChiLT, so they must come after the Cmy step and
                                                        ' the lateral-torsional step.
                                                        bLT = 0.5 * beta_Mw3 * lambdabar_0 ^ 2 * MEdMax / (ChiLT(iSegment) * Mc_Rd) * MEdzMax / Mcz_Rd
                                                        cLT = 10 * beta_Mw3 * lambdabar_0 ^ 2 / (5 + lambdabar_z(iSegment) ^ 4) * MEdMax / (Cmy(iSegment) * ChiLT(iSegment) * Mc_Rd)
                                                        dLT = 2 * beta_Mw3 * lambdabar_0 / (0.1 + lambdabar_z(iSegment) ^ 4) * MEdMax / (Cmy(iSegment) * ChiLT(iSegment) * Mc_Rd) * MEdzMax / (Cmz(iSegment) * Mcz_Rd)
                                                        eLT = 1.7 * beta_Mw3 * lambdabar_0 / (0.1 + lambdabar_z(iSegment) ^ 4) * MEdMax / (Cmy(iSegment) * ChiLT(iSegment) * Mc_Rd)
                                                    End If
                                                End If
                                                ' Example: alpha_pl_y = 1.14, Cmy = 1, lambdabar_max
                                                ' = 0.5, nPl = 0.3 and bLT = 0 give 1 + 0.14 × (2 −
                                                ' 0.702 − 0.351) × 0.3 ≈ 1.04, above the Wel/Wpl
                                                ' floor.
                                                Cyy(iSegment) = Max(1 + (alpha_pl_y - 1) * ((2 - 1.6 * Cmy(iSegment) ^ 2 * lambdabar_max / alpha_pl_y - 1.6 * Cmy(iSegment) ^ 2 * lambdabar_max ^ 2 / alpha_pl_y) * nPl - bLT), MySection.Wely() / MySection.Wply())
                                                Czy(iSegment) = Max(1 + (alpha_pl_y - 1) * ((2 - 14 * Cmy(iSegment) ^ 2 * lambdabar_max ^ 2 / alpha_pl_y ^ 5) * nPl - dLT), 0.6 * Sqrt(alpha_pl_y / alpha_pl_z) * MySection.Wely() / MySection.Wply())
                                                ' Only classes 1 and 2 divide by the plastic C
                                                ' factors.
                                                If [Class] <= 2 Then
                                                    ' Example: Cmy = 0.9, CmLT = 1, mu_y = 0.95, NEd/Ncr
                                                    ' = 0.1 and Cyy = 1.04 give 0.855 / 0.9 / 1.04 ≈
                                                    ' 0.91.
                                                    kyy(iSegment) = Cmy(iSegment) * CmLT(iSegment) * mu_y(0) / (1 - NEd / N_cr_y(0)) / Cyy(iSegment)
                                                    kzy(iSegment) = Cmy(iSegment) * CmLT(iSegment) * mu_z(iSegment) / (1 - NEd / N_cr_y(0)) / Czy(iSegment) * 0.6 * Sqrt(alpha_pl_y / alpha_pl_z)
                                                Else
                                                    kyy(iSegment) = Cmy(iSegment) * CmLT(iSegment) * mu_y(0) / (1 - NEd / N_cr_y(0))
                                                    kzy(iSegment) = Cmy(iSegment) * CmLT(iSegment) * mu_z(iSegment) / (1 - NEd / N_cr_y(0))
                                                End If
                                                ' The z-z factors of a bi-axial member, as in the z-z
                                                ' branch below with the segment's Ncr,z and mu_z.
                                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                    Cyz(iSegment) = Max(1 + (alpha_pl_z - 1) * ((2 - 14 * Cmz(iSegment) ^ 2 * lambdabar_max ^ 2 / alpha_pl_z ^ 5) * nPl - cLT), 0.6 * Sqrt(alpha_pl_z / alpha_pl_y) * MySection.Welz() / MySection.Wplz())
                                                    Czz(iSegment) = Max(1 + (alpha_pl_z - 1) * ((2 - 1.6 * Cmz(iSegment) ^ 2 * lambdabar_max / alpha_pl_z - 1.6 * Cmz(iSegment) ^ 2 * lambdabar_max ^ 2 / alpha_pl_z) * nPl - eLT), MySection.Welz() / MySection.Wplz())
                                                    If [Class] <= 2 Then
                                                        kyz(iSegment) = Cmz(iSegment) * mu_y(0) / (1 - NEd / N_cr_z(iSegment)) / Cyz(iSegment) * 0.6 * Sqrt(alpha_pl_z / alpha_pl_y)
                                                        kzz(iSegment) = Cmz(iSegment) * mu_z(iSegment) / (1 - NEd / N_cr_z(iSegment)) / Czz(iSegment)
                                                    Else
                                                        kyz(iSegment) = Cmz(iSegment) * mu_y(0) / (1 - NEd / N_cr_z(iSegment))
                                                        kzz(iSegment) = Cmz(iSegment) * mu_z(iSegment) / (1 - NEd / N_cr_z(iSegment))
                                                    End If
                                                End If
                                            Else
                                                ' For a z-z member the in-plane axis is z-z, at
                                                ' index 0, and the segment's out-of-plane axis is
                                                ' y-y.
                                                lambdabar_max = Max(lambdabar_z(0), lambdabar_y(iSegment))
                                                If Not MyMember.LateralRestraints.IsContinue Then
                                                    ' Out-of-plane mu of a z-z member, computed per
                                                    ' segment.
                                                    mu_y(iSegment) = (1 - NEd / N_cr_y(iSegment)) / (1 - ChiY * NEd / N_cr_y(iSegment))
                                                End If
                                                ' There is no lateral-torsional term for bending
                                                ' about z-z, so cLT and eLT are 0.
                                                cLT = 0.0
                                                Cyz(iSegment) = Max(1 + (alpha_pl_z - 1) * ((2 - 14 * Cmz(iSegment) ^ 2 * lambdabar_max ^ 2 / alpha_pl_z ^ 5) * nPl - cLT), 0.6 * Sqrt(alpha_pl_z / alpha_pl_y) * MySection.Welz() / MySection.Wplz())
                                                eLT = 0.0
                                                Czz(iSegment) = Max(1 + (alpha_pl_z - 1) * ((2 - 1.6 * Cmz(iSegment) ^ 2 * lambdabar_max / alpha_pl_z - 1.6 * Cmz(iSegment) ^ 2 * lambdabar_max ^ 2 / alpha_pl_z) * nPl - eLT), MySection.Welz() / MySection.Wplz())
                                                If [Class] <= 2 Then
                                                    ' kyz uses this segment's mu_y with the whole-member
                                                    ' in-plane Ncr,z. kzz uses the in-plane mu_z(0).
                                                    kyz(iSegment) = Cmz(iSegment) * mu_y(iSegment) / (1 - NEd / N_cr_z(0)) / Cyz(iSegment) * 0.6 * Sqrt(alpha_pl_z / alpha_pl_y)
                                                    kzz(iSegment) = Cmz(iSegment) * mu_z(0) / (1 - NEd / N_cr_z(0)) / Czz(iSegment)
                                                Else
                                                    kyz(iSegment) = Cmz(iSegment) * mu_y(iSegment) / (1 - NEd / N_cr_z(0))
                                                    kzz(iSegment) = Cmz(iSegment) * mu_z(0) / (1 - NEd / N_cr_z(0))
                                                End If
                                            End If
                                        Else
                                            'Annex B
                                            PsiForLinearM(0, MyCombinations.xSections.Count - 1, MyCombinations.MEd, Mh, Psi)
                                            ' Ms is the moment at the member's centre point, and
                                            ' Mh is the end moment from PsiForLinearM. Their ratio
                                            ' and Psi select the Annex B expression.
                                            Ms = MyCombinations.MEd(CenterOfSegment(MyCombinations, 0, MyCombinations.xSections.Count - 1))
                                            ' A mid moment equal to the average of the end
                                            ' moments (within 1e-6) means a linear diagram. Psi
                                            ' = 0.5 gives 0.8; Psi = -0.5 gives the 0.4 floor.
                                            If Abs(Ms / Mh - (1 + Psi) / 2) <= 0.000001 Then
                                                CmFactor = Max(0.6 + 0.4 * Psi, 0.4)
                                            ElseIf Mh < 0 Then
                                                ' When Mh < 0, a mid moment of the same sign as Mh
                                                ' uses 0.2 + 0.8·Ms/Mh; otherwise one of the 0.1
                                                ' forms applies. All are floored at 0.4. Example:
                                                ' Ms/Mh = 0.5 gives 0.6.
                                                If Ms / Mh >= 0 Then
                                                    CmFactor = Max(0.2 + 0.8 * Ms / Mh, 0.4)
                                                ElseIf Psi >= 0 Then
                                                    CmFactor = Max(0.1 - 0.8 * Ms / Mh, 0.4)
                                                Else
                                                    CmFactor = Max(0.1 * (1 - Psi) - 0.8 * Ms / Mh, 0.4)
                                                End If
                                            ElseIf Mh / Ms >= 0 Then
                                                ' The remaining cases use 0.95 + 0.05·Mh/Ms, with an
                                                ' extra (1 + 2·Psi) factor when both Mh/Ms and Psi
                                                ' are negative. Example: Mh/Ms = 0.4 gives 0.97.
                                                CmFactor = 0.95 + 0.05 * Mh / Ms
                                            ElseIf Psi >= 0 Then
                                                CmFactor = 0.95 + 0.05 * Mh / Ms
                                            Else
                                                CmFactor = 0.95 + 0.05 * Mh / Ms * (1 + 2 * Psi)
                                            End If
                                            ' For a y-y or bi-axial member the whole-member factor
                                            ' becomes Cmy. With discrete restraints, the same
                                            ' selection over the segment gives CmLT.
                                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                                Cmy(iSegment) = CmFactor
                                                If Not MyMember.LateralRestraints.IsContinue Then
                                                    ' Recomputes Mh, Psi and Ms over the segment,
                                                    ' overwriting the whole-member values.
                                                    PsiForLinearM(KeyPointStart, KeyPointEnd, MyCombinations.MEd, Mh, Psi)
                                                    Ms = MyCombinations.MEd(CenterOfSegment(MyCombinations, KeyPointStart, KeyPointEnd))
                                                    If Abs(Ms / Mh - (1 + Psi) / 2) <= 0.000001 Then
                                                        CmFactor = Max(0.6 + 0.4 * Psi, 0.4)
                                                    ElseIf Mh < 0 Then
                                                        If Ms / Mh >= 0 Then
                                                            CmFactor = Max(0.2 + 0.8 * Ms / Mh, 0.4)
                                                        ElseIf Psi >= 0 Then
                                                            CmFactor = Max(0.1 - 0.8 * Ms / Mh, 0.4)
                                                        Else
                                                            CmFactor = Max(0.1 * (1 - Psi) - 0.8 * Ms / Mh, 0.4)
                                                        End If
                                                    ElseIf Mh / Ms >= 0 Then
                                                        CmFactor = 0.95 + 0.05 * Mh / Ms
                                                    ElseIf Psi >= 0 Then
                                                        CmFactor = 0.95 + 0.05 * Mh / Ms
                                                    Else
                                                        CmFactor = 0.95 + 0.05 * Mh / Ms * (1 + 2 * Psi)
                                                    End If
                                                    CmLT(iSegment) = CmFactor
                                                Else
                                                    ' Continuous restraint has no lateral-torsional
                                                    ' term, so CmLT is 1.
                                                    CmLT(iSegment) = 1.0
                                                End If
                                                ' A bi-axial segment with Mz alone has Ms = Mh = 0,
                                                ' so CmFactor is NaN: Cmy and CmLT are taken as 1, the
                                                ' My terms being 0.
                                                If MEdMax <= 0.000001 Then
                                                    Cmy(iSegment) = 1.0
                                                    CmLT(iSegment) = 1.0
                                                End If
                                                If [Class] <= 2 Then
                                                    ' Example: Cmy = 0.9, λ = 0.6, n = 0.3 give
                                                    ' min(1.008, 1.116) = 1.008.
                                                    kyy(iSegment) = Min(Cmy(iSegment) * (1 + (lambdabar_y(0) - 0.2) * NEd / (ChiY * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)), Cmy(iSegment) * (1 + 0.8 * NEd / (ChiY * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)))
                                                    ' Under continuous restraint kzy = 0, so the second
                                                    ' criterion reduces to the axial term with ChiZ = 1.
                                                    If MyMember.LateralRestraints.IsContinue Then
                                                        kzy(iSegment) = 0.0
                                                    ElseIf lambdabar_z(iSegment) >= 0.4 Then
                                                        ' Example: lambdabar_z = 0.5 and an axial ratio of
                                                        ' 0.4 over (CmLT − 0.25)·ChiZ·N_Rk/GammaM1 give
                                                        ' max(0.98, 0.96) = 0.98.
                                                        kzy(iSegment) = Max(1 - 0.1 * lambdabar_z(iSegment) * NEd / ((CmLT(iSegment) - 0.25) * ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1), 1 - 0.1 * NEd / ((CmLT(iSegment) - 0.25) * ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1))
                                                    Else
                                                        kzy(iSegment) = Min(0.6 + lambdabar_z(iSegment), 1 - 0.1 * lambdabar_z(iSegment) * NEd / ((CmLT(iSegment) - 0.25) * ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1))
                                                    End If
                                                Else
                                                    ' Classes 3 and 4 use 0.6 in place of the
                                                    ' slenderness-dependent factor of kyy, and kzy uses
                                                    ' 0.05 in place of 0.1.
                                                    kyy(iSegment) = Min(Cmy(iSegment) * (1 + 0.6 * lambdabar_y(0) * NEd / (ChiY * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)), Cmy(iSegment) * (1 + 0.6 * NEd / (ChiY * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)))
                                                    If MyMember.LateralRestraints.IsContinue Then
                                                        kzy(iSegment) = 0.0
                                                    Else
                                                        kzy(iSegment) = Max(1 - 0.05 * lambdabar_z(iSegment) * NEd / ((CmLT(iSegment) - 0.25) * ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1), 1 - 0.05 * NEd / ((CmLT(iSegment) - 0.25) * ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1))
                                                    End If
                                                End If
                                                ' A bi-axial member takes Cmz from its z-z moments over
                                                ' the segment (Table B.3, Cm_AnnexeB), then kzz and kyz as
                                                ' in the z-z branch below with the segment's slenderness.
                                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                    Cmz(iSegment) = 1.0
                                                    ' Cmz stays 1 when the segment carries no Mz.
                                                    If MEdzMax > 0.000001 Then
                                                        PsiForLinearM(KeyPointStart, KeyPointEnd, MyCombinations.MEd_zz, Mh, Psi)
                                                        Cmz(iSegment) = Cm_AnnexeB(MyCombinations.MEd_zz(CenterOfSegment(MyCombinations, KeyPointStart, KeyPointEnd)), Mh, Psi, enu_McrAnalytique.AutreCas)
                                                    End If
                                                    If [Class] <= 2 Then
                                                        ' Example: Cmz = 1, lambdabar_z = 0.5 and an axial
                                                        ' ratio of 0.3 give min(1.12, 1.42) = 1.12.
                                                        kzz(iSegment) = Min(Cmz(iSegment) * (1 + (2 * lambdabar_z(iSegment) - 0.6) * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)), Cmz(iSegment) * (1 + 1.4 * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)))
                                                        kyz(iSegment) = 0.6 * kzz(iSegment)
                                                    Else
                                                        kzz(iSegment) = Min(Cmz(iSegment) * (1 + 0.6 * lambdabar_z(iSegment) * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)), Cmz(iSegment) * (1 + 0.6 * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)))
                                                        kyz(iSegment) = kzz(iSegment)
                                                    End If
                                                End If
                                            Else
                                                ' For a z-z member the whole-member factor becomes
                                                ' Cmz, with the in-plane slenderness lambdabar_z(0).
                                                Cmz(iSegment) = CmFactor
                                                If [Class] <= 2 Then
                                                    ' Same kzz form as the bi-axial branch, using the
                                                    ' whole-member in-plane slenderness lambdabar_z(0).
                                                    kzz(iSegment) = Min(Cmz(iSegment) * (1 + (2 * lambdabar_z(0) - 0.6) * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)), Cmz(iSegment) * (1 + 1.4 * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)))
                                                    ' kyz is 0.6 kzz for classes 1 and 2, and equal to
                                                    ' kzz otherwise.
                                                    kyz(iSegment) = 0.6 * kzz(iSegment)
                                                Else
                                                    kzz(iSegment) = Min(Cmz(iSegment) * (1 + 0.6 * lambdabar_z(0) * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)), Cmz(iSegment) * (1 + 0.6 * NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)))
                                                    kyz(iSegment) = kzz(iSegment)
                                                End If
                                            End If
                                        End If
                                        ' Nc_Rd·GammaM0/GammaM1 removes GammaM0 and applies
                                        ' GammaM1, giving the characteristic resistance over
                                        ' GammaM1 in both terms.
                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            ' ChiLT enters only for bending about y-y.
                                            BMN1(iSegment) = NEd / (ChiY * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1) + kyy(iSegment) * MEdMax / (ChiLT(iSegment) * Mc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                                            ' BMN2 has the same form as BMN1, with ChiZ and kzy.
                                            ' Example: an axial term of 0.3, kzy = 0.9 and
                                            ' MEdMax/(ChiLT·Mc) = 0.5 give 0.3 + 0.45 = 0.75.
                                            BMN2(iSegment) = NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1) + kzy(iSegment) * MEdMax / (ChiLT(iSegment) * Mc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                                            ' A bi-axial member adds its Mz term.
                                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                ' The Mz term uses the segment's MEdzMax over Mcz_Rd
                                                ' with GammaM1, without ChiLT.
                                                BMN1(iSegment) += kyz(iSegment) * MEdzMax / (Mcz_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                                                BMN2(iSegment) += kzz(iSegment) * MEdzMax / (Mcz_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                                            End If
                                        Else
                                            ' For a z-z member ChiLT does not enter, and MEdMax is
                                            ' the z-z moment.
                                            BMN1(iSegment) = NEd / (ChiY * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1) + kyz(iSegment) * MEdMax / (Mc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                                            BMN2(iSegment) = NEd / (ChiZ * Nc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1) + kzz(iSegment) * MEdMax / (Mc_Rd * MyGamma.GammaM0 / MyGamma.GammaM1)
                                        End If
                                    End If
                                End If
                            End If

                            ' Joins the segment-indexed results into IsSatisfied.
                            IsSatisfied = IsSatisfied And CritBy(iSegment) <= 1 And CritBz(iSegment) <= 1 And CritLT(iSegment) <= 1 And BMN1(iSegment) <= 1 And BMN2(iSegment) <= 1
                            ' For a y-y or bi-axial member, slot 8 is in-plane (y-y) and slot 9
                            ' out-of-plane (z-z), both gathered per segment. For a z-z member the
                            ' axes swap.
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                If CritBy(iSegment) > GovCritCombo(8) Then
                                    GovCritCombo(8) = CritBy(iSegment)
                                End If
                                ' The segment index is stored as the position and printed later as
                                ' segment number index + 1.
                                If CritBz(iSegment) > GovCritCombo(9) Then
                                    GovCritCombo(9) = CritBz(iSegment)
                                    PositionForGovCritCombo(9) = iSegment
                                End If
                            Else
                                If CritBz(iSegment) > GovCritCombo(8) Then
                                    GovCritCombo(8) = CritBz(iSegment)
                                End If
                                If CritBy(iSegment) > GovCritCombo(9) Then
                                    GovCritCombo(9) = CritBy(iSegment)
                                    PositionForGovCritCombo(9) = iSegment
                                End If
                            End If
                            ' For a z-z member CritLT stays -1 and never becomes governing.
                            If CritLT(iSegment) > GovCritCombo(10) Then
                                GovCritCombo(10) = CritLT(iSegment)
                                PositionForGovCritCombo(10) = iSegment
                            End If
                            ' Criteria 11 and 12 are ranked only when no critical load was
                            ' exceeded in this combination.
                            If Not NcrTIsExceeded AndAlso Not NcrYIsExceeded AndAlso Not NcrZIsExceeded Then
                                ' BMN1 and BMN2 are ranked separately, so the two governing
                                ' segments can differ.
                                If BMN1(iSegment) > GovCritCombo(11) Then
                                    GovCritCombo(11) = BMN1(iSegment)
                                    PositionForGovCritCombo(11) = iSegment
                                End If
                                If BMN2(iSegment) > GovCritCombo(12) Then
                                    GovCritCombo(12) = BMN2(iSegment)
                                    PositionForGovCritCombo(12) = iSegment
                                End If
                            End If
                            ' Advanced after the segment's checks, so the next match looks for the
                            ' next restraint.
                            iSegment += 1
                        End If
                    Next

                    'Governing criteria for all combinations
                    For iGov As Integer = 0 To 14
                        ' Slots 11 and 12 are left out here. They are merged below only while no
                        ' combination so far has exceeded a critical load.
                        If (iGov <= 10 OrElse iGov >= 13) AndAlso GovCritCombo(iGov) > GovCrit(iGov) Then
                            GovCrit(iGov) = GovCritCombo(iGov)
                            ' ComboForGovCrit holds the zero-based combination index, which the
                            ' synthesis uses to look up the name.
                            ComboForGovCrit(iGov) = iCombo
                            PositionForGovCrit(iGov) = PositionForGovCritCombo(iGov)
                        End If
                    Next
                    ' The "Once" flags accumulate over combinations and are never reset. After
                    ' the first combination with NEd above a critical load, no later
                    ' combination updates slots 11 and 12, and the synthesis prints the
                    ' instability message.
                    If Not NcrTExceededOnce AndAlso Not NcrYExceededOnce AndAlso Not NcrZExceededOnce Then
                        For iGov As Integer = 11 To 12
                            If GovCritCombo(iGov) > GovCrit(iGov) Then
                                GovCrit(iGov) = GovCritCombo(iGov)
                                ComboForGovCrit(iGov) = iCombo
                                PositionForGovCrit(iGov) = PositionForGovCritCombo(iGov)
                            End If
                        Next
                    End If

                    '-------------------- Calculation sheet for the combination
                    If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lULS_Details AndAlso MyMember.CombinaisonsELU(iCombo).IsSelected) Then
                        AddTitre(3, Bloc("CROSSSECTIONS"))
                        AddLigneNDC(TABW2 & Bloc("CLASS") & ":\T60" & CStr([Class]))
                        If [Class] = 4 Then
                            ' Class 4 prints the effective area and the effective moduli of the
                            ' bending axis.
                            AddLigneNDC(TABW2 & Bloc("PROPERTIES") & ":\T60A\-eff\=\T68= " & GetStringInUnit(Aeff, Enum_TypeOfVariable.Surface, False) & " cm\+2\=")
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                AddLigneNDC("\T60W\-eff,y,com\=\T68= " & GetStringInUnit(Weff_y_com, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                                AddLigneNDC("\T60W\-eff,y,ten\=\T68= " & GetStringInUnit(Weff_y_ten, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                            Else
                                AddLigneNDC("\T60W\-eff,z,com\=\T68= " & GetStringInUnit(Weff_z_com, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                                AddLigneNDC("\T60W\-eff,z,ten\=\T68= " & GetStringInUnit(Weff_z_ten, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                            End If
                        End If
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("AXIAL") & " :")
                        ' The axial line has no position, since NEd is the same along the member.
                        AddLigneNDC("\T60\SG\s\-N,max\=\T68" & CriteriaInNDC(GovCritCombo(0)))
                        AddLigneNDC(TABW2 & Bloc("SHEAR") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(1), Enum_TypeOfVariable.Length, True) & ") :")
                        AddLigneNDC("\T60\SG\s\-V,max\=\T68" & CriteriaInNDC(GovCritCombo(1)))
                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                            AddLigneNDC(TABW2 & Bloc("SHEAR") & " " & Bloc("ALONGYY") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(14), Enum_TypeOfVariable.Length, True) & ") :")
                            AddLigneNDC("\T60\SG\s\-Vy,max\=\T68" & CriteriaInNDC(GovCritCombo(14)))
                        End If
                        AddLigneNDC(TABW2 & Bloc("MOMENT") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(2), Enum_TypeOfVariable.Length, True) & ") :")
                        AddLigneNDC("\T60\SG\s\-M,max\=\T68" & CriteriaInNDC(GovCritCombo(2)))
                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                            AddLigneNDC(TABW2 & Bloc("MOMENT") & " " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(13), Enum_TypeOfVariable.Length, True) & ") :")
                            AddLigneNDC("\T60\SG\s\-Mz,max\=\T68" & CriteriaInNDC(GovCritCombo(13)))
                        End If
                        ' Uses the combination maxima. If the largest N or M ratio exceeds 1, the
                        ' interaction is reported as not verified with its reason, even where some
                        ' points passed.
                        If GovCritCombo(0) <= 1 AndAlso GovCritCombo(2) <= 1 Then
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(3), Enum_TypeOfVariable.Length, True) & ") :")
                            AddLigneNDC("\T60\SG\s\-MN,max\=\T68" & CriteriaInNDC(GovCritCombo(3)))
                        Else
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMN"))
                            ' ReasonText lists each failing ratio followed by a comma, and the
                            ' last comma is removed before printing.
                            ReasonText = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                            If GovCritCombo(2) > 1 Then
                                ReasonText &= " \SG\s\-M,max\= > 1,"
                            End If
                            If GovCritCombo(0) > 1 Then
                                ReasonText &= " \SG\s\-N,max\= > 1,"
                            End If
                            ' The else branch means at least one ratio exceeds 1, so a
                            ' trailing comma always exists to remove.
                            ReasonText = ReasonText.Remove(ReasonText.Length - 1, 1)
                            AddLigneNDC("\T20" & ReasonText)
                        End If
                        If GovCritCombo(1) <= 1 AndAlso GovCritCombo(2) <= 1 Then
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMV") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(4), Enum_TypeOfVariable.Length, True) & ") :")
                            AddLigneNDC("\T60\SG\s\-MV,max\=\T68" & CriteriaInNDC(GovCritCombo(4)))
                        Else
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMV"))
                            ReasonText = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                            If GovCritCombo(2) > 1 Then
                                ReasonText &= " \SG\s\-M,max\= > 1,"
                            End If
                            If GovCritCombo(1) > 1 Then
                                ReasonText &= " \SG\s\-V,max\= > 1,"
                            End If
                            ReasonText = ReasonText.Remove(ReasonText.Length - 1, 1)
                            AddLigneNDC("\T20" & ReasonText)
                        End If
                        If GovCritCombo(0) <= 1 AndAlso GovCritCombo(1) <= 1 AndAlso GovCritCombo(2) <= 1 Then
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMNV") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(5), Enum_TypeOfVariable.Length, True) & ") :")
                            AddLigneNDC("\T60\SG\s\-MNV,max\=\T68" & CriteriaInNDC(GovCritCombo(5)))
                        Else
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMNV"))
                            ReasonText = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                            If GovCritCombo(2) > 1 Then
                                ReasonText &= " \SG\s\-M,max\= > 1,"
                            End If
                            If GovCritCombo(0) > 1 Then
                                ReasonText &= " \SG\s\-N,max\= > 1,"
                            End If
                            If GovCritCombo(1) > 1 Then
                                ReasonText &= " \SG\s\-V,max\= > 1,"
                            End If
                            ReasonText = ReasonText.Remove(ReasonText.Length - 1, 1)
                            AddLigneNDC("\T20" & ReasonText)
                        End If
                        SauteLigne()

                        'Table of the cross-section criteria
                        ColWidths = New Integer() {15, 10, 10, 10, 10, 10, 10}
                        ' Example: 15 + 6 × 10 = 75.
                        TableWidth = 0
                        For iCol As Integer = 0 To ColWidths.GetUpperBound(0)
                            TableWidth += ColWidths(iCol)
                        Next
                        ' Pages hold 54 lines. The header needs about 4. After any row except
                        ' the last, the table restarts with its header on a new page.
                        If nbLignes + 4 > 54 Then
                            SautePage()
                        End If
                        ' Left offset is 50 minus half the table width, and CInt rounds halves
                        ' to even. Width 75 gives CInt(37.5) = 38, so offset 12. Width 65
                        ' gives CInt(32.5) = 32, so offset 18.
                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidth / 2), "00"))
                        ' InitialiseLigne starts a row of 7 cells. Header rows use HLIGNEENTETE
                        ' and body rows use HLIGNE.
                        InitialiseLigne(7, HLIGNEENTETE)
                        AddCelluleFond(ColWidths(0), 15, PositionTexteInCell.Centre, "Section No.")
                        AddCelluleFond(ColWidths(1), 15, PositionTexteInCell.Centre, "\SG\s\-N\=")
                        AddCelluleFond(ColWidths(2), 15, PositionTexteInCell.Centre, "\SG\s\-V\=")
                        AddCelluleFond(ColWidths(3), 15, PositionTexteInCell.Centre, "\SG\s\-M\=")
                        AddCelluleFond(ColWidths(4), 15, PositionTexteInCell.Centre, "\SG\s\-MN\=")
                        AddCelluleFond(ColWidths(5), 15, PositionTexteInCell.Centre, "\SG\s\-MV\=")
                        AddCelluleFond(ColWidths(6), 15, PositionTexteInCell.Centre, "\SG\s\-MNV\=")
                        NeglectedCount = 0
                        ' One row per section point, numbered from 1.
                        For iRow As Integer = 0 To MyCombinations.xSections.Count - 1
                            InitialiseLigne(7, HLIGNE)
                            AddCellule(ColWidths(0), 15, PositionTexteInCell.Centre, CStr(iRow + 1))
                            AddCellule(ColWidths(1), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritN(iRow), 1, NeglectedCount))
                            AddCellule(ColWidths(2), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritV(iRow), 1, NeglectedCount))
                            AddCellule(ColWidths(3), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritM(iRow), 1, NeglectedCount))
                            ' Interaction cells show "-" under the same conditions that gate their
                            ' checks, so a -1 never appears there as a number.
                            If CritN(iRow) <= 1 AndAlso CritM(iRow) <= 1 Then
                                AddCellule(ColWidths(4), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritMN(iRow), 1, NeglectedCount))
                            Else
                                AddCellule(ColWidths(4), 15, PositionTexteInCell.Centre, "-")
                            End If
                            If CritV(iRow) <= 1 AndAlso CritM(iRow) <= 1 Then
                                AddCellule(ColWidths(5), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritMV(iRow), 1, NeglectedCount))
                            Else
                                AddCellule(ColWidths(5), 15, PositionTexteInCell.Centre, "-")
                            End If
                            If CritN(iRow) <= 1 AndAlso CritV(iRow) <= 1 AndAlso CritM(iRow) <= 1 Then
                                AddCellule(ColWidths(6), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritMNV(iRow), 1, NeglectedCount))
                            Else
                                AddCellule(ColWidths(6), 15, PositionTexteInCell.Centre, "-")
                            End If
                            If nbLignes > 54 AndAlso iRow < MyCombinations.xSections.Count - 1 Then
                                ' FinTableau closes the current table before the page break, and
                                ' the header is then written again.
                                FinTableau()
                                SautePage()
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidth / 2), "00"))
                                InitialiseLigne(7, HLIGNEENTETE)
                                AddCelluleFond(ColWidths(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(ColWidths(1), 15, PositionTexteInCell.Centre, "\SG\s\-N\=")
                                AddCelluleFond(ColWidths(2), 15, PositionTexteInCell.Centre, "\SG\s\-V\=")
                                AddCelluleFond(ColWidths(3), 15, PositionTexteInCell.Centre, "\SG\s\-M\=")
                                AddCelluleFond(ColWidths(4), 15, PositionTexteInCell.Centre, "\SG\s\-MN\=")
                                AddCelluleFond(ColWidths(5), 15, PositionTexteInCell.Centre, "\SG\s\-MV\=")
                                AddCelluleFond(ColWidths(6), 15, PositionTexteInCell.Centre, "\SG\s\-MNV\=")
                            End If
                        Next
                        FinTableau()
                        ' The footnote is printed only if any cell was counted as neglected.
                        If NeglectedCount > 0 Then
                            AddLigneNDC("\T" & Format(50 - CInt(TableWidth / 2), "00") & " \+(1)\= " & Bloc("NEGLECTED"))
                        End If

                        'Web resistance
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            AddTitre(3, Bloc("WEBRESISTANCE"))
                            ' No web check is reported when the member carries no shear.
                            ' Otherwise, slender I-section webs get the buckling check, using the
                            ' same test as the computation.
                            If VEdMax <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ": \T60V\-Ed\= = 0")
                            ElseIf lSectionI AndAlso MySection.c_tw() > 72 * epsilon / MyMember.ECFactors.Eta Then
                                AddLigneNDC(TABW2 & Bloc("WEBBUCKLING") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(6), Enum_TypeOfVariable.Length, True) & "): \T60\SG\s\-Vb,max\= \T68" & CriteriaInNDC(GovCritCombo(6)))
                                ' A maximum at or below 1e-6, including -1 when the interaction
                                ' never applied, is reported as not verified.
                                If GovCritCombo(7) <= 0.000001 Then
                                    AddLigneNDC(TABW2 & Bloc("WEBINTERACTION") & ": \T60" & Bloc("NOVERIFICATION"))
                                Else
                                    AddLigneNDC(TABW2 & Bloc("WEBINTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCritCombo(7), Enum_TypeOfVariable.Length, True) & "):\T60\SG\s\-MNVb,max\= \T68" & CriteriaInNDC(GovCritCombo(7)))
                                End If
                                SauteLigne()
                                ' Width 55 gives an offset of 50 − CInt(27.5) = 50 − 28 = 22.
                                ColWidthsWeb = New Integer() {15, 10, 10, 10, 10}
                                TableWidthWeb = 0
                                For iCol As Integer = 0 To ColWidthsWeb.GetUpperBound(0)
                                    TableWidthWeb += ColWidthsWeb(iCol)
                                Next
                                If nbLignes + 4 > 54 Then
                                    SautePage()
                                End If
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidthWeb / 2), "00"))
                                InitialiseLigne(5, HLIGNEENTETE)
                                AddCelluleFond(ColWidthsWeb(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(ColWidthsWeb(1), 15, PositionTexteInCell.Centre, "\SG\s\-Vb\=")
                                AddCelluleFond(ColWidthsWeb(2), 15, PositionTexteInCell.Centre, "\Sh\s\-1\=")
                                AddCelluleFond(ColWidthsWeb(3), 15, PositionTexteInCell.Centre, "\Sh\s\-3\=")
                                AddCelluleFond(ColWidthsWeb(4), 15, PositionTexteInCell.Centre, "\SG\s\-MNVb\=")
                                NeglectedCount = 0
                                For iRow As Integer = 0 To MyCombinations.xSections.Count - 1
                                    InitialiseLigne(5, HLIGNE)
                                    AddCellule(ColWidthsWeb(0), 15, PositionTexteInCell.Centre, CStr(iRow + 1))
                                    AddCellule(ColWidthsWeb(1), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritVb(iRow)))
                                    AddCellule(ColWidthsWeb(2), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(eta1(iRow)))
                                    AddCellule(ColWidthsWeb(3), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(eta3(iRow)))
                                    AddCellule(ColWidthsWeb(4), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritMNVb(iRow), 1, NeglectedCount))
                                    If nbLignes > 54 AndAlso iRow < MyCombinations.xSections.Count - 1 Then
                                        FinTableau()
                                        SautePage()
                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidthWeb / 2), "00"))
                                        InitialiseLigne(5, HLIGNEENTETE)
                                        AddCelluleFond(ColWidthsWeb(0), 15, PositionTexteInCell.Centre, "Section No.")
                                        AddCelluleFond(ColWidthsWeb(1), 15, PositionTexteInCell.Centre, "\SG\s\-Vb\=")
                                        AddCelluleFond(ColWidthsWeb(2), 15, PositionTexteInCell.Centre, "\Sh\s\-1\=")
                                        AddCelluleFond(ColWidthsWeb(3), 15, PositionTexteInCell.Centre, "\Sh\s\-3\=")
                                        AddCelluleFond(ColWidthsWeb(4), 15, PositionTexteInCell.Centre, "\SG\s\-MNVb\=")
                                    End If
                                Next
                                FinTableau()
                                If NeglectedCount > 0 Then
                                    ' The footnote prints M_f_Rd / MN_Rd_Eff for the last section
                                    ' point evaluated, because MN_Rd_Eff is recomputed at each
                                    ' point.
                                    AddLigneNDC("\T15 \+(1)\= " & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":  \Sh\s\-1\= < M\-f,Rd\= / M\-pl,Rd\= = " & GetStringInUnit(M_f_Rd / MN_Rd_Eff, Enum_TypeOfVariable.None, False) & ";  \Sh\s\-3\= < " & Format(0.5, "0.0"))
                                End If
                            Else
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":  h\-w\= / t\-w\= < 72\Se\s / \Sh\s (\Sh\s = " & GetStringInUnit(MyMember.ECFactors.Eta, Enum_TypeOfVariable.None, False) & ")")
                            End If
                        End If

                        'Flexural buckling
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            ' For a y-y or bi-axial member, in-plane buckling is about y-y and is
                            ' printed from index 0. Out-of-plane buckling is about z-z and is
                            ' printed per segment.
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " - " & Bloc("BUCKLINGY"))
                            ' An |NEd| up to 1e-6 is reported as zero; anything below that is
                            ' tension.
                            If Abs(NEd) <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60N\-Ed\= = 0")
                            ElseIf NEd < 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60N\-Ed\= < 0")
                            Else
                                AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,y\= = " & GetStringInUnit(Lcr_y(0), Enum_TypeOfVariable.Length, True))
                                AddLigneNDC(TABW2 & Bloc("CLASS") & ":\T60" & CStr([Class]))
                                AddLigneNDC(TABW2 & Bloc("CURVEBY") & ":\T60" & lst_BucklingCurves(MySwitch_yy))
                                ' The slenderness line says less than, equal to or greater than
                                ' 0.2. Nb,Rd and the ratio are printed only above 0.2.
                                If lambdabar_y(0) <= 0.2 Then
                                    If lambdabar_y(0) < 0.2 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & ":\T60\Sl\s\-y\= = " & ValueInTableOfNDC(lambdabar_y(0)) & " < " & Format(0.2, "0.0") & " => " & Bloc("NOVERIFICATION"))
                                    Else
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & ":\T60\Sl\s\-y\= = " & ValueInTableOfNDC(lambdabar_y(0)) & " = " & Format(0.2, "0.0") & " => " & Bloc("NOVERIFICATION"))
                                    End If
                                Else
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & ":\T60\Sl\s\-y\= = " & ValueInTableOfNDC(lambdabar_y(0)) & " > " & Format(0.2, "0.0") & " => " & Bloc("VERIFICATION"))
                                    AddLigneNDC(TABW2 & Bloc("MEMBERRESISTANCE") & ":\T60N\-by,Rd\= = " & GetStringInUnit(Nb_y_Rd(0), Enum_TypeOfVariable.Force, True))
                                    ' CritBy(0) holds the in-plane ratio, which is the same at
                                    ' every point.
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & ":\T60\SG\s\-by\=" & CriteriaInNDC(CritBy(0)))
                                End If
                            End If

                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " - " & Bloc("BUCKLINGZ"))
                            If MyMember.LateralRestraints.IsContinue Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " " & Bloc("CONTINUOUS"))
                            ElseIf Abs(NEd) <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= = 0")
                            ElseIf NEd < 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= < 0")
                            Else
                                AddLigneNDC(TABW2 & Bloc("CURVEBZ") & ":\T60" & lst_BucklingCurves(MySwitch_zz))
                                ' A negative value means no segment was evaluated. The segment
                                ' number is shown only with more than two restraint positions.
                                If GovCritCombo(9) < 0 Then
                                    AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                                ElseIf MyMember.LateralRestraints.xSections.Count > 2 Then
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCritCombo(9)) + 1) & "): \T60\SG\s\-bz,max\= " & CriteriaInNDC(GovCritCombo(9)))
                                End If
                                SauteLigne()
                                ColWidthsBz = New Integer() {20, 10, 10, 15, 10}
                                TableWidthBz = 0
                                For iCol As Integer = 0 To ColWidthsBz.GetUpperBound(0)
                                    TableWidthBz += ColWidthsBz(iCol)
                                Next
                                If nbLignes + 4 > 54 Then
                                    SautePage()
                                End If
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidthBz / 2), "00"))
                                InitialiseLigne(5, HLIGNEENTETE)
                                AddCelluleFond(ColWidthsBz(0), 15, PositionTexteInCell.Centre, Bloc("BETWEENRESTRAINTS"))
                                AddCelluleFond(ColWidthsBz(1), 15, PositionTexteInCell.Centre, "L\-z\= (" & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(ColWidthsBz(2), 15, PositionTexteInCell.Centre, "\Sl\s\-z\=")
                                AddCelluleFond(ColWidthsBz(3), 15, PositionTexteInCell.Centre, "N\-bz,Rd\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(ColWidthsBz(4), 15, PositionTexteInCell.Centre, "\SG\s\-bz\=")
                                NeglectedCount = 0
                                ' iSegment is reused as a row counter and walked again with the
                                ' section points, so the rows line up with the segments checked
                                ' above.
                                iSegment = 0
                                For iRow As Integer = 0 To MyCombinations.xSections.Count - 1
                                    ' Walks segments with the same matching rule as the
                                    ' checks.
                                    If Abs(MyCombinations.xSections(iRow) - MyMember.LateralRestraints.xSections(iSegment).x) <= 0.000001 AndAlso iSegment < MyMember.LateralRestraints.xSections.Count - 1 Then
                                        InitialiseLigne(5, HLIGNE)
                                        ' The row label names the two restraints, e.g. "1 & 2" for
                                        ' the first segment.
                                        AddCellule(ColWidthsBz(0), 15, PositionTexteInCell.Centre, CStr(iSegment + 1) & " & " & CStr(iSegment + 2))
                                        AddCellule(ColWidthsBz(1), 15, PositionTexteInCell.Centre, GetStringInUnit(Lcr_z(iSegment), Enum_TypeOfVariable.Length, False))
                                        AddCellule(ColWidthsBz(2), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(lambdabar_z(iSegment)))
                                        AddCellule(ColWidthsBz(3), 15, PositionTexteInCell.Centre, GetStringInUnit(Nb_z_Rd(iSegment), Enum_TypeOfVariable.Force, False))
                                        AddCellule(ColWidthsBz(4), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritBz(iSegment), 1, NeglectedCount))
                                        iSegment += 1
                                        ' The page break is decided after each row, and only if
                                        ' another segment follows.
                                        If nbLignes > 54 AndAlso iSegment < MyMember.LateralRestraints.xSections.Count - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidthBz / 2), "00"))
                                            InitialiseLigne(5, HLIGNEENTETE)
                                            AddCelluleFond(ColWidthsBz(0), 15, PositionTexteInCell.Centre, Bloc("BETWEENRESTRAINTS"))
                                            AddCelluleFond(ColWidthsBz(1), 15, PositionTexteInCell.Centre, "L\-z\= (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(ColWidthsBz(2), 15, PositionTexteInCell.Centre, "\Sl\s\-z\=")
                                            AddCelluleFond(ColWidthsBz(3), 15, PositionTexteInCell.Centre, "N\-bz,Rd\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(ColWidthsBz(4), 15, PositionTexteInCell.Centre, "\SG\s\-bz\=")
                                        End If
                                    End If
                                Next
                                FinTableau()
                                If NeglectedCount > 0 Then
                                    AddLigneNDC("\T" & Format(50 - CInt(TableWidthBz / 2), "00") & " \+(1)\= " & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ": \Sl\s\-z\= <= 0.2")
                                End If
                            End If
                        Else
                            ' For a z-z member the order is reversed: in-plane buckling about z-z
                            ' comes first, then out-of-plane buckling about y-y per segment.
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " - " & Bloc("BUCKLINGZ"))
                            If Abs(NEd) < 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= = 0")
                            ElseIf NEd < -0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= < 0")
                            Else
                                AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,z\= = " & GetStringInUnit(Lcr_z(0), Enum_TypeOfVariable.Length, True))
                                AddLigneNDC(TABW2 & Bloc("CLASS") & ":\T60" & CStr([Class]))
                                AddLigneNDC(TABW2 & Bloc("CURVEBZ") & ":\T60" & lst_BucklingCurves(MySwitch_zz))
                                If lambdabar_z(0) <= 0.2 Then
                                    If lambdabar_z(0) < 0.2 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & ":\T60\Sl\s\-z\= = " & ValueInTableOfNDC(lambdabar_z(0)) & " < " & Format(0.2, "0.0") & " => " & Bloc("NOVERIFICATION"))
                                    Else
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & ":\T60\Sl\s\-z\= = " & ValueInTableOfNDC(lambdabar_z(0)) & " = " & Format(0.2, "0.0") & " => " & Bloc("NOVERIFICATION"))
                                    End If
                                Else
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & ":\T60\Sl\s\-z\= = " & ValueInTableOfNDC(lambdabar_z(0)) & " > " & Format(0.2, "0.0") & " => " & Bloc("VERIFICATION"))
                                    AddLigneNDC(TABW2 & Bloc("MEMBERRESISTANCE") & ":\T60N\-bz,Rd\= = " & GetStringInUnit(Nb_z_Rd(0), Enum_TypeOfVariable.Force, True))
                                    ' CritBz(0) is the in-plane ratio of a z-z member, the same at
                                    ' every point.
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & ":\T60\SG\s\-bz\=" & CriteriaInNDC(CritBz(0)))
                                End If
                            End If

                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " - " & Bloc("BUCKLINGY"))
                            If MyMember.LateralRestraints.IsContinue Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " " & Bloc("CONTINUOUS"))
                            ElseIf Abs(NEd) <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= = 0")
                            ElseIf NEd <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= < 0")
                            Else
                                AddLigneNDC(TABW2 & Bloc("CURVEBY") & ":\T60" & lst_BucklingCurves(MySwitch_yy))
                                If GovCritCombo(9) < 0 Then
                                    AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                                ElseIf MyMember.LateralRestraints.xSections.Count > 2 Then
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCritCombo(9)) + 1) & "): \T60\SG\s\-by,max\= " & CriteriaInNDC(GovCritCombo(9)))
                                End If
                                SauteLigne()
                                ColWidthsBy = New Integer() {20, 10, 10, 15, 10}
                                TableWidthBy = 0
                                For iCol As Integer = 0 To ColWidthsBy.GetUpperBound(0)
                                    TableWidthBy += ColWidthsBy(iCol)
                                Next
                                If nbLignes + 4 > 54 Then
                                    SautePage()
                                End If
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidthBy / 2), "00"))
                                InitialiseLigne(5, HLIGNEENTETE)
                                AddCelluleFond(ColWidthsBy(0), 15, PositionTexteInCell.Centre, Bloc("BETWEENRESTRAINTS"))
                                AddCelluleFond(ColWidthsBy(1), 15, PositionTexteInCell.Centre, "L\-y\= (" & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(ColWidthsBy(2), 15, PositionTexteInCell.Centre, "\Sl\s\-y\=")
                                AddCelluleFond(ColWidthsBy(3), 15, PositionTexteInCell.Centre, "N\-by,Rd\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(ColWidthsBy(4), 15, PositionTexteInCell.Centre, "\SG\s\-by\=")
                                NeglectedCount = 0
                                iSegment = 0
                                For iRow As Integer = 0 To MyCombinations.xSections.Count - 1
                                    If Abs(MyCombinations.xSections(iRow) - MyMember.LateralRestraints.xSections(iSegment).x) <= 0.000001 AndAlso iSegment < MyMember.LateralRestraints.xSections.Count - 1 Then
                                        InitialiseLigne(5, HLIGNE)
                                        AddCellule(ColWidthsBy(0), 15, PositionTexteInCell.Centre, CStr(iSegment + 1) & " & " & CStr(iSegment + 2))
                                        AddCellule(ColWidthsBy(1), 15, PositionTexteInCell.Centre, GetStringInUnit(Lcr_y(iSegment), Enum_TypeOfVariable.Length, False))
                                        AddCellule(ColWidthsBy(2), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(lambdabar_y(iSegment)))
                                        AddCellule(ColWidthsBy(3), 15, PositionTexteInCell.Centre, GetStringInUnit(Nb_y_Rd(iSegment), Enum_TypeOfVariable.Force, False))
                                        AddCellule(ColWidthsBy(4), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(CritBy(iSegment), 1, NeglectedCount))
                                        iSegment += 1
                                        If nbLignes > 54 AndAlso iSegment < MyMember.LateralRestraints.xSections.Count - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(TableWidthBy / 2), "00"))
                                            InitialiseLigne(5, HLIGNEENTETE)
                                            AddCelluleFond(ColWidthsBy(0), 15, PositionTexteInCell.Centre, Bloc("BETWEENRESTRAINTS"))
                                            AddCelluleFond(ColWidthsBy(1), 15, PositionTexteInCell.Centre, "L\-y\= (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(ColWidthsBy(2), 15, PositionTexteInCell.Centre, "\Sl\s\-y\=")
                                            AddCelluleFond(ColWidthsBy(3), 15, PositionTexteInCell.Centre, "N\-by,Rd\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(ColWidthsBy(4), 15, PositionTexteInCell.Centre, "\SG\s\-by\=")
                                        End If
                                    End If
                                Next
                                FinTableau()
                                If NeglectedCount > 0 Then
                                    AddLigneNDC("\T" & Format(50 - CInt(TableWidthBy / 2), "00") & " \+(1)\= " & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ": \Sl\s\-y\= <= 0.2")
                                End If
                            End If
                        End If

                        'Lateral torsional buckling
                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                            ' Lateral-torsional buckling is reported only for a y-y or bi-axial
                            ' member.
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " - " & Bloc("LTBUCKLING"))
                            If MyMember.LateralRestraints.IsContinue Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " " & Bloc("CONTINUOUS"))
                            ElseIf Not MySection.IsDeversement() Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                            ElseIf MEdMax <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60M\-Ed\= = 0")
                            ElseIf NEd < 0 AndAlso MEdEff <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " " & Bloc("TENSIONFLANGES"))
                            Else
                                If NEd < 0 Then
                                    ' The MEdEff printed is the last one computed, from the last
                                    ' segment evaluated under tension.
                                    AddLigneNDC(TABW2 & Bloc("EFFMOMENT") & ":\T60M\-Ed\= = " & GetStringInUnit(MEdEff, Enum_TypeOfVariable.None, False) & " kN.m")
                                    SauteLigne()
                                End If
                                ' Prints which method applies, taken from BucklingM.
                                If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                                    AddLigneNDC(TABW2 & Bloc("LTMOMENTCLAUSE") & ":\T60EN 1993-1-1 § 6.3.2.2")
                                Else
                                    AddLigneNDC(TABW2 & Bloc("LTMOMENTCLAUSE") & ":\T60EN 1993-1-1 § 6.3.2.3")
                                End If
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("LTCURVE") & ":\T60" & lst_BucklingCurves(MySwitch_LT))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("IMPERFECTION") & "\T60\Sa\s\-LT\=\T68 = " & GetStringInUnit(ImperfectionLT, Enum_TypeOfVariable.None, False))
                                SauteLigne()
                                If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6323 Then
                                    ' AlphaLT is printed only for Clause6323.
                                    AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\Sb\s\T68 = " & GetStringInUnit(AlphaLT, Enum_TypeOfVariable.None, False))
                                    SauteLigne()
                                End If
                                AddLigneNDC(TABW2 & Bloc("LTLAMBDA") & ":\T60\Sl\s\-LT,0\= \T68 = " & ValueInTableOfNDC(alpha_m_lim))
                                SauteLigne()
                                If GovCritCombo(10) < 0 Then
                                    AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                                ElseIf MyMember.LateralRestraints.xSections.Count > 2 Then
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCritCombo(10)) + 1) & "): \T60\SG\s\-LT,max\=\T68" & CriteriaInNDC(GovCritCombo(10)))
                                End If
                                ' Per-segment details appear only at the detailed level, or under
                                ' Perso with lULS_Details.
                                If NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lULS_Details) Then
                                    ' Walks every segment by index. Under discrete restraints the
                                    ' arrays have Count − 1 entries.
                                    For iLTSegment As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                        SauteLigne()
                                        ' The segment heading appears only when there is more than
                                        ' one segment.
                                        If MyMember.LateralRestraints.xSections.Count > 2 Then
                                            AddLigneNDC("\TW2\G" & Bloc("SEGMENT") & " " & CStr(iLTSegment + 1) & " (" & Bloc("BETWEENRESTRAINTS") & " " & CStr(iLTSegment + 1) & " & " & CStr(iLTSegment + 2) & ")\g")
                                        End If
                                        AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,z\= \T68 = " & GetStringInUnit(Lcr_z(iLTSegment), Enum_TypeOfVariable.Length, True))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("FACTORS") & " C\-i\=\T60C\-1\= \T68 = " & GetStringInUnit(C1Factor(iLTSegment), Enum_TypeOfVariable.None, False))
                                        AddLigneNDC("\T60C\-2\= \T68 = " & GetStringInUnit(C2Factor(iLTSegment), Enum_TypeOfVariable.None, False))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("MCR") & "\T60M\-cr\= \T68 = " & GetStringInUnit(Mcr(iLTSegment), Enum_TypeOfVariable.Moment, True))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\Sl\s\-LT\= \T68 = " & GetStringInUnit(lambdabar_LT(iLTSegment), Enum_TypeOfVariable.None, False))
                                        ' Matches the skip condition of the check.
                                        If lambdabar_LT(iLTSegment) <= alpha_m_lim Then
                                            SauteLigne()
                                            AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60\Sl\s\-LT\= < \Sl\s\-LT,0\=")
                                        Else
                                            SauteLigne()
                                            ' When the correction factor is on, ChiLT holds the
                                            ' modified value, so multiplying by fMod gives back
                                            ' the unmodified factor. The result is exact unless
                                            ' one of the caps applied after the division was
                                            ' active. With the correction off, fMod is 1.
                                            AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Sc\s\-LT\= \T68 = " & GetStringInUnit(ChiLT(iLTSegment) * fMod(iLTSegment), Enum_TypeOfVariable.None, False))
                                            If MyMember.ECFactors.CorrectionFactor Then
                                                SauteLigne()
                                                ' kc and fMod are printed only when the correction
                                                ' factor is on.
                                                AddLigneNDC(TABW2 & Bloc("CORRECTIONFACTOR") & "\T60k\-c\= \T68 = " & GetStringInUnit(kc(iLTSegment), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC(TABW2 & Bloc("FACTOR") & " f\T60f\T68 = " & GetStringInUnit(fMod(iLTSegment), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & " " & Bloc("MODIFIED") & "\T60\Sc\s\-LT,mod\=  \T68 = " & GetStringInUnit(ChiLT(iLTSegment), Enum_TypeOfVariable.None, False))
                                            End If
                                            SauteLigne()
                                            AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-LT\= \T68" & CriteriaInNDC(CritLT(iLTSegment)))
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        'Bending and axial compression
                        AddTitre(3, Bloc("MEMBERRESISTANCE") & " - " & Bloc("MNBUCKLING"))
                        ' MEdMax and MEdzMax hold the last segment's values; MEdzMax stays 0
                        ' unless the member is bi-axial.
                        If NEd <= 0 OrElse (MEdMax <= 0.000001 AndAlso MEdzMax <= 0.000001) Then
                            ' Both reasons are given when NEd is not compressive and the last
                            ' segment carries no moment.
                            If NEd <= 0 AndAlso MEdMax <= 0.000001 AndAlso MEdzMax <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= <= 0, M\-Ed\= = 0")
                            ElseIf NEd <= 0 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 N\-Ed\= <= 0")
                            Else
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & ":\T60 M\-Ed\= = 0")
                            End If
                        ElseIf NcrYIsExceeded OrElse NcrZIsExceeded OrElse NcrTIsExceeded Then
                            ' Lists each exceeded critical load, with a comma before each one
                            ' after the first.
                            InstabilityText = TABW2 & Bloc("INSTABLE") & " " & Bloc("BECAUSE") & ":\T60"
                            If NcrYIsExceeded Then
                                InstabilityText &= " N\-Ed\= > N\-cr,y\="
                            End If
                            If NcrZIsExceeded Then
                                If NcrYIsExceeded Then
                                    InstabilityText &= ", N\-Ed\= > N\-cr,z\="
                                Else
                                    InstabilityText &= " N\-Ed\= > N\-cr,z\="
                                End If
                            End If
                            If NcrTIsExceeded Then
                                If NcrYIsExceeded OrElse NcrZIsExceeded Then
                                    InstabilityText &= ", N\-Ed\= > N\-cr,TF\="
                                Else
                                    InstabilityText &= " N\-Ed\= > N\-cr,TF\="
                                End If
                            End If
                            AddLigneNDC(InstabilityText)
                        Else
                            If MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                                AddLigneNDC(TABW2 & Bloc("LTMOMENTCLAUSE") & ":\T60EN 1993-1-1 Annexe A")
                            Else
                                AddLigneNDC(TABW2 & Bloc("LTMOMENTCLAUSE") & ":\T60EN 1993-1-1 Annexe B")
                            End If
                            AddLigneNDC(TABW2 & Bloc("CLASS") & ":\T60" & CStr([Class]))
                            ' Slot 11 at or below 0 means no positive segment ratio was ranked in
                            ' this combination.
                            If GovCritCombo(11) <= 0 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                            ElseIf MyMember.LateralRestraints.xSections.Count > 2 Then
                                ' Segment numbers are shown only with more than two restraint
                                ' positions. With one segment, the block below gives the values.
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " 6.61 (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCritCombo(11)) + 1) & "): \T60\SG\s\-bMN1,max\=\T68" & CriteriaInNDC(GovCritCombo(11)))
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " 6.62 (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCritCombo(12)) + 1) & "): \T60\SG\s\-bMN2,max\=\T68" & CriteriaInNDC(GovCritCombo(12)))
                            End If
                            SauteLigne()
                            ' The in-plane length, critical load and mu are printed once, before
                            ' the segment blocks, and only under Annex A.
                            If (NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lULS_Details)) And MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                    AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,y\= \T68 = " & GetStringInUnit(Lcr_y(0), Enum_TypeOfVariable.Length, True))
                                    AddLigneNDC(TABW2 & Bloc("NCRY") & ":")
                                    AddLigneNDC("\T60N\-cr,y\= \T68 = " & GetStringInUnit(N_cr_y(0), Enum_TypeOfVariable.Force, True))
                                    AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\Sm\s\-y\= \T68 = " & GetStringInUnit(mu_y(0), Enum_TypeOfVariable.None, False))
                                Else
                                    AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,z\= \T68 = " & GetStringInUnit(Lcr_z(0), Enum_TypeOfVariable.Length, True))
                                    AddLigneNDC(TABW2 & Bloc("NCRZ") & ":")
                                    AddLigneNDC("\T60N\-cr,z\= \T68 = " & GetStringInUnit(N_cr_z(0), Enum_TypeOfVariable.Force, True))
                                    AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\Sm\s\-z\= \T68 = " & GetStringInUnit(mu_z(0), Enum_TypeOfVariable.None, False))
                                End If
                                SauteLigne()
                            End If
                            iSegment = 0
                            For iPos As Integer = 0 To MyCombinations.xSections.Count - 1
                                ' Same trigger as the segment checks.
                                If (Not MyMember.LateralRestraints.IsContinue AndAlso Abs(MyCombinations.xSections(iPos) - MyMember.LateralRestraints.xSections(iSegment).x) <= 0.000001 AndAlso iSegment < MyMember.LateralRestraints.xSections.Count - 1) OrElse (MyMember.LateralRestraints.IsContinue AndAlso iPos = MyCombinations.xSections.Count - 1) Then
                                    If Not MyMember.LateralRestraints.IsContinue Then
                                        ' The segment heading is written only under discrete
                                        ' restraints.
                                        AddLigneNDC("\TW2\G" & Bloc("SEGMENT") & " " & CStr(iSegment + 1) & " (" & Bloc("BETWEENRESTRAINTS") & " " & CStr(iSegment + 1) & " & " & CStr(iSegment + 2) & ")\g")
                                    End If
                                    If NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lULS_Details) Then
                                        If MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                                ' Out-of-plane lengths and critical loads are
                                                ' printed per segment only under discrete
                                                ' restraints.
                                                If Not MyMember.LateralRestraints.IsContinue Then
                                                    AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,z\= \T68 = " & GetStringInUnit(Lcr_z(iSegment), Enum_TypeOfVariable.Length, True))
                                                    SauteLigne()
                                                    AddLigneNDC(TABW2 & Bloc("NCRZ") & ":")
                                                    AddLigneNDC("\T60N\-cr,z\= \T68 = " & GetStringInUnit(N_cr_z(iSegment), Enum_TypeOfVariable.Force, True))
                                                    AddLigneNDC(TABW2 & Bloc("NCRT") & ":\T60N\-cr,T\= \T68 = " & GetStringInUnit(N_cr_TF(iSegment), Enum_TypeOfVariable.Force, True))
                                                End If
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\Sm\s\-z\= \T68 = " & GetStringInUnit(mu_z(iSegment), Enum_TypeOfVariable.None, False))
                                                ' C factors are printed only for classes 1 and 2,
                                                ' the only classes whose k factors divide by them.
                                                If [Class] <= 2 Then
                                                    SauteLigne()
                                                    AddLigneNDC(TABW2 & Bloc("FACTORS") & " C\-ij\= :\T60C\-yy\= \T68 = " & GetStringInUnit(Cyy(iSegment), Enum_TypeOfVariable.None, False))
                                                    AddLigneNDC("\T60C\-zy\= \T68 = " & GetStringInUnit(Czy(iSegment), Enum_TypeOfVariable.None, False))
                                                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                        AddLigneNDC("\T60C\-yz\= \T68 = " & GetStringInUnit(Cyz(iSegment), Enum_TypeOfVariable.None, False))
                                                        AddLigneNDC("\T60C\-zz\= \T68 = " & GetStringInUnit(Czz(iSegment), Enum_TypeOfVariable.None, False))
                                                    End If
                                                End If
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & ":\T60C\-my\= \T68 = " & GetStringInUnit(Cmy(iSegment), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60C\-mLT\= \T68 = " & GetStringInUnit(CmLT(iSegment), Enum_TypeOfVariable.None, False))
                                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                    AddLigneNDC("\T60C\-mz\= \T68 = " & GetStringInUnit(Cmz(iSegment), Enum_TypeOfVariable.None, False))
                                                End If
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & ":\T60k\-yy\= \T68 = " & GetStringInUnit(kyy(iSegment), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60k\-zy\= \T68 = " & GetStringInUnit(kzy(iSegment), Enum_TypeOfVariable.None, False))
                                                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                    AddLigneNDC("\T60k\-yz\= \T68 = " & GetStringInUnit(kyz(iSegment), Enum_TypeOfVariable.None, False))
                                                    AddLigneNDC("\T60k\-zz\= \T68 = " & GetStringInUnit(kzz(iSegment), Enum_TypeOfVariable.None, False))
                                                End If
                                            Else
                                                If Not MyMember.LateralRestraints.IsContinue Then
                                                    AddLigneNDC(TABW2 & Bloc("LENGTH") & ":\T60L\-cr,y\= \T68 = " & GetStringInUnit(Lcr_y(iSegment), Enum_TypeOfVariable.Length, True))
                                                    SauteLigne()
                                                    AddLigneNDC(TABW2 & Bloc("NCRY") & ":")
                                                    AddLigneNDC("\T60N\-cr,y\= \T68 = " & GetStringInUnit(N_cr_y(iSegment), Enum_TypeOfVariable.Force, True))
                                                    AddLigneNDC(TABW2 & Bloc("NCRT") & ":\T60N\-cr,T\= \T68 = " & GetStringInUnit(N_cr_TF(iSegment), Enum_TypeOfVariable.Force, True))
                                                End If
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\Sm\s\-y\= \T68 = " & GetStringInUnit(mu_y(iSegment), Enum_TypeOfVariable.None, False))
                                                If [Class] <= 2 Then
                                                    SauteLigne()
                                                    AddLigneNDC(TABW2 & Bloc("FACTORS") & " C\-ij\= :\T60C\-yz\= \T68 = " & GetStringInUnit(Cyz(iSegment), Enum_TypeOfVariable.None, False))
                                                    AddLigneNDC("\T60C\-zz\= \T68 = " & GetStringInUnit(Czz(iSegment), Enum_TypeOfVariable.None, False))
                                                End If
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & ":\T60C\-mz\= \T68 = " & GetStringInUnit(Cmz(iSegment), Enum_TypeOfVariable.None, False))
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & ":\T60k\-yz\= \T68 = " & GetStringInUnit(kyz(iSegment), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60k\-zz\= \T68 = " & GetStringInUnit(kzz(iSegment), Enum_TypeOfVariable.None, False))
                                            End If
                                        ElseIf MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            ' Annex B prints only the equivalent moment and
                                            ' interaction factors.
                                            AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & ":\T60C\-my\= \T68 = " & GetStringInUnit(Cmy(iSegment), Enum_TypeOfVariable.None, False))
                                            AddLigneNDC("\T60C\-mLT\= \T68 = " & GetStringInUnit(CmLT(iSegment), Enum_TypeOfVariable.None, False))
                                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                AddLigneNDC("\T60C\-mz\= \T68 = " & GetStringInUnit(Cmz(iSegment), Enum_TypeOfVariable.None, False))
                                            End If
                                            SauteLigne()
                                            AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & ":\T60k\-yy\= \T68 = " & GetStringInUnit(kyy(iSegment), Enum_TypeOfVariable.None, False))
                                            AddLigneNDC("\T60k\-zy\= \T68 = " & GetStringInUnit(kzy(iSegment), Enum_TypeOfVariable.None, False))
                                            If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                                AddLigneNDC("\T60k\-yz\= \T68 = " & GetStringInUnit(kyz(iSegment), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60k\-zz\= \T68 = " & GetStringInUnit(kzz(iSegment), Enum_TypeOfVariable.None, False))
                                            End If
                                        Else
                                            AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & ":\T60C\-mz\= \T68 = " & GetStringInUnit(Cmz(iSegment), Enum_TypeOfVariable.None, False))
                                            SauteLigne()
                                            AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & ":\T60k\-yz\= \T68 = " & GetStringInUnit(kyz(iSegment), Enum_TypeOfVariable.None, False))
                                            AddLigneNDC("\T60k\-zz\= \T68 = " & GetStringInUnit(kzz(iSegment), Enum_TypeOfVariable.None, False))
                                        End If
                                    End If
                                    SauteLigne()
                                    ' Each segment block ends with both criteria, printing -1 when
                                    ' the segment's interaction was skipped.
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " 6.61 : \T60\SG\s\-bMN1\=\T68" & CriteriaInNDC(BMN1(iSegment)))
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " 6.62 : \T60\SG\s\-bMN2\=\T68" & CriteriaInNDC(BMN2(iSegment)))
                                    iSegment += 1
                                    SauteLigne()
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            '-------------------- Synthesis (every level but None; under Perso only with lULS_Synthesis)
            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso (NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lULS_Synthesis) Then
                ' The synthesis reads GovCrit, ComboForGovCrit and PositionForGovCrit, gathered
                ' over all checked combinations.
                AddTitre(2, Bloc("SYNTHESIS"))
                ' LinesA3CR collects a plain-text summary: one line per criterion, giving its
                ' value, position and combination number, or NO VERIFICATION.
                LinesA3CR.Add("ULS VERIFICATIONS")
                ' Clés de LinesA3CR selon l'axe de flexion : V et M le long de z-z et autour de y-y, ou l'inverse.
                Dim AxeV As String = If(MyMember.BendingAxis <> Enum_BendingAxis.zz, "Z", "Y")
                Dim AxeM As String = If(MyMember.BendingAxis <> Enum_BendingAxis.zz, "Y", "Z")
                AddTitre(3, Bloc("CROSSSECTIONS"))
                ' Slots 0 to 2 are always set by the first checked combination, because their
                ' ratios are never negative.
                AddLigneNDC(TABW2 & Bloc("AXIAL") & " (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(0)).Name & "): \T60\SG\s\-N,max\=\T68" & CriteriaInNDC(GovCrit(0)))
                ' The combination is printed as ULS followed by its zero-based index + 1 in two
                ' digits, so index 2 gives ULS03.
                LinesA3CR.Add("  GAMMAN             = " & GetStringInUnit(GovCrit(0), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(0), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(0) + 1, "00") & ")")
                SauteLigne()
                AddLigneNDC(TABW2 & Bloc("SHEAR") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(1), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(1)).Name & "): ")
                AddLigneNDC("\T60\SG\s\-V,max\=\T68" & CriteriaInNDC(GovCrit(1)))
                LinesA3CR.Add("  GAMMAV" & AxeV & "            = " & GetStringInUnit(GovCrit(1), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(1), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(1) + 1, "00") & ")")
                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                    SauteLigne()
                    AddLigneNDC(TABW2 & Bloc("SHEAR") & " " & Bloc("ALONGYY") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(14), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(14)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-Vy,max\=\T68" & CriteriaInNDC(GovCrit(14)))
                    LinesA3CR.Add("  GAMMAVY            = " & GetStringInUnit(GovCrit(14), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(14), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(14) + 1, "00") & ")")
                End If
                SauteLigne()
                AddLigneNDC(TABW2 & Bloc("MOMENT") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(2), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(2)).Name & "): ")
                AddLigneNDC("\T60\SG\s\-M,max\=\T68" & CriteriaInNDC(GovCrit(2)))
                LinesA3CR.Add("  GAMMAM" & AxeM & "            = " & GetStringInUnit(GovCrit(2), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(2), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(2) + 1, "00") & ")")
                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                    SauteLigne()
                    AddLigneNDC(TABW2 & Bloc("MOMENT") & " " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(13), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(13)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-Mz,max\=\T68" & CriteriaInNDC(GovCrit(13)))
                    LinesA3CR.Add("  GAMMAMZ            = " & GetStringInUnit(GovCrit(13), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(13), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(13) + 1, "00") & ")")
                End If
                SauteLigne()
                ' As on the per-combination sheet, an interaction is marked not verified when the
                ' governing N, M or V ratio exceeds 1.
                If GovCrit(0) <= 1 AndAlso GovCrit(2) <= 1 Then
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(3), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(3)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-MN,max\=\T68" & CriteriaInNDC(GovCrit(3)))
                    ' A bi-axial member labels this line GAMMAMYMZN; other members use GAMMAMYN or
                    ' GAMMAMZN.
                    LinesA3CR.Add("  GAMMAM" & If(MyMember.BendingAxis = Enum_BendingAxis.BiAxial, "YMZN         = ", AxeM & "N           = ") & GetStringInUnit(GovCrit(3), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(3), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(3) + 1, "00") & ")")
                Else
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMN"))
                    ReasonText = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                    If GovCrit(2) > 1 Then
                        ReasonText &= " \SG\s\-M,max\= > 1,"
                    End If
                    If GovCrit(0) > 1 Then
                        ReasonText &= " \SG\s\-N,max\= > 1,"
                    End If
                    ReasonText = ReasonText.Remove(ReasonText.Length - 1, 1)
                    AddLigneNDC("\T20" & ReasonText)
                    ' Summary lines for skipped interactions use fixed keys without the axis
                    ' letter.
                    LinesA3CR.Add("  GAMMAMN            = NO VERIFICATION")
                End If
                SauteLigne()
                If GovCrit(1) <= 1 AndAlso GovCrit(2) <= 1 Then
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMV") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(4), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(4)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-MV,max\=\T68" & CriteriaInNDC(GovCrit(4)))
                    LinesA3CR.Add("  GAMMAM" & AxeM & "V           = " & GetStringInUnit(GovCrit(4), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(4), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(4) + 1, "00") & ")")
                Else
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMV"))
                    ReasonText = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                    If GovCrit(2) > 1 Then
                        ReasonText &= " \SG\s\-M,max\= > 1,"
                    End If
                    If GovCrit(1) > 1 Then
                        ReasonText &= " \SG\s\-V,max\= > 1,"
                    End If
                    ReasonText = ReasonText.Remove(ReasonText.Length - 1, 1)
                    AddLigneNDC("\T20" & ReasonText)
                    LinesA3CR.Add("  GAMMAMV            = NO VERIFICATION")
                End If
                SauteLigne()
                If GovCrit(0) <= 1 AndAlso GovCrit(1) <= 1 AndAlso GovCrit(2) <= 1 Then
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMNV") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(5), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(5)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-MNV,max\=\T68" & CriteriaInNDC(GovCrit(5)))
                    LinesA3CR.Add("  GAMMAM" & If(MyMember.BendingAxis = Enum_BendingAxis.BiAxial, "YMZNV        = ", AxeM & "NV          = ") & GetStringInUnit(GovCrit(5), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(5), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(5) + 1, "00") & ")")
                Else
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMNV"))
                    ReasonText = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                    If GovCrit(2) > 1 Then
                        ReasonText &= " \SG\s\-M,max\= > 1,"
                    End If
                    If GovCrit(0) > 1 Then
                        ReasonText &= " \SG\s\-N,max\= > 1,"
                    End If
                    If GovCrit(1) > 1 Then
                        ReasonText &= " \SG\s\-V,max\= > 1,"
                    End If
                    ReasonText = ReasonText.Remove(ReasonText.Length - 1, 1)
                    AddLigneNDC("\T20" & ReasonText)
                    LinesA3CR.Add("  GAMMAMNV           = NO VERIFICATION")
                End If
                SauteLigne()

                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    AddTitre(3, Bloc("WEBRESISTANCE"))
                    ' Same zero-shear test as on the per-combination sheet.
                    If VEdMax <= 0.000001 Then
                        AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " (V\-Ed\= = 0)")
                        LinesA3CR.Add("  GAMMAVB            = NO VERIFICATION")
                    ElseIf lSectionI AndAlso MySection.c_tw() > 72 * epsilon / MyMember.ECFactors.Eta Then
                        AddLigneNDC(TABW2 & Bloc("WEBBUCKLING") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(6), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(6)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-Vb,max\= \T68" & CriteriaInNDC(GovCrit(6)))
                        LinesA3CR.Add("  GAMMAVB            = " & GetStringInUnit(GovCrit(6), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(6), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(6) + 1, "00") & ")")
                        SauteLigne()
                        If GovCrit(7) <= 0.000001 Then
                            AddLigneNDC(TABW2 & Bloc("WEBINTERACTION") & ":\T60" & Bloc("NOVERIFICATION"))
                            LinesA3CR.Add("  GAMMAMNVB          = NO VERIFICATION")
                        Else
                            AddLigneNDC(TABW2 & Bloc("WEBBUCKLING") & " - " & Bloc("WEBINTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(PositionForGovCrit(7), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(7)).Name & "):")
                            AddLigneNDC("\T60\SG\s\-MNVb,max\= \T68" & CriteriaInNDC(GovCrit(7)))
                            LinesA3CR.Add("  GAMMAMNVB          = " & GetStringInUnit(GovCrit(7), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(PositionForGovCrit(7), Enum_TypeOfVariable.None) & " m, ULS" & Format(ComboForGovCrit(7) + 1, "00") & ")")
                        End If
                    Else
                        AddLigneNDC(TABW2 & Bloc("WEBBUCKLING") & ":\T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMAVB            = NO VERIFICATION")
                    End If
                End If
                SauteLigne()

                AddTitre(3, Bloc("MEMBERRESISTANCE"))
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' Slot 8 at or below 0 means no positive in-plane buckling ratio was found in
                    ' any combination.
                    If GovCrit(8) <= 0 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & ":\T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMABY            = NO VERIFICATION")
                    Else
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & " (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(8)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-by\=\T68" & CriteriaInNDC(GovCrit(8)))
                        ' In-plane buckling has no position, so only the combination is given.
                        LinesA3CR.Add("  GAMMABY            = " & GetStringInUnit(GovCrit(8), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(8) + 1, "00") & ")")
                    End If
                    SauteLigne()
                    ' Exactly two restraint positions mean a single segment, so no segment
                    ' number is printed.
                    If MyMember.LateralRestraints.IsContinue OrElse GovCrit(9) <= 0 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & ": \T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMABZ            = NO VERIFICATION")
                    ElseIf MyMember.LateralRestraints.xSections.Count = 2 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(9)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-bz,max\=\T68" & CriteriaInNDC(GovCrit(9)))
                        LinesA3CR.Add("  GAMMABZ            = " & GetStringInUnit(GovCrit(9), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(9) + 1, "00") & ")")
                    Else
                        ' The segment number is the stored segment index + 1.
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCrit(9)) + 1) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(9)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-bz,max\=\T68" & CriteriaInNDC(GovCrit(9)))
                        LinesA3CR.Add("  GAMMABZ            = " & GetStringInUnit(GovCrit(9), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(9) + 1, "00") & ")")
                    End If
                Else
                    If GovCrit(8) <= 0 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & ": \T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMABZ            = NO VERIFICATION")
                    Else
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(8)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-bz\=\T68" & CriteriaInNDC(GovCrit(8)))
                        LinesA3CR.Add("  GAMMABZ            = " & GetStringInUnit(GovCrit(8), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(8) + 1, "00") & ")")
                    End If
                    SauteLigne()
                    If MyMember.LateralRestraints.IsContinue OrElse GovCrit(9) <= 0 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & ":\T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMABY            = NO VERIFICATION")
                    ElseIf MyMember.LateralRestraints.xSections.Count = 2 Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & " (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(9)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-by,max\=\T68" & CriteriaInNDC(GovCrit(9)))
                        LinesA3CR.Add("  GAMMABY            = " & GetStringInUnit(GovCrit(9), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(9) + 1, "00") & ")")
                    Else
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCrit(9)) + 1) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(9)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-by,max\=\T68" & CriteriaInNDC(GovCrit(9)))
                        LinesA3CR.Add("  GAMMABY            = " & GetStringInUnit(GovCrit(9), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(9) + 1, "00") & ")")
                    End If
                End If
                SauteLigne()

                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' Lateral-torsional buckling is summarised only for a y-y or bi-axial member.
                    If MyMember.LateralRestraints.IsContinue Then
                        AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & ": \T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMALT            = NO VERIFICATION")
                    ElseIf GovCrit(10) <= 0 Then
                        AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & ":\T60" & Bloc("NOVERIFICATION"))
                        LinesA3CR.Add("  GAMMALT            = NO VERIFICATION")
                    ElseIf MyMember.LateralRestraints.xSections.Count = 2 Then
                        AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & " (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(10)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-LT,max\=\T68" & CriteriaInNDC(GovCrit(10)))
                        LinesA3CR.Add("  GAMMALT            = " & GetStringInUnit(GovCrit(10), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(10) + 1, "00") & ")")
                    Else
                        AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCrit(10)) + 1) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(10)).Name & "): ")
                        AddLigneNDC("\T60\SG\s\-LT,max\=\T68" & CriteriaInNDC(GovCrit(10)))
                        LinesA3CR.Add("  GAMMALT            = " & GetStringInUnit(GovCrit(10), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(10) + 1, "00") & ")")
                    End If
                End If
                SauteLigne()

                ' Any combination with an exceeded critical load marks the member unstable
                ' here.
                If NcrTExceededOnce OrElse NcrYExceededOnce OrElse NcrZExceededOnce Then
                    AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & ":\T60" & Bloc("INSTABLE"))
                    LinesA3CR.Add("  GAMMABMN           = UNSTABLE")
                ElseIf GovCrit(11) <= 0 Then
                    AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & ":\T60" & Bloc("NOVERIFICATION"))
                    LinesA3CR.Add("  GAMMABMN           = NO VERIFICATION")
                ElseIf MyMember.LateralRestraints.IsContinue OrElse MyMember.LateralRestraints.xSections.Count = 2 Then
                    AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & " 6.61 (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(11)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-bMN1,max\=\T68" & CriteriaInNDC(GovCrit(11)))
                    LinesA3CR.Add("  GAMMABMN1          = " & GetStringInUnit(GovCrit(11), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(11) + 1, "00") & ")")
                    AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & " 6.62 (Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(12)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-bMN2,max\=\T68" & CriteriaInNDC(GovCrit(12)))
                    LinesA3CR.Add("  GAMMABMN2          = " & GetStringInUnit(GovCrit(12), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(12) + 1, "00") & ")")
                Else
                    AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & " 6.61 (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCrit(11)) + 1) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(11)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-bMN1,max\=\T68" & CriteriaInNDC(GovCrit(11)))
                    LinesA3CR.Add("  GAMMABMN1          = " & GetStringInUnit(GovCrit(11), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(11) + 1, "00") & ")")
                    AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & " 6.62 (" & Bloc("SEGMENT") & " " & CStr(CInt(PositionForGovCrit(12)) + 1) & ", Comb. " & MyMember.CombinaisonsELU(ComboForGovCrit(12)).Name & "): ")
                    AddLigneNDC("\T60\SG\s\-bMN2,max\=\T68" & CriteriaInNDC(GovCrit(12)))
                    LinesA3CR.Add("  GAMMABMN2          = " & GetStringInUnit(GovCrit(12), Enum_TypeOfVariable.None) & " (ULS" & Format(ComboForGovCrit(12) + 1, "00") & ")")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Plastic moment of a hollow section under NEd about the member's bending axis (about z-z with
    ''' lAxisZ, the z-z part of a bi-axial member), at the yield strength fyd (reduced by the caller
    ''' for shear). SHS / RHS: EN 1993-1-1 (6.39) / (6.40), Mpl (1 - n) / (1 - 0.5 a) with
    ''' a = (A - 2 b t) / A ≤ 0.5, b the wall width across the bending plane; CHS: the linear N-M
    ''' interaction of the fire check.
    ''' </summary>
    Private Function MplN_HS(MyMember As cls_Member, MySection As cls_Section, fyd As Double, NEd As Double, Optional lAxisZ As Boolean = False) As Double
        ' nRatio is |NEd| over the squash load at fyd, so tension and compression reduce the
        ' moment alike.
        Dim nRatio As Double = Abs(NEd) / (MySection.Area() * fyd)
        Select Case MySection.TypeOfProfile
            ' CHS: linear reduction, floored at 0. Example: nRatio = 0.3 gives 0.7·Wply·fyd.
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return MySection.Wply() * fyd * Max(1 - nRatio, 0.0)
            Case Else
                ' Wply about y-y uses the wall width B. The z-z case, for a z-z member or when
                ' lAxisZ is set, uses Wplz with H_HS.
                If MyMember.BendingAxis <> Enum_BendingAxis.zz AndAlso Not lAxisZ Then
                    ' Example: A = 0.004, B = 0.1 and t = 0.005 give a = 0.75, capped at 0.5. With
                    ' nRatio = 0.3 the factor is 0.7 / 0.75 ≈ 0.933. Min and Max keep the factor
                    ' between 0 and 1.
                    Return MySection.Wply() * fyd * Max(Min((1 - nRatio) / (1 - 0.5 * Min((MySection.Area() - 2 * MySection.B * MySection.t) / MySection.Area(), 0.5)), 1), 0.0)
                End If
                ' Same form about z-z, with the wall depth H_HS in the web-share term.
                Return MySection.Wplz() * fyd * Max(Min((1 - nRatio) / (1 - 0.5 * Min((MySection.Area() - 2 * MySection.H_HS() * MySection.t) / MySection.Area(), 0.5)), 1), 0.0)
        End Select
    End Function

#End Region

End Module
