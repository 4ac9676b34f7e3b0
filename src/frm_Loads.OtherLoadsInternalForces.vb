Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region "Variables Membres"



#End Region

#Region "Variables propre à frm_Loads"

#End Region

    Private Sub txt_Others_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SurfaceLoad_zz_Load.TextChanged, txt_AxialForce_Force.TextChanged, txt_EndMoments_Left.TextChanged, txt_EndMoments_Right.TextChanged, txt_EndMoments_zz_Left.TextChanged, txt_EndMoments_zz_Right.TextChanged, txt_SurfaceLoad_Load.TextChanged
        ' Returns at once while lBuild is set, so Text assignments made while the form is being
        ' built do not write back into the load case or trigger recalculation.
        If lBuild = True Then Exit Sub

        Dim bValReturn As Boolean = False   'Si bValReturn = True, il y a une erreur de saisie

        'Validité de la saisie
        Dim dVal As Double
        ' A nonzero result means the text was rejected; otherwise dVal holds the parsed number,
        ' still expressed in the units currently shown.
        Dim iValidate As Int32 = ValideSaisieTextBox(sender.Text, False, False, 0, False, False, 0, False, dVal)

        If iValidate Then
            'Erreur de saisie
            sender.ForeColor = ColorError

            ' Chooses the unit factor and symbol for the error message by box: the force factor
            ' for F, force times length for moments, and force divided by length squared for
            ' surface loads, all with messages taken from BlocError.
            Select Case sender.Name
                Case txt_AxialForce_Force.Name
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit), bValReturn, "F", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case txt_EndMoments_Left.Name, txt_EndMoments_Right.Name, txt_EndMoments_zz_Left.Name, txt_EndMoments_zz_Right.Name
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit), bValReturn, "M", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                Case txt_SurfaceLoad_Load.Name, txt_SurfaceLoad_zz_Load.Name
                    GestionErreurTextBox(sender, err_LoadCases, 0, False, False, 0, False, False, kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit) ^ 2, bValReturn, "q", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
            End Select

            ' Tag "ERROR" marks the box as holding rejected text, so LostFocus leaves that text in
            ' place for correction instead of overwriting it with the stored value.
            sender.Tag = "ERROR"
            ' Returning before the model is written means a rejected entry never reaches the load
            ' case, and OK stays disabled until every box is valid again.
            btn_OK.Enabled = False
            Exit Sub
        End If

        ' Dividing by the unit factor turns the displayed value into internal units: with a force
        ' factor of 2 and a length factor of 10, an entered moment of 40 is stored as 40 / (2 ×
        ' 10) = 2, and an entered surface load of 40 is stored as 40 / (2 / 100) = 2000.
        Select Case sender.Name
            Case txt_AxialForce_Force.Name
                MyMember.LoadCases(indLoadCaseEnCours).AxialForce = dVal / kForceUnits(indForceUnit)
            Case txt_EndMoments_Left.Name
                ' Index 0 of EndMoments is the left end and index 1 the right end; EndMoments_zz
                ' uses the same order for the other axis.
                MyMember.LoadCases(indLoadCaseEnCours).EndMoments(0) = dVal / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))
            Case txt_EndMoments_Right.Name
                MyMember.LoadCases(indLoadCaseEnCours).EndMoments(1) = dVal / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))
            Case txt_SurfaceLoad_Load.Name
                MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad = dVal / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit) ^ 2)

            Case txt_EndMoments_zz_Left.Name
                MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(0) = dVal / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))
            Case txt_EndMoments_zz_Right.Name
                MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(1) = dVal / (kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit))
            Case txt_SurfaceLoad_zz_Load.Name
                MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad_zz = dVal / (kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit) ^ 2)
        End Select

        ' Clearing the colour, the ErrorProvider message and the Tag together undoes every mark
        ' that the error branch sets.
        sender.ForeColor = ColorOK
        err_LoadCases.SetError(CType(sender, Control), String.Empty)
        sender.Tag = String.Empty

        ' OK is re-enabled only when CheckDataAllOK finds no other entry in error, because a
        ' single valid box does not clear the others.
        btn_OK.Enabled = CheckDataAllOK()

        'Modifie l'affichage
        UpdateInternalForces()
        ' The extremes and Fmax/qmax are recomputed first, so the repaint that follows draws from
        ' the updated values.
        pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Reverse of the conversion in TextChanged: it reads the stored internal value for the box
    ''' named by sender and writes it back as text in the current units through GetStringInUnit.
    ''' </summary>
    Private Sub Others_ShowValues(ByVal sender As Object)
        'Affiche la valeure dans l'unité actuelle
        Select Case sender.Name
            Case txt_AxialForce_Force.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).AxialForce, Enum_TypeOfVariable.Force, False)
            Case txt_EndMoments_Left.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(0), Enum_TypeOfVariable.Moment, False)
            Case txt_EndMoments_Right.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(1), Enum_TypeOfVariable.Moment, False)
            Case txt_SurfaceLoad_Load.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad, Enum_TypeOfVariable.SurfaceForce, False)

            Case txt_EndMoments_zz_Left.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(0), Enum_TypeOfVariable.Moment, False)
            Case txt_EndMoments_zz_Right.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(1), Enum_TypeOfVariable.Moment, False)
            Case txt_SurfaceLoad_zz_Load.Name
                sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad_zz, Enum_TypeOfVariable.SurfaceForce, False)
        End Select
    End Sub

    Private Sub txt_Others_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_SurfaceLoad_zz_Load.GotFocus, txt_AxialForce_Force.GotFocus, txt_EndMoments_Left.GotFocus, txt_EndMoments_Right.GotFocus, txt_EndMoments_zz_Left.GotFocus, txt_EndMoments_zz_Right.GotFocus, txt_SurfaceLoad_Load.GotFocus
        ' Tab index 0 uses the first set of load tables and any other index uses the _zz tables.
        ' The highlighted concentrated and distributed rows are cleared before the repaint, so the
        ' drawing no longer marks a selected load once a plain value box has focus.
        If tab_BendingAxis.SelectedIndex = 0 Then
            DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)
        Else
            DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
        End If
        pic_Loads.Invalidate()
    End Sub

    Private Sub txt_Others_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_SurfaceLoad_zz_Load.LostFocus, txt_AxialForce_Force.LostFocus, txt_EndMoments_Left.LostFocus, txt_EndMoments_Right.LostFocus, txt_EndMoments_zz_Left.LostFocus, txt_EndMoments_zz_Right.LostFocus, txt_SurfaceLoad_Load.LostFocus

        ' Reformats the value only when the last entry was accepted, which normalises valid text
        ' to the stored value in the current units.
        If sender.Tag = String.Empty Then Others_ShowValues(sender)
    End Sub

    Private Sub txt_Others_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_SurfaceLoad_zz_Load.KeyPress, txt_AxialForce_Force.KeyPress, txt_EndMoments_Left.KeyPress, txt_EndMoments_Right.KeyPress, txt_EndMoments_zz_Left.KeyPress, txt_EndMoments_zz_Right.KeyPress, txt_SurfaceLoad_Load.KeyPress

        ' Enter reformats even when Tag is "ERROR", so rejected text is replaced by the last
        ' stored value, and the whole text is selected for retyping.
        If e.KeyChar = ControlChars.Cr Then
            Others_ShowValues(sender)
            sender.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Boite de dialogue de sélection multiple
    ''' </summary>
    ''' <param name="lst_Items"></param>
    Private Sub frm_MultipleSelection(ByVal lst_Items As List(Of String))
        ' tmp tracks the length of the longest item in characters and sets the list width at 6
        ' pixels per character: with 3 items whose longest has 20 characters, the list is 120 px
        ' wide and the dialog 137 px.
        Dim lstBox As New ListBox
        Dim tmp As Int32 = 0
        Dim j As Int32
        For j = 0 To lst_Items.Count - 1
            If tmp < lst_Items(j).Length Then tmp = lst_Items(j).Length
            lstBox.Items.Add(lst_Items(j))
        Next j

        lstBox.Left = 5 : lstBox.Top = 5
        ' Height fits every item with 10 px to spare, so the list needs no scroll bar.
        lstBox.Height = lstBox.ItemHeight * lst_Items.Count + 10
        lstBox.Width = tmp * 6
        AddHandler lstBox.DoubleClick, AddressOf MultipleSelection_DoubleClick

        ' With a single candidate the item is selected directly and no dialog is shown.
        If lst_Items.Count = 1 Then
            lstBox.SelectedIndex = 0
            MultipleSelection_SelectedItem(CStr(lstBox.SelectedItem))
        Else
            Dim frmSelection As Form = New Form
            frmSelection.Text = MultipleSelectionTitle
            frmSelection.MaximizeBox = False
            frmSelection.MinimizeBox = False
            frmSelection.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'Ajoute 30 pixels pour la largeur de la barre de titre
            frmSelection.Width = lstBox.Width + 17
            ' Height adds 30 px to the list height: with an ItemHeight of 13 and 3 items, the list
            ' is 49 px high and the dialog 79 px.
            frmSelection.Height = lstBox.Height + 30

            frmSelection.ShowInTaskbar = False
            frmSelection.StartPosition = FormStartPosition.Manual
            ' The dialog opens at the mouse cursor, next to where the user clicked in the drawing.
            frmSelection.Location = Windows.Forms.Cursor.Position()

            'Evènements pour fermer la form
            frmSelection.KeyPreview = True
            frmSelection.Controls.Add(lstBox)

            AddHandler frmSelection.KeyPress, AddressOf MultipleSelection_KeyPress
            ' Show is modeless, so this method returns at once and the choice arrives later
            ' through the double-click handler. MultipleSelectionDialog stays True until the next
            ' paint of pic_Loads resets it.
            frmSelection.Show()
            MultipleSelectionDialog = True
        End If
    End Sub

    ''' <summary>
    ''' The item text is split at its last space: the part before must equal ConcentratedLoadsText
    ''' to select a concentrated load, otherwise a distributed load is selected. The text after
    ''' the space is read as a 1-based number, so "&lt;ConcentratedLoadsText&gt; 3"
    ''' selects index 2.
    ''' </summary>
    Private Sub MultipleSelection_SelectedItem(ByVal txt As String)
        If tab_BendingAxis.SelectedIndex = 0 Then
            ' The previous selection is deactivated before its index is overwritten; otherwise its
            ' row would stay highlighted.
            DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)

            If txt.Substring(0, txt.LastIndexOf(" ")) = ConcentratedLoadsText Then
                indConcentratedEnCours = CInt(txt.Substring(txt.LastIndexOf(" ") + 1)) - 1
                ActiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
                ' The focused control sits in column 1, one row below the load index, so index 2
                ' focuses row 3 of the table.
                tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
            Else
                indDistributedEnCours = CInt(txt.Substring(txt.LastIndexOf(" ") + 1)) - 1
                ActiveCase(tpanel_DistributedLoads, indDistributedEnCours)
                tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
            End If
        Else
            DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)

            If txt.Substring(0, txt.LastIndexOf(" ")) = ConcentratedLoadsText Then
                indConcentratedEnCours = CInt(txt.Substring(txt.LastIndexOf(" ") + 1)) - 1
                ActiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
                tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
            Else
                indDistributedEnCours = CInt(txt.Substring(txt.LastIndexOf(" ") + 1)) - 1
                ActiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
                tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
            End If
        End If

        pic_Loads.Invalidate()
    End Sub

    Private Sub MultipleSelection_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MultipleSelection_SelectedItem(CStr(sender.SelectedItem))
        ' sender is the list box, and its Parent is the selection form created in
        ' frm_MultipleSelection, which closes once the choice has been applied.
        sender.Parent.Close()
    End Sub

    Private Sub MultipleSelection_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' sender is the selection form itself, because it receives the key through KeyPreview.
            sender.Close()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the current load case on the member: SectionsDefinition always runs first, then
    ''' the internal forces for the axis of the selected tab. The extremes and their positions are
    ''' copied into the result boxes, and Fmax and qmax are refreshed.
    ''' </summary>
    Private Sub UpdateInternalForces()
        'Calcul de la déformée & si axe = AxeXY : calcul des efforts internes
        With MyMember.LoadCases(indLoadCaseEnCours)
            Dim i As Int32

            .SectionsDefinition(MyMember)
            If tab_BendingAxis.SelectedIndex = 0 Then
                .InternalForces(MyMember)
            Else
                ' On the second tab, forces are recomputed only for a biaxially bent member; for
                ' any other bending axis, the boxes below show whatever the load case already
                ' holds.
                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                    ' With more than two lateral restraint sections, the 2D elastic analysis is
                    ' used; otherwise a simply supported calculation is done.
                    If MyMember.LateralRestraints.xSections.Count > 2 Then
                        Call ElasticAnalysis2D_zz(MyMember, MyMember.Section, MyMember.LoadCases(indLoadCaseEnCours), frm_MAIN.txt_TagAnalyse2D)
                    Else
                        ' The support type is switched only for the InternalForces_zz call and
                        ' then restored, so the member keeps its own support type for every later
                        ' calculation.
                        Dim Buf As Enum_TypeOfSupport = MyMember.TypeOfSupport
                        MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                        MyMember.LoadCases(indLoadCaseEnCours).InternalForces_zz(MyMember)
                        MyMember.TypeOfSupport = Buf
                    End If
                End If
            End If

            ' Values and positions of the selected tab's axis come from the load case in internal
            ' units and are shown in the current units.
            txt_Mmax.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .Mmax, .Mmax_zz), Enum_TypeOfVariable.Moment, False)
            txt_Mmin.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .Mmin, .Mmin_zz), Enum_TypeOfVariable.Moment, False)
            txt_Mmax_position.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .xMmax, .xMmax_zz), Enum_TypeOfVariable.Length, False)
            txt_Mmin_position.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .xMmin, .xMmin_zz), Enum_TypeOfVariable.Length, False)

            txt_Vmax.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .Vmax, .Vmax_zz), Enum_TypeOfVariable.Force, False)
            txt_Vmin.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .Vmin, .Vmin_zz), Enum_TypeOfVariable.Force, False)
            txt_Vmax_position.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .xVmax, .xVmax_zz), Enum_TypeOfVariable.Length, False)
            txt_Vmin_position.Text = GetStringInUnit(If(tab_BendingAxis.SelectedIndex = 0, .xVmin, .xVmin_zz), Enum_TypeOfVariable.Length, False)

            'Calcul les coordonnées utiles pour le dessin des diagrammes
            Fmax = Math.Abs(.AxialForce)
            For i = 0 To .ConcentratedLoads.Count - 1
                If Fmax < Math.Abs(.ConcentratedLoads(i).F) Then Fmax = Math.Abs(.ConcentratedLoads(i).F)
            Next i
            For i = 0 To .ConcentratedLoads_zz.Count - 1
                If Fmax < Math.Abs(.ConcentratedLoads_zz(i).F) Then Fmax = Math.Abs(.ConcentratedLoads_zz(i).F)
            Next i

            ' qmax starts from the larger absolute uniform load of the two axes and is raised by
            ' either end value, q1 or q2, of any distributed load on either axis.
            qmax = Math.Max(Math.Abs(.UniformLoad(MyMember)), Math.Abs(.UniformLoad_zz(MyMember)))
            For i = 0 To .DistributedLoads.Count - 1
                If qmax < Math.Abs(.DistributedLoads(i).q1) Then
                    qmax = Math.Abs(.DistributedLoads(i).q1)
                End If
                If qmax < Math.Abs(.DistributedLoads(i).q2) Then
                    qmax = Math.Abs(.DistributedLoads(i).q2)
                End If
            Next i
            For i = 0 To .DistributedLoads_zz.Count - 1
                If qmax < Math.Abs(.DistributedLoads_zz(i).q1) Then
                    qmax = Math.Abs(.DistributedLoads_zz(i).q1)
                End If
                If qmax < Math.Abs(.DistributedLoads_zz(i).q2) Then
                    qmax = Math.Abs(.DistributedLoads_zz(i).q2)
                End If
            Next i

        End With
    End Sub

    Private Sub pic_Loads_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Loads.Paint
        ' Any paint of the drawing resets the flag set when the selection dialog opened.
        MultipleSelectionDialog = False

        'Partie haute (dessin de la barre)
        MyMember.Draw(e.Graphics, MyParAff, pic_Loads.ClientRectangle.Width, pic_Loads.ClientRectangle.Height, _
                      indLoadCaseEnCours, True, True, True, True, _
                      -1, -1, -1, -1, -1, -1, 0, Enum_Windows.Loads, _
                      indConcentratedEnCours, indDistributedEnCours, _
                      btn_ShearForce_Active.Visible, btn_BendingMoment_Active.Visible, _
                      Me.txt_EndMoments_Left.Focused, Me.txt_EndMoments_Right.Focused, Me.txt_AxialForce_Force.Focused, Me.txt_SurfaceLoad_Load.Focused, _
                      str_Top, str_Bottom, _
                      ShowBendingAxis())

        ' hCotation is the height of "X" in MyFontCotation divided by MyParAff.CRed, and it is
        ' recomputed on every paint with the graphics actually used.
        hCotation = CSng(e.Graphics.MeasureString("X", MyFontCotation).Height / MyParAff.CRed)
    End Sub

    Private Sub Toolbar_Loads_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Toolbar_Loads.Paint
        ' Fills the whole toolbar with a horizontal gradient from white to the system ControlLight
        ' colour.
        Using MyBrush As New Drawing2D.LinearGradientBrush(Toolbar_Loads.ClientRectangle, Color.White, SystemColors.ControlLight, Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(MyBrush, 0, 0, Toolbar_Loads.Width, Toolbar_Loads.Height)
        End Using
    End Sub

#Region "Boutons Toolbar & Titre"
    ''' <summary>
    ''' Each diagram has a pair of buttons of which exactly one is visible. Clicking swaps them, and
    ''' the visibility of the Active button is the on/off state that the paint handler reads.
    ''' </summary>
    Private Sub btn_BendingMoment_Inactive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BendingMoment_Inactive.Click
        btn_BendingMoment_Inactive.Visible = False
        btn_BendingMoment_Active.Visible = True
        pic_Loads.Invalidate()
    End Sub
    Private Sub btn_BendingMoment_Active_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BendingMoment_Active.Click
        btn_BendingMoment_Inactive.Visible = True
        btn_BendingMoment_Active.Visible = False
        pic_Loads.Invalidate()
    End Sub
    Private Sub btn_ShearForce_Inactive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ShearForce_Inactive.Click
        btn_ShearForce_Inactive.Visible = False
        btn_ShearForce_Active.Visible = True
        pic_Loads.Invalidate()
    End Sub
    Private Sub btn_ShearForce_Active_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ShearForce_Active.Click
        btn_ShearForce_Inactive.Visible = True
        btn_ShearForce_Active.Visible = False
        pic_Loads.Invalidate()
    End Sub


#End Region
End Class
