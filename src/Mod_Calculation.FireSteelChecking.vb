Imports A3C
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.FileIO

    Partial Module Mod_Calculation

#Region "Elastic Verifications"

#Region "ULS Member Elastic Checking"

        Public Sub FLSsteelChecking(I As Integer, i_option As Integer, i_val As Double, maxval As Integer,
                                    MyMember As cls_Member, MySection As cls_Section, MyFire As cls_Fire, dlamb As Double,
                                    Temp_crit As Double, TempF As Double, ByRef CombFireSatisfied As Boolean,
                                    NiveauNDC As Enum_NiveauDetailNDC, ByRef FireSatisfied As Boolean,
                                    ByRef GammaFLS() As Double,
                                    i_comb1 As Integer, j_comb As Integer, ByRef thick() As Double, ByRef TempA() As Double,
                                    ByRef indcombFLS() As Integer, ByRef xsection() As Double, nbpointsth As Integer,
                                    MaxThickness As Double, NewLine As Boolean, Thickness_CommercialProduct As Single)

            ' Rule and i_ThicknessLoad decide how i_val is read: a protection thickness under
            ' Rule, a duration in minutes under Thickness_Dimensions_Load. Both are false for any
            ' other option.
            Dim Rule As Boolean = MyFire.Options = Enum_FireDesignOptions.Resistance
            Dim i_ThicknessLoad As Boolean = MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load
            Dim gammafi As strucCoefficientsPartiels                    'coefficients partiels
            Dim fya20 As Double                                         'limite d'élasticité à 20 °C
            ' Set once just below to 0 or 1, and constant for the whole call.
            Dim i_RV As Integer
            Dim kyTheta As Double                                       'facteur de réduction k,y,θ
            Dim kp02Theta As Double                                     'facteur de réduction k,p0.2,θ
            Dim kETheta As Double                                       'facteur de réduction k,E,θ
            Dim epsilon As Double, reducedEps As Double, epsY As Double
            Dim Aeff As Double
            Dim WeffYCom As Double, WeffYTen As Double, WeffZCom As Double, WeffZTen As Double
            Dim lambdaW As Double, chiW As Double, VbwRd As Double
            Dim LcMem As Double
            Dim flagcont As Boolean, KeyPointsRestraints As Boolean, Flag As Boolean
            Dim LfySeg() As Double, LfzSeg() As Double, Lfy As Double, Lfz As Double
            Dim Ncry() As Double, Ncrz() As Double, NcrTSeg() As Double, NcrT As Double
            Dim lambdaYSeg() As Double, lambdaBarYSeg() As Double, lambdaBarYThetaSeg() As Double
            Dim lambdaZSeg() As Double, lambdaBarZSeg() As Double, lambdaBarZThetaSeg() As Double
            Dim lambdaY As Double, lambdaBarY As Double, lambdaBarYTheta As Double
            Dim lambdaZ As Double, lambdaBarZ As Double, lambdaBarZTheta As Double
            Dim yCurve As Enum_BucklingCurves, zCurve As Enum_BucklingCurves, LTCurve As Enum_BucklingCurves
            Dim phiLT() As Double, chiLT() As Double, phiYSeg() As Double, phiZSeg() As Double
            Dim chiYSeg() As Double, chiZSeg() As Double, chiMinSeg() As Double
            Dim Mcr() As Double, C1() As Double, C2() As Double, lambdaLT() As Double, lambdaLTTheta() As Double
            Dim Classe4LTB As Double, flx As Double
            Dim psiSeg() As Double, auxLT1() As Double, auxLT2() As Double
            Dim muY() As Double, muZ() As Double, muLT() As Double
            Dim WplWelY As Double, WplWelZ As Double, aLT As Double
            Dim Cmy0 As Double, Cmz0 As Double
            Dim betaMy() As Double, betaMLT() As Double, kY() As Double, kZ() As Double, kLT() As Double
            Dim aux1() As Double, aux2() As Double, aux3() As Double, aux4() As Double
            Dim Cmy() As Double, Cmz() As Double, CmLT() As Double
            Dim kyy() As Double, kyz() As Double, kzy() As Double, kzz() As Double
            Dim NTInstable As Boolean, NyInstable As Boolean, NzInstable As Boolean
            Dim StringDLF As String
            Dim i_K As Integer
            Dim LCase As cls_LoadCase
            Dim ratioN() As Double, ratioV() As Double, ratioM() As Double, ratioMN() As Double, ratioMV() As Double
            Dim ratioBuck() As Double, ratioLT() As Double, ratioMN1() As Double, ratioMN2() As Double
            Dim N_Ed As Double, Vmax As Double, Mmax As Double, MAY As Double, MAZ As Double
            Dim n_res As Integer, n_resp As Integer, lindex As Integer, Lindex2 As Integer
            Dim I_case As Short, ClassWebfi As Short, ClassFlangefi As Short
            Dim alphaTheta As Double, alphaY As Double, alphaZ As Double, alphaLT As Double
            Dim NplRd As Double, NplfiRd As Double
            Dim VplRd As Double
            Dim Vpl_fi_Rd As Object
            Dim McRd As Double, McfiRd As Double
            Dim kappa1 As Double, kappa2 As Double
            Dim phiY As Double, phiZ As Double, chiY As Double, chiZ As Double, chiMin As Double
            Dim indexMinY As Integer, indexMinZ As Integer
            Dim NbfiRd As Double, ratioNpl As Double
            Dim Mref As Double, Psi As Double, wMax As Double
            Dim Me_Ed As Double, VEdMax As Double, rho As Double, MVRd As Double, MVfiRd As Double
            Dim AtRestraint As Boolean
            Dim WorW As Double, MmeryfiEd As Double, MbfiRd As Double
            Dim McrNA As Double, lambdaLT0 As Double, lambdaLT0Lim As Double, CmLT0 As Double, CmLTseg As Double
            Dim maxLambda As Double, wDiff As Double
            Dim iSec As Integer, iCrit As Integer, iCoef As Integer, iSeg As Integer, j As Integer, jCol As Integer
            ' iErrLTB, sErrLTB and McrRatioLTB are set by the LTBeamN call at the first section
            ' and keep their values for the rest of this call.
            Dim iError As Integer, iErrLTB As Integer, sErrLTB As String = String.Empty, McrRatioLTB As Double

            ' Supplies GammaM0, GammaM1 and GammaMfi_steel. It is assigned again, with the same
            ' source, before the combination's own checks.
            gammafi = MyMember.Gamma
            ' Yield strength at 20 °C, the section's steel value (lower of flange and web).
            fya20 = MySection.LimiteFy()
            ' i_RV = 0 selects recommended values and 1 national-annex values, and it is passed to
            ' every FacteurReductionTemp call. With a class 4 section, i_RV = 1 also switches to
            ' the alternative formulation below.
            If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
                i_RV = 0
            Else
                i_RV = 1
            End If
            ' The first argument 1 gives k,y,θ, 2 gives k,E,θ and 3 gives k,p0.2,θ, matching the
            ' declarations. All three are read again for each combination below.
            kyTheta = FacteurReductionTemp(1, TempF, i_RV)
            kp02Theta = FacteurReductionTemp(3, TempF, i_RV)
            ' For example, fya20 = 235000 gives epsilon = 1, and fya20 = 355000 gives about 0.814.
            epsilon = Sqrt(235000 / fya20)
            reducedEps = 0.85 * epsilon
            ' Effective properties are computed once per call, whatever the class turns out to be.
            ' They are read only when a combination classifies the section as class 4: for NplRd
            ' under compression, McRd, the buckling resistances, the lateral-torsional modulus and
            ' the printout.
            Aeff = MySection.AireEfficace(4, 4, epsilon)
            ' WeffYCom and WeffYTen get their values only through this call's last two arguments.
            ' The zz call below does the same for WeffZCom and WeffZTen.
            MySection.ModuleEfficace_yy(4, 4, epsilon, WeffYCom, WeffYTen)
            MySection.ModuleEfficace_zz(4, 4, epsilon, WeffZCom, WeffZTen)
            ' The smaller modulus is taken so that the more highly stressed fibre governs class 4
            ' bending.
            Dim WeffY As Double = Min(WeffYCom, WeffYTen)
            Dim WeffZ As Double = Min(WeffZCom, WeffZTen)
            ' Slots 0 to 8 hold, in order: axial, shear, moment, M+N, M+V, flexural buckling,
            ' lateral-torsional buckling and the two N-M buckling ratios. Slots 9 to 12 are never
            ' written here and stay at -1. MaxCrit holds an abscissa for slots 0 to 4 and a
            ' segment index for slots 6 to 8. Slot 5 keeps position 0.
            Dim Criterium(12) As Double                                 'Critère
            Dim MaxCrit(12) As Double                                   'position du critère maximum
            ' Web slenderness for shear buckling. With hw/tw = 60 and epsilon = 1, lambdaW ≈ 0.69,
            ' below 0.83, so chiW = Eta. At hw/tw = 100, lambdaW ≈ 1.16 and chiW ≈ 0.72.
            lambdaW = MySection.Hw() / (86.4 * MySection.Tw * epsilon)
            If lambdaW < 0.83 Then
                chiW = MyMember.ECFactors.Eta
            Else
                chiW = 0.83 / lambdaW
            End If
            VbwRd = chiW * fya20 * MySection.Hw() * MySection.Tw / (Sqrt(3) * gammafi.GammaM1)
            ' Simply supported members use the user's buckling coefficient. Every other support
            ' type takes twice the member length, so a 4 m member gives 8 m.
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                LcMem = MyMember.Length * MyFire.BucklingLengthCoef
            Else
                LcMem = MyMember.Length * 2
            End If

            ' These three flags are mutually exclusive, and exactly one is true. flagcont means a
            ' continuously restrained member with intermediate restraints enabled.
            ' KeyPointsRestraints means more than two discrete restraint points. Flag covers
            ' everything else: only the two end points, or intermediate restraints switched off.
            ' Each per-segment array below has one entry in the flagcont and Flag cases, and one
            ' per segment otherwise.
            flagcont = MyMember.LateralRestraints.IsContinue AndAlso MyFire.lIntermediateRestraints
            KeyPointsRestraints = Not flagcont AndAlso MyMember.LateralRestraints.xSections.Count > 2 AndAlso MyFire.lIntermediateRestraints
            Flag = Not flagcont AndAlso Not KeyPointsRestraints

            'π².E = 2072616924.2287652
            If flagcont OrElse Flag Then
                'cas d'une barre sans point intermédiaire
                ReDim LfySeg(0), LfzSeg(0), Ncry(0), Ncrz(0)
                ' Under continuous restraint the restrained axis gets a 1e-6 length, which makes
                ' its Euler force so large that it never governs. In the Flag case both axes take
                ' LcMem.
                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    Lfy = LcMem
                    ' For example, Iyy = 1e-4 and Lfy = 8 give Ncry(0) ≈ 207262 / 64 ≈ 3238.
                    Ncry(0) = 2072616924.2287652 * MySection.Iyy() / Lfy ^ 2
                    If flagcont Then
                        Lfz = 0.000001
                    Else
                        Lfz = LcMem
                    End If
                    ' Under flagcont, Lfz = 1e-6 gives Lfz² = 1e-12, so Ncrz(0) is about 2e21
                    ' times Izz and no real N_Ed reaches it.
                    Ncrz(0) = 2072616924.2287652 * MySection.Izz() / Lfz ^ 2
                Else
                    If flagcont Then
                        Lfy = 0.000001
                    Else
                        Lfy = LcMem
                    End If
                    ' Mirror of the yy branch. Here the z axis is the bending axis and always
                    ' takes LcMem, while the y axis gets the 1e-6 length under continuous
                    ' restraint.
                    Ncry(0) = 2072616924.2287652 * MySection.Iyy() / Lfy ^ 2
                    Lfz = LcMem
                    Ncrz(0) = 2072616924.2287652 * MySection.Izz() / Lfz ^ 2
                End If
                ReDim lambdaYSeg(0)
                lambdaYSeg(0) = LfySeg(0) / MySection.iy()
                ReDim lambdaBarYSeg(0), lambdaBarYThetaSeg(0), lambdaZSeg(0)
                lambdaZSeg(0) = LfzSeg(0) / MySection.iz()
                ReDim lambdaBarZSeg(0), lambdaBarZThetaSeg(0)
            Else
                ' With n restraint points there are n-1 segments, indexed 0 to n-2. For example,
                ' restraints at 0, 2 and 5 m give segments of 2 m and 3 m. Entry 0 starts at the
                ' full-member length, and the per-segment loops below overwrite the axis they
                ' segment.
                ReDim LfySeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaYSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaBarYSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaBarYThetaSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim Ncry(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim LfzSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaZSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaBarZSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaBarZThetaSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim Ncrz(MyMember.LateralRestraints.xSections.Count - 2)
                LfySeg(0) = LcMem
                LfzSeg(0) = LcMem
                Lfy = LfySeg(0)
                Lfz = LfzSeg(0)
                ' Entry 0 of Ncry and Ncrz is the whole-member Euler force on LcMem. NyInstable,
                ' muY(0), Cmy0, CmLT0 and kyy keep reading entry 0. The per-segment loops
                ' overwrite the entries of the segmented out-of-plane axis, entry 0 included.
                Ncry(0) = 2072616924.2287652 * MySection.Iyy() / LfySeg(0) ^ 2
                Ncrz(0) = 2072616924.2287652 * MySection.Izz() / LfzSeg(0) ^ 2
            End If

            'courbes de flambement
            yCurve = BucklingCurves_yy(MySection)
            ' The curves depend only on the section, and LTCurve also on the BucklingM option.
            ' Their imperfection factors are used only on the class 4 national-annex path. The
            ' name of LTCurve is also printed in the lateral-torsional part of the note.
            zCurve = BucklingCurves_zz(MySection)
            LTCurve = LateralTorsionalBuckling(MyMember.ECFactors.BucklingM, MySection)

            If flagcont OrElse Flag Then
                ' ReDim without Preserve zero-fills, so lambdaBarYThetaSeg and lambdaBarZThetaSeg,
                ' already sized above, start again from 0 here. Every array sized in these blocks
                ' begins with all entries at 0.
                ReDim phiLT(0), chiLT(0), lambdaBarYThetaSeg(0), lambdaBarZThetaSeg(0), phiYSeg(0), phiZSeg(0), chiYSeg(0), chiZSeg(0), chiMinSeg(0)
            Else
                ReDim phiLT(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim chiLT(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaBarYThetaSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaBarZThetaSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim phiYSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim phiZSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim chiYSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim chiZSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim chiMinSeg(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim Mcr(0), C1(0), C2(0), lambdaLT(0), lambdaLTTheta(0)
            Else
                ReDim Mcr(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim C1(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim C2(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaLT(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim lambdaLTTheta(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            Classe4LTB = 0.4
            flx = 0.75
            If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.NationalAnnexe Then
                flx = 1.0
                If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                    Classe4LTB = 0.2
                ElseIf MySection.Gamme = "PRS" Then
                    Classe4LTB = 0.3 * MySection.Bf / MySection.Ht
                Else
                    Classe4LTB = 0.2 + 0.1 * MySection.Bf / MySection.Ht
                End If
            End If
            If flagcont OrElse Flag Then
                ReDim psiSeg(0), auxLT1(0), auxLT2(0)
            Else
                ReDim psiSeg(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim auxLT1(MyMember.LateralRestraints.xSections.Count - 2)
                ReDim auxLT2(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            ' This block and the ones after it give each factor array one slot without discrete
            ' restraints, and one slot per segment (Count - 1 slots) with them. n_res in the
            ' section loop never goes past these bounds.
            If flagcont OrElse Flag Then
                ReDim muY(0)
            Else
                ReDim muY(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim muZ(0)
            Else
                ReDim muZ(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim muLT(0)
            Else
                ReDim muLT(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            ' Under continuous restraint NcrT keeps this value, because the torsional terms are
            ' skipped. In the other cases it is recomputed per segment before use.
            If flagcont OrElse Flag Then
                ReDim NcrTSeg(0)
                NcrT = 1000000.0
                NcrTSeg(0) = 1000000.0
            Else
                ReDim NcrTSeg(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            WplWelY = Min(MySection.Wply() / MySection.Wely(), 1.5)
            WplWelZ = Min(MySection.Wplz() / MySection.Welz(), 1.5)
            ' The floor at 0 keeps the Cmy and CmLT weighting from going negative. For example,
            ' It/Iyy = 0.002 gives aLT = 0.998.
            aLT = Max(1 - MySection.It() / MySection.Iyy(), 0)
            ' Cmz0 stays 1.0 unless zz bending under compression on the class 4 national-annex
            ' path sets it below.
            Cmz0 = 1.0
            ' betaMy(0) may be set at member level before the section loop. The section loop then
            ' writes betaMy(n_res) for compressed members with bending.
            If flagcont OrElse Flag Then
                ReDim betaMy(0)
            Else
                ReDim betaMy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim betaMLT(0)
            Else
                ReDim betaMLT(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kY(0)
            Else
                ReDim kY(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kZ(0)
            Else
                ReDim kZ(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim aux1(0)
            Else
                ReDim aux1(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim aux2(0)
            Else
                ReDim aux2(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim aux3(0)
            Else
                ReDim aux3(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim aux4(0)
            Else
                ReDim aux4(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim Cmy(0)
            Else
                ReDim Cmy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim Cmz(0)
            Else
                ReDim Cmz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim CmLT(0)
            Else
                ReDim CmLT(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kyy(0)
            Else
                ReDim kyy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kyz(0)
            Else
                ReDim kyz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kzy(0)
            Else
                ReDim kzy(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kzz(0)
            Else
                ReDim kzz(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            If flagcont OrElse Flag Then
                ReDim kLT(0)
            Else
                ReDim kLT(MyMember.LateralRestraints.xSections.Count - 2)
            End If
            ' These flags are reset on every call. The synthesis at the last combination reads
            ' them, so it reports the instability found for that last combination only.
            NzInstable = False
            NyInstable = False
            NTInstable = False
            ' The label is only built, and only printed, at the intermediate or detailed level.
            StringDLF = String.Empty
            i_K = 0
            ' LCase is only used inside the IsChecked branch, so it stays Nothing for an unchecked
            ' combination without being read.
            LCase = Nothing

            ' Unchecked combinations skip every calculation and the note. CombFireSatisfied then
            ' keeps the value the caller passed in for the merges at the end.
            If MyMember.CombinaisonsELF(I).IsChecked Then
                ' Stored per combination so the synthesis can print the value and temperature of
                ' whichever combination governs the axial criterion.
                thick(I) = i_val
                TempA(I) = TempF
                CombFireSatisfied = True
                ' Each combination carries its own load case. The member's sections, internal
                ' forces and deflections are rebuilt on it in every call.
                LCase = MyMember.CombinaisonsELF(I).LoadCase
                ' These three calls run before anything below reads xSections, MEd, VEd, w or the
                ' force envelopes from LCase.
                LCase.SectionsDefinition(MyMember) 'définition des sections
                LCase.InternalForces(MyMember)     'définition des efforts internes
                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' The deflections use the bending stiffness of the bending axis: E·Iyy for yy
                    ' and E·Izz for zz. The Cm factors later read these deflections for the
                    ' current load case.
                    LCase.Deflections(MyMember, MySection.Iyy() * EYOUNG)
                Else
                    LCase.Deflections(MyMember, MySection.Izz() * EYOUNG)
                End If
                i_K += 1
                ' Ratios start at -1, so a section or segment that is never evaluated passes every
                ' "<= 1" test and never exceeds a real ratio. The last four arrays are indexed by
                ' segment number below.
                ReDim ratioN(LCase.xSections.Count - 1)
                ReDim ratioV(LCase.xSections.Count - 1)
                ReDim ratioM(LCase.xSections.Count - 1)
                ReDim ratioMN(LCase.xSections.Count - 1)
                ReDim ratioMV(LCase.xSections.Count - 1)
                ReDim ratioBuck(LCase.xSections.Count - 1)
                ReDim ratioLT(LCase.xSections.Count - 1)
                ReDim ratioMN1(LCase.xSections.Count - 1)
                ReDim ratioMN2(LCase.xSections.Count - 1)

                For iSec = 0 To LCase.xSections.Count - 1
                    ratioN(iSec) = -1.0
                    ratioV(iSec) = -1.0
                    ratioM(iSec) = -1.0
                    ratioMN(iSec) = -1.0
                    ratioMV(iSec) = -1.0
                    ratioBuck(iSec) = -1.0
                    ratioLT(iSec) = -1.0
                    ratioMN1(iSec) = -1.0
                    ratioMN2(iSec) = -1.0
                Next
                ' Criterium starts at -1 so that any real ratio of zero or more replaces it.
                For iCrit = 0 To 12
                    Criterium(iCrit) = -1.0
                    MaxCrit(iCrit) = 0.0
                Next
                ' Builds the combination label from the factors coefELF gives (a generated
                ' combination's psi factors). Coefficient 0 belongs to G. The basic live load
                ' comes next, then every other non-zero coefficient, and a factor that formats to
                ' 1.00 is left out. For example, coefficients 1.00 and 1.50 with BasicLiveLoad = 1
                ' give "Name = G+1.50" followed by load case 1's Notation.
                If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Or NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                    StringDLF = MyMember.CombinaisonsELF(I).Name & " = "
                    ' The test compares two-decimal strings, so a factor of 0.999 formats as 1.00
                    ' and is left out just like an exact 1.
                    If Format(coefELF(MyMember, MyMember.CombinaisonsELF(I), 0), "0.00") <> Format(1, "0.00") Then
                        StringDLF &= GetStringInUnit(coefELF(MyMember, MyMember.CombinaisonsELF(I), 0), Enum_TypeOfVariable.None, False)
                    End If
                    StringDLF &= "G"
                    ' An upper bound above 0 means the combination has at least one coefficient
                    ' after the G slot. A combination with only permanent load prints just its G
                    ' part.
                    If MyMember.CombinaisonsELF(I).Coefficients.GetUpperBound(0) > 0 Then
                        If Abs(coefELF(MyMember, MyMember.CombinaisonsELF(I), MyMember.CombinaisonsELF(I).BasicLiveLoad)) > 0.0# Then
                            StringDLF &= "+"
                            If Format(coefELF(MyMember, MyMember.CombinaisonsELF(I), MyMember.CombinaisonsELF(I).BasicLiveLoad), "0.00") <> Format(1, "0.00") Then
                                StringDLF &= Format(coefELF(MyMember, MyMember.CombinaisonsELF(I), MyMember.CombinaisonsELF(I).BasicLiveLoad), "0.00")
                            End If
                            StringDLF &= MyMember.LoadCases(MyMember.CombinaisonsELF(I).BasicLiveLoad).Notation
                        End If

                        ' The loop starts at 1 and skips BasicLiveLoad, which was written just
                        ' above, so each non-zero variable load appears once. Zero coefficients
                        ' are left out entirely.
                        For iCoef = 1 To MyMember.CombinaisonsELF(I).Coefficients.GetUpperBound(0)
                            If Not iCoef = MyMember.CombinaisonsELF(I).BasicLiveLoad And Abs(coefELF(MyMember, MyMember.CombinaisonsELF(I), iCoef)) > 0 Then
                                StringDLF &= "+"
                                If Format(coefELF(MyMember, MyMember.CombinaisonsELF(I), iCoef), "0.00") <> Format(1, "0.00") Then
                                    StringDLF &= Format(coefELF(MyMember, MyMember.CombinaisonsELF(I), iCoef), "0.00")
                                End If
                                StringDLF &= MyMember.LoadCases(iCoef).Notation
                            End If
                        Next

                    End If

                    If i_K > 1 AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then SautePage()

                End If
                '-----------------------------------
                'effort axial
                '-----------------------------------
                N_Ed = LCase.AxialForce
                ' These are absolute envelopes. The sign is dropped here but kept per section in
                ' LCase.MEd.
                Vmax = Max(Abs(LCase.Vmax), Abs(LCase.Vmin))
                ' For example, Mmax = 40 and Mmin = -55 give 55. This envelope feeds the
                ' classification and the member-level Cm factors, and it is the starting value of
                ' the segment moment in the section loop.
                Mmax = Max(Abs(LCase.Mmax), Abs(LCase.Mmin))
                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    MAY = Mmax : MAZ = 0
                Else
                    MAZ = Mmax : MAY = 0
                End If
                gammafi = MyMember.Gamma
                ' n_res is the current segment index in the section loop. It restarts at 0 for
                ' each combination, and the print walk further down resets it again.
                n_res = 0
                ' The class depends on this combination's N_Ed and Mmax, so it is recomputed for
                ' every combination.
                ClassifySectionfi(MyMember, MyMember.BendingAxis, N_Ed, Mmax, MySection, ClassWebfi, ClassFlangefi)
                ' I_case takes the worse of the web and flange classes, so a class 3 web with a
                ' class 1 flange gives 3. Every class test below (< 3, < 4, = 4) reads this value.
                ' Positive N_Ed is treated as compression and negative as tension throughout.
                I_case = Max(ClassWebfi, ClassFlangefi)
                ' kETheta is read only here, once per combination. It divides kyTheta or kp02Theta
                ' in every elevated-temperature slenderness, and it is also printed in the note.
                kETheta = FacteurReductionTemp(2, TempF, i_RV)
                ' Two formulations run through the rest of the routine. Classes 1 to 3, or any
                ' class with recommended values, use alphaTheta = 0.65·epsilon on every axis and
                ' phi without the 0.2 plateau. For example, epsilon = 0.814 gives alpha = 0.529.
                ' Class 4 with national-annex values uses the buckling-curve imperfection factors,
                ' phi with (lambda - 0.2), and Cm-based interaction factors. Every I_case/i_RV
                ' test below repeats this split.
                If I_case < 4 OrElse i_RV = 0 Then
                    ' Reading kyTheta and kp02Theta again here gives the same values as at the top
                    ' of the routine, because TempF and i_RV do not change within the call.
                    kyTheta = FacteurReductionTemp(1, TempF, i_RV)
                    kp02Theta = FacteurReductionTemp(3, TempF, i_RV)
                    alphaTheta = 0.65 * epsilon
                    alphaY = alphaTheta : alphaZ = alphaTheta : alphaLT = alphaTheta
                Else
                    ' kyTheta is not read again on this path. It keeps the value from the top of
                    ' the call, which used the same TempF and i_RV, and the segment slenderness in
                    ' the section loop still uses it.
                    kp02Theta = FacteurReductionTemp(3, TempF, i_RV)
                    alphaY = ImperfectionFactor(yCurve)
                    alphaZ = ImperfectionFactor(zCurve)
                    alphaLT = ImperfectionFactor(LTCurve)
                End If
                ' The effective area is used only for a class 4 section with zero or compressive
                ' force. Tension always uses the gross area. NplfiRd is recomputed for every
                ' section in the loop below.
                If N_Ed >= 0.0 Then
                    If I_case < 4 Then
                        ' For example, Area = 0.01 and fya20 = 235000 with GammaM0 = 1.0 give
                        ' NplRd = 2350.
                        NplRd = MySection.Area() * fya20 / gammafi.GammaM0
                    Else
                        ' Only class 4 under compression uses Aeff. For example, Aeff = 0.008
                        ' gives 1880, against 2350 for the gross area in the example above.
                        NplRd = Aeff * fya20 / gammafi.GammaM0
                    End If
                Else
                    NplRd = MySection.Area() * fya20 / gammafi.GammaM0
                    NplfiRd = kyTheta * NplRd * gammafi.GammaM0 / gammafi.GammaMfi_steel
                End If

                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                    ' Shear area for the bending axis: Avz with Eta for yy, Avy for zz.
                    VplRd = MySection.Avz(MyMember.ECFactors.Eta) * fya20 / Sqrt(3) / gammafi.GammaM0
                    Select Case I_case
                        Case 1, 2
                            ' For example, Wply = 0.001 and fya20 = 235000 with GammaM0 = 1.0 give
                            ' McRd = 235. Class 3 takes the elastic modulus and class 4 the
                            ' effective one, with the same pattern.
                            McRd = MySection.Wply() * fya20 / gammafi.GammaM0
                        Case 3
                            McRd = MySection.Wely() * fya20 / gammafi.GammaM0
                        Case Else
                            McRd = WeffY * fya20 / gammafi.GammaM0
                    End Select
                Else
                    ' For zz bending the shear area is Avy, which takes no Eta argument.
                    VplRd = MySection.Avy() * fya20 / Sqrt(3) / gammafi.GammaM0
                    Select Case I_case
                        Case 1, 2
                            McRd = MySection.Wplz() * fya20 / gammafi.GammaM0
                        Case 3
                            McRd = MySection.Welz() * fya20 / gammafi.GammaM0
                        Case Else
                            McRd = WeffZ * fya20 / gammafi.GammaM0
                    End Select
                End If
                ' Multiplying by GammaM0 turns the ambient design value back into a characteristic
                ' one, then the fire partial factor is applied. For example, kyTheta = 0.6 with
                ' GammaM0 = GammaMfi_steel = 1.0 gives 60 % of VplRd. Every fire resistance here
                ' follows the same pattern.
                Vpl_fi_Rd = kyTheta * VplRd * gammafi.GammaM0 / gammafi.GammaMfi_steel

                If I_case < 4 OrElse i_RV = 0 Then
                    If I_case < 4 Then
                        ' Classes 1 to 3 use kyTheta. A class 4 section on this path (recommended
                        ' values) switches to kp02Theta.
                        McfiRd = kyTheta * McRd * gammafi.GammaM0 / gammafi.GammaMfi_steel
                    Else
                        McfiRd = kp02Theta * McRd * gammafi.GammaM0 / gammafi.GammaMfi_steel
                    End If
                    ' By operator precedence, the middle test reads (Rule And i_option = 0) Or
                    ' (i_ThicknessLoad And Thickness < 1e-6).
                    If MyFire.FireExposure = Enum_FireExposure.FourSides Then
                        kappa1 = 1.0
                    ElseIf Rule AndAlso i_option = 0 OrElse i_ThicknessLoad AndAlso MyFire.Thickness < 0.000001 Then
                        kappa1 = 0.7
                    Else
                        kappa1 = 0.85
                    End If
                    ' kappa2 is fixed at 1.0, so only kappa1 changes the divisor. Both are printed
                    ' further down next to the moment resistance.
                    kappa2 = 1.0
                    ' Dividing by kappa1·kappa2 raises the resistance, but never above the ambient
                    ' value rescaled to the fire partial factor. For example, kyTheta = 0.4 and
                    ' kappa1 = 0.7 give 0.571 of that cap. kyTheta = 0.8 would give 1.14, which is
                    ' cut to 1.0.
                    McfiRd = Min(McRd * gammafi.GammaM0 / gammafi.GammaMfi_steel, McfiRd / (kappa1 * kappa2))
                Else
                    ' The class 4 national-annex path applies no kappa factors. kappa1 and kappa2
                    ' are only read on the other path.
                    McfiRd = kp02Theta * McRd * gammafi.GammaM0 / gammafi.GammaMfi_steel
                End If

                ' Flexural buckling and the member-level factors run only for compression above
                ' 1e-6. Otherwise the chi values and NbfiRd stay at zero and ratioBuck stays at
                ' -1.
                If N_Ed > 0.000001 Then
                    'élancements réduits
                    If I_case < 4 OrElse i_RV = 0 Then
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            ' For yy bending Lfy is LcMem in every restraint case, so the in-plane
                            ' slenderness is always the whole-member value.
                            lambdaY = Lfy / MySection.iy()
                            ' The divisor is about 93.9·epsilon. For example, lambdaY = 100 with
                            ' epsilon = 1 gives 1.065. kyTheta = 0.47 and kETheta = 0.31 then give
                            ' lambdaBarYTheta ≈ 1.31.
                            lambdaBarY = lambdaY / (Pi * Sqrt(893.6170212765958) * epsilon)
                            lambdaBarYTheta = lambdaBarY * Sqrt(kyTheta / kETheta)
                            ' Restraints shorten the axis perpendicular to bending: z for yy
                            ' bending here, y for zz bending below. Flag uses the full length. The
                            ' loop uses the distance between consecutive restraints. Continuous
                            ' restraint leaves that axis out.
                            If Flag Then
                                lambdaZ = Lfz / MySection.iz()
                                lambdaBarZ = lambdaZ / (Pi * Sqrt(893.6170212765958) * epsilon)
                                lambdaBarZTheta = lambdaBarZ * Sqrt(kyTheta / kETheta)
                            ElseIf Not flagcont Then
                                ' Restraint abscissas must be in increasing order, or the segment
                                ' lengths come out negative.
                                For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                    LfzSeg(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1).x - MyMember.LateralRestraints.xSections(iSeg).x
                                    lambdaZSeg(iSeg) = LfzSeg(iSeg) / MySection.iz()
                                    lambdaBarZSeg(iSeg) = lambdaZSeg(iSeg) / (Pi * Sqrt(893.6170212765958) * epsilon)
                                    lambdaBarZThetaSeg(iSeg) = lambdaBarZSeg(iSeg) * Sqrt(kyTheta / kETheta)
                                Next
                            End If
                        Else
                            If Flag Then
                                lambdaY = Lfy / MySection.iy()
                                lambdaBarY = lambdaY / (Pi * Sqrt(893.6170212765958) * epsilon)
                                lambdaBarYTheta = lambdaBarY * Sqrt(kyTheta / kETheta)
                            ElseIf Not flagcont Then
                                For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                    LfySeg(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1).x - MyMember.LateralRestraints.xSections(iSeg).x
                                    lambdaYSeg(iSeg) = LfySeg(iSeg) / MySection.iy()
                                    lambdaBarYSeg(iSeg) = lambdaYSeg(iSeg) / (Pi * Sqrt(893.6170212765958) * epsilon)
                                    lambdaBarYThetaSeg(iSeg) = lambdaBarYSeg(iSeg) * Sqrt(kyTheta / kETheta)
                                Next
                            End If
                            ' For zz bending Lfz is LcMem in every restraint case, so the in-plane
                            ' z slenderness stays whole-member even when y is segmented.
                            lambdaZ = Lfz / MySection.iz()
                            lambdaBarZ = lambdaZ / (Pi * Sqrt(893.6170212765958) * epsilon)
                            lambdaBarZTheta = lambdaBarZ * Sqrt(kyTheta / kETheta)
                        End If
                    ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        ' On the class 4 national-annex path, slenderness is √(Aeff·fya20/Ncr),
                        ' scaled with k,p0.2,θ instead of k,y,θ.
                        lambdaBarY = Sqrt(Aeff * fya20 / Ncry(0))
                        lambdaBarYTheta = lambdaBarY * Sqrt(kp02Theta / kETheta)
                        ' Under Flag, Ncrz(0) still holds the LcMem value set before the
                        ' combination checks, so the z slenderness is whole-member.
                        If Flag Then
                            lambdaBarZ = Sqrt(Aeff * fya20 / Ncrz(0))
                            lambdaBarZTheta = lambdaBarZ * Sqrt(kp02Theta / kETheta)
                        ElseIf Not flagcont Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                LfzSeg(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1).x - MyMember.LateralRestraints.xSections(iSeg).x
                                ' Each segment's Euler force replaces the whole-member one in
                                ' Ncrz, entry 0 included. On this path Ncrz(0) afterwards belongs
                                ' to the first segment.
                                Ncrz(iSeg) = 2072616924.2287652 * MySection.Izz() / LfzSeg(iSeg) ^ 2
                                lambdaBarZSeg(iSeg) = Sqrt(Aeff * fya20 / Ncrz(iSeg))
                                lambdaBarZThetaSeg(iSeg) = lambdaBarZSeg(iSeg) * Sqrt(kp02Theta / kETheta)
                            Next
                        End If
                    Else
                        If Flag Then
                            lambdaBarY = Sqrt(Aeff * fya20 / Ncry(0))
                            lambdaBarYTheta = lambdaBarY * Sqrt(kp02Theta / kETheta)
                        ElseIf Not flagcont Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                LfySeg(iSeg) = MyMember.LateralRestraints.xSections(iSeg + 1).x - MyMember.LateralRestraints.xSections(iSeg).x
                                Ncry(iSeg) = 2072616924.2287652 * MySection.Iyy() / LfySeg(iSeg) ^ 2
                                lambdaBarYSeg(iSeg) = Sqrt(Aeff * fya20 / Ncry(iSeg))
                                lambdaBarYThetaSeg(iSeg) = lambdaBarYSeg(iSeg) * Sqrt(kp02Theta / kETheta)
                            Next
                        End If
                        ' Ncrz(0) is the whole-member value here, because zz bending never
                        ' segments the z axis.
                        lambdaBarZ = Sqrt(Aeff * fya20 / Ncrz(0))
                        lambdaBarZTheta = lambdaBarZ * Sqrt(kp02Theta / kETheta)
                    End If
                    'calcul de phicy et phicz
                    If I_case < 4 OrElse i_RV = 0 Then
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            ' For example, lambdaBarYTheta = 0.5 with alpha = 0.529 gives phi = (1
                            ' + 0.2645 + 0.25)/2 ≈ 0.757.
                            phiY = (1.0 + alphaY * lambdaBarYTheta + lambdaBarYTheta ^ 2.0) / 2.0
                            If Flag Then
                                phiZ = (1.0 + alphaZ * lambdaBarZTheta + lambdaBarZTheta ^ 2.0) / 2.0
                            ElseIf Not flagcont Then
                                For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                    phiZSeg(iSeg) = (1.0 + alphaZ * lambdaBarZThetaSeg(iSeg) + lambdaBarZThetaSeg(iSeg) ^ 2.0) / 2.0
                                Next
                            End If
                        Else
                            If Flag Then
                                ' On this path alphaY, alphaZ and alphaLT all equal alphaTheta, so
                                ' the choice of factor does not change phi.
                                phiY = (1.0 + alphaZ * lambdaBarYTheta + lambdaBarYTheta ^ 2.0) / 2.0
                            ElseIf Not flagcont Then
                                For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                    phiYSeg(iSeg) = (1.0 + alphaY * lambdaBarYThetaSeg(iSeg) + lambdaBarYThetaSeg(iSeg) ^ 2.0) / 2.0
                                Next
                            End If
                            phiZ = (1.0 + alphaY * lambdaBarZTheta + lambdaBarZTheta ^ 2.0) / 2.0
                        End If
                    ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        ' The 0.2 plateau gives chi = 1 at low slenderness. For example, alpha =
                        ' 0.34 and lambda = 0.2 give phi = 0.52 and chi = 1.0.
                        phiY = (1.0 + alphaY * (lambdaBarYTheta - 0.2) + lambdaBarYTheta ^ 2.0) / 2.0
                        If Flag Then
                            phiZ = (1.0 + alphaZ * (lambdaBarZTheta - 0.2) + lambdaBarZTheta ^ 2.0) / 2.0
                        ElseIf Not flagcont Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                phiZSeg(iSeg) = (1.0 + alphaZ * (lambdaBarZThetaSeg(iSeg) - 0.2) + lambdaBarZThetaSeg(iSeg) ^ 2.0) / 2.0
                            Next
                        End If
                    Else
                        If Flag Then
                            phiY = (1.0 + alphaY * (lambdaBarYTheta - 0.2) + lambdaBarYTheta ^ 2.0) / 2.0
                        ElseIf Not flagcont Then
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                phiYSeg(iSeg) = (1.0 + alphaY * (lambdaBarYThetaSeg(iSeg) - 0.2) + lambdaBarYThetaSeg(iSeg) ^ 2.0) / 2.0
                            Next
                        End If
                        phiZ = (1.0 + alphaZ * (lambdaBarZTheta - 0.2) + lambdaBarZTheta ^ 2.0) / 2.0
                    End If
                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        ' Worked value: lambdaBarYTheta = 1.0 with alpha = 0.65 gives phi = 1.325
                        ' and chi ≈ 0.456. On the first formulation phi is never below lambda, so
                        ' the square root stays real. chi is capped at 1.
                        chiY = Min(1.0 / (phiY + Sqrt(phiY ^ 2.0 - lambdaBarYTheta ^ 2.0)), 1.0)
                        ' Segment 0 carries the whole-member value for the axis that is not
                        ' segmented.
                        chiYSeg(0) = chiY
                        If Flag Then
                            chiZ = Min(1.0 / (phiZ + Sqrt(phiZ ^ 2.0 - lambdaBarZTheta ^ 2.0)), 1.0)
                        ElseIf Not flagcont Then
                            ' Starting at 1 lets the loop keep the smallest segment value.
                            ' indexMinZ is a local that starts at 0 in every call, so it stays 0
                            ' unless a later segment matches the minimum.
                            chiZ = 1.0
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                chiZSeg(iSeg) = Min(1.0 / (phiZSeg(iSeg) + Sqrt(phiZSeg(iSeg) ^ 2.0 - lambdaBarZThetaSeg(iSeg) ^ 2.0)), 1.0)
                                chiZ = Min(chiZ, chiZSeg(iSeg))
                                ' Because the test runs after Min, a tie moves the index to the
                                ' later segment. indexMinZ selects the length, slenderness and phi
                                ' printed for the governing segment.
                                If chiZ = chiZSeg(iSeg) Then indexMinZ = iSeg
                            Next
                        Else
                            ' Under continuous restraint the z axis cannot buckle, so chi = 1.
                            LfySeg(0) = Lfy : chiZSeg(0) = 1.0 : chiZ = 1.0
                        End If
                    Else
                        If Flag Then
                            chiY = Min(1.0 / (phiY + Sqrt(phiY ^ 2.0 - lambdaBarYTheta ^ 2.0)), 1.0)
                        ElseIf Not flagcont Then
                            ' Mirror of the yy loop: chiY becomes the minimum over the y segments,
                            ' and indexMinY marks the one that governs.
                            chiY = 1.0
                            For iSeg = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                chiYSeg(iSeg) = Min(1.0 / (phiYSeg(iSeg) + Sqrt(phiYSeg(iSeg) ^ 2.0 - lambdaBarYThetaSeg(iSeg) ^ 2.0)), 1.0)
                                chiY = Min(chiY, chiYSeg(iSeg))
                                If chiY = chiYSeg(iSeg) Then indexMinY = iSeg
                            Next
                        Else
                            LfzSeg(0) = Lfz : chiYSeg(0) = 1.0 : chiY = 1.0
                        End If
                        chiZ = Min(1.0 / (phiZ + Sqrt(phiZ ^ 2.0 - lambdaBarZTheta ^ 2.0)), 1.0)
                        chiZSeg(0) = chiZ
                    End If

                    ' For example, chiMin = 0.456, Area = 0.01, kyTheta = 0.6, fya20 = 235000 and
                    ' GammaMfi_steel = 1.0 give NbfiRd ≈ 643.
                    chiMin = Min(chiY, chiZ)
                    If I_case < 4 Then
                        NbfiRd = chiMin * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel
                    Else
                        ' Class 4 uses Aeff and kp02Theta whichever set of values (recommended or
                        ' national annex) is active.
                        NbfiRd = chiMin * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel
                    End If

                    ' This uses the Euler force of segment 0 on the bending axis, which is the
                    ' whole-member value. Once it is exceeded, the amplification terms that divide
                    ' by it are skipped and the combined check reports instability.
                    If Not flagcont Then
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            NyInstable = N_Ed > Ncry(0)
                        Else
                            NzInstable = N_Ed > Ncrz(0)
                        End If
                    End If

                    ratioNpl = N_Ed / (NplRd * gammafi.GammaM0 / gammafi.GammaM1)

                    ' For example, N_Ed/Ncry = 0.2 and chiY = 0.5 give 0.8/0.9 ≈ 0.889. kyy reads
                    ' muY(0) on the national-annex path. The other path can overwrite it per
                    ' segment.
                    If Not NyInstable AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then muY(0) = (1.0 - N_Ed / Ncry(0)) / (1.0 - chiY * N_Ed / Ncry(0))
                    ' muZ(0) is kept for zz bending. kzz reads it, and the detailed note prints it
                    ' on the class 4 national-annex path.
                    If Not NzInstable AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then muZ(0) = (1.0 - N_Ed / Ncrz(0)) / (1.0 - chiZ * N_Ed / Ncrz(0))

                    ' Fills Mref and Psi for the moment diagram between the first and last
                    ' sections.
                    PsiForLinearM(0, LCase.xSections.Count - 1, LCase.MEd, Mref, Psi)
                    If I_case < 4 OrElse i_RV = 0 Then
                        ' Psi = 1 gives 1.1, and Psi = -1 gives 2.5.
                        Dim BetaMpsi As Double = 1.8 - 0.7 * Psi
                        ' ResMax, MEd1 and MEd2 are local to this block. The section loop declares
                        ' its own copies for the same quantities.
                        Dim ResMax As Double
                        Dim MEd1 As Double, MEd2 As Double
                        ' MEd1 is the end moment of larger magnitude and MEd2 the other. On a tie,
                        ' the last section's moment becomes MEd1.
                        If Abs(LCase.MEd(0)) > Abs(LCase.MEd(LCase.xSections.Count - 1)) Then
                            MEd1 = LCase.MEd(0) : MEd2 = LCase.MEd(LCase.xSections.Count - 1)
                        Else
                            MEd1 = LCase.MEd(LCase.xSections.Count - 1) : MEd2 = LCase.MEd(0)
                        End If
                        ' The equivalent uniform load is taken over the whole member, sections 0
                        ' to Count - 1, and used as a magnitude.
                        Dim MEdEQ As Double = Abs(EquivalentUniformLoad(LCase, 0, LCase.xSections.Count - 1))
                        ' Simply supported moment of the equivalent uniform load. For example, a
                        ' load of 10 over 6 m gives 45.
                        Dim MQ As Double = MEdEQ * MyMember.Length ^ 2 / 8
                        ' betaMy moves from BetaMpsi toward this fixed 1.3 by the ratio MQ /
                        ' DeltaM.
                        Dim BetaMQ As Double = 1.3
                        Dim Ls As Double
                        Dim DeltaM As Double
                        ' Skipped when Ncry(0) is already exceeded. betaMy(0) then stays at 0
                        ' here, because the array was just redimensioned.
                        If Not NyInstable Then
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                ' Both axis branches evaluate the same expressions. ResMax
                                ' combines a uniform-load term in Ls with the end moment MEd1,
                                ' reduced linearly along Ls.
                                Ls = MyMember.Length - 2.0 / MEdEQ * (MEd1 * (1 - Psi) / MyMember.Length)
                                ResMax = 0.5 * MEdEQ * (MyMember.Length * Ls - 0.5 * Ls ^ 2)
                                ResMax += +MEd1 * (1 - (1.0 - Psi) * Ls / MyMember.Length)
                            Else
                                Ls = MyMember.Length - 2.0 / MEdEQ * (MEd1 * (1 - Psi) / MyMember.Length)
                                ResMax = 0.5 * MEdEQ * (MyMember.Length * Ls - 0.5 * Ls ^ 2)
                                ResMax += +MEd1 * (1 - (1.0 - Psi) * Ls / MyMember.Length)
                            End If
                            Dim MofItem2 As Double
                            ' For example, ResMax = 40, MEd1 = 30 and MEd2 = -20 with Psi <= 0:
                            ' ResMax and MEd1 share a sign, so MofItem2 = MEd2 and DeltaM = 40 +
                            ' 20 = 60.
                            If Psi <= 0 Then
                                If ResMax >= 0 And MEd1 >= 0 Or ResMax <= 0 And MEd1 <= 0 Then
                                    MofItem2 = MEd2
                                Else
                                    MofItem2 = MEd1
                                End If
                                DeltaM = Abs(ResMax) + Abs(MofItem2)
                            Else
                                DeltaM = Abs(ResMax)
                            End If

                            If DeltaM > 0.000001 Then
                                ' For example, Psi = 0, MQ = 45 and DeltaM = 60 give 1.8 + 45·(1.3
                                ' - 1.8)/60 = 1.425. The section loop recomputes betaMy per
                                ' segment for compressed members with bending.
                                betaMy(0) = BetaMpsi + MQ * (BetaMQ - BetaMpsi) / DeltaM
                            Else
                                ' A near-zero DeltaM falls back to the end-moment factor alone,
                                ' which avoids the division.
                                betaMy(0) = BetaMpsi
                            End If
                        End If
                    ElseIf Abs(EquivalentUniformLoad(LCase, 0, LCase.xSections.Count - 1)) < 0.000001 Then
                        ' Without transverse load, Cmy0 or Cmz0 depends only on Psi and the axial
                        ' ratio. For example, Psi = 1 and N_Ed/Ncr = 0.2 give 0.79 + 0.21 +
                        ' 0.36·0.67·0.2 ≈ 1.048, and Psi = 0 gives about 0.766.
                        PsiForLinearM(0, LCase.xSections.Count - 1, LCase.MEd, Mref, Psi)
                        If Not NyInstable AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then Cmy0 = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * N_Ed / Ncry(0)
                        If Not NzInstable AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then Cmz0 = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * N_Ed / Ncrz(0)
                    Else
                        ' wMax is the larger magnitude of the load case's deflection envelope over
                        ' the whole member.
                        wMax = Max(Abs(LCase.Wmax), Abs(LCase.Wmin))
                        ' With transverse load the factor compares π²·E·I·|w| / (L²·Mmax) with 1.
                        ' For example, a ratio of 1.03 at N_Ed/Ncry = 0.2 gives Cmy0 = 1.006. Mmax
                        ' here is the member envelope from before the section loop.
                        If Not NyInstable AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then Cmy0 = 1.0 + (2072616924.2287652 * MySection.Iyy() * Abs(wMax) / (MyMember.Length ^ 2 * Mmax) - 1.0) * N_Ed / Ncry(0)
                        If Not NzInstable AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then Cmz0 = 1.0 + (2072616924.2287652 * MySection.Izz() * Abs(wMax) / (MyMember.Length ^ 2 * Mmax) - 1.0) * N_Ed / Ncrz(0)
                    End If

                End If

                'VERIFICATION A CHAQUE SECTION (j par section)
                For j = 0 To LCase.xSections.Count - 1
                    ' MEd keeps its sign at each section. The resistance ratios use its magnitude,
                    ' while the beta and Cm factors use the signed values through Psi and the end
                    ' moments.
                    Me_Ed = LCase.MEd(j)
                    ' VEd holds two values per section, and the one with the larger magnitude is
                    ' checked.
                    VEdMax = Max(Abs(LCase.VEd(j, 0)), Abs(LCase.VEd(j, 1)))
                    ' Recomputed for every section so that both tension and compression use the
                    ' NplRd chosen above.
                    If N_Ed >= 0.0 AndAlso I_case >= 4 Then
                        NplfiRd = kp02Theta * NplRd * gammafi.GammaM0 / gammafi.GammaMfi_steel
                    Else
                        NplfiRd = kyTheta * NplRd * gammafi.GammaM0 / gammafi.GammaMfi_steel
                    End If
                    ' Abs gives tension and compression the same ratio. For example, N_Ed = -300
                    ' with NplfiRd = 1200 gives 0.25. N_Ed and NplfiRd do not change along the
                    ' member, so this ratio is the same at every section.
                    ratioN(j) = Abs(N_Ed) / NplfiRd
                    ' For example, VEdMax = 90 against a fire shear resistance of 300 gives 0.3,
                    ' below the 0.5 threshold at which bending is reduced.
                    ratioV(j) = VEdMax / Vpl_fi_Rd
                    ratioM(j) = Abs(Me_Ed) / McfiRd
                    ' A linear sum: ratioN = 0.4 and ratioM = 0.5 give 0.9 and pass, while 0.6 and
                    ' 0.5 give 1.1 and fail the combination.
                    ratioMN(j) = ratioN(j) + ratioM(j)

                    ' The shear reduction applies only above half the fire shear resistance. For
                    ' example, ratioV = 0.75 gives rho = (1.5 - 1)² = 0.25.
                    If ratioV(j) <= 0.5 Then
                        rho = 0
                    Else
                        ' This equals (2·ratioV - 1)², so rho runs from 0 at ratioV = 0.5 to 1 at
                        ' ratioV = 1.
                        rho = (2 * VEdMax / Vpl_fi_Rd - 1) ^ 2
                    End If
                    ' Hollow sections as in the other fire check: the whole tube for CHS, the two
                    ' walls parallel to the shear for SHS / RHS.
                    If MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions Then
                        MVRd = Min(MySection.Wply() * (1 - rho) * fya20 / gammafi.GammaM0, McRd)
                    ElseIf MySection.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue AndAlso MySection.TypeOfProfile <> enu_TypeOfProfile.Welded_Catalogue AndAlso MySection.TypeOfProfile <> enu_TypeOfProfile.Welded_Dimensions Then
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            ' For rectangular hollow sections the reduced term uses wall height
                            ' H_HS for yy and width B for zz, both with wall thickness t. The
                            ' result is still capped at McRd.
                            MVRd = Min((MySection.Wply() - 2 * rho * (MySection.H_HS() * MySection.t) ^ 2 / MySection.t / 4) * fya20 / gammafi.GammaM0, McRd)
                        Else
                            MVRd = Min((MySection.Wplz() - 2 * rho * (MySection.B * MySection.t) ^ 2 / MySection.t / 4) * fya20 / gammafi.GammaM0, McRd)
                        End If
                    ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        ' Capped at McRd so that shear never raises the bending resistance.
                        MVRd = Min((MySection.Wply() - rho * MySection.Avz(MyMember.ECFactors.Eta) ^ 2 / MySection.Tw / 4) * fya20 / gammafi.GammaM0, McRd)
                    Else
                        MVRd = Min((MySection.Wplz() - rho * MySection.Avy() ^ 2 / MySection.Tf / 8) * fya20 / gammafi.GammaM0, McRd)
                    End If

                    If I_case < 4 OrElse i_RV = 0 Then
                        If I_case < 4 Then
                            ' MVfiRd repeats the McfiRd pattern: reduce with kyTheta or kp02Theta,
                            ' raise by 1/(kappa1·kappa2), then cap at the ambient value rescaled
                            ' to the fire partial factor.
                            MVfiRd = kyTheta * (gammafi.GammaM0 / gammafi.GammaMfi_steel) * MVRd
                        Else
                            MVfiRd = kp02Theta * (gammafi.GammaM0 / gammafi.GammaMfi_steel) * MVRd
                        End If
                        ' This branch has the same condition as the McfiRd block, so kappa1 and
                        ' kappa2 have already been set for this combination before this division.
                        MVfiRd = Min(MVRd * gammafi.GammaM0 / gammafi.GammaMfi_steel, MVfiRd / (kappa1 * kappa2))
                    Else
                        MVfiRd = kp02Theta * (gammafi.GammaM0 / gammafi.GammaMfi_steel) * MVRd
                    End If
                    ' Compared against 1 like the other section ratios. For example, |MEd| = 60
                    ' against MVfiRd = 80 gives 0.75.
                    ratioMV(j) = Abs(Me_Ed) / MVfiRd

                    ' Accumulates over all sections: once a ratio exceeds 1, the combination fails
                    ' and stays failed.
                    CombFireSatisfied = CombFireSatisfied And ratioN(j) <= 1 And ratioV(j) <= 1 And ratioM(j) <= 1 And ratioMN(j) <= 1 And ratioMV(j) <= 1

                    ' The strict comparison keeps the first section that reaches the maximum.
                    If ratioN(j) > Criterium(0) Then
                        Criterium(0) = ratioN(j)
                        ' Slots 0 to 4 store the abscissa from xSections, not the section index.
                        ' Only slots 1 to 4 are printed with their position.
                        MaxCrit(0) = LCase.xSections(j)
                    End If
                    If ratioV(j) > Criterium(1) Then
                        Criterium(1) = ratioV(j)
                        MaxCrit(1) = LCase.xSections(j)
                    End If
                    If ratioM(j) > Criterium(2) Then
                        Criterium(2) = ratioM(j)
                        MaxCrit(2) = LCase.xSections(j)
                    End If
                    If ratioMN(j) > Criterium(3) Then
                        Criterium(3) = ratioMN(j)
                        MaxCrit(3) = LCase.xSections(j)
                    End If
                    If ratioMV(j) > Criterium(4) Then
                        Criterium(4) = ratioMV(j)
                        MaxCrit(4) = LCase.xSections(j)
                    End If

                    If MyMember.LateralRestraints.xSections.Count - 1 > 0.000001 Then
                        AtRestraint = Abs(LCase.xSections(j) - MyMember.LateralRestraints.xSections(n_res).x) <= 0.000001
                    End If

                    ' When not continuously restrained (Flag or discrete restraints), this block
                    ' runs at every section. Under continuous restraint it runs once, at the last
                    ' section. In the Flag case n_res stays 0, so segment 0 is re-evaluated at
                    ' each section with an Mmax that can only grow.
                    If Not flagcont OrElse flagcont AndAlso j = LCase.xSections.Count - 1 Then
                        ' lindex is the first section of segment n_res. It is 0 under continuous
                        ' restraint; otherwise it is the section within 1e-6 of restraint n_res.
                        ' It falls back to RestraintToKeyPoints when none matches or the member is
                        ' marked continuous.
                        lindex = RestraintToKeyPoints(MyMember, LCase, n_res)
                        If flagcont Then
                            lindex = 0
                        ElseIf Not MyMember.LateralRestraints.IsContinue Then
                            For iSec = 0 To LCase.xSections.Count - 1
                                If Abs(MyMember.LateralRestraints.xSections(n_res).x - LCase.xSections(iSec)) <= 0.000001 Then
                                    ' Exit For keeps the first section within 1e-6 of the
                                    ' restraint. For example, restraints at 0, 2 and 5 m with
                                    ' sections every 0.5 m give lindex = 4 for n_res = 1.
                                    lindex = iSec
                                    Exit For
                                End If
                            Next
                        End If
                        ' Lindex2 closes the segment. With discrete restraints it is the section
                        ' on the next restraint, in the Flag case the last section, and under
                        ' continuous restraint 0, where Mmax already holds the member envelope.
                        If Not flagcont AndAlso KeyPointsRestraints <> False Then
                            ' n_resp is the restraint that closes segment n_res only when there
                            ' are discrete restraints. Otherwise it is 0, which also keeps n_res
                            ' at 0 when it is copied at the end of this block.
                            n_resp = n_res + 1
                        Else
                            n_resp = 0
                        End If
                        If flagcont Then
                            Lindex2 = 0
                        ElseIf KeyPointsRestraints Then
                            For iSec = 0 To LCase.xSections.Count - 1
                                If Abs(MyMember.LateralRestraints.xSections(n_resp).x - LCase.xSections(iSec)) <= 0.000001 Then
                                    ' In the same example, n_resp = 2 (at 5 m) gives Lindex2 = 10,
                                    ' so segment 1 spans sections 4 to 10.
                                    Lindex2 = iSec
                                    Exit For
                                End If
                            Next
                        Else
                            Lindex2 = LCase.xSections.Count - 1
                        End If
                        ' Between discrete restraints Mmax is the segment's own peak, as in
                        ' FLSsteelCritical; otherwise it stays the member envelope.
                        If KeyPointsRestraints Then Mmax = 0
                        ' Under continuous restraint the range is section 0 alone, which cannot
                        ' raise the envelope already held in Mmax. In the Flag case it runs from
                        ' the section on the first restraint to the last section.
                        For iSec = lindex To Lindex2
                            If Abs(LCase.MEd(iSec)) > Mmax Then Mmax = Abs(LCase.MEd(iSec))
                        Next

                        ' Only tension beyond 1e-6 together with a moment produces a reduced
                        ' moment for the lateral-torsional check.
                        If N_Ed < -0.000001 AndAlso Mmax > 0 Then
                            If I_case < 4 Then
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    ' Classes 1 to 3 all take the elastic modulus here, unlike
                                    ' McRd, which uses the plastic modulus for classes 1 and 2.
                                    WorW = MySection.Wely()
                                Else
                                    WorW = MySection.Welz()
                                End If
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                WorW = WeffY
                            Else
                                WorW = WeffZ
                            End If
                            ' Tension reduces the moment used for lateral-torsional buckling. For
                            ' example, N_Ed = -200, Area = 0.01 and WorW = 0.001 remove 16, so
                            ' Mmax = 50 becomes 34. Under compression MmeryfiEd keeps its earlier
                            ' value and does not enter the ratio.
                            MmeryfiEd = Mmax - 0.8 * Abs(N_Ed) / MySection.Area() * WorW
                        End If

                        If Not flagcont Then
                            If Not MyMember.LateralRestraints.IsContinue Then
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    ' The in-plane length is always LcMem here. Only the
                                    ' out-of-plane length is cut to the spacing between restraints
                                    ' n_res and n_resp. For example, restraints at 0, 2 and 5 m
                                    ' give LfzSeg = 2 for segment 0 and 3 for segment 1.
                                    LfySeg(n_res) = LcMem
                                    If KeyPointsRestraints Then
                                        LfzSeg(n_res) = MyMember.LateralRestraints.xSections(n_resp).x - MyMember.LateralRestraints.xSections(n_res).x
                                    Else
                                        LfzSeg(n_res) = LcMem
                                    End If
                                Else
                                    LfzSeg(n_res) = LcMem
                                    If KeyPointsRestraints Then
                                        LfySeg(n_res) = MyMember.LateralRestraints.xSections(n_resp).x - MyMember.LateralRestraints.xSections(n_res).x
                                    Else
                                        LfySeg(n_res) = LcMem
                                    End If
                                End If
                            ElseIf MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                ' This branch is reached only when the member is marked continuous
                                ' with intermediate restraints switched off. The out-of-plane
                                ' length is 0, so its slenderness is 0 and chi is 1 on either
                                ' formulation.
                                LfySeg(n_res) = LcMem
                                LfzSeg(n_res) = 0
                            Else
                                LfySeg(n_res) = 0
                                LfzSeg(n_res) = LcMem
                            End If
                            ' These per-segment values replace the ones computed before the
                            ' section loop. They are the values read by the interaction factors
                            ' and printed in the note.
                            lambdaYSeg(n_res) = LfySeg(n_res) / MySection.iy()
                            lambdaBarYSeg(n_res) = lambdaYSeg(n_res) / (Pi * Sqrt(893.6170212765958) * epsilon)
                            lambdaBarYThetaSeg(n_res) = lambdaBarYSeg(n_res) * Sqrt(kyTheta / kETheta)
                            lambdaZSeg(n_res) = LfzSeg(n_res) / MySection.iz()
                            lambdaBarZSeg(n_res) = lambdaZSeg(n_res) / (Pi * Sqrt(893.6170212765958) * epsilon)
                            lambdaBarZThetaSeg(n_res) = lambdaBarZSeg(n_res) * Sqrt(kyTheta / kETheta)
                            ' The formulation split is the same as for the member: no 0.2 plateau
                            ' on the first formulation, and the plateau on the class 4
                            ' national-annex one.
                            If I_case < 4 OrElse i_RV = 0 Then
                                phiYSeg(n_res) = (1.0 + alphaY * lambdaBarYThetaSeg(n_res) + lambdaBarYThetaSeg(n_res) ^ 2.0) / 2.0
                                phiZSeg(n_res) = (1.0 + alphaZ * lambdaBarZThetaSeg(n_res) + lambdaBarZThetaSeg(n_res) ^ 2.0) / 2.0
                            Else
                                phiYSeg(n_res) = (1.0 + alphaY * (lambdaBarYThetaSeg(n_res) - 0.2) + lambdaBarYThetaSeg(n_res) ^ 2.0) / 2.0
                                phiZSeg(n_res) = (1.0 + alphaZ * (lambdaBarZThetaSeg(n_res) - 0.2) + lambdaBarZThetaSeg(n_res) ^ 2.0) / 2.0
                            End If
                            chiYSeg(n_res) = Min(1.0 / (phiYSeg(n_res) + Sqrt(phiYSeg(n_res) ^ 2.0 - lambdaBarYThetaSeg(n_res) ^ 2.0)), 1.0)
                            chiZSeg(n_res) = Min(1.0 / (phiZSeg(n_res) + Sqrt(phiZSeg(n_res) ^ 2.0 - lambdaBarZThetaSeg(n_res) ^ 2.0)), 1.0)
                            ' chiMinSeg is the governing flexural factor of the segment. It enters
                            ' only the first interaction equation of the first formulation, while
                            ' the national-annex equations read chiYSeg and chiZSeg directly.
                            chiMinSeg(n_res) = Min(chiYSeg(n_res), chiZSeg(n_res))
                        Else
                            ' Continuous restraint reuses the whole-member factors.
                            chiMinSeg(n_res) = Min(chiYSeg(0), chiZSeg(0))
                        End If
                        If N_Ed > 0.000001 Then
                            ' Uses the member-level NbfiRd, so every segment gets the same
                            ' flexural buckling ratio.
                            ratioBuck(n_res) = N_Ed / NbfiRd
                        End If
                        If Mmax > 0.000001 Then
                            ' chiLT stays 1 under continuous restraint and for CHS / SHS, where the
                            ' lateral-torsional check is skipped and ratioLT stays at -1.
                            chiLT(n_res) = 1.0
                            If Not flagcont AndAlso MySection.IsDeversement() Then
                                ' The section range lindex to Lindex2 bounds the segment passed
                                ' in. Mcr(n_res), C1(n_res), C2(n_res) and psiSeg(n_res) are the
                                ' slots handed over for its results, and they are read and printed
                                ' afterwards.
                                CriticalMoment(MyMember, LCase, MySection, lindex, Lindex2, IsMcrAnalytique(MyMember, LCase), Mcr(n_res), C1(n_res), C2(n_res), psiSeg(n_res))
                                ' As in FLSsteelCritical, a load between restraints takes the LTBeamN factor,
                                ' found once per combination and applied to the segment's peak moment.
                                If IsMcrAnalytique(MyMember, LCase) = enu_McrAnalytique.Non Then
                                    If j = 0 Then Mod_LTBeamN.CriticalMomentbyLTBeamN(MyMember, MySection, LCase, True, Not KeyPointsRestraints, iErrLTB, sErrLTB, McrRatioLTB, McrNA)
                                    ' The ratio found at section 0 is reused for every later
                                    ' evaluation in this combination, scaled by the current
                                    ' segment's Mmax. For example, a ratio of 2.5 with Mmax = 40
                                    ' gives Mcr = 100.
                                    If iErrLTB = 0 AndAlso sErrLTB = String.Empty Then Mcr(n_res) = McrRatioLTB * Mmax
                                End If
                                ' WorW always takes a y-axis modulus, and ratioLT is only set for
                                ' yy bending. lambdaLT0 further down also reads this WorW, so this
                                ' block has to run before that one.
                                Select Case I_case
                                    Case 1, 2
                                        ' The modulus follows the class the same way as McRd for
                                        ' yy bending: plastic, then elastic, then effective.
                                        WorW = MySection.Wply()
                                    Case 3
                                        WorW = MySection.Wely()
                                    Case Else
                                        WorW = WeffY
                                End Select
                                ' For example, WorW·fya20 = 200 and Mcr = 400 give lambdaLT ≈
                                ' 0.707.
                                lambdaLT(n_res) = Sqrt(WorW * fya20 / Mcr(n_res))
                                If I_case < 4 OrElse i_RV = 0 Then
                                    If I_case < 4 Then
                                        ' For example, lambdaLT = 0.707 with kyTheta = 0.6 and
                                        ' kETheta = 0.4 becomes 0.707·√1.5 ≈ 0.866.
                                        lambdaLTTheta(n_res) = lambdaLT(n_res) * Sqrt(kyTheta / kETheta)
                                    Else
                                        lambdaLTTheta(n_res) = lambdaLT(n_res) * Sqrt(kp02Theta / kETheta)
                                    End If
                                    ' Same form as flexural buckling on this path. The
                                    ' national-annex class 4 branch below adds the 0.2 plateau.
                                    phiLT(n_res) = 0.5 * (1 + alphaLT * lambdaLTTheta(n_res) + lambdaLTTheta(n_res) ^ 2.0)
                                    chiLT(n_res) = Min(1 / (phiLT(n_res) + Sqrt(phiLT(n_res) ^ 2 - lambdaLTTheta(n_res) ^ 2)), 1)
                                    If I_case < 4 Then
                                        ' For example, chiLT = 0.5, WorW = 0.001, kyTheta = 0.6,
                                        ' fya20 = 235000 and GammaMfi_steel = 1.0 give MbfiRd =
                                        ' 70.5.
                                        MbfiRd = chiLT(n_res) * WorW * kyTheta * fya20 / gammafi.GammaMfi_steel
                                    Else
                                        MbfiRd = chiLT(n_res) * WorW * kp02Theta * fya20 / gammafi.GammaMfi_steel
                                    End If
                                Else
                                    lambdaLTTheta(n_res) = lambdaLT(n_res) * Sqrt(kp02Theta / kETheta)
                                    ' On this path the imperfection factor is that of LTCurve. A
                                    ' slenderness of 0.2 gives phi = 0.52 and chiLT = 1, and
                                    ' anything lower is capped at 1.
                                    phiLT(n_res) = 0.5 * (1 + alphaLT * (lambdaLTTheta(n_res) - 0.2) + lambdaLTTheta(n_res) ^ 2.0)
                                    chiLT(n_res) = Min(1 / (phiLT(n_res) + Sqrt(phiLT(n_res) ^ 2 - lambdaLTTheta(n_res) ^ 2)), 1)
                                    MbfiRd = chiLT(n_res) * WorW * kp02Theta * fya20 / gammafi.GammaMfi_steel
                                End If
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    ' Only yy bending gets a lateral-torsional ratio. Under
                                    ' tension the reduced moment replaces Mmax.
                                    ratioLT(n_res) = Mmax / MbfiRd
                                    If N_Ed < -0.000001 Then
                                        ' For example, MmeryfiEd = 34 against MbfiRd = 70.5 gives
                                        ' about 0.48. A reduced moment at or below zero gives a
                                        ' ratio at or below zero, which passes.
                                        ratioLT(n_res) = MmeryfiEd / MbfiRd
                                    End If
                                End If
                            End If

                            ' The interaction factors and both buckling equations need compression
                            ' above 1e-6 as well as the moment test of the enclosing block.
                            ' Tension or zero force leaves ratioMN1 and ratioMN2 at -1.
                            If N_Ed > 0.000001 Then
                                If I_case < 4 OrElse i_RV = 0 Then
                                    ' A zero reference moment forces Psi = 1, so betaMy falls back
                                    ' to 1.8 - 0.7 = 1.1.
                                    PsiForLinearM(0, LCase.xSections.Count - 1, LCase.MEd, Mref, Psi)
                                    If Abs(Mref) < 0.000001 Then Psi = 1.0
                                    Dim BetaMpsi As Double = 1.8 - 0.7 * Psi
                                    Dim MEd1 As Double, MEd2 As Double
                                    If Abs(LCase.MEd(0)) > Abs(LCase.MEd(LCase.xSections.Count - 1)) Then
                                        MEd1 = LCase.MEd(0) : MEd2 = LCase.MEd(LCase.xSections.Count - 1)
                                    Else
                                        MEd1 = LCase.MEd(LCase.xSections.Count - 1) : MEd2 = LCase.MEd(0)
                                    End If
                                    ' These repeat the member-level quantities computed before the
                                    ' loop. They depend only on the load case, so every segment
                                    ' gets the same betaMy.
                                    Dim MEdEQ As Double = Abs(EquivalentUniformLoad(LCase, 0, LCase.xSections.Count - 1))
                                    Dim MQ As Double = MEdEQ * MyMember.Length ^ 2 / 8
                                    Dim BetaMQ As Double = 1.3
                                    'abscisse et valeur du moment maximum en travée
                                    Dim xMax As Double = ((MEd2 - MEd1) / MyMember.Length + MEdEQ * MyMember.Length / 2) / MEdEQ
                                    Dim ResMax As Double = -0.5 * MEdEQ * xMax ^ 2 + ((MEd2 - MEd1) / MyMember.Length + 0.5 * MEdEQ * MyMember.Length) * xMax + MEd1
                                    Dim MofItem2 As Double
                                    Dim DeltaM As Double
                                    ' When Psi <= 0, DeltaM adds |ResMax| to |MEd2| if ResMax and
                                    ' MEd1 share a sign, otherwise to |MEd1|.
                                    If Psi <= 0 Then
                                        If ResMax >= 0 And MEd1 >= 0 Or ResMax <= 0 And MEd1 <= 0 Then
                                            MofItem2 = MEd2
                                        Else
                                            MofItem2 = MEd1
                                        End If
                                        DeltaM = Abs(ResMax) + Abs(MofItem2)
                                    Else
                                        DeltaM = Abs(ResMax)
                                    End If

                                    ' Guards the division for a member with no moment.
                                    If DeltaM > 0.000001 Then
                                        ' Continuing the example: if Psi comes out as 1, BetaMpsi
                                        ' = 1.1. Then DeltaM = 45 = MQ gives betaMy = 1.1 +
                                        ' 45·0.2/45 = 1.3.
                                        betaMy(n_res) = BetaMpsi + MQ * (BetaMQ - BetaMpsi) / DeltaM
                                    Else
                                        betaMy(n_res) = BetaMpsi
                                    End If

                                    ' betaMLT is computed over the segment from lindex to Lindex2,
                                    ' only for yy bending without continuous restraint. Otherwise
                                    ' it stays 0.
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy And Not flagcont Then
                                        PsiForLinearM(lindex, Lindex2, LCase.MEd, Mref, psiSeg(n_res))
                                        If Abs(Mref) < 0.000001 Then psiSeg(n_res) = 1.0
                                        ' Same rule as for the member, but on the segment's own
                                        ' end moments. For example, psiSeg = 0 gives 1.8.
                                        Dim BetaMpsiSeg As Double = 1.8 - 0.7 * psiSeg(n_res)
                                        Dim EQ As Double = Abs(EquivalentUniformLoad(LCase, lindex, Lindex2))

                                        If Abs(EQ) < 0.000001 Then
                                            ' With no load in the segment, betaMLT depends on the
                                            ' end-moment ratio alone.
                                            betaMLT(n_res) = BetaMpsiSeg
                                        Else
                                            Dim MEdA As Double
                                            Dim MEdB As Double
                                            ' MEdA is the segment end moment of larger magnitude.
                                            ' On a tie it is the moment at Lindex2.
                                            If Abs(LCase.MEd(lindex)) > Abs(LCase.MEd(Lindex2)) Then
                                                MEdA = LCase.MEd(lindex) : MEdB = LCase.MEd(Lindex2)
                                            Else
                                                MEdA = LCase.MEd(Lindex2) : MEdB = LCase.MEd(lindex)
                                            End If
                                            ' For example, EQ = 10 over a 3 m segment gives MQSeg
                                            ' = 90 / 8 = 11.25.
                                            Dim MQSeg As Double = EQ * (LCase.xSections(Lindex2) - LCase.xSections(lindex)) ^ 2 / 8
                                            Dim BetaMQSeg As Double = 1.3
                                            ' xMaxSeg is measured from the segment's first
                                            ' section, with the segment length in place of the
                                            ' member length.
                                            Dim xMaxSeg As Double = ((MEdB - MEdA) / (LCase.xSections(Lindex2) - LCase.xSections(lindex)) + EQ * (LCase.xSections(Lindex2) - LCase.xSections(lindex)) / 2) / EQ
                                            Dim ResMaxSeg As Double = -0.5 * EQ * xMaxSeg ^ 2 + ((MEdB - MEdA) / (LCase.xSections(Lindex2) - LCase.xSections(lindex)) + 0.5 * EQ * (LCase.xSections(Lindex2) - LCase.xSections(lindex))) * xMaxSeg + MEdA
                                            Dim MofItemSeg As Double
                                            Dim DeltaMSeg As Double
                                            If psiSeg(n_res) <= 0 Then
                                                If ResMaxSeg >= 0 And MEdA >= 0 Or ResMaxSeg <= 0 And MEdA <= 0 Then
                                                    MofItemSeg = MEdB
                                                Else
                                                    MofItemSeg = MEdA
                                                End If
                                                DeltaMSeg = Abs(ResMaxSeg) + Abs(MofItemSeg)
                                            Else
                                                DeltaMSeg = Abs(ResMaxSeg)
                                            End If
                                            ' betaMLT interpolates between BetaMpsiSeg and 1.3 by
                                            ' MQSeg / DeltaMSeg, as betaMy does for the member.
                                            betaMLT(n_res) = BetaMpsiSeg + MQSeg * (BetaMQSeg - BetaMpsiSeg) / DeltaMSeg
                                        End If
                                    End If
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        ' The slenderness term is capped at its
                                        ' elevated-temperature value for lambdaBar = 1.1, and mu
                                        ' is capped at 0.8. For example, betaMy = 1.425 and
                                        ' lambdaBarYThetaSeg = 1.0 give mu ≈ -1.23.
                                        If lambdaBarYSeg(n_res) <= 1.1 Then
                                            muY(n_res) = Min((2.0 * betaMy(n_res) - 5.0) * lambdaBarYThetaSeg(n_res) + 0.44 * betaMy(n_res) + 0.29, 0.8)
                                        ElseIf I_case < 4 Then
                                            ' Above lambdaBar = 1.1 the slenderness term is frozen
                                            ' at 1.1, scaled by the same reduction-factor ratio as
                                            ' the class. For example, kyTheta = 0.6 and kETheta =
                                            ' 0.4 give 1.1·√1.5 ≈ 1.35.
                                            muY(n_res) = Min((2.0 * betaMy(n_res) - 5.0) * (1.1 * Sqrt(kyTheta / kETheta)) + 0.44 * betaMy(n_res) + 0.29, 0.8)
                                        Else
                                            muY(n_res) = Min((2.0 * betaMy(n_res) - 5.0) * (1.1 * Sqrt(kp02Theta / kETheta)) + 0.44 * betaMy(n_res) + 0.29, 0.8)
                                        End If
                                        If I_case < 4 Then
                                            ' A negative mu makes kY exceed 1, up to the cap of 3.
                                            ' For example, mu = -1.23 at half the buckling
                                            ' resistance gives 1.62.
                                            kY(n_res) = Min(1.0 - muY(n_res) * N_Ed / (chiYSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel), 3.0)
                                        Else
                                            kY(n_res) = Min(1.0 - muY(n_res) * N_Ed / (chiYSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel), 3.0)
                                        End If
                                        If Not flagcont Then
                                            ' muLT is capped at 0.9 and kLT at 1.
                                            muLT(n_res) = Min(0.15 * lambdaBarZThetaSeg(n_res) * betaMLT(n_res) - 0.15, 0.9)
                                            If I_case < 4 Then
                                                ' For example, lambdaBarZTheta = 1.0 and betaMLT =
                                                ' 1.3 give muLT = 0.045, so kLT = 1 - 0.045·0.5 ≈
                                                ' 0.978 at half the z buckling resistance.
                                                kLT(n_res) = Min(1.0 - muLT(n_res) * N_Ed / (chiZSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel), 1.0)
                                            Else
                                                kLT(n_res) = Min(1.0 - muLT(n_res) * N_Ed / (chiZSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel), 1.0)
                                            End If
                                        End If
                                        ' The factor of the axis not in bending is zeroed so its
                                        ' term vanishes. The zz branch does the same for kY and
                                        ' kLT.
                                        kZ(n_res) = 0.0
                                    End If
                                    If MyMember.BendingAxis = Enum_BendingAxis.zz Then
                                        ' For example, betaMy = 1.3 and lambdaBarZTheta = 1.0 give
                                        ' (1.56 - 3) + 0.923 - 0.29 ≈ -0.81, so kZ ≈ 1.40 at half
                                        ' the z buckling resistance.
                                        muZ(n_res) = Min((1.2 * betaMy(n_res) - 3.0) * lambdaBarZThetaSeg(n_res) + 0.71 * betaMy(n_res) - 0.29, 0.8)

                                        If I_case < 4 Then
                                            kZ(n_res) = Min(1.0 - muZ(n_res) * N_Ed / (chiZSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel), 3.0)
                                        Else
                                            kZ(n_res) = Min(1.0 - muZ(n_res) * N_Ed / (chiZSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel), 3.0)
                                        End If

                                        kY(n_res) = 0
                                        kLT(n_res) = 0
                                    End If

                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        If I_case < 3 Then
                                            ' The modulus follows the class: plastic for classes 1
                                            ' and 2, elastic for 3, effective with k,p0.2,θ for 4.
                                            ' The first equation uses chiMin without chiLT; the
                                            ' second uses chiZ with chiLT.
                                            ratioMN1(n_res) = N_Ed / (chiMinSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kY(n_res) * Mmax / (MySection.Wply() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                            ' For example, a force term of 0.3 plus kLT = 0.98
                                            ' times a moment term of 0.5 gives about 0.79.
                                            ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kLT(n_res) * Mmax / (chiLT(n_res) * MySection.Wply() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                        ElseIf I_case < 4 Then
                                            ' Class 3 replaces the plastic modulus with the
                                            ' elastic one. The force terms are the same as for
                                            ' classes 1 and 2.
                                            ratioMN1(n_res) = N_Ed / (chiMinSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kY(n_res) * Mmax / (MySection.Wely() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                            ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kLT(n_res) * Mmax / (chiLT(n_res) * MySection.Wely() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                        Else
                                            ' Class 4 on the first formulation uses Aeff, WeffY
                                            ' and kp02Theta in both terms.
                                            ratioMN1(n_res) = N_Ed / (chiMinSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kY(n_res) * Mmax / (WeffY * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                            ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kLT(n_res) * Mmax / (chiLT(n_res) * WeffY * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                        End If
                                    ElseIf I_case < 3 Then
                                        ' For zz bending both equations use kZ, with no
                                        ' lateral-torsional reduction.
                                        ratioMN1(n_res) = N_Ed / (chiMinSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kZ(n_res) * Mmax / (MySection.Wplz() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                        ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kZ(n_res) * Mmax / (MySection.Wplz() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                    ElseIf I_case < 4 Then
                                        ratioMN1(n_res) = N_Ed / (chiMinSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kZ(n_res) * Mmax / (MySection.Welz() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                        ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * MySection.Area() * kyTheta * fya20 / gammafi.GammaMfi_steel) + kZ(n_res) * Mmax / (MySection.Welz() * kyTheta * fya20 / gammafi.GammaMfi_steel)
                                    Else
                                        ratioMN1(n_res) = N_Ed / (chiMinSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kZ(n_res) * Mmax / (WeffZ * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                        ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kZ(n_res) * Mmax / (WeffZ * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                    End If
                                Else
                                    ' Relative eccentricity. For example, Mmax = 50, N_Ed = 500,
                                    ' Aeff = 0.01 and WeffY = 0.001 give epsY = 1.0.
                                    epsY = Mmax * Aeff / N_Ed / WeffY

                                    If Not flagcont Then
                                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                            ' Torsional Euler force, using the out-of-plane length
                                            ' of the segment and divided by Iyy + Izz.
                                            NcrT = MySection.Area() * (GSHEAR * MySection.It() + 2072616924.2287652 * MySection.Iw() / LfzSeg(n_res) ^ 2) / (MySection.Iyy() + MySection.Izz())
                                        Else
                                            NcrT = MySection.Area() * (GSHEAR * MySection.It() + 2072616924.2287652 * MySection.Iw() / LfySeg(n_res) ^ 2) / (MySection.Iyy() + MySection.Izz())
                                        End If
                                        ' NTInstable and the out-of-plane flag (NzInstable for yy,
                                        ' NyInstable for zz) are reassigned for each
                                        ' segment, so the note and synthesis see the result of the
                                        ' last segment evaluated.
                                        NTInstable = N_Ed > NcrT
                                        ' NcrTSeg keeps each segment's torsional force for the
                                        ' detailed note, while NcrT itself is overwritten segment
                                        ' by segment.
                                        NcrTSeg(n_res) = NcrT
                                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                            ' The out-of-plane Euler force is recomputed on the
                                            ' segment length, so Ncrz(n_res) for yy bending, or
                                            ' Ncry(n_res) for zz, belongs to that segment.
                                            Ncrz(n_res) = 2072616924.2287652 * MySection.Izz() / LfzSeg(n_res) ^ 2
                                            NzInstable = N_Ed > Ncrz(n_res)
                                        Else
                                            Ncry(n_res) = 2072616924.2287652 * MySection.Iyy() / LfySeg(n_res) ^ 2
                                            NyInstable = N_Ed > Ncry(n_res)
                                        End If
                                    End If
                                    ' If any Euler force is exceeded, the Cm and k factors of this
                                    ' segment keep their previous values (zero if never set). The
                                    ' note then reports instability instead of ratios.
                                    If Not NTInstable And Not NyInstable And Not NzInstable Then
                                        ' Cmz0 is a whole-member value, so every segment gets the
                                        ' same Cmz.
                                        Cmz(n_res) = Cmz0

                                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                            maxLambda = Max(lambdaBarYSeg(0), lambdaBarZSeg(n_res))

                                            If Not flagcont Then
                                                ' For example, N_Ed/Ncrz = 0.2 with chiZSeg = 0.6
                                                ' gives 0.8 / 0.88 ≈ 0.909.
                                                muZ(n_res) = (1.0 - N_Ed / Ncrz(n_res)) / (1.0 - chiZSeg(n_res) * N_Ed / Ncrz(n_res))
                                                ' Elastic critical moment over the segment from Izz,
                                                ' Iw, It and the segment length. lambdaLT0 reuses
                                                ' the WorW left by the lateral-torsional block.
                                                McrNA = 2072616924.2287652 * MySection.Izz() / LfzSeg(n_res) ^ 2 * Sqrt(MySection.Iw() / MySection.Izz() + LfzSeg(n_res) ^ 2 * GSHEAR * MySection.It() / (2072616924.2287652 * MySection.Izz()))
                                                lambdaLT0 = Sqrt(WorW * fya20 / McrNA)
                                            Else
                                                ' Continuous restraint sets muZ to 1, consistent
                                                ' with chiZ = 1 there.
                                                muZ(n_res) = 1.0
                                            End If
                                            ' Without transverse load CmLT0 comes from Psi.
                                            ' Otherwise it uses Mref, the largest moment in the
                                            ' segment, and wMax, the largest deflection from the
                                            ' chord joining the segment ends.
                                            If Abs(EquivalentUniformLoad(LCase, lindex, Lindex2)) < 0.000001 Then
                                                PsiForLinearM(lindex, Lindex2, LCase.MEd, Mref, Psi)
                                                ' For example, Psi = 0.5 and N_Ed/Ncry(0) = 0.2 give
                                                ' 0.79 + 0.105 + 0.36·0.17·0.2 ≈ 0.907.
                                                CmLT0 = 0.79 + 0.21 * Psi + 0.36 * (Psi - 0.33) * N_Ed / Ncry(0)
                                            Else
                                                Mref = 0
                                                wMax = 0
                                                'flèche maximale relative entre les points de maintien
                                                For iSec = lindex To Lindex2
                                                    If Abs(LCase.MEd(iSec)) >= Mref Then Mref = Abs(LCase.MEd(iSec))
                                                    ' For example, w = 0 at both ends and -5 mid-segment
                                                    ' gives wDiff = 5 there.
                                                    wDiff = (LCase.w(Lindex2) - LCase.w(lindex)) / (LCase.xSections(Lindex2) - LCase.xSections(lindex)) * (LCase.xSections(iSec) - LCase.xSections(lindex)) + LCase.w(lindex) - LCase.w(iSec)
                                                    If Abs(wDiff) >= wMax Then wMax = Abs(wDiff)
                                                Next
                                                ' Here the length is the segment's out-of-plane
                                                ' length and Mref is its peak moment. For example, a
                                                ' ratio π²·E·I·wMax / (L²·Mref) of 1.1 at N_Ed/Ncry
                                                ' = 0.2 gives 1.02.
                                                CmLT0 = 1.0 + (2072616924.2287652 * MySection.Iyy() * wMax / (LfzSeg(n_res) ^ 2 * Mref) - 1.0) * N_Ed / Ncry(0)
                                            End If
                                            If Not flagcont Then
                                                ' For example, C1 = 1, N_Ed/Ncrz = 0.2 and N_Ed/NcrT
                                                ' = 0.1 give 0.2·(0.72)^0.25 ≈ 0.184.
                                                lambdaLT0Lim = 0.2 * Sqrt(C1(n_res)) * ((1.0 - N_Ed / Ncrz(n_res)) * (1.0 - N_Ed / NcrT)) ^ 0.25
                                            End If
                                            ' flagcont is tested first, so lambdaLT0 and
                                            ' lambdaLT0Lim, which are never computed under
                                            ' continuous restraint, are not compared.
                                            If flagcont OrElse lambdaLT0 <= lambdaLT0Lim Then
                                                Cmy(n_res) = Cmy0
                                                CmLT(n_res) = 1.0
                                            Else
                                                ' For example, Cmy0 = 0.8, epsY = 1 and aLT = 0.9
                                                ' give 0.8 + 0.2·0.9/1.9 ≈ 0.895. CmLT is never
                                                ' below 1.
                                                Cmy(n_res) = Cmy0 + (1.0 - Cmy0) * Sqrt(epsY) * aLT / (1.0 + Sqrt(epsY) * aLT)
                                                CmLTseg = CmLT0 + (1.0 - CmLT0) * Sqrt(epsY) * aLT / (1.0 + Sqrt(epsY) * aLT)
                                                ' For example, CmLTseg = 0.9 and aLT = 0.9 with
                                                ' amplification terms 0.8 and 0.9 give 0.729 / 0.849
                                                ' ≈ 0.86, which is raised to 1.0.
                                                CmLT(n_res) = Max(CmLTseg ^ 2 * aLT / Sqrt((1.0 - N_Ed / Ncrz(n_res)) * (1.0 - N_Ed / NcrTSeg(n_res))), 1.0)
                                            End If
                                            ' kyy uses the whole-member muY(0) and Ncry(0); kzy
                                            ' uses the segment's muZ.
                                            kyy(n_res) = Cmy(n_res) * CmLT(n_res) * muY(0) / (1.0 - N_Ed / Ncry(0))
                                            ' For example, Cmy = 0.9, CmLT = 1, muY(0) = 0.9 and
                                            ' N_Ed/Ncry(0) = 0.2 give kyy = 0.81 / 0.8 ≈ 1.01. kzy
                                            ' differs from kyy only through muZ.
                                            kzy(n_res) = Cmy(n_res) * CmLT(n_res) * muZ(n_res) / (1.0 - N_Ed / Ncry(0))
                                        Else
                                            maxLambda = Max(lambdaBarZSeg(0), lambdaBarYSeg(n_res))
                                            If Not flagcont Then
                                                ' For zz bending the segmented axis is y, so muY
                                                ' comes from the segment's Ncry and chiYSeg.
                                                muY(n_res) = (1.0 - N_Ed / Ncry(n_res)) / (1.0 - chiYSeg(n_res) * N_Ed / Ncry(n_res))
                                            Else
                                                muY(n_res) = 1.0
                                            End If
                                            ' kyz uses the segment's muY and kzz uses the
                                            ' whole-member muZ(0). Both are amplified by the
                                            ' whole-member Ncrz(0).
                                            kyz(n_res) = Cmz(n_res) * muY(n_res) / (1.0 - N_Ed / Ncrz(0))
                                            kzz(n_res) = Cmz(n_res) * muZ(0) / (1.0 - N_Ed / Ncrz(0))
                                        End If
                                    End If

                                    ' National-annex class 4 interaction, using effective
                                    ' properties and k,p0.2,θ. For yy bending the moment term is
                                    ' divided by chiLT.
                                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                        ratioMN1(n_res) = N_Ed / (chiYSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kyy(n_res) * Mmax / (chiLT(n_res) * WeffY * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                        ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kzy(n_res) * Mmax / (chiLT(n_res) * WeffY * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                    Else
                                        ' For zz bending there is no lateral-torsional reduction,
                                        ' so the moment term uses WeffZ alone.
                                        ratioMN1(n_res) = N_Ed / (chiYSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kyz(n_res) * Mmax / (WeffZ * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                        ratioMN2(n_res) = N_Ed / (chiZSeg(n_res) * Aeff * kp02Theta * fya20 / gammafi.GammaMfi_steel) + kzz(n_res) * Mmax / (WeffZ * kp02Theta * fya20 / gammafi.GammaMfi_steel)
                                    End If
                                End If
                            End If
                        End If

                        ' Unset segment ratios stay at -1 and pass.
                        CombFireSatisfied = CombFireSatisfied And ratioBuck(n_res) <= 1 And ratioLT(n_res) <= 1 And ratioMN1(n_res) <= 1 And ratioMN2(n_res) <= 1
                        ' The buckling ratio is the same for every segment, so no position is kept
                        ' for it.
                        If ratioBuck(n_res) > Criterium(5) Then
                            Criterium(5) = ratioBuck(n_res)
                        End If
                        If ratioLT(n_res) > Criterium(6) Then
                            Criterium(6) = ratioLT(n_res)
                            ' MaxCrit stores the segment index here, printed later as index + 1.
                            MaxCrit(6) = n_res
                        End If
                        If ratioMN1(n_res) > Criterium(7) Then
                            Criterium(7) = ratioMN1(n_res)
                            ' Like slot 6, MaxCrit(7) and MaxCrit(8) hold segment indices rather
                            ' than abscissas.
                            MaxCrit(7) = n_res
                        End If
                        If ratioMN2(n_res) > Criterium(8) Then
                            Criterium(8) = ratioMN2(n_res)
                            MaxCrit(8) = n_res
                        End If

                        ' n_res never passes the last segment index, Count - 2. Outside the
                        ' discrete-restraint case n_resp is 0 and n_res stays 0.
                        If MyMember.LateralRestraints.xSections.Count - 1 > n_resp Then
                            ' With discrete restraints this block runs at every section, so n_res
                            ' moves on by one per section until it reaches Count - 2. It then
                            ' stays there, and later sections re-evaluate the last segment.
                            n_res = n_resp
                        End If
                    End If

                Next
                ' The sheet reads the member envelope again.
                Mmax = Max(Abs(LCase.Mmax), Abs(LCase.Mmin))

                ' And binds tighter than Or. The results are merged when the combination passes,
                ' when Rule is on the last option with a non-zero i_val, or when a thickness-load
                ' run reaches a zero i_val. The same test guards the note and the final merge
                ' further down, so keep them in step.
                If CombFireSatisfied Or (Rule AndAlso i_option = maxval) And i_val > 0.000001 Or (i_ThicknessLoad AndAlso i_val < 0.000001) Then
                    For iCrit = 0 To 12
                        ' The strict comparison keeps the earlier combination on a tie.
                        If Criterium(iCrit) > GammaFLS(iCrit) Then
                            GammaFLS(iCrit) = Criterium(iCrit)
                            indcombFLS(iCrit) = I
                            ' xsection takes whatever MaxCrit holds for the slot: an abscissa for
                            ' slots 0 to 4 and a segment index for slots 6 to 8.
                            xsection(iCrit) = MaxCrit(iCrit)
                        End If
                    Next
                End If

                ' Unlike the criterion merge above, this one needs Rule or thickness-load mode.
                ' Under any other option FireSatisfied is not lowered here.
                If Rule AndAlso (CombFireSatisfied Or (i_option = maxval AndAlso i_val > 0.000001)) OrElse i_ThicknessLoad AndAlso (CombFireSatisfied Or i_val < 0.000001) Then
                    ' This only lowers FireSatisfied. The same merge runs again below for I >=
                    ' i_comb1, which changes nothing because And is idempotent.
                    FireSatisfied = FireSatisfied AndAlso CombFireSatisfied
                End If
                ' In thickness-load mode i_val is a duration in minutes, and anything under 15 is
                ' never accepted.
                If i_ThicknessLoad AndAlso i_val < 15 Then FireSatisfied = False

                If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Or NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                    If CombFireSatisfied Or (Rule AndAlso i_option = maxval AndAlso i_val > 0.000001) OrElse (i_ThicknessLoad AndAlso i_val < 0.000001) Then
                        ' i_comb1 is the first combination printed; later ones start on a new
                        ' page.
                        If I > i_comb1 Then SautePage()

                        ' The heading carries the combination label built earlier, with its G and
                        ' variable load factors.
                        AddTitre(3, Bloc("COMBINATION").ToUpper() & ": " & StringDLF)
                        ' Format with "00" prints whole degrees with at least two digits, so 552.4
                        ' prints as 552.
                        AddLigneNDC(TABW2 & Bloc("CRITICALTEMP") & "\T60\I\Sq\s\i\-a,crit\=\T68= " & Format(Temp_crit, "00") & " °C\=")
                        If Not CombFireSatisfied Then
                            ' A failed combination gets at most one message: no thickness found
                            ' under Rule, or no resistance when the duration is under 15 minutes.
                            If Rule Then
                                AddLigneNDC("\TW2\G" & Bloc("NOTHICKNESS") & "\g\=")
                            ElseIf i_val < 15 Then
                                AddLigneNDC("\TW2\G" & Bloc("NORESISTANCE") & "\g\=")
                            End If
                        End If
                        Dim strunit As String = ""
                        Dim strnbcar As String = "0.0"
                        ' Contour and hollow protections print in mm with the default "0.0"
                        ' pattern.
                        If MyFire.Protection = Enum_FireProtection.Contour Then
                            strunit = " mm\="
                        ElseIf MyFire.Protection = Enum_FireProtection.Hollow Then
                            strunit = " mm\="
                        ElseIf MyFire.Protection = Enum_FireProtection.Paint Then
                            strunit = " \=\Sm\s\=m\="
                            If Rule Then
                                ' i_val is ByVal, so this scaling by 1000 stays inside this call.
                                ' Every later test on i_val in this call sees the scaled value.
                                ' The digit pattern grows with the magnitude.
                                i_val = i_val * 1000
                                If i_val < 100 Then
                                    ' For example, 0.35 scales to 350, which lies between 100 and
                                    ' 1000 and prints with "000" as 350.
                                    strnbcar = "00"
                                ElseIf i_val < 1000 Then
                                    strnbcar = "000"
                                Else
                                    strnbcar = "0000"
                                End If
                            ElseIf MyFire.Thickness < 100 Then
                                strnbcar = "00"
                            ElseIf MyFire.Thickness < 1000 Then
                                strnbcar = "000"
                            Else
                                strnbcar = "0000"
                            End If
                        End If

                        If Rule Then
                            If CombFireSatisfied Then
                                If i_val < 0.000001 Then
                                    ' Under Rule, a passing combination at zero thickness means
                                    ' protection is not needed.
                                    AddLigneNDC(TABW2 & Bloc("THICKNESS") & "\T60\G" & Bloc("UNNECESSARYPROT") & "\g\=")
                                Else
                                    AddLigneNDC(TABW2 & Bloc("THICKNESS") & "\T60\Id\i\-p\=\T68= \=\G" & Format(i_val, strnbcar) & strunit & "\g\=")
                                End If
                            Else
                                ' A failing combination under Rule still prints the thickness it
                                ' was checked with, labelled as the maximum thickness.
                                AddLigneNDC(TABW2 & Bloc("MAXITHICKNESS") & "\T60\Id\i\-p\=\T68= \=\G" & Format(i_val, strnbcar) & strunit & "\g\=")
                            End If

                            ' Under Rule the time printed is the required duration taken from
                            ' ind_Resistance, not i_val, which holds a thickness.
                            AddLigneNDC(TABW2 & Bloc("STEELTEMP") & " " & Bloc("ATB") & " " & CStr(Duration(MyFire.ind_Resistance)) & " min\T60\I\Sq\s\i\-a\=\T68= " & Format(TempF, "00") & " °C\=")
                            AddTitre(3, Bloc("CROSSSECTIONS") & " " & Bloc("ATB") & " " & CStr(Duration(MyFire.ind_Resistance)) & " min")
                        Else
                            ' CInt rounds half to even. Adding 1e-6 makes an exact half round up,
                            ' so 30.5 prints as 31.
                            If i_val < 240 Then AddLigneNDC(TABW2 & Bloc("ACTUALRESISTANCE") & "\T60\G" & CStr(CInt(i_val + 0.000001)) & " min\g\=")
                            ' Printed only for a passing combination of at least 15 minutes.
                            If CombFireSatisfied AndAlso i_val >= 15 Then AddLigneNDC(TABW2 & Bloc("RESISTANCE") & "\T60\GR" & CStr(StandardfireClass(i_val + 0.000001)) & "\g\=")
                            ' In the other modes i_val is the duration, printed in whole minutes.
                            AddLigneNDC(TABW2 & Bloc("STEELTEMP") & " " & Bloc("ATB") & " " & CStr(CInt(i_val + 0.000001)) & " min\T60\I\Sq\s\i\-a\=\T68= " & Format(TempF, "00") & " °C\=")
                            AddTitre(3, Bloc("CROSSSECTIONS") & " " & Bloc("ATB") & " " & CStr(CInt(i_val + 0.000001)) & " min")
                        End If

                        AddLigneNDC(TABW2 & Bloc("CLASS") & TAB01 & CStr(I_case))

                        ' Effective properties are printed only for class 4, for the bending axis.
                        If I_case = 4 Then
                            AddLigneNDC(TABW2 & Bloc("PROPERTIES") & "\T60\IA\i\-eff\=\T68= " & GetStringInUnit(Aeff, Enum_TypeOfVariable.Surface, False) & " cm\+2\=")

                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                AddLigneNDC("\T60\IW\i\-eff,y,com\=\T68= " & GetStringInUnit(WeffYCom, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                                AddLigneNDC("\T60\IW\i\-eff,y,ten\=\T68= " & GetStringInUnit(WeffYTen, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                            Else
                                AddLigneNDC("\T60\IW\i\-eff,z,com\=\T68= " & GetStringInUnit(WeffZCom, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                                AddLigneNDC("\T60\IW\i\-eff,z,ten\=\T68= " & GetStringInUnit(WeffZTen, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
                            End If

                        End If
                        ' The label follows the factor actually used: k,y,θ for classes 1 to 3,
                        ' and kp02Theta under two different labels for class 4 depending on i_RV.
                        If I_case < 4 Then
                            AddLigneNDC(TABW2 & Bloc("YIELDFACT") & "\T60\Ik\i\-y,\Sq\s\=\T68= " & Format(kyTheta, "0.000"))
                        ElseIf i_RV = 0 Then
                            AddLigneNDC(TABW2 & Bloc("YIELDFACT") & "\T60\Ik\i\-0,2p,\Sq\s\=\T68= " & Format(kp02Theta, "0.000"))
                        Else
                            AddLigneNDC(TABW2 & Bloc("YIELDFACT") & "\T60\Ik\i\-p0,2,\Sq\s\=\T68= " & Format(kp02Theta, "0.000"))
                        End If

                        ' kE,θ is printed only when there is axial force or moment and the member
                        ' is not continuously restrained.
                        If (N_Ed > 0.000001 Or Mmax > 0.000001) AndAlso Not flagcont Then AddLigneNDC(TABW2 & Bloc("YOUNGFACT") & "\T60\Ik\i\-E,\Sq\s\=\T68= " & Format(kETheta, "0.000"))

                        ' kappa1 and kappa2 appear only when there is a moment, and only on the
                        ' formulation that applies them.
                        If Mmax > 0.000001 Then
                            If I_case < 4 OrElse i_RV = 0 Then
                                AddLigneNDC(TABW2 & Bloc("NONUNIFORMFACTS") & "\T60\I\Sk\s\i\-1\=\T68= " & Format(kappa1, "0.000"))
                                AddLigneNDC("\TW2\T60\I\Sk\s\i\-2\=\T68= " & Format(kappa2, "0.000"))
                            End If
                        End If

                        SauteLigne()

                        ' The axial criterion has no abscissa, because N_Ed and NplfiRd are the
                        ' same at every section.
                        AddLigneNDC(TABW2 & Bloc("AXIAL") & "\T60\SG\s\-fi,N,max\=\T68" & CriteriaInNDC(Criterium(0)))
                        ' Slots 1 to 4 print the abscissa where each maximum was first reached.
                        AddLigneNDC(TABW2 & Bloc("SHEAR") & " (" & Bloc("AT") & " x = " & GetStringInUnit(MaxCrit(1), Enum_TypeOfVariable.Length, True) & ")\T60\SG\s\-fi,V,max\=\T68" & CriteriaInNDC(Criterium(1)))
                        AddLigneNDC(TABW2 & Bloc("MOMENT") & " (" & Bloc("AT") & " x = " & GetStringInUnit(MaxCrit(2), Enum_TypeOfVariable.Length, True) & ")\T60\SG\s\-fi,M,max\=\T68" & CriteriaInNDC(Criterium(2)))
                        AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & " (" & Bloc("AT") & " x = " & GetStringInUnit(MaxCrit(3), Enum_TypeOfVariable.Length, True) & ")\T60\SG\s\-fi,MN,max\=\T68" & CriteriaInNDC(Criterium(3)))
                        AddLigneNDC(TABW2 & Bloc("INTERACTIONMV") & " (" & Bloc("AT") & " x = " & GetStringInUnit(MaxCrit(4), Enum_TypeOfVariable.Length, True) & ")\T60\SG\s\-fi,MV,max\=\T68" & CriteriaInNDC(Criterium(4)))
                        SauteLigne()

                        '----------------------------------------------------------
                        'TABLEAU DE VERFICATION SECTION PAR SECTION
                        '----------------------------------------------------------
                        Dim lenghtscolumn() As Integer = {15, 10, 10, 10, 10, 10}
                        ' Centres the table. A total width of 65 gives 50 - CInt(32.5) = 18,
                        ' because CInt rounds half to even.
                        Dim lengthTotal As Integer = 0
                        For jCol = 0 To lenghtscolumn.GetUpperBound(0)
                            lengthTotal += lenghtscolumn(jCol)
                        Next

                        ' Starts a new page when the header and a few rows would pass 54 lines,
                        ' the same limit used for the rows below.
                        If nbLignes + 4 > 54 Then SautePage()
                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(lengthTotal / 2), "00"))
                        InitialiseLigne(6, HLIGNEENTETE)
                        AddCelluleFond(lenghtscolumn(0), 15, PositionTexteInCell.Centre, "Section No.")
                        AddCelluleFond(lenghtscolumn(1), 15, PositionTexteInCell.Centre, "\SG\s\-fi,N\=")
                        AddCelluleFond(lenghtscolumn(2), 15, PositionTexteInCell.Centre, "\SG\s\-fi,V\=")
                        AddCelluleFond(lenghtscolumn(3), 15, PositionTexteInCell.Centre, "\SG\s\-fi,M\=")
                        AddCelluleFond(lenghtscolumn(4), 15, PositionTexteInCell.Centre, "\SG\s\-fi,MN\=")
                        AddCelluleFond(lenghtscolumn(5), 15, PositionTexteInCell.Centre, "\SG\s\-fi,MV\=")
                        ' Reset before the rows so the footnote reflects this table only.
                        iError = 0

                        For iSec = 0 To LCase.xSections.Count - 1
                            InitialiseLigne(6, HLIGNE)
                            ' Rows are numbered from 1, while the arrays are indexed from 0.
                            AddCellule(lenghtscolumn(0), 15, PositionTexteInCell.Centre, CStr(iSec + 1))
                            AddCellule(lenghtscolumn(1), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(ratioN(iSec), 1, iError))
                            AddCellule(lenghtscolumn(2), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(ratioV(iSec), 1, iError))
                            AddCellule(lenghtscolumn(3), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(ratioM(iSec), 1, iError))
                            AddCellule(lenghtscolumn(4), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(ratioMN(iSec), 1, iError))
                            AddCellule(lenghtscolumn(5), 15, PositionTexteInCell.Centre, ValueInTableOfNDC(ratioMV(iSec), 1, iError))
                            ' The header is repeated after a page break, but not after the last
                            ' row.
                            If nbLignes > 54 AndAlso iSec < LCase.xSections.Count - 1 Then
                                FinTableau()
                                SautePage()
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(lengthTotal / 2), "00"))
                                InitialiseLigne(6, HLIGNEENTETE)
                                AddCelluleFond(lenghtscolumn(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(lenghtscolumn(1), 15, PositionTexteInCell.Centre, "\SG\s\-fi,N\=")
                                AddCelluleFond(lenghtscolumn(2), 15, PositionTexteInCell.Centre, "\SG\s\-fi,V\=")
                                AddCelluleFond(lenghtscolumn(3), 15, PositionTexteInCell.Centre, "\SG\s\-fi,M\=")
                                AddCelluleFond(lenghtscolumn(4), 15, PositionTexteInCell.Centre, "\SG\s\-fi,MN\=")
                                AddCelluleFond(lenghtscolumn(5), 15, PositionTexteInCell.Centre, "\SG\s\-fi,MV\=")
                            End If
                        Next

                        FinTableau()
                        ' The footnote is printed when iError comes back above 0.
                        If iError > 0 Then AddLigneNDC("\T" & Format(50 - CInt(lengthTotal / 2), "00") & " \+(1)\= " & Bloc("NEGLECTED"))
                        If nbpointsth > 15 Then SautePage()
                        '------------------------------------------
                        'STABILITE DES PIECES
                        '------------------------------------------
                        If Rule Then
                            ' Under Rule the title shows the required duration; otherwise it shows
                            ' the resistance time from i_val.
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " " & Bloc("ATB") & " " & CStr(Duration(MyFire.ind_Resistance)) & " min - " & Bloc("BUCKLING"))
                        Else
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " " & Bloc("ATB") & " " & CStr(CInt(i_val + 0.000001)) & " min - " & Bloc("BUCKLING"))
                        End If

                        'flambement par flexion
                        If Abs(N_Ed) <= 0.000001 Then
                            AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & "\T60\IN\i\-fi,Ed\= = 0")
                        ElseIf N_Ed < 0.000001 Then
                            ' Reached only when N_Ed is below -1e-6, that is tension, because the
                            ' zero case is caught first.
                            AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & "\T60\IN\i\-fi,Ed\= < 0")
                        Else
                            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                ' Lengths at or below 1e-6 are hidden, which drops the 1e-6
                                ' placeholder used for the restrained axis under continuous
                                ' restraint.
                                If Lfy > 0.000001 Then AddLigneNDC(TABW2 & Bloc("LENGTHY") & "\T60\Il\i\-fi,y\=\T68= " & GetStringInUnit(Lfy, Enum_TypeOfVariable.Length, True))
                                If Flag Then
                                    If Lfz > 0.000001 Then AddLigneNDC(TABW2 & Bloc("LENGTHZ") & "\T60\Il\i\-fi,z\=\T68= " & GetStringInUnit(Lfz, Enum_TypeOfVariable.Length, True))
                                ElseIf Not flagcont Then
                                    ' Prints the governing segment selected by indexMinZ.
                                    AddLigneNDC(TABW2 & Bloc("LENGTHZ") & "\T60\Il\i\-fi,z\=\T68= " & GetStringInUnit(LfzSeg(indexMinZ), Enum_TypeOfVariable.Length, True))
                                End If
                                If Lfy > 0.000001 Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESSY") & "\T60\I\Sl\s\i\-y,\Sq\s\=\T68= " & ValueInTableOfNDC(lambdaBarYTheta))
                                    AddLigneNDC("\TW2\T60\I\Sf\s\i\-y,\Sq\s\=\T68= " & ValueInTableOfNDC(phiY))
                                End If
                                If Flag Then
                                    If Lfz > 0.000001 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESSZ") & "\T60\I\Sl\s\i\-z,\Sq\s\=\T68= " & ValueInTableOfNDC(lambdaBarZTheta))
                                        AddLigneNDC("\TW2\T60\I\Sf\s\i\-z,\Sq\s\=\T68= " & ValueInTableOfNDC(phiZ))
                                    End If
                                ElseIf Not flagcont Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESSZ") & "\T60\I\Sl\s\i\-z,\Sq\s\=\T68= " & ValueInTableOfNDC(lambdaBarZThetaSeg(indexMinZ)))
                                    AddLigneNDC("\TW2\T60\I\Sf\s\i\-z,\Sq\s\=\T68= " & ValueInTableOfNDC(phiZSeg(indexMinZ)))
                                End If
                            Else
                                If Flag Then
                                    If Lfy > 0.000001 Then AddLigneNDC(TABW2 & Bloc("LENGTHY") & "\T60\Il\i\-fi,y\=\T68= " & GetStringInUnit(Lfy, Enum_TypeOfVariable.Length, True))
                                ElseIf Not flagcont Then
                                    AddLigneNDC(TABW2 & Bloc("LENGTHY") & "\T60\Il\i\-fi,y\=\T68= " & GetStringInUnit(LfySeg(indexMinY), Enum_TypeOfVariable.Length, True))
                                End If
                                If Lfz > 0.000001 Then AddLigneNDC(TABW2 & Bloc("LENGTHZ") & "\T60\Il\i\-fi,z\=\T68= " & GetStringInUnit(Lfz, Enum_TypeOfVariable.Length, True))
                                If Flag Then
                                    If Lfy > 0.000001 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESSY") & "\T60\I\Sl\s\i\-y,\Sq\s\=\T68= " & ValueInTableOfNDC(lambdaBarYTheta))
                                        AddLigneNDC("\TW2\T60\I\Sf\s\i\-y,\Sq\s\=\T68= " & ValueInTableOfNDC(phiY))
                                    End If
                                ElseIf Not flagcont Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESSY") & "\T60\I\Sl\s\i\-y,\Sq\s\=\T68= " & ValueInTableOfNDC(lambdaBarYThetaSeg(indexMinY)))
                                    AddLigneNDC("\TW2\T60\I\Sf\s\i\-y,\Sq\s\=\T68= " & ValueInTableOfNDC(phiYSeg(indexMinY)))
                                End If
                                If Lfz > 0.000001 Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESSZ") & "\T60\I\Sl\s\i\-z,\Sq\s\=\T68= " & ValueInTableOfNDC(lambdaBarZTheta))
                                    AddLigneNDC("\TW2\T60\I\Sf\s\i\-z,\Sq\s\=\T68= " & ValueInTableOfNDC(phiZ))
                                End If
                            End If
                            ' chiMin is the smaller of the two axis factors. With segments, the
                            ' segmented axis contributes its minimum over the segments.
                            AddLigneNDC(TABW2 & Bloc("BUCKLINGFACT") & "\T60\I\Sc\s\i\-fi,min\=\T68= " & ValueInTableOfNDC(chiMin))
                            AddLigneNDC(TABW2 & Bloc("MEMBERRESISTANCE") & "\T60\IN\i\-b,fi,t,Rd\=\T68= " & GetStringInUnit(NbfiRd, Enum_TypeOfVariable.Force, True))
                            AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,b\=\T68" & CriteriaInNDC(Criterium(5)))
                        End If

                        'stabilité des pièces sollicitées en flexion (axe fort)
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            If Rule Then
                                AddTitre(3, Bloc("MEMBERRESISTANCE") & " " & Bloc("ATB") & " " & CStr(Duration(MyFire.ind_Resistance)) & " min - " & Bloc("LTBUCKLING"))
                            Else
                                AddTitre(3, Bloc("MEMBERRESISTANCE") & " " & Bloc("ATB") & " " & CStr(CInt(i_val + 0.000001)) & " min - " & Bloc("LTBUCKLING"))
                            End If
                            ' Continuous restraint is reported as no lateral-torsional check, in
                            ' line with chiLT = 1 there.
                            If flagcont Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " " & Bloc("CONTINUOUS"))
                            ElseIf Mmax <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & "\T60\IM\i\-fi,Ed\= = 0")
                            ElseIf N_Ed < 0 AndAlso MmeryfiEd <= 0.000001 Then
                                ' For example, Mmax = 10 reduced by 16 gives MmeryfiEd = -6, so
                                ' the check is reported as not needed because the flanges are in
                                ' tension.
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " " & Bloc("TENSIONFLANGES"))
                            Else
                                If N_Ed < 0 Then
                                    ' Under tension, the reduced moment used in ratioLT is printed
                                    ' before the curve and factors.
                                    AddLigneNDC(TABW2 & Bloc("EFFMOMENT") & "\T60\IM\i\-fi,Ed\= = " & GetStringInUnit(MmeryfiEd, Enum_TypeOfVariable.None, False) & " kN.m")
                                    SauteLigne()
                                End If
                                AddLigneNDC(TABW2 & Bloc("LTCURVE") & TAB01 & lst_BucklingCurves(LTCurve))
                                SauteLigne()
                                ' On the first formulation alphaLT equals alphaTheta, so the
                                ' printed value is 0.65·epsilon rather than the curve's factor.
                                AddLigneNDC(TABW2 & Bloc("IMPERFECTION") & "\T60\I\Sa\s\i\-LT\=\T68= " & GetStringInUnit(alphaLT, Enum_TypeOfVariable.None, False))
                                SauteLigne()

                                ' Still -1 when no segment produced a ratio.
                                If Criterium(6) < 0 Then
                                    AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                                ElseIf Flag Then
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,LT,max\=\T68" & CriteriaInNDC(Criterium(6)))
                                Else
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(MaxCrit(6)) + 1) & ")\T60\SG\s\-fi,LT,max\=\T68" & CriteriaInNDC(Criterium(6)))
                                End If
                                If NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                                    Dim lun As Integer
                                    ' Flag has a single segment. The discrete-restraint case lists
                                    ' every segment from 0 to Count - 2.
                                    If Flag Then
                                        lun = 0
                                    Else
                                        lun = MyMember.LateralRestraints.xSections.Count - 2
                                    End If
                                    For iSeg = 0 To lun
                                        SauteLigne()
                                        ' Segment n lies between restraints n and n + 1, counted
                                        ' from 1.
                                        AddLigneNDC("\TW2\G" & Bloc("SEGMENT") & " " & CStr(iSeg + 1) & " (" & Bloc("BETWEENRESTRAINTS") & " " & CStr(iSeg + 1) & " & " & CStr(iSeg + 2) & ")\g")
                                        AddLigneNDC(TABW2 & Bloc("LENGTHZ") & "\T60\Il\i\-fi,z\= \T68= " & GetStringInUnit(LfzSeg(iSeg), Enum_TypeOfVariable.Length, True))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("FACTORS") & " C\-i\=\T60\IC\i\-1\= \T68= " & GetStringInUnit(C1(iSeg), Enum_TypeOfVariable.None, False))
                                        AddLigneNDC("\T60\IC\i\-2\= \T68= " & GetStringInUnit(C2(iSeg), Enum_TypeOfVariable.None, False))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("MCR") & "\T60\IM\i\-cr\= \T68= " & GetStringInUnit(Mcr(iSeg), Enum_TypeOfVariable.Moment, True))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\I\Sl\s\i\-LT,\Sq\s\-,com\= \T68= " & GetStringInUnit(lambdaLTTheta(iSeg), Enum_TypeOfVariable.None, False))
                                        AddLigneNDC("\TW2\T60\I\Sf\s\i\-LT,\Sq\s\-,com\= \T68= " & GetStringInUnit(phiLT(iSeg), Enum_TypeOfVariable.None, False))
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\I\Sc\s\i\-LT,fi\= \T68= " & GetStringInUnit(chiLT(iSeg), Enum_TypeOfVariable.None, False))
                                        SauteLigne()
                                        ' A segment never evaluated still holds -1 when its ratio
                                        ' is passed here.
                                        AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,LT\= \T68" & CriteriaInNDC(ratioLT(iSeg)))
                                    Next
                                End If
                            End If
                        End If

                        If Rule Then
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " " & Bloc("ATB") & " " & CStr(Duration(MyFire.ind_Resistance)) & " min - " & Bloc("MNBUCKLING"))
                        Else
                            AddTitre(3, Bloc("MEMBERRESISTANCE") & " " & Bloc("ATB") & " " & CStr(CInt(i_val + 0.000001)) & " min - " & Bloc("MNBUCKLING"))
                        End If
                        ' The interaction check applies only to compression with moment. Any other
                        ' case prints which condition is missing.
                        If N_Ed <= 0 OrElse Mmax <= 0.000001 Then
                            If N_Ed <= 0 AndAlso Mmax <= 0.000001 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & "\T60\I N\i\-fi,Ed\= <= 0, M\-fi,Ed\= = 0")
                            ElseIf N_Ed <= 0 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & "\T60\I N\i\-fi,Ed\= <= 0")
                            Else
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & "\T60\I M\i\-fi,Ed\= = 0")
                            End If
                        ElseIf NyInstable Or NzInstable Or NTInstable Then
                            ' Builds one line listing each exceeded Euler force, separated by
                            ' commas after the first.
                            Dim StrInstable As String = TABW2 & Bloc("INSTABLE") & " " & Bloc("BECAUSE") & TAB01
                            If NyInstable Then StrInstable &= " N\-fi,Ed\= > N\-cr,y\="
                            If NzInstable Then
                                If NyInstable Then
                                    StrInstable &= ", \IN\i\-fi,Ed\= > \IN\i\-cr,z\="
                                Else
                                    StrInstable &= "\I N\i\-fi,Ed\= > \IN\i\-cr,z\="
                                End If
                            End If
                            If NTInstable Then
                                If NyInstable Or NzInstable Then
                                    StrInstable &= ", \IN\i\-fi,Ed\= > \IN\i\-cr,TF\="
                                Else
                                    StrInstable &= "\I N\i\-fi,Ed\= > \IN\i\-cr,TF\="
                                End If
                            End If
                            AddLigneNDC(StrInstable)
                        Else
                            ' A maximum at or below 0 means no segment produced an interaction
                            ' ratio.
                            If Criterium(7) <= 0 Then
                                AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                            Else
                                Dim Etiq1 As String = ""
                                Dim Etiq2 As String = ""
                                ' The labels follow the two formulations: 4.21a/b for classes 1
                                ' and 2, 4.21c/d for class 3 or recommended values, and national
                                ' annex (8)/(9) for class 4 with national-annex values. The same
                                ' mapping is repeated per segment and in the synthesis.
                                If I_case <= 2 Then
                                    Etiq1 &= " 4.21a"
                                    Etiq2 &= " 4.21b"
                                ElseIf I_case = 3 OrElse i_RV = 0 Then
                                    Etiq1 &= " 4.21c"
                                    Etiq2 &= " 4.21d"
                                Else
                                    Etiq1 &= " " & Bloc("NATIONALANNEX") & " (8)"
                                    Etiq2 &= " " & Bloc("NATIONALANNEX") & " (9)"
                                End If
                                If Flag Then
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & Etiq1 & "\T60\SG\s\-fi,bMN1,max\=\T68" & CriteriaInNDC(Criterium(7)))
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & Etiq2 & "\T60\SG\s\-fi,bMN2,max\=\T68" & CriteriaInNDC(Criterium(8)))
                                Else
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & Etiq1 & " : (" & Bloc("SEGMENT") & " " & CStr(CInt(MaxCrit(7)) + 1) & ")\T60\SG\s\-fi,bMN1,max\=\T68" & CriteriaInNDC(Criterium(7)))
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & Etiq2 & " : (" & Bloc("SEGMENT") & " " & CStr(CInt(MaxCrit(8)) + 1) & ")\T60\SG\s\-fi,bMN2,max\=\T68" & CriteriaInNDC(Criterium(8)))
                                End If
                            End If
                            SauteLigne()
                            If NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                                If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                    AddLigneNDC(TABW2 & Bloc("LENGTHY") & "\T60\Il\i\-fi,y\= \T68= " & GetStringInUnit(Lfy, Enum_TypeOfVariable.Length, True))
                                    ' Ncry(0) is printed only for class 4 with national-annex
                                    ' values, where it sets the slenderness.
                                    If I_case = 4 AndAlso i_RV = 1 Then
                                        AddLigneNDC(TABW2 & Bloc("NCRY") & "\T60\IN\i\-cr,y\= \T68= " & GetStringInUnit(Ncry(0), Enum_TypeOfVariable.Force, True))
                                    End If
                                Else
                                    AddLigneNDC(TABW2 & Bloc("LENGTHZ") & "\T60\Il\i\-fi,z\= \T68= " & GetStringInUnit(Lfz, Enum_TypeOfVariable.Length, True))
                                    If I_case = 4 AndAlso i_RV = 1 Then
                                        AddLigneNDC(TABW2 & Bloc("NCRZ"))
                                        AddLigneNDC("\T60\IN\i\-cr,z\= \T68= " & GetStringInUnit(Ncrz(0), Enum_TypeOfVariable.Force, True))
                                        AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\I\Sm\s\i\-z\= \T68= " & GetStringInUnit(muZ(0), Enum_TypeOfVariable.None, False))
                                    End If

                                End If
                                SauteLigne()
                            End If

                            ' A second walk over the sections prints each segment. A segment
                            ' prints when a section lies on restraint n_res and that restraint is
                            ' not the last, or once at the last section under continuous
                            ' restraint.
                            n_res = 0
                            For j = 0 To LCase.xSections.Count - 1
                                ' Unlike the check loop, n_res here advances only when a section
                                ' lies on restraint n_res, so each segment is printed once, at its
                                ' starting section.
                                If (Not flagcont AndAlso Abs(LCase.xSections(j) - MyMember.LateralRestraints.xSections(n_res).x) <= 0.000001 AndAlso n_res < MyMember.LateralRestraints.xSections.Count - 1) OrElse (flagcont AndAlso j = LCase.xSections.Count - 1) Then

                                    ' Same n_resp rule as in the check loop: the next restraint
                                    ' with discrete restraints, and 0 otherwise.
                                    If Not flagcont And KeyPointsRestraints Then
                                        n_resp = n_res + 1
                                    Else
                                        n_resp = 0
                                    End If
                                    If Not flagcont Then
                                        AddLigneNDC("\TW2\G" & Bloc("SEGMENT") & " " & CStr(n_res + 1) & " (" & Bloc("BETWEENRESTRAINTS") & " " & CStr(n_res + 1) & " & " & CStr(n_res + 2) & ")\g")
                                    End If
                                    If NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                                            If Not flagcont Then
                                                AddLigneNDC(TABW2 & Bloc("LENGTHZ") & "\T60\Il\i\-fi,z\= \T68= " & GetStringInUnit(LfzSeg(n_res), Enum_TypeOfVariable.Length, True))
                                                SauteLigne()

                                                ' The first formulation shows the beta factors. The
                                                ' class 4 national-annex one shows the segment's
                                                ' out-of-plane and torsional Euler forces instead.
                                                If I_case < 4 OrElse i_RV = 0 Then
                                                    AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & " \Sb\s\-M\= \T60\I\Sb\s\i\-M,y\= \T68= " & GetStringInUnit(betaMy(n_res), Enum_TypeOfVariable.None, False))
                                                    AddLigneNDC("\T60\I\Sb\s\i\-M,LT\= \T68= " & GetStringInUnit(betaMLT(n_res), Enum_TypeOfVariable.None, False))
                                                Else
                                                    AddLigneNDC(TABW2 & Bloc("NCRZ"))
                                                    AddLigneNDC("\T60\IN\i\-cr,z\= \T68= " & GetStringInUnit(Ncrz(n_res), Enum_TypeOfVariable.Force, True))
                                                    AddLigneNDC(TABW2 & Bloc("NCRT") & "\T60\IN\i\-cr,T\= \T68= " & GetStringInUnit(NcrTSeg(n_res), Enum_TypeOfVariable.Force, True))
                                                End If
                                                SauteLigne()
                                            End If

                                            If I_case < 4 OrElse i_RV = 0 Then
                                                AddLigneNDC(TABW2 & Bloc("FACTORS") & " \I\Sm\s\i\-i\= \T60\I\Sm\s\i\-y\= \T68= " & GetStringInUnit(muY(n_res), Enum_TypeOfVariable.None, False))
                                                If Not flagcont Then AddLigneNDC("\T60\I\Sm\s\i\-LT\= \T68= " & GetStringInUnit(muLT(n_res), Enum_TypeOfVariable.None, False))
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & " \Ik\i\-i\= \T60\Ik\i\-y\= \T68= " & GetStringInUnit(kY(n_res), Enum_TypeOfVariable.None, False))
                                                If Not flagcont Then AddLigneNDC("\T60\Ik\i\-LT\= \T68= " & GetStringInUnit(kLT(n_res), Enum_TypeOfVariable.None, False))
                                            Else
                                                ' The national-annex path prints the mu, Cm and kij
                                                ' factors, which are the ones its interaction
                                                ' equations use.
                                                AddLigneNDC(TABW2 & Bloc("FACTORS") & " \I\Sm\s\i\-i\= \T60\I\Sm\s\i\-y\= \T68= " & GetStringInUnit(muY(n_res), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\TW2\T60\I\Sm\s\i\-z\= \T68= " & GetStringInUnit(muZ(n_res), Enum_TypeOfVariable.None, False))
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & " \IC\i\-mi\= \T60\IC\i\-my\= \T68= " & GetStringInUnit(Cmy(n_res), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60\IC\i\-mLT\= \T68= " & GetStringInUnit(CmLT(n_res), Enum_TypeOfVariable.None, False))
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & " \Ik\i\-ij\= \T60\Ik\i\-yy\= \T68= " & GetStringInUnit(kyy(n_res), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60\Ik\i\-zy\= \T68= " & GetStringInUnit(kzy(n_res), Enum_TypeOfVariable.None, False))

                                            End If

                                        Else
                                            If Not flagcont Then
                                                AddLigneNDC(TABW2 & Bloc("LENGTHY") & "\T60\Il\i\-fi,y\= \T68= " & GetStringInUnit(LfySeg(n_res), Enum_TypeOfVariable.Length, True))
                                                SauteLigne()
                                                If I_case < 4 OrElse i_RV = 0 Then
                                                    AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & "\T60\I\Sb\s\i\-M,z\= \T68= " & GetStringInUnit(betaMy(n_res), Enum_TypeOfVariable.None, False))
                                                Else
                                                    AddLigneNDC(TABW2 & Bloc("NCRY"))
                                                    AddLigneNDC("\T60\IN\i\-cr,y\= \T68= " & GetStringInUnit(Ncry(n_res), Enum_TypeOfVariable.Force, True))
                                                    AddLigneNDC(TABW2 & Bloc("NCRT") & "\T60\IN\i\-cr,T\= \T68= " & GetStringInUnit(NcrTSeg(n_res), Enum_TypeOfVariable.Force, True))
                                                End If
                                            End If
                                            SauteLigne()
                                            AddLigneNDC(TABW2 & Bloc("FACTOR") & "\T60\I\Sm\s\i\-z\= \T68= " & GetStringInUnit(If(I_case < 4 OrElse i_RV = 0, muZ(n_res), muY(n_res)), Enum_TypeOfVariable.None, False))
                                            SauteLigne()

                                            If I_case < 4 OrElse i_RV = 0 Then
                                                AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTOR") & "\T60\Ik\i\-z\= \T68= " & GetStringInUnit(kZ(n_res), Enum_TypeOfVariable.None, False))
                                            Else
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("EQUIVALENTUNIFORMMOMENT") & "\T60\IC\i\-mz\= \T68= " & GetStringInUnit(Cmz(n_res), Enum_TypeOfVariable.None, False))
                                                SauteLigne()
                                                AddLigneNDC(TABW2 & Bloc("INTERACTIONFACTORS") & " \Ik\i\-ij\= \T60\Ik\i\-yz\= \T68= " & GetStringInUnit(kyz(n_res), Enum_TypeOfVariable.None, False))
                                                AddLigneNDC("\T60\Ik\i\-zz\= \T68= " & GetStringInUnit(kzz(n_res), Enum_TypeOfVariable.None, False))
                                            End If
                                        End If
                                    End If

                                    SauteLigne()
                                    Dim Etiq1 As String = ""
                                    Dim Etiq2 As String = ""
                                    If I_case <= 2 Then
                                        Etiq1 &= " 4.21a"
                                        Etiq2 &= " 4.21b"
                                    ElseIf I_case = 3 OrElse i_RV = 0 Then
                                        Etiq1 &= " 4.21c"
                                        Etiq2 &= " 4.21d"
                                    Else
                                        Etiq1 &= " " & Bloc("NATIONALANNEX") & " (8)"
                                        Etiq2 &= " " & Bloc("NATIONALANNEX") & " (9)"
                                    End If

                                    ' These are the segment's own ratios. A segment never
                                    ' evaluated still shows its starting value of -1.
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & Etiq1 & "\T60\SG\s\-fi,bMN1\=\T68" & CriteriaInNDC(ratioMN1(n_res)))
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & Etiq2 & "\T60\SG\s\-fi,bMN2\=\T68" & CriteriaInNDC(ratioMN2(n_res)))
                                    ' Moves to the next restraint. With n_resp = 0 outside
                                    ' discrete restraints, this stays at segment 0.
                                    n_res = n_resp
                                    SauteLigne()

                                End If
                            Next
                        End If

                    End If
                End If

            End If
            ' Final merge of this combination's result, for combinations from i_comb1 on.
            If I >= i_comb1 Then
                If CombFireSatisfied Or (Rule AndAlso i_option = maxval AndAlso i_val > 0.000001) OrElse (i_ThicknessLoad AndAlso i_val < 0.000001) Then
                    ' A failed combination lowers FireSatisfied here only under the last Rule
                    ' option with a non-zero i_val, or in a thickness-load run at zero i_val.
                    FireSatisfied = FireSatisfied And CombFireSatisfied
                End If
            End If
            ' The synthesis is written once, after the last checked combination with forces (j_comb).
            If I = j_comb AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then
                ' The gate reads this call's CombFireSatisfied, so when the last combination
                ' fails, a synthesis is printed only in the two special cases.
                If CombFireSatisfied Or (CombFireSatisfied AndAlso i_ThicknessLoad AndAlso i_val < 15) OrElse (Rule AndAlso i_option = maxval AndAlso i_val > 0.000001) OrElse (i_ThicknessLoad AndAlso i_val < 0.000001) Then
                    ' At the synthesis-only level, the synthesis continues on the current page.
                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then SautePage()
                    AddTitre(2, Bloc("SYNTHESIS"))
                    ' LinesA3CR collects plain-text result lines alongside the formatted note.
                    LinesA3CR.Add("FLS VERIFICATIONS")
                    ' LinesA3CR keys follow the bending axis, as in the steel ULS synthesis.
                    Dim AxeV As String = If(MyMember.BendingAxis = Enum_BendingAxis.yy, "Z", "Y")
                    Dim AxeM As String = If(MyMember.BendingAxis = Enum_BendingAxis.yy, "Y", "Z")
                    ' FireSatisfied here is the merge over all earlier calls, not only the last
                    ' combination.
                    If FireSatisfied Or (Rule AndAlso i_option = maxval AndAlso i_val > 0.000001) OrElse (i_ThicknessLoad AndAlso i_val < 0.000001) OrElse (CombFireSatisfied AndAlso i_ThicknessLoad AndAlso i_val < 15) Then
                        AddTitre(3, Bloc("CROSSSECTIONS"))
                        Dim strunit As String = ""
                        Dim strnbcar As String = "0.0"
                        If MyFire.Protection = Enum_FireProtection.Contour Or MyFire.Protection = Enum_FireProtection.Hollow Then
                            strunit = " mm\="
                        ElseIf MyFire.Protection = Enum_FireProtection.Paint Then
                            strunit = " \=\Sm\s\=m\="
                            If Rule Then
                                ' thick is ByRef, so this scaling by 1000 persists in the caller's
                                ' array.
                                thick(indcombFLS(0)) = thick(indcombFLS(0)) * 1000
                                If thick(indcombFLS(0)) < 100 Then
                                    strnbcar = "00"
                                ElseIf thick(indcombFLS(0)) < 1000 Then
                                    strnbcar = "000"
                                Else
                                    strnbcar = "0000"
                                End If
                            ElseIf MyFire.Thickness < 100 Then
                                strnbcar = "00"
                            ElseIf MyFire.Thickness < 1000 Then
                                strnbcar = "000"
                            Else
                                strnbcar = "0000"
                            End If
                        End If

                        ' Under Rule, thick holds a thickness. Otherwise it holds a duration in
                        ' minutes, whose R class is shown only strictly between 15 and 240.
                        If FireSatisfied Then
                            If Rule Then
                                ' The unnecessary-protection test reads this call's i_val, while
                                ' the printed thickness comes from the combination that governs
                                ' the axial criterion.
                                If i_val < 0.000001 Then
                                    AddLigneNDC(TABW2 & Bloc("THICKNESS") & "\T60\G" & Bloc("UNNECESSARYPROT") & "\g\=")
                                    LinesA3CR.Add("  FIRE PROTECTION NOT NECESSARY")
                                Else
                                    AddLigneNDC(TABW2 & Bloc("THICKNESS") & "\T60\Id\i\-p\=\T68=\G " & Format(thick(indcombFLS(0)), strnbcar) & strunit & "\g\=")
                                    ' The plain-text line gives the unit as µm for paint and mm
                                    ' for the other protections.
                                    LinesA3CR.Add("  THICKNESS          = " & Format(thick(indcombFLS(0)), strnbcar) & If(MyFire.Protection = Enum_FireProtection.Paint, " µm", " mm"))
                                End If
                            ElseIf thick(indcombFLS(0)) < 240 And thick(indcombFLS(0)) > 15 Then
                                ' For example, a duration of 47 lies strictly between 15 and 240,
                                ' so its R class is printed. A duration of 240 or more prints
                                ' nothing here.
                                AddLigneNDC(TABW2 & Bloc("RESISTANCE") & "\T60\GR" & CStr(StandardfireClass(thick(indcombFLS(0)) + 0.000001)) & "\g\=")
                                LinesA3CR.Add("  FIRE CLASS         = R" & CStr(StandardfireClass(thick(indcombFLS(0)) + 0.000001)))
                            End If
                        ElseIf Rule Then
                            AddLigneNDC(TABW2 & Bloc("MAXITHICKNESS") & "\T60\Id\i\-p\=\T68=\G " & Format(thick(indcombFLS(0)), strnbcar) & strunit & "\g\=")
                            LinesA3CR.Add("  MAXIMUM THICKNESS  = " & Format(thick(indcombFLS(0)), strnbcar) & If(MyFire.Protection = Enum_FireProtection.Paint, " µm", " mm"))
                        Else
                            ' A failed run outside Rule reports R15 as the minimum class, and the
                            ' duration reached when it is below 240 minutes.
                            AddLigneNDC(TABW2 & Bloc("MINIRESISTANCE") & "\T60\GR15\g\=")
                            LinesA3CR.Add("  MINIMUM FIRE CLASS = R15")
                            If thick(indcombFLS(0)) < 240 Then AddLigneNDC(TABW2 & Bloc("ACTUALRESISTANCE") & "\T60\G" & CStr(CInt(thick(indcombFLS(0)) + 0.000001)) & " min\g\=")
                            If thick(indcombFLS(0)) < 240 Then LinesA3CR.Add("  FIRE RESISTANCE    = " & CStr(CInt(thick(indcombFLS(0)) + 0.000001)) & " min")
                        End If
                        SauteLigne()
                        ' Temperature of the combination that governs the axial criterion. Each
                        ' line below names its own governing combination.
                        AddLigneNDC(TABW2 & Bloc("STEELTEMP") & "\T60\I\Sq\s\i\-a\=\T68= " & Format(TempA(indcombFLS(0)), "00") & " °C\=")
                        LinesA3CR.Add("  STEEL TEMPERATURE  = " & Format(TempA(indcombFLS(0)), "00") & " °C")
                        SauteLigne()
                        ' indcombFLS must already hold a valid combination index for every
                        ' criterion, because entries never updated here are used as they came in.
                        AddLigneNDC(TABW2 & Bloc("AXIAL") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(0)).Name & ") \T60\SG\s\-fi,N,max\=\T68" & CriteriaInNDC(GammaFLS(0)))
                        ' GAMMAFIN has no abscissa, because the axial ratio is the same at every
                        ' section.
                        LinesA3CR.Add("  GAMMAFIN           = " & GetStringInUnit(GammaFLS(0), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(0)).Name & ")")
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("SHEAR") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xsection(1), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(1)).Name & ")")
                        AddLigneNDC("\T60\SG\s\-fi,V,max\=\T68" & CriteriaInNDC(GammaFLS(1)))
                        ' For yy bending AxeV is "Z", giving the key GAMMAFIVZ. zz bending gives
                        ' GAMMAFIVY.
                        LinesA3CR.Add("  GAMMAFIV" & AxeV & "          = " & GetStringInUnit(GammaFLS(1), Enum_TypeOfVariable.None, False) & " (x = " & GetStringInUnit(xsection(1), Enum_TypeOfVariable.None) & " m, " & MyMember.CombinaisonsELF(indcombFLS(1)).Name & ")")
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("MOMENT") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xsection(2), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(2)).Name & ")")
                        AddLigneNDC("\T60\SG\s\-fi,M,max\=\T68" & CriteriaInNDC(GammaFLS(2)))
                        ' The moment keys take the bending axis, so yy bending gives GAMMAFIMY,
                        ' GAMMAFIMYN and GAMMAFIMYV.
                        LinesA3CR.Add("  GAMMAFIM" & AxeM & "          = " & GetStringInUnit(GammaFLS(2), Enum_TypeOfVariable.None, False) & " (x = " & GetStringInUnit(xsection(2), Enum_TypeOfVariable.None) & " m, " & MyMember.CombinaisonsELF(indcombFLS(2)).Name & ")")
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("INTERACTIONMN") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xsection(3), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(3)).Name & ")")
                        AddLigneNDC("\T60\SG\s\-fi,MN,max\=\T68" & CriteriaInNDC(GammaFLS(3)))
                        LinesA3CR.Add("  GAMMAFIM" & AxeM & "N         = " & GetStringInUnit(GammaFLS(3), Enum_TypeOfVariable.None, False) & " (x = " & GetStringInUnit(xsection(3), Enum_TypeOfVariable.None) & " m, " & MyMember.CombinaisonsELF(indcombFLS(3)).Name & ")")
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("INTERACTIONMV") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xsection(4), Enum_TypeOfVariable.Length, True) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(4)).Name & ")")
                        AddLigneNDC("\T60\SG\s\-fi,MV,max\=\T68" & CriteriaInNDC(GammaFLS(4)))
                        LinesA3CR.Add("  GAMMAFIM" & AxeM & "V         = " & GetStringInUnit(GammaFLS(4), Enum_TypeOfVariable.None, False) & " (x = " & GetStringInUnit(xsection(4), Enum_TypeOfVariable.None) & " m, " & MyMember.CombinaisonsELF(indcombFLS(4)).Name & ")")
                        SauteLigne()
                        AddTitre(3, Bloc("MEMBERRESISTANCE"))
                        ' A value at or below 0 means no merged combination raised the slot above
                        ' 0, so buckling is reported as not checked.
                        If GammaFLS(5) <= 0 Then
                            AddLigneNDC(TABW2 & Bloc("BUCKLING") & TAB01 & Bloc("NOVERIFICATION"))
                            LinesA3CR.Add("  GAMMAFIB           = NO VERIFICATION")
                        Else
                            AddLigneNDC(TABW2 & Bloc("BUCKLING") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(5)).Name & ")\T60\SG\s\-fi,b\=\T68" & CriteriaInNDC(GammaFLS(5)))
                            LinesA3CR.Add("  GAMMAFIB           = " & GetStringInUnit(GammaFLS(5), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(5)).Name & ")")
                        End If
                        SauteLigne()
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            ' Under continuous restraint the lateral-torsional line always says
                            ' not checked, whatever GammaFLS(6) holds.
                            If flagcont Then
                                AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & TAB01 & Bloc("NOVERIFICATION"))
                                LinesA3CR.Add("  GAMMAFILT          = NO VERIFICATION")
                            ElseIf GammaFLS(6) <= 0 Then
                                AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & TAB01 & Bloc("NOVERIFICATION"))
                                LinesA3CR.Add("  GAMMAFILT          = NO VERIFICATION")
                            ElseIf Flag Then
                                AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(6)).Name & ")\T60\SG\s\-fi,LT,max\=\T68" & CriteriaInNDC(GammaFLS(6)))
                                LinesA3CR.Add("  GAMMAFILT          = " & GetStringInUnit(GammaFLS(6), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(6)).Name & ")")
                            Else
                                ' xsection holds a segment index for this criterion, printed as
                                ' index + 1.
                                AddLigneNDC(TABW2 & Bloc("LTBUCKLING") & " (" & Bloc("SEGMENT") & " " & CStr(CInt(xsection(6)) + 1) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(6)).Name & ")\T60\SG\s\-fi,LT,max\=\T68" & CriteriaInNDC(GammaFLS(6)))
                                LinesA3CR.Add("  GAMMAFILT          = " & GetStringInUnit(GammaFLS(6), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(6)).Name & ")")
                            End If
                        End If
                        SauteLigne()
                        If GammaFLS(7) <= 0 Then
                            ' These flags hold the result of the last combination, not of the
                            ' governing one.
                            If NTInstable Or NyInstable Or NzInstable Then
                                AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & TAB01 & Bloc("INSTABLE"))
                                LinesA3CR.Add("  GAMMAFIBMN         = UNSTABLE")
                            Else
                                AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & TAB01 & Bloc("NOVERIFICATION"))
                                LinesA3CR.Add("  GAMMAFIBMN         = NO VERIFICATION")
                            End If
                        Else
                            Dim Etiq1 As String = ""
                            Dim Etiq2 As String = ""
                            If I_case <= 2 Then
                                Etiq1 &= " 4.21a"
                                Etiq2 &= " 4.21b"
                            ElseIf I_case = 3 OrElse i_RV = 0 Then
                                Etiq1 &= " 4.21c"
                                Etiq2 &= " 4.21d"
                            Else
                                Etiq1 &= Bloc("NATIONALANNEX") & " 8 "
                                Etiq2 &= Bloc("NATIONALANNEX") & " 9 "
                            End If
                            ' Flag prints each equation with its governing combination only.
                            ' Otherwise the governing segment is also given, from xsection(7) and
                            ' xsection(8).
                            If Flag Then
                                AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & Etiq1 & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(7)).Name & ")\T60\SG\s\-fi,bMN1,max\=\T68" & CriteriaInNDC(GammaFLS(7)))
                                AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & Etiq2 & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(8)).Name & ")\T60\SG\s\-fi,bMN2,max\=\T68" & CriteriaInNDC(GammaFLS(8)))
                                LinesA3CR.Add("  GAMMAFIBMN1        = " & GetStringInUnit(GammaFLS(7), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(7)).Name & ")")
                                LinesA3CR.Add("  GAMMAFIBMN2        = " & GetStringInUnit(GammaFLS(8), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(8)).Name & ")")
                            Else
                                AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & Etiq1 & " (" & Bloc("SEGMENT") & " " & CStr(CInt(xsection(7)) + 1) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(7)).Name & ")")
                                AddLigneNDC("\T60\SG\s\-fi,bMN1,max\=\T68" & CriteriaInNDC(GammaFLS(7)))
                                AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & " - " & Bloc("CRITERION") & Etiq2 & " (" & Bloc("SEGMENT") & " " & CStr(CInt(xsection(8)) + 1) & ", Comb. " & MyMember.CombinaisonsELF(indcombFLS(8)).Name & ")")
                                AddLigneNDC("\T60\SG\s\-fi,bMN2,max\=\T68" & CriteriaInNDC(GammaFLS(8)))
                                LinesA3CR.Add("  GAMMAFIBMN1        = " & GetStringInUnit(GammaFLS(7), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(7)).Name & ")")
                                LinesA3CR.Add("  GAMMAFIBMN2        = " & GetStringInUnit(GammaFLS(8), Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(indcombFLS(8)).Name & ")")
                            End If
                        End If

                    ElseIf Rule AndAlso i_option = maxval AndAlso i_val > 0.000001 Then
                        AddLigneNDC("\TW2\G" & Bloc("NOTHICKNESS") & "\g\=")
                        LinesA3CR.Add("  NO THICKNESS")
                    ElseIf i_ThicknessLoad AndAlso thick(indcombFLS(0)) < 15 Then
                        AddLigneNDC("\TW2\G" & Bloc("NORESISTANCE") & "\g\=")
                        LinesA3CR.Add("  NO RESISTANCE")
                    End If
                End If
            End If

        End Sub

#End Region

#End Region

    End Module
