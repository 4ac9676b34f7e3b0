' Classifies an I-section into cross-section classes 1 to 4 under an axial force N and moment M,
' computes a segment's elastic critical lateral-torsional buckling moment, and finds the stored
' section nearest a segment's midpoint. ClassifySection scales every slenderness limit by epsilon
' from the section's yield strength, classes the flange and the web separately and returns the
' worse class. The formulas treat positive N as compression. CriticalMoment takes an equivalent
' uniform load and an end-moment ratio from helpers, builds the factors C1 and C2 from them, and
' returns C1, C2, psi and Mcr through ByRef arguments.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports A3C.Elements
Imports A3C.Enumerations

Partial Module Mod_Calculation

    Private Function ClassifySection(MyMember As cls_Member, N As Double, M As Double, MySection As cls_Section) As Short

        Dim psi As Double
        Dim Class1, Class2 As Short
        Dim FyfTf As Double, epsilon As Double
        Dim alpha As Double
        Dim kesi As Double
        Dim ksigma As Double

        ' The yield strength is the section's, the lower of the flange and web values.
        FyfTf = MySection.LimiteFy()
        ' FyfTf must be in the same units as 235000; for example, 355000 gives epsilon =
        ' Sqrt(0.662), about 0.814.
        epsilon = Sqrt(235000 / FyfTf)
        ' This is the web stress ratio under N alone: N = 0 gives -1 (pure bending), and N =
        ' Area*fy gives 1 (uniform compression).
        psi = 2 * N / (MySection.Area * FyfTf) - 1
        If Abs(M) <= 0.000001 Then
            If N > 0.000001 Then psi = 1
        End If
        If N > MySection.Area * FyfTf Then psi = 1
        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
            ' When M is nonzero and N is below the web's plastic capacity (area minus the flanges
            ' and fillets), the neutral axis lies in the web; N = 0 gives alpha = 0.5, half the
            ' web compressed. Otherwise the whole web is compressed (alpha 1) or in tension (alpha
            ' 0).
            If Abs(M) > 0.000001 AndAlso Abs(N) < (MySection.Area - 2 * MySection.Bf * MySection.Tf -
                                                       (4 - PI) * MySection.Rc ^ 2 -
                                                       2 * MySection.Rc * MySection.Tw) * FyfTf Then
                alpha = (1 + N / (MySection.Hw * MySection.Tw * FyfTf)) / 2
            Else
                If N >= 0 Then
                    alpha = 1
                Else
                    alpha = 0
                End If
            End If
            ' A positive alpha means part of the section is compressed, so the flange ratio c_tf
            ' is tested against 9, 10 and 14 epsilon.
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
                ' The class 1 and 2 web limits depend on alpha, and the class 3 limit depends on
                ' psi.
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
                ' With alpha 0 the web is fully in tension. When neither test below holds, Class1
                ' keeps its default 0, so the result comes from Class2.
                Class2 = 1
                If Abs(M) <= 0.000001 AndAlso N < -0.000001 Then
                    Class1 = 1
                ElseIf N < -(MySection.Area - 2 * MySection.Bf * MySection.Tf) * FyfTf Then
                    Class1 = 1
                End If
            End If
        Else
            ' About the other axis, the web is classed only in uniform compression: either pure
            ' compression or N above Ht*Tw*fy. Otherwise it counts as class 1.
            Class2 = 1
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
            ' Here alpha describes the flange outstands. It is 1 for compression or for a tension
            ' the outstand area can carry. Beyond that it falls linearly and reaches 0 at twice
            ' that force.
            If N > 0.000001 OrElse (Abs(M) > 0.000001 AndAlso
                     Abs(N) <= (MySection.Bf - MySection.Tw - 2 * MySection.Rc) * 2 * MySection.Tf * FyfTf) Then
                alpha = 1
            Else
                alpha = 2 - Abs(N) / ((MySection.Bf - MySection.Tw - 2 * MySection.Rc) * 2 * MySection.Tf * FyfTf)
            End If
            ' Pure tension or a nonpositive alpha leaves the flanges with no compression, so they
            ' are class 1.
            If (N < -0.000001 AndAlso Abs(M) <= 0.000001) OrElse alpha <= 0 Then
                Class1 = 1
            Else
                kesi = MySection.c_tf
                If kesi <= 9 * epsilon / alpha Then
                    Class1 = 1
                ElseIf kesi <= 10 * epsilon / alpha Then
                    Class1 = 2
                Else
                    ' For class 3, psi is recomputed as a flange stress ratio and feeds the
                    ' buckling factor ksigma; psi = 1 gives ksigma = 0.43.
                    psi = N / MySection.Area / FyfTf + (MySection.Tw / 2 + MySection.Rc) / (MySection.Bf / 2) *
                            (1 - N / MySection.Area / FyfTf)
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
    Private Sub CriticalMoment(MyLoadCase As cls_LoadCase, MySection As cls_Section, indx1 As Integer,
                               indx2 As Integer, ByRef Mcr As Double, ByRef C1 As Double, ByRef C2 As Double,
                               ByRef psi As Double)
        Dim L As Double, delta As Double
        Dim qEq As Double

        qEq = EquivalentUniformLoad(MyLoadCase, indx1, indx2)
        ' indx2 must lie beyond indx1 so that L is positive, because Mcr divides by L squared.
        L = MyLoadCase.xSections(indx2) - MyLoadCase.xSections(indx1)

        ' PsiForLinearM fills delta and psi by reference; lambda1 below divides the simple-span
        ' moment of qEq by delta.
        Call PsiForLinearM(indx1, indx2, MyLoadCase.MEd, delta, psi)
        If Abs(delta) > 0.000001 Then
            Dim lambda1 As Double = qEq * L ^ 2 / 8 / delta
            ' The fitted expressions are used only for |lambda1| <= 20 and a nonzero delta.
            ' Otherwise C1 and C2 fall back to the fixed pair 1.127 and 0.454.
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
                If beta1 < 0 Then beta1 = 0
                If beta1 > 1 Then beta1 = 1

                ' Cbase takes the smaller root of the quadratic built from b and delta23 and
                ' scales it by the reduction a.
                Dim Cbase As Double = a *
                     Sqrt((b - Sqrt(b ^ 2 - 4 * delta23)) / (2 * delta23))
                ' f1 is clamped to at least 1, so C1 never falls below Cbase.
                Dim f1 As Double = Abs(1 - beta1 * (1 - psi) + 4 * lambda1 * beta1 * (1 - beta1))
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
                ' C2 scales with |lambda1|, so it is 0 when there is no transverse load.
                C2 = 0.398 * f2 * Abs(lambda1) * Cbase
            Else
                C1 = 1.127
                C2 = 0.454
            End If
        Else
            C1 = 1.127
            C2 = 0.454
        End If
        Dim zg As Double
        ' The load is taken at half the depth from the centre. Its sign follows qEq, which flips
        ' the effect of the -C2*zg term on Mcr.
        zg = MySection.Ht / 2
        If qEq < 0 Then
            zg = -zg
        End If
        Mcr = C1 * PI ^ 2 * EYOUNG * MySection.Izz / L ^ 2 *
              (Sqrt(MySection.Iw / MySection.Izz + L ^ 2 * GSHEAR * MySection.It / (PI ^ 2 * EYOUNG * MySection.Izz) _
                    + (C2 * zg) ^ 2) -
               C2 * zg)

    End Sub

    Private Function CenterOfSegment(MyLoadCase As cls_LoadCase, indx1 As Integer, indx2 As Integer) As Integer
        ' Returns the index in indx1..indx2 whose x lies closest to the midpoint. The strict <
        ' keeps the lower index on ties: for x = 0, 1, 2, 3 the midpoint 1.5 gives index 1.
        Dim xC As Double = (MyLoadCase.xSections(indx1) + MyLoadCase.xSections(indx2)) / 2
        Dim indx As Integer = indx1
        Dim wk As Double = Abs(MyLoadCase.xSections(indx) - xC)
        Dim i As Integer

        For i = indx1 + 1 To indx2
            If Abs(MyLoadCase.xSections(i) - xC) < wk Then
                wk = Abs(MyLoadCase.xSections(i) - xC)
                indx = i
            End If

        Next
        Return indx
    End Function
End Module
