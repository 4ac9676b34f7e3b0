Imports Elnevik.Steel.Analys2D

Imports Elnevik.LTBN

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "Declaration of variables"

#End Region ' Declaration of variables

#Region "Declaration of controls"

#End Region ' Declaration of controls

#Region "Section dimensions selected in the list of values (case defined in the current catalogue)"

    Private Sub ShowCHSDimensions()

        ' V2.0.0 GoTo is not used in VB.NET

        If lst_CHSDimensions_Profiles.SelectedIndices.Count > 0 Then

            MySection.Gamme = "CHS"
            ' Gamme, Etiquette and TypeOfProfile go to the object that is replaced just below.
            ' Only Etiquette is read afterwards, as the key into MyCatalogueDimensions.
            ' Dictionary.Item throws KeyNotFoundException for a missing key, so list items and
            ' dictionary keys must stay in step.
            MySection.Etiquette = CType(lst_CHSDimensions_Profiles.SelectedItems.Item(0), String)
            MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions

            ' Assignation of the cross section selected in the catalogue
            MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))

            ' ----- Grid for the steel of the section ----------------------------
            MAJ_grid_Steel(HSSteelBase, MyCatalogueCHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            ' ----- Display of the section characteristics ------------------------
            FillProperties()

            ' ----- Display of the section studied and of the reduction curve -----
            img_Profile.Invalidate()

            ' ----- Manage the activation of the add button -----------------------
            If MySection.Classe_CHS() < 4 Then
                ' Class 4 sections cannot be added. Otherwise adding is blocked only while an
                ' imposed fy is active in expert mode and its box carries an error tag.
                btn_Add.Enabled = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False OrElse (txt_fy.Tag = String.Empty)
                lbl_CHSDimensions_Class4.Visible = False
            Else
                btn_Add.Enabled = False
                lbl_CHSDimensions_Class4.Visible = True
            End If


            ' The steel grid and reduction curve apply to catalogue steel, so they are hidden
            ' whenever fy is imposed in expert mode.
            grid_Steel.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False
            img_ReductionCurve.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False
            grid_Properties.Visible = True
            img_Profile.Visible = True
            btn_CHSDimensions_Remove.Enabled = True

            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

            btn_OK.Enabled = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False OrElse (txt_fy.Tag = String.Empty)


        Else ' No profile was selected

            ' ----- Manage the activation of the add button -----------------------
            btn_Add.Enabled = False

            ' ----- Effacement du profil, de la courbe de réduction et des propriétés ------------
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            btn_CHSDimensions_Remove.Enabled = False

            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False

            ' With nothing selected there is nothing to check, so OK stays available.
            btn_OK.Enabled = True

        End If

    End Sub

    Private Sub lst_CHSDimensions_Profiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_CHSDimensions_Profiles.SelectedIndexChanged
        ShowCHSDimensions()
    End Sub

#End Region ' Section dimensions selected in the list of values (case defined in the current catalogue)

#Region "Special treatments for the textboxes in SHS (update according to the props)"

    Private Function CheckAllData_SHS() As Boolean

        ' True only when all four boxes have an empty Tag. In Visual Basic, Nothing = "" is True,
        ' so a box never tagged counts as valid.
        Return Not ((txt_SHSDimensions_b.Tag <> String.Empty) OrElse (txt_SHSDimensions_t.Tag <> String.Empty) OrElse (txt_SHSDimensions_Rint.Tag <> String.Empty) OrElse (txt_SHSDimensions_Rext.Tag <> String.Empty))

    End Function

    Private Sub txt_SHSDimensions_TextChanged(sender As Object, e As EventArgs) Handles txt_SHSDimensions_Rint.TextChanged, txt_SHSDimensions_Rext.TextChanged, txt_SHSDimensions_t.TextChanged, txt_SHSDimensions_b.TextChanged

        ' V2.9.1 fix at CRC 7.11 displayed warning due to TAG for error message


        ' ----- Verification of the value of the field before contimuing ----------------
        Dim lValueIsOK As Boolean = True ' True if the value is OK : between limits

        Dim value As Double

        ' One handler serves four boxes, so the sender is told apart by Name through late binding
        ' on Object.
        If sender.Name = txt_SHSDimensions_b.Name Then
            ' True here means the text failed the check. The limit is scaled into display units
            ' for this call, while GestionErreurTextBox receives the raw limit and the factor
            ' separately.
            If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXB_SHS * kLengthUnits(2), False, value) Then
                sender.ForeColor = ColorError
                GestionErreurTextBox(sender, Me.err_Calculation, 0, True, False, Limits.MAXB_SHS, True, True, kLengthUnits(2), lValueIsOK, "b", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
            End If

        ElseIf sender.Name = txt_SHSDimensions_t.Name Then
            If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXT * kLengthUnits(2), False, value) Then
                sender.ForeColor = ColorError
                GestionErreurTextBox(sender, Me.err_Calculation, 0, True, False, Limits.MAXT, True, True, kLengthUnits(2), lValueIsOK, "t", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
            End If

        ElseIf sender.Name = txt_SHSDimensions_Rint.Name Then
            ' The radii use MAXR and pass True in the third and fifth flags, where b and t pass
            ' False.
            If ValideSaisieTextBox(sender.Text, True, True, 0, True, True, Limits.MAXR * kLengthUnits(2), False, value) Then
                sender.ForeColor = ColorError
                GestionErreurTextBox(sender, Me.err_Calculation, 0, True, True, Limits.MAXR, True, True, kLengthUnits(2), lValueIsOK, "Rint", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
            End If

        ElseIf sender.Name = txt_SHSDimensions_Rext.Name Then
            If ValideSaisieTextBox(sender.Text, True, True, 0, True, True, Limits.MAXR * kLengthUnits(2), False, value) Then
                sender.ForeColor = ColorError
                GestionErreurTextBox(sender, Me.err_Calculation, 0, True, True, Limits.MAXR, True, True, kLengthUnits(2), lValueIsOK, "Rext", Me.str_ERRVALEUR, Me.str_ERRVALNUM, Me.str_ERRVALHLIM, "mm")
            End If
        End If

        ' lValueIsOK is changed, if at all, only by GestionErreurTextBox. On failure MySection is
        ' left untouched, so it still holds the last accepted value.
        If lValueIsOK = False Then  ' Not checked
            sender.Tag = "ERROR"
            Me.btn_SHSDimensions_Add.Enabled = False  ' Invalidate the add button
            Exit Sub
        End If ' beyond the limit


        ' ----- Update the cross section --------------------------------------------------------------------

        If sender.Name = txt_SHSDimensions_b.Name Then
            ' The entry is divided back out of display units. Elsewhere these fields are
            ' multiplied by 1000 to give millimetres.
            Me.MySection.B = value / kLengthUnits(2)
        ElseIf sender.Name = txt_SHSDimensions_t.Name Then
            Me.MySection.t = value / kLengthUnits(2)
        ElseIf sender.Name = txt_SHSDimensions_Rint.Name Then
            Me.MySection.Rint = value / kLengthUnits(2)
        ElseIf sender.Name = txt_SHSDimensions_Rext.Name Then
            Me.MySection.Rext = value / kLengthUnits(2)
        End If

        ' ----- Update the drawing of the section -----------------------------------------------------------
        sender.ForeColor = ColorOK  ' RESET Color
        ' Only this box's error and tag are cleared. The other boxes keep their state.
        err_Calculation.SetError(sender, String.Empty)  ' RESET Error
        sender.Tag = String.Empty
        ' Adding needs all four tags clear and the combined geometry accepted by CheckSHS. A
        ' single valid box is not enough.
        Me.btn_SHSDimensions_Add.Enabled = CheckAllData_SHS() AndAlso Me.MySection.CheckSHS() ' Validate the add button

        ' ----- Update the name of the section --------------------------------------------------------------
        Me.MySection.Gamme = "SHS"
        ' The label becomes the dictionary key when the section is added. CStr follows the current
        ' culture. For example, B=0.2, t=0.0125, Rint=0.01, Rext=0.02 gives "200x12.5x10x20", with
        ' a comma instead of the point under a comma-decimal culture.
        Me.MySection.Etiquette = CStr(Me.MySection.B * 1000) & "x" & CStr(Me.MySection.t * 1000) & "x" & CStr(Me.MySection.Rint * 1000) & "x" & CStr(Me.MySection.Rext * 1000)

        ' ----- Update datagrid
        FillProperties()

        ' ----- Update Image
        img_Profile.Invalidate()


    End Sub


    Private Sub ShowValuesSHSDimensions()

        ' Temporary change of type of unit used
        Dim lindDimensionUnit As Enum_LengthUnits
        ' Setting each Text below raises txt_SHSDimensions_TextChanged, which re-validates the
        ' text and writes it back into MySection. The unit is held at millimetre for that span
        ' because these texts are written in mm, and it is restored afterwards.
        lindDimensionUnit = CType(indDimensionUnit, Enum_LengthUnits)
        indDimensionUnit = Enum_LengthUnits.mm

        ' The "0.0" format rounds: B=0.20347 shows as "203.5", and the TextChanged round trip then
        ' stores the rounded value.
        txt_SHSDimensions_b.Text = Format$(Me.MySection.B * 1000, "0.0")
        txt_SHSDimensions_t.Text = Format$(Me.MySection.t * 1000, "0.0")
        txt_SHSDimensions_Rint.Text = Format$(Me.MySection.Rint * 1000, "0.0")
        txt_SHSDimensions_Rext.Text = Format$(Me.MySection.Rext * 1000, "0.0")

        ' Update type of unit used with the original one
        indDimensionUnit = lindDimensionUnit

    End Sub

    ''' <summary>
    ''' Only b and t select their text on focus or click. The radii do not.
    ''' </summary>
    Private Sub txt_SHSDimensions_GotFocusOrClick(ByVal sender As Object, ByVal e As EventArgs) Handles txt_SHSDimensions_b.GotFocus, txt_SHSDimensions_t.GotFocus, txt_SHSDimensions_b.Click, txt_SHSDimensions_t.Click
        sender.SelectAll()
    End Sub

    Private Sub txt_SHSDimensions_Leave(sender As Object, e As EventArgs) Handles txt_SHSDimensions_b.Leave, txt_SHSDimensions_t.Leave, txt_SHSDimensions_Rint.Leave, txt_SHSDimensions_Rext.Leave

        ' Display the value wrote by the user when leaving box 
        ' In dimensioning mode, we display what is computed with the valid number of digit
        ' cf. Case "Calculation of the dimensions" in Sub Valider_Array in mod_AddMaj_dans_RES

        If sender.Tag = String.Empty Then ' No error message was displayed before : issued in dimensioning mode
            ' Reformatting happens only when the box is error-free, so rejected text stays visible
            ' for correction.
            ShowValuesSHSDimensions()
            sender.SelectAll()
        End If


    End Sub

    Private Sub txt_SHSDimensions_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SHSDimensions_b.KeyPress, txt_SHSDimensions_t.KeyPress, txt_SHSDimensions_Rint.KeyPress, txt_SHSDimensions_Rext.KeyPress

        ' Display the value wrote by the user when leaving box 
        ' In dimensioning mode, we display what is computed with the valid number of digit
        ' cf. Case "Calculation of the dimensions" in Sub Valider_Array in mod_AddMaj_dans_RES

        If e.KeyChar = Chr(13) Then ' Enter
            If sender.Tag = String.Empty Then ' No error message was displayed before
                ShowValuesSHSDimensions()
                sender.SelectAll()
            End If
        End If

        ' Escape discards the rejected text. Because a failed entry never reaches MySection, the
        ' boxes return to the last accepted values.
        If e.KeyChar = Chr(27) Then ' Escape
            err_Calculation.SetError(sender, String.Empty)  ' RESET Error
            sender.Tag = String.Empty
            ShowValuesSHSDimensions()
            sender.SelectAll()
        End If

    End Sub

#End Region ' Special treatments for the textboxes in SHS (update according to the props)

#Region "Addition and removal of profiles to/from the set of profiles in SHS - case defined by the structure dimensions"

    Private Sub btn_SHSDimensions_Add_Click(sender As Object, e As EventArgs) Handles btn_SHSDimensions_Add.Click

        MySection.Gamme = "SHS"
        MySection.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions

        ' The section already exists ?
        Dim lExist As Boolean
        lExist = False
        ' An entry with the same label counts as already present, since the label is the key.
        For Each pair As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions
            If pair.Key = MySection.Etiquette Then
                lExist = True
                Exit For
            End If
        Next

        If Not lExist Then
            ' A new cls_Section is built from MySection instead of storing MySection itself, which
            ' keeps being edited by the text boxes.
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))
            lst_SHSDimensions_Profiles.Items.Add(MySection.Etiquette)

            ' Clearing first leaves the new row as the only selection in a multi-select list.
            ' Setting SelectedIndex raises SelectedIndexChanged, and ShowSHSDimensions then
            ' rebuilds MySection from the stored entry.
            lst_SHSDimensions_Profiles.ClearSelected()
            lst_SHSDimensions_Profiles.SelectedIndex = lst_SHSDimensions_Profiles.Items.Count - 1


            grid_Steel.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False
            img_ReductionCurve.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False

            btn_Add.Enabled = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False OrElse (txt_fy.Tag = String.Empty)
            btn_SHSDimensions_Add.Enabled = True

        Else
            MsgBox(Me.str_Exist, MsgBoxStyle.Information, Me.Text)

        End If

    End Sub

    Private Sub btn_SHSDimensions_Remove_Click(sender As Object, e As EventArgs) Handles btn_SHSDimensions_Remove.Click

        ' V2.0.0 GoTo is not used in VB.NET

        If lst_SHSDimensions_Profiles.SelectedItems.Count > 0 Then

            ' frm_MsgBoxYesNo is used through its default form instance, so its label, caption and
            ' icon must be set before each ShowDialog.
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Me.str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Icon

            If frm_MsgBoxYesNo.ShowDialog = DialogResult.Yes Then

                Dim lFirstProfile As Integer = -1

                ' Going from the last selected item to the first keeps lower indices valid while
                ' rows are removed. The loop ends with lFirstProfile at the lowest removed index.
                ' For example, with rows 2 and 5 selected, row 5 goes, then row 2, and the old row
                ' 3 moves to index 2 and gets selected.
                For i As Integer = lst_SHSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1

                    lFirstProfile = lst_SHSDimensions_Profiles.SelectedIndices(i)

                    MyCatalogueDimensions.Remove(CType(lst_SHSDimensions_Profiles.SelectedItems.Item(i), String))
                    lst_SHSDimensions_Profiles.Items.RemoveAt(lFirstProfile)
                Next

                If lFirstProfile > -1 AndAlso lst_SHSDimensions_Profiles.Items.Count > lFirstProfile Then
                    lst_SHSDimensions_Profiles.SelectedIndex = lFirstProfile
                Else
                    ' If the removed block ran to the end of the list, the new last row is
                    ' selected. An empty list leaves nothing selected.
                    If lst_SHSDimensions_Profiles.Items.Count > 0 Then
                        lst_SHSDimensions_Profiles.SelectedIndex = lst_SHSDimensions_Profiles.Items.Count - 1
                    End If
                End If

                ' The OK-side add button follows whether any SHS profile remains and the fy
                ' state.
                btn_Add.Enabled = lst_SHSDimensions_Profiles.Items.Count > 0 AndAlso ((InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False OrElse (txt_fy.Tag = String.Empty))

            End If
        End If

    End Sub

#End Region ' Addition and removal of profiles to/from the set of profiles in SHS - case defined by the structure dimensions

#Region "Section dimensions selected in the list of values (case defined in the current catalogue)"

    Private Sub ShowSHSDimensions()

        ' V2.0.0 GoTo is not used in VB.NET

        If lst_SHSDimensions_Profiles.SelectedIndices.Count > 0 Then

            MySection.Gamme = "SHS"
            ' Same pattern as the CHS case: the label is set only to serve as the lookup key
            ' before MySection is rebuilt from the catalogue entry.
            MySection.Etiquette = CType(lst_SHSDimensions_Profiles.SelectedItems.Item(0), String)
            MySection.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions

            ' Assignation of the cross section selected in the catalogue
            MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))

            ' ----- Grid for the steel of the section ----------------------------
            MAJ_grid_Steel(HSSteelBase, MyCatalogueSHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            ' ----- Display of the section characteristics ------------------------
            FillProperties()

            ' ----- Display of the section studied and of the reduction curve -----
            img_Profile.Invalidate()

            ' ----- Manage the activation of the add button -----------------------
            btn_Add.Enabled = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False OrElse (txt_fy.Tag = String.Empty)

            grid_Steel.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False
            img_ReductionCurve.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False
            grid_Properties.Visible = True
            img_Profile.Visible = True
            btn_SHSDimensions_Remove.Enabled = True

            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

            btn_OK.Enabled = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) = False OrElse (txt_fy.Tag = String.Empty)

        Else ' No profile was selected

            ' ----- Manage the activation of the add button -----------------------
            btn_Add.Enabled = False

            ' ----- Effacement du profil, de la courbe de réduction et des propriétés ------------
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            btn_SHSDimensions_Remove.Enabled = False

            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False

            btn_OK.Enabled = True

        End If

    End Sub

    Private Sub lst_SHSDimensions_Profiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_SHSDimensions_Profiles.SelectedIndexChanged
        ShowSHSDimensions()
    End Sub
#End Region ' Section dimensions selected in the list of values (case defined in the current catalogue)

#Region "Addition and removal of profiles to/from the set of profiles in RHS - case defined by the structure dimensions"

    Private Function CheckAllData_RHS() As Boolean

        ' Same rule as CheckAllData_SHS, extended to the five RHS boxes including h.
        Return Not ((txt_RHSDimensions_b.Tag <> String.Empty) OrElse (txt_RHSDimensions_h.Tag <> String.Empty) OrElse (txt_RHSDimensions_t.Tag <> String.Empty) OrElse (txt_RHSDimensions_Rint.Tag <> String.Empty) OrElse (txt_RHSDimensions_Rext.Tag <> String.Empty))

    End Function

#End Region ' Addition and removal of profiles to/from the set of profiles in RHS - case defined by the structure dimensions

End Class
