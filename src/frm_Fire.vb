''' <summary>
''' Edits the fire design settings of the current member in tabMembers through a working copy held
''' in MyFire, and writes that copy back to the member only when OK is clicked and it differs from
''' what is stored. On load, DefaultWindow fills the lists and hides or resizes groups by element
''' type, DataTransfer replaces MyFire with a cls_Fire built from the member, GestionLangue loads
''' translated captions and messages, and InitialiseWindow copies MyFire's values into the controls.
''' Control handlers write each choice into MyFire and rebuild the dependent lists of durations,
''' thicknesses and materials. The lBuild flag stays True while the window is being filled, so most
''' handlers return early instead of writing partly set control states back into MyFire.
''' </summary>
Public Class frm_Fire
    Private Const chr_Alpha As Char = "α"
    ''' <summary>
    ''' Put in front of "m" to label paint thicknesses in micrometres; the other protection types
    ''' show "mm".
    ''' </summary>
    Private Const chr_Micro As Char = "μ"
    ''' <summary>
    ''' Replaced by DataTransfer during load. It reaches the member only through btn_OK_Click, which
    ''' builds a new cls_Fire from it.
    ''' </summary>
    Private MyFire As New cls_Fire
    ''' <summary>
    ''' Starts True so that handlers raised while the window is built are ignored. The load handler
    ''' clears it at the end, and the calculation checkbox handler sets it again around
    ''' InitialiseWindow.
    ''' </summary>
    Private lBuild As Boolean = True
    ''' <summary>
    ''' Indexed by Enum_Mots. DefaultWindow fills English texts; GestionLangue translates entries 0
    ''' to 3, while entry 4 keeps its English text for the link failure message.
    ''' </summary>
    Private Mots() As String
    ''' <summary>
    ''' Indexed by Enum_Errors and passed to ErrorTextBox when the buckling coefficient entry is
    ''' rejected.
    ''' </summary>
    Private Errors() As String
    ''' <summary>
    ''' Filled by Load_Version_CommercialProduct and shown as "v N1.N2" on the material group.
    ''' </summary>
    Private Version As struc_VersionFireDatabase

    ''' <summary>
    ''' Parallel arrays filled by Load_DefinitionType1_ProductName, where one index refers to the
    ''' same product in all three. cmb_Material.SelectedIndex indexes them, so for commercial
    ''' products the combo items must stay in lst_ProductName order.
    ''' </summary>
    Private lst_ProductName() As String, lst_FabricantName() As String, lst_FabricantWebsite() As String
    Private lst_Duration() As Integer

    ''' <summary>
    ''' Positions in Mots; the value order must match the order in which DefaultWindow fills the
    ''' array, from Dimensions at 0 to Connect at 4.
    ''' </summary>
    Private Enum Enum_Mots
        Dimensions
        MechanicalLoad
        LoadCapacity
        MinDimensions
        Connect
    End Enum

    ''' <summary>
    ''' Explicit values 0 to 3 match the slots that GestionLangue allocates one by one with ReDim
    ''' Preserve.
    ''' </summary>
    Private Enum Enum_Errors
        ErrValue = 0
        ErrNumVal = 1
        ErrLimVal = 2
        ErrIntVal = 3
    End Enum

    ''' <summary>
    ''' Builds the working copy from the member's element type and stored Fire. btn_OK_Click later
    ''' compares MyFire with that stored Fire through SameFire.
    ''' </summary>
    Private Sub DataTransfer()
        MyFire = New cls_Fire(tabMembers(indMemberEnCours).ElementType, tabMembers(indMemberEnCours).Fire)
    End Sub

    ''' <summary>
    ''' Runs first on load. It sets up everything that depends on element type and orientation: the
    ''' duration list range, group visibility, the default position, the lfi caption and the form
    ''' height. InitialiseWindow later selects values into these lists.
    ''' </summary>
    Private Sub DefaultWindow()
        Dim DeltaTop As Integer, lLoad As Boolean
        Dim nMots As Integer = -1

        ' The array grows one slot per text, so each index lines up with Enum_Mots.
        nMots += 1
        ReDim Mots(nMots)
        Mots(0) = "Dimensions of the cross-section"

        nMots += 1
        ReDim Preserve Mots(nMots)
        Mots(1) = "Mechanical load"

        nMots += 1
        ReDim Preserve Mots(nMots)
        Mots(2) = "The load bearing capacity will be determined"

        nMots += 1
        ReDim Preserve Mots(nMots)
        Mots(3) = "The minimum dimensions of the cross-section will be determined"

        nMots += 1
        ReDim Preserve Mots(nMots)
        Mots(4) = "The internet access is not available"

        rbtn_Resistance.Checked = True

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
        ' Duration range by type: Steel R15 to R240, FullyEncased R30 to R240, other composite
        ' types R30 to R120. Non-steel lists start one step later, so the handlers convert between
        ' combo index and ind_Resistance with an offset of one for those types.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            For i As Enum_FireResistance = Enum_FireResistance.R15 To Enum_FireResistance.R240
                cmb_Resistance.Items.Add("R" & Duration(i))
            Next
            MyFire.ind_Resistance = Enum_FireResistance.R15
        ElseIf tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased Then
            For i As Enum_FireResistance = Enum_FireResistance.R30 To Enum_FireResistance.R240
                cmb_Resistance.Items.Add("R" & Duration(i))
            Next
            MyFire.ind_Resistance = Enum_FireResistance.R30
        Else
            For i As Enum_FireResistance = Enum_FireResistance.R30 To Enum_FireResistance.R120
                cmb_Resistance.Items.Add("R" & Duration(i))
            Next
            MyFire.ind_Resistance = Enum_FireResistance.R30
        End If
        cmb_Resistance.SelectedIndex = 0

        ' Protection, material and exposure apply to steel only; position and buckling length are
        ' hidden for fully encased members.
        grp_FireProtection.Visible = tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel
        grp_Material.Visible = tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel
        grp_Exposure.Visible = tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel
        grp_Position.Visible = (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.FullyEncased)
        grp_BucklingLength.Visible = (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.FullyEncased)
        grp_Restraints.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)

        ' Shown for steel only, and then only when GarledorOuELNEVIK is ELNEVIK or
        ' InformationMEMBER.lExpertMode is set.
        grp_Galvanization.Visible = ((tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel) AndAlso (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK OrElse InformationMEMBER.lExpertMode))

        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            ' Steel defaults are spray on three sides. UpdateProductType then brings the generic
            ' and commercial controls in line with the product type.
            rbtn_Contour.Checked = True
            MyFire.Protection = Enum_FireProtection.Contour
            rbtn_3sides.Checked = True
            MyFire.FireExposure = Enum_FireExposure.ThreeSides
            Call UpdateProductType()
        End If

        If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.FullyEncased Then
            ' Horizontal members default to Other and vertical members to top storey column. The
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
            Call ShowBucklingLength()

            ' Clears the box, then inserts "L", then "fi" raised by a negative char offset so it
            ' looks like a subscript, then " = " at normal height. Each SelectedText insert goes
            ' in at the caret left by the previous one.
            rtxt_Lfi.Text = System.String.Empty
            rtxt_Lfi.SelectedText = "L"
            rtxt_Lfi.SelectionCharOffset = -3
            rtxt_Lfi.SelectedText = "fi"
            rtxt_Lfi.SelectionCharOffset = 0
            rtxt_Lfi.SelectedText = " = "

            chk_Restraints.Checked = False
            MyFire.lIntermediateRestraints = False
            ' The restraints box can be ticked only for steel members.
            chk_Restraints.Enabled = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        End If

        ' The OK and Cancel buttons are anchored to the bottom, so shrinking the form moves them
        ' up into the space of the hidden groups. At the designer positions, a fully encased
        ' member gives 518 - 194 = 324, and the form loses 324 pixels.
        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.FullyEncased
                DeltaTop = btn_OK.Top - grp_FireProtection.Top
                Me.Height = Me.Height - DeltaTop
            ' The position and buckling groups move up into the row of the hidden protection
            ' group: 360 - 194 = 166. The form then shrinks by 166 + 47 + 6 = 219 to also drop the
            ' hidden restraints row. The buckling group takes the position group's height to fill
            ' its column.
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.CHS_I
                DeltaTop = grp_Position.Top - grp_FireProtection.Top
                grp_Position.Top -= DeltaTop
                grp_BucklingLength.Top -= DeltaTop
                Me.Height = Me.Height - (DeltaTop + grp_Restraints.Height + 6)
                grp_BucklingLength.Height = grp_Position.Height
            Case Enum_ElementTypes.Steel
                ' In this case the galvanization group is hidden, so the buckling group is
                ' stretched to the position group's height to close the gap.
                If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor _
                AndAlso InformationMEMBER.lExpertMode = False Then
                    grp_BucklingLength.Height = grp_Position.Height
                End If
        End Select

        Call Load_Version_CommercialProduct(FileMEMBER.CommercialFireProduct, Version, lLoad)
        ' The label keeps its designer text when the version cannot be loaded.
        If lLoad Then lbl_Version.Text = "v " & Version.N1 & "." & Version.N2
    End Sub

    ''' <summary>
    ''' Reads the "#FRMFIRE" block of the language file into a dictionary and sets the captions from
    ''' it. It then reads "#MESSAGEERREURS" into the same dictionary for the validation messages.
    ''' The dictionary is cleared between the two blocks so keys from the first cannot satisfy
    ''' lookups in the second.
    ''' </summary>
    Private Sub GestionLangue()
        Dim ListeMots As New Dictionary(Of String, String)
        Dim CreateDictionnary As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMFIRE")

        CreateDictionnary.CreationBloc(ListeMots)

        ' Item throws on a missing key. The first missing key skips all later captions in this
        ' block, which keep their earlier text, and a single message box reports the language
        ' file.
        Try
            Me.Text = ListeMots.Item("TITLE")
            btn_OK.Text = ListeMots.Item("BTNOK")
            btn_Cancel.Text = ListeMots.Item("BTNCANCEL")
            chk_FireCalculation.Text = ListeMots.Item("CALCULATION")

            grp_Options.Text = ListeMots.Item("OPTIONS")
            rbtn_Resistance.Text = ListeMots.Item("RESISTANCE")
            lbl_Thickness.Text = ListeMots.Item("LBLTHICKNESS")

            grp_FireProtection.Text = ListeMots.Item("FIREPROTECTION")
            rbtn_Contour.Text = ListeMots.Item("CONTOUR")
            rbtn_Hollow.Text = ListeMots.Item("HOLLOW")
            rbtn_Paint.Text = ListeMots.Item("PAINT")

            grp_Material.Text = ListeMots.Item("MATERIAL")
            grp_Exposure.Text = ListeMots.Item("EXPOSURE")
            rbtn_3sides.Text = ListeMots.Item("3SIDES")
            rbtn_4sides.Text = ListeMots.Item("4SIDES")

            rbtn_Generic.Text = ListeMots.Item("GENERIC")
            rbtn_Commercial.Text = ListeMots.Item("COMMERCIAL")

            grp_Position.Text = ListeMots.Item("POSITION")
            rbtn_ColumnTop.Text = ListeMots.Item("TOPSTOREY")
            rbtn_ColumnIntermediate.Text = ListeMots.Item("INTERSTOREY")
            rbtn_Other.Text = ListeMots.Item("OTHER")

            grp_BucklingLength.Text = ListeMots.Item("BUCKLING")

            grp_Restraints.Text = ListeMots.Item("GRPRESTRAINTS")
            chk_Restraints.Text = ListeMots.Item("RESTRAINTS")

            rbtn_NoThickness.Text = ListeMots.Item("NOTHICKNESS")

            lbl_ForMoreInfo.Text = ListeMots.Item("FORMOREINFO")

            ' Only the first four Mots entries are translated; the connection message keeps its
            ' English text.
            Mots(Enum_Mots.Dimensions) = ListeMots.Item("DIMENSIONS")
            Mots(Enum_Mots.MechanicalLoad) = ListeMots.Item("MECHANICALLOAD")
            Mots(Enum_Mots.LoadCapacity) = ListeMots.Item("LOADCAPACITY")
            Mots(Enum_Mots.MinDimensions) = ListeMots.Item("MINDIMENSIONS")

            ' Repeats DefaultWindow's steel versus composite caption choice, this time with
            ' translated text.
            Select Case tabMembers(indMemberEnCours).ElementType
                Case Enum_ElementTypes.Steel
                    lbl_Resistance.Text = ListeMots.Item("LBLRESISTANCE")
                    rbtn_Thickness.Text = ListeMots.Item("THICKNESS")
                Case Else
                    lbl_Resistance.Text = ListeMots.Item("MINDIMENSIONS")
                    rbtn_Thickness.Text = ListeMots.Item("DIMENSIONS")
            End Select

            grp_Galvanization.Text = ListeMots.Item("GALVANIZATION")
            chk_Galvanization.Text = ListeMots.Item("GALVANIZED")

        Catch ex As Exception
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            ListeMots.Clear()
        End Try

        ' English defaults come first, so a failed lookup below leaves usable messages.
        Dim nErrors As Integer = -1

        nErrors += 1
        ReDim Errors(nErrors)
        Errors(Enum_Errors.ErrValue) = "Enter a value"

        nErrors += 1
        ReDim Preserve Errors(nErrors)
        Errors(Enum_Errors.ErrNumVal) = "Enter a numerical value"

        nErrors += 1
        ReDim Preserve Errors(nErrors)
        Errors(Enum_Errors.ErrLimVal) = "Value out of limits"

        nErrors += 1
        ReDim Preserve Errors(nErrors)
        Errors(Enum_Errors.ErrIntVal) = "Enter an integer number"

        CreateDictionnary = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")

        CreateDictionnary.CreationBloc(ListeMots)

        ' Failures are silent here: the entry that failed and all later entries keep their English
        ' default.
        Try
            Errors(Enum_Errors.ErrValue) = ListeMots.Item("ERRVALEUR")
            Errors(Enum_Errors.ErrNumVal) = ListeMots.Item("ERRVALNUM")
            Errors(Enum_Errors.ErrLimVal) = ListeMots.Item("ERRVALHLIM")
            Errors(Enum_Errors.ErrIntVal) = ListeMots.Item("ERRVALINT")
        Catch ex As Exception
        Finally
            ListeMots.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Copies MyFire into the controls. It runs on load and whenever the calculation box is
    ''' toggled, always with lBuild True, so the Checked and SelectedIndex changes made here do not
    ''' write back into MyFire. When lCalculation is False, only the checkbox and the enabled states
    ''' change, and the other controls keep their DefaultWindow values.
    ''' </summary>
    Private Sub InitialiseWindow()
        With tabMembers(indMemberEnCours)
            hlp_Fire.HelpNamespace = FileMEMBER.Help
            If .ElementType = Enum_ElementTypes.Steel Then
                hlp_Fire.SetHelpKeyword(Me, "0016")
            Else
                hlp_Fire.SetHelpKeyword(Me, "0018")
            End If

            chk_FireCalculation.Checked = MyFire.lCalculation
            If MyFire.lCalculation Then
                rbtn_Resistance.Checked = (MyFire.Options = Enum_FireDesignOptions.Resistance)

                ' The duration list is rebuilt first because a commercial product can list its own
                ' durations, so a steel member's rating is selected by its text; other lists start
                ' at R30, so the index is ind_Resistance - 1.
                If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                    Call UpdateListDuree()

                    Select Case .ElementType
                        Case Enum_ElementTypes.Steel
                            cmb_Resistance.SelectedIndex = cmb_Resistance.Items.IndexOf("R" & Duration(MyFire.ind_Resistance))
                        Case Else
                            cmb_Resistance.SelectedIndex = MyFire.ind_Resistance - 1
                    End Select
                End If

                rbtn_Thickness.Checked = (MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load)

                If .ElementType = Enum_ElementTypes.Steel Then
                    rbtn_NoThickness.Checked = MyFire.lNotThickness
                    rbtn_Contour.Checked = (MyFire.Protection = Enum_FireProtection.Contour)
                    rbtn_Hollow.Checked = (MyFire.Protection = Enum_FireProtection.Hollow)
                    rbtn_Paint.Checked = (MyFire.Protection = Enum_FireProtection.Paint)

                    ' Must come before UpdateListMaterial, because board protection forces the
                    ' generic product type and that changes which list gets built.
                    Call UpdateProductType()

                    If MyFire.Protection = Enum_FireProtection.Paint Then
                        lbl_Thickness_Unit.Text = chr_Micro & "m"
                    Else
                        lbl_Thickness_Unit.Text = "mm"
                    End If

                    Call UpdateListMaterial()

                    ' Materials are selected by name. For commercial products the manufacturer
                    ' label and link come from the parallel arrays at the index that this name
                    ' selects; a name not in the list keeps the first item.
                    If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                        If cmb_Material.Items.Contains(MyFire.GenericMaterial.Name) Then cmb_Material.SelectedItem = MyFire.GenericMaterial.Name
                    Else
                        If cmb_Material.Items.Contains(MyFire.CommercialProduct.Name) Then cmb_Material.SelectedItem = MyFire.CommercialProduct.Name
                        lbl_Fabricant.Text = lst_FabricantName(cmb_Material.SelectedIndex)
                        lnk_Fabricant.Text = ShortLink(lst_FabricantWebsite(cmb_Material.SelectedIndex))
                    End If

                    rbtn_3sides.Checked = (MyFire.FireExposure = Enum_FireExposure.ThreeSides)
                    rbtn_4sides.Checked = (MyFire.FireExposure = Enum_FireExposure.FourSides)

                    rbtn_Generic.Checked = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic)
                    rbtn_Commercial.Checked = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)

                    ' The thickness list exists only in thickness mode. The stored index is
                    ' restored unless "No thickness" is chosen.
                    If MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load Then
                        Call UpdateListThickness()
                        If MyFire.lNotThickness = False Then cmb_Thickness.SelectedIndex = MyFire.ind_Thickness()
                    End If

                    chk_Galvanization.Checked = MyFire.lGalvanizedSteelProfile
                End If

                ' Position and restraints are restored for every member but the fully encased one,
                ' whose window shows no position. ShowBucklingLength then shows the coefficient and
                ' makes it editable or read-only.
                If .ElementType <> Enum_ElementTypes.FullyEncased Then
                    rbtn_ColumnTop.Checked = (MyFire.ElementPosition = Enum_ElementPosition.ColumnTopStorey)
                    rbtn_ColumnIntermediate.Checked = (MyFire.ElementPosition = Enum_ElementPosition.ColumnIntermediateStorey)
                    rbtn_Other.Checked = (MyFire.ElementPosition = Enum_ElementPosition.Other)
                    Call ShowBucklingLength()
                    chk_Restraints.Checked = MyFire.lIntermediateRestraints
                End If
            End If

            ' Runs last so that the enabled states reflect lCalculation and lNotThickness once all
            ' values are in place.
            Call ActivateWindow()
        End With
    End Sub

    ''' <summary>
    ''' Order matters: layout and lists first, then the working copy, then the captions, then the
    ''' values into controls. Handlers stay muted until lBuild is cleared at the end.
    ''' </summary>
    Private Sub frm_Fire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Me.DefaultWindow()
        Call Me.DataTransfer()
        Call Me.GestionLangue()
        Call Me.InitialiseWindow()
        lBuild = False
    End Sub

    ''' <summary>
    ''' The resistance combo and its unit show only in resistance mode. The thickness panel shows
    ''' only for steel in thickness mode, and each combo is enabled only when its list has items.
    ''' </summary>
    Private Sub ActivateOptions()
        grp_Options.Enabled = MyFire.lCalculation
        cmb_Resistance.Enabled = (MyFire.lCalculation AndAlso cmb_Resistance.Items.Count > 0)
        cmb_Resistance.Visible = MyFire.Options = Enum_FireDesignOptions.Resistance
        lbl_Resistance_Unit.Visible = MyFire.Options = Enum_FireDesignOptions.Resistance
        panel_Thickness.Enabled = (MyFire.lCalculation AndAlso cmb_Thickness.Items.Count > 0)
        panel_Thickness.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load)
    End Sub

    Private Sub ActivateMaterial()
        grp_Material.Enabled = MyFire.lCalculation
        cmb_Material.Enabled = (MyFire.lCalculation AndAlso cmb_Material.Items.Count > 0)

    End Sub

    ''' <summary>
    ''' Every group follows lCalculation. Column positions also need a vertical member. The
    ''' protection and material groups also go off when no thickness is chosen, which overrides what
    ''' ActivateMaterial set on grp_Material.
    ''' </summary>
    Private Sub ActivateWindow()
        Call ActivateOptions()
        Call ActivateMaterial()

        grp_Exposure.Enabled = MyFire.lCalculation
        grp_Position.Enabled = MyFire.lCalculation
        rbtn_ColumnTop.Enabled = (MyFire.lCalculation AndAlso tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Vertical)
        rbtn_ColumnIntermediate.Enabled = (MyFire.lCalculation AndAlso tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Vertical)
        rbtn_Other.Enabled = MyFire.lCalculation
        grp_BucklingLength.Enabled = MyFire.lCalculation
        grp_Restraints.Enabled = MyFire.lCalculation

        grp_FireProtection.Enabled = (MyFire.lCalculation AndAlso (MyFire.lNotThickness = False))
        grp_Material.Enabled = (MyFire.lCalculation AndAlso (MyFire.lNotThickness = False))

        grp_Galvanization.Enabled = MyFire.lCalculation
    End Sub

    Private Sub chk_FireCalculation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FireCalculation.CheckedChanged
        If lBuild = True Then Exit Sub

        MyFire.lCalculation = chk_FireCalculation.Checked

        ' Non-steel duration lists have no R15 entry, so a stored R15 is raised to R30 before the
        ' controls are rebuilt.
        If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel AndAlso MyFire.ind_Resistance = Enum_FireResistance.R15 Then
            MyFire.ind_Resistance = Enum_FireResistance.R30
        End If

        ' Muting the handlers here keeps InitialiseWindow's control updates from writing back into
        ' MyFire.
        lBuild = True
        Call InitialiseWindow()
        lBuild = False
    End Sub

    ''' <summary>
    ''' Rebuilds the duration list in resistance mode only. Generic products use the same fixed
    ''' ranges as DefaultWindow; commercial products take the durations that
    ''' Load_DefinitionType1_Duration returns for the product under paint or spray. After Clear the
    ''' combo has no selection, so selecting item 0 raises SelectedIndexChanged; outside the build,
    ''' this resets ind_Resistance to the first listed duration.
    ''' </summary>
    Private Sub UpdateListDuree()
        If MyFire.Options = Enum_FireDesignOptions.Resistance Then
            cmb_Resistance.Items.Clear()

            If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
                    For i As Enum_FireResistance = Enum_FireResistance.R15 To Enum_FireResistance.R240
                        cmb_Resistance.Items.Add("R" & Duration(i))
                    Next
                ElseIf tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased Then
                    For i As Enum_FireResistance = Enum_FireResistance.R30 To Enum_FireResistance.R240
                        cmb_Resistance.Items.Add("R" & Duration(i))
                    Next
                Else
                    For i As Enum_FireResistance = Enum_FireResistance.R30 To Enum_FireResistance.R120
                        cmb_Resistance.Items.Add("R" & Duration(i))
                    Next
                End If
            Else
                Dim QttDuration() As Integer = Nothing

                Select Case MyFire.Protection
                    Case Enum_FireProtection.Paint
                        Call Load_DefinitionType1_Duration(enu_ProductType_Type1.IntumescentPaint1, MyFire.CommercialProduct.Name, QttDuration)
                    Case Enum_FireProtection.Contour
                        Call Load_DefinitionType1_Duration(enu_ProductType_Type1.Spray1, MyFire.CommercialProduct.Name, QttDuration)
                End Select

                For j As Integer = 0 To QttDuration.GetUpperBound(0)
                    cmb_Resistance.Items.Add("R" & QttDuration(j))
                Next
            End If

            cmb_Resistance.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' rbtn_Thickness has no handler of its own. Both radios share grp_Options, so selecting it
    ''' unchecks rbtn_Resistance and runs this handler with Checked False.
    ''' </summary>
    Private Sub rbtn_Resistance_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles rbtn_Resistance.CheckedChanged
        If lBuild = True Then Exit Sub

        If rbtn_Resistance.Checked = True Then
            MyFire.Options = Enum_FireDesignOptions.Resistance
            grp_FireProtection.Enabled = True
            grp_Material.Enabled = True
        Else
            MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load
            grp_FireProtection.Enabled = (MyFire.lNotThickness = False)
            grp_Material.Enabled = (MyFire.lNotThickness = False)
        End If

        Call UpdateListDuree()
        Call UpdateListThickness()

        If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel AndAlso MyFire.ind_Resistance = Enum_FireResistance.R15 Then
            MyFire.ind_Resistance = Enum_FireResistance.R30
        End If

        ' UpdateListThickness has just selected the first thickness, and that value is stored
        ' unless "No thickness" is chosen.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel _
        AndAlso MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load _
        AndAlso Not MyFire.lNotThickness Then
            MyFire.Thickness = cmb_Thickness.SelectedItem
        End If

        Call ActivateOptions()
    End Sub

    ''' <summary>
    ''' Board protection has only generic products, so it forces Generic and disables Commercial.
    ''' The manufacturer, version and link controls are shown only for commercial products.
    ''' </summary>
    Private Sub UpdateProductType()
        If MyFire.Protection = Enum_FireProtection.Hollow Then
            ' Outside the build, this also raises rbtn_Generic's handler, which rebuilds the
            ' material list.
            rbtn_Generic.Checked = True
            MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic
        End If

        rbtn_Commercial.Enabled = (MyFire.Protection <> Enum_FireProtection.Hollow)

        lbl_Version.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
        lbl_Fabricant.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
        lbl_ForMoreInfo.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
        lnk_Fabricant.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
    End Sub

    ''' <summary>
    ''' Paint has no Handles clause here. Choosing it unchecks Contour or Hollow in the same group,
    ''' and that radio's event runs this handler with Paint already checked.
    ''' </summary>
    Private Sub rbtn_Protection_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_Contour.CheckedChanged, rbtn_Hollow.CheckedChanged
        If lBuild = True Then Exit Sub

        If rbtn_Contour.Checked = True Then MyFire.Protection = Enum_FireProtection.Contour
        If rbtn_Hollow.Checked = True Then MyFire.Protection = Enum_FireProtection.Hollow
        If rbtn_Paint.Checked = True Then MyFire.Protection = Enum_FireProtection.Paint

        ' The product type is settled first, then the materials, and the thickness and duration
        ' lists last, because those depend on the product selected by the material list.
        Call UpdateProductType()

        Call UpdateListMaterial()
        Call UpdateListThickness()
        Call UpdateListDuree()

        If MyFire.Protection = Enum_FireProtection.Paint Then
            lbl_Thickness_Unit.Text = chr_Micro & "m"
        Else
            lbl_Thickness_Unit.Text = "mm"
        End If
    End Sub

    ''' <summary>
    ''' Steel lists may hold a commercial product's own durations, so the rating is found by the
    ''' text shown. Other lists start at R30, hence the offset of one; for example, index 0 on a
    ''' composite member stores R15 + 1.
    ''' </summary>
    Private Sub cmb_Resistance_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Resistance.SelectedIndexChanged
        If lBuild = True Then Exit Sub

        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.Steel
                For I As Enum_FireResistance = Enum_FireResistance.R15 To Enum_FireResistance.R240
                    If cmb_Resistance.SelectedItem = "R" & Duration(I) Then MyFire.ind_Resistance = I
                Next
            Case Else
                MyFire.ind_Resistance = cmb_Resistance.SelectedIndex + 1
        End Select
    End Sub

    ''' <summary>
    ''' Generic lists hold formatted strings and commercial lists hold integers; either is stored
    ''' through VB conversion into Thickness.
    ''' </summary>
    Private Sub cmb_Thickness_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Thickness.SelectedIndexChanged
        If lBuild = True Then Exit Sub

        MyFire.Thickness = cmb_Thickness.SelectedItem
    End Sub

    Private Sub chk_Restraints_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Restraints.CheckedChanged
        If lBuild = True Then Exit Sub

        MyFire.lIntermediateRestraints = chk_Restraints.Checked
    End Sub

    ''' <summary>
    ''' Checking 4 sides unchecks 3 sides and raises this event, so one handler covers both choices.
    ''' </summary>
    Private Sub rbtn_3sides_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_3sides.CheckedChanged
        If lBuild = True Then Exit Sub

        If rbtn_3sides.Checked = True Then
            MyFire.FireExposure = Enum_FireExposure.ThreeSides
        Else
            MyFire.FireExposure = Enum_FireExposure.FourSides
        End If
    End Sub

    ''' <summary>
    ''' Checking Commercial unchecks Generic and arrives here as well. The product lists change with
    ''' the type, so the material list is rebuilt.
    ''' </summary>
    Private Sub rbtn_Generic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_Generic.CheckedChanged
        If lBuild = True Then Exit Sub

        If rbtn_Generic.Checked = True Then
            MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic
        Else
            MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial
        End If

        lbl_Version.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
        lbl_Fabricant.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
        lbl_ForMoreInfo.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)
        lnk_Fabricant.Visible = (MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial)

        Call UpdateListMaterial()
    End Sub

    ''' <summary>
    ''' The coefficient can be typed only for position Other; the column positions show the stored
    ''' value read-only. For example, 0.7 displays as "0.70". Setting Text also raises
    ''' txt_lfi_TextChanged.
    ''' </summary>
    Private Sub ShowBucklingLength()
        txt_lfi.Text = Format(MyFire.BucklingLengthCoef, "0.00")
        txt_lfi.ReadOnly = (MyFire.ElementPosition <> Enum_ElementPosition.Other)
    End Sub

    ''' <summary>
    ''' One of the three radios is always checked when this runs, so exactly one assignment applies,
    ''' whether the event came from checking or unchecking.
    ''' </summary>
    Private Sub rbtn_Position_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_ColumnTop.CheckedChanged, rbtn_ColumnIntermediate.CheckedChanged, rbtn_Other.CheckedChanged
        If lBuild = True Then Exit Sub

        If rbtn_ColumnTop.Checked = True Then MyFire.ElementPosition = Enum_ElementPosition.ColumnTopStorey
        If rbtn_ColumnIntermediate.Checked = True Then MyFire.ElementPosition = Enum_ElementPosition.ColumnIntermediateStorey
        If rbtn_Other.Checked = True Then MyFire.ElementPosition = Enum_ElementPosition.Other

        Call ShowBucklingLength()
    End Sub

    Private Sub chk_Galvanization_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Galvanization.CheckedChanged
        If lBuild = True Then Exit Sub
        MyFire.lGalvanizedSteelProfile = chk_Galvanization.Checked
    End Sub

    ''' <summary>
    ''' Validates on every keystroke while the position is Other. A return of 0 stores the parsed
    ''' value; any other code is passed to ErrorTextBox with the translated messages. The Tag marks
    ''' the text as invalid so that the Leave handler keeps it.
    ''' </summary>
    Private Sub txt_lfi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_lfi.TextChanged
        txt_lfi.Tag = System.String.Empty
        txt_lfi.ForeColor = ColorOK

        err_Fire.Clear()

        If MyFire.ElementPosition = Enum_ElementPosition.Other Then
            Dim lfiValue As Double
            Dim Err As Integer

            Err = ValideSaisieTextBox(txt_lfi.Text, True, False, 0, True, True, 2, False, lfiValue)

            If Err = 0 Then
                MyFire.BucklingLengthCoef = lfiValue
            Else
                Call ErrorTextBox(txt_lfi, Err, Me.err_Fire, True, False, 0, True, True, 2, Enum_TypeOfVariable.None, "c_fi", Errors(Enum_Errors.ErrValue), Errors(Enum_Errors.ErrNumVal), Errors(Enum_Errors.ErrLimVal), Errors(Enum_Errors.ErrIntVal))
                txt_lfi.Tag = "ERROR"
                txt_lfi.ForeColor = ColorError
            End If
        End If
    End Sub

    ''' <summary>
    ''' A valid entry is rewritten in the stored two-decimal form, so "0.5" becomes "0.50". Invalid
    ''' text stays as typed, with its error shown.
    ''' </summary>
    Private Sub txt_lfi_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_lfi.Leave
        If txt_lfi.Tag = System.String.Empty Then txt_lfi.Text = Format(MyFire.BucklingLengthCoef, "0.00")
    End Sub

    ''' <summary>
    ''' rbtn_WithThickness has no handler of its own; checking it unchecks this radio and lands
    ''' here. With no thickness, Thickness is 0 and the protection inputs are disabled; otherwise
    ''' the current combo item is stored.
    ''' </summary>
    Private Sub rbtn_NoThickness_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbtn_NoThickness.CheckedChanged
        MyFire.lNotThickness = rbtn_NoThickness.Checked

        cmb_Thickness.Enabled = Not MyFire.lNotThickness
        lbl_Thickness_Unit.Enabled = Not MyFire.lNotThickness

        grp_FireProtection.Enabled = Not MyFire.lNotThickness
        grp_Material.Enabled = Not MyFire.lNotThickness

        If MyFire.lNotThickness Then
            MyFire.Thickness = 0
        Else
            MyFire.Thickness = cmb_Thickness.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' The button's DialogResult is OK, so the form closes after this runs. A generic material is
    ''' taken by combo index from ProtectionMaterials(Protection), which relies on
    ''' UpdateListMaterial having added the names in that same order.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        With tabMembers(indMemberEnCours)
            If .ElementType = Enum_ElementTypes.Steel Then
                If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                    MyFire.GenericMaterial = New cls_GenericMaterial(ProtectionMaterials(MyFire.Protection)(cmb_Material.SelectedIndex))
                Else
                    MyFire.CommercialProduct.Name = cmb_Material.SelectedItem
                End If
            End If

            ' Stores a new cls_Fire only when the settings differ. It then marks the member
            ' modified and clears past results: steel profiles are reset to NoVerified and the
            ' composite section to not calculated, so they are checked again.
            If Not .Fire.SameFire(.ElementType, MyFire) Then
                .Fire = New cls_Fire(.ElementType, MyFire)
                .IsModified()

                If .ElementType = Enum_ElementTypes.Steel Then
                    Dim i As Integer
                    For i = 0 To .SelectedProfiles.Count - 1
                        .SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
                    Next
                Else
                    .CompositeSection.lCalculated = False
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilt in thickness mode only. Generic spray gives 10 to 50 mm in steps of 5, and generic
    ''' paint gives 50 to 4000 in steps of 50. Commercial ranges come from the database limits,
    ''' rounded inward to the step: spray with tmin 12 and tmax 48 gives ceil(2.4) = 3 to trunc(9.6)
    ''' = 9, so 15 to 45. The paint limits are first scaled by 1000/50. Board uses the
    ''' Thickness_Hollow values with one decimal.
    ''' </summary>
    Private Sub UpdateListThickness()
        If MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load Then
            Dim tmin As Double, tMax As Double
            Dim VerifMin As Integer, VerifMAX As Integer

            cmb_Thickness.Items.Clear()

            Select Case MyFire.Protection
                Case Enum_FireProtection.Contour
                    If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                        For i As Integer = 2 To 10
                            cmb_Thickness.Items.Add(Format(i * 5, "0"))
                        Next
                    Else
                        tmin = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.Spray1)(MyFire.CommercialProduct.Name).tmin
                        tMax = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.Spray1)(MyFire.CommercialProduct.Name).tmax

                        ' Math.Max keeps the lowest entry at one step or more, even when tmin is
                        ' 0.
                        VerifMin = Math.Max(Math.Ceiling(tmin / 5), 1)
                        VerifMAX = Math.Truncate(tMax / 5)

                        cmb_Thickness.Items.Clear()
                        For i As Integer = VerifMin To VerifMAX
                            cmb_Thickness.Items.Add(i * 5)
                        Next
                    End If
                Case Enum_FireProtection.Paint
                    If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                        For i As Integer = 1 To 80
                            cmb_Thickness.Items.Add(Format(i * 50, "0"))
                        Next
                    Else
                        tmin = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.IntumescentPaint1)(MyFire.CommercialProduct.Name).tmin
                        tMax = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.IntumescentPaint1)(MyFire.CommercialProduct.Name).tmax

                        VerifMin = Math.Max(Math.Ceiling(tmin / 50 * 1000), 1)
                        VerifMAX = Math.Truncate(tMax / 50 * 1000)

                        cmb_Thickness.Items.Clear()
                        For i As Integer = VerifMin To VerifMAX
                            cmb_Thickness.Items.Add(i * 50)
                        Next
                    End If
                Case Enum_FireProtection.Hollow
                    For j As Integer = 0 To Thickness_Hollow.GetUpperBound(0)
                        cmb_Thickness.Items.Add(Format(Thickness_Hollow(j), "0.0"))
                    Next
            End Select

            cmb_Thickness.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Generic names come from ProtectionMaterials(Protection) in list order. Commercial names come
    ''' from the parallel arrays, and the manufacturer label and link start at the first product.
    ''' Selecting item 0 outside the build raises the material handler, which rebuilds the durations
    ''' and thicknesses.
    ''' </summary>
    Private Sub UpdateListMaterial()
        cmb_Material.Items.Clear()

        If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
            For Each material As cls_GenericMaterial In ProtectionMaterials(MyFire.Protection)
                cmb_Material.Items.Add(material.Name)
            Next
        Else
            Select Case MyFire.Protection
                Case Enum_FireProtection.Paint
                    Call Load_DefinitionType1_ProductName(enu_ProductType_Type1.IntumescentPaint1, lst_ProductName, lst_FabricantName, lst_FabricantWebsite)
                Case Enum_FireProtection.Contour
                    Call Load_DefinitionType1_ProductName(enu_ProductType_Type1.Spray1, lst_ProductName, lst_FabricantName, lst_FabricantWebsite)
            End Select
            cmb_Material.Items.AddRange(lst_ProductName)
            lbl_Fabricant.Text = lst_FabricantName(0) & " & "
            lnk_Fabricant.Text = ShortLink(lst_FabricantWebsite(0))
        End If

        cmb_Material.Enabled = (cmb_Material.Items.Count > 0)
        If cmb_Material.Items.Count > 0 Then cmb_Material.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shortens only the shown text: a 55 character address becomes its first 40 characters plus
    ''' "...". The link handler opens the full address from lst_FabricantWebsite.
    ''' </summary>
    Private Function ShortLink(ByVal strName As String) As String
        If strName.Length > 40 Then
            Return strName.Substring(0, 40) & "..."
        Else
            Return strName
        End If
    End Function

    ''' <summary>
    ''' For commercial products, the name, company and website are copied from the parallel arrays
    ''' at the same index, and the label, link and tooltip show them. Each product has its own
    ''' thickness and duration ranges, so both lists are rebuilt.
    ''' </summary>
    Private Sub cmb_Material_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Material.SelectedIndexChanged
        If lBuild = True Then Exit Sub

        If MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then
            MyFire.CommercialProduct.Name = cmb_Material.SelectedItem
            MyFire.CommercialProduct.Company = lst_FabricantName(cmb_Material.SelectedIndex)
            MyFire.CommercialProduct.CompanyWebsite = lst_FabricantWebsite(cmb_Material.SelectedIndex)
            tip_Fire.SetToolTip(lnk_Fabricant, lst_FabricantWebsite(cmb_Material.SelectedIndex))
            lbl_Fabricant.Text = lst_FabricantName(cmb_Material.SelectedIndex) & " & "
            lnk_Fabricant.Text = ShortLink(lst_FabricantWebsite(cmb_Material.SelectedIndex))
        Else
            tip_Fire.SetToolTip(lnk_Fabricant, System.String.Empty)
        End If

        Call UpdateListDuree()
        Call UpdateListThickness()
    End Sub

    ''' <summary>
    ''' Opens the full address of the selected product. Any failure, such as no handler for the
    ''' address, shows the Mots(4) message instead of raising the error.
    ''' </summary>
    Private Sub lnk_Fabricant_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_Fabricant.LinkClicked
        Try
            StartWithSystem(lst_FabricantWebsite(cmb_Material.SelectedIndex))
        Catch ex As Exception
            MsgBox(Mots(4), MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
End Class
