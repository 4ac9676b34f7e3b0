Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"

#End Region


#Region "Gestion des charges ponctuelles - Axe h"


    ''' <summary>
    ''' Fills a cell of the point load table. When the cell is empty, a new text box is created and
    ''' wired; otherwise only the text of the existing control is replaced. Handlers are therefore
    ''' attached once per control and a refresh never duplicates them.
    ''' </summary>
    Private Sub Add_TextBox_ConcentratedLoads_zz(ByVal txt As String, ByVal indColumn As Int16, ByVal indRow As Int16, ByVal IsReadOnly As Boolean)

        Dim MyCtrl As Control = tpanel_ConcentratedLoads_zz.GetControlFromPosition(indColumn, indRow)

        Dim MyMargins As Padding

        If IsNothing(MyCtrl) Then

            MyMargins.All = 0

            Dim MyText As New TextBox
            ' The text is set before the handlers are attached, so filling a new box does not run
            ' the TextChanged validation. Replacing the text of an existing box does run it.
            MyText.Text = txt
            MyText.TextAlign = HorizontalAlignment.Center
            MyText.Dock = DockStyle.Fill
            MyText.BorderStyle = BorderStyle.Fixed3D

            If IsReadOnly = True Then
                MyText.BackColor = System.Drawing.SystemColors.Control
            Else
                MyText.BackColor = System.Drawing.SystemColors.Window
            End If

            MyText.Margin = MyMargins
            MyText.ReadOnly = IsReadOnly
            ' Read-only boxes are skipped by Tab, so the keyboard only visits editable values.
            MyText.TabStop = Not IsReadOnly
            AddHandler MyText.Click, AddressOf Me.tpanel_ConcentratedLoads_zz_Click
            ' Click and GotFocus share one handler, so tabbing into a cell selects its row just as
            ' a mouse click does.
            AddHandler MyText.GotFocus, AddressOf Me.tpanel_ConcentratedLoads_zz_Click
            AddHandler MyText.TextChanged, AddressOf Me.Gestion_ConcentratedLoads_zz_TextChanged
            AddHandler MyText.LostFocus, AddressOf Me.Gestion_ConcentratedLoads_zz_LostFocus
            AddHandler MyText.KeyPress, AddressOf Me.tpanel_ConcentratedLoads_zz_KeyPress

            tpanel_ConcentratedLoads_zz.Controls.Add(MyText, indColumn, indRow)

        Else
            ' Reached when the row already exists, for example when the table is refreshed after a
            ' removal. The TextChanged handler then re-parses the new text and writes it back to
            ' the load.
            MyCtrl.Text = txt
        End If

    End Sub

    ''' <summary>
    ''' Same create-or-update pattern as the text box helper, used for the row number label in
    ''' column 0. Only Click is wired, and that handler moves the focus on to column 1.
    ''' </summary>
    Private Sub Add_Label_ConcentratedLoads_zz(ByVal txt As String, ByVal indColumn As Int16, ByVal indRow As Int16)

        Dim MyCtrl As Control = tpanel_ConcentratedLoads_zz.GetControlFromPosition(indColumn, indRow)

        Dim MyMargins As Padding

        If IsNothing(MyCtrl) Then

            MyMargins.All = 0

            Dim MyText As New Label
            MyText.Text = txt
            MyText.TextAlign = ContentAlignment.MiddleCenter
            MyText.Dock = DockStyle.Fill
            MyText.BorderStyle = BorderStyle.Fixed3D
            MyText.BackColor = System.Drawing.SystemColors.ControlLight
            MyText.Margin = MyMargins

            AddHandler MyText.Click, AddressOf Me.tpanel_ConcentratedLoads_zz_Click

            tpanel_ConcentratedLoads_zz.Controls.Add(MyText, indColumn, indRow)

        Else
            MyCtrl.Text = txt
            MyCtrl.BackColor = System.Drawing.SystemColors.ControlLight
        End If

    End Sub

    ''' <summary>
    ''' Builds or refreshes table row indRow from load indRow - 1 of the current case. It adds the
    ''' row number label, then x and F converted to the display units, each with its error state
    ''' prepared on err_LoadCases.
    ''' </summary>
    Private Sub AddConcentratedLoads_zz(ByVal indRow As Integer)


        ' The integer row number becomes the label text through implicit conversion, so row 2
        ' shows "2".
        Add_Label_ConcentratedLoads_zz(indRow, 0, CShort(indRow))

        Add_TextBox_ConcentratedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indRow - 1).x, Enum_TypeOfVariable.Length, False), 1, CShort(indRow), False)
        PrepareErreurTextBox(err_LoadCases, tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indRow), False)

        Add_TextBox_ConcentratedLoads_zz(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indRow - 1).F, Enum_TypeOfVariable.Force, False), 2, CShort(indRow), False)
        PrepareErreurTextBox(err_LoadCases, tpanel_ConcentratedLoads_zz.GetControlFromPosition(2, indRow), False)

    End Sub

    ''' <summary>
    ''' Selects the row of the clicked or focused control. Only one row across the point and spread
    ''' tables is marked: the previous point load row is unmarked first, then the spread table's
    ''' selection is unmarked and its Remove button disabled.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_zz_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        indLoadCaseOld = indLoadCaseEnCours

        Dim MyCell As TableLayoutPanelCellPosition = tpanel_ConcentratedLoads_zz.GetPositionFromControl(sender)

        ' Traite la ligne précédente sélectionnée
        If indConcentratedEnCours > -1 Then DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        ' Row 0 is the header row, so clicking row 3 selects load index 2.
        indConcentratedEnCours = MyCell.Row - 1

        ' Traite la ligne cliquée
        ActiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        If MyCell.Column > 0 Then
            ' Late-bound call. A value cell gets its whole text selected, so typing replaces it.
            sender.SelectAll()
        Else
            ' A click on the label in column 0 moves focus to the x box of the same row. That
            ' raises GotFocus, which runs this handler again for column 1 and selects the text
            ' there.
            tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
        End If

        DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
        btn_DistributedForces_zz_Remove.Enabled = False

        ' Point loads are capped at six per case, and the Add button stays disabled while the list
        ' holds six.
        btn_ConcentatedForces_zz_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count < 6
        btn_ConcentratedForces_zz_Remove.Enabled = True

        ' Actualise le graphique
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Appends a default point load to the current case, gives it a new table row, selects that row
    ''' and recalculates. The load is built from 1 and half the member length, so for a length of 6
    ''' the second argument is 3.
    ''' </summary>
    Private Sub btn_ConcentratedForces_zz_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConcentatedForces_zz_Add.Click

        Dim NewConcentratedLoads As New cls_ConcentratedLoads(1, MyMember.Length / 2)

        ' Désactive la ligne sélectionnée
        DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        ' Ajout de la nouvelle charge à la liste de la structure
        MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Add(NewConcentratedLoads)

        ' Maj des champs 
        indConcentratedEnCours = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count - 1

        ' Ajout des zones de texte
        AddConcentratedLoads_zz(indConcentratedEnCours + 1)

        btn_ConcentatedForces_zz_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count < 6
        ' Focusing the new x box raises GotFocus, so the row selection handler runs as well.
        tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()

        ' Active la charge sélectionnée
        ActiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)

        ' Désactive la ligne sélectionnée dans la distributed load
        DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
        btn_DistributedForces_zz_Remove.Enabled = False

        btn_ConcentratedForces_zz_Remove.Enabled = True

        ' Actualise le calcul des efforts internes
        UpdateInternalForces()

        ' Actualise le graphique
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the selected point load and refreshes the table from the
    ''' remaining loads.
    ''' </summary>
    Private Sub btn_ConcentratedForces_zz_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConcentratedForces_zz_Remove.Click

        frm_MsgBoxYesNo.Text = Me.Text
        With frm_MsgBoxYesNo.lbl_Msgbox_Question
            ' The number shown is the 1-based row number, so selected index 1 is asked about as
            ' load 2.
            .Text = MessageRemoveText & " " & ConcentratedLoadsText & " " & CStr(indConcentratedEnCours + 1) & " ?"
        End With

        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            ' Deletes the three controls of the last row before the list shrinks. With three
            ' loads, row 3 goes, and the re-initialisation then rewrites rows 1 and 2 from the
            ' loads left. The removed load's values therefore vanish even when it was not the last
            ' row.
            For i As Integer = 0 To 2
                Dim MyCtrl As Control = tpanel_ConcentratedLoads_zz.GetControlFromPosition(i, MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count)
                tpanel_ConcentratedLoads_zz.Controls.Remove(MyCtrl)
                If MyCtrl IsNot Nothing Then MyCtrl.Dispose()
            Next

            ' Guards RemoveAt against the -1 "no selection" value. The selection is then cleared
            ' because the indices of the loads after the removed one have shifted by one.
            If indConcentratedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.RemoveAt(indConcentratedEnCours)
                indConcentratedEnCours = -1
                btn_ConcentratedForces_zz_Remove.Enabled = False
            End If

            booRemove = True
            InitialiseConcentratedLoads_zz()
            booRemove = False
            btn_ConcentatedForces_zz_Add.Focus()

            ' Actualise le calcul des efforts internes
            UpdateInternalForces()

            ' Update sketch
            pic_Loads.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Validates an edited point load cell. Accepted text is stored in the load in internal units
    ''' and the forces are recalculated. Rejected text stays in the box in the error colour, and the
    ''' stored value keeps its last accepted value.
    ''' </summary>
    Private Sub Gestion_ConcentratedLoads_zz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _ErrorProvider As Boolean = False

        Dim IsColumn1 As Boolean
        Dim MyCell As TableLayoutPanelCellPosition
        Dim MyVariable As Double
        Dim MyValue As Double = 0
        Dim MyMaxValue As Double

        ' Member length converted to the display length unit, used as the upper bound for x. With
        ' a factor of 1000, a length of 5 allows values up to 5000.
        MyMaxValue = MyMember.Length * kLengthUnits(indLengthUnit)

        MyCell = tpanel_ConcentratedLoads_zz.GetPositionFromControl(sender)
        ' Only column 1 (x) is range-checked. Column 2 (F) is validated as a number with no
        ' bounds.
        IsColumn1 = (MyCell.Column = 1)

        ' ValideSaisieTextBox returns True when the entry is rejected, so this branch handles
        ' errors and the Else branch handles accepted values. MyVariable receives the parsed
        ' number.
        If ValideSaisieTextBox(Sender.Text, IsColumn1, True, MyValue, IsColumn1, True, MyMaxValue, False, MyVariable) Then

            ' Positionne la couleur rouge
            Sender.ForeColor = ColorError

            Select Case MyCell.Column

                Case 1
                    GestionErreurTextBox(CType(sender, TextBox), err_LoadCases, CSng(MyValue), True, _
                                                                 True, CSng(MyMaxValue), True, _
                                                                True, _
                                                                  kLengthUnits(indLengthUnit), _
                                        _ErrorProvider, "x", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

                Case 2
                    GestionErreurTextBox(CType(sender, TextBox), err_LoadCases, 0, False, _
                                                                False, 0, False, _
                                                               False, _
                                                                 kForceUnits(indForceUnit), _
                                        _ErrorProvider, "F", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

            End Select

            ' Positionne la propriété Tag à ERROR (pour empecher le LostFocus d'agir)
            Sender.Tag = "ERROR"

            ' Interdit au bouton OK d'etre actif
            btn_OK.Enabled = False

        Else

            Select Case MyCell.Column

                Case 1
                    ' Divides by the length factor to go back to internal units. With a factor of
                    ' 1000, typing 2500 stores x = 2.5.
                    MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(MyCell.Row - 1).x = MyVariable / kLengthUnits(indLengthUnit)

                Case 2
                    ' Force values are converted back with the force factor in the same way.
                    MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(MyCell.Row - 1).F = MyVariable / kForceUnits(indForceUnit)

            End Select

            ' Positionne la couleur noire
            Sender.ForeColor = ColorOK

            ' Pas de message d'erreur
            err_LoadCases.SetError(Sender, String.Empty)

            ' Positionne la propriété Tag à vide
            Sender.Tag = String.Empty

            ' Positionne le bouton OK sur CheckDataAllOK si la saisie correspond au format
            btn_OK.Enabled = CheckDataAllOK()

            ' Actualise le calcul des efforts internes
            UpdateInternalForces()

            ' Update sketch
            pic_Loads.Invalidate()

        End If

    End Sub

#Region "LostFocus, ValueChanged et KeyPress pour ConcentratedLoads_zz"

    ''' <summary>
    ''' Rewrites a point load cell from the stored value, formatted in the current unit, replacing
    ''' whatever was typed. Because the text changes, the TextChanged validation runs again on the
    ''' formatted value.
    ''' </summary>
    Private Sub ConcentratedLoads_zz_ShowValues(ByVal sender As Object)


        Dim MyCell As TableLayoutPanelCellPosition = tpanel_ConcentratedLoads_zz.GetPositionFromControl(sender)

        Select Case MyCell.Column
            Case 1
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(MyCell.Row - 1).x, Enum_TypeOfVariable.Length, False)
            Case 2
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(MyCell.Row - 1).F, Enum_TypeOfVariable.Force, False)
        End Select

    End Sub

    Private Sub Gestion_ConcentratedLoads_zz_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Cells in error keep their text so the user sees what was wrong. Accepted cells are
        ' reformatted, but only if the load case has not changed since the row was selected,
        ' because ShowValues reads the row from the current case's list.
        If sender.Tag = String.Empty AndAlso indLoadCaseOld = indLoadCaseEnCours Then
            ConcentratedLoads_zz_ShowValues(sender)
        End If

        ' Update sketch
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' On Enter the cell is reformatted from the stored value even when its Tag is "ERROR". Enter
    ''' on rejected text therefore brings back the last accepted value and clears the error through
    ''' TextChanged.
    ''' </summary>
    Private Sub tpanel_ConcentratedLoads_zz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case e.KeyChar
            ' Keys.Enter has the value 13, the carriage return character that a Return key press
            ' delivers to KeyPress.
            Case Chr(Keys.Enter)

                ConcentratedLoads_zz_ShowValues(sender)

                ' Met le focus dans la valeur
                sender.SelectAll()

                ' Update sketch
                pic_Loads.Invalidate()

        End Select

    End Sub

#End Region

#End Region

#Region "Gestion des charges reparties - Axe h"

    ''' <summary>
    ''' Rebuilds the spread load table for the current case. All cells of rows 1 to 3 and columns 0
    ''' to 6 are removed first, then one row is created per load, so every control is new and wired
    ''' afresh. Finally the selection is cleared and Remove is disabled.
    ''' </summary>
    Private Sub InitialiseDistributedLoads()


        ' Row 0 is left alone so the headers survive. Three rows match the cap of three spread
        ' loads per case.
        For y As Integer = 1 To 3
            For x As Integer = 0 To 6
                Dim MyCtrl As Control = tpanel_DistributedLoads.GetControlFromPosition(x, y)
                tpanel_DistributedLoads.Controls.Remove(MyCtrl)
                If MyCtrl IsNot Nothing Then MyCtrl.Dispose()
            Next
        Next

        For i As Integer = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count
            AddDistributedLoads(i)
        Next

        btn_DistributedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3

        indDistributedEnCours = -1
        btn_DistributedForces_Remove.Enabled = False

    End Sub


    ''' <summary>
    ''' Builds row indRow from spread load indRow - 1: the label, x1 and x2 as lengths in columns 1
    ''' and 3, and q1 and q2 as line forces in columns 2 and 4, each with its error state prepared.
    ''' </summary>
    Private Sub AddDistributedLoads(ByVal indRow As Integer)

        Add_Label_DistributedLoads(indRow, 0, CShort(indRow))

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).x1, Enum_TypeOfVariable.Length, False), 1, CShort(indRow), False)
        PrepareErreurTextBox(err_LoadCases, tpanel_DistributedLoads.GetControlFromPosition(1, indRow), False)

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).q1, Enum_TypeOfVariable.LineForce, False), 2, CShort(indRow), False)
        PrepareErreurTextBox(err_LoadCases, tpanel_DistributedLoads.GetControlFromPosition(2, indRow), False)

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).x2, Enum_TypeOfVariable.Length, False), 3, CShort(indRow), False)
        PrepareErreurTextBox(err_LoadCases, tpanel_DistributedLoads.GetControlFromPosition(3, indRow), False)

        Add_TextBox_DistributedLoads(GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).q2, Enum_TypeOfVariable.LineForce, False), 4, CShort(indRow), False)
        PrepareErreurTextBox(err_LoadCases, tpanel_DistributedLoads.GetControlFromPosition(4, indRow), False)

        ' The application point combo in column 5 is only created for steel members whose bending
        ' axis is not zz. Otherwise that column stays empty.
        If MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.BendingAxis <> Enum_BendingAxis.zz Then

            Add_Combobox_DistributedLoads(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indRow - 1).LoadApplicationPoint, 5, CShort(indRow), False)
            
        End If

    End Sub

    Private Sub Add_Label_DistributedLoads(ByVal txt As String, ByVal indColumn As Int16, ByVal indRow As Int16)

        Dim MyCtrl As Control = tpanel_DistributedLoads.GetControlFromPosition(indColumn, indRow)

        Dim MyMargins As Padding

        If IsNothing(MyCtrl) Then

            MyMargins.All = 0

            Dim MyText As New Label
            MyText.Text = txt
            MyText.TextAlign = ContentAlignment.MiddleCenter
            MyText.Dock = DockStyle.Fill
            MyText.BorderStyle = BorderStyle.Fixed3D
            MyText.BackColor = System.Drawing.SystemColors.ControlLight
            MyText.Margin = MyMargins

            AddHandler MyText.Click, AddressOf Me.tpanel_DistributedLoads_Click

            tpanel_DistributedLoads.Controls.Add(MyText, indColumn, indRow)

        Else
            MyCtrl.Text = txt
            MyCtrl.BackColor = System.Drawing.SystemColors.ControlLight
        End If

    End Sub

    ''' <summary>
    ''' Same create-or-update pattern as the point load text box, wired to the spread load handlers.
    ''' A new box gets its text before the handlers are attached; an existing one only has its text
    ''' replaced.
    ''' </summary>
    Private Sub Add_TextBox_DistributedLoads(ByVal txt As String, ByVal indColumn As Int16, ByVal indRow As Int16, ByVal IsReadOnly As Boolean)

        Dim MyCtrl As Control = tpanel_DistributedLoads.GetControlFromPosition(indColumn, indRow)

        Dim MyMargins As Padding

        If IsNothing(MyCtrl) Then

            MyMargins.All = 0

            Dim MyText As New TextBox
            MyText.Text = txt
            MyText.TextAlign = HorizontalAlignment.Center
            MyText.Dock = DockStyle.Fill
            MyText.BorderStyle = BorderStyle.Fixed3D

            If IsReadOnly = True Then
                MyText.BackColor = System.Drawing.SystemColors.Control
            Else
                MyText.BackColor = System.Drawing.SystemColors.Window
            End If

            MyText.Margin = MyMargins
            MyText.ReadOnly = IsReadOnly
            MyText.TabStop = Not IsReadOnly
            AddHandler MyText.Click, AddressOf Me.tpanel_DistributedLoads_Click
            AddHandler MyText.GotFocus, AddressOf Me.tpanel_DistributedLoads_Click
            AddHandler MyText.TextChanged, AddressOf Me.Gestion_DistributedLoads_TextChanged
            AddHandler MyText.LostFocus, AddressOf Me.Gestion_DistributedLoads_LostFocus
            AddHandler MyText.KeyPress, AddressOf Me.tpanel_DistributedLoads_KeyPress

            tpanel_DistributedLoads.Controls.Add(MyText, indColumn, indRow)

        Else
            MyCtrl.Text = txt
        End If

    End Sub

    ''' <summary>
    ''' Puts an application point combo box in a cell. Unlike the text box helpers, it does nothing
    ''' when the cell is already occupied.
    ''' </summary>
    Private Sub Add_Combobox_DistributedLoads(ByVal LoadApplicationPoint As enu_LoadApplicationPoint, ByVal indColumn As Int16, ByVal indRow As Int16, ByVal IsReadOnly As Boolean)

        Dim MyCtrl As Control = tpanel_DistributedLoads.GetControlFromPosition(indColumn, indRow)

        Dim MyMargins As Padding

        If IsNothing(MyCtrl) Then

            MyMargins.All = 0

            Dim MyComboBox As New ComboBox
            MyComboBox.Dock = DockStyle.Fill
            ' DropDownList lets the user pick only one of the three listed entries and type
            ' nothing else.
            MyComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            MyComboBox.Margin = MyMargins

            MyComboBox.Enabled = Not IsReadOnly
            MyComboBox.TabStop = Not IsReadOnly

            MyComboBox.Items.Clear()
            MyComboBox.Items.Add(str_PTop)
            MyComboBox.Items.Add(str_PG)
            MyComboBox.Items.Add(str_PBottom)

            ' The enumeration value is used directly as the item index. It is set before the
            ' handlers are attached and before the box is in the panel, so this initial selection
            ' does not reach cmb_DistributedLoads_SelectedIndexChanged, which needs the box's cell
            ' position.
            MyComboBox.SelectedIndex = LoadApplicationPoint

            AddHandler MyComboBox.DropDown, AddressOf Me.cmb_DistributedLoads_DropDown
            AddHandler MyComboBox.SelectedIndexChanged, AddressOf Me.cmb_DistributedLoads_SelectedIndexChanged

            tpanel_DistributedLoads.Controls.Add(MyComboBox, indColumn, indRow)

        End If

    End Sub

    ''' <summary>
    ''' Selects the spread load row of the clicked or focused control, unmarking the previous spread
    ''' row and the point load table's selection so only one load is marked. A click on the label
    ''' moves focus to column 1, which re-enters this handler through GotFocus.
    ''' </summary>
    Private Sub tpanel_DistributedLoads_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        indLoadCaseOld = indLoadCaseEnCours

        ' Traite la ligne précédente sélectionnée
        If indDistributedEnCours > -1 Then DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        ' Traite la ligne cliquée
        Dim CellText As TableLayoutPanelCellPosition = tpanel_DistributedLoads.GetPositionFromControl(sender)
        indDistributedEnCours = CellText.Row - 1

        ActiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        If CellText.Column > 0 Then
            sender.SelectAll()
        Else
            tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
        End If

        DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        btn_ConcentratedForces_Remove.Enabled = False

        btn_DistributedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3
        btn_DistributedForces_Remove.Enabled = True

        ' Actualise le graphique
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Opening a combo's list selects its row the way a click does, but it neither moves focus nor
    ''' redraws the sketch.
    ''' </summary>
    Private Sub cmb_DistributedLoads_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)


        indLoadCaseOld = indLoadCaseEnCours

        ' Traite la ligne précédente sélectionnée
        If indDistributedEnCours > -1 Then DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        ' Traite la ligne cliquée
        Dim CellText As TableLayoutPanelCellPosition = tpanel_DistributedLoads.GetPositionFromControl(sender)
        indDistributedEnCours = CellText.Row - 1

        ActiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        btn_ConcentratedForces_Remove.Enabled = False

        btn_DistributedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3
        btn_DistributedForces_Remove.Enabled = True

    End Sub

    ''' <summary>
    ''' Appends a default spread load built from 0, 1, the member length and 1, gives it a table
    ''' row, selects it and recalculates. The Add button turns off once three loads exist.
    ''' </summary>
    Private Sub btn_DistributedForces_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_Add.Click

        Dim NewDistributedLoads As New cls_DistributedLoads(0, 1, MyMember.Length, 1)

        DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        ' Ajout de la nouvelle charge à la liste de la structure
        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Add(NewDistributedLoads)

        ' Maj des champs 
        indDistributedEnCours = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count - 1

        ' Ajout des zones de texte
        AddDistributedLoads(indDistributedEnCours + 1)


        ' Focusing the new x1 box also raises GotFocus, which runs the row selection handler.
        tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()

        ' Activates the current case
        ActiveCase(tpanel_DistributedLoads, indDistributedEnCours)

        DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        btn_ConcentratedForces_Remove.Enabled = False

        btn_DistributedForces_Add.Enabled = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count < 3
        btn_DistributedForces_Remove.Enabled = True

        ' Updates calculation of internal forces
        UpdateInternalForces()

        ' Updates sketch
        pic_Loads.Invalidate()

    End Sub

    ''' <summary>
    ''' Confirms, then deletes the selected spread load and lets InitialiseDistributedLoads rebuild
    ''' every row from the remaining loads. That call also resets the selection and the Remove
    ''' button.
    ''' </summary>
    Private Sub btn_DistributedForces_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DistributedForces_Remove.Click

        frm_MsgBoxYesNo.Text = Me.Text
        With frm_MsgBoxYesNo.lbl_Msgbox_Question
            .Text = MessageRemoveText & " " & DistributedLoadsText & " " & CStr(indDistributedEnCours + 1) & " ?"
        End With

        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            ' Removes the seven cells of the last row while the count still includes the deleted
            ' load. InitialiseDistributedLoads then clears rows 1 to 3 again before rebuilding.
            For i As Integer = 0 To 6
                Dim MyCtrl As Control = tpanel_DistributedLoads.GetControlFromPosition(i, MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count)
                tpanel_DistributedLoads.Controls.Remove(MyCtrl)
                If MyCtrl IsNot Nothing Then MyCtrl.Dispose()
            Next

            If indDistributedEnCours > -1 Then
                MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.RemoveAt(indDistributedEnCours)
                indDistributedEnCours = -1
                btn_DistributedForces_Remove.Enabled = False
            End If

            booRemove = True
            InitialiseDistributedLoads()
            booRemove = False

            btn_DistributedForces_Add.Focus()

            ' Updates calculation of internal forces
            UpdateInternalForces()

            ' Update sketch
            pic_Loads.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Writes the chosen application point back to the spread load on the combo's row, using the
    ''' item index cast to the enumeration.
    ''' </summary>
    Private Sub cmb_DistributedLoads_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim MyCell As TableLayoutPanelCellPosition = tpanel_DistributedLoads.GetPositionFromControl(sender)

        ' Updates application point      
        MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(MyCell.Row - 1).LoadApplicationPoint = CType(sender.SelectedIndex, enu_LoadApplicationPoint)

        ' Update sketch
        pic_Loads.Invalidate()


    End Sub


#End Region

End Class
