' Handles the form's axial-force, end-moment and surface-load text boxes, the chooser for
' overlapping loads, the internal-force summary and the drawing of the member with its loads.
' Every branch that depends on tab_BendingAxis uses the plain members when tab 0 is selected and
' the _zz members otherwise. WhereIsTheMouse fills indLoadFound with labels made of a load-type
' text and a 1-based number. frm_MultipleSelection shows those labels, and
' MultipleSelection_SelectedItem parses the chosen one back into indConcentratedEnCours or
' indDistributedEnCours. Several handlers end by invalidating pic_Loads, whose Paint handler
' clears MultipleSelectionDialog and redraws MyMember using those indices, the focus of the text
' boxes and the visibility of the active diagram buttons.
Partial Public Class frm_Loads
  Inherits System.Windows.Forms.Form

#Region "Common declarations"

#End Region

#Region "Loads value display and management"

  ''' <summary>
  ''' Writes into the sender text box the matching value of the current load case, formatted by
  ''' GetStringInUnit with its variable type (force, moment or surface force). Boxes are matched by
  ''' Name, so a sender whose Name fits none of the cases is left unchanged.
  ''' </summary>
  Private Sub Others_ShowValues(ByVal sender As Object)
    Select Case sender.Name
      Case txt_AxialForce_Force.Name
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).AxialForce, Enum_TypeOfVariable.Force, False)
      Case txt_EndMoments_Left.Name
        ' Index 0 of EndMoments feeds the left box and index 1 the right box; the _zz pair below
        ' follows the same order.
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(0), Enum_TypeOfVariable.Moment, False)
      Case txt_EndMoments_Right.Name
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments(1), Enum_TypeOfVariable.Moment, False)
      Case txt_SurfaceLoad_Load.Name
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad, Enum_TypeOfVariable.SurfaceForce, False)

      ' The _zz boxes read the separate EndMoments_zz and SurfaceLoad_zz values of the same load
      ' case, while the axial force box is shared by both bending axes.
      Case txt_EndMoments_zz_Left.Name
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(0), Enum_TypeOfVariable.Moment, False)
      Case txt_EndMoments_zz_Right.Name
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).EndMoments_zz(1), Enum_TypeOfVariable.Moment, False)
      Case txt_SurfaceLoad_zz_Load.Name
        sender.Text = GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).SurfaceLoad_zz, Enum_TypeOfVariable.SurfaceForce, False)

    End Select
  End Sub

  ''' <summary>
  ''' Entering any of these boxes clears the row selection in the load tables of the axis shown,
  ''' then repaints. The Paint handler passes each box's Focused flag to Draw, so the drawing picks
  ''' up which box now has focus.
  ''' </summary>
  Private Sub txt_Others_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AxialForce_Force.GotFocus, _
                                                                                               txt_EndMoments_Left.GotFocus, _
                                                                                               txt_EndMoments_Right.GotFocus, _
                                                                                               txt_SurfaceLoad_Load.GotFocus, _
                                                                                               txt_EndMoments_zz_Left.GotFocus, _
                                                                                               txt_SurfaceLoad_zz_Load.GotFocus, _
                                                                                               txt_EndMoments_zz_Right.GotFocus
    If tab_BendingAxis.SelectedIndex = 0 Then
      ' The same two indices are passed for the plain panels here and for the _zz panels below.
      DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
      DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)
    Else
      DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
      DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
    End If
    pic_Loads.Invalidate()
  End Sub

  Private Sub txt_Others_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AxialForce_Force.LostFocus, _
                                                                                                txt_EndMoments_Left.LostFocus, _
                                                                                                txt_EndMoments_Right.LostFocus, _
                                                                                                txt_SurfaceLoad_Load.LostFocus, _
                                                                                                txt_EndMoments_zz_Left.LostFocus, _
                                                                                                txt_SurfaceLoad_zz_Load.LostFocus, _
                                                                                                txt_EndMoments_zz_Right.LostFocus
    ' On leaving a box, its text is rewritten from the stored value only when its Tag is the empty
    ' string; otherwise the typed text stays as it is.
    If sender.Tag = String.Empty Then
      Others_ShowValues(sender)
    End If
  End Sub

  Private Sub txt_Others_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AxialForce_Force.KeyPress, _
                                                                                                                     txt_EndMoments_Left.KeyPress, _
                                                                                                                     txt_EndMoments_Right.KeyPress, _
                                                                                                                     txt_SurfaceLoad_Load.KeyPress, _
                                                                                                                     txt_EndMoments_zz_Left.KeyPress, _
                                                                                                                     txt_SurfaceLoad_zz_Load.KeyPress, _
                                                                                                                     txt_EndMoments_zz_Right.KeyPress
    ' ChrW(13) is the Enter key: the box is refilled from the stored value and its whole text is
    ' selected, so the next keystroke replaces it.
    If e.KeyChar = ChrW(13) Then
      Others_ShowValues(sender)
      sender.SelectAll()
    End If
  End Sub

  ''' <summary>
  ''' Shows the labels found by WhereIsTheMouse so the user can pick one. With exactly one label it
  ''' is applied at once and no window opens. Otherwise a small fixed-size window opens at the
  ''' cursor holding a list box, and MultipleSelectionDialog stays True until the next paint of
  ''' pic_Loads clears it.
  ''' </summary>
  Private Sub frm_MultipleSelection(ByVal lst_Items As List(Of String))
    Dim lst As New ListBox
    Dim w As Integer = 0
    Dim frm_MultipleSelection As Form

    ' w ends as the length in characters of the longest label.
    For i = 0 To lst_Items.Count - 1
      If w < lst_Items(i).Length Then w = lst_Items(i).Length
      lst.Items.Add(lst_Items(i))
    Next

    lst.Left = 5
    lst.Top = 5
    ' Height fits every item plus 10 pixels, and width is 6 pixels per character of the longest
    ' label. For example, a 20-character label gives a 120-pixel list and a 137-pixel-wide window.
    lst.Height = lst.ItemHeight * lst_Items.Count + 10
    lst.Width = w * 6
    ' The handler is attached before the branch, but it only matters in the window case, because
    ' the single-item case never shows the list.
    AddHandler lst.DoubleClick, AddressOf MultipleSelection_DoubleClick

    If lst_Items.Count = 1 Then
      ' Selecting index 0 first lets SelectedItem return the only label, which goes straight to
      ' the selection routine.
      lst.SelectedIndex = 0
      MultipleSelection_SelectedItem(lst.SelectedItem)
    Else
      frm_MultipleSelection = New Form
      frm_MultipleSelection.Text = MultipleSelectionTitle
      frm_MultipleSelection.MaximizeBox = False
      frm_MultipleSelection.MinimizeBox = False
      frm_MultipleSelection.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
      frm_MultipleSelection.Width = lst.Width + 17
      frm_MultipleSelection.Height = lst.Height + 30

      frm_MultipleSelection.ShowInTaskbar = False
      ' A Manual start position is needed for Location to take effect, placing the window's
      ' top-left corner at the mouse pointer.
      frm_MultipleSelection.StartPosition = FormStartPosition.Manual
      frm_MultipleSelection.Location = System.Windows.Forms.Cursor.Position
      ' KeyPreview lets the window's KeyPress handler see Escape even while the list box has
      ' focus.
      frm_MultipleSelection.KeyPreview = True
      frm_MultipleSelection.Controls.Add(lst)
      AddHandler frm_MultipleSelection.KeyPress, AddressOf MultipleSelection_KeyPress
      ' Show is modeless, so this method returns at once and the choice arrives later through the
      ' double-click handler.
      frm_MultipleSelection.Show()

      MultipleSelectionDialog = True
    End If
  End Sub

  ''' <summary>
  ''' Turns a label of the form "type-text number" back into a row index. The part before the last
  ''' space picks concentrated loads when it equals ConcentratedLoadsText, and any other text is
  ''' taken as a distributed load. The number after the space minus one becomes the index: a
  ''' concentrated label ending in " 3" sets indConcentratedEnCours to 2, activates that row and
  ''' focuses the control in column 1, row 3 of the table.
  ''' </summary>
  Private Sub MultipleSelection_SelectedItem(ByVal txt As String)
    If tab_BendingAxis.SelectedIndex = 0 Then
      ' Old selections in both tables are cleared before the new index is assigned, so
      ' DesactiveCase still receives the previous indices.
      DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
      DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)

      If txt.Substring(0, txt.LastIndexOf(" ")) = ConcentratedLoadsText Then
        indConcentratedEnCours = CInt(txt.Substring(txt.LastIndexOf(" ") + 1)) - 1
        ActiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
        ' Table rows are offset by one from the load index, so load index 2 sits in row 3.
        tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Focus()
      Else
        indDistributedEnCours = CInt(txt.Substring(txt.LastIndexOf(" ") + 1)) - 1
        ActiveCase(tpanel_DistributedLoads, indDistributedEnCours)
        tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Focus()
      End If

    Else
      ' Same steps as above, applied to the _zz tables.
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
    ' Repaints so Draw receives the new indices.
    pic_Loads.Invalidate()
  End Sub

  Private Sub MultipleSelection_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ' sender is the list box, and its Parent is the popup window, which is closed only after the
    ' chosen label has been applied.
    MultipleSelection_SelectedItem(sender.SelectedItem)
    sender.Parent.Close()
  End Sub

  Private Sub MultipleSelection_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    ' ChrW(27) is Escape; closing here leaves the current selection unchanged.
    If e.KeyChar = ChrW(27) Then sender.Close()
  End Sub

  ''' <summary>
  ''' Recomputes the internal forces of the current load case for the axis shown and copies the
  ''' extrema and their positions into the result boxes. SectionsDefinition runs first on the same
  ''' load case. The M and V extrema and their x positions are read only after InternalForces or
  ''' InternalForces_zz has run, so both axes fill the same eight boxes.
  ''' </summary>
  Private Sub UpdateInternalForces()
    With MyMember.LoadCases(indLoadCaseEnCours)
      .SectionsDefinition(MyMember)
      If tab_BendingAxis.SelectedIndex = 0 Then
        .InternalForces(MyMember)
      Else
        .InternalForces_zz(MyMember)
      End If

      ' Moment extrema are formatted as moments and their positions as lengths; the shear extrema
      ' below are formatted as forces.
      txt_Mmax.Text = GetStringInUnit(.Mmax, Enum_TypeOfVariable.Moment, False)
      txt_Mmin.Text = GetStringInUnit(.Mmin, Enum_TypeOfVariable.Moment, False)
      txt_Mmax_position.Text = GetStringInUnit(.xMmax, Enum_TypeOfVariable.Length, False)
      txt_Mmin_position.Text = GetStringInUnit(.xMmin, Enum_TypeOfVariable.Length, False)

      txt_Vmax.Text = GetStringInUnit(.Vmax, Enum_TypeOfVariable.Force, False)
      txt_Vmin.Text = GetStringInUnit(.Vmin, Enum_TypeOfVariable.Force, False)
      txt_Vmax_position.Text = GetStringInUnit(.xVmax, Enum_TypeOfVariable.Length, False)
      txt_Vmin_position.Text = GetStringInUnit(.xVmin, Enum_TypeOfVariable.Length, False)
    End With
  End Sub

  ''' <summary>
  ''' Each repaint clears MultipleSelectionDialog. The two Draw calls differ only in the focus flags
  ''' of the end-moment and surface-load boxes, which come from the _zz boxes on the second tab, and
  ''' in the final Boolean, True for tab 0 and False otherwise.
  ''' </summary>
  Private Sub pic_Loads_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pic_Loads.Paint
    MultipleSelectionDialog = False
    If tab_BendingAxis.SelectedIndex = 0 Then
      With MyMember
        ' Section.Ht is passed here, the same height WhereIsTheMouse uses to build its hit bands.
        ' The Visible state of the two Active buttons is passed as the shear and moment toggles.
        .Draw(e.Graphics, MyParAff, _
              pic_Loads.ClientRectangle.Width, pic_Loads.ClientRectangle.Height, indLoadCaseEnCours, _
              True, True, True, True, -1, -1, -1, -1, -1, -1, MyMember.Section.Ht, Enum_Windows.Loads, indConcentratedEnCours, indDistributedEnCours, _
             btn_ShearForce_Active.Visible, btn_BendingMoment_Active.Visible, _
              txt_EndMoments_Left.Focused, txt_EndMoments_Right.Focused, txt_AxialForce_Force.Focused, txt_SurfaceLoad_Load.Focused, str_Top, str_Bottom, True)
      End With
    Else
      With MyMember
        .Draw(e.Graphics, MyParAff, _
              pic_Loads.ClientRectangle.Width, pic_Loads.ClientRectangle.Height, indLoadCaseEnCours, _
              True, True, True, True, -1, -1, -1, -1, -1, -1, MyMember.Section.Ht, Enum_Windows.Loads, indConcentratedEnCours, indDistributedEnCours, _
             btn_ShearForce_Active.Visible, btn_BendingMoment_Active.Visible, _
              txt_EndMoments_zz_Left.Focused, txt_EndMoments_zz_Right.Focused, txt_AxialForce_Force.Focused, txt_SurfaceLoad_zz_Load.Focused, str_Top, str_Bottom, False)
      End With
    End If
  End Sub

  Private Sub Toolbar_Loads_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Toolbar_Loads.Paint
    ' Fills the toolbar with a horizontal gradient from white to the system light control colour.
    ' A new brush is made on every paint, so it is disposed right after filling.
    Dim MyGradientBrush As New Drawing2D.LinearGradientBrush(Toolbar_Loads.ClientRectangle, Color.White, SystemColors.ControlLight, Drawing2D.LinearGradientMode.Horizontal)
    e.Graphics.FillRectangle(MyGradientBrush, 0, 0, Toolbar_Loads.Width, Toolbar_Loads.Height)
    MyGradientBrush.Dispose()
  End Sub

  ''' <summary>
  ''' Each diagram toggle is a pair of buttons with one visible at a time. Swapping them flips the
  ''' state read by the Paint handler, and Invalidate redraws with the new state.
  ''' </summary>
  Private Sub btn_BendingMoment_Inactive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_BendingMoment_Inactive.Click
    btn_BendingMoment_Inactive.Visible = False
    btn_BendingMoment_Active.Visible = True

    pic_Loads.Invalidate()
  End Sub

  Private Sub btn_BendingMoment_Active_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_BendingMoment_Active.Click
    btn_BendingMoment_Inactive.Visible = True
    btn_BendingMoment_Active.Visible = False

    pic_Loads.Invalidate()
  End Sub

  ''' <summary>
  ''' Same toggle for the shear diagram, read in Paint through btn_ShearForce_Active.Visible.
  ''' </summary>
  Private Sub btn_ShearForce_Inactive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ShearForce_Inactive.Click
    btn_ShearForce_Inactive.Visible = False
    btn_ShearForce_Active.Visible = True

    pic_Loads.Invalidate()
  End Sub

  Private Sub btn_ShearForce_Active_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ShearForce_Active.Click
    btn_ShearForce_Inactive.Visible = True
    btn_ShearForce_Active.Visible = False

    pic_Loads.Invalidate()
  End Sub

  ''' <summary>
  ''' Finds which loads of the current load case lie under the mouse, after converting the mouse
  ''' point with xLocal and yLocal. A load is hit when its x is within WidthAttract of the mouse and
  ''' the mouse y falls in a band set by the load's sign: between 2*Ht and 3*Ht for a positive
  ''' value, and between Ht and 2*Ht for a negative one. Hits go to indLoadFound as 1-based labels
  ''' in the format MultipleSelection_SelectedItem parses.
  ''' </summary>
  Private Sub WhereIsTheMouse(ByVal xMouse As Double, ByVal yMouse As Double)
    Dim Loc_xlocal = xLocal(MyParAff, xMouse)
    Dim Loc_ylocal = yLocal(MyParAff, yMouse)
    Dim IsLeftOk As Boolean
    Dim IsRightOk As Boolean
    Dim i, j As Integer

    ' Both lists are emptied first, so each call reports only the current mouse position.
    indLoadFound.Clear()
    indDistributedLeft.Clear()
    If tab_BendingAxis.SelectedIndex = 0 Then
      For i = 0 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count - 1
        ' Example: with WidthAttract 0.1, Ht 0.5 and a positive load at x = 2, a mouse at local
        ' (2.05, 1.2) is 0.05 away in x and inside the 1.0 to 1.5 band. ConcentratedLoadsText
        ' followed by " 1" is then added for i = 0.
        If Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(i).x - Loc_xlocal) <= WidthAttract Then
          ' The empty If and ElseIf bodies fall through to the Add below. A load whose value is
          ' zero, or a mouse outside the load's band, reaches Continue For and is skipped.
          If MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(i).F > 0 AndAlso Loc_ylocal >= 2 * MyMember.Section.Ht AndAlso Loc_ylocal <= 3 * MyMember.Section.Ht Then
          ElseIf MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(i).F < 0 AndAlso Loc_ylocal >= MyMember.Section.Ht AndAlso Loc_ylocal <= 2 * MyMember.Section.Ht Then
          Else
            Continue For
          End If
          indLoadFound.Add(ConcentratedLoadsText & " " & (i + 1))
        End If
      Next

      For j = 0 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count - 1
        ' Each end of a distributed load is tested on its own, x1 with the sign of q1 and x2 with
        ' the sign of q2.
        IsLeftOk = Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(j).x1 - Loc_xlocal) <= WidthAttract AndAlso ((MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(j).q1 > 0 AndAlso Loc_ylocal >= 2 * MyMember.Section.Ht AndAlso Loc_ylocal <= 3 * MyMember.Section.Ht) OrElse (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(j).q1 < 0 AndAlso Loc_ylocal >= MyMember.Section.Ht AndAlso Loc_ylocal <= 2 * MyMember.Section.Ht))
        IsRightOk = Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(j).x2 - Loc_xlocal) <= WidthAttract AndAlso ((MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(j).q2 > 0 AndAlso Loc_ylocal >= 2 * MyMember.Section.Ht AndAlso Loc_ylocal <= 3 * MyMember.Section.Ht) OrElse (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(j).q2 < 0 AndAlso Loc_ylocal >= MyMember.Section.Ht AndAlso Loc_ylocal <= 2 * MyMember.Section.Ht))

        ' indDistributedLeft records which loads were hit at their left end, while the label is
        ' added only once even when both ends match.
        If IsLeftOk Then indDistributedLeft.Add(j)
        If IsLeftOk OrElse IsRightOk Then indLoadFound.Add(DistributedLoadsText & " " & (j + 1))
      Next
    Else
      ' Same search over the _zz load lists, with the same bands and label texts.
      For i = 0 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count - 1
        If Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(i).x - Loc_xlocal) <= WidthAttract Then
          If MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(i).F > 0 AndAlso Loc_ylocal >= 2 * MyMember.Section.Ht AndAlso Loc_ylocal <= 3 * MyMember.Section.Ht Then
          ElseIf MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(i).F < 0 AndAlso Loc_ylocal >= MyMember.Section.Ht AndAlso Loc_ylocal <= 2 * MyMember.Section.Ht Then
          Else
            Continue For
          End If
          indLoadFound.Add(ConcentratedLoadsText & " " & (i + 1))
        End If
      Next

      For j = 0 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count - 1
        IsLeftOk = Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(j).x1 - Loc_xlocal) <= WidthAttract AndAlso ((MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(j).q1 > 0 AndAlso Loc_ylocal >= 2 * MyMember.Section.Ht AndAlso Loc_ylocal <= 3 * MyMember.Section.Ht) OrElse (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(j).q1 < 0 AndAlso Loc_ylocal >= MyMember.Section.Ht AndAlso Loc_ylocal <= 2 * MyMember.Section.Ht))
        IsRightOk = Math.Abs(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(j).x2 - Loc_xlocal) <= WidthAttract AndAlso ((MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(j).q2 > 0 AndAlso Loc_ylocal >= 2 * MyMember.Section.Ht AndAlso Loc_ylocal <= 3 * MyMember.Section.Ht) OrElse (MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(j).q2 < 0 AndAlso Loc_ylocal >= MyMember.Section.Ht AndAlso Loc_ylocal <= 2 * MyMember.Section.Ht))

        If IsLeftOk Then indDistributedLeft.Add(j)
        If IsLeftOk OrElse IsRightOk Then indLoadFound.Add(DistributedLoadsText & " " & (j + 1))
      Next

    End If
  End Sub

#End Region

End Class
