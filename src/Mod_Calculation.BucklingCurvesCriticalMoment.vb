Option Explicit On
#Region "Imports"
Imports A3C.Mod_Declarations
Imports A3C.Mod_Constants

#End Region ' Imports


Partial Module Mod_Calculation


#Region "LATERAL TORSIONAL BUCKLING FUNCTIONS OF MEMBER"

    ''' <summary>
    ''' Returns the buckling curve of sections for y-y axis
    ''' </summary>
    ''' <param name="MySection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function BucklingCurves_yy(ByVal MySection As cls_Section) As Enum_BucklingCurves

        '----------------------------------------------
        '---------- Welded sections ----------
        '----------------------------------------------
        If MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue Or MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then

            ' Welded sections choose on flange thickness alone, whatever the grade or proportions:
            ' Tf up to 0.04 gives curve b, and anything thicker gives c.
            If IsSmallerOrEqual(MySection.Tf, 0.04) Then
                BucklingCurves_yy = Enum_BucklingCurves.b
            Else
                BucklingCurves_yy = Enum_BucklingCurves.c
            End If

            '----------------------------------------------
            '---------- Section profilé en catalogue ----------
            '----------------------------------------------
        ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

            ' Rolled catalogue sections split first on grade. IsNuanceLessOrEqual compares yield
            ' values, so S355 (355 ≤ 420) takes this branch and S460 takes the other.
            If IsNuanceLessOrEqual(MySection, "S420") Then
                ' An Ht/Bf ratio above 1.2 marks a deep section. Stocky sections, with a ratio up
                ' to 1.2, ignore the 0.04 threshold and use only 0.1.
                If IsGreater(MySection.Ht / MySection.Bf, 1.2) Then
                    ' Example: a rolled S355 section with Ht/Bf = 2 and Tf = 0.02 gets curve a.
                    ' With Tf = 0.05 it gets curve b.
                    If IsSmallerOrEqual(MySection.Tf, 0.04) Then
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    ElseIf IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_yy = Enum_BucklingCurves.b
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.b
                    End If
                Else
                    ' A stocky lower-grade section takes b up to Tf = 0.1 and d above it.
                    If IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_yy = Enum_BucklingCurves.b
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.d
                    End If
                End If
            Else
                ' Grades above S420 follow the same tree one curve better in every leaf: a becomes
                ' a0, b becomes a, and d becomes c.
                If IsGreater(MySection.Ht / MySection.Bf, 1.2) Then
                    If IsSmallerOrEqual(MySection.Tf, 0.04) Then
                        BucklingCurves_yy = Enum_BucklingCurves.a0
                    ElseIf IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    End If
                Else
                    If IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.c
                    End If
                End If
            End If
            '----------------------------------------------
            '---------- Autre cas ----------
            '----------------------------------------------
        Else
            ' All other profile types take curve c when cold-formed. Otherwise they take a or a0
            ' by grade, as in the rolled split.
            If MySection.IsColdFormedHS Then
                BucklingCurves_yy = Enum_BucklingCurves.c
            Else
                If IsNuanceLessOrEqual(MySection, "S420") Then
                    BucklingCurves_yy = Enum_BucklingCurves.a
                Else
                    BucklingCurves_yy = Enum_BucklingCurves.a0
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the buckling curve of sections for z-z axis
    ''' </summary>
    ''' <param name="MySection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function BucklingCurves_zz(ByVal MySection As cls_Section) As Enum_BucklingCurves

        '----------------------------------------------
        '---------- Welded sections ----------
        '----------------------------------------------
        If MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue Or MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then

            ' About z-z, welded sections take c or d, one curve worse than about y-y for the same
            ' flange thickness.
            If IsSmallerOrEqual(MySection.Tf, 0.04) Then
                BucklingCurves_zz = Enum_BucklingCurves.c
            Else
                BucklingCurves_zz = Enum_BucklingCurves.d
            End If

            '----------------------------------------------
            '---------- Section profilé en catalogue ----------
            '----------------------------------------------
        ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

            ' Deep rolled sections of lower grade take b for thin flanges and c for any flange
            ' thicker than 0.04. Stocky ones take c up to Tf = 0.1 and d above it.
            If IsNuanceLessOrEqual(MySection, "S420") Then
                If IsGreater(MySection.Ht / MySection.Bf, 1.2) Then
                    If IsSmallerOrEqual(MySection.Tf, 0.04) Then
                        BucklingCurves_zz = Enum_BucklingCurves.b
                    ElseIf IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    End If
                Else
                    If IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.d
                    End If
                End If
            Else
                ' Higher grades give a0, a or b for deep sections as Tf grows, and a or c for
                ' stocky ones.
                If IsGreater(MySection.Ht / MySection.Bf, 1.2) Then
                    If IsSmallerOrEqual(MySection.Tf, 0.04) Then
                        BucklingCurves_zz = Enum_BucklingCurves.a0
                    ElseIf IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_zz = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.b
                    End If
                Else
                    If IsSmallerOrEqual(MySection.Tf, 0.1) Then
                        BucklingCurves_zz = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    End If
                End If
            End If
            '----------------------------------------------
            '---------- Autre cas ----------
            '----------------------------------------------
        Else
            ' Other profile types use the same rule as about y-y, so both axes agree for them.
            If MySection.IsColdFormedHS Then
                BucklingCurves_zz = Enum_BucklingCurves.c
            Else
                If IsNuanceLessOrEqual(MySection, "S420") Then
                    BucklingCurves_zz = Enum_BucklingCurves.a
                Else
                    BucklingCurves_zz = Enum_BucklingCurves.a0
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the imperfection factor for lateral torsional buckling of member
    ''' </summary>
    ''' <param name="BucklingCurve">Buckling curve</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImperfectionFactor(BucklingCurve As Object) As Double

        ' The factor rises from 0.13 for a0 to 0.76 for d. The parameter is typed Object, so a
        ' result from either curve function or from LateralTorsionalBuckling can be passed in. A
        ' value matching no case leaves the result at its default of 0.
        Select Case BucklingCurve

            Case Enum_BucklingCurves.a0
                ImperfectionFactor = 0.13

            Case Enum_BucklingCurves.a
                ImperfectionFactor = 0.21

            Case Enum_BucklingCurves.b
                ImperfectionFactor = 0.34

            Case Enum_BucklingCurves.c
                ImperfectionFactor = 0.49

            Case Enum_BucklingCurves.d
                ImperfectionFactor = 0.76

        End Select

    End Function
    ''' <summary>
    ''' Returns the Key point index from Yield Loastion index in normal direction
    ''' </summary>
    ''' <param name="MyMember">Member object</param>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <param name="indRestraint">Yield location index in normal direction</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RestraintToKeyPoints(ByVal MyMember As cls_Member, ByVal MyLoadCase As cls_LoadCase, indRestraint As Integer) As Integer

        Dim i As Integer
        Dim j As Integer

        ' With continuous restraint, index 0 maps to the first key point and any other index maps
        ' to the last, so the segment covers the whole member.
        If MyMember.LateralRestraints.IsContinue = True Then
            If indRestraint = 0 Then
                RestraintToKeyPoints = 0
            Else
                RestraintToKeyPoints = MyLoadCase.xSections.Count - 1
            End If
        Else
            ' About y-y, only a restraint holding both flanges counts, and its x must lie within
            ' 0.01 of a key-point coordinate. If the restraint at indRestraint holds fewer
            ' flanges, or no coordinate is close enough, the loop ends without a match and the
            ' function returns its default of 0.
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                For i = 0 To MyLoadCase.xSections.Count - 1
                    If MyMember.LateralRestraints.xSections(indRestraint).RestrainedFlanges = enu_RestrainedFlanges.Both Then
                        If Math.Abs(MyMember.LateralRestraints.xSections(indRestraint).x - MyLoadCase.xSections(i)) <= 0.01 Then
                            RestraintToKeyPoints = i
                            Exit For
                        End If
                    End If
                Next
            Else
                ' About other axes the match is on position alone. The first key point within 0.01
                ' wins.
                For j = 0 To MyLoadCase.xSections.Count - 1
                    If Math.Abs(MyMember.LateralRestraints.xSections(indRestraint).x - MyLoadCase.xSections(j)) <= 0.01 Then
                        RestraintToKeyPoints = j
                        Exit For
                    End If
                Next
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns enum_McrAnalytique
    ''' </summary>
    ''' <param name="MyMember">Member object</param>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsMcrAnalytique(ByVal MyMember As cls_Member, ByVal MyLoadCase As cls_LoadCase) As enu_McrAnalytique

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim lCLIsRestraint As Boolean
        Dim lCLCentered As Boolean

        '----------------------------------------------
        '---------- Initialisation ----------
        '----------------------------------------------
        IsMcrAnalytique = enu_McrAnalytique.Non

        '----------------------------------------------
        '---------- Calcul de Mcr standard ----------
        '----------------------------------------------

        '----------------- Sans continuité sur appuis -------------
        If MyMember.BendingAxis <> Enum_BendingAxis.zz AndAlso MyMember.ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993 AndAlso Not MyMember.LateralRestraints.IsContinue Then

            '-------- Vérification que la charge n'est pas entre deux points de maintien intermédiaires --------
            IsMcrAnalytique = enu_McrAnalytique.AutreCas
            ' The result starts at AutreCas. Every point load with a non-zero force must sit at a
            ' restraint position by IsEqual, and the first load that does not turns the result to
            ' Non and stops the scan. Example: with restraints at 0, 3 and 6, a load at 3 keeps
            ' AutreCas, while a load at 2 gives Non.
            For i = 0 To MyLoadCase.ConcentratedLoads.Count - 1
                If IsGreater(Math.Abs(MyLoadCase.ConcentratedLoads(i).F), 0) Then
                    lCLIsRestraint = False
                    For j = 0 To MyMember.LateralRestraints.xSections.Count - 1
                        If IsEqual(MyMember.LateralRestraints.xSections(j).x, MyLoadCase.ConcentratedLoads(i).x) Then
                            lCLIsRestraint = True
                            Exit For
                        End If
                    Next j
                    If Not lCLIsRestraint Then
                        IsMcrAnalytique = enu_McrAnalytique.Non
                        Exit For
                    End If
                End If
            Next i

            '-------- Cas particuliers --------
            If IsMcrAnalytique = enu_McrAnalytique.Non AndAlso MyLoadCase.DistributedLoads.Count = 0 AndAlso MyMember.LateralRestraints.nbRestraints = 2 AndAlso MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                '----- Vérification que la charge est centrée
                lCLCentered = True
                For i = 0 To MyLoadCase.ConcentratedLoads.Count - 1
                    ' This scan is reached only when some point load fell between restraints,
                    ' there are no distributed loads, there are exactly two restraints and the
                    ' member is simply supported. Loads at the ends, or with zero force, are not
                    ' compared with midspan.
                    If IsGreater(Math.Abs(MyLoadCase.ConcentratedLoads(i).F), 0) AndAlso IsGreater(MyLoadCase.ConcentratedLoads(i).x, 0) AndAlso IsSmaller(MyLoadCase.ConcentratedLoads(i).x, MyMember.Length) Then
                        If Not IsEqual(MyLoadCase.ConcentratedLoads(i).x, MyMember.Length / 2) Then
                            lCLCentered = False
                            Exit For
                        End If
                    End If
                Next

                ' End moments above 0.00001 in magnitude select the second special case, and
                ' negligible ones the first.
                If IsMcrAnalytique = enu_McrAnalytique.Non AndAlso lCLCentered Then
                    If Math.Abs(MyLoadCase.EndMoments(0)) > 0.00001 OrElse Math.Abs(MyLoadCase.EndMoments(1)) > 0.00001 Then
                        ' A pair whose sum is within 0.00001 of zero gives CasParticulier2. Example: 10
                        ' and −10 sum to 0 and qualify, while 10 and 5 (sum 15) leave the result
                        ' at Non.
                        If Math.Abs(MyLoadCase.EndMoments(0) + MyLoadCase.EndMoments(1)) <= 0.00001 Then
                            IsMcrAnalytique = enu_McrAnalytique.CasParticulier2
                        End If
                    Else
                        ' With both end moments negligible, the member carries only point loads,
                        ' and the result is CasParticulier1.
                        IsMcrAnalytique = enu_McrAnalytique.CasParticulier1
                    End If
                End If
            End If

            ' The special cases skip the distributed-load checks, because CriticalMoment fixes
            ' their C1 and C2 directly.
            If IsMcrAnalytique <> enu_McrAnalytique.CasParticulier1 AndAlso IsMcrAnalytique <> enu_McrAnalytique.CasParticulier2 Then
                '-------- Vérification que la charge distribuée n'est pas trapézoïdale --------
                If IsMcrAnalytique <> enu_McrAnalytique.Non Then
                    ' A trapezoidal load (q1 ≠ q2) rules out the closed form. CriticalMoment reads
                    ' only q1 when it computes the load height.
                    For i = 0 To MyLoadCase.DistributedLoads.Count - 1
                        If Not IsEqual(MyLoadCase.DistributedLoads(i).q1, MyLoadCase.DistributedLoads(i).q2) Then
                            IsMcrAnalytique = enu_McrAnalytique.Non
                            Exit For
                        End If
                    Next i
                End If

                '-------- Vérification que la charge distribuée n'est pas entre deux points de maintien non adjacents --------
                If IsMcrAnalytique <> enu_McrAnalytique.Non Then
                    ' A non-zero distributed load must start exactly at one restraint and end at
                    ' any later restraint. The j loop stops one before the last restraint, because
                    ' a start there would leave no later end. Example: with restraints at 0, 3 and
                    ' 6, a load from 0 to 6 or from 3 to 6 passes, while one from 1 to 6 gives
                    ' Non.
                    For i = 0 To MyLoadCase.DistributedLoads.Count - 1
                        If IsGreater(Math.Abs(MyLoadCase.DistributedLoads(i).q1), 0) OrElse IsGreater(Math.Abs(MyLoadCase.DistributedLoads(i).q2), 0) Then
                            lCLIsRestraint = False
                            For j = 0 To MyMember.LateralRestraints.xSections.Count - 2
                                If IsEqual(MyMember.LateralRestraints.xSections(j).x, MyLoadCase.DistributedLoads(i).x1) Then
                                    For k = j + 1 To MyMember.LateralRestraints.xSections.Count - 1
                                        If IsEqual(MyMember.LateralRestraints.xSections(k).x, MyLoadCase.DistributedLoads(i).x2) Then
                                            lCLIsRestraint = True
                                            Exit For
                                        End If
                                    Next k
                                    If lCLIsRestraint Then
                                        Exit For
                                    End If
                                End If
                            Next j
                            If Not lCLIsRestraint Then
                                IsMcrAnalytique = enu_McrAnalytique.Non
                                Exit For
                            End If
                        End If
                    Next i
                End If
            End If

        Else
            ' Minor-axis bending, any LTB analysis choice other than EN1993, or continuous
            ' restraint all give Non.
            IsMcrAnalytique = enu_McrAnalytique.Non
        End If

    End Function
    ''' <summary>
    ''' Returns the critical moment for lateral torsional buckling
    ''' </summary>
    ''' <param name="MyMember">Member object</param>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <param name="MySection">Section object</param>
    ''' <param name="indx1">Start index of distance between two yield location in normal direction</param>
    ''' <param name="indx2">End index of distance between two yield location in normal direction</param>
    ''' <param name="CalculMcr">Method of calculation of critical moment</param>
    ''' <param name="Mcr">Critical moment</param>
    ''' <param name="C1">Factor</param>
    ''' <param name="C2">Factor</param>
    ''' <param name="psi">Factor</param>
    ''' <remarks></remarks>
    Private Sub CriticalMoment(ByVal MyMember As cls_Member, ByVal MyLoadCase As cls_LoadCase, ByVal MySection As cls_Section, ByVal indx1 As Integer, ByVal indx2 As Integer, CalculMcr As enu_McrAnalytique, ByRef Mcr As Double, ByRef C1 As Double, ByRef C2 As Double, ByRef psi As Double)

        Dim i As Integer
        Dim L As Double
        Dim sumF As Double
        Dim sumMf As Double
        Dim zg As Double

        Dim ql As Double
        Dim Meps As Double
        Dim sumQ As Double
        Dim sumMq As Double

        Dim k As Double
        Dim k2 As Double
        Dim zj As Double
        Dim a As Double
        Dim b As Double
        Dim C1o As Double
        Dim C1p As Double
        Dim C1r As Double
        Dim delta As Double
        Dim phi_k As Double
        Dim x As Double
        Dim xb As Double
        Dim y As Double
        Dim zq As Double
        Dim j As Double
        Dim qz As Double

        ' L is the length between the two key points, so every coefficient and Mcr below refers to
        ' that segment alone. If L is zero, the Mcr formulas divide by zero.
        L = MyLoadCase.xSections(indx2) - MyLoadCase.xSections(indx1)

        '-------------------------------------------------------
        '-----[ Calcul du facteur de hauteur de chargement ]-----
        '-------------------------------------------------------
        If CalculMcr = enu_McrAnalytique.CasParticulier1 OrElse CalculMcr = enu_McrAnalytique.CasParticulier2 Then
            '-----calcul de zg-----
            If CalculMcr = enu_McrAnalytique.CasParticulier1 Then
                ' The special cases set C1 and C2 to fixed values and never assign psi, so psi
                ' keeps whatever the caller passed.
                C1 = 1.35
                C2 = 0.59
            Else
                C1 = 1.69
                C2 = 1.5
            End If
            sumF = 0
            sumMf = 0
            ' zg is the force-weighted lever arm of the point loads. Top-flange loads count +Ht/2
            ' and bottom-flange loads −Ht/2. Loads applied elsewhere add to sumF but not to sumMf,
            ' so they pull zg toward 0. Example: one load F = 10 on the top flange with Ht = 0.3
            ' gives sumMf = 1.5 and zg = 0.15.
            For i = 0 To MyLoadCase.ConcentratedLoads.Count - 1
                sumF += MyLoadCase.ConcentratedLoads(i).F
                Select Case MyLoadCase.ConcentratedLoads(i).LoadApplicationPoint
                    Case enu_LoadApplicationPoint.SupFlange
                        sumMf += MyLoadCase.ConcentratedLoads(i).F * MySection.Ht / 2
                    Case enu_LoadApplicationPoint.InfFlange
                        sumMf -= MyLoadCase.ConcentratedLoads(i).F * MySection.Ht / 2
                End Select
            Next
            ' When there is no net point load, zg is set to 0, which avoids dividing by zero.
            If IsEqual(sumF, 0) Then
                zg = 0
            Else
                zg = sumMf / Math.Abs(sumF)
            End If
        Else
            '-----calcul de zg-----
            'Calcul du ELU de la charge distribuee
            ql = EquivalentUniformLoad(MyLoadCase, indx1, indx2)

            ' ql comes from the curvature of MEd over the segment. Meps is the end moment of
            ' larger magnitude, and psi is the other end's ratio to it. When both ends are
            ' negligible, Meps is 0 and psi keeps its incoming value.
            PsiForLinearM(indx1, indx2, MyLoadCase.MEd, Meps, psi)

            If Math.Abs(Meps) > 0.00001 Then
                ' k compares the midspan sag of the equivalent uniform load with the end moment.
                ' Example: ql = 8, L = 2 and Meps = 4 give k = 8·4/8/4 = 1.
                k = ql * L ^ 2 / 8 / Meps
                ' Beyond |k| = 20 the span load dominates, and the fixed pair 1.127 and 0.454
                ' replaces the formulas.
                If Math.Abs(k) <= 20 Then
                    k2 = psi + 4 * k - 1 'Eq. 68 (DGUV 2009/3)
                    delta = k2 ^ 2 - 8 * k 'Eq. 72 (DGUV 2009/3)
                    a = 0.5 * (1 + k2) + 0.1413364 * delta - 0.6960364 * k2 * k + 0.9126223 * k ^ 2  'Eq. 71 (DGUV 2009/3)
                    b = 0.5 * (1 + k2) + 0.1603341 * delta - 0.9240091 * k2 * k + 1.4281556 * k ^ 2 'Eq. 74 (DGUV 2009/3)
                    delta = -0.1801266 * k2 - 0.0900633 * delta + 0.5940757 * k2 * k - 0.9352904 * k ^ 2 'Eq. 73 (DGUV 2009/3)
                    C1o = a * b - delta ^ 2 'Eq. 70 (DGUV 2009/3)
                    C1p = 2 * a + b / 2 'Eq. 75 (DGUV 2009/3)
                    x = Math.Abs(k + 0.52 * (1 + psi)) 'Eq. 84 (DGUV 2009/3)
                    ' phi_k is 1 once x passes 0.3. Below that it rises linearly from xb at x = 0.
                    ' Example: psi = 1 and x = 0.15 give xb = 0.84 and phi_k = 0.84 +
                    ' 0.15·0.16/0.3 = 0.92.
                    If x > 0.3 Then
                        phi_k = 1
                    Else
                        xb = 0.88 - 0.04 * psi
                        phi_k = xb + x * (1 - xb) / 0.3 'Eq. 83 (DGUV 2009/3)
                    End If
                    ' When k is 0 (no span load), zj is set to 1 to avoid dividing by zero. Values
                    ' outside [0, 1] are then cut to the nearest bound.
                    If k = 0 Then
                        zj = 1
                    Else
                        zj = 0.5 - (1 - psi) / 8 / k
                    End If
                    If zj < 0 Then zj = 0
                    If zj > 1 Then zj = 1
                    ' C1r needs C1p² ≥ 4·C1o and a non-zero C1o. Otherwise Math.Sqrt returns NaN
                    ' or the division is non-finite, and that value flows into C1, C2 and Mcr.
                    C1r = phi_k * Math.Sqrt((C1p - Math.Sqrt(C1p ^ 2 - 4 * C1o)) / (2 * C1o)) 'Eq. 69 (DGUV 2009/3)
                    y = Math.Abs(1 - zj * (1 - psi) + 4 * k * zj * (1 - zj)) 'Eq. 87 (DGUV 2009/3)
                    ' y is floored at 1, so this factor never makes C1 smaller than C1r.
                    If y < 1 Then y = 1
                    C1 = y * C1r 'Eq. 86 (DGUV 2009/3)
                    zq = Math.Abs(0.425 + k + 0.675 * psi) 'Eq. 92 (DGUV 2009/3)
                    qz = 0.65 - 0.35 * psi
                    ' j rises linearly from xb at zq = 0 to 1 at zq = qz, then stays at 1.
                    ' Example: psi = 0 gives qz = 0.65 and xb = 0.81.
                    If zq > qz Then
                        j = 1
                    Else
                        xb = 0.81 + 0.05 * psi
                        j = xb + zq * (1 - xb) / qz 'Eq. 91 (DGUV 2009/3)
                    End If
                    ' C2 scales with |k|. A segment under end moments only (k = 0) therefore gets
                    ' C2 = 0, and load height then has no effect on Mcr.
                    C2 = 0.398 * j * Math.Abs(k) * C1r 'Eq. 88 (DGUV 2009/3)
                Else
                    C1 = 1.127
                    C2 = 0.454
                End If
            Else
                ' When both end moments are negligible, k cannot be formed, and the same fixed
                ' pair as in the large-k case is used.
                C1 = 1.127
                C2 = 0.454 'Conservative (should be infinity)
            End If

            sumQ = 0
            sumMq = 0
            'MyLoadCase.SurfaceLoad could be inwards or outwards (in this case had to be only outwards)
            'positive value for inward and negative value for outward
            sumQ = MyLoadCase.SurfaceLoad * (MyMember.LeftWidth + MyMember.RightWidth) / 2
            ' The surface load becomes a line load over half the summed widths and always acts at
            ' +Ht/2, so its sign alone decides which way it moves zg. Example: SurfaceLoad = 2
            ' with widths 1 and 3 gives sumQ = 4, and with Ht = 0.4 gives sumMq = 0.8.
            sumMq = sumQ * MySection.Ht / 2
            For i = 0 To MyLoadCase.DistributedLoads.Count - 1
                ' Only distributed loads covering the whole segment count, and only q1 is taken.
                ' For AutreCas, IsMcrAnalytique has already rejected any load with q1 ≠ q2.
                If IsSmallerOrEqual(MyLoadCase.DistributedLoads(i).x1, MyLoadCase.xSections(indx1)) AndAlso IsGreaterOrEqual(MyLoadCase.DistributedLoads(i).x2, MyLoadCase.xSections(indx2)) Then
                    sumQ += MyLoadCase.DistributedLoads(i).q1
                    Select Case MyLoadCase.DistributedLoads(i).LoadApplicationPoint
                        Case enu_LoadApplicationPoint.SupFlange
                            sumMq += MyLoadCase.DistributedLoads(i).q1 * MySection.Ht / 2
                        Case enu_LoadApplicationPoint.InfFlange
                            sumMq -= MyLoadCase.DistributedLoads(i).q1 * MySection.Ht / 2
                    End Select
                End If
            Next
            ' zg is the load-weighted lever arm of surface and line loads together, or 0 when
            ' there is no net load.
            If IsEqual(sumQ, 0) Then
                zg = 0
            Else
                zg = sumMq / Math.Abs(sumQ)
            End If
        End If

        '-----------------------------------------------------------
        '-----[ Calcul du moment critique de déversement élastique ]-----
        '-----------------------------------------------------------
        Mcr = 0
        ' Mcr keeps its initial 0 for profile types not listed, and for tubes whose H_HS does not
        ' exceed B.
        Select Case MySection.TypeOfProfile
            ' A positive zg (load above the centre) lowers Mcr. The bracket √(A + (C2·zg)²) −
            ' C2·zg falls as C2·zg grows.
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                'Eq. 54 (DGUV 2009/3)
                Mcr = (C1 * Math.PI ^ 2 * EYOUNG * MySection.Izz) / L ^ 2 * (Math.Sqrt(MySection.Iw / MySection.Izz + L ^ 2 * GSHEAR * MySection.It / (Math.PI ^ 2 * EYOUNG * MySection.Izz) + (C2 * zg) ^ 2) - C2 * zg)
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                If IsGreater(MySection.H_HS, MySection.B) Then 'Section rectangulaire
                    Dim Chi As Double
                    ' Chi divides the leading term and multiplies the torsion term. With Chi = 1
                    ' the tube expression reduces to the I-section one.
                    Chi = (1 - MySection.Izz / MySection.Iyy) * (1 - GSHEAR * MySection.It / (2 * EYOUNG * MySection.Iyy)) 'Eq. 59 (DGUV 2009/3)
                    Mcr = (C1 * Math.PI ^ 2 * EYOUNG * MySection.Izz) / L ^ 2 / Chi * _
                            (Math.Sqrt(MySection.Iw / MySection.Izz + L ^ 2 * GSHEAR * MySection.It / (Math.PI ^ 2 * EYOUNG * MySection.Izz) * Chi + (C2 * zg) ^ 2) - C2 * zg) 'Eq. 58 (DGUV 2009/3)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Returns the equivalent uniform load
    ''' </summary>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <param name="indx1">Start index of distance between two yield location in normal direction</param>
    ''' <param name="indx2">End index of distance between two yield location in normal direction</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EquivalentUniformLoad(ByVal MyLoadCase As cls_LoadCase, ByVal indx1 As Integer, ByVal indx2 As Integer) As Double

        Dim i As Integer
        Dim ql As Double
        Dim M1 As Double
        Dim M2 As Double
        Dim qi As Double
        Dim x1 As Double
        Dim xi As Double
        Dim x2 As Double

        M1 = MyLoadCase.MEd(indx1)
        M2 = MyLoadCase.MEd(indx2)
        x1 = MyLoadCase.xSections(indx1)
        x2 = MyLoadCase.xSections(indx2)

        ql = 0
        ' The loop includes both ends, but there the gap from the chord is 0, so only interior
        ' points can raise ql.
        For i = indx1 To indx2
            xi = MyLoadCase.xSections(i)
            ' qi is the uniform load whose midspan sag equals the gap between MEd and the straight
            ' line through the end moments: 8 times the gap over the span squared. Example: x from
            ' 0 to 4 with end moments 0 and MEd = 20 at x = 2 gives 8·20/16 = 10.
            qi = 8 * (MyLoadCase.MEd(i) - ((M2 - M1) * xi + M1 * x2 - M2 * x1) / (x2 - x1)) / (x2 - x1) ^ 2
            ' The signed value of largest magnitude is kept, and on a tie the earlier point stays.
            ' A linear moment diagram gives 0, and equal end coordinates make the division
            ' non-finite.
            If Math.Abs(qi) > Math.Abs(ql) Then
                ql = qi
            End If
        Next

        EquivalentUniformLoad = ql

    End Function
    ''' <summary>
    ''' Returns the equivalent uniform load for z-z axis
    ''' </summary>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <param name="indx1">Start index of distance between two yield location in normal direction</param>
    ''' <param name="indx2">End index of distance between two yield location in normal direction</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EquivalentUniformLoad_zz(ByVal MyLoadCase As cls_LoadCase, ByVal indx1 As Integer, ByVal indx2 As Integer) As Double

        Dim i As Integer
        Dim ql As Double
        Dim M1 As Double
        Dim M2 As Double
        Dim qi As Double
        Dim x1 As Double
        Dim xi As Double
        Dim x2 As Double

        M1 = MyLoadCase.MEd_zz(indx1)
        M2 = MyLoadCase.MEd_zz(indx2)
        x1 = MyLoadCase.xSections(indx1)
        x2 = MyLoadCase.xSections(indx2)

        ql = 0
        For i = indx1 To indx2
            xi = MyLoadCase.xSections(i)
            ' Same construction on MEd_zz, so the minor-axis load is derived from its own moment
            ' diagram.
            qi = 8 * (MyLoadCase.MEd_zz(i) - ((M2 - M1) * xi + M1 * x2 - M2 * x1) / (x2 - x1)) / (x2 - x1) ^ 2
            If Math.Abs(qi) > Math.Abs(ql) Then
                ql = qi
            End If
        Next

        EquivalentUniformLoad_zz = ql

    End Function
    ''' <summary>
    ''' Returns the parameter psi for a linear moment diagram
    ''' </summary>
    ''' <param name="indx1">Start index of distance between two yield location in normal direction</param>
    ''' <param name="indx2">End index of distance between two yield location in normal direction</param>
    ''' <param name="BendingMoments">Table of moment</param>
    ''' <param name="Mmax">Mmax</param>
    ''' <param name="psi">Psi</param>
    ''' <remarks></remarks>
    Private Sub PsiForLinearM(ByVal indx1 As Integer, ByVal indx2 As Integer, ByVal BendingMoments As Double(), ByRef Mmax As Double, ByRef psi As Double)

        ' The end of larger magnitude becomes Mmax, and equal magnitudes pick indx1. psi therefore
        ' lies in [−1, 1]. Example: −50 and 100 give Mmax = 100 and psi = −0.5.
        If Math.Abs(BendingMoments(indx2)) > Math.Abs(BendingMoments(indx1)) Then
            Mmax = BendingMoments(indx2)
            If Math.Abs(Mmax) > 0.00001 Then
                psi = BendingMoments(indx1) / Mmax
            Else
                ' A negligible Mmax is set to exactly 0, and psi is left untouched. CriticalMoment
                ' tests Meps before it relies on psi.
                Mmax = 0
            End If
        Else
            Mmax = BendingMoments(indx1)
            If Math.Abs(Mmax) > 0.00001 Then
                psi = BendingMoments(indx2) / Mmax
            Else
                Mmax = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the lateral torsional buckling
    ''' </summary>
    ''' <param name="Clause">Clause</param>
    ''' <param name="MySection">Section object</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LateralTorsionalBuckling(ByVal Clause As Enum_BucklingM, ByVal MySection As cls_Section) As Enum_BucklingCurves

        '----------------------------------------------
        '---------- Section profilé en catalogue ----------
        '----------------------------------------------
        Select Case MySection.TypeOfProfile

            ' Rolled sections split at Ht/Bf = 2. Clause6322 gives a or b, and any other clause
            ' gives b or c.
            Case enu_TypeOfProfile.Rolled_Catalogue
                If IsSmallerOrEqual(MySection.Ht / MySection.Bf, 2) Then
                    If Clause = Enum_BucklingM.Clause6322 Then
                        LateralTorsionalBuckling = Enum_BucklingCurves.a
                    Else
                        LateralTorsionalBuckling = Enum_BucklingCurves.b
                    End If
                Else
                    If Clause = Enum_BucklingM.Clause6322 Then
                        LateralTorsionalBuckling = Enum_BucklingCurves.b
                    Else
                        LateralTorsionalBuckling = Enum_BucklingCurves.c
                    End If
                End If

                '----------------------------------------------
                '---------- Welded sections ----------
                '----------------------------------------------
            Case enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                ' Welded sections ignore the clause: c up to Ht/Bf = 2, d above it.
                If IsSmallerOrEqual(MySection.Ht / MySection.Bf, 2) Then
                    LateralTorsionalBuckling = Enum_BucklingCurves.c
                Else
                    LateralTorsionalBuckling = Enum_BucklingCurves.d
                End If

                '----------------------------------------------
                '---------- Autre cas ----------
                '----------------------------------------------
            Case Else
                ' Every other profile type takes curve d.
                LateralTorsionalBuckling = Enum_BucklingCurves.d

        End Select

    End Function
    ''' <summary>
    ''' Returns true or false depending of the different nuance of section
    ''' </summary>
    ''' <param name="MySection">Section object</param>
    ''' <param name="NuanceToBeChecked">String of nuance</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsNuanceDifferent(ByVal MySection As cls_Section, ByVal NuanceToBeChecked As String) As Boolean

        Dim FyMember As Integer
        Dim FyToBeChecked As Integer

        ' The yield value is read from the grade's last three characters, so "S355" gives 355. A
        ' grade shorter than three characters makes Substring throw, and a non-numeric tail makes
        ' CInt throw.
        FyMember = CInt(MySection.AcierNew.Nuance.Substring(MySection.AcierNew.Nuance.Length - 3))
        FyToBeChecked = CInt(NuanceToBeChecked.Substring(NuanceToBeChecked.Length - 3))

        ' For a user steel, the imposed yield (rounded by CInt) replaces the parsed value. The
        ' grade string is still parsed first, so it must still end in three digits.
        If MySection.AcierNew.lUser Then
            FyMember = CInt(MySection.AcierNew.FyImpose)
        End If

        ' The comparison is exact integer equality of the two yield values.
        IsNuanceDifferent = Not (FyMember = FyToBeChecked)

    End Function
    ''' <summary>
    ''' Returns true or false depending of the superior nuance of section
    ''' </summary>
    ''' <param name="MySection">Section object</param>
    ''' <param name="NuanceSup">String of nuance</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsNuanceLessOrEqual(ByVal MySection As cls_Section, ByVal NuanceSup As String) As Boolean

        Dim FyMember As Integer
        Dim FySup As Integer

        ' Same parsing rule as IsNuanceDifferent: the last three characters as an integer,
        ' overridden by FyImpose for user steel.
        FyMember = CInt(MySection.AcierNew.Nuance.Substring(MySection.AcierNew.Nuance.Length - 3))
        FySup = CInt(NuanceSup.Substring(NuanceSup.Length - 3))

        If MySection.AcierNew.lUser Then
            FyMember = CInt(MySection.AcierNew.FyImpose)
        End If

        ' Equality counts as less-or-equal, so an S420 section tested against "S420" gives True
        ' and stays in the lower-grade branches of the curve functions.
        IsNuanceLessOrEqual = (FyMember <= FySup)

    End Function
    ''' <summary>
    ''' Returns the unfavorable bending moment
    ''' </summary>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <param name="indx1">Start index of distance between two yield location in normal direction</param>
    ''' <param name="indx2">End index of distance between two yield location in normal direction</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Calcul_Ms_yy_AnnexeB(ByVal MyLoadCase As cls_LoadCase, ByVal indx1 As Integer, ByVal indx2 As Integer) As Double
        Dim i As Integer
        Dim middle As Double

        ' middle is the midpoint between the two key points.
        middle = (MyLoadCase.xSections(indx1) + MyLoadCase.xSections(indx2)) / 2
        ' The loop finds the interval with x(i) ≤ middle < x(i+1) and interpolates MEd linearly
        ' inside it. Example: x = 0, 2, 4, 6 with indices 0 to 3 gives middle = 3, so i = 1. With
        ' MEd 10 and 20 there, the result is 15. If no interval matches, such as when indx1 =
        ' indx2, the result stays 0.
        For i = indx1 To indx2 - 1
            If IsSmallerOrEqual(MyLoadCase.xSections(i), middle) _
                    AndAlso IsGreater(MyLoadCase.xSections(i + 1), middle) Then

                Calcul_Ms_yy_AnnexeB = (MyLoadCase.MEd(i + 1) - _
                                        MyLoadCase.MEd(i)) / _
                                        (MyLoadCase.xSections(i + 1) - _
                                         MyLoadCase.xSections(i)) * _
                                         (middle - MyLoadCase.xSections(i)) _
                                         + MyLoadCase.MEd(i)
                Exit Function
            End If
        Next i
    End Function
    ''' <summary>
    ''' Returns the unfavorable bending moment for z-z axis
    ''' </summary>
    ''' <param name="MyLoadCase">Load case object</param>
    ''' <param name="indx1">Start index of distance between two yield location in normal direction</param>
    ''' <param name="indx2">End index of distance between two yield location in normal direction</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Calcul_Ms_zz_AnnexeB(ByVal MyLoadCase As cls_LoadCase, ByVal indx1 As Integer, ByVal indx2 As Integer) As Double
        Dim i As Integer
        Dim middle As Double

        middle = (MyLoadCase.xSections(indx1) + MyLoadCase.xSections(indx2)) / 2
        ' Same interpolation on MEd_zz for the minor axis.
        For i = indx1 To indx2 - 1
            If IsSmallerOrEqual(MyLoadCase.xSections(i), middle) _
                    AndAlso IsGreater(MyLoadCase.xSections(i + 1), middle) Then

                Calcul_Ms_zz_AnnexeB = (MyLoadCase.MEd_zz(i + 1) - _
                                        MyLoadCase.MEd_zz(i)) / _
                                        (MyLoadCase.xSections(i + 1) - _
                                         MyLoadCase.xSections(i)) * _
                                         (middle - MyLoadCase.xSections(i)) _
                                         + MyLoadCase.MEd_zz(i)
                Exit Function
            End If
        Next i
    End Function
    ''' <summary>
    ''' Returns a string formatted by unit for table of NDC
    ''' </summary>
    ''' <param name="Value">Value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValueInTableOfNDC(ByVal Value As Double) As String

        ' Plain formatting with no unit, for table cells that need no highlighting or notes.
        ValueInTableOfNDC = GetStringInUnit(Value, Enum_TypeOfVariable.None, False)

    End Function
    ''' <summary>
    ''' Returns a string formatted by unit for table of NDC
    ''' </summary>
    ''' <param name="Value">Value</param>
    ''' <param name="indNote">Index of note</param>
    ''' <param name="nbNotes">Number of notes</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValueInTableOfNDC(ByVal Value As Double, ByVal indNote As Integer, ByRef nbNotes As Integer) As String
        Dim str As String

        ' A negative value is replaced by a note marker holding indNote between the \+ and \=
        ' codes. nbNotes is incremented by reference, so the caller's note count stays in step
        ' with the markers written.
        If Value < 0 Then
            str = "\+(" & CStr(indNote) & ")\="
            nbNotes = nbNotes + 1
        Else
            ' Values above 1 are wrapped in \G and \g, the same pair CriteriaInNDC puts around a
            ' failing ratio. Exactly 1 stays plain.
            If Value > 1 Then
                str = "\G" & GetStringInUnit(Value, Enum_TypeOfVariable.None, False) & "\g"
            Else
                str = GetStringInUnit(Value, Enum_TypeOfVariable.None, False)
            End If
        End If

        ValueInTableOfNDC = str

    End Function
    ''' <summary>
    ''' Returns a string formatted by unit for criteria in table of NDC
    ''' </summary>
    ''' <param name="Value">Value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CriteriaInNDC(ByVal Value As Double) As String

        CriteriaInNDC = " = " & GetStringInUnit(Value, Enum_TypeOfVariable.None, False)
        ' A ratio of 1 or less is satisfied, and exactly 1 is shown as "= 1". The test is exact on
        ' Double, and a NaN falls through to the failing branch.
        If Value < 1 Then
            CriteriaInNDC = CriteriaInNDC & " < 1  => \I" & Bloc("SATISFIED") & "\i"
        ElseIf Value = 1 Then
            CriteriaInNDC = CriteriaInNDC & " = 1  => \I" & Bloc("SATISFIED") & "\i"
        Else
            ' For a failing ratio, the \G and \g codes wrap only " = value", and the "> 1" verdict
            ' text follows outside them.
            CriteriaInNDC = "\G" & CriteriaInNDC & "\g" & " > 1  => \I" & Bloc("NOSATISFIED") & "\i"
        End If

    End Function

#End Region ' LATERAL TORSIONAL BUCKLING FUNCTIONS OF MEMBER

End Module
