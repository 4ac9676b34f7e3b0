Option Explicit On
Imports System.Windows.Forms

Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Subs for panel Distributed loads"

    ' *== Subs for panels "Distributed Forces ..." ==
    ' ==============================================

    ' Gestion_DistributedLoads_TextChanged() -> Checks Validity of DistributedLoads entry
    Private Sub Gestion_DistributedLoads_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim errEditing As Boolean = False
        Dim booMoment As Boolean
        Dim booMin As Boolean
        Dim booMax As Boolean
        Dim Ind As Windows.Forms.TableLayoutPanelCellPosition
        Dim ValueOutput As Double
        Dim BorneInf As Double = 0
        ' Bounds are in display units: a member length of 6 with a length factor of 100 gives an
        ' upper bound of 600.
        Dim BorneSup As Double = MyMember.Length * kLengthUnits(indLengthUnit)

        ' Recherche de la ligne en cours (sender)
        Ind = Me.tpanel_DistributedLoads.GetPositionFromControl(CType(sender, System.Windows.Forms.Control))
        ' Columns 1 and 3 hold the positions x1 and x2, so only they are range-checked; this flag
        ' switches on both bound checks, and the intensities q1 and q2 accept any number.
        booMoment = (Ind.Column = 1) OrElse (Ind.Column = 3)
        booMin = True
        booMax = True

        ' Positions in one row are tied together: x1 takes the row's stored x2 as its upper bound
        ' and x2 takes the stored x1 as its lower bound, and the flag for that bound is cleared.
        Select Case Ind.Column
            Case 1
                BorneSup = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(Ind.Row - 1).x2 * kLengthUnits(indLengthUnit)
                booMax = False
            Case 3
                BorneInf = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(Ind.Row - 1).x1 * kLengthUnits(indLengthUnit)
                booMin = False
        End Select

        ' A nonzero result means the text was rejected; on zero, ValueOutput carries the parsed
        ' number in display units.
        If ValideSaisieTextBox(sender.Text, booMoment, booMin, BorneInf, _
                               booMoment, booMax, BorneSup, False, ValueOutput) <> 0 Then
            ' On error the model is left unchanged, so the last valid value stays stored while the
            ' box shows the rejected text in the error colour.
            sender.ForeColor = ColorError
            Select Case Ind.Column
                Case 1
                    GestionErreurTextBox(sender, err_LoadCases, BorneInf, True, True, BorneSup, True, False, _
                                         kLengthUnits(indLengthUnit), errEditing, "x1", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 2
                    ' Intensities are reported in force-per-length units, so their factor is the
                    ' force factor divided by the length factor.
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, _
                                         kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), errEditing, "q1", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 3
                    GestionErreurTextBox(sender, err_LoadCases, BorneInf, True, False, BorneSup, True, True, _
                                         kLengthUnits(indLengthUnit), errEditing, "x2", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 4
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, _
                                         kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), errEditing, "q2", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
            End Select
            ' The "ERROR" tag makes the LostFocus handler skip reformatting, so the wrong text
            ' stays visible for the user to correct.
            sender.Tag = "ERROR"
            Me.btn_OK.Enabled = False
        Else
            ' Values are stored back in internal units by dividing by the display factor: with a
            ' length factor of 100, typing 250 in x1 stores 2.5.
            Select Case Ind.Column
                Case 1
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(Ind.Row - 1).x1 = ValueOutput / kLengthUnits(indLengthUnit)
                Case 2
                    ' With a force factor of 1000 and a length factor of 100 the divisor is 10, so
                    ' typing 50 in q1 stores 5.
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(Ind.Row - 1).q1 = ValueOutput / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))
                Case 3
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(Ind.Row - 1).x2 = ValueOutput / kLengthUnits(indLengthUnit)
                Case 4
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(Ind.Row - 1).q2 = ValueOutput / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))
            End Select

            sender.ForeColor = ColorOK
            err_LoadCases.SetError(CType(sender, Control), String.Empty)
            sender.Tag = String.Empty
            ' OK comes back only if CheckDataAllOK passes, so it stays disabled while another
            ' field still holds an error.
            Me.btn_OK.Enabled = CheckDataAllOK()
            ' Internal forces are recomputed from the updated model before the diagram is redrawn,
            ' so the picture matches the new value.
            Me.UpdateInternalForces()
            Me.pic_Loads.Invalidate()
        End If
    End Sub

    ' DistributedLoads_ShowValues() -> Show DistributedLoads Values
    Private Sub DistributedLoads_ShowValues(ByVal sender As Object)

        ' Rewrites a box with its model value, formatted in the current units. Setting Text raises
        ' TextChanged again, so the formatted value is validated and stored once more.
        Dim Ind As Windows.Forms.TableLayoutPanelCellPosition
        ' Recherche d ela ligne en cours (sender)
        Ind = Me.tpanel_DistributedLoads.GetPositionFromControl(CType(sender, System.Windows.Forms.Control))

        Select Case Ind.Column
            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(Ind.Row - 1).x1, _
                                              Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(Ind.Row - 1).q1, _
                                              Enum_TypeOfVariable.LineForce, False)
            Case 3
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(Ind.Row - 1).x2, _
                                              Enum_TypeOfVariable.Length, False)
            Case 4
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(Ind.Row - 1).q2, _
                                              Enum_TypeOfVariable.LineForce, False)
        End Select
    End Sub

    ' Gestion_DistributedLoads_LostFocus() -> Display values
    Private Sub Gestion_DistributedLoads_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reformats only a valid box, and only when no other load case has become current since
        ' the row was clicked.
        If (sender.Tag = String.Empty) And (indLoadCaseOld = indLoadCaseEnCours) Then      ' valeur OK et même Case
            DistributedLoads_ShowValues(sender)
        End If
        Me.pic_Loads.Invalidate()
    End Sub

    ' tpanel_DistributedLoads_KeyPress() -> Checks for CR, and display values
    Private Sub tpanel_DistributedLoads_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Pressing Enter replaces the typed text with its formatted model value and selects it
        ' all, so the next keystrokes overwrite it.
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                DistributedLoads_ShowValues(sender)
                sender.SelectAll()
                Me.pic_Loads.Invalidate()
        End Select
    End Sub

    ' InitialiseDistributedLoads_zz()
    Private Sub InitialiseDistributedLoads_zz()
        ' Delete the current last rows.
        For kk As Integer = 1 To 3
            ' Clears columns 0 to 5 of rows 1 to 3, the most rows the zz grid can hold, before the
            ' rows are rebuilt from the current load case.
            For k As Integer = 0 To 5
                Dim ctlOld As Control = Me.tpanel_DistributedLoads_zz.GetControlFromPosition(k, kk)
                Me.tpanel_DistributedLoads_zz.Controls.Remove(ctlOld)
                If ctlOld IsNot Nothing Then ctlOld.Dispose()
            Next
        Next
        ' Generate the rows:
        For i As Integer = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count
            ' Row i displays list element i - 1; cells that still hold a control are reused
            ' instead of recreated.
            Me.AddDistributedLoads_zz(i)
        Next i
        ' New zz loads are allowed only while fewer than three exist.
        Me.btn_DistributedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count < 3)
        ' After a rebuild no row is selected, so Remove stays disabled until a row is clicked.
        indDistributedEnCours = -1
        Me.btn_DistributedForces_zz_Remove.Enabled = False
    End Sub

    ' AddDistributedLoads_zz()
    Private Sub AddDistributedLoads_zz(ByVal indRow As Integer)
        ' Column 0 holds the one-based row number and columns 1 to 4 hold x1, q1, x2 and q2. Each
        ' box is registered with the error provider right after it is added, because
        ' GetControlFromPosition can only find it once it sits in the grid.
        Me.Add_Label_DistributedLoads_zz(CStr(indRow), 0, CShort(indRow))
        Me.Add_TextBox_DistributedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).x1, Enum_TypeOfVariable.Length, False), 1, CShort(indRow), False)
        Call PrepareErreurTextBox(err_LoadCases, CType(Me.tpanel_DistributedLoads_zz.GetControlFromPosition(1, indRow), TextBox), False)
        Me.Add_TextBox_DistributedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).q1, Enum_TypeOfVariable.LineForce, False), 2, CShort(indRow), False)
        Call PrepareErreurTextBox(err_LoadCases, CType(Me.tpanel_DistributedLoads_zz.GetControlFromPosition(2, indRow), TextBox), False)
        Me.Add_TextBox_DistributedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).x2, Enum_TypeOfVariable.Length, False), 3, CShort(indRow), False)
        Call PrepareErreurTextBox(err_LoadCases, CType(Me.tpanel_DistributedLoads_zz.GetControlFromPosition(3, indRow), TextBox), False)
        Me.Add_TextBox_DistributedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).q2, Enum_TypeOfVariable.LineForce, False), 4, CShort(indRow), False)
        Call PrepareErreurTextBox(err_LoadCases, CType(Me.tpanel_DistributedLoads_zz.GetControlFromPosition(4, indRow), TextBox), False)
    End Sub

    ' Add_Label_DistributedLoads_zz(txt As String, indColumn As Short, indRow As Short) 
    Private Sub Add_Label_DistributedLoads_zz(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short)

        ' Reuses a control already in the target cell and only updates its text and colour, so the
        ' click handler is attached only once, when the label is created.
        Dim FindControl As System.Windows.Forms.Control
        Dim lbx As Windows.Forms.Label
        Dim noPadding As System.Windows.Forms.Padding

        ' ctrl contient éventuellement le tabpage souhaité
        FindControl = Me.tpanel_DistributedLoads_zz.GetControlFromPosition(indColumn, indRow)

        If IsNothing(FindControl) Then
            noPadding.All = 0
            lbx = New System.Windows.Forms.Label()
            lbx.Text = txt
            lbx.TextAlign = Drawing.ContentAlignment.MiddleCenter
            lbx.Dock = DockStyle.Fill
            lbx.BorderStyle = BorderStyle.Fixed3D
            lbx.BackColor = Drawing.SystemColors.ControlLight
            lbx.Margin = noPadding
            ' Clicking the row number selects the whole row through the same handler that the
            ' TextBoxes use.
            AddHandler lbx.Click, AddressOf tpanel_DistributedLoads_zz_Click
            Me.tpanel_DistributedLoads_zz.Controls.Add(CType(lbx, Control), indColumn, indRow)

        Else  ' Le contrôle existe, il suffit donc de le modifier.
            FindControl.Text = txt
            FindControl.BackColor = Drawing.SystemColors.ControlLight
        End If

    End Sub

    ' Add_TextBox_DistributedLoads_zz(txt As String, indColumn As Short, indRow As Short, IsReadOnly As Boolean) 
    Private Sub Add_TextBox_DistributedLoads_zz(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short, ByVal IsReadOnly As Boolean)

        ' Like the label routine, it creates and wires a TextBox only when the cell is empty;
        ' otherwise it only updates the text.
        Dim FindControl As System.Windows.Forms.Control
        Dim txb As Windows.Forms.TextBox
        Dim noPadding As System.Windows.Forms.Padding

        ' ctrl contient éventuellement le tabpage souhaité
        FindControl = Me.tpanel_DistributedLoads_zz.GetControlFromPosition(indColumn, indRow)

        If IsNothing(FindControl) Then
            noPadding.All = 0
            txb = New System.Windows.Forms.TextBox()
            ' Text is set before the handlers are attached, so filling a new box does not trigger
            ' validation. On a reused box (the Else branch) the new text does raise TextChanged.
            txb.Text = txt
            txb.TextAlign = HorizontalAlignment.Center
            txb.Dock = DockStyle.Fill
            txb.BorderStyle = BorderStyle.Fixed3D
            If IsReadOnly Then
                txb.BackColor = Drawing.SystemColors.Control
            Else
                txb.BackColor = Drawing.SystemColors.Window
            End If
            txb.Margin = noPadding
            txb.ReadOnly = IsReadOnly
            ' Read-only boxes are grey and skipped by Tab.
            txb.TabStop = Not IsReadOnly
            AddHandler txb.Click, AddressOf tpanel_DistributedLoads_zz_Click
            ' GotFocus is routed to the click handler, so tabbing into a box selects its row just
            ' as a mouse click does.
            AddHandler txb.GotFocus, AddressOf tpanel_DistributedLoads_zz_Click
            AddHandler txb.TextChanged, AddressOf Gestion_DistributedLoads_zz_TextChanged
            AddHandler txb.LostFocus, AddressOf Gestion_DistributedLoads_zz_LostFocus
            AddHandler txb.KeyPress, AddressOf tpanel_DistributedLoads_zz_KeyPress
            Me.tpanel_DistributedLoads_zz.Controls.Add(CType(txb, Control), indColumn, indRow)
        Else  ' Le contrôle existe, il suffit donc de le modifier.
            FindControl.Text = txt
        End If

    End Sub

    ' tpanel_DistributedLoads_zz_Click()
    Private Sub tpanel_DistributedLoads_zz_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Ind As Windows.Forms.TableLayoutPanelCellPosition

        ' Syncs the old index so that LostFocus and ShowValues work on the load case now being
        ' edited.
        indLoadCaseOld = indLoadCaseEnCours
        ' Un-highlights the previously selected row before the new one is activated.
        If indDistributedEnCours > -1 Then
            Call DesactiveCase(Me.tpanel_DistributedLoads_zz, indDistributedEnCours)
        End If

        Ind = Me.tpanel_DistributedLoads_zz.GetPositionFromControl(CType(sender, System.Windows.Forms.Control))
        indDistributedEnCours = Ind.Row - 1

        Call ActiveCase(Me.tpanel_DistributedLoads_zz, indDistributedEnCours)

        ' A column above 0 means a TextBox was clicked. Column 0 is the number label, so focus
        ' moves to that row's x1 box; its GotFocus runs this handler again with column 1.
        If Ind.Column > 0 Then
            ' Probably an iteractive click on ax TextBox
            sender.SelectAll()
        Else
            ' Probably a click from the Button "Add Force"
            Me.tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
        End If

        ' We can not select a Distributed
        Call DesactiveCase(Me.tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
        ' Only one panel has a selection at a time: selecting a distributed row clears the
        ' concentrated selection and disables its Remove button.
        Me.btn_ConcentratedForces_zz_Remove.Enabled = False

        Me.btn_DistributedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count < 3)
        Me.btn_DistributedForces_zz_Remove.Enabled = True

        Me.pic_Loads.Invalidate()
    End Sub

    ' btn_DistributedForces_zz_Add_Click() 
    Private Sub btn_DistributedForces_zz_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_zz_Add.Click
        ' The new load is built before the previous row is deselected; only its x2 argument
        ' depends on the member.
        Dim newLoad As New cls_DistributedLoads(0, 1, MyMember.Length, 1)

        ' We can not select a Distributed Force already selected
        Call DesactiveCase(Me.tpanel_DistributedLoads_zz, indDistributedEnCours)
        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Add(newLoad)
        ' The new load is last in the list, so its index is Count - 1 and its table row is Count.
        indDistributedEnCours = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count - 1
        AddDistributedLoads_zz(indDistributedEnCours + 1)

        ' Focusing x1 raises GotFocus, which also runs the click handler for the new row.
        Me.tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
        Call ActiveCase(Me.tpanel_DistributedLoads_zz, indDistributedEnCours)
        Call DesactiveCase(Me.tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        Me.btn_ConcentratedForces_zz_Remove.Enabled = False
        ' After the third load is added, Count reaches 3 and Add is disabled.
        Me.btn_DistributedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count < 3)
        Me.btn_DistributedForces_zz_Remove.Enabled = True

        Me.UpdateInternalForces()
        Me.pic_Loads.Invalidate()
    End Sub

    ' btn_DistributedForces_zz_Remove_Click() 
    Private Sub btn_DistributedForces_zz_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_zz_Remove.Click
        Dim i As Integer
        ' Uses the shared frm_MsgBoxYesNo form, titled like this form, and names the selected row
        ' by its one-based number.
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " " & _
               DistributedLoadsText & " " & CStr((indDistributedEnCours + 1)) & " ?"

        If frm_MsgBoxYesNo.ShowDialog() = DialogResult.Yes Then
            ' Removes the controls of the last table row (row Count, read before RemoveAt), and
            ' the rebuild then shifts the remaining loads up. With three loads and row 2 selected,
            ' row 3 is cleared, item 1 is removed, and rows 1 and 2 are refilled with former items
            ' 0 and 2.
            For i = 0 To 4
                Dim ctlOld As Control = Me.tpanel_DistributedLoads_zz.GetControlFromPosition(i, MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count)
                Me.tpanel_DistributedLoads_zz.Controls.Remove(ctlOld)
                If ctlOld IsNot Nothing Then ctlOld.Dispose()
            Next
            ' The list item is removed only when a row is selected; the selection is then cleared
            ' and Remove is disabled.
            If indDistributedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.RemoveAt(indDistributedEnCours)
                indDistributedEnCours = -1
                Me.btn_DistributedForces_zz_Remove.Enabled = False
            End If
            booRemove = True
            InitialiseDistributedLoads_zz()
            booRemove = False

            ' Focus goes back to Add, since the removed row's boxes are gone or refilled.
            btn_DistributedForces_zz_Add.Focus()
            Me.UpdateInternalForces()
            Me.pic_Loads.Invalidate()
        End If

    End Sub

    ' Gestion_DistributedLoads_zz_TextChanged() -> Checks Validity of DistributedLoads entry
    Private Sub Gestion_DistributedLoads_zz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim errEditing As Boolean = False
        Dim booMoment As Boolean
        Dim Ind As Windows.Forms.TableLayoutPanelCellPosition
        Dim ValueOutput As Double
        Dim BorneInf As Double = 0
        ' Unlike the first-axis grid, both zz positions are checked against the full range from 0
        ' to the member length, and x1 is not tied to x2.
        Dim BorneSup As Double = MyMember.Length * kLengthUnits(indLengthUnit)


        ' Recherche de la ligne enc ours (sender)
        Ind = Me.tpanel_DistributedLoads_zz.GetPositionFromControl(CType(sender, System.Windows.Forms.Control))
        booMoment = (Ind.Column = 1) Or (Ind.Column = 3)

        ' Both bound flags are always True here, so each position must lie within the member on
        ' its own.
        If ValideSaisieTextBox(sender.Text, booMoment, True, BorneInf, _
                               booMoment, True, BorneSup, False, ValueOutput) <> 0 Then
            sender.ForeColor = ColorError
            Select Case Ind.Column
                Case 1
                    GestionErreurTextBox(sender, err_LoadCases, BorneInf, True, True, BorneSup, True, True, _
                                         kLengthUnits(indLengthUnit), errEditing, "x1", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 2
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, _
                                         kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), errEditing, "q1", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 3
                    GestionErreurTextBox(sender, err_LoadCases, BorneInf, True, True, BorneSup, True, True, _
                                         kLengthUnits(indLengthUnit), errEditing, "x2", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 4
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, _
                                         kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), errEditing, "q2", _
                                         BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
            End Select
            ' Same error handling as the first-axis grid: the model keeps its last valid value and
            ' OK is disabled.
            sender.Tag = "ERROR"
            Me.btn_OK.Enabled = False
        Else
            Select Case Ind.Column
                Case 1
                    ' Values are converted back to internal units exactly as in the first-axis
                    ' grid.
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(Ind.Row - 1).x1 = ValueOutput / kLengthUnits(indLengthUnit)
                Case 2
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(Ind.Row - 1).q1 = ValueOutput / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))
                Case 3
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(Ind.Row - 1).x2 = ValueOutput / kLengthUnits(indLengthUnit)
                Case 4
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(Ind.Row - 1).q2 = ValueOutput / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))
            End Select

            sender.ForeColor = ColorOK
            err_LoadCases.SetError(CType(sender, Control), String.Empty)
            sender.Tag = String.Empty
            ' OK returns only if every other field is valid as well.
            Me.btn_OK.Enabled = CheckDataAllOK()
            Me.UpdateInternalForces()
            Me.pic_Loads.Invalidate()
        End If
    End Sub

    ' DistributedLoads_zz_ShowValues() -> Affiche les valeurs de DistributedLoads_zz
    Private Sub DistributedLoads_zz_ShowValues(ByVal sender As Object)

        ' Reads from indLoadCaseOld like DistributedLoads_ShowValues; setting Text here also runs
        ' the zz TextChanged validation.
        Dim Ind As Windows.Forms.TableLayoutPanelCellPosition

        Ind = Me.tpanel_DistributedLoads_zz.GetPositionFromControl(CType(sender, System.Windows.Forms.Control))

        Select Case Ind.Column
            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(Ind.Row - 1).x1, _
                                              Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(Ind.Row - 1).q1, _
                                              Enum_TypeOfVariable.LineForce, False)
            Case 3
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(Ind.Row - 1).x2, _
                                              Enum_TypeOfVariable.Length, False)
            Case 4
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(Ind.Row - 1).q2, _
                                              Enum_TypeOfVariable.LineForce, False)
        End Select

    End Sub

    ' Gestion_DistributedLoads_zz_LostFocus() -> Affiche les valeurs
    Private Sub Gestion_DistributedLoads_zz_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reformats only a valid box whose load case has not changed since its row was selected.
        If (sender.Tag = String.Empty) And (indLoadCaseOld = indLoadCaseEnCours) Then  ' valeur OK et même case
            DistributedLoads_zz_ShowValues(sender)
        End If
        Me.pic_Loads.Invalidate()
    End Sub

    ' tpanel_DistributedLoads_zz_KeyPress() -> Checks for CR, and display values
    Private Sub tpanel_DistributedLoads_zz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter reformats the zz value and selects it so it can be retyped at once.
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                DistributedLoads_zz_ShowValues(sender)
                sender.SelectAll()
                Me.pic_Loads.Invalidate()
        End Select
    End Sub
#End Region

#Region "Subs for others"
    ''' <summary>
    ''' Fills the single-value boxes from the current load case in display units. EndMoments and
    ''' EndMoments_zz hold the left moment at index 0 and the right moment at index 1.
    ''' </summary>
    Private Sub InitialiseOthers()
        Me.txt_AxialForce_Force.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).AxialForce, Enum_TypeOfVariable.Force, False)
        Me.txt_EndMoments_Left.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(0), Enum_TypeOfVariable.Moment, False)
        Me.txt_EndMoments_Right.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(1), Enum_TypeOfVariable.Moment, False)
        Me.txt_SurfaceLoad_Load.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad, Enum_TypeOfVariable.SurfaceForce, False)

        Me.txt_EndMoments_zz_Left.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(0), Enum_TypeOfVariable.Moment, False)
        Me.txt_EndMoments_zz_Right.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(1), Enum_TypeOfVariable.Moment, False)
        Me.txt_SurfaceLoad_zz_Load.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad_zz, Enum_TypeOfVariable.SurfaceForce, False)
    End Sub
#End Region

End Class
