' Edits the load cases of the member on the loads form: the Psi0, Psi1 and Psi2 cells, the
' description and notation cells, and two concentrated-load tables, ConcentratedLoads and
' ConcentratedLoads_zz, for the current load case. Each editable box validates on TextChanged and
' writes the parsed value into MyMember.LoadCases. It then marks itself with Tag "ERROR" or an
' empty Tag and recomputes btn_OK through CheckDataAllOK. LostFocus and Enter later rewrite valid
' boxes from the stored values. Cells map to data by position, with table row r editing item r -
' 1, and each concentrated table is capped at 6 rows. indLoadCaseEnCours picks the edited case,
' indConcentratedEnCours the highlighted concentrated row (-1 for none), and load changes call
' UpdateInternalForces and repaint pic_Loads.
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form


#Region "Gestion des cases de saisies de Psi"

    ''' <summary>
    ''' TextChanged handler shared by the Psi boxes of every load-case row; the box's cell position,
    ''' not the sender's name, decides which case and which factor are written.
    ''' </summary>
    Private Sub GestionPsiChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim boolErr As Boolean = False
        Dim dblValeur As Double
        Dim positionCase1 As TableLayoutPanelCellPosition

        ' Bounds are PSIMIN and PSIMAX; only a return of 0 counts as accepted, and dblValeur then
        ' holds the parsed number, while any other code routes to the error branch.
        Select Case ValideSaisieTextBox(sender.Text, True, True, PSIMIN, True, True, PSIMAX, False, dblValeur)
            Case 0
                positionCase1 = tpanel_LoadCases.GetPositionFromControl(sender)
                ' Columns 3, 4 and 5 hold Psi0, Psi1 and Psi2; row r edits LoadCases(r - 1), so
                ' the box in row 2, column 4 sets Psi1 of case index 1.
                Select Case positionCase1.Column
                    Case 3
                        MyMember.LoadCases(positionCase1.Row - 1).Psi0 = dblValeur
                    Case 4
                        MyMember.LoadCases(positionCase1.Row - 1).Psi1 = dblValeur
                    Case 5
                        MyMember.LoadCases(positionCase1.Row - 1).Psi2 = dblValeur
                End Select
                sender.ForeColor = ColorOK
                Me.err_LoadCases.SetError(sender, String.Empty)
                ' An empty Tag is the valid marker that GestionPsiLostFocus checks before
                ' reformatting; "ERROR" below keeps the user's text on screen.
                sender.Tag = String.Empty
                ' OK follows the whole form's state, so clearing this box's error does not enable
                ' it while another box is still invalid.
                btn_OK.Enabled = CheckDataAllOK()
            Case Else
                sender.ForeColor = ColorError
                ' The model is left unchanged on error, so it keeps the last accepted Psi value.
                GestionErreurTextBox(sender, Me.err_LoadCases, CSng(PSIMIN), True, True, CSng(PSIMAX), True, True, 1.0, boolErr, "Psi", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                sender.Tag = "ERROR"
                btn_OK.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' The description is copied as typed, with no validation and no change to the Tag or to
    ''' btn_OK.
    ''' </summary>
    Private Sub GestionDescriptionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim positionCase As TableLayoutPanelCellPosition
        positionCase = tpanel_LoadCases.GetPositionFromControl(sender)
        MyMember.LoadCases(positionCase.Row - 1).Description = sender.Text
    End Sub

    ''' <summary>
    ''' Reformats only valid boxes, turning a typed value into the stored value shown with two
    ''' decimals.
    ''' </summary>
    Private Sub GestionPsiLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Tag = String.Empty Then
            LoadCases_ShowValues(sender)
        End If
    End Sub

#End Region

#Region "Gestion des notations de cas de charges"
    ''' <summary>
    ''' Rejects a notation already used by another load case and otherwise stores it on the current
    ''' case.
    ''' </summary>
    Private Sub GestionNotationChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim boolErr As Boolean = False
        Dim i As Integer

        ' While booRemove is True, during a table rebuild after a removal, the duplicate scan is
        ' skipped and the text is accepted.
        If Not booRemove Then
            For i = 1 To MyMember.LoadCases.Count
                ' Compares against column 1 of rows 1 to Count, skipping the row of the current
                ' case; with notations G, Q, W and case index 1 being edited, typing G matches row
                ' 1 and fails.
                If (i - 1 <> indLoadCaseEnCours) And
                    sender.Text = tpanel_LoadCases.GetControlFromPosition(1, i).Text Then
                    boolErr = True
                    Exit For
                End If
            Next
        End If

        If boolErr Then
            sender.ForeColor = ColorError
            Me.err_LoadCases.SetError(sender, BlocError("ERRNOTATION"))
            btn_OK.Enabled = False
            sender.Tag = "ERROR"
        Else
            sender.ForeColor = ColorOK
            Me.err_LoadCases.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ' The notation is written to LoadCases(indLoadCaseEnCours), the case currently being
            ' edited, not to one found from the sender's position.
            MyMember.LoadCases(indLoadCaseEnCours).Notation = sender.Text
            btn_OK.Enabled = CheckDataAllOK()
        End If

    End Sub
#End Region

#Region "Affichage des valeurs dans les boites de saisies des cas de charges"
    ''' <summary>
    ''' Rewrites a Psi box from the model value with two decimals, so 0.7 shows as 0.70; rows 0 and
    ''' 1 are left untouched.
    ''' </summary>
    Private Sub LoadCases_ShowValues(ByVal sender As Object)

        Dim positionCase As TableLayoutPanelCellPosition

        positionCase = tpanel_LoadCases.GetPositionFromControl(sender)
        If positionCase.Row > 1 Then
            Select Case positionCase.Column
                Case 3
                    sender.Text = Format(MyMember.LoadCases(positionCase.Row - 1).Psi0, "0.00")
                Case 4
                    sender.Text = Format(MyMember.LoadCases(positionCase.Row - 1).Psi1, "0.00")
                Case 5
                    sender.Text = Format(MyMember.LoadCases(positionCase.Row - 1).Psi2, "0.00")
            End Select
        End If
    End Sub
#End Region

#Region "Gestion du panneau d'affichage des cas de charges"
    ''' <summary>
    ''' Enter reformats the box from the stored value and selects its text, whatever the box's Tag.
    ''' </summary>
    Private Sub tpanel_LoadCases_KeyPress(sender As Object, e As KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                LoadCases_ShowValues(sender)
                sender.SelectAll()
        End Select
    End Sub

#End Region

#Region "Gestion des Concentrated Loads"

    ''' <summary>
    ''' Rebuilds the concentrated-load table for the current case: all cells of rows 1 to 6 are
    ''' removed and disposed, then one row is created per load.
    ''' </summary>
    Private Sub InitialiseConcentratedLoads()
        Dim i As Integer
        Dim j As Integer

        For i = 1 To 6
            For j = 0 To 2
                Dim ctlRemoved As Control = tpanel_ConcentratedLoads.GetControlFromPosition(j, i)
                tpanel_ConcentratedLoads.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
        Next

        ' Load i - 1 goes to row i, so an empty list leaves the table with no load rows.
        For i = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count
            AddConcentratedLoads(i)
        Next

        ' The table is capped at 6 loads, matching the six rows cleared above.
        btn_ConcentatedForces_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6)
        btn_ConcentratedForces_Remove.Enabled = False
        ' After a rebuild no row is highlighted, which is why Remove is disabled until a row is
        ' clicked.
        indConcentratedEnCours = -1

    End Sub

    ''' <summary>
    ''' Puts a TextBox in a cell, or only updates the text of a control already there, so an
    ''' existing box keeps the handlers it was given when created.
    ''' </summary>
    Private Sub Add_TextBox_ConcentratedLoads(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short, ByVal IsReadOnly As Boolean)
        Dim myControl As Control
        Dim new_txt As TextBox
        Dim new_marge As Padding

        myControl = tpanel_ConcentratedLoads.GetControlFromPosition(indColumn, indRow)

        If IsNothing(myControl) Then

            new_marge.All = 0
            new_txt = New TextBox
            new_txt.Text = txt
            new_txt.TextAlign = HorizontalAlignment.Center
            new_txt.Dock = DockStyle.Fill
            new_txt.BorderStyle = BorderStyle.Fixed3D
            If IsReadOnly Then
                new_txt.BackColor = SystemColors.Control
            Else
                new_txt.BackColor = SystemColors.Window
            End If

            new_txt.Margin = new_marge
            new_txt.ReadOnly = IsReadOnly
            ' Read-only boxes get the Control background and are skipped by Tab.
            new_txt.TabStop = Not IsReadOnly

            AddHandler new_txt.Click, AddressOf tpanel_ConcentratedLoads_Click
            ' GotFocus reuses the click handler, so tabbing into a box selects its row just as a
            ' click does.
            AddHandler new_txt.GotFocus, AddressOf Me.tpanel_ConcentratedLoads_Click
            AddHandler new_txt.TextChanged, AddressOf Gestion_ConcentratedLoads_TextChanged
            AddHandler new_txt.LostFocus, AddressOf Gestion_ConcentratedLoads_LostFocus
            AddHandler new_txt.KeyPress, AddressOf tpanel_ConcentratedLoads_KeyPress
            tpanel_ConcentratedLoads.Controls.Add(new_txt, indColumn, indRow)
        Else
            myControl.Text = txt
        End If

    End Sub

    ''' <summary>
    ''' Puts the row-number label in column 0; clicking it selects the row through the same click
    ''' handler as the boxes.
    ''' </summary>
    Private Sub Add_Label_ConcentratedLoads(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short)
        Dim myControl As Control
        Dim new_txt As Label
        Dim new_marge As Padding

        myControl = tpanel_ConcentratedLoads.GetControlFromPosition(indColumn, indRow)

        If IsNothing(myControl) Then

            new_marge.All = 0
            new_txt = New Label
            new_txt.Text = txt
            new_txt.TextAlign = ContentAlignment.MiddleCenter
            new_txt.Dock = DockStyle.Fill
            new_txt.BorderStyle = BorderStyle.Fixed3D
            new_txt.BackColor = SystemColors.ControlLight
            new_txt.Margin = new_marge
            AddHandler new_txt.Click, AddressOf tpanel_ConcentratedLoads_Click
            tpanel_ConcentratedLoads.Controls.Add(new_txt, indColumn, indRow)
        Else
            myControl.Text = txt
            ' A reused label is reset to the ControlLight background along with its new text.
            myControl.BackColor = SystemColors.ControlLight
        End If

    End Sub

    ''' <summary>
    ''' Builds table row indRow, which is 1-based, from load indRow - 1: a number label, then x
    ''' shown as a length and F shown as a force in the current units.
    ''' </summary>
    Private Sub AddConcentratedLoads(indRow As Integer)
        Add_Label_ConcentratedLoads(CStr(indRow), 0, CShort(indRow))
        Add_TextBox_ConcentratedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indRow - 1).x, Enum_TypeOfVariable.Length, False), 1, indRow, False)
        ' Each box is registered with err_LoadCases right after it is created, since
        ' GetControlFromPosition must find it in the cell.
        PrepareErreurTextBox(err_LoadCases, tpanel_ConcentratedLoads.GetControlFromPosition(1, indRow), False)
        Add_TextBox_ConcentratedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indRow - 1).F, Enum_TypeOfVariable.Force, False), 2, indRow, False)
        PrepareErreurTextBox(err_LoadCases, tpanel_ConcentratedLoads.GetControlFromPosition(2, indRow), False)

    End Sub

    ''' <summary>
    ''' Makes the clicked row the selected concentrated load, whichever of its cells was clicked.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim indText As TableLayoutPanelCellPosition

        ' Records the case active at selection time; Gestion_ConcentratedLoads_LostFocus compares
        ' it with indLoadCaseEnCours before rewriting a box.
        indLoadCaseOld = indLoadCaseEnCours
        indText = tpanel_ConcentratedLoads.GetPositionFromControl(sender)

        ' The previous row is deactivated only when one was selected, because -1 means none.
        If indConcentratedEnCours > -1 Then
            DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        End If
        indConcentratedEnCours = indText.Row - 1
        ActiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)

        ' A box selects its own text; a click on the column 0 label moves focus to the x box,
        ' whose GotFocus runs this handler again for column 1.
        If indText.Column > 0 Then
            sender.SelectAll()
        Else
            tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        End If
        ' Clears the distributed-load row so only one load across both tables is highlighted, and
        ' disables its Remove button.
        DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        btn_DistributedForces_Remove.Enabled = False
        btn_ConcentatedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6
        btn_ConcentratedForces_Remove.Enabled = True
        pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds a load of 1.0 at mid-length of the member and selects it; for a member length of 6 the
    ''' new load sits at x = 3.
    ''' </summary>
    Private Sub btn_ConcentratedForces_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConcentatedForces_Add.Click

        Dim NewCL As cls_ConcentratedLoads

        NewCL = New cls_ConcentratedLoads(1.0, MyMember.Length / 2.0)

        DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Add(NewCL)
        ' The new load is last in the list, so it lands on row Count; with 2 existing loads it
        ' becomes index 2 on row 3.
        indConcentratedEnCours = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count - 1
        AddConcentratedLoads(indConcentratedEnCours + 1)
        btn_ConcentatedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count < 6
        ' Focusing the new x box raises GotFocus, which runs tpanel_ConcentratedLoads_Click for
        ' the new row.
        tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        ActiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)
        btn_DistributedForces_Remove.Enabled = False
        btn_ConcentratedForces_Remove.Enabled = True
        ' Internal forces are recomputed before the diagram is repainted, since the new load
        ' changes them.
        UpdateInternalForces()
        Me.pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' After confirmation, removes the selected load and rebuilds the table so the remaining rows
    ''' close up and renumber.
    ''' </summary>
    Private Sub btn_ConcentratedForces_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ConcentratedForces_Remove.Click
        Dim iKey As Integer

        frm_MsgBoxYesNo.Text = Me.Text
        ' The prompt shows the 1-based row number, so index 1 is asked as load 2.
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " " & ConcentratedLoadsText & " " & CStr(indConcentratedEnCours + 1) & " ?"

        If frm_MsgBoxYesNo.ShowDialog() = DialogResult.Yes Then
            For iKey = 0 To 2
                ' The row at position Count, the last row, is removed before the list shrinks;
                ' with 3 loads that is row 3, whichever load is selected.
                Dim ctlRemoved As Control = tpanel_ConcentratedLoads.GetControlFromPosition(iKey, MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count)
                tpanel_ConcentratedLoads.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
            ' The list is touched only when a row is selected.
            If indConcentratedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.RemoveAt(indConcentratedEnCours)
                indConcentratedEnCours = -1
                btn_ConcentratedForces_Remove.Enabled = False
            End If
            ' booRemove is raised for the rebuild; while it is True, GestionNotationChanged skips
            ' its duplicate scan.
            booRemove = True
            InitialiseConcentratedLoads()
            booRemove = False
            btn_ConcentatedForces_Add.Focus()
            UpdateInternalForces()
            Me.pic_Loads.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Validates an edited x or F box, converts it from display units and stores it in the selected
    ''' case's load list.
    ''' </summary>
    Private Sub Gestion_ConcentratedLoads_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim boolErr As Boolean = False
        Dim boolIsParent As Boolean
        Dim dblValeur As Double
        Dim positionCase1 As TableLayoutPanelCellPosition
        Dim dblMaxLoad As Double = 0.0
        Dim dblMaxValue As Double

        ' The upper bound is the member length expressed in the current length unit.
        dblMaxValue = MyMember.Length * kLengthUnits(indLengthUnit)

        positionCase1 = tpanel_ConcentratedLoads.GetPositionFromControl(sender)
        ' boolIsParent is True only for the x column and fills the two flag positions next to the
        ' 0 lower bound and the length upper bound; for F those flags are False.
        boolIsParent = (positionCase1.Column = 1)

        Select Case ValideSaisieTextBox(sender.Text, boolIsParent, True, dblMaxLoad, boolIsParent, True, dblMaxValue, False, dblValeur)

            Case 0
                Select Case positionCase1.Column
                    Case 1
                        ' Values are stored in base units by dividing by the unit factor; with a
                        ' factor of 100, typing 250 stores x = 2.5.
                        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(positionCase1.Row - 1).x = dblValeur / kLengthUnits(indLengthUnit)
                    Case 2
                        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(positionCase1.Row - 1).F = dblValeur / kForceUnits(indForceUnit)
                End Select
                sender.ForeColor = ColorOK
                Me.err_LoadCases.SetError(sender, String.Empty)
                sender.Tag = String.Empty
                btn_OK.Enabled = CheckDataAllOK()
                ' Each accepted keystroke recomputes internal forces and repaints, so the diagram
                ' follows the typing.
                UpdateInternalForces()
                Me.pic_Loads.Invalidate()
            Case Else
                sender.ForeColor = ColorError
                Select Case positionCase1.Column
                    Case 1

                        GestionErreurTextBox(sender, Me.err_LoadCases, CSng(dblMaxLoad), True, True, CSng(dblMaxValue), True, True, kLengthUnits(indLengthUnit), boolErr, "x", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

                    Case 2
                        ' The F error call passes zero limits with every limit flag off, so only
                        ' the numeric-value messages apply to forces.
                        GestionErreurTextBox(sender, Me.err_LoadCases, 0.0F, False, False, 0.0F, False, False, kForceUnits(indForceUnit), boolErr, "F", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

                End Select
                ' The model keeps the last accepted value while the Tag marks the box invalid for
                ' LostFocus.
                sender.Tag = "ERROR"
                btn_OK.Enabled = False
        End Select

    End Sub


    ''' <summary>
    ''' Rewrites an x or F box from the stored load value in current units, discarding any
    ''' formatting the user typed.
    ''' </summary>
    Private Sub ConcentratedLoads_ShowValues(ByVal sender As Object)

        Dim positionCase As TableLayoutPanelCellPosition

        positionCase = tpanel_ConcentratedLoads.GetPositionFromControl(sender)
        Select Case positionCase.Column

            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(positionCase.Row - 1).x, Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(positionCase.Row - 1).F, Enum_TypeOfVariable.Force, False)
        End Select

    End Sub

    ''' <summary>
    ''' Reformats only a valid box, and only when the case has not changed since a row was last
    ''' clicked, because ConcentratedLoads_ShowValues reads from the current case.
    ''' </summary>
    Private Sub Gestion_ConcentratedLoads_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Tag = String.Empty Then
            If indLoadCaseOld = indLoadCaseEnCours Then
                ConcentratedLoads_ShowValues(sender)
            End If
        End If
        Me.pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Enter rewrites the box from the stored value whatever its Tag, so invalid text is replaced
    ''' by the last accepted value.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_KeyPress(sender As Object, e As KeyPressEventArgs)
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                ConcentratedLoads_ShowValues(sender)
                sender.SelectAll()
                Me.pic_Loads.Invalidate()
        End Select
    End Sub

#End Region


#Region "Gestion des Concentrated Loads_zz"


    ''' <summary>
    ''' Rebuilds the ConcentratedLoads_zz table in the same way as InitialiseConcentratedLoads, with
    ''' the same 6-row cap.
    ''' </summary>
    Private Sub InitialiseConcentratedLoads_zz()
        Dim i As Integer
        Dim j As Integer

        For i = 1 To 6
            For j = 0 To 2
                Dim ctlRemoved As Control = tpanel_ConcentratedLoads_zz.GetControlFromPosition(j, i)
                tpanel_ConcentratedLoads_zz.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
        Next

        For i = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count
            AddConcentratedLoads_zz(i)
        Next

        btn_ConcentatedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count < 6)
        btn_ConcentratedForces_zz_Remove.Enabled = False
        ' The selection index is shared with the other concentrated table, so rebuilding this
        ' table clears the selection there as well.
        indConcentratedEnCours = -1

    End Sub

    ''' <summary>
    ''' Same as Add_TextBox_ConcentratedLoads but for tpanel_ConcentratedLoads_zz, wiring boxes to
    ''' the _zz handlers.
    ''' </summary>
    Private Sub Add_TextBox_ConcentratedLoads_zz(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short, ByVal IsReadOnly As Boolean)
        Dim myControl As Control
        Dim new_txt As TextBox
        Dim new_marge As Padding

        myControl = tpanel_ConcentratedLoads_zz.GetControlFromPosition(indColumn, indRow)

        If IsNothing(myControl) Then

            new_marge.All = 0
            new_txt = New TextBox
            new_txt.Text = txt
            new_txt.TextAlign = HorizontalAlignment.Center
            new_txt.Dock = DockStyle.Fill
            new_txt.BorderStyle = BorderStyle.Fixed3D
            If IsReadOnly Then
                new_txt.BackColor = SystemColors.Control
            Else
                new_txt.BackColor = SystemColors.Window
            End If

            new_txt.Margin = new_marge
            new_txt.ReadOnly = IsReadOnly
            new_txt.TabStop = Not IsReadOnly

            AddHandler new_txt.Click, AddressOf tpanel_ConcentratedLoads_zz_Click
            AddHandler new_txt.GotFocus, AddressOf Me.tpanel_ConcentratedLoads_zz_Click
            AddHandler new_txt.TextChanged, AddressOf Gestion_ConcentratedLoads_zz_TextChanged
            AddHandler new_txt.LostFocus, AddressOf Gestion_ConcentratedLoads_zz_LostFocus
            AddHandler new_txt.KeyPress, AddressOf tpanel_ConcentratedLoads_zz_KeyPress
            tpanel_ConcentratedLoads_zz.Controls.Add(new_txt, indColumn, indRow)
        Else
            myControl.Text = txt
        End If

    End Sub

    ''' <summary>
    ''' Row-number label for the _zz table; clicks go to tpanel_ConcentratedLoads_zz_Click.
    ''' </summary>
    Private Sub Add_Label_ConcentratedLoads_zz(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short)
        Dim myControl As Control
        Dim new_txt As Label
        Dim new_marge As Padding

        myControl = tpanel_ConcentratedLoads_zz.GetControlFromPosition(indColumn, indRow)

        If IsNothing(myControl) Then

            new_marge.All = 0
            new_txt = New Label
            new_txt.Text = txt
            new_txt.TextAlign = ContentAlignment.MiddleCenter
            new_txt.Dock = DockStyle.Fill
            new_txt.BorderStyle = BorderStyle.Fixed3D
            new_txt.BackColor = SystemColors.ControlLight
            new_txt.Margin = new_marge
            AddHandler new_txt.Click, AddressOf tpanel_ConcentratedLoads_zz_Click
            tpanel_ConcentratedLoads_zz.Controls.Add(new_txt, indColumn, indRow)
        Else
            myControl.Text = txt
            myControl.BackColor = SystemColors.ControlLight
        End If

    End Sub

    ''' <summary>
    ''' Builds row indRow from item indRow - 1 of ConcentratedLoads_zz, with x as a length and F as
    ''' a force.
    ''' </summary>
    Private Sub AddConcentratedLoads_zz(indRow As Integer)
        Add_Label_ConcentratedLoads_zz(CStr(indRow), 0, CShort(indRow))
        Add_TextBox_ConcentratedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indRow - 1).x, Enum_TypeOfVariable.Length, False), 1, indRow, False)
        PrepareErreurTextBox(err_LoadCases, tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indRow), False)
        Add_TextBox_ConcentratedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indRow - 1).F, Enum_TypeOfVariable.Force, False), 2, indRow, False)
        PrepareErreurTextBox(err_LoadCases, tpanel_ConcentratedLoads_zz.GetControlFromPosition(2, indRow), False)

    End Sub

    ''' <summary>
    ''' Selects a _zz row using the shared indConcentratedEnCours; a label click moves focus to the
    ''' x box, as in the main table.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_zz_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim indText As TableLayoutPanelCellPosition

        indLoadCaseOld = indLoadCaseEnCours
        indText = tpanel_ConcentratedLoads_zz.GetPositionFromControl(sender)

        If indConcentratedEnCours > -1 Then
            DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
        End If
        indConcentratedEnCours = indText.Row - 1
        ActiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        If indText.Column > 0 Then
            sender.SelectAll()
        Else
            tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        End If
        ' Clears the highlight in tpanel_DistributedLoads_zz and disables that table's Remove
        ' button, so only one _zz load stays selected.
        DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)

        btn_DistributedForces_zz_Remove.Enabled = False
        btn_ConcentatedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count < 6)
        btn_ConcentratedForces_zz_Remove.Enabled = True
        pic_Loads.Invalidate()

    End Sub


#End Region

End Class
