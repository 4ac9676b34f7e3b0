Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports A3C.Elements
Imports A3C.Enumerations

Partial Module Mod_Calculation

    Private Function LoadsCombination(MyMember As cls_Member, MyCombination As cls_Combinaison,
                                      WithG As Boolean) As cls_LoadCase
        ' All totals start from this new load case and accumulate across the factored cases.
        Dim MyLoadCase As New cls_LoadCase(MyCombination.Name, MyCombination.Description)
        Dim iLC As Integer
        Dim coeff As Double
        Dim i, j, k As Integer

        ' CInt(True) is -1 in VB, so WithG = True starts at index 0 and WithG = False starts at 1,
        ' leaving load case 0 out of the combination.
        For iLC = 1 + CInt(WithG) To MyCombination.Coefficients.GetUpperBound(0)

            coeff = MyCombination.Coefficients(iLC)
            'L'effort normal
            MyLoadCase.AxialForce += coeff * MyMember.LoadCases(iLC).AxialForce
            '----------------
            'Le moment d'about d'axe y-y
            '--------------------------
            'les moments aux noeuds
            MyLoadCase.EndMoments(0) += coeff * MyMember.LoadCases(iLC).EndMoments(0)
            MyLoadCase.EndMoments(1) += coeff * MyMember.LoadCases(iLC).EndMoments(1)
            'Les charges réparties
            MyLoadCase.SurfaceLoad += coeff * MyMember.LoadCases(iLC).SurfaceLoad
            '----------------------
            'les charges ponctuelles
            '-----------------------
            For j = 0 To MyMember.LoadCases(iLC).ConcentratedLoads.Count - 1
                ' Each concentrated load is appended as its own entry rather than summed, because
                ' loads from different cases sit at different positions. The factor is applied to
                ' the entry just added.
                MyLoadCase.ConcentratedLoads.Add(New cls_ConcentratedLoads(MyMember.LoadCases(iLC).ConcentratedLoads(j)))
                MyLoadCase.ConcentratedLoads(MyLoadCase.ConcentratedLoads.Count - 1).F *= coeff
            Next
            '--------------------
            'les charges réparties
            '---------------------
            For j = 0 To MyMember.LoadCases(iLC).DistributedLoads.Count - 1
                ' Distributed loads are appended the same way, and both end intensities are
                ' scaled.
                MyLoadCase.DistributedLoads.Add(New cls_DistributedLoads(MyMember.LoadCases(iLC).DistributedLoads(j)))
                MyLoadCase.DistributedLoads(MyLoadCase.DistributedLoads.Count - 1).q1 *= coeff
                MyLoadCase.DistributedLoads(MyLoadCase.DistributedLoads.Count - 1).q2 *= coeff
            Next
            '-------------------------
            'Le moment d'about d'axe z-z
            '--------------------------
            'les moments aux noeuds
            MyLoadCase.EndMoments_zz(0) += coeff * MyMember.LoadCases(iLC).EndMoments_zz(0)
            MyLoadCase.EndMoments_zz(1) += coeff * MyMember.LoadCases(iLC).EndMoments_zz(1)
            'Les charges réparties
            MyLoadCase.SurfaceLoad_zz += coeff * MyMember.LoadCases(iLC).SurfaceLoad_zz
            '----------------------
            'les charges ponctuelles
            '-----------------------
            For j = 0 To MyMember.LoadCases(iLC).ConcentratedLoads_zz.Count - 1
                MyLoadCase.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyMember.LoadCases(iLC).ConcentratedLoads_zz(j)))
                MyLoadCase.ConcentratedLoads_zz(MyLoadCase.ConcentratedLoads_zz.Count - 1).F *= coeff
            Next
            '--------------------
            'les charges réparties
            '---------------------
            For j = 0 To MyMember.LoadCases(iLC).DistributedLoads_zz.Count - 1
                MyLoadCase.DistributedLoads_zz.Add(New cls_DistributedLoads(MyMember.LoadCases(iLC).DistributedLoads_zz(j)))
                MyLoadCase.DistributedLoads_zz(MyLoadCase.DistributedLoads_zz.Count - 1).q1 *= coeff
                MyLoadCase.DistributedLoads_zz(MyLoadCase.DistributedLoads_zz.Count - 1).q2 *= coeff
            Next

        Next iLC

        Return MyLoadCase

    End Function

    Public Sub LoadsCombinationELs(MyMember As cls_Member)
        Dim i As Integer
        For i = 0 To MyMember.CombinaisonsELU.Count - 1
            If MyMember.CombinaisonsELU(i).IsChecked Then
                MyMember.CombinaisonsELU(i).LoadCase = New cls_LoadCase(LoadsCombination(MyMember,
                                                                                         MyMember.CombinaisonsELU(i), True))
            End If

        Next
        For i = 0 To MyMember.CombinaisonsELS.Count - 1
            If MyMember.CombinaisonsELS(i).IsChecked Then
                MyMember.CombinaisonsELS(i).LoadCase = New cls_LoadCase(LoadsCombination(MyMember,
                                                                                         MyMember.CombinaisonsELS(i), True))
                ' Serviceability combinations also keep a version without load case 0.
                MyMember.CombinaisonsELS(i).LoadCaseWithoutG = New cls_LoadCase(LoadsCombination(MyMember,
                                                                                                 MyMember.CombinaisonsELS(i),
                                                                                                 False))
            End If
        Next
        For i = 0 To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF(i).IsChecked Then
                MyMember.CombinaisonsELF(i).LoadCase = New cls_LoadCase(LoadsCombination(MyMember,
                                                                                         MyMember.CombinaisonsELF(i), True))
            End If

        Next

    End Sub

    Private Function ClassifySection(MyMember As cls_Member, N As Double, M As Double, MySection As cls_Section) As Short

        Dim psi As Double
        Dim Class1, Class2 As Short
        Dim FyfTf As Double, epsilon As Double
        Dim alpha As Double
        Dim kesi As Double
        Dim ksigma As Double

        ' The yield strength is taken for the thicker of web and flange.
        FyfTf = MySection.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(MySection.Tw, MySection.Tf))
        ' fy is in kN/m². Example: fy = 355000 gives epsilon = Sqrt(0.662), about 0.814.
        epsilon = Sqrt(235000 / FyfTf)
        ' Stress ratio from the axial force. Example: N = 0 gives -1 (pure bending), and N = Area
        ' * fy gives 1 (uniform compression).
        psi = 2 * N / (MySection.Area * FyfTf) - 1
        ' With no moment and a positive N, the web is uniformly compressed, so psi is set to 1.
        If Abs(M) <= 0.000001 Then
            If N > 0.000001 Then psi = 1
        End If
        ' psi is capped at 1 once N exceeds the squash load.
        If N > MySection.Area * FyfTf Then psi = 1
        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
            ' If |N| stays below the web's share of the squash load, the plastic neutral axis lies
            ' in the web and alpha is computed from it. Otherwise the web is fully compressed
            ' (alpha = 1) or fully in tension (alpha = 0).
            If Abs(M) > 0.000001 AndAlso Abs(N) < (MySection.Area - 2 * MySection.Bf * MySection.Tf -
                                                       (4 - PI) * MySection.Rc ^ 2 -
                                                       2 * MySection.Rc * MySection.Tw) * FyfTf Then
                ' Example: N = 0 gives alpha = 0.5.
                alpha = (1 + N / (MySection.Hw * MySection.Tw * FyfTf)) / 2
            Else
                If N >= 0 Then
                    alpha = 1
                Else
                    alpha = 0
                End If
            End If
            If alpha > 0 Then
                kesi = MySection.c_tf
                If kesi <= 9 * epsilon Then
                    Class1 = 1
                ElseIf kesi <= 10 * epsilon Then
                    Class1 = 2
                ElseIf kesi <= 14 * epsilon Then
                    Class1 = 3
                Else
                    Class1 = 4
                End If
                If (alpha > 1 / 2 And MySection.c_tw <= 396 * epsilon / (13 * alpha - 1)) Or
                        (alpha <= 1 / 2 And MySection.c_tw <= 36 * epsilon / alpha) Then
                    Class2 = 1
                ElseIf (alpha > 1 / 2 And MySection.c_tw <= 456 * epsilon / (13 * alpha - 1)) Or
                        (alpha <= 1 / 2 And MySection.c_tw <= 41.5 * epsilon / alpha) Then
                    Class2 = 2
                ElseIf (psi > -1 And MySection.c_tw <= 42 * epsilon / (0.67 + 0.33 * psi)) OrElse
                        (psi <= -1 And MySection.c_tw <= 62 * epsilon * (1 - psi) * Sqrt(-psi)) Then
                    Class2 = 3
                Else
                    Class2 = 4
                End If
            Else
                Class2 = 1
                If Abs(M) <= 0.000001 AndAlso N < -0.000001 Then
                    Class1 = 1
                ElseIf N < -(MySection.Area - 2 * MySection.Bf * MySection.Tf) * FyfTf Then
                    Class1 = 1
                End If
            End If
        Else
            Class2 = 1
            ' Under z-z bending the web is checked only for pure compression or a large N.
            ' Otherwise it counts as class 1.
            If (Abs(M) <= 0.000001 AndAlso N > 0.000001) OrElse N > MySection.Ht * MySection.Tw * FyfTf Then
                kesi = MySection.c_tw
                If kesi <= 33 * epsilon Then
                    Class2 = 1
                ElseIf kesi <= 38 * epsilon Then
                    Class2 = 2
                ElseIf kesi <= 42 * epsilon Then
                    Class2 = 3
                Else
                    Class2 = 4
                End If
            End If
            If N > 0.000001 OrElse (Abs(M) > 0.000001 AndAlso
                     Abs(N) <= (MySection.Bf - MySection.Tw - 2 * MySection.Rc) * 2 * MySection.Tf * FyfTf) Then
                alpha = 1
            Else
                ' This branch runs only for N <= 0. Example: |N| at 1.5 times the outstand
                ' capacity gives alpha = 0.5, and N = 0 with no moment gives alpha = 2.
                alpha = 2 - Abs(N) / ((MySection.Bf - MySection.Tw - 2 * MySection.Rc) * 2 * MySection.Tf * FyfTf)
            End If
            If N < -0.000001 AndAlso Abs(M) <= 0.000001 Then
                Class1 = 1
            Else
                kesi = MySection.c_tf
                If kesi <= 9 * epsilon / alpha Then
                    Class1 = 1
                ElseIf kesi <= 10 * epsilon / alpha Then
                    Class1 = 2
                Else
                    psi = N / MySection.Area / FyfTf + (MySection.Tw / 2 + MySection.Rc) / (MySection.Bf / 2) *
                            (1 - N / MySection.Area / FyfTf)
                    ' Example: psi = 1 gives ksigma = 0.43, and psi = 0 gives 0.57.
                    ksigma = 0.57 - 0.21 * psi + 0.07 * psi ^ 2
                    If MySection.c_tf <= 21 * epsilon * Sqrt(ksigma) Then
                        Class1 = 3
                    Else
                        Class1 = 4
                    End If
                End If
            End If
        End If
        ' The section takes the worse of the flange and web classes.
        ClassifySection = Math.Max(Class1, Class2)

    End Function


    Private Function BucklingCurves_yy(MySection As cls_Section) As Enum_BucklingCurves
        If MySection.Gamme = "PRS" Then
            If MySection.Tf <= 40 Then
                BucklingCurves_yy = Enum_BucklingCurves.b
            Else
                BucklingCurves_yy = Enum_BucklingCurves.c
            End If
        Else
            ' Relies on the order of Enum_Steel: grades above S355 get a curve one step better.
            If CType(MySection.indNuance, Enum_Steel) <= Enum_Steel.S355 Then
                If MySection.Ht / MySection.Bf > 1.2 Then
                    If MySection.Tf <= 40 Then
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.b
                    End If
                Else
                    If MySection.Tf <= 100 Then
                        BucklingCurves_yy = Enum_BucklingCurves.b
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.d
                    End If
                End If
            Else
                If MySection.Ht / MySection.Bf > 1.2 Then
                    If MySection.Tf <= 40 Then
                        BucklingCurves_yy = Enum_BucklingCurves.a0
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    End If
                Else
                    If MySection.Tf <= 100 Then
                        BucklingCurves_yy = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_yy = Enum_BucklingCurves.c
                    End If
                End If
            End If
        End If
    End Function


    Private Function BucklingCurves_zz(MySection As cls_Section) As Enum_BucklingCurves
        If MySection.Gamme = "PRS" Then
            If MySection.Tf <= 40 Then
                BucklingCurves_zz = Enum_BucklingCurves.c
            Else
                BucklingCurves_zz = Enum_BucklingCurves.d
            End If
        Else
            If CType(MySection.indNuance, Enum_Steel) <= Enum_Steel.S355 Then
                If MySection.Ht / MySection.Bf > 1.2 Then
                    If MySection.Tf <= 40 Then
                        BucklingCurves_zz = Enum_BucklingCurves.b
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    End If
                Else
                    If MySection.Tf <= 100 Then
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.d
                    End If
                End If
            Else
                If MySection.Ht / MySection.Bf > 1.2 Then
                    If MySection.Tf <= 40 Then
                        BucklingCurves_zz = Enum_BucklingCurves.a0
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.a
                    End If
                Else
                    If MySection.Tf <= 100 Then
                        BucklingCurves_zz = Enum_BucklingCurves.a
                    Else
                        BucklingCurves_zz = Enum_BucklingCurves.c
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' The parameter is untyped, and any value not listed returns 0.
    ''' </summary>
    Private Function ImperfectionFactor(BucklingCurve) As Double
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

    Private Function RestraintToKeyPoints(MyMember As cls_Member, MyLoadCase As cls_LoadCase,
                                          indRestraint As Integer) As Integer
        Dim i As Integer
        ' With a continuous restraint, index 0 maps to the first key point and any other index
        ' maps to the last.
        If MyMember.LateralRestraints.IsContinue Then
            If indRestraint = 0 Then
                RestraintToKeyPoints = 0
            Else
                RestraintToKeyPoints = MyLoadCase.xSections.Count - 1
            End If
        Else

            For i = 0 To MyLoadCase.xSections.Count - 1
                ' Positions must match within 1e-6. If none matches, the function returns 0.
                If Abs(MyMember.LateralRestraints.xSections(indRestraint) - MyLoadCase.xSections(i)) <= 0.000001 Then
                    RestraintToKeyPoints = i
                    Exit For
                End If

            Next
        End If

    End Function


    Private Sub CriticalMoment(MyLoadCase As cls_LoadCase, MySection As cls_Section, indx1 As Integer,
                               indx2 As Integer, ByRef Mcr As Double, ByRef C1 As Double, ByRef C2 As Double,
                               ByRef psi As Double)
        Dim L As Double, delta As Double
        Dim qEq As Double

        qEq = EquivalentUniformLoad(MyLoadCase, indx1, indx2)
        L = MyLoadCase.xSections(indx2) - MyLoadCase.xSections(indx1)

        ' When both end moments are within 1e-6 of zero, delta is 0 and psi keeps the value the
        ' caller passed in.
        Call PsiForLinearM(indx1, indx2, MyLoadCase.MEd, delta, psi)
        If Abs(delta) > 0.000001 Then
            ' lambda1 is the midspan parabola moment compared with the larger end moment. Example:
            ' qEq = 10, L = 6, delta = 90 gives 10 * 36 / 8 / 90 = 0.5.
            Dim lambda1 As Double = qEq * L ^ 2 / 8 / delta
            If Abs(lambda1) <= 20 Then
                Dim granda As Double = psi + 4 * lambda1 - 1
                Dim ep As Double = granda ^ 2 - 8 * lambda1
                Dim c13 As Double = 0.5 * (1 + granda) + 0.1413364 * ep - 0.6960364 * granda * lambda1 +
                                    0.9126223 * lambda1 ^ 2
                Dim c23 As Double = 0.5 * (1 + granda) + 0.1603341 * ep - 0.9240091 * granda * lambda1 +
                                    1.4281556 * lambda1 ^ 2
                Dim c12 As Double = -0.1801266 * granda - 0.0900633 * ep + 0.5940757 * granda * lambda1 -
                                    0.9352904 * lambda1 ^ 2
                Dim delta23 As Double = c13 * c23 - c12 ^ 2
                Dim b As Double = 2 * c13 + c23 / 2
                Dim alpha3 As Double = Abs(lambda1 + 0.52 * (1 + psi))
                Dim a As Double
                If alpha3 > 0.3 Then
                    a = 1
                Else
                    Dim acC As Double = 0.88 - 0.04 * psi
                    a = acC + alpha3 * (1 - acC) / 0.3
                End If
                '--------------------------------------------------------
                Dim beta1 As Double
                If lambda1 = 0 Then
                    beta1 = 1
                Else
                    beta1 = 0.5 - (1 - psi) / 8 / lambda1
                End If
                ' beta1 is clamped to the range 0 to 1.
                If beta1 < 0 Then beta1 = 0
                If beta1 > 1 Then beta1 = 1

                ' Requires delta23 <> 0 and b ^ 2 >= 4 * delta23; otherwise Sqrt gives NaN or the
                ' division fails.
                Dim Cbase As Double = a *
                     Sqrt((b - Sqrt(b ^ 2 - 4 * delta23)) / (2 * delta23))
                Dim f1 As Double = Abs(1 - beta1 * (1 - psi) + 4 * lambda1 * beta1 * (1 - beta1))
                ' f1 never goes below 1, so this correction can only raise C1 above Cbase.
                If f1 < 1 Then f1 = 1
                C1 = f1 * Cbase

                Dim alpha2 As Double = Abs(0.425 + lambda1 + 0.675 * psi)
                Dim Accmin2 As Double = 0.65 - 0.35 * psi
                Dim f2 As Double
                If alpha2 > Accmin2 Then
                    f2 = 1
                Else
                    Dim Accmin2_a As Double = 0.81 + 0.05 * psi
                    f2 = Accmin2_a + alpha2 * (1 - Accmin2_a) / Accmin2
                End If
                C2 = 0.398 * f2 * Abs(lambda1) * Cbase
            Else
                ' Beyond |lambda1| = 20 the uniform load dominates, so the values for a simply
                ' supported span under uniform load are used.
                C1 = 1.127
                C2 = 0.454
            End If
        Else
            C1 = 1.127
            C2 = 0.454
        End If
        Dim zg As Double
        ' The load acts at half the height, above or below the centroid depending on the sign of
        ' qEq.
        zg = MySection.Ht / 2
        If qEq < 0 Then
            zg = -zg
        End If
        ' 2.1E+8 is the steel modulus E in kN/m², the same unit as the 235000 used for epsilon.
        ' Requires L > 0, so indx1 and indx2 must be at different positions.
        Mcr = C1 * PI ^ 2 * 2.1E+8 * MySection.Izz / L ^ 2 *
              (Sqrt(MySection.Iw / MySection.Izz + L ^ 2 * GSHEAR * MySection.It / (PI ^ 2 * 2.1E+8 * MySection.Izz) _
                    + (C2 * zg) ^ 2) -
               C2 * zg)

    End Sub

    Private Function EquivalentUniformLoad(MyLoadCase As cls_LoadCase, indx1 As Integer, indx2 As Integer) As Double
        Dim x1 As Double = MyLoadCase.xSections(indx1)
        Dim x2 As Double = MyLoadCase.xSections(indx2)
        Dim y1 As Double = MyLoadCase.MEd(indx1)
        Dim y2 As Double = MyLoadCase.MEd(indx2)
        Dim qEq, q0, x0 As Double

        qEq = 0
        Dim i As Integer
        For i = indx1 To indx2
            x0 = MyLoadCase.xSections(i)
            ' Deviation of the moment from the straight chord between the two ends, converted to a
            ' load with 8 * dM / L². Example: L = 6 and a deviation of 45 give 8 * 45 / 36 = 10.
            ' Requires x2 <> x1.
            q0 = 8 * (MyLoadCase.MEd(i) - ((y2 - y1) * x0 + y1 * x2 - y2 * x1) / (x2 - x1)) / (x2 - x1) ^ 2
            ' Keeps the signed value with the largest magnitude; on a tie the earlier section
            ' wins.
            If Abs(q0) > Abs(qEq) Then qEq = q0

        Next
        Return qEq

    End Function

    Private Function EquivalentUniformLoad_zz(MyLoadCase As cls_LoadCase) As Double
        ' The z-z version always spans the whole member, from the first section to the last.
        Dim indx1 As Integer = MyLoadCase.xSections.Count - 1

        Dim y1 As Double = MyLoadCase.MEd_zz(0)
        Dim y2 As Double = MyLoadCase.MEd_zz(indx1)
        Dim x1 As Double = MyLoadCase.xSections(0)
        Dim x2 As Double = MyLoadCase.xSections(indx1)
        Dim qEq, q0, x0 As Double

        qEq = 0
        Dim i As Integer
        For i = 0 To indx1
            x0 = MyLoadCase.xSections(i)
            q0 = 8 * (MyLoadCase.MEd_zz(i) - ((y2 - y1) * x0 + y1 * x2 - y2 * x1) / (x2 - x1)) / (x2 - x1) ^ 2
            If Abs(q0) > Abs(qEq) Then qEq = q0

        Next
        Return qEq

    End Function

    Private Sub PsiForLinearM(indx1 As Integer, indx2 As Integer, BendingMoments() As Double, ByRef Mmax As Double,
                              ByRef psi As Double)
        ' The end with the larger magnitude becomes Mmax, so psi stays within -1 to 1. On a tie
        ' indx1 is used.
        If Abs(BendingMoments(indx2)) > Abs(BendingMoments(indx1)) Then
            Mmax = BendingMoments(indx2)
            If Abs(Mmax) > 0.000001 Then
                psi = BendingMoments(indx1) / Mmax
            Else
                Mmax = 0
            End If
        Else
            Mmax = BendingMoments(indx1)
            If Abs(Mmax) > 0.000001 Then
                psi = BendingMoments(indx2) / Mmax
            Else
                Mmax = 0
            End If
        End If

    End Sub

    Private Function LateralTorsionalBuckling(Clause As Enum_BucklingM, MySection As cls_Section) As _
        Enum_BucklingCurves
        If MySection.Gamme = "PRS" Then

            If MySection.Ht / MySection.Bf <= 2 Then
                LateralTorsionalBuckling = Enum_BucklingCurves.c
            Else
                LateralTorsionalBuckling = Enum_BucklingCurves.d
            End If
        Else

            If MySection.Ht / MySection.Bf <= 2 Then
                ' For sections other than PRS, Clause6322 selects a curve one step better than the
                ' other clause.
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
        End If
    End Function

    Private Function CenterOfSegment(MyLoadCase As cls_LoadCase, indx1 As Integer, indx2 As Integer) As Integer
        Dim xC As Double = (MyLoadCase.xSections(indx1) + MyLoadCase.xSections(indx2)) / 2
        Dim indx As Integer = indx1
        Dim wk As Double = Abs(MyLoadCase.xSections(indx) - xC)
        Dim i As Integer

        For i = indx1 + 1 To indx2
            ' The comparison is strict, so when two sections are equally close to the midpoint the
            ' lower index is kept.
            If Abs(MyLoadCase.xSections(i) - xC) < wk Then
                wk = Abs(MyLoadCase.xSections(i) - xC)
                indx = i
            End If

        Next
        Return indx
    End Function

    Private Function ValueInTableOfNDC(Value As Double) As String
        Return GetStringInUnit(Value, Enum_TypeOfVariable.None, False)

    End Function
    Private Function ValueInTableOfNDC(Value As Double, indNote As Integer, ByRef nbNotes As Integer) As String
        ' A negative value is not printed. A note marker takes its place and nbNotes is
        ' incremented, so the caller must number notes from this count.
        If Value < 0 Then
            ValueInTableOfNDC = "\+(" & indNote & ")\="
            nbNotes += 1
        ElseIf Value > 1 Then
            ' Ratios above 1 get the same \G ... \g wrapping that CriteriaInNDC uses for a failed
            ' check.
            ValueInTableOfNDC = "\G" & GetStringInUnit(Value, Enum_TypeOfVariable.None, False) & "\g"
        Else
            ValueInTableOfNDC = GetStringInUnit(Value, Enum_TypeOfVariable.None, False)
        End If


    End Function


    Private Function CriteriaInNDC(Value As Double) As String
        CriteriaInNDC = " = " + GetStringInUnit(Value, Enum_TypeOfVariable.None, False)
        If Value < 1 Then
            ' Bloc must hold the keys SATISFIED and NOSATISFIED; Dictionary throws on a missing
            ' key.
            CriteriaInNDC = CriteriaInNDC + " < 1  => \I" + Bloc("SATISFIED") + "\i"
        ElseIf Value = 1 Then
            CriteriaInNDC = CriteriaInNDC + " = 1  => \I" + Bloc("SATISFIED") + "\i"
        Else
            CriteriaInNDC = "\G" + CriteriaInNDC + "\g > 1  => \I" + Bloc("NOSATISFIED") + "\i"
        End If

    End Function
End Module
