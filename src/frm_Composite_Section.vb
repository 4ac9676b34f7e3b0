' Edits a working copy of the current member's composite section: a steel profile encased in
' concrete, with its outer concrete dimensions, covers, bar diameters, bar and layer counts and
' positions, concrete class, loading age and humidity. The load handler fills the combos, applies
' the language texts, copies the member's catalogue and clones its section into
' MyCompositeSection, all while lBuild is True so the change handlers stay idle. After that, each
' edit is validated, stored in base units in the working copy, and may regenerate the default bar
' or layer positions and refill the grids. Check_CompositeTag then reads the controls' "ERROR"
' tags and the grids' cell errors to enable OK and redraw. OK checks δ and As/Ac and writes the
' copy back to tabMembers only when something changed.
Option Explicit On
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

''' <summary>
''' Every edit goes to the working copy. The member in tabMembers(indMemberEnCours) receives it only
''' from btn_OK_Click. btn_Profile_Click also swaps it there for a short time.
''' </summary>
Public Class frm_Composite_Section
    ''' <summary>
    ''' Deep copy of the member's section, made in the load handler after TransfertData. All
    ''' validation, drawing and grid filling read and write this object.
    ''' </summary>
    Private MyCompositeSection As New cls_CompositeSection
    ''' <summary>
    ''' Holds copies of the member's catalogue entries, made with the cls_Section copy constructor.
    ''' btn_OK_Click compares it with the member's catalogue and copies it back when they differ.
    ''' </summary>
    Private MyCataloguePRSDimensions As New Dictionary(Of String, cls_Section)

    ''' <summary>
    ''' The enum values index into Mots. Their order must match the order in which GestionLangue
    ''' appends the default strings.
    ''' </summary>
    Private Enum Enum_Mots
        Remove
        ErrValue
        ErrNumValue
        ErrLimValue
        ErrIntValue
        ErrSectionMin
        ErrEven
        Exist
        Fulfilled
        InvalidDimension
        InvalidSection
        TrueSection
        DefaultProfile
    End Enum
    ''' <summary>
    ''' Starts with English defaults from GestionLangue. Entries found in the language file then
    ''' overwrite them.
    ''' </summary>
    Private Mots() As String
    ''' <summary>
    ''' Fixed row height for both position grids. Update_grid_*_Size also uses it to count how many
    ''' rows fit above the buttons.
    ''' </summary>
    Private Const HLINEGRID As Integer = 21 '(pixels)
    Private Const NBLINEMAX As Short = 4
    ''' <summary>
    ''' Row of grid_LayersPosition being edited. CellBeginEdit records it so CellEndEdit can find
    ''' the neighbouring layers and the mirrored layer.
    ''' </summary>
    Private ind_LayerEdit As Integer
    ''' <summary>
    ''' Row of grid_BarsPosition being edited, set in CellBeginEdit and read in CellEndEdit.
    ''' </summary>
    Private ind_BarEdit As Integer
    Private Const str_phi As String = "d"
    ''' <summary>
    ''' While True, every change handler and Check_txt_* method returns at once. Programmatic
    ''' filling of controls therefore never triggers validation or resets positions. It starts True
    ''' so events fired before and during the load handler are ignored.
    ''' </summary>
    Private lBuild As Boolean = True
    ''' <summary>
    ''' Says whether the controls currently show a section. SelectedSection compares its argument
    ''' with this flag to choose between a full refill, a full clear and a light refresh.
    ''' </summary>
    Private lSelectedSection As Boolean = False
    ''' <summary>
    ''' Scale and offset for drawing the profile, recomputed in two passes by
    ''' Update_ParametresAffichage before each profile paint.
    ''' </summary>
    Private MyParAff As strucAffichage
    ''' <summary>
    ''' Label margin measured once per form instance. It widens the drawing bounds so labels fit
    ''' around the profile.
    ''' </summary>
    Private DecalLabel As Double = MeasureDecalLabel(Me)

    ''' <summary>
    ''' Sets the labels, units, diameter lists, class lists and the bar-count step for the member's
    ''' element type. It must run before SelectedSection, which sets SelectedIndex on these combos.
    ''' </summary>
    Private Sub InitialiseDefault()
        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.PartiallyEncased
                ' Partially encased sections use plain h and b labels. Their outer size comes from
                ' the profile and is not typed in (see SelectedSection).
                rtxt_hc.Text = "h"
                rtxt_bc.Text = "b"
                ' A step of 2 keeps the bar count even for partially encased sections.
                ' txt_TextChanged also rejects odd counts for this type.
                nud_nbBars.Increment = 2
            Case Enum_ElementTypes.FullyEncased
                rtxt_hc.Text = String.Empty
                ' SelectedText inserts at the caret of the emptied box. The negative
                ' SelectionCharOffset lowers the text inserted after it, which gives the subscript
                ' in h_c.
                rtxt_hc.SelectedText = "h"
                rtxt_hc.SelectionCharOffset = -3
                rtxt_hc.SelectedText = "c"
                rtxt_bc.Text = String.Empty
                rtxt_bc.SelectedText = "b"
                rtxt_bc.SelectionCharOffset = -3
                rtxt_bc.SelectedText = "c"
                nud_nbBars.Increment = 1
        End Select
        ' hc and bc can only be typed for fully encased sections.
        txt_hc.Enabled = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        txt_bc.Enabled = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        lbl_hc_mm.Text = tabLengthUnits(2)
        lbl_bc_mm.Text = tabLengthUnits(2)

        ' The cay and caz fields are shown only for fully encased sections. They are display-only
        ' values recomputed after hc or bc changes.
        rtxt_cay.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        lbl_cay_mm.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        txt_cay.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        lbl_caz_mm.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        rtxt_caz.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        txt_caz.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)

        lbl_TransDiameter_mm.Text = tabLengthUnits(2)
        lbl_LongDiameter_mm.Text = tabLengthUnits(2)
        cmb_TransDiameter.Items.Clear()
        ' Each list entry is a diameter converted to display units. A combo index is therefore
        ' also an index into TransDiameters or LongDiameters, which cmb_SelectedIndexChanged
        ' relies on when it stores SelectedIndex directly.
        For i As Integer = 0 To TransDiameters.GetUpperBound(0)
            cmb_TransDiameter.Items.Add(TransDiameters(i) * kLengthUnits(2))
        Next i
        cmb_LongDiameter.Items.Clear()
        For i As Integer = 0 To LongDiameters.GetUpperBound(0)
            cmb_LongDiameter.Items.Add(LongDiameters(i) * kLengthUnits(2))
        Next i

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

        ' The class combos are also index-based: SelectedIndex is stored as StructuralClass or
        ' ExposureClass and passed to Cnom.
        cmb_StructuralClass.Items.Clear()
        cmb_StructuralClass.Items.AddRange(str_StructuralClass)
        cmb_ExposureClass.Items.Clear()
        cmb_ExposureClass.Items.AddRange(str_ExposureClass)

        ' The same txt_csz field serves two inputs. For partially encased sections it is labelled
        ' e_f and holds ef. For fully encased sections it is c_s,z and holds csz (see
        ' SelectedSection and Check_txt_csz).
        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.PartiallyEncased
                rtxt_csz.Text = String.Empty
                rtxt_csz.SelectedText = "e"
                rtxt_csz.SelectionCharOffset = -3
                rtxt_csz.SelectedText = "f"
            Case Enum_ElementTypes.FullyEncased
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
    ''' <summary>
    ''' Builds Mots with English defaults, then applies two blocks of the language file: form texts
    ''' from #FRMSECTION and generic error texts from #MESSAGEERREURS.
    ''' </summary>
    Private Sub GestionLangue()
        Dim i As Integer = -1, Dico As Dictionary(Of String, String)
        Dim LinesOfFile As cls_LinesOfFile

        ' The first entry uses ReDim and the later ones ReDim Preserve, so Mots(i) lines up with
        ' Enum_Mots value i. Adding a message needs both a new enum member and a line here, in the
        ' same position.
        i += 1 : ReDim Mots(i) : Mots(i) = "Do you want to remove the selected profile ?" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Enter a value" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Enter a numerical value" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Value out of limits" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Enter an integer number" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "This section cannot contain any reinforcing bars" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Enter an even integer" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "This profile has already been defined in the catalogue" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "The flange slenderness condition is not fulfilled" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Invalid dimension" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Invalid section" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Section taken into account in the calculation" 'MSGBOX
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Default profile will be used" 'MSGBOX

        Dico = New Dictionary(Of String, String)
        ' CreationBloc fills Dico with the key/value pairs of the named block. A key missing from
        ' the block makes the Dico(...) lookup throw.
        LinesOfFile = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMSECTION")
        LinesOfFile.CreationBloc(Dico)
        Try
            Me.Text = Dico("TITLE")
            Me.btn_Cancel.Text = Dico("CANCEL")
            Me.grp_SectionDimensions.Text = Dico("GRPSECTION")
            Me.grp_BarsDiameter.Text = Dico("GRPDIAMETER")
            Me.rtxt_TransverseBars.Text = String.Empty
            ' Builds "label (d_e)": after the lowered "e", the offset goes back to 0 so the
            ' closing parenthesis sits on the baseline.
            Me.rtxt_TransverseBars.SelectedText = Dico("TRANSBARS") & " (d"
            Me.rtxt_TransverseBars.SelectionCharOffset = -3
            Me.rtxt_TransverseBars.SelectedText = "e"
            Me.rtxt_TransverseBars.SelectionCharOffset = 0
            Me.rtxt_TransverseBars.SelectedText = ")"
            Me.rtxt_LongitudinalBars.Text = String.Empty
            Me.rtxt_LongitudinalBars.SelectedText = Dico("LONGBARS") & " (d"
            Me.rtxt_LongitudinalBars.SelectionCharOffset = -3
            Me.rtxt_LongitudinalBars.SelectedText = "s"
            Me.rtxt_LongitudinalBars.SelectionCharOffset = 0
            Me.rtxt_LongitudinalBars.SelectedText = ")"
            Me.lbl_SteelGrade.Text = Dico("STEELGRADE")
            Me.grp_ConcreteCover.Text = Dico("GRPCOVER")
            Me.lbl_StructuralClass.Text = Dico("STRUCTURALCLASS")
            Me.lbl_ExposureClass.Text = Dico("EXPOSURECLASS")
            Me.grp_Layers.Text = Dico("GRPLAYERS")
            Me.lbl_nbLayers.Text = Dico("NBLAYERS")
            Me.col_Layer.HeaderText = Dico("LAYERNO")
            Me.col_Notation.HeaderText = Dico("NOTATION")
            Me.col_Position.HeaderText = Dico("POSITION") & " (mm)"
            Me.btn_UniformiseLayers.Text = Dico("UNIFORMLAYERS")
            Me.grp_1stLayer.Text = Dico("GRP1STLAYER")
            Me.lbl_nbBars.Text = Dico("NBBARS")
            Me.col_1st_Layer.HeaderText = Dico("BARNO")
            Me.col_1st_Notation.HeaderText = Dico("NOTATION")
            Me.col_1st_Position.HeaderText = Dico("POSITION") & " (mm)"
            Me.btn_UniformiseBars.Text = Dico("UNIFORMBARS")

            ' Only some messages come from this block. The others keep their English default
            ' unless the #MESSAGEERREURS block below supplies them.
            Mots(Enum_Mots.Remove) = Dico("MSGREMOVE")
            Mots(Enum_Mots.ErrSectionMin) = Dico("ERRSECTIONMIN")
            Mots(Enum_Mots.ErrEven) = Dico("ERREVEN")
            Mots(Enum_Mots.Exist) = Dico("EXIST")
            Mots(Enum_Mots.Fulfilled) = Dico("FULFILLED")
            Mots(Enum_Mots.InvalidDimension) = Dico("INVALIDDIM")
            Mots(Enum_Mots.InvalidSection) = Dico("INVALIDSECTION")
            Mots(Enum_Mots.TrueSection) = Dico("TRUESECTION")

            Me.lbl_NotAvailableDrawing.Text = Dico("NOTAVAIDRAWING")
            Me.grp_Concrete.Text = Dico("GRPCONCRETE")
            Me.lbl_ConcreteClass.Text = Dico("CONCRETECLASS")
            Me.lbl_AgeLoading.Text = Dico("AGEATLOADING") & " (t0)"
            Me.lbl_AgeLoading_Unit.Text = Dico("DAYS")
            Me.lbl_RelativeHumidity.Text = Dico("RH") & " (RH)"
            Me.grp_Profile.Text = Dico("PROFILE")
            Me.btn_Profile.Text = Dico("BTNPROFILE")
        Catch ex As Exception
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Clearing here lets the same dictionary be refilled by the second block below.
            Dico.Clear()
        End Try

        LinesOfFile = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        LinesOfFile.CreationBloc(Dico)
        Try
            Mots(Enum_Mots.ErrValue) = Dico("ERRVALEUR")
            Mots(Enum_Mots.ErrNumValue) = Dico("ERRVALNUM")
            Mots(Enum_Mots.ErrLimValue) = Dico("ERRVALHLIM")
            Mots(Enum_Mots.ErrIntValue) = Dico("ERRVALINT")
            Mots(Enum_Mots.DefaultProfile) = Dico("DEFAULTPROFILE")
        Catch ex As Exception
        Finally
            Dico.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the member's catalogue into MyCataloguePRSDimensions and may replace the member's
    ''' section with the default one for its type. It must run before the load handler clones the
    ''' member's section, so the clone picks up any replacement.
    ''' </summary>
    Private Sub TransfertData()
        Dim lPRSOK As Boolean

        MyCataloguePRSDimensions.Clear()
        For Each kvp As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
            ' New cls_Section instances keep edits in this form away from the member's entries
            ' until OK.
            MyCataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
        Next

        lPRSOK = True
        If tabMembers(indMemberEnCours).CompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            ' In PriroNor outside expert mode only rolled catalogue profiles are accepted. Any
            ' other profile is replaced by a default section for the element type.
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode Then
                lPRSOK = False
            End If
        End If

        ' The replacement goes straight into the member, not into the working copy. The member's
        ' section therefore changes even if the dialog is later cancelled.
        If Not lPRSOK Then
            MsgBox(Mots(Enum_Mots.InvalidSection) & ". " & Mots(Enum_Mots.DefaultProfile) & ".", MsgBoxStyle.Critical, Me.Text)
            tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).ElementType)
        End If
    End Sub
    ''' <summary>
    ''' Order matters here. The combos are filled before SelectedSection selects items, and Mots
    ''' exists before TransfertData may show its message. The section is cloned after TransfertData,
    ''' and lBuild stays True until the controls are filled.
    ''' </summary>
    Private Sub frm_Section_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.lBuild = True
        Call InitialiseDefault()
        Call GestionLangue()
        Call TransfertData()
        Me.hlp_Section.HelpNamespace = FileMEMBER.Help

        Me.MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
        ' lSelectedSection starts False, so this call takes SelectedSection's full-fill branch.
        ' With lBuild still True it keeps the stored bar and layer positions instead of
        ' regenerating them.
        Call SelectedSection(True)
        Me.lBuild = False
        ' RowsAdded fired during filling while lBuild was True, so the grid sizes were never set.
        ' They are computed here once the guard is off.
        Call Update_grid_BarsPosition_Size()
        Call Update_grid_LayersPosition_Size()
    End Sub
    ''' <summary>
    ''' Commits the working copy only after three checks, in order: the section data, 0.2 ≤ δ ≤ 0.9,
    ''' and As/Ac ≥ 0.003. For example, δ = 0.15 gives the "0,2 &gt; δ" message and δ = 0.95 gives
    ''' "δ &gt; 0,9".
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Dim Delta As Double

        If MyCompositeSection.CheckData Then
            Delta = MyCompositeSection.delta(tabMembers(indMemberEnCours))
            If Delta >= 0.2 AndAlso Delta <= 0.9 Then
                If MyCompositeSection.As_Ac >= 0.003 Then
                    ' lBuffer is True when the member already holds an identical section. The
                    ' member's section is then left as it is.
                    Dim lBuffer As Boolean = tabMembers(indMemberEnCours).CompositeSection.IsTheSameCompositeSection(MyCompositeSection)
                    Dim lSECTIONSExist As Boolean

                    If Not lBuffer Then
                        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
                    End If

                    ' The catalogues count as unchanged only when the counts match and every
                    ' member key and value is found in the form's copy. Otherwise the member's
                    ' catalogue is rebuilt from fresh copies.
                    lSECTIONSExist = (tabMembers(indMemberEnCours).CataloguePRSDimensions.Count = MyCataloguePRSDimensions.Count)
                    If lSECTIONSExist Then
                        For Each kvp As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
                            If Not MyCataloguePRSDimensions.ContainsKey(kvp.Key) OrElse Not MyCataloguePRSDimensions.ContainsValue(kvp.Value) Then
                                lSECTIONSExist = False
                                Exit For
                            End If
                        Next
                    End If

                    If Not lSECTIONSExist Then
                        tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
                        For Each kvp As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
                            tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
                        Next
                    End If

                    ' The member is marked modified, and its result flagged as not calculated,
                    ' only when the section or the catalogue actually changed. An unchanged OK
                    ' keeps any earlier calculation.
                    If Not lBuffer OrElse Not lSECTIONSExist Then
                        tabMembers(indMemberEnCours).IsModified()
                        tabMembers(indMemberEnCours).CompositeSection.lCalculated = False
                    End If
                    Me.Close()
                Else
                    ' The OK branch ends with Me.Close. Each failure branch only shows a message
                    ' and leaves the form open for correction.
                    MsgBox(Mots(Enum_Mots.ErrLimValue) & ": 0,3% > As/Ac", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
                End If
            Else
                If Delta < 0.2 Then
                    MsgBox(Mots(Enum_Mots.ErrLimValue) & ": 0,2 > " & ChrW(948), MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
                Else
                    MsgBox(Mots(Enum_Mots.ErrLimValue) & ": " & ChrW(948) & " > 0,9", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
                End If
            End If
        Else
            MsgBox(Mots(Enum_Mots.InvalidSection), MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        End If
    End Sub
    ''' <summary>
    ''' Draws the working section and highlights the layer and bar whose grid rows are selected. The
    ''' index is -1 when a grid has no selection.
    ''' </summary>
    Private Sub pic_Section_Paint(sender As Object, e As PaintEventArgs) Handles pic_Section.Paint
        Dim MS As String, MF As System.Drawing.Font, iMaxLg As String, iMaxHt As String
        Dim indCurrentLayer As Integer, indCurrentBar As Integer

        indCurrentLayer = -1
        If grid_LayersPosition.SelectedCells.Count > 0 Then indCurrentLayer = grid_LayersPosition.SelectedCells(0).RowIndex
        indCurrentBar = -1
        If grid_BarsPosition.SelectedCells.Count > 0 Then indCurrentBar = grid_BarsPosition.SelectedCells(0).RowIndex
        Call DrawCompositeSection(Me.MyCompositeSection, e.Graphics, Me.pic_Section.Width, Me.pic_Section.Height, indCurrentLayer, indCurrentBar, False, True, 0, 0)

        ' For invalid data, a red upper-case "invalid dimension" line is centred horizontally, 1.5
        ' text heights above the bottom edge.
        If Not MyCompositeSection.CheckData Then
            MF = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
            MS = e.Graphics.MeasureString("A", MF).Height
            iMaxLg = e.Graphics.MeasureString(Mots(Enum_Mots.InvalidDimension).ToUpper, MF).Width
            e.Graphics.DrawString(Mots(Enum_Mots.InvalidDimension).ToUpper, MF, Brushes.Red, CType((pic_Section.Width - iMaxLg) / 2, Single), CType(pic_Section.Height - 1.5 * MS, Single))
            MF.Dispose()
        End If

        If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
            ' For fully encased sections with a large concrete extent, a note is drawn at the top.
            ' With Bf = 200 the note appears once cay exceeds 80, and with Ht = 300 once caz
            ' exceeds 90.
            If MyCompositeSection.cay > 0.4 * MyCompositeSection.Section.Bf OrElse MyCompositeSection.caz > 0.3 * MyCompositeSection.Section.Ht Then
                MF = New System.Drawing.Font("Arial", 10, FontStyle.Italic)
                MS = e.Graphics.MeasureString("A", MF).Height
                iMaxHt = e.Graphics.MeasureString("- - - " & Mots(Enum_Mots.TrueSection), MF).Width
                e.Graphics.DrawString("- - - " & Mots(Enum_Mots.TrueSection), MF, Brushes.Red, CType((pic_Section.Width - iMaxHt) / 2, Single), CType(0.5 * MS, Single))
                MF.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This handler has no lBuild guard. During filling, SelectedSection sets this combo from
    ''' BarsSteelGrade, so the assignment only writes the same index back.
    ''' </summary>
    Private Sub cmb_BarsSteelGrade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_BarsSteelGrade.SelectedIndexChanged
        If sender.SelectedIndex > -1 Then
            MyCompositeSection.BarsSteelGrade = cmb_BarsSteelGrade.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Also unguarded, for the same reason: the index written during filling equals ConcreteClass.
    ''' </summary>
    Private Sub cmb_ConcreteClass_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ConcreteClass.SelectedIndexChanged
        If sender.SelectedIndex > -1 Then
            MyCompositeSection.ConcreteClass = cmb_ConcreteClass.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Checks the vertical inputs, hc and csz (or ef), for an "ERROR" tag. The layer positions
    ''' depend on these, so they are regenerated only while both are clear.
    ''' </summary>
    Private Function Check_CompositeTag_yy() As Boolean
        Return txt_hc.Tag = String.Empty AndAlso txt_csz.Tag = String.Empty
    End Function
    ''' <summary>
    ''' Checks the horizontal inputs, bc, csy and the bar count, for an "ERROR" tag. The bar
    ''' positions depend on these.
    ''' </summary>
    Private Function Check_CompositeTag_zz() As Boolean
        Return txt_bc.Tag = String.Empty AndAlso txt_csy.Tag = String.Empty AndAlso nud_nbBars.Tag = String.Empty
    End Function
    ''' <summary>
    ''' Decides whether the drawing is shown and OK is enabled. Beyond the tags, both grids must
    ''' have rows and no cell error text. Validation failures clear a grid, so an empty grid also
    ''' keeps OK disabled.
    ''' </summary>
    Private Function Check_CompositeTag() As Boolean
        If Check_CompositeTag_yy() AndAlso Check_CompositeTag_zz() AndAlso Check_grid_BarsPosition() AndAlso Check_grid_LayersPosition() Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the layer grid from z0 in display units with one decimal. The first, last and, for
    ''' an odd count, middle layers are read-only and greyed. With 5 layers, rows 0, 4 and 2 (2·2 =
    ''' 5−1) are locked. With 4 layers, only rows 0 and 3 are locked.
    ''' </summary>
    Private Sub Fill_grid_Layers_Partially()
        Dim iLayer As Integer

        grid_LayersPosition.Rows.Clear()

        For iLayer = 0 To MyCompositeSection.z0.Count - 1
            grid_LayersPosition.Rows.Add()
            grid_LayersPosition.Rows(iLayer).Height = HLINEGRID
            grid_LayersPosition.Item(col_Layer.Index, iLayer).Value = iLayer + 1
            grid_LayersPosition.Item(col_Notation.Index, iLayer).Value = "z" & CStr(iLayer + 1)
            grid_LayersPosition.Item(col_Position.Index, iLayer).Value = Format(MyCompositeSection.z0(iLayer) * kLengthUnits(2), "0.0")

            ' Only unlocked rows can be edited, so CellEndEdit can always read the layers at
            ' ind_LayerEdit ± 1.
            If iLayer = 0 OrElse iLayer = MyCompositeSection.z0.Count - 1 OrElse 2 * iLayer = MyCompositeSection.z0.Count - 1 Then
                grid_LayersPosition.Item(col_Layer.Index, iLayer).Selected = True
                grid_LayersPosition.Item(col_Position.Index, iLayer).ReadOnly = True
                grid_LayersPosition.Item(col_Position.Index, iLayer).Style.BackColor = System.Drawing.SystemColors.Control
            End If
        Next iLayer
    End Sub
    ''' <summary>
    ''' Rebuilds the bar grid from y0 and locks the end bars. A middle bar is locked only for fully
    ''' encased sections. Partially encased sections always have an even count, so they have no
    ''' middle bar.
    ''' </summary>
    Private Sub Fill_grid_Bars_Partially()
        Dim iBar As Integer

        grid_BarsPosition.Rows.Clear()
        For iBar = 0 To MyCompositeSection.nbBars - 1
            grid_BarsPosition.Rows.Add()
            grid_BarsPosition.Rows(iBar).Height = HLINEGRID
            grid_BarsPosition.Item(col_1st_Layer.Index, iBar).Value = iBar + 1
            grid_BarsPosition.Item(col_1st_Notation.Index, iBar).Value = "y" & CStr(iBar + 1)
            grid_BarsPosition.Item(col_1st_Position.Index, iBar).Value = Format(MyCompositeSection.y0(iBar) * kLengthUnits(2), "0.0")

            If iBar = 0 OrElse iBar = MyCompositeSection.nbBars - 1 OrElse (MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased AndAlso 2 * iBar = MyCompositeSection.y0.Count - 1) Then
                grid_BarsPosition.Item(col_1st_Layer.Index, iBar).Selected = True
                grid_BarsPosition.Item(col_1st_Position.Index, iBar).ReadOnly = True
                grid_BarsPosition.Item(col_1st_Position.Index, iBar).Style.BackColor = System.Drawing.SystemColors.Control
            End If
        Next iBar
    End Sub
    ''' <summary>
    ''' The argument True means a section is present. When it is True outside the build phase, the
    ''' default bar and layer positions are regenerated first. All four dimension inputs then lose
    ''' their error state before the controls are enabled, cleared, filled or revalidated.
    ''' </summary>
    Private Sub SelectedSection(MylSelectedSection As Boolean)
        If MylSelectedSection AndAlso Not lBuild Then
            MyCompositeSection.InitialiseLayersPosition()
            MyCompositeSection.InitialiseBarsPosition()
        End If

        txt_csy.ForeColor = ColorOK
        txt_csy.Tag = String.Empty
        txt_csz.ForeColor = ColorOK
        txt_csz.Tag = String.Empty
        txt_hc.ForeColor = ColorOK
        txt_hc.Tag = String.Empty
        txt_bc.ForeColor = ColorOK
        txt_bc.Tag = String.Empty
        err_Section.Clear()

        ' A change of state enables or disables the inputs and then either clears them or fills
        ' them all from the working copy. Without a change of state, only the profile-dependent
        ' values are refreshed and revalidated.
        If MylSelectedSection <> lSelectedSection Then
            lSelectedSection = MylSelectedSection

            ' hc and bc stay read-only for partially encased sections even when a section is
            ' shown.
            txt_hc.Enabled = (lSelectedSection AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
            txt_bc.Enabled = (lSelectedSection AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
            txt_csy.Enabled = lSelectedSection
            txt_csz.Enabled = lSelectedSection

            nud_nbLayers.Enabled = lSelectedSection
            nud_nbBars.Enabled = lSelectedSection
            cmb_LongDiameter.Enabled = lSelectedSection
            cmb_TransDiameter.Enabled = lSelectedSection
            cmb_StructuralClass.Enabled = lSelectedSection
            cmb_ExposureClass.Enabled = lSelectedSection
            cmb_ConcreteClass.Enabled = lSelectedSection
            txt_AgeLoading.Enabled = lSelectedSection
            txt_RH.Enabled = lSelectedSection
            cmb_BarsSteelGrade.Enabled = lSelectedSection

            lbl_NotAvailableDrawing.Visible = Not lSelectedSection

            If Not lSelectedSection Then
                ' lBuild is raised while the inputs are cleared so the emptied texts and the -1
                ' indices do not start validation.
                lBuild = True
                grid_LayersPosition.Rows.Clear()
                grid_BarsPosition.Rows.Clear()
                txt_hc.Text = String.Empty
                txt_bc.Text = String.Empty
                cmb_LongDiameter.SelectedIndex = -1
                cmb_TransDiameter.SelectedIndex = -1
                cmb_StructuralClass.SelectedIndex = -1
                cmb_ExposureClass.SelectedIndex = -1
                cmb_ConcreteClass.SelectedIndex = -1
                cmb_BarsSteelGrade.SelectedIndex = -1
                txt_AgeLoading.Text = String.Empty
                txt_RH.Text = String.Empty
                txt_csy.Text = String.Empty
                txt_csz.Text = String.Empty
                txt_cnom.Text = String.Empty
                lBuild = False
            Else
                txt_hc.Text = Format(MyCompositeSection.h * kLengthUnits(2), "0.0")
                txt_bc.Text = Format(MyCompositeSection.b * kLengthUnits(2), "0.0")
                txt_csy.Text = Format(MyCompositeSection.csy * kLengthUnits(2), "0.0")
                Select Case tabMembers(indMemberEnCours).ElementType
                    Case Enum_ElementTypes.PartiallyEncased
                        ' The shared txt_csz field shows ef for partially encased sections and csz
                        ' for fully encased ones.
                        txt_csz.Text = Format(MyCompositeSection.ef * kLengthUnits(2), "0.0")
                    Case Enum_ElementTypes.FullyEncased
                        txt_csz.Text = Format(MyCompositeSection.csz * kLengthUnits(2), "0.0")
                End Select

                If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                    txt_cay.Text = Format(MyCompositeSection.cay * kLengthUnits(2), "0.0")
                    txt_caz.Text = Format(MyCompositeSection.caz * kLengthUnits(2), "0.0")
                End If

                nud_nbLayers.Value = MyCompositeSection.nbLayers
                nud_nbBars.Value = MyCompositeSection.nbBars
                cmb_LongDiameter.SelectedIndex = MyCompositeSection.ind_dLongBars
                cmb_TransDiameter.SelectedIndex = MyCompositeSection.ind_dTransBars
                cmb_StructuralClass.SelectedIndex = MyCompositeSection.StructuralClass
                cmb_ExposureClass.SelectedIndex = MyCompositeSection.ExposureClass

                If MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased OrElse MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                    ' The nominal cover shown here comes from the structural class, the exposure
                    ' class and the longitudinal bar diameter. These are the same three inputs
                    ' that limit csy and csz.
                    txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                End If

                cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
                cmb_BarsSteelGrade.SelectedIndex = MyCompositeSection.BarsSteelGrade
                txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
                txt_RH.Text = Format(MyCompositeSection.RH, "0.0")

                ' The grids are filled from the positions already held in the working copy. Their
                ' RowsAdded events resize the grids once lBuild is off.
                Call Fill_grid_Bars_Partially()
                Call Fill_grid_Layers_Partially()
                pic_Section.Invalidate()
            End If
        ElseIf MylSelectedSection Then
            ' For partially encased sections, h and b come from the profile and may have changed
            ' with it, so the fields are refreshed before revalidation.
            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.PartiallyEncased Then
                txt_hc.Text = Format(MyCompositeSection.h * kLengthUnits(2), "0.0")
                txt_bc.Text = Format(MyCompositeSection.b * kLengthUnits(2), "0.0")
            End If
            ' Revalidating runs the new profile through each dependent limit. For example, a
            ' taller profile can make the current hc fall below its minimum, which then marks it
            ' as an error.
            Call Check_txt_csy()
            Call Check_txt_csz()
            Call Check_txt_hc()
            Call Check_txt_bc()

            If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                txt_cay.Text = Format(MyCompositeSection.cay * kLengthUnits(2), "0.0")
                txt_caz.Text = Format(MyCompositeSection.caz * kLengthUnits(2), "0.0")
            End If

            cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
            cmb_BarsSteelGrade.SelectedIndex = MyCompositeSection.BarsSteelGrade
            txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
            txt_RH.Text = Format(MyCompositeSection.RH, "0.0")
        End If
    End Sub
    ''' <summary>
    ''' The working copy is placed in the member so that a fresh copy can be read back from that
    ''' slot after the profile dialog returns OK. The member's original section is restored in every
    ''' case, so nothing is committed before this form's OK.
    ''' </summary>
    Private Sub btn_Profile_Click(sender As Object, e As EventArgs) Handles btn_Profile.Click
        Dim MyMemberSection As New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)

        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(Me.MyCompositeSection)
        If frm_Composite_Profile.ShowDialog = Windows.Forms.DialogResult.OK Then
            MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
            Call SelectedSection(True)
            Me.pic_Profile.Invalidate()
            Me.pic_Section.Invalidate()
        End If
        ' Disposing the default instance makes the next call to frm_Composite_Profile.ShowDialog
        ' create a new form.
        frm_Composite_Profile.Dispose()
        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyMemberSection)
    End Sub
    ''' <summary>
    ''' Sets the grid height to whole rows: the smaller of the row count and the rows that fit above
    ''' the button, times HLINEGRID, plus header and border. With the button at Y 300, the grid at Y
    ''' 100 and a 23 px header, floor(166/21) = 7 rows fit, so 4 layers give 4·21 + 23 + 2 = 109 px.
    ''' </summary>
    Private Sub Update_grid_LayersPosition_Size()
        If lBuild Then Exit Sub
        grid_LayersPosition.Height = CInt(Math.Min(grid_LayersPosition.RowCount, Math.Floor((btn_UniformiseLayers.Location.Y - grid_LayersPosition.Location.Y - grid_LayersPosition.ColumnHeadersHeight - 11) / HLINEGRID)) * HLINEGRID + grid_LayersPosition.ColumnHeadersHeight + 2)
        ' With three layers or fewer every row is locked (first, middle, last), so uniformising is
        ' offered only above three.
        btn_UniformiseLayers.Enabled = (grid_LayersPosition.RowCount > 1 AndAlso MyCompositeSection.nbLayers > 3)
    End Sub
    Private Sub Update_grid_BarsPosition_Size()
        If lBuild Then Exit Sub
        grid_BarsPosition.Height = CInt(Math.Min(grid_BarsPosition.RowCount, Math.Floor((btn_UniformiseBars.Location.Y - grid_BarsPosition.Location.Y - grid_BarsPosition.ColumnHeadersHeight - 11) / HLINEGRID)) * HLINEGRID + grid_BarsPosition.ColumnHeadersHeight + 2)
        ' Same rule for bars: with three bars or fewer no interior bar position can be edited.
        btn_UniformiseBars.Enabled = (grid_BarsPosition.RowCount > 1 AndAlso MyCompositeSection.nbBars > 3)
    End Sub
    ''' <summary>
    ''' Validates the side cover csy. Its bound, derived from the nominal cover, is given in the
    ''' same argument slot that Check_txt_hc uses for its lower limit, with the upper-limit flags
    ''' off. The 0.00001 margin lets a value equal to the nominal cover pass: a Cnom of 30 display
    ''' units gives a bound of 29.99999.
    ''' </summary>
    Private Sub Check_txt_csy()
        Dim MaxV As Double, iErr As Integer, V As Double
        If lBuild Then Exit Sub
        txt_csy.ForeColor = ColorOK
        txt_csy.Tag = String.Empty
        err_Section.SetError(txt_csy, String.Empty)

        MaxV = Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2) - 0.00001
        iErr = ValideSaisieTextBox(txt_csy.Text, True, True, MaxV, False, False, -1, False, V)
        If iErr = 0 Then
            ' Values are stored in base units by dividing by the display factor. Every grid and
            ' text field multiplies back when it shows them.
            MyCompositeSection.csy = V / kLengthUnits(2)
            ' The minimum of bc depends on csy. A bc already in error is checked again and may
            ' become valid, and Check_txt_bc then rebuilds the bars itself.
            If txt_bc.Tag = "ERROR" Then
                Call Check_txt_bc()
            Else
                MyCompositeSection.InitialiseBarsPosition()
                Call Fill_grid_Bars_Partially()
            End If
        Else
            ErrorTextBox(txt_csy, iErr, err_Section, True, True, MaxV, False, False, -1, Enum_TypeOfVariable.None, "Csy", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
            txt_csy.Tag = "ERROR"
            txt_csy.ForeColor = ColorError
            ' Clearing the bar grid makes Check_grid_BarsPosition fail, which keeps OK disabled
            ' until csy is fixed.
            grid_BarsPosition.Rows.Clear()
        End If

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Validates the shared csz field. For fully encased sections it is the cover csz, bounded like
    ''' csy. For partially encased sections it is ef, bounded between the profile's R and the free
    ''' height between the flanges.
    ''' </summary>
    Private Sub Check_txt_csz()
        Dim MinV As Double, MaxV As Double, iErr As Integer, V As Double
        If lBuild Then Exit Sub
        txt_csz.ForeColor = ColorOK
        txt_csz.Tag = String.Empty
        err_Section.SetError(txt_csz, String.Empty)

        If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
            MaxV = Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2) - 0.00001

            'cs,z
            iErr = ValideSaisieTextBox(txt_csz.Text, True, True, MaxV, False, False, -1, False, V)
            If iErr = 0 Then
                MyCompositeSection.csz = V / kLengthUnits(2)
                ' Mirrors Check_txt_csy: the minimum of hc depends on csz, so an hc already in
                ' error is checked again instead of the layers being rebuilt here.
                If txt_hc.Tag = "ERROR" Then
                    Call Check_txt_hc()
                Else
                    MyCompositeSection.InitialiseLayersPosition()
                    Call Fill_grid_Layers_Partially()
                End If
            Else
                ErrorTextBox(txt_csz, iErr, err_Section, True, True, MaxV, False, False, -1, Enum_TypeOfVariable.None, "Csz", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
            End If
        Else
            ' The lower limit of ef is R − ds/2 − de, floored at 0. With R = 15, ds = 16 and de =
            ' 8 this gives −1, so the minimum is 0.
            MinV = Math.Max(0, (MyCompositeSection.Section.R - LongDiameters(MyCompositeSection.ind_dLongBars) / 2 - TransDiameters(MyCompositeSection.ind_dTransBars)) * kLengthUnits(2) - 0.00001)
            ' The upper limit is (Ht − 2Tf − 2de − (smin + ds) − ds)/2, never below the minimum.
            ' With Ht = 300, Tf = 10, de = 8, smin = 20 and ds = 16: (300 − 20 − 16 − 36 − 16)/2 =
            ' 106.
            MaxV = Math.Max(MinV, (MyCompositeSection.Section.Ht - 2 * MyCompositeSection.Section.Tf - 2 * TransDiameters(MyCompositeSection.ind_dTransBars) - (MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)) * 1 - LongDiameters(MyCompositeSection.ind_dLongBars)) / 2 * kLengthUnits(2) + 0.00001)
            iErr = ValideSaisieTextBox(txt_csz.Text, True, True, MinV, True, True, MaxV, False, V)
            If iErr = 0 Then
                MyCompositeSection.ef = V / kLengthUnits(2)
                MyCompositeSection.InitialiseLayersPosition()
                Call Fill_grid_Layers_Partially()
            Else
                ErrorTextBox(txt_csz, iErr, err_Section, True, True, MinV, True, True, MaxV, Enum_TypeOfVariable.None, "ef", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
            End If
        End If

        ' Shared failure handling for both element types: the field is tagged and coloured, and
        ' the layer grid is cleared so Check_CompositeTag fails.
        If iErr <> 0 Then
            txt_csz.Tag = "ERROR"
            txt_csz.ForeColor = ColorError
            grid_LayersPosition.Rows.Clear()
        End If

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Only fully encased sections validate hc. For partially encased sections, the method just
    ''' clears the field's error state, and the update of OK and the drawing is left to other
    ''' handlers.
    ''' </summary>
    Private Sub Check_txt_hc()
        If lBuild Then Exit Sub
        txt_hc.ForeColor = ColorOK
        txt_hc.Tag = String.Empty
        err_Section.SetError(txt_hc, String.Empty)

        If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
            Dim MinV As Double, MaxV As Double, iErr As Integer, V As Double
            ' hc must contain the profile plus cover, stirrup and bar on both sides, and also fit
            ' all layers at their minimum spacing. With Ht = 300, csz = 30, de = 8, ds = 16, smin
            ' = 20 and 4 layers: max(300 + 2·54, 36·3 + 2·38 + 16) = max(408, 200) = 408.
            MinV = Math.Max(MyCompositeSection.Section.Ht + 2 * (MyCompositeSection.csz + TransDiameters(MyCompositeSection.ind_dTransBars) + LongDiameters(MyCompositeSection.ind_dLongBars)), (MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)) * (MyCompositeSection.nbLayers - 1) + 2 * (MyCompositeSection.csz + TransDiameters(MyCompositeSection.ind_dTransBars)) + LongDiameters(MyCompositeSection.ind_dLongBars)) * kLengthUnits(2) - 0.00001
            ' The upper limit is 1.8·Ht, so the 300 profile allows hc up to 540.
            MaxV = 1.8 * MyCompositeSection.Section.Ht * kLengthUnits(2)
            iErr = ValideSaisieTextBox(txt_hc.Text, True, True, MinV, True, True, MaxV, True, V)
            If iErr = 0 Then
                MyCompositeSection.hc = V / kLengthUnits(2)
                ' The layers are regenerated only when csz is also valid, because their default
                ' positions use both values.
                If Check_CompositeTag_yy() Then
                    MyCompositeSection.InitialiseLayersPosition()
                    Call Fill_grid_Layers_Partially()
                End If
                ' caz is not typed in. It is shown as recomputed by the section after hc changes,
                ' and is blanked while hc is invalid.
                txt_caz.Text = Format(MyCompositeSection.caz * kLengthUnits(2), "0.0")
            Else
                ErrorTextBox(txt_hc, iErr, err_Section, True, True, MinV, True, True, MaxV, Enum_TypeOfVariable.None, "hc", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                txt_caz.Text = String.Empty
                txt_hc.Tag = "ERROR"
                txt_hc.ForeColor = ColorError
                grid_LayersPosition.Rows.Clear()
            End If

            If Check_CompositeTag() Then
                Me.pic_Section.Invalidate()
                lbl_NotAvailableDrawing.Visible = False
                btn_OK.Enabled = True
            Else
                lbl_NotAvailableDrawing.Visible = True
                btn_OK.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' The horizontal counterpart of Check_txt_hc. It checks bc against the profile width, csy, the
    ''' diameters and the bar count, and it does nothing beyond clearing errors for partially
    ''' encased sections.
    ''' </summary>
    Private Sub Check_txt_bc()
        If lBuild Then Exit Sub
        txt_bc.ForeColor = ColorOK
        txt_bc.Tag = String.Empty
        err_Section.SetError(txt_bc, String.Empty)

        If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
            Dim MinV As Double, MaxV As Double, iErr As Integer, V As Double
            ' With Bf = 300, csy = 30, de = 8, ds = 16, smin = 20 and 3 bars: max(300 + 2·54, 2·38
            ' + 16 + 36·2) = max(408, 164) = 408. The upper limit on the next line is 2·Bf = 600.
            MinV = Math.Max(MyCompositeSection.Section.Bf + 2 * (MyCompositeSection.csy + TransDiameters(MyCompositeSection.ind_dTransBars) + LongDiameters(MyCompositeSection.ind_dLongBars)), 2 * (MyCompositeSection.csy + TransDiameters(MyCompositeSection.ind_dTransBars)) + LongDiameters(MyCompositeSection.ind_dLongBars) + (MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)) * (MyCompositeSection.nbBars - 1)) * kLengthUnits(2) - 0.00001
            MaxV = 2 * MyCompositeSection.Section.Bf * kLengthUnits(2)
            iErr = ValideSaisieTextBox(txt_bc.Text, True, True, MinV, True, True, MaxV, True, V)
            If iErr = 0 Then
                MyCompositeSection.bc = V / kLengthUnits(2)
                ' The bar positions depend on bc, csy and the bar count, so they are regenerated
                ' only when none of these is in error.
                If Check_CompositeTag_zz() Then
                    MyCompositeSection.InitialiseBarsPosition()
                    Call Fill_grid_Bars_Partially()
                End If
                txt_cay.Text = Format(MyCompositeSection.cay * kLengthUnits(2), "0.0")
            Else
                ErrorTextBox(txt_bc, iErr, err_Section, True, True, MinV, True, True, MaxV, Enum_TypeOfVariable.None, "bc", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                txt_cay.Text = String.Empty
                txt_bc.Tag = "ERROR"
                txt_bc.ForeColor = ColorError
                grid_BarsPosition.Rows.Clear()
            End If

            If Check_CompositeTag() Then
                Me.pic_Section.Invalidate()
                lbl_NotAvailableDrawing.Visible = False
                btn_OK.Enabled = True
            Else
                lbl_NotAvailableDrawing.Visible = True
                btn_OK.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler for all typed and numeric-up-down inputs, dispatched by control name. Inputs
    ''' with their own Check_txt_* method delegate to it, and the others are validated inline.
    ''' </summary>
    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles _
                                                                            nud_nbBars.ValueChanged,
                                                                            nud_nbLayers.ValueChanged,
                                                                            txt_hc.TextChanged,
                                                                            txt_bc.TextChanged,
                                                                            txt_csy.TextChanged,
                                                                            txt_csz.TextChanged,
                                                                            txt_AgeLoading.TextChanged,
                                                                            txt_RH.TextChanged
        Dim iErr As Integer, iErr2 As Integer
        If lBuild Then Exit Sub
        Select Case sender.Name
            Case txt_hc.Name
                Call Check_txt_hc()
            Case txt_bc.Name
                Call Check_txt_bc()
            Case nud_nbLayers.Name
                ' The layer count is stored without a range check here. Its limits come from the
                ' control's own Minimum and Maximum.
                MyCompositeSection.nbLayers = CInt(nud_nbLayers.Value)
                If Check_CompositeTag_yy() Then
                    MyCompositeSection.InitialiseLayersPosition()
                    Call Fill_grid_Layers_Partially()
                End If

                If Check_CompositeTag() Then
                    Me.pic_Section.Invalidate()
                    lbl_NotAvailableDrawing.Visible = False
                    btn_OK.Enabled = True
                Else
                    lbl_NotAvailableDrawing.Visible = True
                    btn_OK.Enabled = False
                End If
            Case nud_nbBars.Name
                ' An odd bar count is rejected for partially encased sections and not stored. For
                ' example, 5 gives 5 Mod 2 = 1, the even-number error appears, and
                ' MyCompositeSection.nbBars keeps its previous value.
                If MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased AndAlso CBool(nud_nbBars.Value Mod 2) Then
                    err_Section.SetError(nud_nbBars, Mots(Enum_Mots.ErrEven))
                    nud_nbBars.Tag = "ERROR"
                    nud_nbBars.ForeColor = ColorError
                Else
                    nud_nbBars.ForeColor = ColorOK
                    nud_nbBars.Tag = String.Empty
                    err_Section.SetError(nud_nbBars, String.Empty)
                    MyCompositeSection.nbBars = CInt(nud_nbBars.Value)
                End If

                ' A bar count in error fails Check_CompositeTag_zz, so the grid is not rebuilt
                ' from a rejected count.
                If Check_CompositeTag_zz() Then
                    MyCompositeSection.InitialiseBarsPosition()
                    Call Fill_grid_Bars_Partially()
                End If

                If Check_CompositeTag() Then
                    Me.pic_Section.Invalidate()
                    lbl_NotAvailableDrawing.Visible = False
                    btn_OK.Enabled = True
                Else
                    lbl_NotAvailableDrawing.Visible = True
                    btn_OK.Enabled = False
                End If
            Case txt_csy.Name
                Call Check_txt_csy()
            Case txt_csz.Name
                Call Check_txt_csz()
            Case txt_AgeLoading.Name
                ' The validated value is written straight into t0. The bound 3 is given in the
                ' lower-limit slot, with the upper-limit flags off. The t0 and RH tags are not
                ' read by Check_CompositeTag, so errors here neither disable OK nor hide the
                ' drawing.
                iErr = ValideSaisieTextBox(txt_AgeLoading.Text, True, True, 3, False, False, -1, True, MyCompositeSection.t0)
                If iErr <> 0 Then
                    ErrorTextBox(txt_AgeLoading, iErr, err_Section, True, True, 3, False, False, -1, Enum_TypeOfVariable.None, "t0", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                    txt_AgeLoading.Tag = "ERROR"
                    txt_AgeLoading.ForeColor = ColorError
                Else
                    txt_AgeLoading.ForeColor = ColorOK
                    txt_AgeLoading.Tag = String.Empty
                    err_Section.SetError(txt_AgeLoading, String.Empty)
                End If
            Case txt_RH.Name
                ' RH goes through the same call with 0 and 100 as its limits, written straight
                ' into RH. Unlike the other calls, the flag before the lower limit is False.
                iErr2 = ValideSaisieTextBox(txt_RH.Text, True, False, 0, True, True, 100, True, MyCompositeSection.RH)
                If iErr2 <> 0 Then
                    ErrorTextBox(txt_RH, iErr2, err_Section, True, False, 0, True, True, 100, Enum_TypeOfVariable.None, "RH", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                    txt_RH.Tag = "ERROR"
                    txt_RH.ForeColor = ColorError
                Else
                    txt_RH.ForeColor = ColorOK
                    txt_RH.Tag = String.Empty
                    err_Section.SetError(txt_RH, String.Empty)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The four row-count handlers keep each grid's height in step with its rows. During lBuild the
    ''' resize is skipped and the load handler performs it once at the end.
    ''' </summary>
    Private Sub grid_LayersPosition_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles grid_LayersPosition.RowsAdded
        Call Update_grid_LayersPosition_Size()
    End Sub
    Private Sub grid_LayersPosition_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles grid_LayersPosition.RowsRemoved
        Call Update_grid_LayersPosition_Size()
    End Sub
    Private Sub grid_BarsPosition_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles grid_BarsPosition.RowsAdded
        Call Update_grid_BarsPosition_Size()
    End Sub
    Private Sub grid_BarsPosition_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles grid_BarsPosition.RowsRemoved
        Call Update_grid_BarsPosition_Size()
    End Sub
    ''' <summary>
    ''' Stores diameter and class choices and enforces de ≥ ds/4. With ds = 20 the stirrup must be
    ''' at least 5, so de = 4 marks the changed combo with an error.
    ''' </summary>
    Private Sub cmb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_TransDiameter.SelectedIndexChanged,
                                                                                  cmb_LongDiameter.SelectedIndexChanged,
                                                                                  cmb_StructuralClass.SelectedIndexChanged,
                                                                                  cmb_ExposureClass.SelectedIndexChanged
        If lBuild Then Exit Sub
        If sender.SelectedIndex > -1 Then
            Select Case sender.Name
                Case cmb_TransDiameter.Name
                    MyCompositeSection.ind_dTransBars = sender.SelectedIndex
                    If 0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) > TransDiameters(MyCompositeSection.ind_dTransBars) Then
                        ' The message goes on the combo just changed and the other combo's error
                        ' is cleared, so only one error icon shows. lbl_NotAvailableDrawing is
                        ' shown, but OK is not disabled here.
                        err_Section.SetError(cmb_TransDiameter, "de < 1/4ds")
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        lbl_NotAvailableDrawing.Visible = True
                    Else
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        ' The nominal cover depends on the longitudinal diameter, so it is
                        ' refreshed when the diameter rule holds.
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                Case cmb_LongDiameter.Name
                    MyCompositeSection.ind_dLongBars = sender.SelectedIndex
                    If 0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) > TransDiameters(MyCompositeSection.ind_dTransBars) Then
                        err_Section.SetError(cmb_LongDiameter, "de < 1/4ds")
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        lbl_NotAvailableDrawing.Visible = True
                    Else
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                Case cmb_StructuralClass.Name
                    MyCompositeSection.StructuralClass = sender.SelectedIndex
                    ' Cnom needs both classes, so the field is refreshed only once the other class
                    ' has been chosen.
                    If cmb_ExposureClass.SelectedIndex > -1 Then
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                Case cmb_ExposureClass.Name
                    MyCompositeSection.ExposureClass = sender.SelectedIndex
                    If cmb_StructuralClass.SelectedIndex > -1 Then
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
            End Select
            ' The covers csy and csz are checked against Cnom and the diameters, so both are
            ' revalidated once all four indices are set and the diameter rule holds.
            If MyCompositeSection.StructuralClass > -1 AndAlso MyCompositeSection.ExposureClass > -1 AndAlso MyCompositeSection.ind_dTransBars > -1 AndAlso MyCompositeSection.ind_dLongBars > -1 AndAlso 0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) <= TransDiameters(MyCompositeSection.ind_dTransBars) Then
                Call Check_txt_csy()
                Call Check_txt_csz()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces any edited layer positions with the section's default spacing and refreshes the
    ''' form state.
    ''' </summary>
    Private Sub btn_UniformiseLayers_Click(sender As Object, e As EventArgs) Handles btn_UniformiseLayers.Click
        MyCompositeSection.InitialiseLayersPosition()
        Call Fill_grid_Layers_Partially()

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
        pic_Section.Invalidate()
    End Sub
    ''' <summary>
    ''' Replaces any edited bar positions with the section's default spacing and refreshes the form
    ''' state.
    ''' </summary>
    Private Sub btn_UniformiseBars_Click(sender As Object, e As EventArgs) Handles btn_UniformiseBars.Click
        MyCompositeSection.InitialiseBarsPosition()
        Call Fill_grid_Bars_Partially()

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
        pic_Section.Invalidate()
    End Sub
    ''' <summary>
    ''' Marks the first cell of the clicked row red when a cell past column 0 was clicked, and
    ''' resets every other row's first cell. The state refresh repaints the section, whose Paint
    ''' handler highlights the selected layer.
    ''' </summary>
    Private Sub grid_LayersPosition_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid_LayersPosition.CellClick
        Dim iLayer As Integer

        For iLayer = 0 To grid_LayersPosition.RowCount - 1
            ' The reset runs even when the grid has no selection, and then it clears every row.
            If grid_LayersPosition.SelectedCells.Count > 0 AndAlso iLayer = grid_LayersPosition.SelectedCells(0).RowIndex Then
                If grid_LayersPosition.SelectedCells(0).ColumnIndex > 0 Then
                    grid_LayersPosition.Item(0, iLayer).Style.BackColor = System.Drawing.Color.Red
                End If
            Else
                grid_LayersPosition.Item(0, iLayer).Style.BackColor = System.Drawing.SystemColors.Control
            End If
        Next iLayer
        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same marking and repaint for the bar grid. The repaint happens only when Check_CompositeTag
    ''' passes.
    ''' </summary>
    Private Sub grid_BarsPosition_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid_BarsPosition.CellClick
        Dim iBar As Integer

        For iBar = 0 To grid_BarsPosition.RowCount - 1
            If grid_BarsPosition.SelectedCells.Count > 0 AndAlso iBar = grid_BarsPosition.SelectedCells(0).RowIndex Then
                If grid_BarsPosition.SelectedCells(0).ColumnIndex > 0 Then
                    grid_BarsPosition.Item(0, iBar).Style.BackColor = System.Drawing.Color.Red
                End If
            Else
                grid_BarsPosition.Item(0, iBar).Style.BackColor = System.Drawing.SystemColors.Control
            End If
        Next iBar

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the cell's ErrorText when editing starts. Check_grid_LayersPosition reads ErrorText,
    ''' so a fresh edit lifts the block on OK until CellEndEdit decides again.
    ''' </summary>
    Private Sub grid_LayersPosition_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles grid_LayersPosition.CellBeginEdit
        ind_LayerEdit = e.RowIndex
        grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).ErrorText = String.Empty
        grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).Style.ForeColor = ColorOK
    End Sub
    ''' <summary>
    ''' Validates an edited layer position between its neighbours and mirrors it about the section's
    ''' mid-height. The spacing is DistanceMin2Bars + ds, centre to centre.
    ''' </summary>
    Private Sub grid_LayersPosition_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grid_LayersPosition.CellEndEdit
        Dim iErr As Integer, MinV As Double, MaxV As Double, V As Double
        Dim MyInterbarDistanceMin As Double = MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)

        ' The row under edit is never the first or last, because those cells are read-only. Both
        ' neighbouring indices therefore exist.
        MinV = MyCompositeSection.z0(ind_LayerEdit - 1) + MyInterbarDistanceMin
        MaxV = MyCompositeSection.z0(ind_LayerEdit + 1) - MyInterbarDistanceMin
        If MyCompositeSection.nbLayers Mod 2 = 0 Then
            ' With an even count the two middle layers mirror each other, so each is kept half a
            ' spacing from h/2 (partially encased: (h − 2·Tf)/2). With h = 400 and spacing 40, layer
            ' n/2−1 is capped at 180 and layer n/2 starts at 220.
            If ind_LayerEdit = MyCompositeSection.nbLayers / 2 - 1 Then MaxV = (MyCompositeSection.h - If(MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased, 2 * MyCompositeSection.Section.Tf, 0) - MyInterbarDistanceMin) / 2
            If ind_LayerEdit = MyCompositeSection.nbLayers / 2 Then MinV = (MyCompositeSection.h - If(MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased, 2 * MyCompositeSection.Section.Tf, 0) + MyInterbarDistanceMin) / 2
        End If

        iErr = ValideSaisieTextBox(grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).Value.ToString, True, True, MinV * kLengthUnits(2), True, True, MaxV * kLengthUnits(2), False, V)

        If iErr <> 0 Then
            ErrorDataGridView(grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit), iErr, True, True, MinV * kLengthUnits(2), True, True, MaxV * kLengthUnits(2), Enum_TypeOfVariable.None, "z" & ind_LayerEdit + 1, Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
        Else
            ' Layers are kept symmetric. Fully encased: h = 400 and z = 150 on row 1 of 4 set row
            ' 2 to 250. Partially encased: the mirror is h − 2Tf − z, measured between the
            ' flanges.
            MyCompositeSection.z0(ind_LayerEdit) = V / kLengthUnits(2)
            If MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased Then
                MyCompositeSection.z0(MyCompositeSection.nbLayers - 1 - ind_LayerEdit) = MyCompositeSection.h - 2 * MyCompositeSection.Section.Tf - MyCompositeSection.z0(ind_LayerEdit)
            ElseIf MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                MyCompositeSection.z0(MyCompositeSection.nbLayers - 1 - ind_LayerEdit) = MyCompositeSection.h - MyCompositeSection.z0(ind_LayerEdit)
            End If
            grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).Value = Format(MyCompositeSection.z0(ind_LayerEdit) * kLengthUnits(2), "0.0")
            grid_LayersPosition.Item(col_Position.Index, MyCompositeSection.nbLayers - 1 - ind_LayerEdit).Value = Format(MyCompositeSection.z0(MyCompositeSection.nbLayers - 1 - ind_LayerEdit) * kLengthUnits(2), "0.0")
        End If

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
    End Sub
    Private Sub grid_BarsPosition_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles grid_BarsPosition.CellBeginEdit
        ind_BarEdit = e.RowIndex
        grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).ErrorText = String.Empty
        grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).Style.ForeColor = ColorOK
    End Sub
    ''' <summary>
    ''' Validates an edited bar position between its neighbours and mirrors it about the section's
    ''' mid-width, y(n−1−i) = b − y.
    ''' </summary>
    Private Sub grid_BarsPosition_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grid_BarsPosition.CellEndEdit
        Dim iErr As Integer, MinV As Double, MaxV As Double, V As Double
        Dim MyInterbarDistanceMin As Double = MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)

        MinV = MyCompositeSection.y0(ind_BarEdit - 1) + MyInterbarDistanceMin
        MaxV = MyCompositeSection.y0(ind_BarEdit + 1) - MyInterbarDistanceMin
        Select Case MyCompositeSection.ElementType
            Case Enum_ElementTypes.FullyEncased
                If MyCompositeSection.nbBars Mod 2 = 0 Then
                    ' With an even count, the two middle bars of a fully encased section are kept
                    ' half a spacing either side of b/2, in the same way as the layers.
                    If ind_BarEdit = MyCompositeSection.nbBars / 2 - 1 Then MaxV = (MyCompositeSection.b - MyInterbarDistanceMin) / 2
                    If ind_BarEdit = MyCompositeSection.nbBars / 2 Then MinV = (MyCompositeSection.b + MyInterbarDistanceMin) / 2
                End If
            Case Enum_ElementTypes.PartiallyEncased
                ' Partially encased bars are always an even count, and the middle pair must clear
                ' the web. With Bf = 200, Tw = 10, de = 8 and ds = 16, bar n/2−1 is capped at 100
                ' − 5 − 8 − 8 = 79 and bar n/2 starts at 121.
                If ind_BarEdit = MyCompositeSection.nbBars / 2 - 1 Then MaxV = MyCompositeSection.Section.Bf / 2 - MyCompositeSection.Section.Tw / 2 - TransDiameters(MyCompositeSection.ind_dTransBars) - LongDiameters(MyCompositeSection.ind_dLongBars) / 2
                If ind_BarEdit = MyCompositeSection.nbBars / 2 Then MinV = MyCompositeSection.Section.Bf / 2 + MyCompositeSection.Section.Tw / 2 + TransDiameters(MyCompositeSection.ind_dTransBars) + LongDiameters(MyCompositeSection.ind_dLongBars) / 2
        End Select

        iErr = ValideSaisieTextBox(grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).Value.ToString, True, True, MinV * kLengthUnits(2), True, True, MaxV * kLengthUnits(2), False, V)


        If iErr <> 0 Then
            ErrorDataGridView(grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit), iErr, True, True, MinV * kLengthUnits(2), True, True, MaxV * kLengthUnits(2), Enum_TypeOfVariable.None, "y" & ind_BarEdit + 1, Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
        Else
            MyCompositeSection.y0(ind_BarEdit) = V / kLengthUnits(2)
            ' The mirrored bar is written from the entered value, so both halves of the row stay
            ' symmetric about b/2.
            MyCompositeSection.y0(MyCompositeSection.nbBars - 1 - ind_BarEdit) = MyCompositeSection.b - V / kLengthUnits(2)
            grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).Value = Format(MyCompositeSection.y0(ind_BarEdit) * kLengthUnits(2), "0.0")
            grid_BarsPosition.Item(col_1st_Position.Index, MyCompositeSection.nbBars - 1 - ind_BarEdit).Value = Format(MyCompositeSection.y0(MyCompositeSection.nbBars - 1 - ind_BarEdit) * kLengthUnits(2), "0.0")
        End If

        If Check_CompositeTag() Then
            Me.pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' True only when the grid has rows and columns and no position cell carries error text. An
    ''' empty grid returns False.
    ''' </summary>
    Private Function Check_grid_LayersPosition() As Boolean
        Check_grid_LayersPosition = True
        If grid_LayersPosition.RowCount > 0 AndAlso grid_LayersPosition.ColumnCount > 0 Then
            For i As Integer = 0 To grid_LayersPosition.RowCount - 1
                If grid_LayersPosition.Item(col_Position.Index, i).ErrorText <> String.Empty Then
                    Check_grid_LayersPosition = False
                    Exit For
                End If
            Next i
        Else
            Check_grid_LayersPosition = False
        End If
    End Function
    ''' <summary>
    ''' The same rule for the bar grid. An empty grid, for example after a failed csy check, returns
    ''' False.
    ''' </summary>
    Private Function Check_grid_BarsPosition() As Boolean
        Check_grid_BarsPosition = True
        If grid_BarsPosition.RowCount > 0 AndAlso grid_BarsPosition.ColumnCount > 0 Then
            For i As Integer = 0 To grid_BarsPosition.RowCount - 1
                If grid_BarsPosition.Item(col_1st_Position.Index, i).ErrorText <> String.Empty Then
                    Check_grid_BarsPosition = False
                    Exit For
                End If
            Next i
        Else
            Check_grid_BarsPosition = False
        End If
    End Function
    ''' <summary>
    ''' Fits the profile into sWi × sHi in two passes. The first pass fits Bf × Ht to get the scale
    ''' CRed. The second widens each side by 2·DecalLabel/CRed, converting the label margin into
    ''' section units, and fits again. sDecalF returns DecalLabel/2000.
    ''' </summary>
    Private Sub Update_ParametresAffichage(sWi As Single, sHi As Single, ByRef sDecalF As Single)
        Dim MaxX As Single, MinX As Single, MaxY As Single, MinY As Single

        sDecalF = DecalLabel / 2000
        MyParAff = GetParametresAffichage(-MyCompositeSection.Section.Bf / 2, -MyCompositeSection.Section.Ht / 2, MyCompositeSection.Section.Bf, MyCompositeSection.Section.Ht, sWi, sHi)

        MaxX = MyCompositeSection.Section.Bf / 2 + 2 * Me.DecalLabel / MyParAff.CRed
        MinX = -MyCompositeSection.Section.Bf / 2 - 2 * Me.DecalLabel / MyParAff.CRed
        ' The vertical bounds are built from −Ht/2 − margin up to Ht/2 + margin, so the height
        ' given to the second fit is Ht plus two margins.
        MaxY = -MyCompositeSection.Section.Ht / 2 - 2 * Me.DecalLabel / MyParAff.CRed
        MinY = MyCompositeSection.Section.Ht / 2 + 2 * Me.DecalLabel / MyParAff.CRed

        MyParAff = GetParametresAffichage(MinX, MaxY, MaxX - MinX, MinY - MaxY, sWi, sHi)
    End Sub
    ''' <summary>
    ''' Draws only the steel profile of the working copy in the given picture box, using the display
    ''' parameters computed just before.
    ''' </summary>
    Public Sub DrawSectionProfile(MyGr As Graphics, Img As PictureBox)
        Dim sDec As Single
        Dim WI As Single = Img.ClientRectangle.Width, HI As Single = Img.ClientRectangle.Height

        Call Update_ParametresAffichage(WI, HI, sDec)
        MyCompositeSection.Section.DrawSection(MyGr, HI, WI, MyParAff, False, True)
    End Sub
    ''' <summary>
    ''' Repaints the profile preview whenever pic_Profile is invalidated, for example after the
    ''' profile dialog returns OK.
    ''' </summary>
    Private Sub pic_Profile_Paint(sender As Object, e As PaintEventArgs) Handles pic_Profile.Paint
        Call DrawSectionProfile(e.Graphics, pic_Profile)
    End Sub
End Class
