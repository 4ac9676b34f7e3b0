' Builds and runs the editable grid of distributed zz loads for the current load case, plus the
' separate boxes for axial force, end moments and surface loads. Grid row r shows item r-1 of the
' current case's DistributedLoads_zz list: a row-number label in column 0, then x1, q1, x2 and q2
' text boxes in columns 1 to 4. Every text change is validated. A valid value is divided by the
' current unit factors and written straight into MyMember, then internal forces are recomputed and
' pic_Loads is repainted. An invalid value is flagged through err_LoadCases, tagged "ERROR" and
' disables btn_OK. The selected row is kept in indDistributedEnCours (-1 for none), which the
' click, add and remove handlers keep in step with the grid, the row highlighting and the
' add/remove buttons.
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region "Add Distributed Loads zz"

#Region "Subs/Functions"
    ''' <summary>
    ''' Fills grid row indRow from list item indRow - 1, so row 0 stays free above the first load.
    ''' Each value is turned into display text for its unit type before it is placed. The
    ''' PrepareErreurTextBox calls look each box up by its cell, so each one must come after its
    ''' Add_TextBox call.
    ''' </summary>
    Private Sub AddDistributedLoads_zz(ByVal indRow As Integer)

        'Décalle - Label Row
        Add_Label_DistributedLoads_zz(indRow, indColumn:=0, indRow)

        'Position - Textbox
        Add_TextBox_DistributedLoads_zz(Mod_Tools.GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).x1,
                                                    Enum_TypeOfVariable.Length, False), indColumn:=1, indRow, IsReadOnly:=False)
        Mod_Tools.PrepareErreurTextBox(err_LoadCases, CType(tpanel_DistributedLoads_zz.GetControlFromPosition(1, indRow), TextBox), False)

        'Charge - Textbox
        Add_TextBox_DistributedLoads_zz(Mod_Tools.GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).q1,
                                                    Enum_TypeOfVariable.LineForce, False), indColumn:=2, indRow, IsReadOnly:=False)
        Mod_Tools.PrepareErreurTextBox(err_LoadCases, CType(tpanel_DistributedLoads_zz.GetControlFromPosition(2, indRow), TextBox), False)

        'Décalle - Textbox
        Add_TextBox_DistributedLoads_zz(Mod_Tools.GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).x2,
                                                    Enum_TypeOfVariable.Length, False), indColumn:=3, indRow, IsReadOnly:=False)
        Mod_Tools.PrepareErreurTextBox(err_LoadCases, CType(tpanel_DistributedLoads_zz.GetControlFromPosition(3, indRow), TextBox), False)

        'Charge - Textbox
        Add_TextBox_DistributedLoads_zz(Mod_Tools.GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indRow - 1).q2,
                                                    Enum_TypeOfVariable.LineForce, False), indColumn:=4, indRow, IsReadOnly:=False)
        Mod_Tools.PrepareErreurTextBox(err_LoadCases, CType(tpanel_DistributedLoads_zz.GetControlFromPosition(4, indRow), TextBox), False)

    End Sub

    ''' <summary>
    ''' Reuses a control already in the cell and only changes its text and colour, so handlers are
    ''' attached once per cell and refilling existing rows doesn't stack Click handlers.
    ''' </summary>
    Private Sub Add_Label_DistributedLoads_zz(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short)

        Dim ctl As Control = tpanel_DistributedLoads_zz.GetControlFromPosition(indColumn, indRow)

        If IsNothing(ctl) Then

            Const margo As Integer = 0
            Dim marge As System.Windows.Forms.Padding
            ' A zero margin lets the docked label fill its whole cell.
            marge.All = margo

            Dim lb As New Windows.Forms.Label
            lb.Text = txt
            lb.TextAlign = ContentAlignment.MiddleCenter
            lb.Dock = DockStyle.Fill
            lb.BorderStyle = BorderStyle.Fixed3D
            lb.BackColor = Drawing.SystemColors.ControlLight
            lb.Margin = marge
            ' Clicking the label selects the row. The click handler sees column 0 and moves focus
            ' to the row's x1 box.
            AddHandler lb.Click, AddressOf tpanel_DistributedLoads_zz_Click
            tpanel_DistributedLoads_zz.Controls.Add(lb, indColumn, indRow)

        Else
            ctl.Text = txt
            ctl.BackColor = Drawing.SystemColors.ControlLight

        End If

    End Sub

    ''' <summary>
    ''' As with labels, an existing control in the cell only gets new text. Read-only boxes get the
    ''' control background and are left out of the Tab order.
    ''' </summary>
    Private Sub Add_TextBox_DistributedLoads_zz(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short, ByVal IsReadOnly As Boolean)

        Dim ctl As Control = tpanel_DistributedLoads_zz.GetControlFromPosition(indColumn, indRow)

        If IsNothing(ctl) Then

            Const margo As Integer = 0
            Dim marge As System.Windows.Forms.Padding
            marge.All = margo

            Dim tbox As New Windows.Forms.TextBox
            tbox.Text = txt
            tbox.TextAlign = HorizontalAlignment.Center
            tbox.Dock = DockStyle.Fill
            tbox.BorderStyle = BorderStyle.Fixed3D
            If IsReadOnly Then tbox.BackColor = Drawing.SystemColors.Control Else tbox.BackColor = Drawing.SystemColors.Window
            tbox.Margin = marge
            tbox.ReadOnly = IsReadOnly
            tbox.TabStop = Not IsReadOnly
            AddHandler tbox.Click, AddressOf tpanel_DistributedLoads_zz_Click
            ' Routing GotFocus to the click handler means tabbing into a box also selects its row.
            AddHandler tbox.GotFocus, AddressOf tpanel_DistributedLoads_zz_Click
            ' TextChanged validates and stores the value. LostFocus and Enter redisplay the stored
            ' value in its formatted form.
            AddHandler tbox.TextChanged, AddressOf Gestion_DistributedLoads_zz_TextChanged
            AddHandler tbox.LostFocus, AddressOf Gestion_DistributedLoads_zz_LostFocus
            AddHandler tbox.KeyPress, AddressOf tpanel_DistributedLoads_zz_KeyPress
            tpanel_DistributedLoads_zz.Controls.Add(tbox, indColumn, indRow)

        Else
            ctl.Text = txt

        End If

    End Sub

    Private Sub tpanel_DistributedLoads_zz_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Records the load case at selection time. LostFocus reformats a box only if the case
        ' hasn't changed since then, and ShowValues reads from this case.
        indLoadCaseOld = indLoadCaseEnCours

        ' Removes the highlight from the previous row only when a row was selected.
        If indDistributedEnCours > -1 Then DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)

        Dim pos As TableLayoutPanelCellPosition
        pos = tpanel_DistributedLoads_zz.GetPositionFromControl(sender)
        ' The grid row minus one gives the list index, e.g. any cell in row 2 selects item 1.
        indDistributedEnCours = pos.Row - 1

        ActiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)

        ' A box gets its whole text selected for overtyping. A click on the row label moves focus
        ' to the x1 box instead, which raises GotFocus and comes back here with column 1.
        If pos.Column > 0 Then
            sender.SelectAll()
        Else
            tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
        End If
        ' Only one load grid keeps a selected row, so the concentrated-load selection is cleared
        ' and its remove button disabled.
        DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        btn_ConcentratedForces_zz_Remove.Enabled = False
        ' At most three distributed loads per case: Add stays enabled only while fewer than three
        ' exist.
        btn_DistributedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count < 3)
        btn_DistributedForces_zz_Remove.Enabled = True

        pic_Loads.Invalidate()

    End Sub

    Private Sub btn_DistributedForces_zz_Add_Click(sender As Object, e As EventArgs) Handles btn_DistributedForces_zz_Add.Click

        ' The new load's values come from constants and MyMember.Length, so its defaults follow
        ' the current member length.
        Dim dce As New cls_DistributedLoads(0, 1, MyMember.Length, 1)

        DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)

        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Add(dce)
        ' The new item is last in the list, so its index is Count - 1 and its grid row is Count,
        ' e.g. a third load has index 2 and row 3.
        indDistributedEnCours = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count - 1

        AddDistributedLoads_zz(indDistributedEnCours + 1)
        ' Focusing the x1 box also raises GotFocus, which runs the click handler for the new row.
        tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()

        ActiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
        DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        btn_ConcentratedForces_zz_Remove.Enabled = False
        ' Once the third load is added, Add is disabled.
        btn_DistributedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count < 3)
        btn_DistributedForces_zz_Remove.Enabled = True

        ' Internal forces are recomputed before the repaint so the diagram includes the new load.
        UpdateInternalForces()

        pic_Loads.Invalidate()

    End Sub

    Private Sub btn_DistributedForces_zz_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_zz_Remove.Click

        frm_MsgBoxYesNo.Text = Me.Text
        ' The question shows the selected load as a 1-based number.
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText &
                                                               " " &
                                                               DistributedLoadsText &
                                                               " " &
                                                               CStr(indDistributedEnCours + 1) &
                                                               " ?"

        If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then

            ' The grid has one row per load, so after deletion the last row (row Count, read
            ' before RemoveAt) is surplus. Its five cells are removed and disposed, and the
            ' remaining rows are refilled from the shortened list. For example, with three loads
            ' and the second selected, row 3 goes and rows 1 and 2 are rewritten with old items 1
            ' and 3.
            For i As Integer = 0 To 4
                Dim ctlRemoved As Control = tpanel_DistributedLoads_zz.GetControlFromPosition(i, MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count)
                tpanel_DistributedLoads_zz.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next

            ' The item is removed only when a row is selected. The selection is then cleared and
            ' Remove disabled, since no row is active.
            If indDistributedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.RemoveAt(indDistributedEnCours)
                indDistributedEnCours = -1
                btn_DistributedForces_zz_Remove.Enabled = False
            End If

            ' booRemove is True only while the grid is rebuilt after a removal.
            booRemove = True
            InitialiseDistributedLoads_zz()
            booRemove = False

            ' Focus moves to Add, away from the disposed boxes.
            btn_DistributedForces_zz_Add.Focus()

            UpdateInternalForces()

            pic_Loads.Invalidate()

        End If

    End Sub

    Private Sub Gestion_DistributedLoads_zz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim boolErreur As Boolean = False
        Dim lString As Boolean
        Dim pos As TableLayoutPanelCellPosition
        Dim Value As Double
        Dim MinValue As Double = 0
        Dim MaxValue As Double

        ' Positions are limited to 0 through the member length in the display unit. For example, a
        ' length of 6 with a length factor of 1000 gives a maximum of 6000.
        MaxValue = MyMember.Length * kLengthUnits(indLengthUnit)
        pos = tpanel_DistributedLoads_zz.GetPositionFromControl(sender)
        ' lString is True for the position columns and turns on both bound checks. The loads in
        ' columns 2 and 4 go unbounded.
        lString = (pos.Column = 1) Or (pos.Column = 3)

        ' A nonzero result means the text was rejected. Otherwise Value holds the parsed number in
        ' display units.
        Select Case ValideSaisieTextBox(sender.Text, lString, True, MinValue, lString, True, MaxValue, False, Value)

            Case Is <> 0
                sender.ForeColor = ColorError
                Select Case pos.Column
                    Case 1 'Position x1
                        Dim adr As TextBox = CType(sender, TextBox)
                        ' Position errors are reported with the same limits and the length factor.
                        GestionErreurTextBox(adr, err_LoadCases, MinValue, True, True, MaxValue, True, True, kLengthUnits(indLengthUnit), boolErreur,
                                                 "x1", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                    Case 2 'Chargement q1
                        Dim adr As TextBox = CType(sender, TextBox)
                        ' Load errors carry no limits and use the line-force factor, force factor
                        ' divided by length factor.
                        GestionErreurTextBox(adr, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), boolErreur,
                                                 "q1", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                    Case 3 'Position x2
                        Dim adr As TextBox = CType(sender, TextBox)
                        GestionErreurTextBox(adr, err_LoadCases, MinValue, True, True, MaxValue, True, True, kLengthUnits(indLengthUnit), boolErreur,
                                                 "x2", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                    Case 4 'Chargement q2
                        Dim adr As TextBox = CType(sender, TextBox)
                        GestionErreurTextBox(adr, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), boolErreur,
                                                 "q2", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                End Select

                ' The "ERROR" tag stops LostFocus from overwriting the bad text with the stored
                ' value, and OK stays disabled until the input is fixed.
                sender.Tag = "ERROR"
                btn_OK.Enabled = False

            Case Else
                'Affectation de la valeur saisie après verification sans erreur
                Select Case pos.Column
                    Case 1
                        ' Stored values are in internal units, found by dividing by the unit
                        ' factor. For example, 2500 typed with a length factor of 1000 stores x1 =
                        ' 2.5.
                        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(pos.Row - 1).x1 = Value / kLengthUnits(indLengthUnit)

                    Case 2
                        ' With a force factor of 1 and a length factor of 1000 the divisor is
                        ' 0.001, so 5 typed stores q1 = 5000.
                        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(pos.Row - 1).q1 = Value / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))

                    Case 3
                        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(pos.Row - 1).x2 = Value / kLengthUnits(indLengthUnit)

                    Case 4
                        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(pos.Row - 1).q2 = Value / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))

                End Select

                sender.ForeColor = ColorOK
                err_LoadCases.SetError(sender, String.Empty)

                ' Clearing the tag marks the box valid again. OK is re-enabled only if
                ' CheckDataAllOK accepts all inputs.
                sender.Tag = String.Empty

                btn_OK.Enabled = CheckDataAllOK()

                UpdateInternalForces()

                pic_Loads.Invalidate()

        End Select

    End Sub

    ''' <summary>
    ''' Rewrites a box's text from the stored value of its cell, giving a normalised display. The
    ''' row comes from the box's grid position and the case from indLoadCaseOld.
    ''' </summary>
    Private Sub DistributedLoads_zz_ShowValues(ByVal sender)

        Dim pos As TableLayoutPanelCellPosition
        pos = tpanel_DistributedLoads_zz.GetPositionFromControl(sender)

        Select Case pos.Column
            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(pos.Row - 1).x1,
                                          Enum_TypeOfVariable.Length, False)

            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(pos.Row - 1).q1,
                                          Enum_TypeOfVariable.LineForce, False)

            Case 3
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(pos.Row - 1).x2,
                                          Enum_TypeOfVariable.Length, False)

            Case 4
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads_zz(pos.Row - 1).q2,
                                          Enum_TypeOfVariable.LineForce, False)

        End Select

    End Sub

    Private Sub Gestion_DistributedLoads_zz_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A box still tagged "ERROR" keeps the text the user typed. A valid box is shown back in
        ' its formatted form, provided the load case hasn't changed since its row was selected.
        If sender.Tag = String.Empty And indLoadCaseOld = indLoadCaseEnCours Then
            DistributedLoads_zz_ShowValues(sender)
        End If
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Enter normalises the shown value and reselects it, so the next typing replaces the whole
    ''' entry.
    ''' </summary>
    Private Sub tpanel_DistributedLoads_zz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyASCII As Char = e.KeyChar

        Select Case keyASCII

            Case ChrW(Keys.Enter)
                DistributedLoads_zz_ShowValues(sender)
                sender.SelectAll()
                pic_Loads.Invalidate()
        End Select

    End Sub

#End Region

#End Region

#Region "Others Loads"

    ''' <summary>
    ''' Fills the seven non-grid boxes from the current load case. Index 0 of each end-moment pair
    ''' goes to the left box and index 1 to the right.
    ''' </summary>
    Private Sub InitialiseOthers()

        txt_AxialForce_Force.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).AxialForce,
                                                      Enum_TypeOfVariable.Force, False)

        txt_EndMoments_Left.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(0),
                                                      Enum_TypeOfVariable.Moment, False)

        txt_EndMoments_Right.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(1),
                                                      Enum_TypeOfVariable.Moment, False)

        txt_SurfaceLoad_Load.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad,
                                                      Enum_TypeOfVariable.SurfaceForce, False)

        txt_EndMoments_zz_Left.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(0),
                                                      Enum_TypeOfVariable.Moment, False)

        txt_EndMoments_zz_Right.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(1),
                                                      Enum_TypeOfVariable.Moment, False)

        txt_SurfaceLoad_zz_Load.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad_zz,
                                                      Enum_TypeOfVariable.SurfaceForce, False)

    End Sub

    ''' <summary>
    ''' A single handler serves all seven boxes and tells them apart by comparing sender.Name with
    ''' each box's name.
    ''' </summary>
    Private Sub txt_Others_TextChanged(sender As Object, e As EventArgs) _
                                                                    Handles txt_SurfaceLoad_zz_Load.TextChanged,
                                                                            txt_EndMoments_zz_Left.TextChanged,
                                                                            txt_EndMoments_zz_Right.TextChanged,
                                                                            txt_SurfaceLoad_Load.TextChanged,
                                                                            txt_EndMoments_Left.TextChanged,
                                                                            txt_EndMoments_Right.TextChanged,
                                                                            txt_AxialForce_Force.TextChanged

        ' While lBuild is True, text changes are neither parsed nor stored.
        If lBuild Then Exit Sub

        Dim boolErreur As Boolean = False
        Dim Value As Double

        ' None of these values has a lower or upper limit.
        Select Case ValideSaisieTextBox(sender.Text, False, False, 0, False, False, 0, False, Value)

            Case Is <> 0
                sender.ForeColor = ColorError
                Select Case sender.Name
                    Case txt_AxialForce_Force.Name
                        Dim adr As TextBox = CType(sender, TextBox)
                        GestionErreurTextBox(adr, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit), boolErreur,
                                             "F", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                    Case txt_EndMoments_Left.Name, txt_EndMoments_Right.Name,
                         txt_EndMoments_zz_Left.Name, txt_EndMoments_zz_Right.Name
                        Dim adr As TextBox = CType(sender, TextBox)
                        ' Moments use force factor times length factor.
                        GestionErreurTextBox(adr, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit), boolErreur,
                                             "M", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                    Case txt_SurfaceLoad_Load.Name, txt_SurfaceLoad_zz_Load.Name
                        Dim adr As TextBox = CType(sender, TextBox)
                        ' Surface loads use force factor divided by the squared length factor. For
                        ' example, a length factor of 1000 divides the force factor by 1,000,000.
                        GestionErreurTextBox(adr, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit) / (kLengthUnits(indLengthUnit) ^ 2), boolErreur,
                                             "q", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                        sender = CType(adr, Object)

                End Select

                ' As in the grid, the tag and the disabled OK button keep the bad entry flagged
                ' until it is corrected.
                sender.Tag = "ERROR"
                btn_OK.Enabled = False

            Case Else
                'Affectation de la valeur saisie après verification sans erreur
                Select Case sender.Name

                    ' Each value goes back to internal units by dividing by the same factor used
                    ' to report its errors.
                    Case txt_AxialForce_Force.Name : MyMember.LoadCases(indLoadCaseEnCours).AxialForce = Value / kForceUnits(indForceUnit)

                    Case txt_EndMoments_Left.Name : MyMember.LoadCases(indLoadCaseEnCours).EndMoments(0) = Value / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))

                    Case txt_EndMoments_Right.Name : MyMember.LoadCases(indLoadCaseEnCours).EndMoments(1) = Value / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))

                    Case txt_SurfaceLoad_Load.Name : MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad = Value / (kForceUnits(indForceUnit) / (kLengthUnits(indLengthUnit) ^ 2))

                    Case txt_EndMoments_zz_Left.Name : MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(0) = Value / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))

                    Case txt_EndMoments_zz_Right.Name : MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(1) = Value / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))

                    Case txt_SurfaceLoad_zz_Load.Name : MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad_zz = Value / (kForceUnits(indForceUnit) / (kLengthUnits(indLengthUnit) ^ 2))

                End Select

                sender.ForeColor = ColorOK
                err_LoadCases.SetError(sender, String.Empty)

                sender.Tag = String.Empty

                btn_OK.Enabled = CheckDataAllOK()

                UpdateInternalForces()

                pic_Loads.Invalidate()

        End Select

    End Sub

#End Region

End Class
