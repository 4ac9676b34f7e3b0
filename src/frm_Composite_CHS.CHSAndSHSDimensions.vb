' Handles the dimension inputs for user-defined circular (CHS) and square (SHS) hollow sections on
' the composite form. Each text box is checked on every change, and accepted values go into the
' shared MySection. Its geometry and label are then rebuilt, and the properties grid and profile
' drawing refresh. Each box's Tag acts as its error flag: "ERROR" when rejected and empty when
' accepted, which the Add button, Leave, Enter and Escape handling all test. For CHS, the Add
' button stores a section in MyCatalogueDimensions and the list box. Selecting in that list
' reloads MySection from the catalogue and sets the visibility and OK-button state.
Imports Elnevik_Analys2D_A3C.modAnalys2D

Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

#Region "CHS Dimensions"

    ''' <summary>
    ''' Both CHS boxes share this handler, and sender.Name picks which limit applies. A True result
    ''' from ValideSaisieTextBox is treated as rejected input. lValid is only handed to
    ''' GestionErreurTextBox, so that call is the only place that can turn it False.
    ''' </summary>
    Private Sub txt_CHSDimensions_TextChanged(sender As Object, e As System.EventArgs) _
        Handles txt_CHSDimensions_Dext.TextChanged, _
                txt_CHSDimensions_t.TextChanged
        Dim lValid As Boolean = True

        Dim dValue As Double
        Select Case sender.Name
            Case txt_CHSDimensions_Dext.Name
                ' The maximum is given in display units (Limits.MAXD_CHS scaled by the mm factor),
                ' while GestionErreurTextBox receives the unscaled limit plus the factor
                ' separately, for its message in mm.
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXD_CHS * kLengthUnits(Enum_LengthUnits.mm), False, dValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXD_CHS, True, True, kLengthUnits(Enum_LengthUnits.mm), lValid, "Dext", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_CHSDimensions_t.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXT * kLengthUnits(Enum_LengthUnits.mm), False, dValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXT, True, True, kLengthUnits(Enum_LengthUnits.mm), lValid, "t", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If
        End Select

        ' On rejection, MySection keeps its previous value, so Escape or Leave can later restore
        ' the last accepted number.
        If lValid = False Then
            sender.Tag = "ERROR"
            btn_CHSDimensions_Add.Enabled = False
        Else
            Select Case sender.Name
                Case txt_CHSDimensions_Dext.Name
                    ' The entry is divided by the mm factor to store it in base units; the label
                    ' and display multiply by 1000 to get back to mm. If that factor is 1000,
                    ' typing 200 stores Dext = 0.2.
                    MySection.Dext = dValue / kLengthUnits(Enum_LengthUnits.mm)

                Case txt_CHSDimensions_t.Name
                    MySection.t = dValue / kLengthUnits(Enum_LengthUnits.mm)

            End Select

            sender.ForeColor = ColorOK

            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ' Add is enabled only when every CHS box is error-free and the section's own CHS check
            ' passes, so a box that is individually valid can still leave Add disabled.
            btn_CHSDimensions_Add.Enabled = CheckAllData_CHS() AndAlso MySection.CheckCHS()

            MySection.Gamme = "CHS"
            ' The label is built from mm values, for example Dext 0.2 and t 0.005 give "200x5".
            ' This label is the catalogue key used for duplicate detection and for later lookup.
            MySection.Etiquette = (MySection.Dext * 1000) & "x" & (MySection.t * 1000)

            FillProperties()

            img_Profile.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' indDimensionUnit is forced to mm while the boxes are rewritten, then restored, so the text
    ''' is always mm with one decimal. Each Text assignment raises TextChanged again, which
    ''' re-validates and re-stores the shown value.
    ''' </summary>
    Private Sub ShowValuesCHSDimensions()
        ' Sauvegarder l'unité sélectionnée
        Dim tmpUnit As Enum_LengthUnits = indDimensionUnit

        ' Changer puis sauvegarder l'unité dans le tableau des unités
        indDimensionUnit = Enum_LengthUnits.mm

        ' Afficher les valeurs
        txt_CHSDimensions_Dext.Text = Format((MySection.Dext * 1000), "0.0")
        txt_CHSDimensions_t.Text = Format((MySection.t * 1000), "0.0")

        ' Sauvegarder à nouveau l'unité dans le tableau des unités
        indDimensionUnit = tmpUnit

    End Sub

    Private Sub txt_CHSDimensions_GotFocusOrClick(sender As Object, e As System.EventArgs) _
       Handles txt_CHSDimensions_Dext.Click, _
               txt_CHSDimensions_Dext.GotFocus, _
               txt_CHSDimensions_t.Click, _
               txt_CHSDimensions_t.GotFocus

        ' Selecting the whole content lets a new value be typed straight over the old one.
        sender.SelectAll()

    End Sub

    Private Sub txt_CHSDimensions_Leave(sender As Object, e As System.EventArgs) _
        Handles txt_CHSDimensions_Dext.Leave, _
                txt_CHSDimensions_t.Leave
        ' Only an accepted entry is reformatted on leaving; a rejected one stays visible with its
        ' error mark so it can be corrected.
        If sender.Tag = String.Empty Then
            ShowValuesCHSDimensions()
            sender.SelectAll()
        End If

    End Sub

    Private Sub txt_CHSDimensions_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_CHSDimensions_Dext.KeyPress, _
                txt_CHSDimensions_t.KeyPress
        ' Déclenchée lors de l'appui sur une touche de saisie
        If e.KeyChar = ChrW(Keys.Return) AndAlso sender.Tag = String.Empty Then
            ' Enter normalises an accepted entry to the one-decimal mm form, for example "200"
            ' becomes "200.0".
            ShowValuesCHSDimensions()
            sender.SelectAll()

        End If

        ' Escape discards whatever is typed: the error mark and flag are cleared, and the boxes
        ' are refilled from MySection, which still holds the last accepted values.
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' Gestion erreur
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ShowValuesCHSDimensions()
            sender.SelectAll()
        End If

    End Sub

    Private Sub btn_CHSDimensions_Add_Click(sender As Object, e As System.EventArgs) _
        Handles btn_CHSDimensions_Add.Click

        ' These are set before the search so that the stored entry and the comparison carry the
        ' CHS type.
        MySection.Gamme = "CHS"
        MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions

        'RECHERCHE DOUBLONS
        Dim lExist As Boolean = False
        ' A match needs both the same key and the same geometry. The ContainsKey test below still
        ' blocks an equal key with different geometry, because a dictionary key can only be added
        ' once.
        For Each couple As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions
            If couple.Key = MySection.Etiquette AndAlso couple.Value.IsTheSameGeometrySection(MySection) Then
                lExist = True
                Exit For
            End If

        Next couple

        If Not lExist AndAlso Not MyCatalogueDimensions.ContainsKey(MySection.Etiquette) Then
            ' A new cls_Section built from MySection is stored rather than MySection itself, since
            ' MySection keeps being reassigned as the user edits or selects.
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))

            lst_CHSDimensions_Profiles.Items.Add(MySection.Etiquette)

            ' Sel the last profile added
            lst_CHSDimensions_Profiles.ClearSelected()
            ' Setting SelectedIndex raises SelectedIndexChanged, which runs ShowCHSDimensions and
            ' reloads MySection from the entry just added.
            lst_CHSDimensions_Profiles.SelectedIndex = lst_CHSDimensions_Profiles.Items.Count - 1

            ' Visibility
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            ' Enable button OK
            btn_OK.Enabled = MySection.Classe_CHS < 4 AndAlso (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)
            ' Add stays enabled after adding so further sections can be entered without retyping
            ' every field.
            btn_CHSDimensions_Add.Enabled = True

        Else
            MsgBox(str_Exist, MsgBoxStyle.Information, Me.Text)
        End If
    End Sub

    Private Sub btn_CHSDimensions_Remove_Click(sender As Object, e As System.EventArgs) _
        Handles btn_CHSDimensions_Remove.Click
        If lst_CHSDimensions_Profiles.SelectedItems.Count > 0 Then
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            If frm_MsgBoxYesNo.ShowDialog = DialogResult.Yes Then
                Dim lIndSelect As Integer = -1
                ' Selected entries are removed from the highest index down, so removing one never
                ' shifts the indices still to be visited. After the loop, lIndSelect holds the
                ' lowest removed index.
                For i As Integer = lst_CHSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                    lIndSelect = lst_CHSDimensions_Profiles.SelectedIndices(i)
                    ' The list item text is the catalogue key, so removing it by that text keeps
                    ' the list and MyCatalogueDimensions in step.
                    Call MyCatalogueDimensions.Remove(lst_CHSDimensions_Profiles.SelectedItems(i))
                    lst_CHSDimensions_Profiles.Items.RemoveAt(lIndSelect)

                Next

                ' The position of the first removed item is reselected if it still exists,
                ' otherwise the last item. For example, with five items and indices 1 and 3
                ' removed, index 1 (the former third item) is selected. Each reselection raises
                ' SelectedIndexChanged.
                If lIndSelect > -1 AndAlso lst_CHSDimensions_Profiles.Items.Count > lIndSelect Then
                    lst_CHSDimensions_Profiles.SelectedIndex = lIndSelect
                ElseIf lst_CHSDimensions_Profiles.Items.Count > 0 Then
                    lst_CHSDimensions_Profiles.SelectedIndex = lst_CHSDimensions_Profiles.Items.Count - 1
                End If

                ' Active bouton OK si la liste est rempli
                btn_OK.Enabled = lst_CHSDimensions_Profiles.Items.Count > 0 AndAlso MySection.Classe_CHS < 4 AndAlso (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs on every selection change and puts all controls in a state that matches the selection.
    ''' With nothing selected, every section-related control is hidden and OK is disabled.
    ''' </summary>
    Private Sub ShowCHSDimensions()
        If lst_CHSDimensions_Profiles.SelectedIndices.Count > 0 Then
            ' Assignation
            MySection.Gamme = "CHS"
            MySection.Etiquette = lst_CHSDimensions_Profiles.SelectedItems(0)
            MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions

            ' Only the label set above is used for the lookup. MySection is then replaced by a new
            ' object built from the catalogue entry, which replaces the Gamme and type assigned
            ' just before.
            MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))

            MAJ_grid_Steel(HSSteelBase, MyCatalogueCHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()

            img_Profile.Invalidate()

            ' A class 4 section cannot be confirmed: OK is disabled and the class 4 warning label
            ' is shown instead.
            If MySection.Classe_CHS < 4 Then
                ' Enable button OK
                btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse _
                                 txt_fy.Tag = String.Empty
                lbl_CHSDimensions_Class4.Visible = False
            Else
                btn_OK.Enabled = False
                lbl_CHSDimensions_Class4.Visible = True
            End If

            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            ' Affichage du catalogue
            grid_Properties.Visible = True
            img_Profile.Visible = True

            ' Activer la possibilité de supprimer le profilé
            btn_CHSDimensions_Remove.Enabled = True

            ' The imposed-fy controls exist only in expert mode, and the fy entry only appears
            ' when the checkbox is ticked.
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode

            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

        Else
            btn_OK.Enabled = False

            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False

            grid_Properties.Visible = False
            img_Profile.Visible = False

            btn_CHSDimensions_Remove.Enabled = False

            chk_FyImposed.Visible = False

            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False

        End If
    End Sub

    Private Sub lst_CHSDimensions_Profiles_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) _
        Handles lst_CHSDimensions_Profiles.SelectedIndexChanged
        ShowCHSDimensions()

    End Sub

#End Region

    Private Function CheckAllData_SHS() As Boolean
        ' True only when none of the four SHS boxes is flagged "ERROR".
        Return Not (txt_SHSDimensions_b.Tag <> String.Empty OrElse _
                    txt_SHSDimensions_t.Tag <> String.Empty OrElse _
                    txt_SHSDimensions_Rint.Tag <> String.Empty OrElse _
                    txt_SHSDimensions_Rext.Tag <> String.Empty)

    End Function

#Region "SHS Dimensions"

    ''' <summary>
    ''' This is the SHS counterpart of the CHS handler, covering width, thickness and the two corner
    ''' radii.
    ''' </summary>
    Private Sub txt_SHSDimensions_TextChanged(sender As Object, e As System.EventArgs) _
        Handles txt_SHSDimensions_b.TextChanged, _
                txt_SHSDimensions_t.TextChanged, _
                txt_SHSDimensions_Rint.TextChanged, _
                txt_SHSDimensions_Rext.TextChanged
        Dim lValid As Boolean = True

        Dim dValue As Double
        Select Case sender.Name
            Case txt_SHSDimensions_b.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXB_SHS * kLengthUnits(Enum_LengthUnits.mm), False, dValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXB_SHS, True, True, kLengthUnits(Enum_LengthUnits.mm), lValid, "b", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_SHSDimensions_t.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXT * kLengthUnits(Enum_LengthUnits.mm), False, dValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXT, True, True, kLengthUnits(Enum_LengthUnits.mm), lValid, "t", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_SHSDimensions_Rint.Name
                ' The radius boxes pass True where b and t pass False in the third argument, and
                ' GestionErreurTextBox receives the matching flag. This is the only difference in
                ' how the radii are checked.
                If ValideSaisieTextBox(sender.Text, True, True, 0, True, True, Limits.MAXR * kLengthUnits(Enum_LengthUnits.mm), False, dValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, True, Limits.MAXR, True, True, kLengthUnits(Enum_LengthUnits.mm), lValid, "Rint", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case txt_SHSDimensions_Rext.Name
                If ValideSaisieTextBox(sender.Text, True, True, 0, True, True, Limits.MAXR * kLengthUnits(Enum_LengthUnits.mm), False, dValue) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0, True, True, Limits.MAXR, True, True, kLengthUnits(Enum_LengthUnits.mm), lValid, "Rext", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

        End Select

        If lValid = False Then
            sender.Tag = "ERROR"
            btn_SHSDimensions_Add.Enabled = False
        Else
            Select Case sender.Name
                Case txt_SHSDimensions_b.Name
                    ' The stored value is divided by the mm factor into base units, as for CHS.
                    MySection.B = dValue / kLengthUnits(Enum_LengthUnits.mm)

                Case txt_SHSDimensions_t.Name
                    MySection.t = dValue / kLengthUnits(Enum_LengthUnits.mm)

                Case txt_SHSDimensions_Rint.Name
                    MySection.Rint = dValue / kLengthUnits(Enum_LengthUnits.mm)

                Case txt_SHSDimensions_Rext.Name
                    MySection.Rext = dValue / kLengthUnits(Enum_LengthUnits.mm)

            End Select


            sender.ForeColor = ColorOK

            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            btn_SHSDimensions_Add.Enabled = CheckAllData_SHS() AndAlso MySection.CheckSHS()

            MySection.Gamme = "SHS"
            ' The SHS label joins four mm values, for example "200x5x5x10" for B 0.2, t 0.005,
            ' Rint 0.005 and Rext 0.01.
            MySection.Etiquette = CStr(MySection.B * 1000) & "x" & CStr(MySection.t * 1000) & _
                                "x" & (MySection.Rint * 1000) & "x" & (MySection.Rext * 1000)

            FillProperties()

            img_Profile.Invalidate()

        End If
    End Sub

    ''' <summary>
    ''' The same mm-only redisplay as for CHS, applied to the four SHS boxes. Each assignment
    ''' re-runs the SHS change handler.
    ''' </summary>
    Private Sub ShowValuesSHSDimensions()
        ' Sauvegarder l'unité sélectionnée
        Dim tmpUnit As Enum_LengthUnits = indDimensionUnit

        ' Changer puis sauvegarder l'unité dans le tableau des unités
        indDimensionUnit = Enum_LengthUnits.mm

        ' Afficher les valeurs
        txt_SHSDimensions_b.Text = Format((MySection.B * 1000), "0.0")
        txt_SHSDimensions_t.Text = Format((MySection.t * 1000), "0.0")
        txt_SHSDimensions_Rint.Text = Format((MySection.Rint * 1000), "0.0")
        txt_SHSDimensions_Rext.Text = Format((MySection.Rext * 1000), "0.0")

        ' Sauvegarder à nouveau l'unité dans le tableau des unités
        indDimensionUnit = tmpUnit

    End Sub

    Private Sub txt_SHSDimensions_GotFocusOrClick(sender As Object, e As System.EventArgs) _
        Handles txt_SHSDimensions_b.Click, _
                txt_SHSDimensions_b.GotFocus, _
                txt_SHSDimensions_t.Click, _
                txt_SHSDimensions_t.GotFocus
        sender.SelectAll()

    End Sub

    ''' <summary>
    ''' As for CHS, only an error-free box is reformatted when it loses focus.
    ''' </summary>
    Private Sub txt_SHSDimensions_Leave(sender As Object, e As System.EventArgs) _
        Handles txt_SHSDimensions_Rint.Leave, _
                txt_SHSDimensions_Rext.Leave, _
                txt_SHSDimensions_t.Leave, _
                txt_SHSDimensions_b.Leave
        If sender.Tag = String.Empty Then
            ShowValuesSHSDimensions()
            sender.SelectAll()
        End If

    End Sub

    Private Sub txt_SHSDimensions_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_SHSDimensions_Rint.KeyPress, _
                txt_SHSDimensions_Rext.KeyPress, _
                txt_SHSDimensions_t.KeyPress, _
                txt_SHSDimensions_b.KeyPress
        ' Déclenchée lors de l'appui sur une touche de saisie
        If e.KeyChar = ChrW(Keys.Return) AndAlso sender.Tag = String.Empty Then
            ShowValuesSHSDimensions()
            sender.SelectAll()

        End If

        ' Escape restores all four SHS boxes from MySection, which drops unaccepted input in every
        ' one of them, not just the current box.
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' Gestion erreur
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ShowValuesSHSDimensions()
            sender.SelectAll()
        End If

    End Sub


#End Region

End Class
