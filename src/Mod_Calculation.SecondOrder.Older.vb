' Runs an iterative second-order (P-delta) analysis of a member, separately for the y-y and z-z
' planes. Each pass computes internal forces and deflections, adds a sinusoidal initial bow and
' takes the chord rotation of every segment between sections. For each segment it then adds a pair
' of opposite lateral point loads of axial force times rotation to a fresh copy of the first-order
' load case. Passes repeat until the rotations stabilise, and the converged load case is returned
' through the ByRef argument.
Option Explicit On
Option Strict On

Partial Module Mod_Calculation



    ''' <summary>
    ''' Iterates up to 100 passes; if none converges, lConverge keeps the False from the last check
    ''' and the last rebuilt load case is returned.
    ''' </summary>
    Public Sub CalculAu2ndOrdre_yy(ByVal MyMember As cls_Member, ByVal EIyeff2 As Double, ByVal e0y As Double, ByRef MyLoadCase2ndOrder As cls_LoadCase, ByRef lConverge As Boolean, ByRef lRotationExcessive As Boolean)

        ' Untouched first-order copy; every pass rebuilds the working load case from it, so
        ' lateral loads never accumulate across passes.
        Dim MyLoadCase1 As New cls_LoadCase(MyLoadCase2ndOrder)

        Dim iNbPts As Integer
        ' With 11 sections, iNbPts = 10 is the last point index and iNbInt = 9 is the last of ten
        ' segment indices.
        iNbPts = MyLoadCase1.xSections.Count - 1
        Dim iNbInt As Integer
        iNbInt = iNbPts - 1

        Dim dNEd As Double
        dNEd = MyLoadCase1.AxialForce

        Dim i As Integer
        ' --- Calcul des rotations
        Dim dRotation() As Double    'radians

        For i1 As Integer = 1 To 100

            Call MyLoadCase2ndOrder.InternalForces(MyMember)
            Call MyLoadCase2ndOrder.Deflections(MyMember, EIyeff2)

            For i = 0 To iNbPts - 1
                ' Bow of amplitude e0y, zero at both ends and largest at midspan; the last point
                ' is skipped, where the sine is zero anyway.
                MyLoadCase2ndOrder.w(i) += e0y * Math.Sin(Math.PI * MyLoadCase2ndOrder.xSections(i) / MyMember.Length)
            Next

            ReDim dRotation(iNbInt)
            For i = 0 To iNbInt
                ' Chord slope: a deflection change of 0.002 over a 1.0 segment gives 0.002 rad.
                dRotation(i) = (MyLoadCase2ndOrder.w(i + 1) - MyLoadCase2ndOrder.w(i)) / (MyLoadCase2ndOrder.xSections(i + 1) - MyLoadCase2ndOrder.xSections(i))
            Next

            ' Locals declared inside a VB loop body keep their values between passes, so these
            ' still hold the previous pass's rotations and the first pass's maximum.
            Dim dInconnue() As Double
            Dim dRotationMax As Double

            If i1 = 1 Then
                ReDim dInconnue(iNbInt)
                dRotationMax = 0
                For i = 0 To iNbInt
                    If Math.Abs(dRotation(i)) > dRotationMax Then dRotationMax = Math.Abs(dRotation(i))
                Next
                ' Floor keeps the later significance threshold above zero when the first pass
                ' barely deflects.
                If dRotationMax < 0.000001 Then dRotationMax = 0.000001
            Else
                For i = 0 To iNbPts
                    ' Second index 0 is corrected with the segment ending at point i, and index 1
                    ' with the segment starting there.
                    If i > 0 Then MyLoadCase2ndOrder.VEd(i, 0) -= dNEd * dInconnue(i - 1)
                    If i < iNbPts Then MyLoadCase2ndOrder.VEd(i, 1) -= dNEd * dInconnue(i)
                Next
                lConverge = True
                For i = 0 To iNbInt
                    If Math.Abs(dRotation(i)) > 0.2 Then lConverge = False : lRotationExcessive = True
                    ' Rotations above 0.2 rad fail the check outright. Only segments above one
                    ' twentieth of the first-pass maximum must change by at most 1e-6 relative to
                    ' the previous pass.
                    If Math.Abs(dRotation(i)) > dRotationMax / 20 Then If Math.Abs((dRotation(i) - dInconnue(i)) / dInconnue(i)) > 0.000001 Then lConverge = False
                Next
                If lConverge Then Exit For
            End If

            dInconnue = CType(dRotation.Clone, Double())

            ' Replaces the caller's load case with a clean first-order copy before the new lateral
            ' loads are applied.
            MyLoadCase2ndOrder = New cls_LoadCase(MyLoadCase1)
            For i = 0 To iNbInt
                ' With dNEd = 100 and rotation 0.002, loads of -0.2 and +0.2 act at the segment's
                ' two ends.
                MyLoadCase2ndOrder.ConcentratedLoads.Add(New cls_ConcentratedLoads(-dNEd * dInconnue(i), MyLoadCase2ndOrder.xSections(i)))
                MyLoadCase2ndOrder.ConcentratedLoads.Add(New cls_ConcentratedLoads(+dNEd * dInconnue(i), MyLoadCase2ndOrder.xSections(i + 1)))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same iteration for the z-z plane, using the _zz forces, deflections and load list.
    ''' </summary>
    Public Sub CalculAu2ndOrdre_zz(ByVal MyMember As cls_Member, ByVal EIzeff2 As Double, ByVal e0z As Double, ByRef MyLoadCase2ndOrder As cls_LoadCase, ByRef lConverge As Boolean, ByRef lRotationExcessive As Boolean)

        Dim MyLoadCase1 As New cls_LoadCase(MyLoadCase2ndOrder)

        Dim iNbPts As Integer
        iNbPts = MyLoadCase1.xSections.Count - 1
        Dim iNbInt As Integer
        iNbInt = iNbPts - 1

        Dim dNEd As Double
        dNEd = MyLoadCase1.AxialForce

        Dim i As Integer
        ' --- Calcul des rotations
        Dim dRotation() As Double    'radians

        For i1 As Integer = 1 To 100

            Call MyLoadCase2ndOrder.InternalForces_zz(MyMember)
            Call MyLoadCase2ndOrder.Deflections_zz(MyMember, EIzeff2)

            For i = 0 To iNbPts - 1
                MyLoadCase2ndOrder.w_zz(i) += e0z * Math.Sin(Math.PI * MyLoadCase2ndOrder.xSections(i) / MyMember.Length)
            Next

            ReDim dRotation(iNbInt)
            For i = 0 To iNbInt
                dRotation(i) = (MyLoadCase2ndOrder.w_zz(i + 1) - MyLoadCase2ndOrder.w_zz(i)) / (MyLoadCase2ndOrder.xSections(i + 1) - MyLoadCase2ndOrder.xSections(i))
            Next

            Dim dInconnue() As Double
            Dim dRotationMax As Double

            If i1 = 1 Then
                ReDim dInconnue(iNbInt)
                dRotationMax = 0
                For i = 0 To iNbInt
                    If Math.Abs(dRotation(i)) > dRotationMax Then dRotationMax = Math.Abs(dRotation(i))
                Next
                If dRotationMax < 0.000001 Then dRotationMax = 0.000001
            Else
                For i = 0 To iNbPts
                    ' In this plane the shear correction is added rather than subtracted.
                    If i > 0 Then MyLoadCase2ndOrder.VEd_zz(i, 0) += dNEd * dInconnue(i - 1)
                    If i < iNbPts Then MyLoadCase2ndOrder.VEd_zz(i, 1) += dNEd * dInconnue(i)
                Next
                lConverge = True
                For i = 0 To iNbInt
                    If Math.Abs(dRotation(i)) > 0.2 Then lConverge = False : lRotationExcessive = True
                    If Math.Abs(dRotation(i)) > dRotationMax / 20 Then If Math.Abs((dRotation(i) - dInconnue(i)) / dInconnue(i)) > 0.000001 Then lConverge = False
                Next
                If lConverge Then Exit For
            End If

            dInconnue = CType(dRotation.Clone, Double())

            MyLoadCase2ndOrder = New cls_LoadCase(MyLoadCase1)
            For i = 0 To iNbInt
                MyLoadCase2ndOrder.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(-dNEd * dInconnue(i), MyLoadCase2ndOrder.xSections(i)))
                MyLoadCase2ndOrder.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(+dNEd * dInconnue(i), MyLoadCase2ndOrder.xSections(i + 1)))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Values run consecutively from 0 for a0 to 4 for d.
    ''' </summary>
    Private Enum Enum_BucklingCurves As Integer
        a0 = 0
        a = 1
        b = 2
        c = 3
        d = 4
    End Enum

    ''' <summary>
    ''' Values run consecutively from 0 to 10.
    ''' </summary>
    Private Enum Enum_Criteres As Integer
        N = 0
        Vz = 1
        Vy = 2
        MyN = 3
        MzN = 4
        MyMzN = 5
        by = 6
        bz = 7
        bMyN = 8
        bMzN = 9
        bMyMzN = 10
    End Enum
End Module
