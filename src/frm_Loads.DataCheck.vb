Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every checked cell and text box has an empty Tag; each block runs
    ''' only while AllOK is still True, so checking stops at the first invalid entry.
    ''' </summary>
    Private Function CheckDataAllOK() As Boolean
        Dim AllOK As Boolean = True

        ' Scans grid rows 2 through the load case count; with 3 load cases, rows 2 and 3 are read
        ' at columns 1, 3, 4 and 5.
        For ind_Lc As Integer = 2 To MyMember.LoadCases.Count
            For ind_c As Integer = 1 To 5
                ' Column 2 is never judged, but since And does not short-circuit, its cell is
                ' still fetched.
                If Not (ind_c = 2) And tpanel_LoadCases.GetControlFromPosition(ind_c, ind_Lc).Tag <> String.Empty Then
                    AllOK = False
                    ' Exit For leaves only the column loop, so the check after it is needed to
                    ' stop the row loop too.
                    Exit For
                End If
            Next
            If Not (AllOK) Then
                Exit For
            End If
        Next
        If AllOK Then
            ' Here rows start at 1, one per concentrated load of the current case, and only
            ' columns 1 and 2 are checked.
            For ind_Lc As Integer = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count
                For ind_c As Integer = 1 To 2
                    If tpanel_ConcentratedLoads.GetControlFromPosition(ind_c, ind_Lc).Tag <> String.Empty Then
                        AllOK = False
                        Exit For
                    End If
                Next
                If Not (AllOK) Then
                    Exit For
                End If
            Next
        End If

        If AllOK Then
            ' Distributed load rows have four checked columns, 1 through 4.
            For ind_Lc As Integer = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count
                For ind_c As Integer = 1 To 4
                    If tpanel_DistributedLoads.GetControlFromPosition(ind_c, ind_Lc).Tag <> String.Empty Then
                        AllOK = False
                        Exit For
                    End If
                Next
                If Not (AllOK) Then
                    Exit For
                End If
            Next
        End If

        If AllOK Then
            ' All four Tags are compared because And does not short-circuit, and one non-empty Tag
            ' makes the result False.
            AllOK = txt_AxialForce_Force.Tag = String.Empty And txt_EndMoments_Left.Tag = String.Empty And
                    txt_EndMoments_Right.Tag = String.Empty And
                    txt_SurfaceLoad_Load.Tag = String.Empty
        End If

        If AllOK Then
            ' The second-axis concentrated, distributed, end moment and surface load entries are
            ' checked only when the element is not steel.
            If MyMember.ElementType <> Enum_ElementTypes.Steel Then
                For ind_Lc As Integer = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count
                    For ind_c As Integer = 1 To 2
                        If tpanel_ConcentratedLoads_zz.GetControlFromPosition(ind_c, ind_Lc).Tag <> String.Empty Then
                            AllOK = False
                            Exit For
                        End If
                    Next
                    If Not (AllOK) Then
                        Exit For
                    End If
                Next
            End If
        End If

        If AllOK Then
            If MyMember.ElementType <> Enum_ElementTypes.Steel Then
                For ind_Lc As Integer = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count
                    For ind_c As Integer = 1 To 4
                        If tpanel_DistributedLoads_zz.GetControlFromPosition(ind_c, ind_Lc).Tag <> String.Empty Then
                            AllOK = False
                            Exit For
                        End If
                    Next
                    If Not (AllOK) Then
                        Exit For
                    End If
                Next
            End If
        End If

        If AllOK Then
            If MyMember.ElementType <> Enum_ElementTypes.Steel Then
                ' The If returns the negation, so any non-empty zz end moment or surface load Tag
                ' fails the check; no zz axial force box is checked.
                AllOK = If(txt_EndMoments_zz_Left.Tag <> String.Empty OrElse txt_EndMoments_zz_Right.Tag <> String.Empty OrElse
                        txt_SurfaceLoad_zz_Load.Tag <> String.Empty, False, True)
            End If
        End If

        Return AllOK
    End Function

    Private Sub frm_Loads_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Forces the load picture to repaint when the form's size changes.
        pic_Loads.Invalidate()
    End Sub


    Private Enum Enum_MouseEvens
        [Null] = 0
        MouseDown = 1
    End Enum

End Class
