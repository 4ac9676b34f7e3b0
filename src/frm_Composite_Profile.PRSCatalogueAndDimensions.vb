' Lets the composite-profile form take its steel section either from the PRS catalogue (a series,
' then a profile) or from hand-typed dimensions, and draws the result. Every path writes into
' MyCompositeSection.Section, then calls FillProperties and invalidates img_Profile, whose Paint
' handler redraws through DrawSectionProfile. Choosing a series fills the profile list and selects
' its first entry, and that selection loads the section. Each dimension box stores its state in
' Tag ("ERROR" or empty), and CheckAllData reads all five tags to decide whether Add is enabled.
' Custom sections are held in MyCataloguePRSDimensions, keyed by their Etiquette text, and
' mirrored one-to-one in lst_PRSDimensions_Profiles.
Imports ElnevikA3C.A3C_LTBN
Imports ElnevikA3C.A3C_LTBN.Cls_Dessin

Partial Public Class frm_Composite_Profile
    Inherits System.Windows.Forms.Form

#Region "Declaration des variables"

#End Region

#Region "Dessin de la section"

    ''' <summary>
    ''' Draws the current section into the given graphics, scaled to the client size of the picture
    ''' box that is passed in.
    ''' </summary>
    Public Sub DrawSectionProfile(ByVal MyGr As Graphics, ByVal Img As PictureBox)


        Dim MyLarg_panel As Single = Img.ClientRectangle.Width
        Dim MyHaut_panel As Single = Img.ClientRectangle.Height

        ' Display parameters are refreshed from the panel size before drawing, so DrawSection gets
        ' a MyParAff that matches the current box.
        Update_ParametresAffichage(MyLarg_panel, MyHaut_panel, 0)


        ' The imposed-Fy flag is copied from the checkbox on every paint, and StockFy is written
        ' only when it is checked, so an unchecked box leaves the last FyImposed value in place.
        MyCompositeSection.Section.AcierNew.lUser = Me.chk_FyImposed.Checked
        If MyCompositeSection.Section.AcierNew.lUser Then MyCompositeSection.Section.AcierNew.FyImpose = StockFy

        MyCompositeSection.Section.DrawSection(MyGr, MyHaut_panel, MyLarg_panel, MyParAff, False, True)

    End Sub

    ''' <summary>
    ''' Every repaint of img_Profile goes through here, so the Invalidate calls elsewhere in the
    ''' form are what bring a changed section onto the screen.
    ''' </summary>
    Private Sub img_Profile_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_Profile.Paint
        DrawSectionProfile(e.Graphics, Me.img_Profile)
    End Sub

#End Region

#Region "Show PRS Catalogue"

    ''' <summary>
    ''' Refills the profile list from the chosen series, in the dictionary's own key order, and
    ''' exits at once if no series is selected.
    ''' </summary>
    Private Sub lst_PRSCatalogue_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Serie.SelectedIndexChanged


        If Me.lst_PRSCatalogue_Serie.SelectedItems.Count <= 0 Then Exit Sub


        Me.lst_PRSCatalogue_Profile.Items.Clear()

        With CataloguePRS(CStr(Me.lst_PRSCatalogue_Serie.SelectedItem))
            For Each MyPRS As KeyValuePair(Of String, cls_Section) In .PRS
                Me.lst_PRSCatalogue_Profile.Items.Add(MyPRS.Key)
            Next
        End With

        If Me.lst_PRSCatalogue_Profile.Items.Count <= 0 Then Exit Sub
        ' Selecting index 0 raises the profile list's SelectedIndexChanged, which loads that first
        ' profile through ShowPRSCatalogue; an empty series leaves the list empty.
        Me.lst_PRSCatalogue_Profile.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Loads the selected catalogue profile into the section, or hides the views and disables OK
    ''' when either list is empty or has no selection.
    ''' </summary>
    Private Sub ShowPRSCatalogue()

        If Me.lst_PRSCatalogue_Serie.Items.Count <= 0 Then GoTo EraseProfile
        If Me.lst_PRSCatalogue_Serie.SelectedItems.Count <= 0 Then GoTo EraseProfile

        If Me.lst_PRSCatalogue_Profile.Items.Count <= 0 Then GoTo EraseProfile
        If Me.lst_PRSCatalogue_Profile.SelectedItems.Count <= 0 Then GoTo EraseProfile


        ' Gamme and Etiquette are set before TransfertFromCataloguePRS runs, so that call sees the
        ' chosen series and profile.
        Me.MyCompositeSection.Section.Gamme = CStr(lst_PRSCatalogue_Serie.SelectedItem)
        Me.MyCompositeSection.Section.Etiquette = CStr(lst_PRSCatalogue_Profile.SelectedItem)
        MyCompositeSection.Section.TransfertFromCataloguePRS()

        Me.FillProperties()

        Me.img_Profile.Invalidate()

        ' The steel grid and reduction curve are hidden only when expert mode and an imposed Fy
        ' are both on; in every other case they stay visible.
        Me.grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
        Me.img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

        Me.grid_Properties.Visible = True
        Me.img_Profile.Visible = True
        Me.btn_OK.Enabled = True

        Exit Sub

EraseProfile:

        Me.grid_Steel.Visible = False
        Me.img_ReductionCurve.Visible = False

        Me.grid_Properties.Visible = False
        Me.img_Profile.Visible = False
        Me.btn_OK.Enabled = False


    End Sub

    Private Sub lst_PRSCatalogue_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Profile.SelectedIndexChanged
        ShowPRSCatalogue()
    End Sub

#End Region

#Region "Show PRS Dimensions"

    ''' <summary>
    ''' Returns True only when all five dimension boxes have an empty Tag, meaning none of them was
    ''' left marked "ERROR".
    ''' </summary>
    Private Function CheckAllData() As Boolean

        Return CBool(IIf(Not (txt_PRSDimensions_Hw.Tag = String.Empty) OrElse _
    Not (txt_PRSDimensions_Bf.Tag = String.Empty) OrElse _
    Not (txt_PRSDimensions_Tf.Tag = String.Empty) OrElse _
    Not (txt_PRSDimensions_Tw.Tag = String.Empty) OrElse _
    Not (txt_PRSDimensions_Rc.Tag = String.Empty), False, True))

    End Function


    ''' <summary>
    ''' Checks a typed dimension and, if it is valid, writes it into the section in internal units,
    ''' then rebuilds the label, the properties and the drawing.
    ''' </summary>
    Private Sub txt_PRSDimensions_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Hw.TextChanged, txt_PRSDimensions_Bf.TextChanged, txt_PRSDimensions_Tf.TextChanged, txt_PRSDimensions_Tw.TextChanged, txt_PRSDimensions_Rc.TextChanged

        Dim bOK As Boolean = True

        Dim MyResult As Double
        ' Dispatch is on the control's Name; sender is used late-bound, so its Text, ForeColor and
        ' Tag are read without a cast.
        Select Case sender.Name

            Case Me.txt_PRSDimensions_Hw.Name

                ' A True return from ValideSaisieTextBox is handled as bad input; the maximum is
                ' passed scaled by kLengthUnits(mm), while GestionErreurTextBox takes the unscaled
                ' limit and the factor separately.
                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True,
                    (Limits.MAXHT * kLengthUnits(Enum_LengthUnits.mm)), False, MyResult) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, 0, True, False, Limits.MAXHT, True, True, kLengthUnits(Enum_LengthUnits.mm),
                        bOK, "hw", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case Me.txt_PRSDimensions_Bf.Name

                If ValideSaisieTextBox(sender.Text, True, False, 0, True, True,
                    (Limits.MAXBF * kLengthUnits(Enum_LengthUnits.mm)), False, MyResult) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, 0, True, False, Limits.MAXBF, True, True, kLengthUnits(Enum_LengthUnits.mm),
                        bOK, "bf", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            ' Unlike Hw and Bf, the Tf and Tw boxes also turn on a lower bound, taken from
            ' Limits.MINTF and Limits.MINTW.
            Case Me.txt_PRSDimensions_Tf.Name
                ''validation de la saisie
                If ValideSaisieTextBox(sender.Text, True, True, (Limits.MINTF * kLengthUnits(Enum_LengthUnits.mm)), True, True,
                    (Limits.MAXTF * kLengthUnits(Enum_LengthUnits.mm)), False, MyResult) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, Limits.MINTF, True, True, Limits.MAXTF, True, True, kLengthUnits(Enum_LengthUnits.mm),
                        bOK, "tf", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            Case Me.txt_PRSDimensions_Tw.Name
                ''validation de la saisie
                If ValideSaisieTextBox(sender.Text, True, True, (Limits.MINTW * kLengthUnits(Enum_LengthUnits.mm)), True, True,
                    (Limits.MAXTW * kLengthUnits(Enum_LengthUnits.mm)), False, MyResult) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, Limits.MINTW, True, True, Limits.MAXTW, True, True, kLengthUnits(Enum_LengthUnits.mm),
                        bOK, "tw", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

            ' For Rc the lower bound is 0, the two flags before the upper value are False and that
            ' value is 0, so no maximum is passed.
            Case Me.txt_PRSDimensions_Rc.Name

                If ValideSaisieTextBox(sender.Text, True, True, 0, False, False,
                    0, False, MyResult) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, Me.err_Calculation, 0, True, True, 0, False, False, kLengthUnits(Enum_LengthUnits.mm),
                        bOK, "r", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

        End Select

        ' bOK starts True and changes only through the GestionErreurTextBox call; when it ends
        ' False the box is tagged "ERROR", which keeps Add disabled until the text is corrected or
        ' Esc clears the tag.
        If Not bOK Then
            sender.Tag = "ERROR"
            Me.btn_PRSDimensions_Add.Enabled = False
        Else

            Select Case sender.Name
                Case Me.txt_PRSDimensions_Hw.Name
                    ' The Hw box does not set Hw itself: Ht is rebuilt as the entered value plus
                    ' twice the current Tf, so with Tf = 0.02 and an entry that converts to 0.5,
                    ' Ht becomes 0.54.
                    Dim tw_tf As Double = (MyResult / kLengthUnits(Enum_LengthUnits.mm))
                    MyCompositeSection.Section.Ht = (tw_tf) + 2 * MyCompositeSection.Section.Tf

                Case Me.txt_PRSDimensions_Bf.Name
                    MyCompositeSection.Section.Bf = (MyResult / kLengthUnits(Enum_LengthUnits.mm))
                Case Me.txt_PRSDimensions_Tf.Name
                    ' Hw is read before Tf changes, so the new Ht keeps that Hw and adds twice the
                    ' new Tf.
                    Dim tw_tf As Double = MyCompositeSection.Section.Hw
                    MyCompositeSection.Section.Tf = (MyResult / kLengthUnits(Enum_LengthUnits.mm))
                    MyCompositeSection.Section.Ht = (tw_tf) + 2 * MyCompositeSection.Section.Tf
                Case Me.txt_PRSDimensions_Tw.Name
                    MyCompositeSection.Section.Tw = (MyResult / kLengthUnits(Enum_LengthUnits.mm))
                Case Me.txt_PRSDimensions_Rc.Name
                    MyCompositeSection.Section.Rc = (MyResult / kLengthUnits(Enum_LengthUnits.mm))
            End Select
            sender.ForeColor = ColorOK
            Me.err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ' Add is enabled only when every box is free of errors and the section passes its own
            ' CheckPRS test.
            Me.btn_PRSDimensions_Add.Enabled = (CheckAllData() AndAlso MyCompositeSection.Section.CheckPRS)

            ' The label lists the five values multiplied by 1000, for example Hw 0.5, Bf 0.2, Tf
            ' 0.02, Tw 0.01 and Rc 0 give "PRS 500x200x20x10x0"; Add and the catalogue use this
            ' text as the key.
            MyCompositeSection.Section.Etiquette = "PRS " & (MyCompositeSection.Section.Hw * 1000) & "x" & (MyCompositeSection.Section.Bf * 1000) & _
                    "x" & (MyCompositeSection.Section.Tf * 1000) & "x" & (MyCompositeSection.Section.Tw * 1000) & "x" & (MyCompositeSection.Section.Rc * 1000)


            Me.FillProperties()

            Me.img_Profile.Invalidate()

        End If


    End Sub

    ''' <summary>
    ''' Rewrites all five boxes from the section in mm with one decimal, so text that was entered in
    ''' another form is shown again in a standard format.
    ''' </summary>
    Private Sub ShowValuesPRSDimensions()

        ' indDimensionUnit is forced to mm while the boxes are written and restored afterwards;
        ' each Text assignment can raise TextChanged, which validates and stores that value again.
        Dim SaveIndUnitLength As Enum_LengthUnits = CType(indDimensionUnit, Enum_LengthUnits)

        'mm
        indDimensionUnit = Enum_LengthUnits.mm
        ' The factor of 1000 matches the one used in the label, so the boxes show the same numbers
        ' that appear in the profile key.
        Me.txt_PRSDimensions_Hw.Text = Format((MyCompositeSection.Section.Hw * 1000), "0.0")
        Me.txt_PRSDimensions_Bf.Text = Format((MyCompositeSection.Section.Bf * 1000), "0.0")
        Me.txt_PRSDimensions_Tf.Text = Format((MyCompositeSection.Section.Tf * 1000), "0.0")
        Me.txt_PRSDimensions_Tw.Text = Format((MyCompositeSection.Section.Tw * 1000), "0.0")
        Me.txt_PRSDimensions_Rc.Text = Format((MyCompositeSection.Section.Rc * 1000), "0.0")

        indDimensionUnit = CType(SaveIndUnitLength, Short)

    End Sub

    Private Sub txt_PRSDimensions_GotFocusOrClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Hw.GotFocus, txt_PRSDimensions_Bf.GotFocus, txt_PRSDimensions_Tf.GotFocus, txt_PRSDimensions_Tw.GotFocus, txt_PRSDimensions_Rc.GotFocus, txt_PRSDimensions_Hw.Click, txt_PRSDimensions_Bf.Click, txt_PRSDimensions_Tf.Click, txt_PRSDimensions_Tw.Click, txt_PRSDimensions_Rc.Click
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' On leaving a valid box, the values are reformatted from the section; a box tagged "ERROR"
    ''' keeps its bad text so it can be corrected.
    ''' </summary>
    Private Sub txt_PRSDimensions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Hw.Leave, txt_PRSDimensions_Bf.Leave, txt_PRSDimensions_Tf.Leave, txt_PRSDimensions_Tw.Leave, txt_PRSDimensions_Rc.Leave

        If sender.Tag = String.Empty Then
            ShowValuesPRSDimensions()
            sender.SelectAll()
        End If

    End Sub

    Private Sub txt_PRSDimensions_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PRSDimensions_Hw.KeyPress, txt_PRSDimensions_Bf.KeyPress, txt_PRSDimensions_Tf.KeyPress, txt_PRSDimensions_Tw.KeyPress, txt_PRSDimensions_Rc.KeyPress

        If e.KeyChar = Chr(13) Then             '' ENTREE
            If sender.Tag = String.Empty Then
                ShowValuesPRSDimensions()
                sender.SelectAll()
            End If
        End If

        ' Esc drops the error mark and rewrites the boxes from the section; the section was never
        ' updated with the rejected text, so the last valid values come back.
        If e.KeyChar = Chr(27) Then                 '' ESC
            Me.err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty
            ShowValuesPRSDimensions()
            sender.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Stores the current typed section in the custom catalogue under its label, unless that label
    ''' is already present.
    ''' </summary>
    Private Sub btn_PRSDimensions_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PRSDimensions_Add.Click
        MyCompositeSection.Section.Gamme = "PRS"
        MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions

        Dim bAlreadyExist As Boolean = False

        ' Compares the key of the section with the label of the prs section
        For Each MySection As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
            ' The loop only sets bAlreadyExist when the key matches and IsTheSameGeometrySection
            ' agrees, but the ContainsKey test below rejects any matching label even when the
            ' geometry differs.
            If MySection.Key = MyCompositeSection.Section.Etiquette Then
                ' If is the good key, compares the complete section to see if it already exists
                If MySection.Value.IsTheSameGeometrySection(MyCompositeSection.Section) Then
                    bAlreadyExist = True
                    Exit For
                End If
            End If
        Next

        If Not bAlreadyExist AndAlso Not MyCataloguePRSDimensions.ContainsKey(MyCompositeSection.Section.Etiquette) Then

            ' A new cls_Section is built from the current section and stored, rather than the
            ' current section object itself.
            MyCataloguePRSDimensions.Add(MyCompositeSection.Section.Etiquette, _
                 New cls_Section(MyCompositeSection.Section))

            Me.lst_PRSDimensions_Profiles.Items.Add(MyCompositeSection.Section.Etiquette)
            Me.lst_PRSDimensions_Profiles.ClearSelected()
            ' Selecting the new last item raises SelectedIndexChanged, so ShowPRSDimensions runs
            ' and reloads the section from the entry that was just stored.
            Me.lst_PRSDimensions_Profiles.SelectedIndex = Me.lst_PRSDimensions_Profiles.Items.Count - 1


            Me.grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            Me.img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            btn_PRSDimensions_Remove.Enabled = True
            btn_OK.Enabled = True
        Else
            Call MsgBox(str_Exist, MsgBoxStyle.Information, Me.Text)
        End If


    End Sub

#End Region

#Region "Show Composite Catalogue"

    ''' <summary>
    ''' After the user confirms, removes every selected custom section from both the catalogue and
    ''' the list, then moves the selection to a nearby item.
    ''' </summary>
    Private Sub btn_PRSDimensions_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PRSDimensions_Remove.Click

        If Me.lst_PRSDimensions_Profiles.SelectedItems.Count <= 0 Then Exit Sub

        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.Icon = Me.Icon

        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            Dim lastIndexSelected As Integer = -1
            ' Removing from the highest selected position down keeps the lower indices valid; when
            ' the loop ends, lastIndexSelected holds the lowest removed position.
            For i As Integer = Me.lst_PRSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                lastIndexSelected = Me.lst_PRSDimensions_Profiles.SelectedIndices(i)
                MyCataloguePRSDimensions.Remove(CStr(lst_PRSDimensions_Profiles.SelectedItems(i)))
                lst_PRSDimensions_Profiles.Items.RemoveAt(lastIndexSelected)
            Next

            ' For example, with five items and positions 1 and 3 selected, three items remain and
            ' position 1 (the former item 2) is selected; if nothing is left at that position, the
            ' last item is selected instead.
            If lastIndexSelected > -1 AndAlso Me.lst_PRSDimensions_Profiles.Items.Count > lastIndexSelected Then
                Me.lst_PRSDimensions_Profiles.SelectedIndex = lastIndexSelected
            ElseIf Me.lst_PRSDimensions_Profiles.Items.Count > 0 Then
                Me.lst_PRSDimensions_Profiles.SelectedIndex = Me.lst_PRSDimensions_Profiles.Items.Count - 1
            End If

            btn_PRSDimensions_Remove.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0)
            btn_OK.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the section from the first selected custom entry and refreshes the steel grid,
    ''' properties and drawing, or hides them all when nothing is selected.
    ''' </summary>
    Private Sub ShowPRSDimensions()

        If Me.lst_PRSDimensions_Profiles.SelectedIndices.Count <= 0 Then GoTo EraseProfile

        MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
        MyCompositeSection.Section.Gamme = "PRS"
        MyCompositeSection.Section.Etiquette = CStr(Me.lst_PRSDimensions_Profiles.SelectedItems.Item(0))

        ' The Etiquette set just above serves only as the lookup key, because
        ' MyCompositeSection.Section is then replaced by a new cls_Section built from the stored
        ' entry.
        MyCompositeSection.Section = New cls_Section(MyCataloguePRSDimensions(MyCompositeSection.Section.Etiquette))

        With MyCompositeSection.Section

            ' The steel grid is refreshed from the grade, quality and reduction of the loaded
            ' section, so it follows whichever custom profile is selected.
            MAJ_grid_Steel(NewSteelBase, MyNewCatalogue.CorIndStd, OptionsDataBase.ChoiceSteel, .AcierNew.Nuance, .AcierNew.Qualite, .AcierNew.Reduction)

        End With

        Me.FillProperties()

        Me.img_Profile.Invalidate()

        ' The same rule as for catalogue profiles applies here: the steel views are hidden only
        ' when expert mode and an imposed Fy are both on.
        Me.grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
        Me.img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

        Me.grid_Properties.Visible = True
        Me.img_Profile.Visible = True
        Me.btn_PRSDimensions_Remove.Enabled = True
        Me.btn_OK.Enabled = True

        Exit Sub

EraseProfile:

        Me.grid_Steel.Visible = False
        Me.img_ReductionCurve.Visible = False

        Me.grid_Properties.Visible = False
        Me.img_Profile.Visible = False
        Me.btn_PRSDimensions_Remove.Enabled = False
        Me.btn_OK.Enabled = False

    End Sub

    Private Sub lst_PRSDimensions_Profiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSDimensions_Profiles.SelectedIndexChanged
        ShowPRSDimensions()
    End Sub

#End Region

    Private Sub img_ReductionCurve_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles img_ReductionCurve.Paint

        ' For the PriroNor version outside expert mode, no curve is drawn for S235 or S275.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode AndAlso (MyCompositeSection.Section.AcierNew.Nuance = "S235" OrElse MyCompositeSection.Section.AcierNew.Nuance = "S275") Then
            Exit Sub
        End If

        ' Height is passed before width, the same order DrawSectionProfile uses when it calls
        ' DrawSection.
        DrawReductionCurves(e.Graphics, img_ReductionCurve.ClientRectangle.Height, img_ReductionCurve.ClientRectangle.Width)

    End Sub
End Class
