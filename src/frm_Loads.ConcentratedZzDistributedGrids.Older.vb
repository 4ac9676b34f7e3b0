' Manages three load-entry grids on the form: concentrated loads "zz", distributed loads and
' distributed loads "zz" of the current load case `MyMember.LoadCases(indLoadCaseEnCours)`. Each
' grid is a TableLayoutPanel in which row r (from 1) shows the list item at index r-1: column 0 is
' a numbered label that selects the row, and the other columns are text boxes. Add and Remove
' buttons change the list, rebuild the rows, then call UpdateInternalForces and invalidate
' pic_Loads. TextChanged handlers validate the text, divide it by the kLengthUnits/kForceUnits
' factors to store base values, and flag bad boxes with Tag "ERROR" while disabling btn_OK.
' LostFocus and Enter rewrite the box from the stored value. The handlers share the selection
' indexes indConcentratedEnCours and indDistributedEnCours, where -1 means no row is selected,
' together with indLoadCaseOld and booRemove.
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region "Déclarations des variables privées du Module"

#End Region

#Region "Gestion des Charges Concentrées"

    ''' <summary>
    ''' Ajouter une charge concentrée supplémentaire
    ''' </summary>
    ''' <param name="sender">Bouton Ajouter une charge concentrée</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub btn_ConcentratedForces_zz_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ConcentatedForces_zz_Add.Click

        ' A new load has magnitude 1.0 and sits at mid-span in base length units; for a member of
        ' length 6 it is placed at x = 3.
        Dim NewConcentratedLoad As New cls_ConcentratedLoads(1.0#, MyMember.Length / 2)

        ' The previously selected row is deselected before the index is moved to the new last
        ' item.
        DesactiveCase(Me.tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Add(NewConcentratedLoad)
        ' The new item is the last one, at index Count-1, and it is drawn on grid row index+1
        ' because load rows start at 1.
        indConcentratedEnCours = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count - 1

        AddConcentratedLoads_zz(indConcentratedEnCours + 1)
        ' This caps the list at six loads: after the sixth is added, Count = 6 and the button is
        ' disabled.
        btn_ConcentatedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count < 6)
        ' Column 1 of the new row is the x text box, so typing can start at once.
        tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        ActiveCase(Me.tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        ' Only one grid keeps a highlighted row, so the distributed selection is cleared and its
        ' Remove button is disabled.
        DesactiveCase(Me.tpanel_DistributedLoads_zz, indDistributedEnCours)
        btn_DistributedForces_zz_Remove.Enabled = False
        btn_ConcentratedForces_zz_Remove.Enabled = True

        ' The internal forces are recomputed before the repaint so that the drawing reflects the
        ' new load.
        UpdateInternalForces()
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Supprimer une charge concentrée
    ''' </summary>
    ''' <param name="sender">Bouton Supprimer une charge concentrée</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub btn_ConcentratedForces_zz_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ConcentratedForces_zz_Remove.Click

        Dim ind As Integer

        frm_MsgBoxYesNo.Text = Me.Text
        ' The question shows the selected load as a 1-based number, the same number as the label
        ' in column 0.
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " " & ConcentratedLoadsText & " " & CStr(indConcentratedEnCours + 1) & " ?"
        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            'Suppression des controles
            For ind = 0 To 2
                ' Before RemoveAt, Count equals the last grid row, so the last row's three
                ' controls (label, x, F) are removed, not those of the selected row. The remaining
                ' rows are then refilled from the shortened list. For example, deleting load 1 of
                ' 3 removes row 3 and rewrites rows 1–2 with the former loads 2 and 3.
                Dim ctlRemoved As Control = Me.tpanel_ConcentratedLoads_zz.GetControlFromPosition(ind, MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count)
                Me.tpanel_ConcentratedLoads_zz.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next

            'Suppression de l'objet
            If indConcentratedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.RemoveAt(indConcentratedEnCours)
                indConcentratedEnCours = -1
                Me.btn_ConcentratedForces_zz_Remove.Enabled = False
            End If

            'Ré_Initialisation et ajustement des données
            booRemove = True
            InitialiseConcentratedLoads_zz()
            booRemove = False
            Me.btn_ConcentatedForces_zz_Add.Focus()

            UpdateInternalForces()
            pic_Loads.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Modification des valeurs de l'objet MyMember.LoadCase.ConcentratedLoads_zz()
    ''' </summary>
    ''' <param name="sender">Control ayant changé une valeur</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub Gestion_ConcentratedLoads_zz_TextChanged(ByVal sender As Object, _
                            ByVal e As System.EventArgs)

        Dim result As Integer
        Dim bError As Boolean = False
        Dim VALEUR As Double
        Dim LimSup As Double
        Dim LimInf As Double = 0.0#
        Dim OK_EntiersPositifs As Boolean

        ' The upper bound for x is the member length in the display unit; for example, a length of
        ' 5 with a factor of 1000 gives 5000.
        LimSup = MyMember.Length * kLengthUnits(indLengthUnit)
        Dim pos As TableLayoutPanelCellPosition = Me.tpanel_ConcentratedLoads_zz.GetPositionFromControl(CType(sender, Control))
        ' The flag is true only for the x column (column 1). It is passed with both LimInf and
        ' LimSup, and the F error call in column 2 passes no bounds, so forces are only checked as
        ' numbers.
        OK_EntiersPositifs = (pos.Column = 1)
        result = ValideSaisieTextBox(sender.Text, OK_EntiersPositifs, True, LimInf, OK_EntiersPositifs, True, LimSup, False, VALEUR)

        ' A non-zero result from ValideSaisieTextBox counts as True and means the text was
        ' rejected.
        If result Then
            sender.ForeColor = ColorError
            Select Case pos.Column
                Case 1
                    GestionErreurTextBox(CType(sender, TextBox), _
                                              Me.err_LoadCases, _
                                              CSng(LimInf), True, True, CSng(LimSup), True, True, _
                                              kLengthUnits(indLengthUnit), _
                                              bError, "x", _
                                              BlocError("ERRVALEUR"), _
                                              BlocError("ERRVALNUM"), _
                                              BlocError("ERRVALHLIM"))
                Case 2
                    GestionErreurTextBox(CType(sender, TextBox), _
                                             Me.err_LoadCases, _
                                             0.0!, False, False, 0.0!, False, False, _
                                             kForceUnits(indForceUnit), _
                                             bError, "F", _
                                             BlocError("ERRVALEUR"), _
                                             BlocError("ERRVALNUM"), _
                                             BlocError("ERRVALHLIM"))
            End Select
            ' Tag "ERROR" stops the LostFocus handler from overwriting the invalid text with the
            ' stored value.
            sender.Tag = "ERROR"

            Me.btn_OK.Enabled = False
            ' Leaving here keeps the last valid value in the model and skips recomputation and
            ' redraw.
            Exit Sub
        Else

            Select Case pos.Column
                Case 1
                    ' Grid row r maps to list index r-1. The typed value is converted back to base
                    ' units: with a length factor of 1000, an entry of 2500 stores x = 2.5.
                    MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(pos.Row - 1).x = VALEUR / kLengthUnits(indLengthUnit)
                Case 2
                    MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(pos.Row - 1).F = VALEUR / kForceUnits(indForceUnit)
            End Select

            sender.ForeColor = ColorOK
            Me.err_LoadCases.SetError(CType(sender, Control), String.Empty)
            sender.Tag = String.Empty

        End If

        ' A valid entry only re-enables OK when CheckDataAllOK reports that every other input is
        ' also acceptable.
        Me.btn_OK.Enabled = CheckDataAllOK()

        UpdateInternalForces()
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Afficher les valeurs dans la bonne unité
    ''' </summary>
    Private Sub ConcentratedLoads_zz_ShowValues(ByVal sender As Object)

        ' The box text is rebuilt from the stored base value of the current load case, so the
        ' display is normalised to the selected unit.
        Dim pos As TableLayoutPanelCellPosition = Me.tpanel_ConcentratedLoads_zz.GetPositionFromControl(CType(sender, Control))
        Select Case pos.Column

            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(pos.Row - 1).x, Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(pos.Row - 1).F, Enum_TypeOfVariable.Force, False)
        End Select

    End Sub

    ''' <summary>
    ''' Réafficher une valeur correcte sur une saisie erronnée lorsque le
    ''' contrôle perd le Focus
    ''' </summary>
    ''' <param name="sender">Control ayant changé une valeur</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub Gestion_ConcentratedLoads_zz_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The box is only refreshed when it holds no error and the load case has not changed since
        ' a row was last selected. Otherwise the row would be read from a different load case's
        ' list.
        If sender.Tag = String.Empty Then
            If indLoadCaseOld = indLoadCaseEnCours Then
                ConcentratedLoads_zz_ShowValues(sender)
            End If
        End If
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Réafficher la valeur dans la bonne unité lorsque la touche Entrée
    ''' est pressée
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_zz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Char = e.KeyChar

        Select Case key
            ' On Enter the text is rewritten even if it was flagged. Setting Text raises
            ' TextChanged again, so the stored value is revalidated and the error state is
            ' cleared.
            Case ChrW(Keys.Return)
                ConcentratedLoads_zz_ShowValues(sender)
                sender.SelectAll()
                pic_Loads.Invalidate()
        End Select

    End Sub

#End Region

#Region "Gestion des Charges Distribuées"

    ''' <summary>
    ''' Mise à jour des valeurs dans Forms Loads
    ''' </summary>
    Private Sub InitialiseDistributedLoads()

        Dim ind As Integer, indCol As Integer

        ' Rows 1 to 3 and columns 0 to 5 are emptied and disposed, which covers every cell that
        ' AddDistributedLoads can fill, before the rows are rebuilt.
        For ind = 1 To 3
            For indCol = 0 To 5
                Dim ctlRemoved As Control = Me.tpanel_DistributedLoads.GetControlFromPosition(indCol, ind)
                Me.tpanel_DistributedLoads.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
        Next
        ' One row is created per load; with an empty list the grid stays empty.
        For ind = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count
            AddDistributedLoads(ind)
        Next
        ' At most three distributed loads are allowed, so Add is disabled once Count reaches 3.
        Me.btn_DistributedForces_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3)
        ' After a rebuild no row is selected, so Remove stays disabled until a row is clicked.
        indDistributedEnCours = -1
        Me.btn_DistributedForces_Remove.Enabled = False

    End Sub

    ''' <summary>
    ''' Ajouter les valeurs
    ''' </summary>
    Private Sub AddDistributedLoads(ByVal indRow As Integer)

        ' The columns are: 0 the label with the load number, 1 x1, 2 q1, 3 x2 and 4 q2. Positions
        ' use Length units and intensities use LineForce units.
        Add_Label_DistributedLoads(CStr(indRow), 0, CShort(indRow))

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).x1, Enum_TypeOfVariable.Length, False), 1, CShort(indRow), False)
        ' Each box is prepared for error display right after it is added, because it is looked up
        ' by its cell position.
        PrepareErreurTextBox(Me.err_LoadCases, CType(Me.tpanel_DistributedLoads.GetControlFromPosition(1, indRow), TextBox), False)

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).q1, Enum_TypeOfVariable.LineForce, False), 2, CShort(indRow), False)
        PrepareErreurTextBox(Me.err_LoadCases, CType(Me.tpanel_DistributedLoads.GetControlFromPosition(2, indRow), TextBox), False)

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).x2, Enum_TypeOfVariable.Length, False), 3, CShort(indRow), False)
        PrepareErreurTextBox(Me.err_LoadCases, CType(Me.tpanel_DistributedLoads.GetControlFromPosition(3, indRow), TextBox), False)

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).q2, Enum_TypeOfVariable.LineForce, False), 4, CShort(indRow), False)
        PrepareErreurTextBox(Me.err_LoadCases, CType(Me.tpanel_DistributedLoads.GetControlFromPosition(4, indRow), TextBox), False)

    End Sub

    ''' <summary>
    '''  Ajouter le Label permettant de numéroter la charge distribuée, ainsi que
    '''  permettant la selection de la ligne.
    ''' </summary>
    ''' <param name="txt">Numéro d'ordre de la charge distribuée</param>
    ''' <param name="indColumn">Numéro de la colonne</param>
    ''' <param name="indRow">Numéro de la ligne</param>
    Private Sub Add_Label_DistributedLoads(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short)

        ' An existing control at the cell is reused, and only its text and colour are reset. The
        ' Click handler is attached once at creation, so rebuilding never stacks duplicate
        ' handlers.
        Dim ctrl As Control = CType(Me.tpanel_DistributedLoads.GetControlFromPosition(indColumn, indRow), Control)
        Dim lbl As Label
        Dim mgn As Padding

        If IsNothing(ctrl) Then

            ' A zero margin lets the label fill its cell edge to edge.
            mgn.All = 0
            lbl = New Label
            lbl.Text = txt
            lbl.TextAlign = ContentAlignment.MiddleCenter
            lbl.Dock = DockStyle.Fill
            lbl.BorderStyle = BorderStyle.Fixed3D
            lbl.BackColor = SystemColors.ControlLight
            lbl.Margin = mgn
            ' Clicking the number label selects the whole row through the shared click handler.
            AddHandler lbl.Click, AddressOf tpanel_DistributedLoads_Click
            Me.tpanel_DistributedLoads.Controls.Add(CType(lbl, Control), indColumn, indRow)
        Else
            ctrl.Text = txt
            ctrl.BackColor = SystemColors.ControlLight
        End If

    End Sub

    ''' <summary>
    ''' Ajouter les textebox correspondantes
    ''' </summary>
    Private Sub Add_TextBox_DistributedLoads(ByVal txt As String, ByVal indColumn As Short, _
                                       ByVal indRow As Short, ByVal IsReadOnly As Boolean)

        ' A reused box only gets new text, and its IsReadOnly argument is ignored. Setting Text
        ' raises TextChanged, so the value passes through validation again.
        Dim ctrl As Control = CType(Me.tpanel_DistributedLoads.GetControlFromPosition(indColumn, indRow), Control)
        Dim txtbox As TextBox
        Dim mgn As Padding

        If IsNothing(ctrl) Then

            mgn.All = 0
            txtbox = New TextBox
            txtbox.Text = txt
            txtbox.TextAlign = HorizontalAlignment.Center
            txtbox.Dock = DockStyle.Fill
            txtbox.BorderStyle = BorderStyle.Fixed3D
            ' Read-only boxes are greyed and kept out of the tab order.
            If IsReadOnly Then
                txtbox.BackColor = SystemColors.Control
            Else
                txtbox.BackColor = SystemColors.Window
            End If
            txtbox.Margin = mgn
            txtbox.ReadOnly = IsReadOnly
            txtbox.TabStop = Not IsReadOnly
            AddHandler txtbox.Click, AddressOf tpanel_DistributedLoads_Click
            ' GotFocus is wired to the same handler as Click, so reaching a box with Tab also
            ' selects its row.
            AddHandler txtbox.GotFocus, AddressOf tpanel_DistributedLoads_Click
            AddHandler txtbox.TextChanged, AddressOf Gestion_DistributedLoads_TextChanged
            AddHandler txtbox.LostFocus, AddressOf Gestion_DistributedLoads_LostFocus
            AddHandler txtbox.KeyPress, AddressOf tpanel_DistributedLoads_KeyPress
            Me.tpanel_DistributedLoads.Controls.Add(CType(txtbox, Control), indColumn, indRow)
        Else
            ctrl.Text = txt
        End If

    End Sub

    ''' <summary>
    ''' Selectionner/Activer alors la ligne correspondante
    ''' </summary>
    ''' <param name="sender">Control</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub tpanel_DistributedLoads_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' indLoadCaseOld is synchronised here, which lets LostFocus and
        ' DistributedLoads_ShowValues act on the current load case.
        indLoadCaseOld = indLoadCaseEnCours

        ' The previous row is only deselected when one exists, because -1 means nothing is
        ' selected.
        If indDistributedEnCours > -1 Then
            DesactiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)
        End If

        Dim pos As TableLayoutPanelCellPosition = Me.tpanel_DistributedLoads.GetPositionFromControl(CType(sender, Control))
        ' The row selected is derived from the clicked control's grid row: row 2 gives index 1.
        indDistributedEnCours = pos.Row - 1
        ActiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)
        ' A click in a text box selects its text. A click on the label instead moves focus to the
        ' x1 box of that row, which enters this handler again through GotFocus.
        If pos.Column > 0 Then
            sender.SelectAll()
        Else
            tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
        End If

        ' The concentrated-load grid selection is cleared so that only the distributed grid keeps
        ' a highlighted row.
        DesactiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        btn_ConcentratedForces_Remove.Enabled = False
        Me.btn_DistributedForces_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3)
        Me.btn_DistributedForces_Remove.Enabled = True
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Créer une nouvelle charge distribuée
    ''' </summary>
    ''' <param name="sender">Control Button</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub btn_DistributedForces_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_Add.Click

        ' The new load is built from the arguments 0.0, 1.0, MyMember.Length and 1.0 in base
        ' units.
        Dim NewDistributedLoad As New cls_DistributedLoads(0.0#, 1.0#, MyMember.Length, 1.0#)

        DesactiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)
        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Add(NewDistributedLoad)
        ' The new item becomes the selected one, and its grid row is index+1.
        indDistributedEnCours = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count - 1

        AddDistributedLoads(indDistributedEnCours + 1)
        ' Focus goes to the x1 box of the new row, which also selects the row through GotFocus.
        tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
        ActiveCase(Me.tpanel_DistributedLoads, indDistributedEnCours)

        DesactiveCase(Me.tpanel_ConcentratedLoads, indConcentratedEnCours)
        btn_ConcentratedForces_Remove.Enabled = False
        Me.btn_DistributedForces_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3)
        Me.btn_DistributedForces_Remove.Enabled = True

        UpdateInternalForces()
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Supprimer une charge distribuée
    ''' </summary>
    ''' <param name="sender">Control Button</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub btn_DistributedForces_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_Remove.Click

        Dim ind As Integer

        frm_MsgBoxYesNo.Text = Me.Text
        ' The confirmation text uses the 1-based number of the selected distributed load.
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " " & DistributedLoadsText & " " & CStr(indDistributedEnCours + 1) & " ?"
        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            'Suppression des controles
            For ind = 0 To 4
                ' As with concentrated loads, this clears the last grid row (columns 0 to 4)
                ' before the list shrinks, and the rebuild refills the rest.
                Dim ctrlRemoved As Control = Me.tpanel_DistributedLoads.GetControlFromPosition(ind, MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count)
                Me.tpanel_DistributedLoads.Controls.Remove(ctrlRemoved)
                If ctrlRemoved IsNot Nothing Then ctrlRemoved.Dispose()
            Next

            'Suppression de l'objet
            If indDistributedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.RemoveAt(indDistributedEnCours)
                indDistributedEnCours = -1
                Me.btn_DistributedForces_Remove.Enabled = False
            End If

            'Ré_Initialisation et ajustement des données
            booRemove = True
            InitialiseDistributedLoads()
            booRemove = False
            Me.btn_DistributedForces_Add.Focus()

            UpdateInternalForces()
            pic_Loads.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Modification des valeurs de l'objet MyMember.LoadCase.DistributedLoads()
    ''' </summary>
    ''' <param name="sender">Control ayant changé une valeur</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub Gestion_DistributedLoads_TextChanged(ByVal sender As Object, _
                            ByVal e As System.EventArgs)

        Dim result As Integer
        Dim bError As Boolean = False
        Dim VALEUR As Double
        Dim LimSup As Double
        Dim LimInf As Double = 0.0#
        Dim OK_EntiersPositifs As Boolean

        ' The bound is the member length converted to the display unit, and it applies only to the
        ' positions.
        LimSup = MyMember.Length * kLengthUnits(indLengthUnit)
        Dim pos As TableLayoutPanelCellPosition = Me.tpanel_DistributedLoads.GetPositionFromControl(CType(sender, Control))
        ' Only x1 (column 1) and x2 (column 3) are range-checked against 0 and the member length.
        ' The intensities q1 and q2 are only checked as numbers, and this handler does not compare
        ' x1 with x2.
        OK_EntiersPositifs = (pos.Column = 1) Or (pos.Column = 3)
        result = ValideSaisieTextBox(sender.Text, OK_EntiersPositifs, True, LimInf, OK_EntiersPositifs, True, LimSup, False, VALEUR)

        If result Then
            sender.ForeColor = ColorError
            Select Case pos.Column

                Case 1
                    GestionErreurTextBox(CType(sender, TextBox), _
                                              Me.err_LoadCases, _
                                              CSng(LimInf), True, True, CSng(LimSup), True, True, _
                                              kLengthUnits(indLengthUnit), _
                                              bError, "x1", _
                                              BlocError("ERRVALEUR"), _
                                              BlocError("ERRVALNUM"), _
                                              BlocError("ERRVALHLIM"))

                Case 2
                    GestionErreurTextBox(CType(sender, TextBox), _
                                             Me.err_LoadCases, _
                                             0.0!, False, False, 0.0!, False, False, _
                                             kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), _
                                             bError, "q1", _
                                             BlocError("ERRVALEUR"), _
                                             BlocError("ERRVALNUM"), _
                                             BlocError("ERRVALHLIM"))

                Case 3
                    GestionErreurTextBox(CType(sender, TextBox), _
                                              Me.err_LoadCases, _
                                              CSng(LimInf), True, True, CSng(LimSup), True, True, _
                                              kLengthUnits(indLengthUnit), _
                                              bError, "x2", _
                                              BlocError("ERRVALEUR"), _
                                              BlocError("ERRVALNUM"), _
                                              BlocError("ERRVALHLIM"))

                Case 4
                    GestionErreurTextBox(CType(sender, TextBox), _
                                             Me.err_LoadCases, _
                                             0.0!, False, False, 0.0!, False, False, _
                                             kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit), _
                                             bError, "q2", _
                                             BlocError("ERRVALEUR"), _
                                             BlocError("ERRVALNUM"), _
                                             BlocError("ERRVALHLIM"))

            End Select
            ' The box is flagged so that losing focus keeps the invalid text visible.
            sender.Tag = "ERROR"

            Me.btn_OK.Enabled = False
            Exit Sub
        Else

            Select Case pos.Column
                Case 1
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(pos.Row - 1).x1 = VALEUR / kLengthUnits(indLengthUnit)
                Case 2
                    ' The intensity is stored in base units by dividing by the same ratio: with a
                    ' ratio of 10, an entry of 50 stores q1 = 5.
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(pos.Row - 1).q1 = VALEUR / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))
                Case 3
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(pos.Row - 1).x2 = VALEUR / kLengthUnits(indLengthUnit)
                Case 4
                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(pos.Row - 1).q2 = VALEUR / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit))
            End Select

            sender.ForeColor = ColorOK
            Me.err_LoadCases.SetError(CType(sender, Control), String.Empty)
            sender.Tag = String.Empty

        End If

        ' OK is only re-enabled when CheckDataAllOK accepts all inputs.
        Me.btn_OK.Enabled = CheckDataAllOK()

        UpdateInternalForces()
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Afficher les valeurs dans la bonne unité
    ''' </summary>
    Private Sub DistributedLoads_ShowValues(ByVal sender As Object)

        Dim pos As TableLayoutPanelCellPosition = Me.tpanel_DistributedLoads.GetPositionFromControl(CType(sender, Control))
        Select Case pos.Column
            Case 1
                ' This reads from indLoadCaseOld, not indLoadCaseEnCours. The click handler sets
                ' the two to the same value, and LostFocus only calls here when they match.
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(pos.Row - 1).x1, Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(pos.Row - 1).q1, Enum_TypeOfVariable.LineForce, False)
            Case 3
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(pos.Row - 1).x2, Enum_TypeOfVariable.Length, False)
            Case 4
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseOld).DistributedLoads(pos.Row - 1).q2, Enum_TypeOfVariable.LineForce, False)
        End Select

    End Sub

    ''' <summary>
    ''' Réafficher une valeur correcte sur une saisie erronnée lorsque le
    ''' contrôle perd le Focus
    ''' </summary>
    ''' <param name="sender">Control ayant changé une valeur</param>
    ''' <param name="e">Argument EventArgs</param>
    Private Sub Gestion_DistributedLoads_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Both conditions are evaluated because And does not short-circuit; the box is refreshed
        ' only when it is valid and the load case is unchanged.
        If sender.Tag = String.Empty And indLoadCaseOld = indLoadCaseEnCours Then
            DistributedLoads_ShowValues(sender)
        End If
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Réafficher la valeur dans la bonne unité lorsque la touche Entrée
    ''' est pressée
    ''' </summary>
    Private Sub tpanel_DistributedLoads_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Char = e.KeyChar

        Select Case key
            Case ChrW(Keys.Return)
                ' Enter reformats the box from the stored value even after an invalid entry, and
                ' the new text is revalidated through TextChanged.
                DistributedLoads_ShowValues(sender)
                sender.SelectAll()
                pic_Loads.Invalidate()
        End Select

    End Sub

#End Region

#Region "Gestion des Charges Distribuées 'zz'"

    ''' <summary>
    ''' Mise à jour des valeurs dans Forms Loads
    ''' </summary>
    Private Sub InitialiseDistributedLoads_zz()

        Dim ind As Integer, indCol As Integer

        ' The zz grid is cleared over the same 3 × 6 cell area before it is rebuilt from
        ' DistributedLoads_zz.
        For ind = 1 To 3
            For indCol = 0 To 5
                Dim ctlRemoved As Control = Me.tpanel_DistributedLoads_zz.GetControlFromPosition(indCol, ind)
                Me.tpanel_DistributedLoads_zz.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next
        Next
        For ind = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count
            AddDistributedLoads_zz(ind)
        Next
        ' Like the plain grid, the zz list is capped at three loads.
        Me.btn_DistributedForces_zz_Add.Enabled = (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count < 3)
        ' The selection index is the one shared with the plain distributed grid, so rebuilding the
        ' zz grid also clears that selection.
        indDistributedEnCours = -1
        Me.btn_DistributedForces_zz_Remove.Enabled = False

    End Sub

#End Region

End Class
