' Lets the user define welded I-sections (PRS) by typing the web height, flange width, flange
' thickness, web thickness and root radius, and keeps a catalogue of these sections keyed by their
' label. Each edit is checked against limits and written into the shared MySection. A valid edit
' then rebuilds the label, the property grid and the profile drawing. A box left in error is
' tagged, so leaving it or pressing Enter keeps the bad text for correction. Add stores a new
' section built from MySection and selects it in the list, and each selection change rebuilds
' MySection from the stored entry.
Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"

#End Region

#Region "Gestion des profils soudés PRS Dimensions"

    Private Sub txt_PRSDimensions_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Tw.TextChanged, txt_PRSDimensions_Tf.TextChanged, txt_PRSDimensions_Bf.TextChanged, txt_PRSDimensions_Hw.TextChanged, txt_PRSDimensions_Rc.TextChanged

        Dim _bOk As Boolean
        Dim _dDimension As Double
        Dim rDimension As Double

        ' The flag starts True and only GestionErreurTextBox, which receives it, can turn it False
        ' in this handler, so a box that passes ValideSaisieTextBox always counts as valid.
        _bOk = True

        ' sender is typed Object, so Name, Text, ForeColor and Tag are late-bound and the five
        ' boxes are told apart by control name.
        Select Case sender.Name

            Case txt_PRSDimensions_Hw.Name

                ' Web height has only an upper bound, scaled by kLengthUnits(2) for the check. The
                ' error routine gets the unscaled limit plus the factor, so it can word the
                ' message in "mm".
                If ValideSaisieTextBox(sender.Text, _
                                       True, _
                                       False, _
                                       0, _
                                       True, _
                                       True, _
                                       Limits.MAXHT * kLengthUnits(2), _
                                       False, _
                                       _dDimension) <> 0 Then

                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, _
                                         err_Calculation, _
                                         0, _
                                         True, _
                                         False, _
                                         Limits.MAXHT, _
                                         True, _
                                         True, _
                                         kLengthUnits(2), _
                                         _bOk, _
                                         "hw", _
                                         str_ERRVALEUR, _
                                         str_ERRVALNUM, _
                                         str_ERRVALHLIM, _
                                         "mm")

                End If

            Case txt_PRSDimensions_Bf.Name

                If ValideSaisieTextBox(sender.Text, _
                                       True, _
                                       False, _
                                       0, _
                                       True, _
                                       True, _
                                       Limits.MAXBF * kLengthUnits(2), _
                                       False, _
                                       _dDimension) <> 0 Then

                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, _
                                         err_Calculation, _
                                         0, _
                                         True, _
                                         False, _
                                         Limits.MAXBF, _
                                         True, _
                                         True, _
                                         kLengthUnits(2), _
                                         _bOk, _
                                         "bf", _
                                         str_ERRVALEUR, _
                                         str_ERRVALNUM, _
                                         str_ERRVALHLIM, _
                                         "mm")

                End If

            Case txt_PRSDimensions_Tf.Name

                ' Flange thickness, like web thickness below, is bounded on both sides, so the
                ' minimum flags are set and both limits are scaled for the check.
                If ValideSaisieTextBox(sender.Text, _
                                       True, _
                                       True, _
                                       Limits.MINTF * kLengthUnits(2), _
                                       True, _
                                       True, _
                                       Limits.MAXTF * kLengthUnits(2), _
                                       False, _
                                       _dDimension) <> 0 Then

                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, _
                                         err_Calculation, _
                                         Limits.MINTF, _
                                         True, _
                                         True, _
                                         Limits.MAXTF, _
                                         True, _
                                         True, _
                                         kLengthUnits(2), _
                                         _bOk, _
                                         "tf", _
                                         str_ERRVALEUR, _
                                         str_ERRVALNUM, _
                                         str_ERRVALHLIM, _
                                         "mm")

                End If

            Case txt_PRSDimensions_Tw.Name

                If ValideSaisieTextBox(sender.Text, _
                                       True, _
                                       True, _
                                       Limits.MINTW * kLengthUnits(2), _
                                       True, _
                                       True, _
                                       Limits.MAXTW * kLengthUnits(2), _
                                       False, _
                                       _dDimension) <> 0 Then

                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, _
                                         err_Calculation, _
                                         Limits.MINTW, _
                                         True, _
                                         True, _
                                         Limits.MAXTW, _
                                         True, _
                                         True, _
                                         kLengthUnits(2), _
                                         _bOk, _
                                         "tw", _
                                         str_ERRVALEUR, _
                                         str_ERRVALNUM, _
                                         str_ERRVALHLIM, _
                                         "mm")

                End If

            Case txt_PRSDimensions_Rc.Name

                ' The root radius passes no upper limit and both upper flags are off, so any
                ' number is accepted above the lower setting. This is the only box without a
                ' maximum.
                If ValideSaisieTextBox(sender.Text, _
                                       True, _
                                       True, _
                                       0, _
                                       False, _
                                       False, _
                                       0, _
                                       False, _
                                       _dDimension) <> 0 Then

                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, _
                                         err_Calculation, _
                                         0, _
                                         True, _
                                         True, _
                                         0, _
                                         False, _
                                         False, _
                                         kLengthUnits(2), _
                                         _bOk, _
                                         "r", _
                                         str_ERRVALEUR, _
                                         str_ERRVALNUM, _
                                         str_ERRVALHLIM, _
                                         "mm")

                End If

        End Select

        ' Tag "ERROR" marks the box as invalid. The Leave and Enter handlers test this tag and
        ' skip refreshing, so the user's text stays visible, and Add stays disabled until a valid
        ' value arrives.
        If Not _bOk Then
            sender.Tag = "ERROR"
            btn_PRSDimensions_Add.Enabled = False
        Else

            Select Case sender.Name

                Case txt_PRSDimensions_Hw.Name

                    ' Values entered in the box's units are divided by kLengthUnits(2) before
                    ' going into MySection, the inverse of the scaling used for the limits.
                    rDimension = _dDimension / kLengthUnits(2)

                    ' Total height is rebuilt from the web plus two flanges: for a web of 0.4 and
                    ' flanges of 0.02, Ht becomes 0.4 + 2 × 0.02 = 0.44.
                    MySection.Ht = rDimension + 2.0# * MySection.Tf

                Case txt_PRSDimensions_Bf.Name

                    MySection.Bf = _dDimension / kLengthUnits(2)

                Case txt_PRSDimensions_Tf.Name

                    ' Hw is read before Tf is overwritten, so Ht is rebuilt from the web height as
                    ' it stood plus two of the new flanges. With Hw 0.4 and a new Tf of 0.03, Ht
                    ' becomes 0.46.
                    rDimension = MySection.Hw

                    MySection.Tf = _dDimension / kLengthUnits(2)

                    MySection.Ht = rDimension + 2.0# * MySection.Tf

                Case txt_PRSDimensions_Tw.Name

                    MySection.Tw = _dDimension / kLengthUnits(2)

                Case txt_PRSDimensions_Rc.Name

                    MySection.Rc = _dDimension / kLengthUnits(2)

            End Select

            sender.ForeColor = ColorOK
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ' A valid field is not enough: Add also needs every other check in CheckAllData and
            ' the section-level check CheckPRS to pass.
            btn_PRSDimensions_Add.Enabled = (CheckAllData() AndAlso MySection.CheckPRS)

            ' The label multiplies each stored dimension by 1000. A section with Hw 0.4, Bf 0.2,
            ' Tf 0.02, Tw 0.01 and Rc 0 is labelled "PRS 400x200x20x10x0". The label is also the
            ' catalogue key used by Add and by the list.
            MySection.Etiquette = "PRS " & MySection.Hw * 1000.0# & "x" & MySection.Bf * 1000.0# & "x" & MySection.Tf * 1000.0# & "x" & _
                                  MySection.Tw * 1000.0# & "x" & MySection.Rc * 1000.0#

            FillProperties()

            img_Profile.Invalidate()

        End If

    End Sub

    Private Sub ShowValuesPRSDimensions()

        Dim OldValue As Enum_LengthUnits

        OldValue = indDimensionUnit
        indDimensionUnit = 2

        ' Writing each Text fires the TextChanged handler, which parses the value back into
        ' MySection and rebuilds Ht and the label. Because of the "0.0" format, the section ends
        ' up holding values rounded to one decimal in these display units.
        txt_PRSDimensions_Hw.Text = Format(MySection.Hw * 1000.0#, "0.0")
        txt_PRSDimensions_Bf.Text = Format(MySection.Bf * 1000.0#, "0.0")
        txt_PRSDimensions_Tf.Text = Format(MySection.Tf * 1000.0#, "0.0")
        txt_PRSDimensions_Tw.Text = Format(MySection.Tw * 1000.0#, "0.0")
        txt_PRSDimensions_Rc.Text = Format(MySection.Rc * 1000.0#, "0.0")

        ' The previous unit index is restored after the five boxes are rewritten, so the change to
        ' index 2 only lasts while the texts are filled.
        indDimensionUnit = CShort(OldValue)

    End Sub

    Private Sub txt_PRSDimensions_GotFocusOrClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Tw.Click, txt_PRSDimensions_Tw.GotFocus, txt_PRSDimensions_Tf.Click, txt_PRSDimensions_Tf.GotFocus, txt_PRSDimensions_Bf.Click, txt_PRSDimensions_Bf.GotFocus, txt_PRSDimensions_Hw.Click, txt_PRSDimensions_Hw.GotFocus, txt_PRSDimensions_Rc.Click, txt_PRSDimensions_Rc.GotFocus
        ' Selecting the whole text on click or focus lets a new value replace the old one by
        ' simply typing over it.
        sender.SelectAll()
    End Sub

    Private Sub txt_PRSDimensions_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Tw.Leave, txt_PRSDimensions_Tf.Leave, txt_PRSDimensions_Bf.Leave, txt_PRSDimensions_Hw.Leave, txt_PRSDimensions_Rc.Leave

        ' Only a box without an error tag is rewritten from MySection on leaving. An invalid entry
        ' stays as typed, with its error shown.
        If sender.Tag = String.Empty Then
            ShowValuesPRSDimensions()
            sender.SelectAll()
        End If

    End Sub

    Private Sub txt_PRSDimensions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PRSDimensions_Tw.KeyPress, txt_PRSDimensions_Tf.KeyPress, txt_PRSDimensions_Bf.KeyPress, txt_PRSDimensions_Hw.KeyPress, txt_PRSDimensions_Rc.KeyPress

        If e.KeyChar = ControlChars.Cr Then
            If sender.Tag = String.Empty Then
                ShowValuesPRSDimensions()
                sender.SelectAll()
            End If
        End If

        ' Escape (character 27) drops the error and tag before refreshing. This discards the
        ' invalid text and brings back the last accepted values, unlike Enter, which does nothing
        ' while the box is in error.
        If e.KeyChar = ChrW(27) Then
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ShowValuesPRSDimensions()
            sender.SelectAll()
        End If

    End Sub

    Private Sub btn_PRSDimensions_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PRSDimensions_Add.Click

        Dim MyProfile As KeyValuePair(Of String, cls_Section)
        Dim bExistAlready As Boolean

        ' The range and profile type are set on MySection before it is stored, so the catalogue
        ' entry carries them.
        MySection.Gamme = "PRS"
        MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions

        bExistAlready = False

        ' A section counts as present when its label matches, since the label is the catalogue key.
        For Each MyProfile In MyCatalogueDimensions
            If MyProfile.Key = MySection.Etiquette Then
                bExistAlready = True
                Exit For
            End If
        Next

        If Not bExistAlready Then

            ' A new cls_Section built from MySection is stored rather than MySection itself, so
            ' later edits to MySection do not reach the stored object.
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))

            lst_PRSDimensions_Profiles.Items.Add(MySection.Etiquette)
            ' ClearSelected drops any earlier selection so only the new last entry ends up
            ' selected. Each selection change runs ShowPRSDimensions, which reloads MySection from
            ' the catalogue.
            lst_PRSDimensions_Profiles.ClearSelected()
            lst_PRSDimensions_Profiles.SelectedIndex = lst_PRSDimensions_Profiles.Items.Count - 1
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            ' Add stays enabled unless expert mode imposes fy and the fy box carries an error tag.
            btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)
            btn_PRSDimensions_Remove.Enabled = True

        Else

            MsgBox(str_Exist, MsgBoxStyle.Information, Text)

        End If

    End Sub

    Private Sub btn_PRSDimensions_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PRSDimensions_Remove.Click

        Dim iIndice As Integer

        ' Removal needs at least one selected entry and a Yes from the shared confirmation form,
        ' which is relabelled with this form's text and icon first.
        If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then

            My.Forms.frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            My.Forms.frm_MsgBoxYesNo.Text = Text
            My.Forms.frm_MsgBoxYesNo.Icon = Icon

            If My.Forms.frm_MsgBoxYesNo.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then

                iIndice = -1

                ' Suppression du profil courant de la liste
                For i As Integer = lst_PRSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                    iIndice = lst_PRSDimensions_Profiles.SelectedIndices(i)
                    ' The catalogue entry is removed by its label before the list item goes,
                    ' because SelectedItems(i) must still be readable.
                    MyCatalogueDimensions.Remove(lst_PRSDimensions_Profiles.SelectedItems(i))

                    lst_PRSDimensions_Profiles.Items.RemoveAt(iIndice)

                Next

                ' The entry that moved into the lowest removed position is selected, or the new
                ' last entry if the removals reached the end. For five items with 3 and 4
                ' selected, iIndice is 3, three items remain and index 2 is selected.
                If iIndice > -1 AndAlso lst_PRSDimensions_Profiles.Items.Count > iIndice Then

                    lst_PRSDimensions_Profiles.SelectedIndex = iIndice

                Else
                    If lst_PRSDimensions_Profiles.Items.Count > 0 Then

                        lst_PRSDimensions_Profiles.SelectedIndex = lst_PRSDimensions_Profiles.Items.Count - 1

                    End If

                End If

                ' Add also requires a non-empty list, on top of the fy condition used elsewhere.
                btn_Add.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0) AndAlso (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)
                btn_PRSDimensions_Remove.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0)

            End If

        End If

    End Sub

    Private Sub ShowPRSDimensions()

        If lst_PRSDimensions_Profiles.SelectedIndices.Count > 0 Then

            MySection.Gamme = "PRS"
            ' The first selected label is the key used to fetch the stored section. MySection is
            ' replaced by a new object built from that entry, so editing it does not touch the
            ' catalogue object.
            MySection.Etiquette = lst_PRSDimensions_Profiles.SelectedItems(0)
            MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
            MySection = New cls_Section(MyCatalogueDimensions(MySection.Etiquette))

            ' The steel grid is refreshed with the grade, quality and reduction of the loaded
            ' section, so the grid matches the stored steel.
            MAJ_grid_Steel(NewSteelBase, _
                           Nothing, _
                           OptionsDataBase.ChoiceSteel, _
                           MySection.AcierNew.Nuance, _
                           MySection.AcierNew.Qualite, _
                           MySection.AcierNew.Reduction)

            FillProperties()

            img_Profile.Invalidate()

            btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            grid_Properties.Visible = True
            img_Profile.Visible = True
            btn_PRSDimensions_Remove.Enabled = True

            ' The imposed-fy check box shows only in expert mode. The fy box, its caption and unit
            ' show only when that box is also ticked, and OK is blocked while such an fy value is
            ' in error.
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)

        Else

            ' With nothing selected, every section-dependent control is hidden or disabled, but OK
            ' stays enabled.
            btn_Add.Enabled = False
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False

            grid_Properties.Visible = False
            img_Profile.Visible = False
            btn_PRSDimensions_Remove.Enabled = False

            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            btn_OK.Enabled = True

        End If

    End Sub

    Private Sub lst_PRSDimensions_Profiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_PRSDimensions_Profiles.SelectedIndexChanged
        ShowPRSDimensions()
    End Sub

#End Region

#Region "Lien avec la dataBase"

    Private Sub img_ReductionCurve_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_ReductionCurve.Paint

        ' Curves are omitted only in PriroNor without expert mode, for catalogue or dimension
        ' profiles of grade S235 or S275; every other case draws them.
        If (GarledorOuELNEVIK <> Enum_Version_ELNEVIK_PriroNor.PriroNor OrElse InformationMEMBER.lExpertMode) OrElse _
            (MySection.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue AndAlso MySection.TypeOfProfile <> enu_TypeOfProfile.Welded_Catalogue AndAlso MySection.TypeOfProfile <> enu_TypeOfProfile.Welded_Dimensions) OrElse _
            (MySection.AcierNew.Nuance <> "S235" AndAlso MySection.AcierNew.Nuance <> "S275") Then

            ' The curves are drawn over the picture box's whole client area, with the height
            ' passed before the width.
            DrawReductionCurves(e.Graphics, img_ReductionCurve.ClientRectangle.Height, img_ReductionCurve.ClientRectangle.Width)

        End If

    End Sub

#End Region

End Class
