Imports Elnevik_Analys2D_A3C
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

    '-- Pour la géstion du clic-souris

    ''' <summary>
    ''' While the button is held after a MouseDown on a load, moves that load to the mouse position
    ''' and refreshes its grid row and the diagram; otherwise only updates hover detection and the
    ''' cursor.
    ''' </summary>
    Private Sub pic_Loads_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Loads.MouseMove


        '---- La souris bouge: déplacement d'une charge
        If MouseEvens = Enum_MouseEvens.MouseDown Then
            ' The result is compared with 0 and MyMember.Length, so it is a position along the
            ' member in the same units as x, x1 and x2.
            Dim PosX As Double = xLocal(MyParAff, e.X)
            '-- Modification d'un effort ou d'un moment
            If Not MultipleSelectionDialog Then
                ' Tab 0 edits ConcentratedLoads and DistributedLoads; any other tab edits the _zz
                ' lists and their tables, with the same drag logic.
                If tab_BendingAxis.SelectedIndex = 0 Then
                    If indConcentratedEnCours > -1 Then
                        ' Clamps the load onto the member: with Length 6, a mouse position of 7.2
                        ' gives x = 6 and -0.5 gives x = 0.
                        If PosX < 0.0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x = 0.0
                        ElseIf PosX > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x = MyMember.Length
                        Else
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x = PosX
                        End If
                        ' Grid row indConcentratedEnCours + 1 belongs to load
                        ' indConcentratedEnCours, and column 1 holds its position; the text is
                        ' refreshed on every move.
                        tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x, Enum_TypeOfVariable.Length, False)
                    ElseIf indDistributedEnCours > -1 Then
                        ' The position is clamped onto the member first, so the dragged end is
                        ' the one moved, whichever end it is.
                        If PosX < 0.0 Then PosX = 0.0
                        If PosX > MyMember.Length Then PosX = MyMember.Length
                        If PosX < 0.0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = 0.0
                        ElseIf PosX > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = MyMember.Length
                        Else
                            ' The old ends and intensities are read first so they can be swapped
                            ' when the dragged end crosses the fixed one, keeping x1 <= x2.
                            Dim q1 As Double
                            Dim q2 As Double
                            Dim xx1 As Double = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1
                            Dim xx2 As Double = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2
                            q1 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1
                            q2 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2
                            If booDistributedLeft Then
                                ' Example: x1 = 2, q1 = 10, x2 = 5, q2 = 20, dragging x1 to 6
                                ' gives x1 = 5, q1 = 20, x2 = 6, q2 = 10, and later moves drag x2;
                                ' the intensity 20 stays at position 5.
                                If PosX > xx2 Then
                                    booDistributedLeft = False
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = xx2
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1 = q2
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2 = q1
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = PosX
                                Else
                                    '-- Pas d'inversions d'axes
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = PosX
                                End If
                            Else
                                ' Example: x1 = 2, q1 = 10, x2 = 5, q2 = 20, dragging x2 to 1
                                ' gives x1 = 1, q1 = 20, x2 = 2, q2 = 10, and later moves drag x1;
                                ' the intensity 10 stays at position 2.
                                If PosX < xx1 Then
                                    booDistributedLeft = True
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = PosX
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = xx1
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1 = q2
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2 = q1
                                Else
                                    '-- Pas d'inversions d'axes
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = PosX
                                End If
                            End If
                        End If
                        ' Columns 1 to 4 of the distributed row hold x1, q1, x2 and q2; all four
                        ' are rewritten because an end swap changes every one of them.
                        tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1, Enum_TypeOfVariable.Length, False)
                        tpanel_DistributedLoads.GetControlFromPosition(2, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1, Enum_TypeOfVariable.LineForce, False)
                        tpanel_DistributedLoads.GetControlFromPosition(3, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2, Enum_TypeOfVariable.Length, False)
                        tpanel_DistributedLoads.GetControlFromPosition(4, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2, Enum_TypeOfVariable.LineForce, False)
                    End If
                Else
                    ' Same clamping, end swapping and grid refresh as tab 0, applied to the _zz
                    ' lists and the _zz tables.
                    If indConcentratedEnCours > -1 Then
                        If PosX < 0.0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x = 0.0
                        ElseIf PosX > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x = MyMember.Length
                        Else
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x = PosX
                        End If
                        tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x, Enum_TypeOfVariable.Length, False)
                    ElseIf indDistributedEnCours > -1 Then
                        If PosX < 0.0 Then PosX = 0.0
                        If PosX > MyMember.Length Then PosX = MyMember.Length
                        If PosX < 0.0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = 0.0
                        ElseIf PosX > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = MyMember.Length
                        Else
                            Dim q1 As Double
                            Dim q2 As Double
                            Dim xx1 As Double = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1
                            Dim xx2 As Double = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2
                            q1 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1
                            q2 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2
                            If booDistributedLeft Then
                                If PosX > xx2 Then
                                    booDistributedLeft = False
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = xx2
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1 = q2
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2 = q1
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = PosX
                                Else
                                    '-- Pas d'inversions d'axes
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = PosX
                                End If
                            Else
                                If PosX < xx1 Then
                                    booDistributedLeft = True
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = PosX
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = xx1
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1 = q2
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2 = q1
                                Else
                                    '-- Pas d'inversions d'axes
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = PosX
                                End If
                            End If
                        End If
                        tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1, Enum_TypeOfVariable.Length, False)
                        tpanel_DistributedLoads_zz.GetControlFromPosition(2, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1, Enum_TypeOfVariable.LineForce, False)
                        tpanel_DistributedLoads_zz.GetControlFromPosition(3, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2, Enum_TypeOfVariable.Length, False)
                        tpanel_DistributedLoads_zz.GetControlFromPosition(4, indDistributedEnCours + 1).Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2, Enum_TypeOfVariable.LineForce, False)
                    End If
                End If
            End If
            ' The hover lists are emptied during a drag; they are refilled only once the button is
            ' released and the mouse moves again.
            indLoadFound.Clear()
            indDistributedLeft.Clear()
            ' Internal forces are recomputed on every move, before the diagram is redrawn.
            UpdateInternalForces()
            pic_Loads.Invalidate()
        Else
            '-- Mise à jour 
            WhereIsTheMouse(e.X, e.Y)
            ' The cursor is reset first, so it shows VSplit only while the last hover detection
            ' found at least one load under the mouse.
            pic_Loads.Cursor = Cursors.Default
            If indLoadFound.Count > 0 Then
                pic_Loads.Cursor = Cursors.VSplit
            End If
            pic_Loads.Invalidate()
        End If
    End Sub



    ''' <summary>
    ''' Starts a drag only for a left click while the hover detection has found loads under the
    ''' cursor.
    ''' </summary>
    Private Sub pic_Loads_MouseDown(sender As Object, e As MouseEventArgs) Handles pic_Loads.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left And indLoadFound.Count > 0 Then
            MouseEvens = Enum_MouseEvens.MouseDown
            ' If neither the current concentrated load nor the current distributed load (1-based
            ' in the labels) is among the found loads, the found list is handed to
            ' frm_MultipleSelection.
            If Not indLoadFound.Contains(ConcentratedLoadsText & " " & CStr(indConcentratedEnCours + 1)) And Not indLoadFound.Contains(DistributedLoadsText & " " & CStr(indDistributedEnCours + 1)) Then
                frm_MultipleSelection(indLoadFound)
            End If
            ' Decides which end of the distributed load MouseMove moves: x1 if its index is in
            ' indDistributedLeft, else x2.
            booDistributedLeft = indDistributedLeft.Contains(indDistributedEnCours)
        End If

    End Sub

    Private Sub pic_Loads_MouseUp(sender As Object, e As MouseEventArgs) Handles pic_Loads.MouseUp
        ' Ends the drag; later moves only run hover detection.
        MouseEvens = Enum_MouseEvens.Null
    End Sub

    ''' <summary>
    ''' Warns about load cases that carry no load, and, if the user goes on, stores the edited cases
    ''' on the member only when they differ from the stored ones, resetting the section checks when
    ''' the loading itself changed.
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        ' Collects the 1-based numbers of the load cases without any nonzero load.
        Dim indLoadCaseWithoutCharge As New List(Of Integer)
        indLoadCaseWithoutCharge.Clear()
        '-- Vérifications
        Dim booOK As Boolean
        For i As Integer = 0 To MyMember.LoadCases.Count - 1 Step 1
            ' booOK True means no load has been found yet in case i.
            booOK = True
            ' With the weight box ticked, case 0 counts as loaded and none of its loads are
            ' examined, including the _zz ones.
            If i = 0 Then booOK = Not chk_Weight.Checked
            If booOK Then
                ' Axial force, either end moment or a nonzero UniformLoad makes the
                ' case loaded; only otherwise are the individual loads examined.
                If MyMember.LoadCases(i).AxialForce = 0 AndAlso _
                    MyMember.LoadCases(i).EndMoments(0) = 0 AndAlso _
                    MyMember.LoadCases(i).EndMoments(1) = 0 AndAlso _
                    MyMember.LoadCases(i).UniformLoad(MyMember) = 0.0 Then
                    ' The distributed loads are examined when no nonzero concentrated load was
                    ' found.
                    If MyMember.LoadCases(i).ConcentratedLoads.Count > 0 Then
                        For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1 Step 1
                            If Math.Abs(MyMember.LoadCases(i).ConcentratedLoads(j).f) > 0.0 Then
                                booOK = False
                                Exit For
                            End If
                        Next
                    End If
                    If booOK AndAlso MyMember.LoadCases(i).DistributedLoads.Count > 0 Then
                        For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1 Step 1
                            If Math.Abs(MyMember.LoadCases(i).DistributedLoads(j).q1) > 0.0 Or _
                                Math.Abs(MyMember.LoadCases(i).DistributedLoads(j).q2) > 0.0 Then
                                booOK = False
                                Exit For
                            End If
                        Next
                    End If
                Else
                    booOK = False
                End If
            End If

            ' For a bi-axial member a case still counted as empty must also have zero _zz end
            ' moments, UniformLoad_zz and _zz loads.
            If tabMembers(indMemberEnCours).BendingAxis = Enum_BendingAxis.BiAxial Then
                If booOK Then
                    If MyMember.LoadCases(i).EndMoments_zz(0) = 0 AndAlso _
                        MyMember.LoadCases(i).EndMoments_zz(1) = 0 AndAlso _
                        MyMember.LoadCases(i).UniformLoad_zz(MyMember) = 0.0 Then
                        If MyMember.LoadCases(i).ConcentratedLoads_zz.Count > 0 Then
                            For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1 Step 1
                                If Math.Abs(MyMember.LoadCases(i).ConcentratedLoads_zz(j).f) > 0.0 Then
                                    booOK = False
                                    Exit For
                                End If
                            Next
                        End If
                        If booOK AndAlso MyMember.LoadCases(i).DistributedLoads_zz.Count > 0 Then
                            For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1 Step 1
                                If Math.Abs(MyMember.LoadCases(i).DistributedLoads_zz(j).q1) > 0.0 Or _
                                    Math.Abs(MyMember.LoadCases(i).DistributedLoads_zz(j).q2) > 0.0 Then
                                    booOK = False
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        booOK = False
                    End If
                End If
            End If

            ' Stored 1-based so the numbers match what the user sees.
            If booOK Then indLoadCaseWithoutCharge.Add(i + 1)
        Next
        '-- Editions des messages
        Dim dr As DialogResult = Windows.Forms.DialogResult.Yes
        ' dr starts as Yes, so without empty cases the save goes ahead with no question.
        If indLoadCaseWithoutCharge.Count > 0 Then
            ' Example: empty cases 2 and 4 give MessageNoForce, " : 2, 4. ", then msg_Continu and
            ' " ?".
            Dim msg As String = MessageNoForce & " : "
            For i As Integer = 0 To indLoadCaseWithoutCharge.Count - 1 Step 1
                msg &= indLoadCaseWithoutCharge(i)
                If i < indLoadCaseWithoutCharge.Count - 1 Then msg = String.Concat(msg, ", ")
            Next i
            ' If the user answers anything other than Yes, nothing is saved and the dialog stays
            ' open.
            With frm_MsgBoxYesNo
                .lbl_Msgbox_Question.Text = msg + ". " + Me.msg_Continu + " ?"
                .Text = Me.Text
                .Icon = Me.Icon
                dr = .ShowDialog
            End With
        End If
        '-- S'il faut enregistrer
        If dr = Windows.Forms.DialogResult.Yes Then
            ' booChangeCC marks a change of the loading that invalidates the checks;
            ' booDescriptionModified marks a change of labels only.
            Dim booChangeCC As Boolean = False
            Dim booDescriptionModified As Boolean = False
            ' A different number of load cases also clears the member's ELU, ELS and ELF
            ' combinations.
            If MyMember.LoadCases.Count <> tabMembers(indMemberEnCours).LoadCases.Count Then
                booChangeCC = True
                tabMembers(indMemberEnCours).CombinaisonsELU.Clear()
                tabMembers(indMemberEnCours).CombinaisonsELS.Clear()
                tabMembers(indMemberEnCours).CombinaisonsELF.Clear()
            ElseIf chk_Weight.Checked <> tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                booChangeCC = True
            Else
                ' Only reached when the case count and the weight flag are unchanged, so index i
                ' is valid in both lists.
                For i As Integer = 0 To MyMember.LoadCases.Count - 1 Step 1
                    ' Psi factors, load counts, axial force, end moments and SurfaceLoad are
                    ' compared first; all comparisons are exact, so any difference in a Double
                    ' counts as a change.
                    If tabMembers(indMemberEnCours).LoadCases(i).Psi0 <> MyMember.LoadCases(i).Psi0 OrElse _
                        tabMembers(indMemberEnCours).LoadCases(i).Psi1 <> MyMember.LoadCases(i).Psi1 OrElse _
                        tabMembers(indMemberEnCours).LoadCases(i).Psi2 <> MyMember.LoadCases(i).Psi2 OrElse _
                        Not (tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads.Count = MyMember.LoadCases(i).ConcentratedLoads.Count AndAlso tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads.Count = MyMember.LoadCases(i).DistributedLoads.Count AndAlso _
                        tabMembers(indMemberEnCours).LoadCases(i).AxialForce = MyMember.LoadCases(i).AxialForce AndAlso _
                        tabMembers(indMemberEnCours).LoadCases(i).EndMoments(0) = MyMember.LoadCases(i).EndMoments(0) AndAlso _
                        tabMembers(indMemberEnCours).LoadCases(i).EndMoments(1) = MyMember.LoadCases(i).EndMoments(1) AndAlso _
                        tabMembers(indMemberEnCours).LoadCases(i).SurfaceLoad = MyMember.LoadCases(i).SurfaceLoad) Then
                        booChangeCC = True
                        Exit For
                    Else
                        ' With equal counts, loads are compared pairwise by index, so reordering
                        ' the same loads also counts as a change.
                        For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1 Step 1
                            If MyMember.LoadCases(i).ConcentratedLoads(j).x <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads(j).x OrElse _
                                MyMember.LoadCases(i).ConcentratedLoads(j).F <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads(j).F OrElse _
                                MyMember.LoadCases(i).ConcentratedLoads(j).LoadApplicationPoint <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads(j).LoadApplicationPoint Then
                                booChangeCC = True
                                Exit For
                            End If
                        Next
                        ' Distributed loads are compared only if no concentrated load differed.
                        If Not booChangeCC Then
                            For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1 Step 1
                                If MyMember.LoadCases(i).DistributedLoads(j).x1 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).x1 OrElse _
                                    MyMember.LoadCases(i).DistributedLoads(j).q1 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).q1 OrElse _
                                    MyMember.LoadCases(i).DistributedLoads(j).x2 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).x2 OrElse _
                                    MyMember.LoadCases(i).DistributedLoads(j).q2 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).q2 OrElse _
                                    MyMember.LoadCases(i).DistributedLoads(j).LoadApplicationPoint <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).LoadApplicationPoint Then
                                    booChangeCC = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
                ' Notation is compared for every case, Description only from case 1 on, so a new
                ' Description on case 0 alone is never saved.
                For i As Integer = 0 To MyMember.LoadCases.Count - 1 Step 1
                    If tabMembers(indMemberEnCours).LoadCases(i).Notation <> MyMember.LoadCases(i).Notation OrElse _
                        i > 0 AndAlso tabMembers(indMemberEnCours).LoadCases(i).Description <> MyMember.LoadCases(i).Description Then
                        booDescriptionModified = True
                        Exit For
                    End If
                Next
            End If
            ' The _zz data is compared only for a bi-axial member and only if no change was found
            ' yet.
            If Not booChangeCC AndAlso tabMembers(indMemberEnCours).BendingAxis = Enum_BendingAxis.BiAxial Then
                For i As Integer = 0 To MyMember.LoadCases.Count - 1 Step 1
                    ' A different number of _zz loads in any case counts as a change.
                    If tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads_zz.Count = MyMember.LoadCases(i).ConcentratedLoads_zz.Count AndAlso _
                        tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz.Count = MyMember.LoadCases(i).DistributedLoads_zz.Count Then
                        If tabMembers(indMemberEnCours).LoadCases(i).EndMoments_zz(0) <> MyMember.LoadCases(i).EndMoments_zz(0) OrElse _
                            tabMembers(indMemberEnCours).LoadCases(i).EndMoments_zz(1) <> MyMember.LoadCases(i).EndMoments_zz(1) OrElse _
                            tabMembers(indMemberEnCours).LoadCases(i).SurfaceLoad_zz <> MyMember.LoadCases(i).SurfaceLoad_zz Then
                            booChangeCC = True
                            Exit For
                        Else
                            For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1 Step 1
                                If MyMember.LoadCases(i).ConcentratedLoads_zz(j).x <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads_zz(j).x OrElse _
                                        MyMember.LoadCases(i).ConcentratedLoads_zz(j).F <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads_zz(j).F Then
                                    booChangeCC = True
                                    Exit For
                                End If
                            Next
                            If Not booChangeCC Then
                                For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1 Step 1
                                    If MyMember.LoadCases(i).DistributedLoads_zz(j).x1 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).x1 OrElse _
                                        MyMember.LoadCases(i).DistributedLoads_zz(j).q1 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).q1 OrElse _
                                        MyMember.LoadCases(i).DistributedLoads_zz(j).x2 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).x2 OrElse _
                                        MyMember.LoadCases(i).DistributedLoads_zz(j).q2 <> tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).q2 Then
                                        booChangeCC = True
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Else
                        booChangeCC = True
                        Exit For
                    End If
                Next
            End If

            ' A label-only change stores the cases but leaves the section checks as they were.
            If booChangeCC Or booDescriptionModified Then
                ' IsModified is called before the stored member is overwritten.
                tabMembers(indMemberEnCours).IsModified()
                tabMembers(indMemberEnCours).WeightIsTakenIntoAccount = chk_Weight.Checked
                ' The stored cases are replaced by new cls_LoadCase objects built from the edited
                ' ones, in the same order.
                tabMembers(indMemberEnCours).LoadCases.Clear()
                For i As Integer = 0 To MyMember.LoadCases.Count - 1 Step 1
                    tabMembers(indMemberEnCours).LoadCases.Add(New cls_LoadCase(MyMember.LoadCases(i)))
                Next
                tabMembers(indMemberEnCours).indLoadCaseEnCours = indLoadCaseEnCours
                tabMembers(indMemberEnCours).nbLoadCases = CShort(nbLoadCases)
                ' indNDCProfile is reset to -1 whenever anything is saved.
                tabMembers(indMemberEnCours).indNDCProfile = -1
                ' Only a change of the loading marks the composite section as not calculated and
                ' sets every selected profile back to NoVerified.
                If booChangeCC Then
                    tabMembers(indMemberEnCours).CompositeSection.lCalculated = False
                    For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1 Step 1
                        tabMembers(indMemberEnCours).SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
                    Next
                End If
            End If
            ' The dialog closes after a Yes even when nothing differed and nothing was stored.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closes without writing anything back to tabMembers.
    ''' </summary>
    Private Sub btn_Cancel_Click(sender As Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub frm_Loads_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape closes the dialog like Cancel, without saving.
        If e.KeyChar = Chr(Keys.Escape) Then Me.Close()
    End Sub

End Class
