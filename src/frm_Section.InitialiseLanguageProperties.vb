' Sets up the section-editing form: it fills lists, unit labels and subscripted captions, replaces
' captions and messages with text from the language file, shows the steel grades and the property
' table of the working section, builds local section objects from the current member, and lists
' the catalogue series. InitialiseDefault must run before GestionLangue, because GestionLangue
' overwrites profile-type items by index. GestionLangue also fills the tab_Contents labels and the
' Mots message array that FillProperties and the validation messages later read. The current
' member is always tabMembers(indMemberEnCours), and its ElementType decides which encasement
' controls are shown and how they are captioned.
Partial Public Class frm_Section
    Inherits System.Windows.Forms.Form

#Region "Initialisations"

    '*************************************************************
    ' Initialisation des dimensions de la section
    '*************************************************************
    Private Sub InitialiseDefault()

        ' Clearing first means a repeated call rebuilds the list instead of adding duplicate
        ' entries.
        lst_TypeOfProfile.Items.Clear()
        ' The list holds one entry, or three in the ELNEVIK version. The translation step rewrites
        ' items 1 and 2 under the same version test, so the count and order here must stay in step
        ' with it.
        lst_TypeOfProfile.Items.Add("Rolled")
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
            lst_TypeOfProfile.Items.Add("Welded (in Catalogue)")
            lst_TypeOfProfile.Items.Add("Welded (by Dimensions)")
        End If

        ' Index 2 of tabLengthUnits is the unit slot for every plate and bar dimension on the
        ' form, and the diameter lists below scale by kLengthUnits(2), so the labels and the
        ' values use the same unit.
        lbl_PRSDimensions_Hw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Bf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Rc_Unit.Text = tabLengthUnits(2)

        ' Clearing Text puts the caret at the start. The first SelectedText inserts the base
        ' letter, and the SelectionCharOffset of -3 lowers all text inserted after it by 3 pixels,
        ' so the caption reads b with subscript f. The offset stays in force for later inserts
        ' into the same box.
        rtxt_PRSDimensions_bf.Text = String.Empty
        rtxt_PRSDimensions_bf.SelectedText = "b"
        rtxt_PRSDimensions_bf.SelectionCharOffset = -3
        rtxt_PRSDimensions_bf.SelectedText = "f"

        rtxt_PRSDimensions_tf.Text = String.Empty
        rtxt_PRSDimensions_tf.SelectedText = "t"
        rtxt_PRSDimensions_tf.SelectionCharOffset = -3
        rtxt_PRSDimensions_tf.SelectedText = "f"

        rtxt_PRSDimensions_Hw.Text = String.Empty
        rtxt_PRSDimensions_Hw.SelectedText = "h"
        rtxt_PRSDimensions_Hw.SelectionCharOffset = -3
        rtxt_PRSDimensions_Hw.SelectedText = "w"

        rtxt_PRSDimensions_tw.Text = String.Empty
        rtxt_PRSDimensions_tw.SelectedText = "t"
        rtxt_PRSDimensions_tw.SelectionCharOffset = -3
        rtxt_PRSDimensions_tw.SelectedText = "w"

        ' Only the two encased types are handled here; any other element type leaves these
        ' captions and the bar-count step as they were. Partially encased gets plain h and b and
        ' moves the spinner by 2, while fully encased gets subscripted h_c and b_c and a step of
        ' 1.
        Select Case tabMembers(indMemberEnCours).ElementType
            Case ENUM_ElementTypes.PartiallyEncased
                rtxt_hc.Text = "h"
                rtxt_bc.Text = "b"
                nud_nbBars.Increment = 2
            Case ENUM_ElementTypes.FullyEncased
                rtxt_hc.Text = String.Empty
                rtxt_hc.SelectedText = "h"
                rtxt_hc.SelectionCharOffset = -3
                rtxt_hc.SelectedText = "c"

                rtxt_bc.Text = String.Empty
                rtxt_bc.SelectedText = "b"
                rtxt_bc.SelectionCharOffset = -3
                rtxt_bc.SelectedText = "c"

                nud_nbBars.Increment = 1
        End Select

        ' hc and bc can be edited, and the cover fields a,y and a,z are visible, only for fully
        ' encased members. These flags do not depend on the caption text that is set further down.
        txt_hc.Enabled = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased
        txt_bc.Enabled = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased

        lbl_hc_mm.Text = tabLengthUnits(2)
        lbl_bc_mm.Text = tabLengthUnits(2)

        rtxt_cay.Visible = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased
        lbl_cay_mm.Visible = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased
        txt_cay.Visible = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased
        lbl_caz_mm.Visible = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased
        rtxt_caz.Visible = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased
        txt_caz.Visible = tabMembers(indMemberEnCours).ElementType = ENUM_ElementTypes.FullyEncased

        lbl_TransDiameter_mm.Text = tabLengthUnits(2)
        lbl_LongDiameter_mm.Text = tabLengthUnits(2)

        cmb_TransDiameter.Items.Clear()
        ' Each item is the stored diameter times kLengthUnits(2), added as a number rather than a
        ' string. With a factor of 1000, for example, a stored 0.012 appears as 12.
        For i As Integer = 0 To TransDiameters.GetUpperBound(0)
            cmb_TransDiameter.Items.Add(TransDiameters(i) * kLengthUnits(2))
        Next
        cmb_LongDiameter.Items.Clear()
        For i As Integer = 0 To LongDiameters.GetUpperBound(0)
            cmb_LongDiameter.Items.Add(LongDiameters(i) * kLengthUnits(2))
        Next

        ' The same subscript technique applies here, with a comma inside the subscript, so the
        ' caption reads c with subscript s,y.
        rtxt_csy.Text = String.Empty
        rtxt_csy.SelectedText = "c"
        rtxt_csy.SelectionCharOffset = -3
        rtxt_csy.SelectedText = "s,y"

        rtxt_cnom.Text = String.Empty
        rtxt_cnom.SelectedText = "c"
        rtxt_cnom.SelectionCharOffset = -3
        rtxt_cnom.SelectedText = "nom"

        rtxt_cay.Text = String.Empty
        rtxt_cay.SelectedText = "c"
        rtxt_cay.SelectionCharOffset = -3
        rtxt_cay.SelectedText = "a,y"

        rtxt_caz.Text = String.Empty
        rtxt_caz.SelectedText = "c"
        rtxt_caz.SelectionCharOffset = -3
        rtxt_caz.SelectedText = "a,z"

        ' The items follow the order of the source arrays, so a SelectedIndex in these combos maps
        ' directly to an index in str_StructuralClass or str_ExposureClass.
        cmb_StructuralClass.Items.Clear()
        cmb_StructuralClass.Items.AddRange(str_StructuralClass)
        cmb_ExposureClass.Items.Clear()
        cmb_ExposureClass.Items.AddRange(str_ExposureClass)

        ' The same csz box is captioned e_f for partially encased members and c_s,z for fully
        ' encased ones.
        Select Case tabMembers(indMemberEnCours).ElementType
            Case ENUM_ElementTypes.PartiallyEncased
                rtxt_csz.Text = String.Empty
                rtxt_csz.SelectedText = "e"
                rtxt_csz.SelectionCharOffset = -3
                rtxt_csz.SelectedText = "f"
            Case ENUM_ElementTypes.FullyEncased

                rtxt_csz.Text = String.Empty
                rtxt_csz.SelectedText = "c"
                rtxt_csz.SelectionCharOffset = -3
                rtxt_csz.SelectedText = "s,z"
        End Select

        lbl_csz_mm.Text = tabLengthUnits(2)

        cmb_ConcreteClass.Items.Clear()
        cmb_ConcreteClass.Items.AddRange(str_ConcreteClass)
        cmb_BarsSteelGrade.Items.Clear()
        cmb_BarsSteelGrade.Items.AddRange(str_BarsSteelGrade)

    End Sub

    '------------------------------------------------------------------------------
    ' Traduction
    '------------------------------------------------------------------------------
    Private Sub GestionLangue()

        ' Mots is rebuilt from scratch with English defaults: index starts at -1 so the first
        ' entry lands at 0, and the first ReDim (without Preserve) drops any earlier contents. The
        ' twelve entries take indices 0 to 11, and the translations below overwrite them by those
        ' same indices.
        Dim index As Integer = -1

        index += 1 : ReDim Mots(index) : Mots(index) = "Do you want to remove the selected profile ?"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Enter a value"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Enter a numerical value"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Value out of limits"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Enter an integer number"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "This section cannot contain any reinforcing bars"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Enter an even integer"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "This profile has already been defined in the catalogue"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "The flange slenderness condition is not fulfilled"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Invalid dimension"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Invalid section"
        index += 1 : ReDim Preserve Mots(index) : Mots(index) = "Section taken into account in the calculation"


        ' CreationBloc fills the dictionary from the "#FRMSECTION" block of the language file. The
        ' indexer throws on a missing key, so one absent key jumps to the Catch and leaves every
        ' later caption in this Try untranslated.
        Dim mots_langue As New Dictionary(Of String, String)
        Dim csvLectureFRMs As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMSECTION")
        csvLectureFRMs.CreationBloc(mots_langue)

        Try
            Me.Text = mots_langue("TITLE")
            btn_Cancel.Text = mots_langue("CANCEL")

            grp_Rolled.Text = mots_langue("GRPROLLED")
            grp_TypeOfProfile.Text = mots_langue("TYPEOFPROFILE")
            ' Items 1 and 2 exist only when InitialiseDefault added them under the same version
            ' test, so writing them without that test would index past the end of the list.
            lst_TypeOfProfile.Items(0) = mots_langue("ROLLED")
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                lst_TypeOfProfile.Items(1) = mots_langue("WELDED") & " " & mots_langue("CATALOGUE")
                lst_TypeOfProfile.Items(2) = mots_langue("WELDED") & " " & mots_langue("DIMENSIONS")
            End If
            btn_PRSDimensions_Remove.Text = mots_langue("BTNREMOVE")
            lbl_Rolled_Serie.Text = mots_langue("SERIE")
            lbl_Rolled_Number.Text = mots_langue("NUMBER")
            grp_Rolled_SteelGrade.Text = mots_langue("GRADE")
            grp_PRSDimensions_Geometry.Text = mots_langue("GEOMETRY")

            tip_Section.SetToolTip(btn_PRSDimensions_Add, mots_langue("ADD"))

            ' Only rows 0, 2, 3 and 9 of tab_Contents are replaced here; the other rows keep their
            ' current text. FillProperties copies these strings into the first column of the
            ' property grid.
            tab_Contents(0) = mots_langue("NAME")
            tab_Contents(2) = mots_langue("GRADE")
            tab_Contents(3) = mots_langue("GEOMETRY")
            tab_Contents(9) = mots_langue("PROPERTIES")

            grp_PRSCatalogue.Text = mots_langue("GRPPRS") & " " & mots_langue("CATALOGUE")
            lbl_PRSCatalogue_Serie.Text = mots_langue("SERIE")
            lbl_PRSCatalogue_Profile.Text = mots_langue("PROFILE")
            grp_PRSDimensions.Text = mots_langue("GRPPRS") & " " & mots_langue("DIMENSIONS")
            lbl_PRSDimensions_Profile.Text = mots_langue("PROFILE")
            grp_Properties.Text = mots_langue("GRPPROPERTIES")

            grp_SectionDimensions.Text = mots_langue("GRPSECTION")
            grp_BarsDiameter.Text = mots_langue("GRPDIAMETER")
            ' The caption is built as the translated word, then " (ϕ", then a lowered "e". The
            ' offset is then reset to 0 so the closing bracket returns to the baseline.
            rtxt_TransverseBars.Text = String.Empty
            rtxt_TransverseBars.SelectedText = mots_langue("TRANSBARS") & " (ϕ"
            rtxt_TransverseBars.SelectionCharOffset = -3
            rtxt_TransverseBars.SelectedText = "e"
            rtxt_TransverseBars.SelectionCharOffset = 0
            rtxt_TransverseBars.SelectedText = ")"

            rtxt_LongitudinalBars.Text = String.Empty
            rtxt_LongitudinalBars.SelectedText = mots_langue("LONGBARS") & " (ϕ"
            rtxt_LongitudinalBars.SelectionCharOffset = -3
            rtxt_LongitudinalBars.SelectedText = "s"
            rtxt_LongitudinalBars.SelectionCharOffset = 0
            rtxt_LongitudinalBars.SelectedText = ")"
            lbl_SteelGrade.Text = mots_langue("STEELGRADE")

            grp_ConcreteCover.Text = mots_langue("GRPCOVER")
            lbl_StructuralClass.Text = mots_langue("STRUCTURALCLASS")
            lbl_ExposureClass.Text = mots_langue("EXPOSURECLASS")

            grp_Layers.Text = mots_langue("GRPLAYERS")
            lbl_nbLayers.Text = mots_langue("NBLAYERS")
            col_Layer.HeaderText = mots_langue("LAYERNO")
            col_Notation.HeaderText = mots_langue("NOTATION")
            col_Position.HeaderText = mots_langue("POSITION") & " (mm)"
            btn_UniformiseLayers.Text = mots_langue("UNIFORMLAYERS")

            grp_1stLayer.Text = mots_langue("GRP1STLAYER")
            lbl_nbBars.Text = mots_langue("NBBARS")
            col_1st_Layer.HeaderText = mots_langue("BARNO")
            col_1st_Notation.HeaderText = mots_langue("NOTATION")
            col_1st_Position.HeaderText = mots_langue("POSITION") & " (mm)"
            btn_UniformiseBars.Text = mots_langue("UNIFORMBARS")

            ' Indices 0 and 5 to 11 come from this block, and 1 to 4 come from the error-message
            ' block below. Each index must match the English default placed at that position
            ' above.
            Mots(0) = mots_langue("MSGREMOVE")
            Mots(5) = mots_langue("ERRSECTIONMIN")
            Mots(6) = mots_langue("ERREVEN")
            Mots(7) = mots_langue("EXIST")
            Mots(8) = mots_langue("FULFILLED")
            Mots(9) = mots_langue("INVALIDDIM")
            Mots(10) = mots_langue("INVALIDSECTION")
            Mots(11) = mots_langue("TRUESECTION")

            lbl_NotAvailableDrawing.Text = mots_langue("NOTAVAIDRAWING")
            lbl_NotAvailableSection.Text = mots_langue("NOTAVAISECTION")

            grp_Concrete.Text = mots_langue("GRPCONCRETE")
            lbl_ConcreteClass.Text = mots_langue("CONCRETECLASS")
            lbl_AgeLoading.Text = mots_langue("AGEATLOADING") & " (t0)"
            lbl_AgeLoading_Unit.Text = mots_langue("DAYS")
            lbl_RelativeHumidity.Text = mots_langue("RH") & " (RH)"

        Catch ex As Exception
            ' The dialog title is Me.Text, which is already translated if the TITLE key was read
            ' before the failure.
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Clearing in Finally empties the dictionary so it can be reused for the second block
            ' even after an exception.
            mots_langue.Clear()
        End Try

        ' Message pour les erreurs de saisie
        csvLectureFRMs = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        ' A missing key in this block is caught silently, so that message and the ones after it
        ' keep their English defaults.
        csvLectureFRMs.CreationBloc(mots_langue)
        Try
            Mots(1) = mots_langue("ERRVALEUR")
            Mots(2) = mots_langue("ERRVALNUM")
            Mots(3) = mots_langue("ERRVALHLIM")
            Mots(4) = mots_langue("ERRVALINT")
        Catch ex As Exception
        Finally
            mots_langue.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grade combo from ListeNuance. With IsHiStar set, grades from index 2 onward get
    ''' the HISTAR suffix and indices 0 and 1 never do, so four grades give two suffixed items.
    ''' False unchecks chk_HiStar, while True leaves it as it is. indSelected must be -1 or a valid
    ''' item index.
    ''' </summary>
    Private Sub FillSteelGrade(ByVal IsHiStar As Boolean, ByVal indSelected As Short)
        cmb_SteelGrade.Items.Clear()
        For i As Integer = 0 To ListeNuance.GetUpperBound(0)
            If IsHiStar And i >= 2 Then
                cmb_SteelGrade.Items.Add(ListeNuance(i) & " HISTAR©")
            Else
                cmb_SteelGrade.Items.Add(ListeNuance(i))
            End If
        Next
        If Not IsHiStar Then chk_HiStar.Checked = False
        cmb_SteelGrade.SelectedIndex = indSelected
    End Sub

    '*************************************************************
    ' Remplissage de la grille des propriétés de la section
    '*************************************************************
    Private Sub FillProperties()

        ' Each tab_Contents entry becomes one row. The row index alone decides which property of
        ' MyCompositeSection.Section fills the second column, so adding or reordering labels
        ' shifts this mapping.
        Dim indLigne As Integer

        grid_Properties.Rows.Clear()
        For i As Integer = 0 To tab_Contents.GetUpperBound(0)
            grid_Properties.Rows.Add()
            indLigne = grid_Properties.Rows.Count - 1
            grid_Properties.Rows(indLigne).Height = HLINEGRID
            grid_Properties.Item(0, indLigne).Value = tab_Contents(i)

            Dim txt As String = String.Empty

            Select Case i
                Case 0 : txt = MyCompositeSection.Section.Etiquette
                Case 1 : txt = lst_TypeOfProfile.SelectedItem
                Case 2
                    txt = ListeNuance(MyCompositeSection.Section.indNuance)
                    If MyCompositeSection.Section.IsHiStar Then txt = txt & " HISTAR©"
                ' Rows 3 and 9 are bold group headers and keep an empty value.
                Case 3, 9
                    grid_Properties.Item(0, indLigne).Style.Font = MyFontBold

                ' The unit suffix is appended to the label already in the cell. The value is
                ' scaled by 1000 with one decimal, so a Bf of 0.2 shows as "200.0".
                Case 4 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(2) & "]"
                    txt = Format(MyCompositeSection.Section.Bf * 1000.0#, "0.0")
                Case 5 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(2) & "]"
                    txt = Format(MyCompositeSection.Section.Tf * 1000.0#, "0.0")
                Case 6 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(2) & "]"
                    txt = Format(MyCompositeSection.Section.Hw * 1000.0#, "0.0")
                Case 7 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(2) & "]"
                    txt = Format(MyCompositeSection.Section.Tw * 1000.0#, "0.0")
                Case 8 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(2) & "]"
                    txt = Format(MyCompositeSection.Section.Rc * 1000.0#, "0.0")

                Case 10 : grid_Properties.Item(0, indLigne).Value &= " [kg/m]"
                    ' The mass per metre is the area times RHOACIER, with two decimals; an area of
                    ' 0.01 with a density of 7850 shows as "78.50".
                    txt = Format(MyCompositeSection.Section.Area * RHOACIER, "0.00")
                Case 11 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^2]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Area, Enum_TypeOfVariable.Surface, False)
                Case 12 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^2]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Avy, Enum_TypeOfVariable.Surface, False)
                Case 13 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^2]"
                    ' Avz depends on the current member's Eta factor, so this row changes with the
                    ' member's settings as well as with the section.
                    txt = GetStringInUnit(MyCompositeSection.Section.Avz(tabMembers(indMemberEnCours).ECFactors.Eta), Enum_TypeOfVariable.Surface, False)

                Case 14 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^4]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Iyy, Enum_TypeOfVariable.InertiaCM4, False)
                Case 15 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^4]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Izz, Enum_TypeOfVariable.InertiaCM4, False)
                Case 16 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^3]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Wely, Enum_TypeOfVariable.InertiaModulusCM3, False)
                Case 17 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^3]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Welz, Enum_TypeOfVariable.InertiaModulusCM3, False)
                Case 18 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^3]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Wply, Enum_TypeOfVariable.InertiaModulusCM3, False)
                Case 19 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^3]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Wplz, Enum_TypeOfVariable.InertiaModulusCM3, False)
                Case 20 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^4]"
                    txt = GetStringInUnit(MyCompositeSection.Section.It, Enum_TypeOfVariable.InertiaCM4, False)
                Case 21 : grid_Properties.Item(0, indLigne).Value &= " [" & tabLengthUnits(1) & "^6]"
                    txt = GetStringInUnit(MyCompositeSection.Section.Iw, Enum_TypeOfVariable.InertiaCM6, False)
            End Select

            grid_Properties.Item(1, indLigne).Value = txt
        Next
        ' The grid shows at most as many rows as fit below its top inside the group box, with 20
        ' pixels of margin, plus 3 pixels. With a group height of 500, a grid top of 40 and
        ' HLINEGRID of 20, 22 rows fit, and 22 rows give a height of 443.
        grid_Properties.Height = CInt(Math.Min(grid_Properties.RowCount, Math.Floor(CDbl(grp_Properties.Height - grid_Properties.Location.Y - 20) / HLINEGRID)) * HLINEGRID + 3)

    End Sub

#End Region

#Region "Modifications des valeurs"

    '------------------------------------------------------------------------------
    ' Affectation variables locales -> globales
    '------------------------------------------------------------------------------
    Private Sub TransfertData()

        ' The working objects are built by constructors that take the member's composite section
        ' and each of its catalogue sections, instead of holding the member's own instances.
        MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
        MyCataloguePRSDimensions.Clear()
        ' The dictionary is emptied and refilled with the same keys as the member's PRS catalogue.
        For Each element As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
            MyCataloguePRSDimensions.Add(element.Key, New cls_Section(element.Value))
        Next

    End Sub

    '------------------------------------------------------------------------------
    ' Initialiser Série/Profil de laminé
    '------------------------------------------------------------------------------
    Private Sub Initialise_Rolled()

        ' Series appear in the enumeration order of the Catalogue dictionary. Setting
        ' SelectedIndex to 0 needs at least one series; with an empty catalogue the setter throws.
        lst_Rolled_Serie.Items.Clear()
        For Each element As KeyValuePair(Of String, Dictionary(Of String, cls_Section)) In [Catalogue]
            lst_Rolled_Serie.Items.Add(element.Key)
        Next
        lst_Rolled_Serie.SelectedIndex = 0

    End Sub

    '------------------------------------------------------------------------------
    ' Initialiser Choix Série PRS/Profil PRS
    ' Sélectionner la 1ère série
    '------------------------------------------------------------------------------
    Private Sub Initialise_PRSCatalogue()

        ' The PRS catalogue group takes the rolled group's position, so the two groups occupy the
        ' same place on the form.
        grp_PRSCatalogue.Left = grp_Rolled.Left
        grp_PRSCatalogue.Top = grp_Rolled.Top

        lst_PRSCatalogue_Serie.Items.Clear()
        For Each element As KeyValuePair(Of String, SeriePRS) In [CataloguePRS]
            lst_PRSCatalogue_Serie.Items.Add(element.Key)
        Next
        ' The count check allows an empty PRS catalogue, which leaves the list with no selection.
        If CataloguePRS.Count > 0 Then lst_PRSCatalogue_Serie.SelectedIndex = 0

    End Sub

#End Region

End Class
