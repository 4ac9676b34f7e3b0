' Lets the user define square (SHS) and rectangular (RHS) hollow sections by their dimensions,
' keep them in the shared dictionary MyCatalogueDimensions keyed by label, and mirror those labels
' in one list box per shape. MySection is the working section for both shapes: RHS text boxes
' write into it on every valid edit, and the Add buttons store a new cls_Section built from it.
' Selecting a list item replaces MySection with a section built from the catalogue entry,
' refreshes the steel grid, properties and drawing, and sets control visibility. Validity of each
' RHS box is kept in its Tag, where an empty string means valid and "ERROR" means invalid.
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

#Region "Compute and show for Square Hollow section(SHS) from dimensions"

    ''' <summary>
    ''' Adds the current MySection to the catalogue under its label, unless that label is already a
    ''' key, in which case the str_Exist message is shown.
    ''' </summary>
    Private Sub btn_SHSDimensions_Add_Click(sender As System.Object, e As System.EventArgs) Handles btn_SHSDimensions_Add.Click

        Dim lExist As Boolean

        MySection.Gamme = "SHS"
        MySection.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions
        lExist = False
        ' Scans for an entry with the same label whose geometry also matches MySection; a match
        ' sets lExist and ends the scan.
        For Each kvp In MyCatalogueDimensions
            If kvp.Key = MySection.Etiquette Then
                If kvp.Value.IsTheSameGeometrySection(MySection) = True Then
                    lExist = True
                    Exit For
                End If
            End If
        Next

        ' The ContainsKey test blocks any existing label, even one whose geometry differs, so
        ' Dictionary.Add cannot fail on a duplicate key.
        If lExist = False AndAlso Not MyCatalogueDimensions.ContainsKey(MySection.Etiquette) Then
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))
            lst_SHSDimensions_Profiles.Items.Add(MySection.Etiquette)
            lst_SHSDimensions_Profiles.ClearSelected()
            ' Selecting the new last item raises SelectedIndexChanged, so ShowSHSDimensions runs
            ' and replaces MySection with a section built from the stored entry.
            lst_SHSDimensions_Profiles.SelectedIndex = lst_SHSDimensions_Profiles.Items.Count - 1

            ' Strength calibration visible or not regarding the chekbox value
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)
            ' Reduction curve visible or not regarding the chekbox value
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)

            ' OK is usable unless expert mode is on with an imposed fy, in which case txt_fy must
            ' carry no error tag.
            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)
            btn_SHSDimensions_Add.Enabled = True
        Else
            MsgBox(str_Exist, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Removes every selected label from both the catalogue and the list after a yes/no
    ''' confirmation, then reselects a nearby item.
    ''' </summary>
    Private Sub btn_SHSDimensions_Remove_Click(sender As System.Object, e As System.EventArgs) Handles btn_SHSDimensions_Remove.Click

        Dim ind As Integer

        If lst_SHSDimensions_Profiles.SelectedItems.Count > 0 Then
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon

            If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                ind = -1
                ' Walking the selection from last to first keeps the indices still to be visited
                ' valid while earlier items are removed; after the loop ind holds the lowest
                ' removed index.
                For i As Integer = lst_SHSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                    ind = lst_SHSDimensions_Profiles.SelectedIndices(i)
                    MyCatalogueDimensions.Remove(lst_SHSDimensions_Profiles.SelectedItems(i))
                    lst_SHSDimensions_Profiles.Items.RemoveAt(ind)
                Next

                ' Example: items A,B,C,D with B and C removed leaves ind = 1, so D, now at index
                ' 1, is selected; if the removed item was last, the new last item is chosen
                ' instead.
                If ind > -1 AndAlso lst_SHSDimensions_Profiles.Items.Count > ind Then
                    lst_SHSDimensions_Profiles.SelectedIndex = ind
                ElseIf lst_SHSDimensions_Profiles.Items.Count > 0 Then
                    lst_SHSDimensions_Profiles.SelectedIndex = lst_SHSDimensions_Profiles.Items.Count - 1
                End If

                ' OK also needs at least one profile left in the list.
                btn_OK.Enabled = lst_SHSDimensions_Profiles.Items.Count > 0 AndAlso _
                                 ((Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected SHS into MySection and updates the steel grid, properties, drawing and fy
    ''' controls; with no selection every detail control is hidden and OK is disabled.
    ''' </summary>
    Private Sub ShowSHSDimensions()
        If lst_SHSDimensions_Profiles.SelectedIndices.Count > 0 Then
            MySection.Gamme = "SHS"
            ' The label is set first because it is the key used to fetch the catalogue entry from
            ' which the new working section is built.
            MySection.Etiquette = lst_SHSDimensions_Profiles.SelectedItems(0)
            MySection.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions
            MySection = New cls_Section(MyCatalogueDimensions(MySection.Etiquette))
            MAJ_grid_Steel(HSSteelBase, MyCatalogueSHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, _
                           MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
            FillProperties()
            img_Profile.Invalidate()
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)
            ' Reduction curve visible or not regarding the chekbox value
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)

            grid_Properties.Visible = True
            img_Profile.Visible = True
            btn_SHSDimensions_Remove.Enabled = True

            ' The imposed-fy checkbox appears only in expert mode, and the fy entry controls only
            ' when that box is also checked.
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode And chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode And chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode And chk_FyImposed.Checked

            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)
        Else
            btn_OK.Enabled = False

            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            btn_SHSDimensions_Remove.Enabled = False

            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Every selection change, including the ones made by code in Add and Remove, reaches
    ''' ShowSHSDimensions.
    ''' </summary>
    Private Sub lst_SHSDimensions_Profiles_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_SHSDimensions_Profiles.SelectedIndexChanged
        ShowSHSDimensions()
    End Sub

#End Region

#Region "Compute and show for Rectangular Hollow section(RHS) from dimensions"

    ''' <summary>
    ''' Returns True only when all five RHS text boxes carry an empty Tag, i.e. none is marked
    ''' "ERROR".
    ''' </summary>
    Private Function CheckAllData_RHS() As Boolean
        Return Not ((txt_RHSDimensions_b.Tag <> String.Empty) OrElse (txt_RHSDimensions_h.Tag <> String.Empty) _
                    OrElse (txt_RHSDimensions_t.Tag <> String.Empty) OrElse (txt_RHSDimensions_Rint.Tag <> String.Empty) _
                    OrElse (txt_RHSDimensions_Rext.Tag <> String.Empty))
    End Function

    ''' <summary>
    ''' Validates the edited RHS box, copies its value into MySection when valid, and rebuilds the
    ''' label, properties and drawing.
    ''' </summary>
    Private Sub txt_RHSDimensions_TextChanged(sender As Object, e As System.EventArgs) Handles txt_RHSDimensions_b.TextChanged, _
                                    txt_RHSDimensions_h.TextChanged, txt_RHSDimensions_t.TextChanged, txt_RHSDimensions_Rint.TextChanged, _
                                    txt_RHSDimensions_Rext.TextChanged

        ' lTextBoxOK starts True; it is passed only to GestionErreurTextBox, which runs only after
        ' ValideSaisieTextBox returns a non-zero result.
        Dim lTextBoxOK As Boolean = True
        Dim dValueDouble As Double
        Select Case sender.Name

            Case txt_RHSDimensions_b.Name
                ' The upper limit is scaled by kLengthUnits(2) so the check is made in the unit
                ' the value was typed in; GestionErreurTextBox receives the unscaled limit and the
                ' factor separately.
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXB_RHS * kLengthUnits(2), False, dValueDouble) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXB_RHS, True, True, kLengthUnits(2), _
                                         lTextBoxOK, "b", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_RHSDimensions_h.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXH_RHS * kLengthUnits(2), False, dValueDouble) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXH_RHS, True, True, kLengthUnits(2), _
                                         lTextBoxOK, "h", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_RHSDimensions_t.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXT * kLengthUnits(2), False, dValueDouble) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXT, True, True, kLengthUnits(2), _
                                         lTextBoxOK, "t", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_RHSDimensions_Rint.Name
                ' The two radius boxes differ from b, h and t only in the third argument, passed
                ' as True here and to GestionErreurTextBox.
                If ValideSaisieTextBox(sender.Text, True, True, 0, True, True, Limits.MAXR * kLengthUnits(2), False, dValueDouble) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, True, Limits.MAXR, True, True, kLengthUnits(2), _
                                         lTextBoxOK, "Rint", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_RHSDimensions_Rext.Name
                If ValideSaisieTextBox(sender.Text, True, True, 0, True, True, Limits.MAXR * kLengthUnits(2), False, dValueDouble) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, True, Limits.MAXR, True, True, kLengthUnits(2), _
                                         lTextBoxOK, "Rext", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

        End Select

        ' An invalid value leaves MySection unchanged, marks the box "ERROR" and disables Add
        ' until the box is corrected.
        If lTextBoxOK = False Then
            sender.Tag = "ERROR"
            btn_RHSDimensions_Add.Enabled = False
            Exit Sub
        End If

        Select Case sender.Name
            Case txt_RHSDimensions_b.Name
                ' Dividing by kLengthUnits(2) converts the typed value to the unit MySection
                ' stores; the same factor is undone when values are displayed.
                MySection.B = dValueDouble / kLengthUnits(2)

            Case txt_RHSDimensions_h.Name
                MySection.H = dValueDouble / kLengthUnits(2)

            Case txt_RHSDimensions_t.Name
                MySection.t = dValueDouble / kLengthUnits(2)

            Case txt_RHSDimensions_Rint.Name
                MySection.Rint = dValueDouble / kLengthUnits(2)

            Case txt_RHSDimensions_Rext.Name
                MySection.Rext = dValueDouble / kLengthUnits(2)

        End Select

        sender.ForeColor = ColorOK
        err_Calculation.SetError(sender, String.Empty)
        sender.Tag = String.Empty
        ' Add needs every box valid and MySection.CheckRHS to accept the combined dimensions, so
        ' one valid box is not enough.
        btn_RHSDimensions_Add.Enabled = CheckAllData_RHS() AndAlso MySection.CheckRHS()
        MySection.Gamme = "RHS"
        ' The label joins H, B, t, Rint and Rext times 1000 with "x"; e.g. H = 0.3, B = 0.2, t =
        ' 0.01, Rint = 0.01, Rext = 0.02 gives "300x200x10x10x20".
        MySection.Etiquette = CStr(MySection.H * 1000) & "x" & CStr(MySection.B * 1000) & "x" & CStr(MySection.t * 1000) & _
                              "x" & CStr(MySection.Rint * 1000) & "x" & CStr(MySection.Rext * 1000)
        FillProperties()
        img_Profile.Invalidate()

    End Sub

    ''' <summary>
    ''' Rewrites the five RHS boxes from MySection with one decimal; each changed Text raises
    ''' TextChanged, which validates the value again and stores it back.
    ''' </summary>
    Private Sub ShowValuesRHSDimensions()

        Dim indSaveDimensionUnit As Enum_LengthUnits

        ' indDimensionUnit is saved and restored so the display unit in force before the call is
        ' kept once the boxes are refilled.
        indSaveDimensionUnit = indDimensionUnit

        indDimensionUnit = 2
        txt_RHSDimensions_b.Text = Format(MySection.B * 1000, "0.0")
        txt_RHSDimensions_h.Text = Format(MySection.H * 1000, "0.0")
        txt_RHSDimensions_t.Text = Format(MySection.t * 1000, "0.0")
        txt_RHSDimensions_Rint.Text = Format(MySection.Rint * 1000, "0.0")
        txt_RHSDimensions_Rext.Text = Format(MySection.Rext * 1000, "0.0")

        indDimensionUnit = indSaveDimensionUnit

    End Sub

    ''' <summary>
    ''' Selecting all text on focus or click lets a new value replace the old one instead of being
    ''' inserted into it.
    ''' </summary>
    Private Sub txt_RHSDimensions_GotFocusOrClick(sender As Object, e As System.EventArgs) Handles txt_RHSDimensions_b.GotFocus, _
        txt_RHSDimensions_h.GotFocus, txt_RHSDimensions_t.GotFocus, txt_RHSDimensions_b.Click, txt_RHSDimensions_t.Click

        sender.SelectAll()

    End Sub

    Private Sub txt_RHSDimensions_Leave(sender As Object, e As System.EventArgs) Handles txt_RHSDimensions_b.Leave, _
                    txt_RHSDimensions_h.Leave, txt_RHSDimensions_t.Leave, txt_RHSDimensions_Rint.Leave, txt_RHSDimensions_Rext.Leave

        ' Only a valid box is reformatted on leaving; an invalid one keeps its text so the error
        ' stays visible.
        If sender.Tag = String.Empty Then
            ShowValuesRHSDimensions()
            sender.SelectAll()
        End If
    End Sub

    Private Sub txt_RHSDimensions_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) _
                    Handles txt_RHSDimensions_b.KeyPress, txt_RHSDimensions_h.KeyPress, _
                    txt_RHSDimensions_t.KeyPress, txt_RHSDimensions_Rint.KeyPress, txt_RHSDimensions_Rext.KeyPress

        ' Enter reformats a valid box in the same way as leaving it.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If sender.Tag = String.Empty Then
                ShowValuesRHSDimensions()
                sender.SelectAll()
            End If
        End If

        ' Escape clears the error mark and restores the box from MySection, which holds the last
        ' valid values because invalid input never reaches it.
        If e.KeyChar = ChrW(Keys.Escape) Then
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ShowValuesRHSDimensions()
            sender.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the SHS Add button, but stores the section as RHS and selects it in the RHS
    ''' list.
    ''' </summary>
    Private Sub btn_RHSDimensions_Add_Click(sender As System.Object, e As System.EventArgs) Handles btn_RHSDimensions_Add.Click

        Dim lExist As Boolean

        MySection.Gamme = "RHS"
        MySection.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions
        lExist = False
        For Each kvp In MyCatalogueDimensions
            If kvp.Key = MySection.Etiquette Then
                If kvp.Value.IsTheSameGeometrySection(MySection) = True Then
                    lExist = True
                    Exit For
                End If
            End If
        Next

        ' As for SHS, an existing label is refused even when its geometry differs from MySection.
        If lExist = False AndAlso Not MyCatalogueDimensions.ContainsKey(MySection.Etiquette) Then
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))
            lst_RHSDimensions_Profiles.Items.Add(MySection.Etiquette)
            lst_RHSDimensions_Profiles.ClearSelected()
            lst_RHSDimensions_Profiles.SelectedIndex = lst_RHSDimensions_Profiles.Items.Count - 1

            ' Strength calibration visible or not regarding the chekbox value
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)
            ' Reduction curve visible or not regarding the chekbox value
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)

            ' OK follows the same imposed-fy rule as in the SHS Add button.
            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)
            btn_RHSDimensions_Add.Enabled = True
        Else
            MsgBox(str_Exist, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the SHS removal: items go in descending index order and the lowest removed position,
    ''' or the new last item, is reselected.
    ''' </summary>
    Private Sub btn_RHSDimensions_Remove_Click(sender As System.Object, e As System.EventArgs) Handles btn_RHSDimensions_Remove.Click

        Dim ind As Integer

        If lst_RHSDimensions_Profiles.SelectedItems.Count > 0 Then
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon

            If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                ind = -1
                For i As Integer = lst_RHSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                    ind = lst_RHSDimensions_Profiles.SelectedIndices(i)
                    MyCatalogueDimensions.Remove(lst_RHSDimensions_Profiles.SelectedItems(i))
                    lst_RHSDimensions_Profiles.Items.RemoveAt(ind)
                Next

                ' Example: with three items and only the last one removed, ind = 2 equals the new
                ' count, so index 1 is selected instead.
                If ind > -1 AndAlso lst_RHSDimensions_Profiles.Items.Count > ind Then
                    lst_RHSDimensions_Profiles.SelectedIndex = ind
                ElseIf lst_RHSDimensions_Profiles.Items.Count > 0 Then
                    lst_RHSDimensions_Profiles.SelectedIndex = lst_RHSDimensions_Profiles.Items.Count - 1
                End If

                ' OK stays disabled once the RHS list is empty.
                btn_OK.Enabled = lst_RHSDimensions_Profiles.Items.Count > 0 AndAlso _
                                 ((Not (InformationMEMBER.lExpertMode And chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty))
            End If
        End If

    End Sub

#End Region

End Class
