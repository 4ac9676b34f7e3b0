' Drives the dimension-based profile tabs of the composite section form, for RHS profiles and
' welded (PRS) profiles. Selecting a list entry replaces MySection with a section built from
' MyCatalogueDimensions under that label, then refreshes the steel grid, the properties grid and
' the profile drawing. For welded profiles, five text boxes validate typed dimensions and write
' them into MySection. Each box's Tag holds "ERROR" or an empty string, and those Tags gate the
' Add button. Add stores a new section under MySection's label and selects it, which runs the
' selection handler again; Remove deletes entries from both the catalogue and the list.
Imports System.Windows.Forms
Imports System.Drawing
Imports Elnevik_Analys2D_A3C
Imports System.Collections.Generic
Imports Elnevik_LTBN_A3C

Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With a selection, the first selected label is the key into MyCatalogueDimensions, and
    ''' MySection is replaced by a cls_Section built from that entry. The steel grid is then
    ''' refilled from the replacement's grade, quality and reduction using the RHS standard index.
    ''' </summary>
    Private Sub ShowRHSDimensions()

        If Me.lst_RHSDimensions_Profiles.SelectedIndices.Count > 0 Then

            MySection.Gamme = "RHS"
            MySection.Etiquette = CStr(Me.lst_RHSDimensions_Profiles.SelectedItems.Item(0))
            MySection.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions
            MySection = New cls_Section(MyCatalogueDimensions(MySection.Etiquette))
            MAJ_grid_Steel(HSSteelBase, MyCatalogueRHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()

            img_Profile.Invalidate()

            ' The steel grid and reduction curve are hidden only when expert mode and an imposed
            ' fy both apply; in that case the fy input row below is shown instead.
            Me.grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked)
            Me.img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked)
            Me.grid_Properties.Visible = True
            Me.img_Profile.Visible = True
            Me.btn_RHSDimensions_Remove.Enabled = True
            Me.chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            Me.rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked
            Me.txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked
            Me.lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked
            ' OK stays enabled unless expert mode is on with an imposed fy whose box is tagged in
            ' error; for example, expert mode, box checked and txt_fy.Tag "ERROR" gives False.
            Me.btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked) OrElse (Me.txt_fy.Tag = String.Empty)

        Else

            ' With nothing selected there is no section to show, so every section display and the
            ' fy controls are hidden and OK is disabled.
            Me.btn_OK.Enabled = False
            Me.grid_Steel.Visible = False
            Me.img_ReductionCurve.Visible = False
            Me.grid_Properties.Visible = False
            Me.img_Profile.Visible = False
            Me.btn_RHSDimensions_Remove.Enabled = False
            Me.chk_FyImposed.Visible = False
            Me.rtxt_fy.Visible = False
            Me.txt_fy.Visible = False
            Me.lbl_fy_Unit.Visible = False
            Me.btn_OK.Enabled = False

        End If

    End Sub

    Private Sub lst_RHSDimensions_Profiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_RHSDimensions_Profiles.SelectedIndexChanged

        ShowRHSDimensions()

    End Sub

    ''' <summary>
    ''' True only when all five welded-dimension boxes have an empty Tag, meaning none of them last
    ''' failed validation.
    ''' </summary>
    Private Function CheckAllData() As Boolean

        Return Not (Me.txt_PRSDimensions_Hw.Tag <> String.Empty OrElse Me.txt_PRSDimensions_Bf.Tag <> String.Empty OrElse Me.txt_PRSDimensions_Tf.Tag <> String.Empty OrElse Me.txt_PRSDimensions_Tw.Tag <> String.Empty OrElse Me.txt_PRSDimensions_Rc.Tag <> String.Empty)

    End Function

    ''' <summary>
    ''' Each box is validated against its own bounds, which are scaled by kLengthUnits for mm: hw
    ''' and bf need more than 0 and at most the max, tf and tw have both a min and a max, and r only
    ''' has a lower bound of 0. lOK starts True and is passed only to GestionErreurTextBox. Invalid
    ''' input is therefore only tagged and never written into MySection.
    ''' </summary>
    Private Sub txt_PRSDimensions_TextChanged(sender As Object, e As EventArgs) Handles txt_PRSDimensions_Tw.TextChanged, txt_PRSDimensions_Tf.TextChanged, txt_PRSDimensions_Bf.TextChanged, txt_PRSDimensions_Hw.TextChanged, txt_PRSDimensions_Rc.TextChanged

        Dim lOK = True
        Dim nValue As Double

        Select Case sender.Name

            Case Me.txt_PRSDimensions_Hw.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXHT * kLengthUnits(CInt(Enum_LengthUnits.mm)), False, nValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, 0, True, False, Limits.MAXHT, True, True, kLengthUnits(CInt(Enum_LengthUnits.mm)), lOK, "hw", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
                End If
            Case Me.txt_PRSDimensions_Bf.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXBF * kLengthUnits(CInt(Enum_LengthUnits.mm)), False, nValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, 0, True, False, Limits.MAXBF, True, True, kLengthUnits(CInt(Enum_LengthUnits.mm)), lOK, "bf", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
                End If
            Case Me.txt_PRSDimensions_Tf.Name
                If ValideSaisieTextBox(sender.Text, True, True, Limits.MINTF * kLengthUnits(CInt(Enum_LengthUnits.mm)), True, True, Limits.MAXTF * kLengthUnits(CInt(Enum_LengthUnits.mm)), False, nValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, Limits.MINTF, True, True, Limits.MAXTF, True, True, kLengthUnits(CInt(Enum_LengthUnits.mm)), lOK, "tf", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
                End If
            Case Me.txt_PRSDimensions_Tw.Name
                If ValideSaisieTextBox(sender.Text, True, True, Limits.MINTW * kLengthUnits(CInt(Enum_LengthUnits.mm)), True, True, Limits.MAXTW * kLengthUnits(CInt(Enum_LengthUnits.mm)), False, nValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, Limits.MINTW, True, True, Limits.MAXTW, True, True, kLengthUnits(CInt(Enum_LengthUnits.mm)), lOK, "tw", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
                End If
            Case Me.txt_PRSDimensions_Rc.Name
                If ValideSaisieTextBox(sender.Text, True, True, 0, False, False, 0, False, nValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, 0, True, True, 0, False, False, kLengthUnits(CInt(Enum_LengthUnits.mm)), lOK, "r", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
                End If

        End Select

        ' A failing box is tagged "ERROR", and Add is disabled regardless of the other boxes.
        If Not lOK Then

            sender.Tag = "ERROR"
            Me.btn_PRSDimensions_Add.Enabled = False

        Else

            Dim Hw As Double

            Select Case sender.Name

                Case Me.txt_PRSDimensions_Hw.Name
                    ' The typed value is the web height, so the total height is rebuilt around the
                    ' current flange thickness; for example, hw 0.5 with Tf 0.02 gives Ht 0.54.
                    Hw = nValue / kLengthUnits(CInt(Enum_LengthUnits.mm))
                    MySection.Ht = Hw + 2 * MySection.Tf
                Case Me.txt_PRSDimensions_Bf.Name
                    MySection.Bf = nValue / kLengthUnits(CInt(Enum_LengthUnits.mm))
                Case Me.txt_PRSDimensions_Tf.Name
                    ' Hw() is read before Tf changes, so the web height derived from the old
                    ' flange is kept and only Ht grows or shrinks. For example, if Hw() gives 0.5,
                    ' a new Tf of 0.025 gives Ht 0.55.
                    Hw = MySection.Hw()
                    MySection.Tf = nValue / kLengthUnits(CInt(Enum_LengthUnits.mm))
                    MySection.Ht = Hw + 2 * MySection.Tf
                Case Me.txt_PRSDimensions_Tw.Name
                    MySection.Tw = nValue / kLengthUnits(CInt(Enum_LengthUnits.mm))
                Case Me.txt_PRSDimensions_Rc.Name
                    MySection.Rc = nValue / kLengthUnits(CInt(Enum_LengthUnits.mm))

            End Select

            ' Only the box that raised the event is cleared here; errors on the other boxes keep
            ' their Tags and still block Add through CheckAllData.
            sender.ForeColor = ColorOK
            Me.err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ' Add needs both clean boxes and MySection.CheckPRS to pass.
            Me.btn_PRSDimensions_Add.Enabled = CheckAllData AndAlso MySection.CheckPRS

            ' The label lists hw, bf, tf, tw and r multiplied by 1000; for example, 0.5, 0.25,
            ' 0.02, 0.01 and 0 give "PRS 500x250x20x10x0". Add uses this label as the catalogue
            ' key.
            MySection.Etiquette = "PRS " & CStr(MySection.Hw * 1000) & "x" & CStr(MySection.Bf * 1000) & "x" & CStr(MySection.Tf * 1000) & "x" & CStr(MySection.Tw * 1000) & "x" & CStr(MySection.Rc * 1000)

            FillProperties()

            img_Profile.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Rewrites all five boxes from MySection with one decimal while indDimensionUnit is held at
    ''' mm, then restores the unit. Each assignment raises TextChanged, so the rounded values are
    ''' validated again and written back into MySection while the unit is still mm.
    ''' </summary>
    Private Sub ShowValuesPRSDimensions()

        Dim indDimensionUnitMemo As Enum_LengthUnits = indDimensionUnit

        indDimensionUnit = CShort(Enum_LengthUnits.mm)

        Me.txt_PRSDimensions_Hw.Text = Format(MySection.Hw * 1000, "0.0")
        Me.txt_PRSDimensions_Bf.Text = Format(MySection.Bf * 1000, "0.0")
        Me.txt_PRSDimensions_Tf.Text = Format(MySection.Tf * 1000, "0.0")
        Me.txt_PRSDimensions_Tw.Text = Format(MySection.Tw * 1000, "0.0")
        Me.txt_PRSDimensions_Rc.Text = Format(MySection.Rc * 1000, "0.0")

        indDimensionUnit = CShort(indDimensionUnitMemo)

    End Sub

    Private Sub txt_PRSDimensions_GotFocusOrClick(sender As Object, e As EventArgs) Handles txt_PRSDimensions_Tw.Click, txt_PRSDimensions_Tw.GotFocus, txt_PRSDimensions_Tf.Click, txt_PRSDimensions_Tf.GotFocus, txt_PRSDimensions_Bf.Click, txt_PRSDimensions_Bf.GotFocus, txt_PRSDimensions_Hw.Click, txt_PRSDimensions_Hw.GotFocus, txt_PRSDimensions_Rc.Click, txt_PRSDimensions_Rc.GotFocus

        ' Selecting the whole text lets typing replace the value instead of inserting into it.
        sender.SelectAll()

    End Sub

    ''' <summary>
    ''' Leaving a valid box reformats all five boxes. A box in error keeps its text so the user can
    ''' correct it.
    ''' </summary>
    Private Sub txt_PRSDimensions_Leave(sender As Object, e As EventArgs) Handles txt_PRSDimensions_Tw.Leave, txt_PRSDimensions_Tf.Leave, txt_PRSDimensions_Bf.Leave, txt_PRSDimensions_Hw.Leave, txt_PRSDimensions_Rc.Leave

        If sender.Tag = String.Empty Then

            ShowValuesPRSDimensions()
            sender.SelectAll()

        End If

    End Sub

    Private Sub txt_PRSDimensions_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PRSDimensions_Tw.KeyPress, txt_PRSDimensions_Tf.KeyPress, txt_PRSDimensions_Bf.KeyPress, txt_PRSDimensions_Hw.KeyPress, txt_PRSDimensions_Rc.KeyPress

        Select Case e.KeyChar

            ' Enter behaves like leaving the box: it reformats only when the box is valid.
            Case ChrW(Keys.Enter)

                If sender.Tag = String.Empty Then

                    ShowValuesPRSDimensions()
                    sender.SelectAll()

                End If

            ' Escape discards the bad entry. It clears the error and Tag, then reloads the text
            ' from MySection, which still holds the last valid values because invalid input is
            ' never written there.
            Case ChrW(Keys.Escape)

                Me.err_Calculation.SetError(sender, String.Empty)
                sender.Tag = String.Empty

                ShowValuesPRSDimensions()
                sender.SelectAll()

        End Select

    End Sub

    ''' <summary>
    ''' A section is added only when no catalogue key equals its label. The loop also checks
    ''' geometry, but the ContainsKey test that follows already rejects any matching label, which
    ''' leads to the str_Exist message.
    ''' </summary>
    Private Sub btn_PRSDimensions_Add_Click(sender As Object, e As EventArgs) Handles btn_PRSDimensions_Add.Click

        MySection.Gamme = "PRS"
        MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions

        Dim lExist = False

        For Each tkvp As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions

            If tkvp.Key = MySection.Etiquette AndAlso tkvp.Value.IsTheSameGeometrySection(MySection) Then

                lExist = True
                Exit For

            End If

        Next

        If Not lExist AndAlso Not MyCatalogueDimensions.ContainsKey(MySection.Etiquette) Then

            ' The list item text is the same string as the catalogue key, which the selection and
            ' removal handlers rely on to find entries.
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))
            Me.lst_PRSDimensions_Profiles.Items.Add(MySection.Etiquette)

            Me.lst_PRSDimensions_Profiles.ClearSelected()
            ' Setting SelectedIndex raises SelectedIndexChanged, so ShowPRSDimensions reloads
            ' MySection from the entry just stored.
            Me.lst_PRSDimensions_Profiles.SelectedIndex = Me.lst_PRSDimensions_Profiles.Items.Count - 1

            Me.grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked)
            Me.img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked)
            Me.btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked) OrElse (Me.txt_fy.Tag = String.Empty)
            Me.btn_PRSDimensions_Remove.Enabled = True

        Else

            MsgBox(Me.str_Exist, MsgBoxStyle.Information, Me.Text)

        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation through frm_MsgBoxYesNo, reusing this form's title and icon.
    ''' </summary>
    Private Sub btn_PRSDimensions_Remove_Click(sender As Object, e As EventArgs) Handles btn_PRSDimensions_Remove.Click

        If Me.lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then

            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Me.str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon

            If frm_MsgBoxYesNo.ShowDialog() = DialogResult.Yes Then

                Dim nSelected As Integer = -1

                ' The loop walks the selection backwards so that removing an item does not shift
                ' the indices of items still to be removed. Because it runs backwards, nSelected
                ' ends on the lowest selected index.
                For i As Integer = Me.lst_PRSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1

                    nSelected = Me.lst_PRSDimensions_Profiles.SelectedIndices(i)

                    MyCatalogueDimensions.Remove(CStr(Me.lst_PRSDimensions_Profiles.SelectedItems.Item(i)))
                    Me.lst_PRSDimensions_Profiles.Items.RemoveAt(nSelected)

                Next

                ' Reselects whatever now sits at the lowest removed position, or the last item if
                ' that position is past the end. For example, removing index 4 from five items
                ' leaves four items, so index 3 is selected.
                If nSelected > -1 AndAlso Me.lst_PRSDimensions_Profiles.Items.Count > nSelected Then

                    Me.lst_PRSDimensions_Profiles.SelectedIndex = nSelected

                ElseIf Me.lst_PRSDimensions_Profiles.Items.Count > 0 Then

                    Me.lst_PRSDimensions_Profiles.SelectedIndex = Me.lst_PRSDimensions_Profiles.Items.Count - 1

                End If

                ' OK needs at least one remaining entry as well as the same imposed-fy condition
                ' used elsewhere.
                Me.btn_OK.Enabled = Me.lst_PRSDimensions_Profiles.Items.Count > 0 AndAlso (Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked) OrElse (Me.txt_fy.Tag = String.Empty))
                Me.btn_PRSDimensions_Remove.Enabled = Me.lst_PRSDimensions_Profiles.Items.Count > 0

            End If

        End If

    End Sub

    ''' <summary>
    ''' Mirrors ShowRHSDimensions for welded sections, except that the steel grid is filled from
    ''' NewSteelBase with no standard index.
    ''' </summary>
    Private Sub ShowPRSDimensions()

        If Me.lst_PRSDimensions_Profiles.SelectedIndices.Count > 0 Then

            MySection.Gamme = "PRS"
            MySection.Etiquette = CStr(Me.lst_PRSDimensions_Profiles.SelectedItems.Item(0))
            MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
            MySection = New cls_Section(MyCatalogueDimensions(MySection.Etiquette))
            MAJ_grid_Steel(NewSteelBase, Nothing, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()

            img_Profile.Invalidate()

            Me.grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked)
            Me.img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked)
            Me.grid_Properties.Visible = True
            Me.img_Profile.Visible = True
            Me.btn_PRSDimensions_Remove.Enabled = True
            Me.chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            Me.rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked
            Me.txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked
            Me.lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked
            Me.btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso Me.chk_FyImposed.Checked) OrElse (Me.txt_fy.Tag = String.Empty)

        Else

            Me.btn_OK.Enabled = False
            Me.grid_Steel.Visible = False
            Me.img_ReductionCurve.Visible = False
            Me.grid_Properties.Visible = False
            Me.img_Profile.Visible = False
            Me.btn_PRSDimensions_Remove.Enabled = False
            Me.chk_FyImposed.Visible = False
            Me.rtxt_fy.Visible = False
            Me.txt_fy.Visible = False
            Me.lbl_fy_Unit.Visible = False
            Me.btn_OK.Enabled = False

        End If

    End Sub

    Private Sub lst_PRSDimensions_Profiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_PRSDimensions_Profiles.SelectedIndexChanged

        ShowPRSDimensions()

    End Sub

    Private Sub img_ReductionCurve_Paint(sender As Object, e As PaintEventArgs) Handles img_ReductionCurve.Paint

        ' In the PriroNor version outside expert mode, no reduction curve is drawn for S235 or S275
        ' on rolled catalogue, welded catalogue or welded dimension sections.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode Then

            If Me.MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue OrElse Me.MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue OrElse Me.MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then

                ' These are exact string comparisons on the grade name, so any other spelling of
                ' the grade still draws the curve.
                If Me.MySection.AcierNew.Nuance = "S235" Then Exit Sub
                If Me.MySection.AcierNew.Nuance = "S275" Then Exit Sub

            End If

        End If

        ' The curves are drawn at the picture box's current client height and width, so the
        ' drawing follows the control's size on each repaint.
        Me.DrawReductionCurves(e.Graphics, Me.img_ReductionCurve.ClientRectangle.Height, Me.img_ReductionCurve.ClientRectangle.Width)

    End Sub

End Class
