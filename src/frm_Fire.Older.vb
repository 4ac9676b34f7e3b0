''' <summary>
''' Dialog that edits the fire-design settings of the current member, tabMembers(indMemberEnCours),
''' through a working cls_Fire held in MyFire. On load it lays out the controls for the member's
''' element type with default values, replaces MyFire with a copy built from the member's stored
''' Fire, applies the language texts, and then pushes MyFire's values into the controls. While
''' lBuild is True the event handlers return at once, so changes made by code do not write back into
''' MyFire. After loading, each handler copies one control's value into MyFire and refreshes the
''' dependent lists or enabled states. OK writes a new cls_Fire back to the member only when
''' SameFire reports a difference, and then clears the member's verification or calculation results.
''' </summary>
Public Class frm_Fire

    Private Const chr_Alpha As Char = ChrW(&H3B1)
    ''' <summary>
    ''' Greek mu, used to label paint thickness in micrometres.
    ''' </summary>
    Private Const chr_Micro As Char = ChrW(&H3BC)

    ''' <summary>
    ''' Working object that the controls edit; it is replaced in DataTransfer and only copied back
    ''' to the member in btn_OK_Click.
    ''' </summary>
    Private MyFire As New cls_Fire
    ''' <summary>
    ''' Starts True so that no handler writes into MyFire before frm_Fire_Load finishes; it is
    ''' raised again while InitialiseWindow is re-run.
    ''' </summary>
    Private lBuild As Boolean = True

    ''' <summary>
    ''' Each value is a position in Mots and must match the index filled for that word in
    ''' DefaultWindow.
    ''' </summary>
    Private Enum Enum_Mots As Integer
        Dimensions = 0
        MechanicalLoad = 1
        LoadCapacity = 2
        MinDimensions = 3
    End Enum
    Private Mots() As String

    ''' <summary>
    ''' Each value is a position in Errors; these texts are passed to ErrorTextBox in the order of
    ''' this enum.
    ''' </summary>
    Private Enum Enum_Errors As Integer
        ErrValue = 0
        ErrNumVal = 1
        ErrLimVal = 2
        ErrIntVal = 3
    End Enum
    Private Errors() As String

    Private Sub DataTransfer()

        ' Replaces the instance that DefaultWindow configured with one built from the member's
        ' stored Fire. The settings DefaultWindow wrote into the earlier instance are not carried
        ' over by this assignment; only the control states it set remain.
        MyFire = New cls_Fire(tabMembers(indMemberEnCours).ElementType, _
                                   tabMembers(indMemberEnCours).Fire)

    End Sub

    Private Sub DefaultWindow()

        Dim i As Integer

        '----------------------------------------
        'Default value of the various parameters
        '----------------------------------------

        'Words
        i = -1

        ' Mots grows one slot at a time to indexes 0 to 3, matching Enum_Mots. GestionLangue needs
        ' this array to exist before it translates it.
        i += 1
        ReDim Mots(i)
        Mots(0) = "Dimensions of the cross-section"

        i += 1
        ReDim Preserve Mots(i)
        Mots(1) = "Mechanical load"

        i += 1
        ReDim Preserve Mots(i)
        Mots(2) = "The load bearing capacity will be determined"

        i += 1
        ReDim Preserve Mots(i)
        Mots(3) = "The minimum dimensions of the cross-section will be determined"

        '2010_01_29
        rbtn_Resistance.Checked = True
        ' Steel members are designed for a protection thickness and the other types for minimum
        ' section dimensions, so the text of the second option differs.
        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.Steel
                lbl_Resistance.Text = "The thickness of fire protection will be determined"
                rbtn_Thickness.Text = "Thickness of the fire protection"
            Case Else
                lbl_Resistance.Text = "The minimum dimensions of the cross-section will be determined"
                rbtn_Thickness.Text = "Dimensions of the cross-section"
        End Select
        MyFire.Options = Enum_FireDesignOptions.Resistance

        cmb_Resistance.Items.Clear()
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            ' Steel lists R15 to R180, fully encased members R30 to R180, and any other type R30
            ' to R90. List index 0 therefore means R15 for steel and R30 otherwise, which is why
            ' other code converts between list index and enum with an offset of 0 or 1.
            For i_Resistance As Enum_FireResistance = Enum_FireResistance.R15 To Enum_FireResistance.R180
                cmb_Resistance.Items.Add("R" & Duration(i_Resistance))
            Next
            MyFire.ind_Resistance = Enum_FireResistance.R15
        Else
            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased Then
                For i_Resistance As Enum_FireResistance = Enum_FireResistance.R30 To Enum_FireResistance.R180
                    cmb_Resistance.Items.Add("R" & Duration(i_Resistance))
                Next
                MyFire.ind_Resistance = Enum_FireResistance.R30
            Else
                For i_Resistance As Enum_FireResistance = Enum_FireResistance.R30 To Enum_FireResistance.R90
                    cmb_Resistance.Items.Add("R" & Duration(i_Resistance))
                Next
                MyFire.ind_Resistance = Enum_FireResistance.R30
            End If
        End If
        ' This fires SelectedIndexChanged, but lBuild is still True, so MyFire is not touched.
        cmb_Resistance.SelectedIndex = 0


        ' Protection, material, exposure and restraints apply only to steel; position and buckling
        ' length are hidden only for fully encased members.
        grp_FireProtection.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        grp_Material.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        grp_Exposure.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        grp_Position.Visible = (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.FullyEncased)
        grp_BucklingLength.Visible = (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.FullyEncased)
        grp_Restraints.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)

        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then

            ' Protection is written to MyFire before the two list updates because both of them
            ' read MyFire.Protection to choose their contents.
            rbtn_Contour.Checked = True
            MyFire.Protection = Enum_FireProtection.Contour
            UpdateListThickness()
            UpdateListMaterial()

            rbtn_3sides.Checked = True
            MyFire.FireExposure = Enum_FireExposure.ThreeSides

        End If

        If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.FullyEncased Then

            ' Horizontal members default to Other and vertical ones to a top-storey column; the
            ' two column choices are enabled only for vertical members.
            If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                rbtn_Other.Checked = True
                MyFire.ElementPosition = Enum_ElementPosition.Other
            Else
                rbtn_ColumnTop.Checked = True
                MyFire.ElementPosition = Enum_ElementPosition.ColumnTopStorey
            End If

            rbtn_ColumnTop.Enabled = (tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Vertical)
            rbtn_ColumnIntermediate.Enabled = (tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Vertical)

            ShowBucklingLength()

            rtxt_Lfi.Text = String.Empty
            ' Builds the label L with a subscript fi: text is inserted at the caret, fi is lowered
            ' by 3 pixels, and the offset is reset to 0 so that " = " sits on the baseline.
            rtxt_Lfi.SelectedText = "L"
            rtxt_Lfi.SelectionCharOffset = -3
            rtxt_Lfi.SelectedText = "fi"
            rtxt_Lfi.SelectionCharOffset = 0
            rtxt_Lfi.SelectedText = " = "

            chk_Restraints.Checked = False
            MyFire.lIntermediateRestraints = False
            chk_Restraints.Enabled = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)

        End If

        'Adjustment of the window size (additional modification)
        Dim dif As Integer

        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.FullyEncased

                ' For fully encased members every group from grp_FireProtection down is hidden, so
                ' the form shrinks by the distance between that group's top and the OK button.
                dif = btn_OK.Top - grp_FireProtection.Top

                Me.Height = Me.Height - dif
                'de façon à faire apparaître le bouton OK : cette modification toute boîte si l'on change de langue !

            Case Enum_ElementTypes.PartiallyEncased
                ' For partially encased members the hidden steel groups leave a gap above
                ' grp_Position. Position and buckling groups move up by that gap, and the form
                ' shrinks by the gap plus the hidden restraints group and 6 pixels. Example:
                ' FireProtection at 100 and Position at 300 give dif = 200.
                dif = grp_Position.Top - grp_FireProtection.Top

                grp_Position.Top = grp_Position.Top - dif
                grp_BucklingLength.Top = grp_BucklingLength.Top - dif

                Me.Height = Me.Height - (dif + grp_Restraints.Height + 6)

        End Select


    End Sub


    Private Sub GestionLangue()

        ' One dictionary serves both language blocks; it is cleared in each Finally so that keys
        ' from the first block are gone before the second is read.
        Dim MyDictionnary As New Dictionary(Of String, String)
        Dim MyFile As cls_LinesOfFile

        '----------------------------------------
        'Management of the language of the window
        '----------------------------------------

        MyFile = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMFIRE")

        ' Fills MyDictionnary with the key/text pairs of the #FRMFIRE block of the language file.
        MyFile.CreationBloc(MyDictionnary)

        Try

            ' A missing key makes the Dictionary indexer throw KeyNotFoundException. Texts
            ' assigned before that key keep their translation, the rest keep their current text,
            ' and a message box is shown.
            Me.Text = MyDictionnary("TITLE")

            Me.btn_OK.Text = MyDictionnary("BTNOK")
            Me.btn_Cancel.Text = MyDictionnary("BTNCANCEL")

            Me.chk_FireCalculation.Text = MyDictionnary("CALCULATION")

            Me.grp_Options.Text = MyDictionnary("OPTIONS")
            Me.rbtn_Resistance.Text = MyDictionnary("RESISTANCE")
            Me.lbl_Thickness.Text = MyDictionnary("LBLTHICKNESS")

            Me.grp_FireProtection.Text = MyDictionnary("FIREPROTECTION")
            Me.rbtn_Contour.Text = MyDictionnary("CONTOUR")
            Me.rbtn_Hollow.Text = MyDictionnary("HOLLOW")
            Me.rbtn_Paint.Text = MyDictionnary("PAINT")

            Me.grp_Material.Text = MyDictionnary("MATERIAL")

            Me.grp_Exposure.Text = MyDictionnary("EXPOSURE")
            Me.rbtn_3sides.Text = MyDictionnary("3SIDES")
            Me.rbtn_4sides.Text = MyDictionnary("4SIDES")

            Me.grp_Position.Text = MyDictionnary("POSITION")
            Me.rbtn_ColumnTop.Text = MyDictionnary("TOPSTOREY")
            Me.rbtn_ColumnIntermediate.Text = MyDictionnary("INTERSTOREY")
            Me.rbtn_Other.Text = MyDictionnary("OTHER")

            Me.grp_BucklingLength.Text = MyDictionnary("BUCKLING")

            Me.grp_Restraints.Text = MyDictionnary("GRPRESTRAINTS")
            Me.chk_Restraints.Text = MyDictionnary("RESTRAINTS")

            Me.rbtn_NoThickness.Text = MyDictionnary("NOTHICKNESS")

            ' Relies on DefaultWindow having sized Mots; otherwise this assignment throws and ends
            ' in the Catch.
            Mots(Enum_Mots.Dimensions) = MyDictionnary("DIMENSIONS")
            Mots(Enum_Mots.MechanicalLoad) = MyDictionnary("MECHANICALLOAD")
            Mots(Enum_Mots.LoadCapacity) = MyDictionnary("LOADCAPACITY")
            Mots(Enum_Mots.MinDimensions) = MyDictionnary("MINDIMENSIONS")

            '2010_01_29

            Select Case tabMembers(indMemberEnCours).ElementType
                ' Overrides the texts DefaultWindow set on these two controls, using the same
                ' steel/other split.
                Case Enum_ElementTypes.Steel
                    Me.lbl_Resistance.Text = MyDictionnary("LBLRESISTANCE")
                    Me.rbtn_Thickness.Text = MyDictionnary("THICKNESS")
                Case Else
                    Me.lbl_Resistance.Text = MyDictionnary("MINDIMENSIONS")
                    Me.rbtn_Thickness.Text = MyDictionnary("DIMENSIONS")
            End Select


        Catch ex As Exception
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            MyDictionnary.Clear()
        End Try


        Dim i As Integer

        '----------------------------------------------
        'Management of the language of the error format
        '---------------------------------------------- 

        i = -1

        ' English defaults are set first, so any message the language file fails to supply still
        ' has a text.
        i += 1
        ReDim Errors(i)
        Errors(0) = "Enter a value"

        i += 1
        ReDim Preserve Errors(i)
        Errors(1) = "Enter a numerical value"

        i += 1
        ReDim Preserve Errors(i)
        Errors(2) = "Value out of limits"

        i += 1
        ReDim Preserve Errors(i)
        Errors(3) = "Enter an integer number"


        MyFile = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        MyFile.CreationBloc(MyDictionnary)

        Try

            ' A failure here is ignored silently: the key that failed and every key after it keep
            ' their English default.
            Errors(Enum_Errors.ErrValue) = MyDictionnary("ERRVALEUR")
            Errors(Enum_Errors.ErrNumVal) = MyDictionnary("ERRVALNUM")
            Errors(Enum_Errors.ErrLimVal) = MyDictionnary("ERRVALHLIM")
            Errors(Enum_Errors.ErrIntVal) = MyDictionnary("ERRVALINT")

        Catch ex As Exception
        Finally
            MyDictionnary.Clear()
        End Try

    End Sub

    Private Sub InitialiseWindow()

        ' The help topic depends on element type: one keyword for steel, another for all other
        ' types.
        hlp_Fire.HelpNamespace = FileMEMBER.Help

        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            hlp_Fire.SetHelpKeyword(Me, "0016")
        Else
            hlp_Fire.SetHelpKeyword(Me, "0018")
        End If

        ' Controls are restored from MyFire only when the calculation is on; otherwise the
        ' defaults from DefaultWindow stay and ActivateWindow disables them.
        chk_FireCalculation.Checked = MyFire.lCalculation
        If MyFire.lCalculation Then

            rbtn_Resistance.Checked = (MyFire.Options = Enum_FireDesignOptions.Resistance)

            If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                Select Case tabMembers(indMemberEnCours).ElementType
                    Case Enum_ElementTypes.Steel
                        ' Converts the enum to a list position. Steel lists start at R15, so no
                        ' offset is applied. For other lists cmb_Resistance_SelectedIndexChanged
                        ' stores index 0 as 1, and subtracting 1 here selects index 0 again.
                        cmb_Resistance.SelectedIndex = MyFire.ind_Resistance
                    Case Else
                        cmb_Resistance.SelectedIndex = MyFire.ind_Resistance - 1
                End Select
            End If

            rbtn_Thickness.Checked = (MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load)

            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then

                rbtn_NoThickness.Checked = MyFire.lNotThickness

                ' Refilling the list selects index 0. The stored thickness index is restored
                ' afterwards only in the thickness option when a protection thickness is chosen.
                UpdateListThickness()

                If MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load AndAlso Not MyFire.lNotThickness Then
                    cmb_Thickness.SelectedIndex = MyFire.ind_Thickness
                End If

                rbtn_Contour.Checked = (MyFire.Protection = Enum_FireProtection.Contour)
                rbtn_Hollow.Checked = (MyFire.Protection = Enum_FireProtection.Hollow)
                rbtn_Paint.Checked = (MyFire.Protection = Enum_FireProtection.Paint)

                '2010_01_29 MODIF
                If MyFire.Protection = Enum_FireProtection.Paint Then
                    ' Paint thickness is listed in micrometres; contour and hollow protection are
                    ' listed in millimetres.
                    lbl_Thickness_Unit.Text = chr_Micro & "m"
                Else
                    lbl_Thickness_Unit.Text = "mm"
                End If

                UpdateListMaterial()
                ' The combo holds only names, so the stored material is selected again by its
                ' name.
                cmb_Material.SelectedItem = MyFire.Material.Name

                rbtn_3sides.Checked = (MyFire.FireExposure = Enum_FireExposure.ThreeSides)
                rbtn_4sides.Checked = (MyFire.FireExposure = Enum_FireExposure.FourSides)

            End If

            ' Position, buckling length and restraints are restored for steel, and for partially
            ' encased members only when the simplified method is used.
            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel OrElse _
           (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.PartiallyEncased AndAlso MyFire.Method = Enum_FireCalculationMethod.Simplified) Then

                rbtn_ColumnTop.Checked = (MyFire.ElementPosition = Enum_ElementPosition.ColumnTopStorey)
                rbtn_ColumnIntermediate.Checked = (MyFire.ElementPosition = Enum_ElementPosition.ColumnIntermediateStorey)
                rbtn_Other.Checked = (MyFire.ElementPosition = Enum_ElementPosition.Other)

                ShowBucklingLength()

                chk_Restraints.Checked = MyFire.lIntermediateRestraints

            End If

        End If

        ActivateWindow()

    End Sub

    Private Sub frm_Fire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DefaultWindow()
        DataTransfer()
        GestionLangue()
        InitialiseWindow()

        ' Handlers act on user changes only from this point on.
        lBuild = False

    End Sub

    Private Sub ActivateOptions()

        grp_Options.Enabled = MyFire.lCalculation

        ' A combo with no items stays disabled even when the calculation is on.
        cmb_Resistance.Enabled = (MyFire.lCalculation AndAlso cmb_Resistance.Items.Count > 0)
        cmb_Resistance.Visible = (MyFire.Options = Enum_FireDesignOptions.Resistance)
        lbl_Resistance_Unit.Visible = (MyFire.Options = Enum_FireDesignOptions.Resistance)

        panel_Thickness.Enabled = (MyFire.lCalculation AndAlso cmb_Thickness.Items.Count > 0)
        ' For steel, the thickness panel and the resistance combo swap visibility with the design
        ' option.
        panel_Thickness.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso _
                                  MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load)

    End Sub

    Private Sub ActivateMaterial()

        grp_Material.Enabled = MyFire.lCalculation

        cmb_Material.Enabled = (MyFire.lCalculation AndAlso cmb_Material.Items.Count > 0)

    End Sub

    Private Sub ActivateWindow()

        Call ActivateOptions()
        Call ActivateMaterial()

        grp_Exposure.Enabled = MyFire.lCalculation
        grp_Position.Enabled = MyFire.lCalculation

        ' Column positions stay disabled for members that are not vertical, even when the
        ' calculation is on.
        rbtn_ColumnTop.Enabled = (MyFire.lCalculation AndAlso tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Vertical)
        rbtn_ColumnIntermediate.Enabled = (MyFire.lCalculation AndAlso tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Vertical)


        rbtn_Other.Enabled = MyFire.lCalculation

        grp_BucklingLength.Enabled = MyFire.lCalculation

        grp_Restraints.Enabled = MyFire.lCalculation

        ' These two lines run after ActivateMaterial and override its grp_Material setting. They
        ' also disable protection and material when no protection thickness is chosen.
        grp_FireProtection.Enabled = (MyFire.lCalculation AndAlso Not (MyFire.lNotThickness))
        grp_Material.Enabled = (MyFire.lCalculation AndAlso Not (MyFire.lNotThickness))

        chk_Restraints.Enabled = MyFire.lCalculation

    End Sub

    Private Sub chk_FireCalculation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FireCalculation.CheckedChanged
        If lBuild Then Exit Sub

        MyFire.lCalculation = chk_FireCalculation.Checked

        '2010_01_29

        If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then
            ' Lists for types other than steel have no R15 entry, so R15 is raised to R30 before
            ' InitialiseWindow maps the value to a list position.
            If MyFire.ind_Resistance = Enum_FireResistance.R15 Then
                MyFire.ind_Resistance = Enum_FireResistance.R30
            End If
        End If

        ' InitialiseWindow sets controls whose handlers would otherwise write back into MyFire, so
        ' lBuild is raised around the call.
        lBuild = True

        InitialiseWindow()

        lBuild = False

    End Sub

    Private Sub rbtn_Resistance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_Resistance.CheckedChanged
        If lBuild Then Exit Sub

        ' Only rbtn_Resistance is wired to this handler. When it is unchecked, the
        ' thickness/dimensions option has been chosen.
        If rbtn_Resistance.Checked Then
            MyFire.Options = Enum_FireDesignOptions.Resistance
        Else
            MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load
        End If

        ActivateOptions()

    End Sub

    Private Sub rbtn_Protection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles rbtn_Contour.CheckedChanged, rbtn_Hollow.CheckedChanged
        If lBuild Then Exit Sub

        ' All three buttons are read instead of sender, so the protection becomes whichever button
        ' is checked when this runs. Checking Paint unchecks one of the two wired buttons, and
        ' that raises this handler.
        If rbtn_Contour.Checked Then MyFire.Protection = Enum_FireProtection.Contour
        If rbtn_Hollow.Checked Then MyFire.Protection = Enum_FireProtection.Hollow
        If rbtn_Paint.Checked Then MyFire.Protection = Enum_FireProtection.Paint

        ' Both lists depend on the protection type. Their index-0 selection now reaches
        ' cmb_Thickness_SelectedIndexChanged and resets MyFire.Thickness to the first listed
        ' value.
        UpdateListThickness()
        UpdateListMaterial()

        '2010_01_29 MODIF
        If MyFire.Protection = Enum_FireProtection.Paint Then
            lbl_Thickness_Unit.Text = chr_Micro & "m"
        Else
            lbl_Thickness_Unit.Text = "mm"
        End If

    End Sub

    Private Sub cmb_Resistance_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Resistance.SelectedIndexChanged
        If lBuild Then Exit Sub

        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.Steel
                ' Stores the list position as the enum value for steel and one more than the
                ' position for other types, matching the offset undone in InitialiseWindow.
                MyFire.ind_Resistance = cmb_Resistance.SelectedIndex
            Case Else
                MyFire.ind_Resistance = cmb_Resistance.SelectedIndex + 1
        End Select


    End Sub

    Private Sub cmb_Thickness_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Thickness.SelectedIndexChanged
        If lBuild Then Exit Sub

        ' Items are formatted strings, so the selection is converted to Double using the current
        ' culture; for example "25" from the contour list becomes 25.0.
        MyFire.Thickness = CType(cmb_Thickness.SelectedItem, Double)

    End Sub

    Private Sub chk_Restraints_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Restraints.CheckedChanged
        If lBuild Then Exit Sub

        MyFire.lIntermediateRestraints = chk_Restraints.Checked

    End Sub

    Private Sub rbtn_3sides_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_3sides.CheckedChanged
        If lBuild Then Exit Sub

        If rbtn_3sides.Checked Then
            MyFire.FireExposure = Enum_FireExposure.ThreeSides
        Else
            ' Unchecking three sides means four sides, the only other exposure button.
            MyFire.FireExposure = Enum_FireExposure.FourSides
        End If

    End Sub

    Private Sub ShowBucklingLength()

        ' 2010_01_29

        txt_lfi.Text = Format(MyFire.BucklingLengthCoef, "0.00")
        ' The coefficient can be typed only for Other; for the column positions it is shown
        ' read-only.
        txt_lfi.ReadOnly = (MyFire.ElementPosition <> Enum_ElementPosition.Other)

    End Sub

    Private Sub rbtn_Position_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        rbtn_ColumnTop.CheckedChanged, _
        rbtn_ColumnIntermediate.CheckedChanged, _
        rbtn_Other.CheckedChanged
        If lBuild Then Exit Sub

        ' Each of the three buttons raises this handler when checked or unchecked. Testing Checked
        ' ensures that only the newly selected position is stored.
        If rbtn_ColumnTop.Checked Then
            MyFire.ElementPosition = Enum_ElementPosition.ColumnTopStorey
        End If

        If rbtn_ColumnIntermediate.Checked Then
            MyFire.ElementPosition = Enum_ElementPosition.ColumnIntermediateStorey
        End If

        If rbtn_Other.Checked Then
            MyFire.ElementPosition = Enum_ElementPosition.Other
        End If

        Call ShowBucklingLength()

    End Sub

    Private Sub txt_lfi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_lfi.TextChanged
        Dim ValTmp As Double
        Dim ERROR_NUM As Integer

        ' Error state is reset on every change, so a corrected entry clears an earlier error mark.
        txt_lfi.Tag = String.Empty
        txt_lfi.ForeColor = ColorOK
        err_Fire.Clear()

        ' Only the editable case is parsed. This handler has no lBuild check, so it also runs when
        ' ShowBucklingLength writes the text; in that case the Other position writes the same
        ' value back.
        If MyFire.ElementPosition = Enum_ElementPosition.Other Then

            ' Parses the text with the limits 0 and 2 passed in. A return of 0 means the text is
            ' valid and the number is in ValTmp; any other value is an error code handed to
            ' ErrorTextBox.
            ERROR_NUM = ValideSaisieTextBox(txt_lfi.Text, True, _
                         False, 0.0#, True, True, 2.0#, False, ValTmp)

            If ERROR_NUM = 0 Then
                MyFire.BucklingLengthCoef = ValTmp
            Else
                ErrorTextBox(txt_lfi, ERROR_NUM, err_Fire, True, _
                             False, 0.0#, True, True, 2.0#, _
                             Enum_TypeOfVariable.None, _
                             "c_fi", _
                             Errors(Enum_Errors.ErrValue), _
                             Errors(Enum_Errors.ErrNumVal), _
                             Errors(Enum_Errors.ErrLimVal), _
                             Errors(Enum_Errors.ErrIntVal))
                ' The ERROR tag stops txt_lfi_Leave from overwriting the bad text, while MyFire
                ' keeps its last valid coefficient.
                txt_lfi.Tag = "ERROR"
                txt_lfi.ForeColor = ColorError
            End If

        End If

    End Sub

    Private Sub txt_lfi_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_lfi.Leave
        ' A valid entry is rewritten to two decimals on leaving; for example 1.5 becomes 1.50.
        If txt_lfi.Tag = String.Empty Then
            txt_lfi.Text = Format(MyFire.BucklingLengthCoef, "0.00")
        End If
    End Sub

    Private Sub rbtn_NoThickness_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_NoThickness.CheckedChanged
        ' Unlike the other handlers this one has no lBuild check, so it also runs when
        ' InitialiseWindow sets the button, writing back the same value.
        MyFire.lNotThickness = rbtn_NoThickness.Checked

        cmb_Thickness.Enabled = Not MyFire.lNotThickness
        lbl_Thickness_Unit.Enabled = Not MyFire.lNotThickness
        grp_FireProtection.Enabled = Not MyFire.lNotThickness
        grp_Material.Enabled = Not MyFire.lNotThickness

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The combo stores only names, so the chosen material is looked up by position in the
        ' material list for the current protection and copied. With no selection, the previous
        ' material is kept.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso cmb_Material.SelectedIndex > -1 Then
            MyFire.Material = New cls_ProtectionMaterial(ProtectionMaterials(MyFire.Protection)(cmb_Material.SelectedIndex))
        End If


        ' Nothing is written when the settings are unchanged, so existing verification results
        ' remain.
        If Not tabMembers(indMemberEnCours).Fire.SameFire(tabMembers(indMemberEnCours).ElementType, MyFire) Then

            ' A new cls_Fire is built from MyFire instead of storing MyFire itself, so the member
            ' does not share the form's working object.
            tabMembers(indMemberEnCours).Fire = New cls_Fire(tabMembers(indMemberEnCours).ElementType, MyFire)
            tabMembers(indMemberEnCours).IsModified()

            'MODIF_2010_01_15

            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then

                Dim indP As Integer
                ' Changed fire settings invalidate results: each selected steel profile is reset
                ' to not verified, or the composite section is flagged as not calculated.
                For indP = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                    tabMembers(indMemberEnCours).SelectedProfiles(indP).VerifiedState = Enum_VerifiedState.NoVerified
                Next

            Else

                tabMembers(indMemberEnCours).CompositeSection.lCalculated = False

            End If

        End If

    End Sub

    Private Sub UpdateListThickness()

        Dim i As Integer

        cmb_Thickness.Items.Clear()

        Select Case MyFire.Protection
            Case Enum_FireProtection.Contour
                ' Contour thicknesses run from 10 to 50 mm in steps of 5 (i = 2 gives 10, i = 10
                ' gives 50). Paint runs from 50 to 4000 micrometres in steps of 50. Hollow values
                ' come from Thickness_Hollow.
                For i = 2 To 10
                    cmb_Thickness.Items.Add(Format(i * 5, "0"))
                Next
            Case Enum_FireProtection.Paint
                For i = 1 To 80
                    cmb_Thickness.Items.Add(Format(i * 50, "0"))
                Next
            Case Enum_FireProtection.Hollow
                For i = 0 To Thickness_Hollow.GetUpperBound(0)
                    cmb_Thickness.Items.Add(Format(Thickness_Hollow(i), "0.0"))
                Next
        End Select

        ' Index 0 is selected unconditionally, so the chosen list must hold at least one entry.
        ' When lBuild is False, this selection also sets MyFire.Thickness through the handler.
        cmb_Thickness.SelectedIndex = 0

    End Sub


    Private Sub UpdateListMaterial()
        Dim MyProtectionMaterial As cls_ProtectionMaterial

        cmb_Material.Items.Clear()

        For Each MyProtectionMaterial In ProtectionMaterials(MyFire.Protection)
            cmb_Material.Items.Add(MyProtectionMaterial.Name)
        Next

        ' An empty material list leaves the combo disabled with no selection, and btn_OK_Click
        ' then keeps the current material.
        cmb_Material.Enabled = (cmb_Material.Items.Count > 0)
        If cmb_Material.Items.Count > 0 Then cmb_Material.SelectedIndex = 0

    End Sub


End Class
