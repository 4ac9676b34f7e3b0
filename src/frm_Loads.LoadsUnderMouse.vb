Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Converts the pointer to local coordinates, then tests each load of the current load case
    ''' against the rectangle its drawn arrow occupies, recording hits in indLoadFound and
    ''' indDistributedLeft.
    ''' </summary>
    Private Sub WhereIsTheMouse(ByVal xMouse As Double, ByVal yMouse As Double)
        Dim xLoc, yLoc
        xLoc = xLocal(MyParAff, xMouse)               'Home made subroutine calculting the local coord
        yLoc = yLocal(MyParAff, yMouse)               'Home made subroutine calculting the local coord
        ' Both lists are emptied before any test, so a pointer over no load leaves them empty.
        indLoadFound.Clear()
        indDistributedLeft.Clear()
        Dim i As Int32
        Dim IsDistributedLoadFoundLeft, IsDistributedLoadFoundRight As Boolean
        Dim j, k As Int32
        Dim tmpC As cls_ConcentratedLoads
        ' Tab 0 tests the yy lists, where arrow length follows the sign and size of each load; any
        ' other tab tests the _zz lists against a fixed band.
        If tab_BendingAxis.SelectedIndex = 0 Then 'we select concentrated and distributed loads only for local yy axis
            For i = 0 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count - 1
                tmpC = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(i)
                ' Example: SupFlange, Ht = 300, hCotation = 10, Fmax = 100, F = 50 gives an arrow
                ' from y = 300 up to 315, so yLoc = 310 hits; F = -50 spans 285 to 300 instead.
                If Math.Abs(tmpC.x - xLoc) <= WidthAttract Then
                    Select Case tmpC.LoadApplicationPoint
                        Case enu_LoadApplicationPoint.SupFlange
                            If (tmpC.F >= 0) AndAlso (yLoc >= MyMember.Section.Ht) AndAlso (yLoc <= MyMember.Section.Ht + 3 * hCotation * tmpC.F / Fmax) Then
                                'ok
                            ElseIf (tmpC.F < 0) AndAlso (yLoc <= MyMember.Section.Ht) AndAlso (yLoc >= MyMember.Section.Ht + 3 * hCotation * tmpC.F / Fmax) Then
                                'ok
                            Else
                                ' Skipping here bypasses the Add below, so a load that matches in
                                ' x but not in y is not listed.
                                Continue For                 'canceled case
                            End If
                        ' Arrows of loads at the centre start at Ht / 2 instead of Ht, with the
                        ' same signed length.
                        Case enu_LoadApplicationPoint.CentreG
                            If (tmpC.F >= 0) AndAlso (yLoc >= MyMember.Section.Ht / 2.0) AndAlso (yLoc <= (MyMember.Section.Ht / 2.0) + 3 * hCotation * tmpC.F / Fmax) Then
                                'ok - firt term corresponds to arrow start, third to arrow head
                            ElseIf (tmpC.F < 0) AndAlso (yLoc <= MyMember.Section.Ht / 2.0) AndAlso (yLoc >= (MyMember.Section.Ht / 2.0) + 3 * hCotation * tmpC.F / Fmax) Then
                                'ok
                            Else
                                Continue For                 'canceled case
                            End If
                        ' Arrows of loads on the lower flange start at y = 0.
                        Case enu_LoadApplicationPoint.InfFlange
                            If (tmpC.F >= 0) AndAlso (yLoc >= 0) AndAlso (yLoc <= 3 * hCotation * tmpC.F / Fmax) Then
                                'ok
                            ElseIf (tmpC.F < 0) AndAlso (yLoc <= 0) AndAlso (yLoc >= 3 * hCotation * tmpC.F / Fmax) Then
                                'ok
                            Else
                                Continue For                 'canceled case
                            End If
                        ' A load with any other application point is never selected.
                        Case Else
                            Continue For
                    End Select
                    ' The label is 1-based while i is 0-based, so the first load in the list is
                    ' labelled 1.
                    indLoadFound.Add(ConcentratedLoadsText + " " + CStr(i + 1)) 'a concentrated load has been found
                End If
            Next
            ' Each distributed load is tested at both ends, the left end with q1 at x1 and the
            ' right end with q2 at x2, each against its own arrow scaled by qmax.
            For i = 0 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count - 1
                With MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(i)
                    Select Case .LoadApplicationPoint
                        Case enu_LoadApplicationPoint.SupFlange
                            ' Example: Ht = 300, hCotation = 10, qmax = 20, q1 = 10 gives a left
                            ' arrow from 300 to 315; a pointer within WidthAttract of x1 and at y
                            ' = 305 sets this flag.
                            IsDistributedLoadFoundLeft = Math.Abs(.x1 - xLoc) <= WidthAttract AndAlso _
                                (((.q1 >= 0) AndAlso (yLoc >= MyMember.Section.Ht) AndAlso (yLoc <= MyMember.Section.Ht + 3 * hCotation * .q1 / qmax)) _
                                OrElse ((.q1 < 0) AndAlso (yLoc <= MyMember.Section.Ht) AndAlso (yLoc >= MyMember.Section.Ht + 3 * hCotation * .q1 / qmax)))
                            IsDistributedLoadFoundRight = Math.Abs(.x2 - xLoc) <= WidthAttract AndAlso _
                                (((.q2 >= 0) AndAlso (yLoc >= MyMember.Section.Ht) AndAlso (yLoc <= MyMember.Section.Ht + 3 * hCotation * .q2 / qmax)) _
                                OrElse ((.q2 < 0) AndAlso (yLoc <= MyMember.Section.Ht) AndAlso (yLoc >= MyMember.Section.Ht + 3 * hCotation * .q2 / qmax)))
                        Case enu_LoadApplicationPoint.CentreG
                            IsDistributedLoadFoundLeft = Math.Abs(.x1 - xLoc) <= WidthAttract AndAlso _
                                (((.q1 >= 0) AndAlso (yLoc >= MyMember.Section.Ht / 2.0) AndAlso (yLoc <= (MyMember.Section.Ht / 2.0) + 3 * hCotation * .q1 / qmax)) _
                                OrElse ((.q1 < 0) AndAlso (yLoc <= (MyMember.Section.Ht / 2.0)) AndAlso (yLoc >= (MyMember.Section.Ht / 2.0) + 3 * hCotation * .q1 / qmax)))
                            IsDistributedLoadFoundRight = Math.Abs(.x2 - xLoc) <= WidthAttract AndAlso _
                                (((.q2 >= 0) AndAlso (yLoc >= MyMember.Section.Ht / 2.0) AndAlso (yLoc <= (MyMember.Section.Ht / 2.0) + 3 * hCotation * .q2 / qmax)) _
                                OrElse ((.q2 < 0) AndAlso (yLoc <= (MyMember.Section.Ht / 2.0)) AndAlso (yLoc >= (MyMember.Section.Ht / 2.0) + 3 * hCotation * .q2 / qmax)))
                        Case enu_LoadApplicationPoint.InfFlange
                            IsDistributedLoadFoundLeft = Math.Abs(.x1 - xLoc) <= WidthAttract AndAlso _
                                (((.q1 >= 0) AndAlso (yLoc >= 0) AndAlso (yLoc <= 3 * hCotation * .q1 / qmax)) _
                                OrElse ((.q1 < 0) AndAlso (yLoc <= 0) AndAlso (yLoc >= 3 * hCotation * .q1 / qmax)))
                            IsDistributedLoadFoundRight = Math.Abs(.x2 - xLoc) <= WidthAttract AndAlso _
                                (((.q2 >= 0) AndAlso (yLoc >= 0) AndAlso (yLoc <= 3 * hCotation * .q2 / qmax)) _
                                OrElse ((.q2 < 0) AndAlso (yLoc <= 0) AndAlso (yLoc >= 3 * hCotation * .q2 / qmax)))
                    End Select
                    'in all cases (1, 2, 3) it is possible to update the loading graphically ... 
                    'if the loading is to be found in this segment, then the y-mouse coordinate can be changed in order to have it changed at the same time.
                    If IsDistributedLoadFoundLeft Then indDistributedLeft.Add(i)

                    ' A load is labelled once even when both ends are hit, for example when its
                    ' length is within 2 * WidthAttract.
                    If IsDistributedLoadFoundLeft OrElse IsDistributedLoadFoundRight Then indLoadFound.Add(DistributedLoadsText + " " + CStr(i + 1)) 'a distributed load has been found on this segment
                End With
            Next
        Else 'For distributed and concentrated loading for local zz axis ... decentred loading will not be taken into account yet
            ' Here a hit ignores the load's sign, size and application point: it needs only x
            ' within WidthAttract and yLoc between Ht and Ht + 3 * hCotation.
            For j = 0 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count - 1
                If Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(j).x - xLoc) <= WidthAttract _
                AndAlso yLoc >= MyMember.Section.Ht AndAlso yLoc <= MyMember.Section.Ht + 3 * hCotation Then
                    ' The labels use the same texts as the yy branch, so a caller tells the two
                    ' apart only by the selected tab.
                    indLoadFound.Add(ConcentratedLoadsText + " " + CStr(j + 1)) 'a concentrated load has been found
                End If
            Next
            ' The ends x1 and x2 are tested against the same fixed band, and left-end hits go to
            ' indDistributedLeft as in the yy branch.
            For k = 0 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count - 1
                IsDistributedLoadFoundLeft = Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(k).x1 - xLoc) <= WidthAttract _
                AndAlso yLoc >= MyMember.Section.Ht AndAlso yLoc <= MyMember.Section.Ht + 3 * hCotation
                IsDistributedLoadFoundRight = Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(k).x2 - xLoc) <= WidthAttract _
                AndAlso yLoc >= MyMember.Section.Ht AndAlso yLoc <= MyMember.Section.Ht + 3 * hCotation
                'in all cases (1, 2, 3) it is possible to update the loading graphically ... 
                'if the loading is to be found in this segment, then the y-mouse coordinate can be changed in order to have it changed at the same time.
                If IsDistributedLoadFoundLeft Then indDistributedLeft.Add(k)

                ' As above, one label per load, with the 1-based position k + 1.
                If IsDistributedLoadFoundLeft OrElse IsDistributedLoadFoundRight Then indLoadFound.Add(DistributedLoadsText + " " + CStr(k + 1)) 'a distributed load has been found on this segment
            Next
        End If
    End Sub
End Class
