' Lets the user enter the five RHS dimensions (b, h, t, Rint, Rext) in millimetres, validates
' them, and keeps a catalogue of such sections keyed by their label. Each text change is
' validated. A valid value is written into the shared MySection, after which the label is rebuilt
' and the properties and drawing are refreshed. An invalid value sets the box's Tag to "ERROR" and
' disables the RHS Add button. The Tag is the flag the Leave, Enter and Escape paths read before
' reformatting the boxes from MySection. Adding stores a new cls_Section in MyCatalogueDimensions
' and in the list, and selecting a list entry rebuilds MySection from the catalogue.
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the whole text when h, b or t gets focus, and when t or b is clicked, so a new entry
    ''' replaces the old value instead of being inserted into it.
    ''' </summary>
    Private Sub txt_RHSDimensions_GotFocusOrClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RHSDimensions_h.GotFocus, txt_RHSDimensions_b.GotFocus, txt_RHSDimensions_t.GotFocus, txt_RHSDimensions_t.Click, txt_RHSDimensions_b.Click

        sender.SelectAll()

    End Sub

    ''' <summary>
    ''' Leaving a box reformats all five boxes from MySection only when that box's Tag is empty; a
    ''' box tagged "ERROR" keeps its faulty text so the user can still correct it.
    ''' </summary>
    Private Sub txt_RHSDimensions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RHSDimensions_t.Leave, txt_RHSDimensions_h.Leave, txt_RHSDimensions_b.Leave, txt_RHSDimensions_Rext.Leave, txt_RHSDimensions_Rint.Leave

        If sender.Tag = String.Empty Then

            ShowValuesRHSDimensions()
            sender.SelectAll()

        End If

    End Sub

    Private Sub txt_RHSDimensions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RHSDimensions_t.KeyPress, txt_RHSDimensions_h.KeyPress, txt_RHSDimensions_b.KeyPress, txt_RHSDimensions_Rext.KeyPress, txt_RHSDimensions_Rint.KeyPress

        ' Enter behaves like Leave: a valid box is rewritten from MySection, and an invalid one is
        ' left as typed.
        If e.KeyChar = ChrW(Keys.Enter) Then

            If sender.Tag = String.Empty Then

                ShowValuesRHSDimensions()
                sender.SelectAll()

            End If

        End If

        ' Escape abandons the faulty entry: clearing the error icon and the Tag, then rewriting
        ' the boxes from MySection, puts back the last value that passed validation.
        If e.KeyChar = ChrW(Keys.Escape) Then

            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ShowValuesRHSDimensions()

            sender.SelectAll()

        End If

    End Sub

    ''' <summary>
    ''' Writes the section's dimensions into the five boxes in millimetres with one decimal, e.g. a
    ''' B of 0.1 shows as "100.0". Each Text assignment raises TextChanged, so every box is
    ''' validated again and written back to MySection.
    ''' </summary>
    Private Sub ShowValuesRHSDimensions()

        ' indDimensionUnit is forced to mm during the writes and restored afterwards, so anything
        ' reading it during the TextChanged events these writes raise sees millimetres.
        Dim OldUnite As Enum_LengthUnits = indDimensionUnit

        indDimensionUnit = Enum_LengthUnits.mm

        txt_RHSDimensions_b.Text = Format(MySection.B * 1000.0#, "0.0")
        txt_RHSDimensions_h.Text = Format(MySection.H * 1000.0#, "0.0")
        txt_RHSDimensions_t.Text = Format(MySection.t * 1000.0#, "0.0")
        txt_RHSDimensions_Rint.Text = Format(MySection.Rint * 1000.0#, "0.0")
        txt_RHSDimensions_Rext.Text = Format(MySection.Rext * 1000.0#, "0.0")

        indDimensionUnit = OldUnite

    End Sub
    Private Sub txt_RHSDimensions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RHSDimensions_Rext.TextChanged, txt_RHSDimensions_Rint.TextChanged, txt_RHSDimensions_t.TextChanged, txt_RHSDimensions_h.TextChanged, txt_RHSDimensions_b.TextChanged

        ' Fonction principale de traitement des T.B.

        Dim lIsOK As Boolean = True
        ' lIsOK changes only through GestionErreurTextBox, which runs only when
        ' ValideSaisieTextBox returns a nonzero code; lNewValue receives the parsed value in
        ' millimetres.
        Dim lNewValue As Double

        ' Dispatches on the control's Name. Each branch checks the entry against zero and its own
        ' upper limit, converted with kLengthUnits(mm), and passes the symbol shown in the error
        ' message.
        Select Case sender.Name

            Case txt_RHSDimensions_b.Name

                Select Case ValideSaisieTextBox(sender.Text, True, False, 0.0#, True, True, Limits.MAXB_RHS * kLengthUnits(Enum_LengthUnits.mm), False, lNewValue)

                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, err_Calculation, 0.0#, True, False, Limits.MAXB_RHS, True, True, kLengthUnits(Enum_LengthUnits.mm), lIsOK, "b", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")

                End Select

            Case txt_RHSDimensions_h.Name

                Select Case ValideSaisieTextBox(sender.Text, True, False, 0.0#, True, True, Limits.MAXH_RHS * kLengthUnits(Enum_LengthUnits.mm), False, lNewValue)

                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, err_Calculation, 0.0#, True, False, Limits.MAXH_RHS, True, True, kLengthUnits(Enum_LengthUnits.mm), lIsOK, "h", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")

                End Select

            Case txt_RHSDimensions_t.Name

                Select Case ValideSaisieTextBox(sender.Text, True, False, 0.0#, True, True, Limits.MAXT * kLengthUnits(Enum_LengthUnits.mm), False, lNewValue)

                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, err_Calculation, 0.0#, True, False, Limits.MAXT, True, True, kLengthUnits(Enum_LengthUnits.mm), lIsOK, "t", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")

                End Select

            Case txt_RHSDimensions_Rint.Name

                ' Unlike the b, h and t branches, both radius branches pass True as the third
                ' argument of ValideSaisieTextBox and as the fifth of GestionErreurTextBox, and
                ' they share the MAXR limit.
                Select Case ValideSaisieTextBox(sender.Text, True, True, 0.0#, True, True, Limits.MAXR * kLengthUnits(Enum_LengthUnits.mm), False, lNewValue)

                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, err_Calculation, 0.0#, True, True, Limits.MAXR, True, True, kLengthUnits(Enum_LengthUnits.mm), lIsOK, "Rint", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")

                End Select

            Case txt_RHSDimensions_Rext.Name

                Select Case ValideSaisieTextBox(sender.Text, True, True, 0.0#, True, True, Limits.MAXR * kLengthUnits(Enum_LengthUnits.mm), False, lNewValue)

                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, err_Calculation, 0.0#, True, True, Limits.MAXR, True, True, kLengthUnits(Enum_LengthUnits.mm), lIsOK, "Rext", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")

                End Select

        End Select

        ' On failure the Tag becomes "ERROR" and the RHS Add button is disabled, while MySection
        ' keeps its previous value.
        If Not lIsOK Then

            sender.Tag = "ERROR"
            btn_RHSDimensions_Add.Enabled = False

        Else

            Select Case sender.Name

                ' Converts the millimetre entry back to the section's units. If kLengthUnits(mm)
                ' is 1000, typing 250 stores 0.25, which ShowValuesRHSDimensions displays again as
                ' 250.0.
                Case txt_RHSDimensions_b.Name : MySection.B = lNewValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_RHSDimensions_h.Name : MySection.H = lNewValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_RHSDimensions_t.Name : MySection.t = lNewValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_RHSDimensions_Rint.Name : MySection.Rint = lNewValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_RHSDimensions_Rext.Name : MySection.Rext = lNewValue / kLengthUnits(Enum_LengthUnits.mm)

            End Select

            sender.ForeColor = ColorOK
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty


            ' Add is enabled only when CheckAllData_RHS and the section's own CheckRHS both pass,
            ' so a single valid box is not enough.
            btn_RHSDimensions_Add.Enabled = (CheckAllData_RHS() AndAlso (MySection.CheckRHS))

            MySection.Gamme = "RHS"
            ' The label joins H, B, t, Rint and Rext, converted to millimetres, with "x", e.g.
            ' 200x100x10x10x15. It is rebuilt after every valid change, so it follows the current
            ' dimensions.
            MySection.Etiquette = MySection.H * 1000 & "x" & MySection.B * 1000 & "x" & MySection.t * 1000 & "x" & MySection.Rint * 1000 & "x" & MySection.Rext * 1000

            FillProperties()
            img_Profile.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Stores the current section in MyCatalogueDimensions under its label and appends the label to
    ''' the list. A label already present is refused with a message, so the dictionary's Add is not
    ''' reached with a duplicate key.
    ''' </summary>
    Private Sub btn_RHSDimensions_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RHSDimensions_Add.Click

        MySection.Gamme = "RHS"
        MySection.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions

        Dim lKeyFound As Boolean = False

        ' A duplicate needs the same label, since the label is the catalogue key.
        For Each lKeyValue As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions

            If lKeyValue.Key = MySection.Etiquette Then

                lKeyFound = True
                Exit For

            End If

        Next

        If Not lKeyFound Then

            ' A new cls_Section built from MySection is stored, not MySection itself, which the
            ' form keeps editing and replacing.
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))

            lst_RHSDimensions_Profiles.Items.Add(MySection.Etiquette)
            lst_RHSDimensions_Profiles.ClearSelected()
            ' Because ClearSelected runs first, selecting the new last entry raises
            ' SelectedIndexChanged, and ShowRHSDimensions then reloads MySection from the entry
            ' just added.
            lst_RHSDimensions_Profiles.SelectedIndex = lst_RHSDimensions_Profiles.Items.Count - 1

            ' In expert mode with an imposed fy, the steel grid and reduction curve are hidden,
            ' and the general Add button also requires the fy box's Tag to be empty.
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            btn_Add.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty
            btn_RHSDimensions_Add.Enabled = True

        Else

            MsgBox(str_Exist, vbOKOnly + vbInformation, Me.Text)

        End If

    End Sub
    ''' <summary>
    ''' After a yes/no confirmation, removes each selected profile from both the catalogue and the
    ''' list; the list text is the dictionary key, so the same item identifies both.
    ''' </summary>
    Private Sub btn_RHSDimensions_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RHSDimensions_Remove.Click

        If lst_RHSDimensions_Profiles.SelectedItems.Count > 0 Then

            My.Forms.frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            My.Forms.frm_MsgBoxYesNo.Text = Me.Text
            My.Forms.frm_MsgBoxYesNo.Icon = Me.Icon

            If My.Forms.frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then

                Dim lIndex As Integer = -1

                ' Walks the selection from last to first so that removing an item does not shift
                ' the position of a selected item still to be removed; lIndex ends as the lowest
                ' removed index.
                For lCnt As Integer = lst_RHSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1

                    lIndex = lst_RHSDimensions_Profiles.SelectedIndices(lCnt)
                    MyCatalogueDimensions.Remove(lst_RHSDimensions_Profiles.SelectedItems(lCnt))
                    lst_RHSDimensions_Profiles.Items.RemoveAt(lIndex)

                Next

                ' Reselects whatever moved into the first removed position, or else the new last
                ' entry. With five entries and 1 and 3 selected, 3 and then 1 are removed, and the
                ' old entry 2, now at index 1, is selected.
                If lIndex > -1 AndAlso lst_RHSDimensions_Profiles.Items.Count > lIndex Then

                    lst_RHSDimensions_Profiles.SelectedIndex = lIndex

                ElseIf lst_RHSDimensions_Profiles.Items.Count > 0 Then

                    lst_RHSDimensions_Profiles.SelectedIndex = lst_RHSDimensions_Profiles.Items.Count - 1

                End If

                ' Add is enabled only while the list has entries and the imposed fy, if any, is valid.
                btn_Add.Enabled = (lst_RHSDimensions_Profiles.Items.Count > 0) AndAlso (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Loads the selected catalogue entry into MySection and sets which steel, properties and fy
    ''' controls are shown; with several entries selected, only the first is used.
    ''' </summary>
    Private Sub ShowRHSDimensions()

        If lst_RHSDimensions_Profiles.SelectedIndices.Count > 0 Then

            MySection.Gamme = "RHS"
            MySection.Etiquette = lst_RHSDimensions_Profiles.SelectedItems(0)
            MySection.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions

            ' The label read from the list is the dictionary key; a new cls_Section built from the
            ' stored entry becomes MySection.
            MySection = New cls_Section(MyCatalogueDimensions(MySection.Etiquette))

            ' Refreshes the steel grid for the loaded section's own Nuance, Qualite and Reduction
            ' before the properties are filled.
            MAJ_grid_Steel(HSSteelBase, MyCatalogueRHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
            FillProperties()
            img_Profile.Invalidate()

            btn_Add.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True : img_Profile.Visible = True : btn_RHSDimensions_Remove.Enabled = True
            ' The fy checkbox appears only in expert mode, and the fy entry and its unit only when
            ' fy is also imposed. OK is disabled while such an imposed fy carries an error Tag.
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty

        Else

            ' With nothing selected, every section-dependent control is hidden and OK is enabled.
            btn_Add.Enabled = False
            grid_Steel.Visible = False : img_ReductionCurve.Visible = False : grid_Properties.Visible = False : img_Profile.Visible = False : btn_RHSDimensions_Remove.Enabled = False
            chk_FyImposed.Visible = False : rtxt_fy.Visible = False : txt_fy.Visible = False : lbl_fy_Unit.Visible = False : btn_OK.Enabled = True

        End If

    End Sub
    ''' <summary>
    ''' Selection changes made by the Add and Remove handlers also pass through here.
    ''' </summary>
    Private Sub lst_RHSDimensions_Profiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_RHSDimensions_Profiles.SelectedIndexChanged
        ShowRHSDimensions()
    End Sub
    ''' <summary>
    ''' Returns True only when none of the five PRS dimension boxes has a non-empty Tag, that is,
    ''' when none of them is flagged as invalid.
    ''' </summary>
    Private Function CheckAllData() As Boolean
        Return Not (txt_PRSDimensions_Hw.Tag <> String.Empty OrElse txt_PRSDimensions_Bf.Tag <> String.Empty OrElse txt_PRSDimensions_Tf.Tag <> String.Empty OrElse txt_PRSDimensions_Tw.Tag <> String.Empty OrElse txt_PRSDimensions_Rc.Tag <> String.Empty)
    End Function


End Class
