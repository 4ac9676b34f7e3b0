' Edits the composite section of the current member (tabMembers(indMemberEnCours)) for a circular
' column: outer diameter, cover, bar count and diameters, concrete and steel classes, creep
' inputs, and the embedded profile chosen through frm_Composite_Profile. The form works on private
' copies (MyCompositeSection and MyCataloguePRSDimensions). They are written back to the member
' only when btn_OK_Click's checks pass, so closing any other way discards the edits. Loading must
' run in order: default captions, language text, catalogue copy, section copy, then
' SelectedSection to fill the controls. While the controls are filled, lBuild makes the input
' handlers do nothing. A control whose Tag is "ERROR" blocks redrawing and disables OK through
' Check_CompositeTag.
Option Explicit On

Imports System.Math

Public Class frm_Composite_SectionCirculaire

    ''' <summary>
    ''' Working copy of the member's composite section. Every input handler writes here, and the
    ''' member receives a fresh copy of it only in btn_OK_Click.
    ''' </summary>
    Dim MyCompositeSection As New cls_CompositeSection
    ''' <summary>
    ''' Working copy of the member's profile catalogue. Each cls_Section is cloned on the way in and
    ''' on the way out, so the form and the member never share entries.
    ''' </summary>
    Dim MyCataloguePRSDimensions As New Dictionary(Of String, cls_Section)
    '
    '-------------------------------------------------------------------
    Private Enum Enum_Mots
        Remove = 0
        ErrValue = 1
        ErrNumValue = 2
        ErrLimValue = 3
        ErrIntValue = 4
        ErrSectionMin = 5
        ErrEven = 6
        Exist = 7
        Fulfilled = 8
        InvalidDimension = 9
        InvalidSection = 10
        TrueSection = 11
        DefaultProfile = 12
    End Enum
    '
    Dim Mots() As String
    Const HLINEGRID As Integer = 21 'en pixel la hauteur d'une ligne
    Const NBLINEMAX As Short = 4
    Dim ind_LayerEdit, ind_BarEdit As Integer
    ''' <summary>
    ''' Symbol written before the subscript letter in the bar-diameter captions built in
    ''' GestionLangue, giving for example "(de)" and "(ds)".
    ''' </summary>
    Const str_phi As String = "d"

    '-----------------------------------------------------
    Sub New()
        ' appel requis par le concepteur.
        InitializeComponent()
        ' Ajoutez le code d'initialisation après l'appel InitializeComponent().
    End Sub
    '-----------------------------------------------------
    Private Sub InitialiseDefault()
        ' Sets the unit labels, combo lists and subscripted captions. It must run before
        ' SelectedSection, which sets SelectedIndex values that need these items to be present
        ' already.
        Dim i As Integer
        '
        rtxt_Dext.Text = String.Empty
        ' After the text is cleared, each SelectedText assignment inserts at the caret. Setting
        ' SelectionCharOffset to -3 lowers the text inserted after it, so "ext" appears as a
        ' subscript of "D".
        rtxt_Dext.SelectedText = "D"
        rtxt_Dext.SelectionCharOffset = -3
        rtxt_Dext.SelectedText = "ext"
        '
        lbl_Dext_mm.Text = tabLengthUnits(2)
        lbl_TransDiameter_mm.Text = tabLengthUnits(2)
        lbl_LongDiameter_mm.Text = tabLengthUnits(2)
        '
        cmb_TransDiameter.Items.Clear()
        For i = 0 To TransDiameters.GetUpperBound(0)
            ' Diameters are kept in internal units and shown multiplied by kLengthUnits(2). Item i
            ' matches array index i, which is the index stored in ind_dTransBars and
            ' ind_dLongBars.
            cmb_TransDiameter.Items.Add(TransDiameters(i) * kLengthUnits(2))
        Next
        '
        cmb_LongDiameter.Items.Clear()
        For i = 0 To LongDiameters.GetUpperBound(0)
            ' Same order rule as the transverse list: the combo position is the index into
            ' LongDiameters that the section stores.
            cmb_LongDiameter.Items.Add(LongDiameters(i) * kLengthUnits(2))
        Next
        '
        rtxt_csc.Text = String.Empty
        rtxt_csc.SelectedText = "c"
        rtxt_csc.SelectionCharOffset = -3
        rtxt_csc.SelectedText = "s"
        '
        lbl_csc_mm.Text = tabLengthUnits(2)
        '
        rtxt_cnom.Text = String.Empty
        rtxt_cnom.SelectedText = "c"
        rtxt_cnom.SelectionCharOffset = -3
        rtxt_cnom.SelectedText = "nom"
        '
        lbl_cnom_mm.Text = tabLengthUnits(2)
        '
        cmb_StructuralClass.Items.Clear()
        ' The handlers cast SelectedIndex straight to the class enumerations or store it as an
        ' integer, so item order must follow those enumerations.
        cmb_StructuralClass.Items.AddRange(str_StructuralClass)

        cmb_ExposureClass.Items.Clear()
        cmb_ExposureClass.Items.AddRange(str_ExposureClass)
        '
        cmb_ConcreteClass.Items.Clear()
        cmb_ConcreteClass.Items.AddRange(str_ConcreteClass)
        '
        cmb_BarsSteelGrade.Items.Clear()
        cmb_BarsSteelGrade.Items.AddRange(str_BarsSteelGrade)
        '
        rtxt_AsAc.Text = String.Empty
        rtxt_AsAc.SelectedText = "A"
        rtxt_AsAc.SelectionCharOffset = -3
        rtxt_AsAc.SelectedText = "s"
        ' The offset is reset to 0 so that "/A" sits on the baseline between the two subscripts,
        ' giving A with subscript s over A with subscript c.
        rtxt_AsAc.SelectionCharOffset = 0
        rtxt_AsAc.SelectedText = "/A"
        rtxt_AsAc.SelectionCharOffset = -3
        rtxt_AsAc.SelectedText = "c"
        '
    End Sub
    '
    '-------------------------------------------------------------------
    Private Sub GestionLangue()

        ' Fills Mots with English defaults first and then overwrites them from two blocks of the
        ' language file. Dictionary.Item throws when a key is missing, so the first absent key
        ' ends its block. Captions after that point keep their designer text, and Mots entries
        ' after it keep the English default.
        Dim i As Integer
        '
        i = -1
        ' Mots grows one slot per line, and Preserve keeps the strings already set. The first
        ' ReDim has no Preserve, so a second call starts from an empty array.
        i += 1 : ReDim Mots(i) : Mots(Enum_Mots.Remove) = "Do you want to remove the selected profile ?"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.ErrValue) = "Enter a value"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.ErrNumValue) = "Enter a numerical value"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.ErrLimValue) = "Value out of limits"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.ErrIntValue) = "Enter an integer number"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.ErrSectionMin) = "This section cannot contain any reinforcing bars"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.ErrEven) = "Enter an even integer"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.Exist) = "This profile has already been defined in the catalogue"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.Fulfilled) = "The flange slenderness condition is not fulfilled"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.InvalidDimension) = "Invalid dimension"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.InvalidSection) = "Invalid section"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.TrueSection) = "Section taken into account in the calculation"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.DefaultProfile) = "Default profile will be used"
        i += 1 : ReDim Preserve Mots(i) : Mots(Enum_Mots.DefaultProfile) = "Default profile will be used"

        Dim tabMots As New Dictionary(Of String, String)
        ' Reads the block headed "#FRMSECTION". CreationBloc fills tabMots with its key/value
        ' pairs, which supply the keys read below.
        Dim fic_Section As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMSECTION")

        fic_Section.CreationBloc(tabMots)

        With tabMots
            Try
                Me.Text = .Item("TITLE")
                btn_Cancel.Text = .Item("CANCEL")
                grp_Dext.Text = .Item("DEXT")
                grp_BarsDiameter.Text = .Item("GRPDIAMETER")
                Me.rtxt_TransverseBars.Text = String.Empty
                ' The caption becomes "<text> (de)" with "e" lowered as a subscript. This is the
                ' same notation used by the "de < 1/4ds" error in cmb_SelectedIndexChanged.
                Me.rtxt_TransverseBars.SelectedText = .Item("TRANSBARS") & " (" & str_phi
                Me.rtxt_TransverseBars.SelectionCharOffset = -3
                Me.rtxt_TransverseBars.SelectedText = "e"
                Me.rtxt_TransverseBars.SelectionCharOffset = 0
                Me.rtxt_TransverseBars.SelectedText = ")"
                Me.rtxt_LongitudinalBars.Text = String.Empty
                ' Same construction for the longitudinal bars, producing "(ds)".
                Me.rtxt_LongitudinalBars.SelectedText = .Item("LONGBARS") & " (" & str_phi
                Me.rtxt_LongitudinalBars.SelectionCharOffset = -3
                Me.rtxt_LongitudinalBars.SelectedText = "s"
                Me.rtxt_LongitudinalBars.SelectionCharOffset = 0
                Me.rtxt_LongitudinalBars.SelectedText = ")"
                Me.grp_SteelBars.Text = .Item("STEELBARS")
                Me.lbl_SteelGrade.Text = .Item("STEELGRADE")
                Me.lbl_nbBars.Text = .Item("NBBARS")
                Me.chk_BarsOnAxis.Text = .Item("BARSONAXIS")
                Me.grp_ConcreteCover.Text = .Item("GRPCOVER")
                Me.lbl_StructuralClass.Text = .Item("STRUCTURALCLASS")
                Me.lbl_ExposureClass.Text = .Item("EXPOSURECLASS")
                '
                Mots(Enum_Mots.Remove) = .Item("MSGREMOVE")
                Mots(Enum_Mots.ErrSectionMin) = .Item("ERRSECTIONMIN")
                Mots(Enum_Mots.ErrEven) = .Item("ERREVEN")
                Mots(Enum_Mots.Exist) = .Item("EXIST")
                Mots(Enum_Mots.Fulfilled) = .Item("FULFILLED")
                Mots(Enum_Mots.InvalidDimension) = .Item("INVALIDDIM")
                Mots(Enum_Mots.InvalidSection) = .Item("INVALIDSECTION")
                Mots(Enum_Mots.TrueSection) = .Item("TRUESECTION")
                '
                Me.lbl_NotAvailableDrawing.Text = .Item("NOTAVAIDRAWING")
                '
                Me.grp_Concrete.Text = .Item("GRPCONCRETE")
                Me.lbl_ConcreteClass.Text = .Item("CONCRETECLASS")
                Me.lbl_AgeLoading.Text = .Item("AGEATLOADING") & " (t0)"
                Me.lbl_AgeLoading_Unit.Text = .Item("DAYS")
                Me.lbl_RelativeHumidity.Text = .Item("RH") & " (RH)"
                '
                Me.grp_Profile.Text = .Item("PROFILE")
                Me.btn_Profile.Text = .Item("BTNPROFILE")
                '
                Me.lbl_AsAc.Text = .Item("AS") & " / " & .Item("AC")
                Me.lbl_delta.Text = .Item("CONTRIBUTION")

            Catch ex As Exception
                ' Shown once for the whole block. Fields assigned before the failing key keep
                ' their translated text.
                MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            Finally
                ' Clearing lets the same dictionary be refilled from the "#MESSAGEERREURS" block.
                tabMots.Clear()
            End Try
        End With
        '
        '
        'Lecture des messages d'erreur
        fic_Section = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")

        ' Second block: the generic input-error messages shared with the other forms.
        fic_Section.CreationBloc(tabMots)

        With tabMots
            Try
                ' In this block a missing key is silently ignored, and the remaining entries keep
                ' their English defaults.
                Mots(Enum_Mots.ErrValue) = .Item("ERRVALEUR")
                Mots(Enum_Mots.ErrNumValue) = .Item("ERRVALNUM")
                Mots(Enum_Mots.ErrLimValue) = .Item("ERRVALHLIM")
                Mots(Enum_Mots.ErrIntValue) = .Item("ERRVALINT")
                Mots(Enum_Mots.DefaultProfile) = .Item("DEFAULTPROFILE")
            Catch ex As Exception
            Finally
                tabMots.Clear()
            End Try
        End With


    End Sub
    '----------------------------------------------------------
    Private Sub TransfertData()

        ' Clones each catalogue entry from the member so that profile edits made in this form stay
        ' local until OK is pressed.
        MyCataloguePRSDimensions.Clear()

        For Each kvp As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
            MyCataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
        Next

        Dim lCompatible As Boolean = True
        'réinitialisation d'un profil provenant du package Allemand
        If tabMembers(indMemberEnCours).CompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
                If Not InformationMEMBER.lExpertMode Then lCompatible = False
            End If
        End If

        If lCompatible = False Then
            MsgBox(Mots(Enum_Mots.InvalidSection) & ". " & Mots(Enum_Mots.DefaultProfile) & ".", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            ' Unlike the other edits, this replaces the member's section directly with a default
            ' one built from its ElementType. It runs before frm_Section_Load copies the section,
            ' so the form opens on that default.
            tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).ElementType)
        End If
    End Sub

    '
    '-------------------------------------------------------------------
    Private Sub frm_Section_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With lBuild True, the TextChanged and SelectedIndexChanged handlers return at once while
        ' the controls are filled. It is reset to False at the end of Load.
        lBuild = True
        InitialiseDefault()
        GestionLangue()
        'Section par défaut au chargement
        TransfertData()
        '
        hlp_Section.HelpNamespace = FileMEMBER.Help

        ' The copy is taken after TransfertData, so it reflects any reset to the default section
        ' made there.
        MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
        ' lSelectedSection starts False, so this call takes the branch that enables and fills
        ' every control. Because lBuild is still True, it skips MAJ_PositionBarresCirculaire and
        ' the Check routines.
        SelectedSection(True)
        '


        lBuild = False
        '
    End Sub

    '-------------------------------------------------------------------
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Checks run in order: CheckData, then delta between 0.2 and 0.9, then As_Ac of at least
        ' 0.003. The data is stored and the form closed only when all three pass. For example, a
        ' delta of 0.95 shows "δ > 0,9" and the form stays open.
        Dim mydelta As Double

        'Verification des données d'entrée
        If MyCompositeSection.CheckData Then

            mydelta = MyCompositeSection.delta(tabMembers(indMemberEnCours))

            If mydelta >= 0.2 AndAlso mydelta <= 0.9 Then

                ' As_Ac is a plain ratio, so 0.003 is the 0,3% quoted in the message.
                ' MAJ_Parameters displays it multiplied by 100.
                If MyCompositeSection.As_Ac >= 0.003 Then

                    'Enregistrement des données générales de la section
                    Dim lCompositeSectionIdentique As Boolean = tabMembers(indMemberEnCours).CompositeSection.IsTheSameCompositeSection(MyCompositeSection)
                    If Not lCompositeSectionIdentique Then
                        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
                    End If

                    'Test si le catalogue de profil a été modifié
                    Dim lIdentique As Boolean = (tabMembers(indMemberEnCours).CataloguePRSDimensions.Count = MyCataloguePRSDimensions.Count)
                    If lIdentique Then
                        For Each kvp As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
                            If Not MyCataloguePRSDimensions.ContainsKey(kvp.Key) OrElse _
                               Not MyCataloguePRSDimensions.ContainsValue(kvp.Value) Then
                                lIdentique = False
                                Exit For
                            End If
                        Next
                    End If

                    If Not lIdentique Then
                        tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
                        For Each kvp As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
                            ' Copied as new cls_Section objects so the member and this form never
                            ' hold the same instances.
                            tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
                        Next
                    End If

                    If Not lCompositeSectionIdentique OrElse _
                       Not lIdentique Then
                        tabMembers(indMemberEnCours).IsModified()
                        ' Marks the member modified and sets lCalculated to False so earlier
                        ' results for this section are treated as out of date.
                        tabMembers(indMemberEnCours).CompositeSection.lCalculated = False
                    End If

                    Me.Close()
                    '
                Else 'sinon génération de message d'erreur
                    MsgBox(Mots(Enum_Mots.ErrLimValue) & ": 0,3% > " & "As/Ac", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, InformationMEMBER.SoftwareName)
                End If

            Else
                If mydelta < 0.2 Then
                    MsgBox(Mots(Enum_Mots.ErrLimValue) & ": " & "0,2 > δ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, InformationMEMBER.SoftwareName)
                Else
                    MsgBox(Mots(Enum_Mots.ErrLimValue) & ": " & "δ > 0,9", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, InformationMEMBER.SoftwareName)
                End If
                '
            End If
            '
        Else
            MsgBox(Mots(Enum_Mots.InvalidSection), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, InformationMEMBER.SoftwareName)
        End If

    End Sub

    '
    '-----------------------------------------------------------
    Private Sub pic_Section_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Section.Paint

        ' Redraws the whole section from the working copy on each paint. The handlers call
        ' pic_Section.Invalidate to trigger this.
        DrawCompositeSection(Me.MyCompositeSection, e.Graphics, pic_Section.Width, pic_Section.Height, -1, -1, False, True, 0, 0)
        '
        If Not MyCompositeSection.CheckData Then
            ' When CheckData fails, the InvalidDimension text is drawn over the picture in red
            ' capitals. It is centred horizontally and placed 1.5 text heights above the bottom
            ' edge.
            Using MyFont As New Font("Arial", 10, FontStyle.Bold)
            'Ecriture sur l'image du message de dimension invalide
            Dim HauteurChaine As String = e.Graphics.MeasureString("A", MyFont).Height
            Dim LargeurChaine As String = e.Graphics.MeasureString(Mots(Enum_Mots.InvalidDimension).ToUpper, MyFont).Width
            e.Graphics.DrawString(Mots(Enum_Mots.InvalidDimension).ToUpper, MyFont, Brushes.Red, (pic_Section.Width - LargeurChaine) / 2, pic_Section.Height - 1.5 * HauteurChaine)
            End Using
        End If
        'Mise à jour des variables affichées
        MAJ_Parameters()
        '
    End Sub


    '----------------------------------------------------------
    Private Sub cmb_BarsSteelGrade_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_BarsSteelGrade.SelectedIndexChanged

        ' sender is used late-bound. Index -1 appears when SelectedSection clears the combos, and
        ' skipping it keeps the previous grade. This handler does not test lBuild, so it also runs
        ' while Load fills the combo, writing back the same value.
        If sender.SelectedIndex > -1 Then
            MyCompositeSection.BarsSteelGrade = CType(cmb_BarsSteelGrade.SelectedIndex, Enum_BarsSteelGrade)
        End If

    End Sub
    '-----------------------------------------------------------
    Private Sub cmb_ConcreteClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_ConcreteClass.SelectedIndexChanged

        ' Same pattern as the steel grade: a cleared combo (-1) leaves ConcreteClass unchanged.
        If sender.SelectedIndex > -1 Then
            MyCompositeSection.ConcreteClass = CType(cmb_ConcreteClass.SelectedIndex, Enum_ConcreteClass)
        End If

    End Sub
    '--------------------------------------------------------------------------------------
    Private Function Check_CompositeTag() As Boolean

        ' Returns True only when the diameter, cover and bar-count controls carry no error mark.
        ' The caller uses it to decide whether to redraw, show lbl_NotAvailableDrawing and enable
        ' btn_OK.
        If txt_Dext.Tag <> String.Empty _
        OrElse txt_csc.Tag <> String.Empty _
        OrElse nud_nbBars.Tag <> String.Empty Then Return False
        Return True

    End Function


    '--------------------------------------------------------------------------------------
    Private lSelectedSection As Boolean = False
    ''' <summary>
    ''' While True, the input handlers and the Check routines exit immediately. It is raised around
    ''' every programmatic fill of the controls.
    ''' </summary>
    Private lBuild As Boolean = True

    ''' <summary>
    ''' Enables and fills the controls when the selection state changes, or clears them when it
    ''' becomes False. If it was already True, it only refreshes the values and re-validates cover
    ''' and diameter against the current data.
    ''' </summary>
    Private Sub SelectedSection(ByVal MylSelectedSection As Boolean)

        'Recalcul des positions des barres dans le cas d'une section existante par transfert du calcul précédent
        If MylSelectedSection AndAlso Not lBuild Then
            MyCompositeSection.MAJ_PositionBarresCirculaire()
        End If

        'Initialisation des gestionnaires d'erreurs et des techniques de saisie dans les champs de texte
        txt_csc.ForeColor = ColorOK
        ' The error marks are reset before refilling, so stale flags from a previous profile
        ' cannot keep OK disabled.
        txt_csc.Tag = String.Empty
        txt_Dext.ForeColor = ColorOK
        txt_Dext.Tag = String.Empty

        err_Section.Clear()

        ' The full enable and fill runs only on a state change. Otherwise the ElseIf branch
        ' re-checks the existing inputs.
        If MylSelectedSection <> lSelectedSection Then
            lSelectedSection = MylSelectedSection
            '
            txt_Dext.Enabled = lSelectedSection
            txt_csc.Enabled = lSelectedSection
            nud_nbBars.Enabled = lSelectedSection
            '
            cmb_LongDiameter.Enabled = lSelectedSection
            cmb_TransDiameter.Enabled = lSelectedSection
            cmb_StructuralClass.Enabled = lSelectedSection
            cmb_ExposureClass.Enabled = lSelectedSection
            cmb_ConcreteClass.Enabled = lSelectedSection
            txt_AgeLoading.Enabled = lSelectedSection
            txt_RH.Enabled = lSelectedSection
            cmb_BarsSteelGrade.Enabled = lSelectedSection
            '
            lbl_NotAvailableDrawing.Visible = Not lSelectedSection

            If Not lSelectedSection Then
                ' lBuild is raised while clearing so the handlers fired by emptied controls do not
                ' write -1 or empty values into MyCompositeSection.
                lBuild = True
                '
                txt_Dext.Text = String.Empty
                '
                cmb_LongDiameter.SelectedIndex = -1
                cmb_TransDiameter.SelectedIndex = -1
                cmb_StructuralClass.SelectedIndex = -1
                cmb_ExposureClass.SelectedIndex = -1
                cmb_ConcreteClass.SelectedIndex = -1
                cmb_BarsSteelGrade.SelectedIndex = -1
                txt_AgeLoading.Text = String.Empty
                txt_RH.Text = String.Empty
                txt_csc.Text = String.Empty
                txt_cnom.Text = String.Empty
                lBuild = False
                '
            Else
                ' Internal values are shown multiplied by kLengthUnits(2) with one decimal. With a
                ' factor of 1000, a Dext of 0.4 shows as "400.0".
                txt_Dext.Text = Format(MyCompositeSection.Dext * kLengthUnits(2), "0.0")

                txt_csc.Text = Format(MyCompositeSection.csc * kLengthUnits(2), "0.0")
                ' During Load, lBuild is True, so the ValueChanged fired here does not recompute
                ' the bars.
                nud_nbBars.Value = MyCompositeSection.nbBarsCirculaire

                cmb_LongDiameter.SelectedIndex = MyCompositeSection.ind_dLongBars
                cmb_TransDiameter.SelectedIndex = MyCompositeSection.ind_dTransBars
                cmb_StructuralClass.SelectedIndex = MyCompositeSection.StructuralClass
                cmb_ExposureClass.SelectedIndex = MyCompositeSection.ExposureClass
                ' txt_cnom is filled here only for the Circular_I element type. The combo handlers
                ' refill it whenever the classes or diameters change.
                If MyCompositeSection.ElementType = Enum_ElementTypes.Circular_I Then
                    txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                End If

                cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
                cmb_BarsSteelGrade.SelectedIndex = MyCompositeSection.BarsSteelGrade
                txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
                txt_RH.Text = Format(MyCompositeSection.RH, "0.0")
                chk_BarsOnAxis.Checked = MyCompositeSection.lBarsOnAxis

                pic_Section.Invalidate()
                '
            End If

        ElseIf MylSelectedSection Then

            'Recalcul  
            txt_Dext.Text = Format(MyCompositeSection.Dext * kLengthUnits(2), "0.0")
            ' Cover is checked before diameter because the diameter's minimum uses csc.
            ' Check_txt_csc also re-runs the diameter check when the diameter was flagged.
            Check_txt_csc()
            Check_txt_Dext()
            cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
            cmb_BarsSteelGrade.SelectedIndex = MyCompositeSection.BarsSteelGrade
            txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
            txt_RH.Text = Format(MyCompositeSection.RH, "0.0")
            chk_BarsOnAxis.Checked = MyCompositeSection.lBarsOnAxis
            '
        End If

    End Sub

    Private Sub btn_Profile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Profile.Click

        ' frm_Composite_Profile reads and writes the member directly. So the member's own section
        ' and catalogue are saved here, the form's working copies are put in their place for the
        ' dialog, and the originals are restored afterwards. A later Cancel of this form therefore
        ' still discards the profile choice.
        Dim tempCompositeSection As New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
        Dim tempCatalogue As New Dictionary(Of String, cls_Section)
        Dim kvp As KeyValuePair(Of String, cls_Section)
        For Each kvp In tabMembers(indMemberEnCours).CataloguePRSDimensions
            tempCatalogue.Add(kvp.Key, New cls_Section(kvp.Value))
        Next

        ' The dialog starts from the section being edited here, not from the member's stored one.
        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
        tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
        For Each kvp In MyCataloguePRSDimensions
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
        Next


        'Choix du profil de la section transversale
        If frm_Composite_Profile.ShowDialog = DialogResult.OK Then
            '
            MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
            ' On OK the dialog's result becomes the new working copy, again cloned entry by entry.
            MyCataloguePRSDimensions.Clear()
            For Each kvp In tabMembers(indMemberEnCours).CataloguePRSDimensions
                MyCataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
            Next

            ' With lBuild False, this recomputes the bar positions and re-validates cover and
            ' diameter against the new profile's dimensions.
            SelectedSection(True)
            pic_Profile.Invalidate()
            pic_Section.Invalidate()

        End If
        '
        frm_Composite_Profile.Dispose()

        ' The member is restored whatever the dialog returned, so only btn_OK_Click can make the
        ' change permanent.
        tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(tempCompositeSection)
        '
        tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
        For Each kvp In tempCatalogue
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
        Next

    End Sub

    '--------------------------------------------------------------------------------------
    Private Sub Check_txt_csc()

        ' Validates the cover against a minimum taken from Cnom for the current classes and
        ' longitudinal-bar index. On success it stores the value in internal units and updates the
        ' dependent geometry, then refreshes the drawing and OK state from the error marks.
        If lBuild Then Exit Sub

        txt_csc.ForeColor = ColorOK
        txt_csc.Tag = String.Empty
        err_Section.SetError(txt_csc, String.Empty)

        ' The minimum is converted to display units and lowered by 0.00001 so an entry equal to it
        ' passes. For example, a converted Cnom of 30 gives 29.99999, and "30" is accepted.
        Dim csmin As Double = Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2) - 0.00001
        Dim i As Integer
        Dim csc_mm As Double

        ' Returns 0 when the text is acceptable. The parsed number comes back in csc_mm, in
        ' display units.
        i = Mod_Tools.ValideSaisieTextBox(txt_csc.Text, True, True, csmin, False, False, -1, False, csc_mm)
        If i = 0 Then
            MyCompositeSection.csc = csc_mm / kLengthUnits(2)
            ' The diameter's minimum depends on csc, so a diameter flagged earlier may now be
            ' valid. It is re-checked instead of placing bars with a rejected diameter. When it
            ' passes, Check_txt_Dext repositions the bars itself.
            If txt_Dext.Tag = "ERROR" Then
                Check_txt_Dext()
            Else
                MyCompositeSection.MAJ_PositionBarresCirculaire()
            End If
        Else
            ' ErrorTextBox receives the same flags and limit as the validation, plus the return
            ' code, so it can report which rule failed against the "Cs" label.
            ErrorTextBox(txt_csc, i, err_Section, True, True, csmin, False, False, -1, Enum_TypeOfVariable.None, "Cs", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
            txt_csc.Tag = "ERROR"
            txt_csc.ForeColor = ColorError
        End If

        ' The drawing and OK are re-enabled only when no diameter, cover or bar-count error
        ' remains.
        If Check_CompositeTag() Then
            pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
            '
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If

    End Sub
    '
    '--------------------------------------------------------------------------------------
    Private Sub Check_txt_Dext()

        ' Validates the outer diameter against a minimum derived from the profile size, cover and
        ' bar diameters. It stores it when valid and repositions the bars only if no other field
        ' is flagged.
        If lBuild Then Exit Sub

        txt_Dext.ForeColor = ColorOK
        txt_Dext.Tag = String.Empty
        err_Section.SetError(txt_Dext, String.Empty)

        'Vérification des épaisseurs minimales d'enrobage
        Dim Dmin As Double = (Sqrt(MyCompositeSection.Section.Bf ^ 2 + MyCompositeSection.Section.Ht ^ 2) + 2 * (MyCompositeSection.csc + TransDiameters(MyCompositeSection.ind_dTransBars) + LongDiameters(MyCompositeSection.ind_dLongBars))) * kLengthUnits(2) - 0.00001
        Dim i As Integer
        Dim Dext_mm As Double

        ' Same validation routine as the cover, with Dmin as the limit. The parsed value in
        ' display units is returned in Dext_mm.
        i = Mod_Tools.ValideSaisieTextBox(txt_Dext.Text, True, True, Dmin, False, False, -1, True, Dext_mm)
        If i = 0 Then
            ' Stored through DextPoteauCirculaire, converted back to internal units.
            ' SelectedSection displays the Dext property.
            MyCompositeSection.DextPoteauCirculaire = Dext_mm / kLengthUnits(2)
            If Check_CompositeTag() Then
                MyCompositeSection.MAJ_PositionBarresCirculaire()
            End If
        Else
            ErrorTextBox(txt_Dext, i, err_Section, True, True, Dmin, False, False, -1, Enum_TypeOfVariable.None, "Dext", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
            txt_Dext.Tag = "ERROR"
            txt_Dext.ForeColor = ColorError
        End If

        If Check_CompositeTag() Then
            pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
            btn_OK.Enabled = True
            '
        Else
            lbl_NotAvailableDrawing.Visible = True
            btn_OK.Enabled = False
        End If

    End Sub
    '
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_csc.TextChanged, txt_csc.TextChanged, txt_RH.TextChanged, txt_AgeLoading.TextChanged, txt_AsAc.TextChanged, txt_delta.TextChanged, txt_Dext.TextChanged, nud_nbBars.ValueChanged

        ' Shared by several inputs and dispatched on sender.Name. Each edit first clears that
        ' control's error mark so it is judged only on its new text. The As/Ac and delta boxes are
        ' outputs filled by MAJ_Parameters, so their branches only flag a value and store nothing
        ' in the section.
        If lBuild Then Exit Sub

        sender.Tag = String.Empty
        sender.ForeColor = ColorOK
        err_Section.SetError(sender, String.Empty)

        Select Case sender.Name
            Case txt_AsAc.Name 'As/Ac
                Dim i As Integer
                Dim valeur_string As String = sender.Text
                Dim _Asas_double As Double
                ' The 0.3 and 6 passed here are also the limits given to ErrorTextBox, in percent
                ' to match MAJ_Parameters' display.
                i = Mod_Tools.ValideSaisieTextBox(valeur_string, True, True, 0.3, True, True, 6, False, _Asas_double)
                sender.Text = valeur_string

                If i = 0 Then
                Else
                    ErrorTextBox(sender, i, err_Section, True, True, 0.3, True, True, 6, Enum_TypeOfVariable.None, "As/Ac", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                    sender.Tag = "ERROR"
                    sender.ForeColor = ColorError
                End If

            Case txt_delta.Name 'delta
                Dim i As Integer
                Dim valeur_string As String = sender.Text
                Dim _delta_double As Double
                ' The 0.2 and 0.9 passed here are the same bounds btn_OK_Click enforces on delta.
                i = Mod_Tools.ValideSaisieTextBox(valeur_string, True, True, 0.2, True, True, 0.9, False, _delta_double)
                sender.Text = valeur_string

                If i = 0 Then
                Else
                    ErrorTextBox(sender, i, err_Section, True, True, 0.2, True, True, 0.9, Enum_TypeOfVariable.None, "δ", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                    sender.Tag = "ERROR"
                    sender.ForeColor = ColorError
                End If

            Case txt_Dext.Name
                Check_txt_Dext()

            Case nud_nbBars.Name
                ' NumericUpDown.Value is a Decimal and is converted to the integer bar count
                ' before the bars are repositioned.
                MyCompositeSection.nbBarsCirculaire = Convert.ToInt32(nud_nbBars.Value)
                ' Bars are placed and drawn only when diameter and cover carry no error mark;
                ' otherwise the drawing is hidden and OK disabled.
                If Check_CompositeTag() Then
                    MyCompositeSection.MAJ_PositionBarresCirculaire()
                    pic_Section.Invalidate()
                    lbl_NotAvailableDrawing.Visible = False
                    btn_OK.Enabled = True
                Else
                    lbl_NotAvailableDrawing.Visible = True
                    btn_OK.Enabled = False
                End If

            Case txt_csc.Name
                Check_txt_csc()

            Case txt_AgeLoading.Name

                ' The last argument receives the parsed value, as csc_mm does above, so here it
                ' goes straight into MyCompositeSection.t0. The value 3 is also the limit given to
                ' ErrorTextBox.
                Dim i As Integer = Mod_Tools.ValideSaisieTextBox(txt_AgeLoading.Text, True, True, 3, False, False, -1, True, MyCompositeSection.t0)
                If i = 0 Then
                    txt_AgeLoading.ForeColor = ColorOK
                    txt_AgeLoading.Tag = String.Empty
                    err_Section.SetError(txt_AgeLoading, String.Empty)
                Else
                    ErrorTextBox(txt_AgeLoading, i, err_Section, True, True, 3, False, False, -1, Enum_TypeOfVariable.None, "t0", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                    txt_AgeLoading.Tag = "ERROR"
                    txt_AgeLoading.ForeColor = ColorError
                End If

            Case txt_RH.Name

                ' Same pattern, with RH limited by 0 and 100 and the parsed value written directly
                ' into MyCompositeSection.RH.
                Dim i As Integer = Mod_Tools.ValideSaisieTextBox(txt_RH.Text, True, False, 0, True, True, 100, True, MyCompositeSection.RH)
                If i = 0 Then
                    txt_RH.ForeColor = ColorOK
                    txt_RH.Tag = String.Empty
                    err_Section.SetError(txt_RH, String.Empty)
                Else
                    ErrorTextBox(txt_RH, i, err_Section, True, False, 0, True, True, 100, Enum_TypeOfVariable.None, "RH", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
                    txt_RH.Tag = "ERROR"
                    txt_RH.ForeColor = ColorError
                End If

        End Select

    End Sub

    '--------------------------------------------------------------------------------------
    Private Sub cmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_LongDiameter.SelectedIndexChanged, cmb_TransDiameter.SelectedIndexChanged, cmb_StructuralClass.SelectedIndexChanged, cmb_ExposureClass.SelectedIndexChanged

        ' Shared by the two diameter combos and the two class combos. It stores the new index,
        ' applies the transverse-to-longitudinal diameter rule, refreshes txt_cnom and re-checks
        ' the cover, whose minimum depends on all four selections.
        If lBuild Then Exit Sub
        '
        If sender.SelectedIndex > -1 Then

            Select Case sender.Name
                '
                Case cmb_TransDiameter.Name
                    MyCompositeSection.ind_dTransBars = sender.SelectedIndex
                    ' The transverse diameter must be at least a quarter of the longitudinal one.
                    ' With ds = 0.025 the limit is 0.00625, so de = 0.006 is flagged and de =
                    ' 0.008 passes. A flagged index is still stored, and the error is attached to
                    ' the combo just changed.
                    If 0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) > TransDiameters(MyCompositeSection.ind_dTransBars) Then
                        err_Section.SetError(cmb_TransDiameter, "de < 1/4ds")
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        lbl_NotAvailableDrawing.Visible = True
                    Else
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        ' Cnom depends on the longitudinal-bar index, so txt_cnom is refreshed
                        ' whenever the diameter pair is valid.
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                    '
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
                    ' The index is stored directly as the class value. txt_cnom is recomputed only
                    ' once an exposure class is also chosen.
                    MyCompositeSection.StructuralClass = sender.SelectedIndex
                    If cmb_ExposureClass.SelectedIndex > -1 Then
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                    '
                Case cmb_ExposureClass.Name
                    MyCompositeSection.ExposureClass = sender.SelectedIndex
                    If cmb_StructuralClass.SelectedIndex > -1 Then
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                    '
            End Select
            '
            If MyCompositeSection.StructuralClass > -1 AndAlso
               MyCompositeSection.ExposureClass > -1 AndAlso
               MyCompositeSection.ind_dTransBars > -1 AndAlso
               MyCompositeSection.ind_dLongBars > -1 AndAlso
               0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) <= TransDiameters(MyCompositeSection.ind_dTransBars) Then
                ' The cover is re-checked only when all four selections are set and the diameter
                ' rule holds, since its minimum is computed from them. The check can turn a
                ' previously valid cover invalid.
                Check_txt_csc()
            End If

        End If
        '
    End Sub

    Private Sub chk_BarsOnAxis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_BarsOnAxis.CheckedChanged

        ' Toggling repositions the bars and redraws at once, without consulting the error marks.
        If lBuild Then Exit Sub
        MyCompositeSection.lBarsOnAxis = chk_BarsOnAxis.Checked
        MyCompositeSection.MAJ_PositionBarresCirculaire()
        pic_Section.Invalidate()

    End Sub

    '----------------------------------------------------------
    Private Sub MAJ_Parameters()
        ' As_Ac is multiplied by 100 to show a percentage. Because this runs from
        ' pic_Section_Paint, both boxes follow the last drawing.
        txt_AsAc.Text = GetStringInUnit(MyCompositeSection.As_Ac * 100, Enum_TypeOfVariable.None, False)
        ' delta is recomputed against the current member on each call, using the working section.
        txt_delta.Text = GetStringInUnit(MyCompositeSection.delta(tabMembers(indMemberEnCours)), Enum_TypeOfVariable.None, False)
    End Sub
    '----------------------------------------------------------
#Region "Profil"

    Dim MyParAff As strucAffichage
    ''' <summary>
    ''' Label offset measured once, when the form instance is created, and reused for every profile
    ''' drawing.
    ''' </summary>
    Dim DecalLabel As Double = MeasureDecalLabel(Me)
    ''' <summary>
    ''' Makes two passes through GetParametresAffichage. The first, on the bare Bf×Ht rectangle,
    ''' only supplies the scale CRed. That scale turns 2*DecalLabel pixels into section units, and
    ''' the window is rebuilt with that margin on every side. For example, Bf 0.3, Ht 0.4 and a
    ''' margin of 0.01 give a window starting at (-0.16, -0.21) with size 0.32×0.42.
    ''' </summary>
    Private Sub Update_ParametresAffichage(ByVal sWi As Single, ByVal sHi As Single, ByRef sDecalF As Single)

        Dim xminF, yminF As Single
        Dim ymaxF As Single
        Dim DeltaF As Single


        ' Returned to the caller through ByRef and computed before any scaling.
        sDecalF = DecalLabel / 2000

        'Impression de la section
        MyParAff = GetParametresAffichage(-MyCompositeSection.Section.Bf / 2, -MyCompositeSection.Section.Ht / 2, _
                                          MyCompositeSection.Section.Bf, _
                                          MyCompositeSection.Section.Ht, sWi, sHi)
        '
        xminF = MyCompositeSection.Section.Bf / 2 + 2 * DecalLabel / MyParAff.CRed
        ' yminF is the left edge and DeltaF the bottom edge. Both offset the rectangle's edges by
        ' the same margin as xminF and ymaxF.
        yminF = -MyCompositeSection.Section.Bf / 2 - 2 * DecalLabel / MyParAff.CRed
        DeltaF = -MyCompositeSection.Section.Ht / 2 - 2 * DecalLabel / MyParAff.CRed
        '
        ymaxF = MyCompositeSection.Section.Ht / 2 + 2 * DecalLabel / MyParAff.CRed
        MyParAff = GetParametresAffichage(yminF, DeltaF, xminF - yminF, ymaxF - DeltaF, sWi, sHi)
        '
    End Sub

    ''' <summary>
    ''' Recomputes the display parameters from the control's current client size on every call, so
    ''' the profile rescales when the picture box is resized.
    ''' </summary>
    Public Sub DrawSectionProfile(ByVal MyGr As Graphics, ByVal Img As PictureBox)

        Dim DecalF, WiF, HiF As Single

        WiF = Img.ClientRectangle.Width
        HiF = Img.ClientRectangle.Height
        Update_ParametresAffichage(WiF, HiF, DecalF)
        ' DrawSection receives the height before the width, the reverse of
        ' Update_ParametresAffichage.
        MyCompositeSection.Section.DrawSection(MyGr, HiF, WiF, MyParAff, False, True)
        '
    End Sub

    Private Sub pic_Profile_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Profile.Paint
        ' Repaints the profile from the working copy. btn_Profile_Click invalidates this picture
        ' after a new profile is chosen.
        DrawSectionProfile(e.Graphics, pic_Profile)
    End Sub
#End Region


End Class
