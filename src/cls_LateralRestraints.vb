''' <summary>
''' Keeps an ordered list of restraint points along a span, with nbRestraints tracking its size, and
''' the length-based constructor starts with fully restrained points at both ends. Adding a point
''' appends it at the end and respaces all points evenly, but removing one leaves the others in
''' place. How many points count as real restraints depends on the bending axis.
''' </summary>
Public Class cls_LateralRestraints

    Public IsContinue As Boolean = False
    Public nbRestraints As Integer = 0
    Public xSections As New List(Of cls_PunctualRestraint)
    Public Sub New()

    End Sub
    Public Sub New(ByVal Length As Double)
        IsContinue = False
        xSections.Clear()
        xSections.Add(New cls_PunctualRestraint(0.0, enu_RestrainedFlanges.Both))
        xSections.Add(New cls_PunctualRestraint(Length, enu_RestrainedFlanges.Both))
        nbRestraints = 2
    End Sub
    Public Sub New(ByVal MyRestraints As cls_LateralRestraints)
        IsContinue = MyRestraints.IsContinue
        nbRestraints = MyRestraints.nbRestraints
        xSections.Clear()
        For i As Integer = 0 To MyRestraints.xSections.Count - 1
            xSections.Add(New cls_PunctualRestraint(MyRestraints.xSections(i)))
        Next
    End Sub
    Public Sub AddRestraints()
        If nbRestraints < 11 Then
            nbRestraints += 1
            ' The new point copies the last x, so UniformiseDistances still reads the span length
            ' from the last entry.
            xSections.Add(New cls_PunctualRestraint(xSections(xSections.Count - 1).x, enu_RestrainedFlanges.Both))
            UniformiseDistances()
        End If
    End Sub
    Public Sub RemoveRestraints(ByVal indRestraints As Integer)
        nbRestraints -= 1
        xSections.RemoveAt(indRestraints)
    End Sub
    Public Sub UniformiseDistances()
        Dim length As Double = xSections(xSections.Count - 1).x
        For i As Integer = 0 To nbRestraints - 1
            ' With a length of 6 and three points, i = 0, 1, 2 gives x = 0, 3 and 6.
            xSections(i).x = i * length / (nbRestraints - 1)
        Next
    End Sub
    Public Function nbRealRestraints(ByVal BendingAxis As Enum_BendingAxis) As Integer
        If BendingAxis = Enum_BendingAxis.zz Then
            Return xSections.Count
        Else
            Dim n As Integer = 0
            For i As Integer = 0 To xSections.Count - 1
                ' For axes other than zz, only points that restrain both flanges count.
                If xSections(i).RestrainedFlanges = enu_RestrainedFlanges.Both Then n += 1
            Next
            Return n
        End If
    End Function

End Class
