Option Explicit On
Option Infer Off

Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Deletes the selected load case after a yes/no confirmation, then rebuilds the load-case grid
    ''' from MyMember.
    ''' </summary>
    Private Sub btn_LoadCases_Remove_Click(sender As Object, e As EventArgs) Handles btn_LoadCases_Remove.Click
        Dim IndRow As Integer
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " " & LoadCaseText & " " & CStr(indLoadCaseEnCours + 1) & " ?"
        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then
            ' The grid loses one data row, so the six cells of the last data row are removed; the
            ' row number equals the case count before removal. With 3 cases, row 3 is cleared.
            For IndRow = 0 To 5
                Dim ctlRemoved As Control = Me.tpanel_LoadCases.GetControlFromPosition(IndRow, MyMember.LoadCases.Count)
                Me.tpanel_LoadCases.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
            MyMember.LoadCases.RemoveAt(indLoadCaseEnCours)
            ' If the last case was deleted the selection would point past the end, so it moves to
            ' the new last case. With 3 cases and index 2 selected, the index becomes 1.
            If indLoadCaseEnCours = MyMember.LoadCases.Count Then
                indLoadCaseEnCours = MyMember.LoadCases.Count - 1
            End If
            ' The rebuild rewrites the notation text boxes, which fires GestionNotationChanged;
            ' the flag makes it skip the duplicate check while the rows are in an intermediate
            ' state.
            booRemove = True
            InitialiseLoadCases()
            booRemove = False
            Me.btn_LoadCases_Add.Focus()
            Me.pic_Loads.Invalidate()
        End If
    End Sub


    ''' <summary>
    ''' Validates a Psi text box and stores the value in the load case on the box's row; the column
    ''' picks Psi0 (3), Psi1 (4) or Psi2 (5).
    ''' </summary>
    Private Sub GestionPsiChanged(sender As Object, e As EventArgs)
        Dim booGestionErreur As Boolean = False
        Dim newPsi As Double
        Dim Pos As TableLayoutPanelCellPosition
        ' A True result from ValideSaisieTextBox is treated as invalid input; newPsi is used only
        ' on the False branch.
        If ValideSaisieTextBox(sender.Text, True, True, PSIMIN, True, True, PSIMAX, False, newPsi) Then
            sender.ForeColor = ColorError
            GestionErreurTextBox(sender, err_LoadCases, PSIMIN, True, True, PSIMAX, True, True, 1, booGestionErreur, "Psi", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
            ' The "ERROR" tag marks the box as invalid; the LostFocus handler reads it so that bad
            ' text is not overwritten by the stored value.
            sender.Tag = "ERROR"
            Me.btn_OK.Enabled = False
        Else
            Pos = tpanel_LoadCases.GetPositionFromControl(sender)
            Select Case Pos.Column
                Case 3
                    ' Row 0 is not a load case, so row r maps to case r - 1.
                    MyMember.LoadCases(Pos.Row - 1).Psi0 = newPsi
                Case 4
                    MyMember.LoadCases(Pos.Row - 1).Psi1 = newPsi
                Case 5
                    MyMember.LoadCases(Pos.Row - 1).Psi2 = newPsi
            End Select
            sender.ForeColor = ColorOK
            Me.err_LoadCases.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ' OK is re-enabled only if CheckDataAllOK also passes, so one fixed box does not hide
            ' errors left in other boxes.
            Me.btn_OK.Enabled = CheckDataAllOK()
        End If
    End Sub

    ''' <summary>
    ''' Descriptions are free text and are stored with no validation, on the case matching the box's
    ''' row.
    ''' </summary>
    Private Sub GestionDescriptionChanged(sender As Object, e As EventArgs)
        Dim Pos As TableLayoutPanelCellPosition
        Pos = tpanel_LoadCases.GetPositionFromControl(sender)
        MyMember.LoadCases(Pos.Row - 1).Description = sender.Text
    End Sub


    ''' <summary>
    ''' Reformats only a valid entry when it loses focus; an invalid one keeps the user's text so it
    ''' can be corrected.
    ''' </summary>
    Private Sub GestionPsiLostFocus(sender As Object, e As EventArgs)
        If sender.Tag = String.Empty Then
            LoadCases_ShowValues(sender)
        End If
    End Sub


    ''' <summary>
    ''' Rejects a notation already used by another load case; the check compares against column 1 of
    ''' every data row except the selected case's own row.
    ''' </summary>
    Private Sub GestionNotationChanged(sender As Object, e As EventArgs)
        Dim booNotationAldreadyExist As Boolean = False
        Dim indCase As Integer
        ' During a rebuild after removal the check is skipped, so the text is always accepted.
        If Not booRemove Then
            For indCase = 1 To MyMember.LoadCases.Count
                If ((indCase - 1) <> indLoadCaseEnCours) And (sender.Text = tpanel_LoadCases.GetControlFromPosition(1, indCase).Text) Then
                    booNotationAldreadyExist = True
                    Exit For
                End If
            Next
        End If
        If booNotationAldreadyExist Then
            sender.ForeColor = ColorError
            Me.err_LoadCases.SetError(DirectCast(sender, Control), BlocError("ERRNOTATION"))
            Me.btn_OK.Enabled = False
            sender.Tag = "ERROR"
        Else
            sender.ForeColor = ColorOK
            Me.err_LoadCases.SetError(DirectCast(sender, Control), String.Empty)
            sender.Tag = String.Empty
            ' The notation is written to the selected case, not to the case on the sender's row,
            ' so this relies on the edited box belonging to the selected case.
            MyMember.LoadCases(indLoadCaseEnCours).Notation = sender.Text
            Me.btn_OK.Enabled = CheckDataAllOK()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a Psi box from the stored value with two decimals, so an entry such as 0.7 is shown
    ''' as 0.70.
    ''' </summary>
    Private Sub LoadCases_ShowValues(sender As Object)
        Dim Pos As TableLayoutPanelCellPosition
        Pos = Me.tpanel_LoadCases.GetPositionFromControl(DirectCast(sender, Control))
        If Pos.Row > 1 Then
            Select Case Pos.Column
                Case 3
                    sender.Text = Format(MyMember.LoadCases(Pos.Row - 1).Psi0, "0.00")
                Case 4
                    sender.Text = Format(MyMember.LoadCases(Pos.Row - 1).Psi1, "0.00")
                Case 5
                    sender.Text = Format(MyMember.LoadCases(Pos.Row - 1).Psi2, "0.00")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enter confirms a Psi entry: the box is reformatted from the stored value and its text
    ''' selected for the next input.
    ''' </summary>
    Private Sub tpanel_LoadCases_KeyPress(sender As Object, e As KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                LoadCases_ShowValues(sender)
                sender.SelectAll()
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the concentrated-load grid for the selected load case and clears the row selection.
    ''' </summary>
    Private Sub InitialiseConcentratedLoads()
        Dim IndRow As Integer = 1
        Dim IndCase As Integer

        ' The grid holds at most six loads in rows 1 to 6 with columns 0 to 3, so every possible
        ' cell is cleared before the rows of the current case are re-created.
        For IndRow = 1 To 6
            For IndCase = 0 To 3
                Dim ctlRemoved As Control = Me.tpanel_ConcentratedLoads.GetControlFromPosition(IndCase, IndRow)
                Me.tpanel_ConcentratedLoads.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
        Next

        For IndRow = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count
            AddConcentratedLoads(IndRow)
        Next

        ' Adding is allowed only below six loads, the number of rows the grid provides.
        Me.btn_ConcentatedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6
        Me.btn_ConcentratedForces_Remove.Enabled = False
        indConcentratedEnCours = -1
    End Sub

    ''' <summary>
    ''' Puts a text box in a grid cell, or only updates the text if the cell is already filled, so
    ''' event handlers are never attached twice to the same box.
    ''' </summary>
    Private Sub Add_TextBox_ConcentratedLoads(txt As String, indColumn As Int16, indRow As Int16, IsReadOnly As Boolean)
        Dim ControlEnCours As Control
        ControlEnCours = tpanel_ConcentratedLoads.GetControlFromPosition(indColumn, indRow)
        If IsNothing(ControlEnCours) Then
            Dim padTextox As New Padding
            padTextox.All = 0
            Dim txtBox1 As New TextBox
            txtBox1.Text = txt
            txtBox1.TextAlign = HorizontalAlignment.Center
            txtBox1.Dock = DockStyle.Fill
            txtBox1.BorderStyle = BorderStyle.Fixed3D
            ' Read-only boxes get the control colour and are skipped by Tab, so only editable
            ' cells take part in keyboard navigation.
            If IsReadOnly Then
                txtBox1.BackColor = SystemColors.Control
            Else
                txtBox1.BackColor = SystemColors.Window
            End If
            txtBox1.Margin = padTextox
            txtBox1.ReadOnly = IsReadOnly
            txtBox1.TabStop = Not IsReadOnly
            AddHandler txtBox1.Click, AddressOf tpanel_ConcentratedLoads_Click
            ' Focusing a box by keyboard selects its row the same way a mouse click does.
            AddHandler txtBox1.GotFocus, AddressOf tpanel_ConcentratedLoads_Click
            AddHandler txtBox1.TextChanged, AddressOf Gestion_ConcentratedLoads_TextChanged
            AddHandler txtBox1.LostFocus, AddressOf Gestion_ConcentratedLoads_LostFocus
            AddHandler txtBox1.KeyPress, AddressOf tpanel_ConcentratedLoads_KeyPress
            tpanel_ConcentratedLoads.Controls.Add(txtBox1, indColumn, indRow)
        Else
            ControlEnCours.Text = txt
        End If
    End Sub

    ''' <summary>
    ''' Adds the load application point list to a cell; an existing combo box is left unchanged, its
    ''' selection included.
    ''' </summary>
    Private Sub Add_Combobox_ConcentratedLoads(LoadApplicationPoint As enu_LoadApplicationPoint, indColumn As Int16, indRow As Int16, IsReadOnly As Boolean)
        Dim ControlEnCours As Control
        ControlEnCours = tpanel_ConcentratedLoads.GetControlFromPosition(indColumn, indRow)
        If IsNothing(ControlEnCours) Then
            Dim padcmb As New Padding
            padcmb.All = 0
            Dim cmb1 As New ComboBox
            cmb1.DropDownStyle = ComboBoxStyle.DropDownList
            cmb1.Dock = DockStyle.Fill
            cmb1.Margin = padcmb
            cmb1.Enabled = Not IsReadOnly
            cmb1.TabStop = Not IsReadOnly
            cmb1.Items.Clear()
            cmb1.Items.Add(str_PTop)
            cmb1.Items.Add(str_PG)
            cmb1.Items.Add(str_PBottom)
            ' The list order (top, G, bottom) must match the enum values, because the enum is used
            ' directly as the index. The index is set before the change handler is attached, so
            ' this does not write back to the load.
            cmb1.SelectedIndex = LoadApplicationPoint
            AddHandler cmb1.DropDown, AddressOf cmb_ConcentratedLoads_DropDown
            AddHandler cmb1.SelectedIndexChanged, AddressOf cmb_ConcentratedLoads_SelectedIndexChanged
            tpanel_ConcentratedLoads.Controls.Add(cmb1, indColumn, indRow)
        End If
    End Sub

    ''' <summary>
    ''' Puts the row-number label in column 0; reusing an existing label also restores its default
    ''' background.
    ''' </summary>
    Private Sub Add_Label_ConcentratedLoads(txt As String, indColumn As Int16, indRow As Int16)
        Dim ControlEnCours As Control
        ControlEnCours = tpanel_ConcentratedLoads.GetControlFromPosition(indColumn, indRow)
        If IsNothing(ControlEnCours) Then
            Dim padLabel As New Padding
            padLabel.All = 0
            Dim DisplayLbl1 As New Label
            DisplayLbl1.Text = txt
            DisplayLbl1.TextAlign = ContentAlignment.MiddleCenter
            DisplayLbl1.Dock = DockStyle.Fill
            DisplayLbl1.BorderStyle = BorderStyle.Fixed3D
            DisplayLbl1.BackColor = SystemColors.ControlLight
            DisplayLbl1.Margin = padLabel
            AddHandler DisplayLbl1.Click, AddressOf tpanel_ConcentratedLoads_Click
            tpanel_ConcentratedLoads.Controls.Add(DisplayLbl1, indColumn, indRow)
        Else
            ControlEnCours.Text = txt
            ControlEnCours.BackColor = SystemColors.ControlLight
        End If
    End Sub

    ''' <summary>
    ''' Builds grid row indRow for load indRow - 1 of the selected case: number, x and F shown in
    ''' the current display units, and an application-point list.
    ''' </summary>
    Private Sub AddConcentratedLoads(indRow As Integer)
        Add_Label_ConcentratedLoads(CStr(indRow), 0, indRow)
        Add_TextBox_ConcentratedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indRow - 1).x, Enum_TypeOfVariable.Length, False), 1, indRow, False)
        PrepareErreurTextBox(err_LoadCases, DirectCast(tpanel_ConcentratedLoads.GetControlFromPosition(1, indRow), TextBox), False)
        Add_TextBox_ConcentratedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indRow - 1).F, Enum_TypeOfVariable.Force, False), 2, indRow, False)
        PrepareErreurTextBox(err_LoadCases, DirectCast(tpanel_ConcentratedLoads.GetControlFromPosition(2, indRow), TextBox), False)
        ' The application-point column is filled only for steel members not bent about zz.
        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                Add_Combobox_ConcentratedLoads(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indRow - 1).LoadApplicationPoint, 3, indRow, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the clicked row: clears the previous row highlight and highlights the new one,
    ''' clears any distributed-load selection, and refreshes the buttons and drawing.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_Click(sender As Object, e As EventArgs)
        Dim Pos As TableLayoutPanelCellPosition
        ' Records the case in use when the row was selected, for the check in
        ' Gestion_ConcentratedLoads_LostFocus.
        indLoadCaseOld = indLoadCaseEnCours
        Pos = Me.tpanel_ConcentratedLoads.GetPositionFromControl(DirectCast(sender, Control))
        If indConcentratedEnCours > -1 Then
            DesactiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        End If
        indConcentratedEnCours = Pos.Row - 1
        ActiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        ' Clicking the number label in column 0 moves focus to the row's x box; clicking a box
        ' selects its text.
        If Pos.Column > 0 Then
            sender.SelectAll()
        Else
            Me.tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        End If
        DesactiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)
        Me.btn_DistributedForces_Remove.Enabled = False
        Me.btn_ConcentatedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6
        Me.btn_ConcentratedForces_Remove.Enabled = True
        Me.pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Opening an application-point list selects its row, with the same selection steps as a click
    ''' but without moving focus or redrawing.
    ''' </summary>
    Private Sub cmb_ConcentratedLoads_DropDown(sender As Object, e As EventArgs)
        Dim Pos As TableLayoutPanelCellPosition
        indLoadCaseOld = indLoadCaseEnCours
        Pos = Me.tpanel_ConcentratedLoads.GetPositionFromControl(DirectCast(sender, Control))
        If indConcentratedEnCours > -1 Then
            DesactiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        End If
        indConcentratedEnCours = Pos.Row - 1
        ActiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        DesactiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)
        Me.btn_DistributedForces_Remove.Enabled = False
        Me.btn_ConcentatedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6
        Me.btn_ConcentratedForces_Remove.Enabled = True
    End Sub

    ''' <summary>
    ''' Appends a new concentrated load to the selected case, shows it in the next free row and
    ''' selects that row.
    ''' </summary>
    Private Sub btn_ConcentratedForces_Add_Click(sender As Object, e As EventArgs) Handles btn_ConcentatedForces_Add.Click
        Dim newConcentratedLoads As New cls_ConcentratedLoads(1, MyMember.Length / 2)
        DesactiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Add(newConcentratedLoads)
        ' The new load is last in the list, so its index is Count - 1 and its grid row is Count.
        ' With 2 loads, the new one has index 2 on row 3.
        indConcentratedEnCours = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count - 1
        AddConcentratedLoads(indConcentratedEnCours + 1)
        ' Reaching six loads disables Add. With 5 loads, adding a sixth turns the button off.
        Me.btn_ConcentatedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6
        Me.tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        ActiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)

        DesactiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)
        Me.btn_DistributedForces_Remove.Enabled = False
        Me.btn_ConcentratedForces_Remove.Enabled = True

        ' Internal forces are recomputed before the redraw so the drawing shows the added load.
        UpdateInternalForces()
        Me.pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Deletes the selected concentrated load after confirmation and rebuilds the grid, so the rows
    ''' below it move up one.
    ''' </summary>
    Private Sub btn_ConcentratedForces_Remove_Click(sender As Object, e As EventArgs) Handles btn_ConcentratedForces_Remove.Click
        Dim IndRow As Integer
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " " & ConcentratedLoadsText & " " & CStr(indConcentratedEnCours + 1) & " ?"
        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then
            ' The last grid row disappears, so its four cells are removed using the load count
            ' before removal. With 4 loads and index 1 selected, row 4 is cleared, load 1 is
            ' removed and rows 1 to 3 are rebuilt.
            For IndRow = 0 To 3
                Dim ctlRemoved As Control = Me.tpanel_ConcentratedLoads.GetControlFromPosition(IndRow, MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count)
                Me.tpanel_ConcentratedLoads.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
            If indConcentratedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.RemoveAt(indConcentratedEnCours)
                indConcentratedEnCours = -1
                Me.btn_ConcentratedForces_Remove.Enabled = False
            End If

            booRemove = True
            InitialiseConcentratedLoads()
            booRemove = False
            Me.btn_ConcentatedForces_Add.Focus()
            UpdateInternalForces()
            Me.pic_Loads.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen application point on the load of the combo box's row, converting the list
    ''' index to the enum, and redraws.
    ''' </summary>
    Private Sub cmb_ConcentratedLoads_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim Pos As TableLayoutPanelCellPosition
        Pos = Me.tpanel_ConcentratedLoads.GetPositionFromControl(DirectCast(sender, Control))
        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(Pos.Row - 1).LoadApplicationPoint = CType(CInt(sender.SelectedIndex), enu_LoadApplicationPoint)
        Me.pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Validates an x (column 1) or F (column 2) entry in display units and, if it is valid,
    ''' converts it to internal units, stores it and recomputes the internal forces.
    ''' </summary>
    Private Sub Gestion_ConcentratedLoads_TextChanged(sender As Object, e As EventArgs)
        Dim Pos As TableLayoutPanelCellPosition
        Dim newValue As Double
        Dim ValMin As Double = 0
        Dim ValMax As Double
        Dim BoolSignAuthorized As Boolean
        Dim booGestionErreur As Boolean = False
        ' The upper bound for x is the member length in display units. With factor 1000 and length
        ' 5, entries up to 5000 are accepted.
        ValMax = MyMember.Length * kLengthUnits(indLengthUnit)
        Pos = Me.tpanel_ConcentratedLoads.GetPositionFromControl(DirectCast(sender, Control))

        ' Only the x column passes True as the second and fifth validation arguments; F passes
        ' False.
        BoolSignAuthorized = (Pos.Column = 1)
        If ValideSaisieTextBox(sender.Text, BoolSignAuthorized, True, ValMin, BoolSignAuthorized, True, ValMax, False, newValue) Then
            sender.ForeColor = ColorError
            Select Case Pos.Column
                Case 1
                    GestionErreurTextBox(sender, err_LoadCases, ValMin, True, True, ValMax, True, True, kLengthUnits(indLengthUnit), booGestionErreur, "x", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case 2
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit), booGestionErreur, "F", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
            End Select
            sender.Tag = "ERROR"
            Me.btn_OK.Enabled = False
        Else
            Select Case Pos.Column
                Case 1
                    ' Display values are divided by the unit factor to get internal units. With
                    ' factor 1000, an entry of 2500 is stored as 2.5.
                    MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(Pos.Row - 1).x = newValue / kLengthUnits(indLengthUnit)
                Case 2
                    MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(Pos.Row - 1).F = newValue / kForceUnits(indForceUnit)
            End Select
            sender.ForeColor = ColorOK
            Me.err_LoadCases.SetError(DirectCast(sender, Control), String.Empty)
            sender.Tag = String.Empty
            ' A valid edit immediately updates the internal forces and the drawing, so the diagram
            ' follows the typing.
            Me.btn_OK.Enabled = CheckDataAllOK()
            UpdateInternalForces()
            Me.pic_Loads.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites an x or F box from the stored value in the current display units.
    ''' </summary>
    Private Sub ConcentratedLoads_ShowValues(sender As Object)
        Dim Pos As TableLayoutPanelCellPosition
        Pos = Me.tpanel_ConcentratedLoads.GetPositionFromControl(DirectCast(sender, Control))

        Select Case Pos.Column
            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(Pos.Row - 1).x, Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(Pos.Row - 1).F, Enum_TypeOfVariable.Force, False)
        End Select
    End Sub

    ''' <summary>
    ''' Reformats a valid entry on leaving the box, but only if the load case has not changed since
    ''' its row was selected; otherwise the box's row may refer to another case's list.
    ''' </summary>
    Private Sub Gestion_ConcentratedLoads_LostFocus(sender As Object, e As EventArgs)
        If sender.Tag = String.Empty Then
            If indLoadCaseOld = indLoadCaseEnCours Then
                ConcentratedLoads_ShowValues(sender)
            End If
        End If
        Me.pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Enter confirms an x or F entry: reformat, select the text and redraw.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_KeyPress(sender As Object, e As KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                ConcentratedLoads_ShowValues(sender)
                sender.SelectAll()
                Me.pic_Loads.Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the zz concentrated-load grid for the selected case; it has three columns, 0 to 2,
    ''' and at most six rows, and it shares indConcentratedEnCours with the other grid, which is
    ''' reset here too.
    ''' </summary>
    Private Sub InitialiseConcentratedLoads_zz()
        Dim IndRow As Integer = 1
        Dim IndCase As Integer

        For IndRow = 1 To 6
            For IndCase = 0 To 2
                Dim ctlRemoved As Control = Me.tpanel_ConcentratedLoads_zz.GetControlFromPosition(IndCase, IndRow)
                Me.tpanel_ConcentratedLoads_zz.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
        Next

        For IndRow = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count
            AddConcentratedLoads_zz(IndRow)
        Next

        ' As in the other grid, adding is allowed only below six loads.
        Me.btn_ConcentatedForces_zz_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count < 6
        Me.btn_ConcentratedForces_zz_Remove.Enabled = False
        indConcentratedEnCours = -1
    End Sub

End Class
