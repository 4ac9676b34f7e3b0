Imports Elnevik_Analys2D_A3C
''' <summary>
''' Edits partial safety factors and Eurocode calculation options, either for the global defaults or
''' for the member at indMemberEnCours, depending on indComandWindow when the form opens. On Load
''' the combo lists are filled, translated captions and rich-text symbols are applied, and
''' InitialiseWindow loads MyGamma and MyECFactors, shows or hides groups by member type and stacks
''' the visible ones. Text boxes validate on every change, tag themselves "OK" and store into
''' MyGamma or MyECFactors. Checkboxes and combos write straight into MyECFactors unless lBuild is
''' set. Nothing reaches the globals or tabMembers until btn_OK_Click.
''' </summary>
Public Class frm_Eurocodes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indexes into Mots. The declaration order 0 to 4 must match the order in which GestionLangue
    ''' grows the array with ReDim Preserve; otherwise an assignment would land past the end of the
    ''' array.
    ''' </summary>
    Private Enum Enum_Mots
        concrete
        steel
        reinforcingbars
        Future
        ApplyToAll
    End Enum
    ''' <summary>
    ''' Working partial factors shown and edited by the dialog. They are loaded in InitialiseWindow
    ''' or btn_DefaultValues_Click and written back only by btn_OK_Click.
    ''' </summary>
    Private MyGamma As strucCoefficientsPartiels
    ''' <summary>
    ''' Working Eurocode options (combo choices, checks, eta, deflection and frequency limits,
    ''' live-load percentage), with the same life cycle as MyGamma.
    ''' </summary>
    Private MyECFactors As strucEurocodesFactors
    ''' <summary>
    ''' True when the dialog edits the global defaults rather than one member. It is fixed once in
    ''' InitialiseWindow because indComandWindow is reset there.
    ''' </summary>
    Private booDefaultValues As Boolean
    ''' <summary>
    ''' Bounds passed to both the validator and the error message for every partial factor. Eta
    ''' reuses GAMMAMIN with its own upper bound of 1.2.
    ''' </summary>
    Private Const GAMMAMIN As Double = 1.0
    Private Const GAMMAMAX As Double = 2.0

    ''' <summary>
    ''' Translated error texts keyed by name. GestionLangue fills them from the #MESSAGEERREURS
    ''' block, and the validation handlers and the language catch read them.
    ''' </summary>
    Private BlocError As New Dictionary(Of String, String)
    ''' <summary>
    ''' Translated words for the confirmation prompt in btn_OK_Click, indexed by Enum_Mots.
    ''' </summary>
    Private Mots() As String

    ''' <summary>
    ''' Set while Load fills the controls, so the CheckedChanged and SelectedIndexChanged handlers
    ''' return at once. Without it they would write the initial control state back into MyECFactors
    ''' or toggle dependent controls. The text-box and NumericUpDown handlers do not check it.
    ''' </summary>
    Private lBuild As Boolean

    ''' <summary>
    ''' Default layout
    ''' </summary>
    Private Sub DefaultWindow()
        'Moment plastique
        cmb_Mpl.Items.Clear()
        ' Item order is the index stored as PlasticMoment: 0 exact, 1 simplified. GestionLangue
        ' later replaces items 0 and 1 by translated text, so both items must exist before it
        ' runs.
        cmb_Mpl.Items.Add("Exact calculation")
        cmb_Mpl.Items.Add("Simplified formula")

        'Second order and local imperfections
        cmb_Local2ndOrder.Items.Clear()
        ' Index 0 and 1 map to SecondOrder through CInt and CType, so the list order must follow
        ' Enum_SecondOrder.
        cmb_Local2ndOrder.Items.Add("Exact calculation")
        cmb_Local2ndOrder.Items.Add("Approached method (EN 1994-1-1 §6.7.3.4)")

        'LTB critical moment
        cmb_LTB.Items.Clear()
        ' The index maps to LTBAnslysis through CType. The items must exist here because
        ' GestionLangue overwrites them by position.
        cmb_LTB.Items.Add("Modal buckling analysis")
        cmb_LTB.Items.Add("Usual formula of Mcr")
    End Sub

    Private Sub frm_Eurocodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Suppresses the change handlers for the whole fill sequence. It is cleared only after
        ' InitialiseWindow has set every control.
        lBuild = True

        ' Combo items come first because GestionLangue replaces items by index and
        ' InitialiseWindow sets SelectedIndex, and both need the items present. GestionLangue must
        ' also precede InitialiseWindow, which resets indComandWindow.
        Call DefaultWindow()

        'Language
        Call GestionLangue()

        'Initialiser la fenêtre
        Call InitialiseWindow()

        ' From here on, user changes to checkboxes and combos update MyECFactors.
        lBuild = False
    End Sub

    Private Sub GestionLangue()
        ' Builds Mots one slot at a time with English fallbacks, so the prompt still has text if
        ' the translated block lacks a key.
        Dim i As Integer = -1

        i += 1
        ReDim Mots(i)
        Mots(Enum_Mots.concrete) = "concrete"
        i += 1
        ReDim Preserve Mots(i)
        Mots(Enum_Mots.steel) = "steel"
        i += 1
        ReDim Preserve Mots(i)
        Mots(Enum_Mots.reinforcingbars) = "reinforcing bars"
        i += 1
        ReDim Preserve Mots(i)
        Mots(Enum_Mots.Future) = "Selected parameters will be default parameters for all future projects."
        i += 1
        ReDim Preserve Mots(i)
        Mots(Enum_Mots.ApplyToAll) = "Would you like to apply these parameters to all projects currently open ?"

        ' Reads the dialog's translated captions from the language file into Dico, keyed by tokens
        ' such as TITLE or GRPLOADS.
        Dim BlocLangue = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNATIONALCOEFFICIENTS")
        Dim Dico = New Dictionary(Of String, String)
        BlocLangue.CreationBloc(Dico)

        ' Error texts go into the form-level BlocError, because the validation handlers need them
        ' long after Load.
        Dim BlocLErr = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        BlocLErr.CreationBloc(BlocError)

        ' A missing key in any Dico lookup throws and ends the block. Captions set before that key
        ' stay translated, later ones keep the designer or fallback text, and a single message box
        ' reports the problem.
        Try
            ' Reads indComandWindow before InitialiseWindow resets it, so the title and
            ' reset-button text match the mode the dialog was opened in.
            If indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut Then
                Me.Text = Dico("TITLEDEFAULT")
                Me.btn_DefaultValues.Text = Dico("RESETOLDVALUES")
            Else
                Me.Text = Dico("TITLE")
                Me.btn_DefaultValues.Text = Dico("RESETDEFAULT")
            End If
            Me.btn_OK.Text = Dico("OK")
            Me.btn_Cancel.Text = Dico("CANCEL")
            Me.grp_Loads.Text = Dico("GRPLOADS")
            Me.grp_Resistances.Text = Dico("GRPRESISTANCES")
            Me.grp_DefaultValues.Text = String.Empty
            Me.grp_ULS.Text = Dico("GRPULS")

            Me.lbl_WebShearBuckling.Text = Dico("WEBBUCKLING")
            Me.lbl_BucklingM.Text = Dico("BUCKLINGM")
            ' Rebuilds the caption as rich text. Clearing puts the caret at the start and each
            ' SelectedText inserts at the caret. A negative SelectionCharOffset lowers the text
            ' inserted next, so ij reads as a subscript, and the offset goes back to 0 for the
            ' rest.
            Me.rtxt_kij.Text = String.Empty
            Me.rtxt_kij.SelectedText = " " & Dico("BUCKLINGMN") & " k"
            Me.rtxt_kij.SelectionCharOffset = -3
            Me.rtxt_kij.SelectedText = "ij"
            Me.rtxt_kij.SelectionCharOffset = 0
            Me.rtxt_kij.SelectedText = " (" + Dico("CLAUSE") + ")"
            Me.cmb_BucklingMN.Items.Clear()
            ' Items are built here rather than in DefaultWindow, and their index matches
            ' Enum_BucklingMN: 0 for Annex A, 1 for Annex B.
            Me.cmb_BucklingMN.Items.Add(Dico("ANNEX") & " A (EN 1993-1-1)")
            Me.cmb_BucklingMN.Items.Add(Dico("ANNEX") & " B (EN 1993-1-1)")
            Me.cmb_RecommendedValues.Items.Clear()
            ' Index 0 and 1 map to Enum_RecommendesValues through CType in the change handler, and
            ' MAJ_ANF tests for NationalAnnexe, so this order is significant.
            Me.cmb_RecommendedValues.Items.Add(Dico("EUROCODE"))
            Me.cmb_RecommendedValues.Items.Add(Dico("NA"))
            Me.grp_LimiteDeflection.Text = Dico("GRPLIMITEDEF")
            ' Same subscript technique: "max" is lowered 3 pixels after "w", then the offset
            ' returns to 0 for " = L / ".
            Me.rtxt_Wmax.Text = String.Empty
            Me.rtxt_Wmax.SelectedText = "w"
            Me.rtxt_Wmax.SelectionCharOffset = -3
            Me.rtxt_Wmax.SelectedText = "max"
            Me.rtxt_Wmax.SelectionCharOffset = 0
            Me.rtxt_Wmax.SelectedText = " = L / "
            Me.rtxt_W3.Text = String.Empty
            Me.rtxt_W3.SelectedText = "w"
            Me.rtxt_W3.SelectionCharOffset = -3
            Me.rtxt_W3.SelectedText = "3"
            Me.rtxt_W3.SelectionCharOffset = 0
            Me.rtxt_W3.SelectedText = " = L / "

            Me.grp_LimiteFrequency.Text = Dico("GRPLIMITEFREQ")
            Me.lbl_RecommandedValues.Text = Dico("RECOMMANDED")
            Me.chk_DeflectionsCheck.Text = Dico("DEFCHECK")
            Me.chk_VibrationsCheck.Text = Dico("VIBCHECK")

            Me.grp_Combinations.Text = Dico("COMBINATIONS")
            Me.chk_TwoActions.Text = Dico("TWOACTIONS")

            Me.lbl_LiveLoadPercent.Text = Dico("PERCENT")
            Me.chk_CorrectionFactor.Text = Dico("CORRECTION")

            Me.grp_Fire.Text = Dico("GRPFIRE")
            ' Translated words replace the English fallbacks in Mots, which btn_OK_Click joins
            ' into its confirmation prompt.
            Mots(Enum_Mots.concrete) = Dico("CONCRETE")
            Mots(Enum_Mots.steel) = Dico("STEEL")
            Mots(Enum_Mots.reinforcingbars) = Dico("REINFORCINGBARS")
            Mots(Enum_Mots.Future) = Dico("FUTURE")
            Mots(Enum_Mots.ApplyToAll) = Dico("APPLYALL")

            Me.lbl_Mpl.Text = Dico("MPL")
            ' Replaces items by position. This works only because DefaultWindow already added two
            ' items; an empty list would throw and land in the catch.
            Me.cmb_Mpl.Items(0) = Dico("EXACT")
            Me.cmb_Mpl.Items(1) = Dico("SIMPLIFIED")

            Me.grp_CompositeSection.Text = Dico("GRPCOMPOSITE")
            Me.lbl_Local2ndOrder.Text = Dico("SECONDORDER")
            Me.cmb_Local2ndOrder.Items(0) = Dico("EXACT")
            Me.cmb_Local2ndOrder.Items(1) = Dico("APPROACHED")
            Me.lbl_LTB.Text = Dico("LTBANALYSIS")
            Me.cmb_LTB.Items(0) = Dico("LTBEAMN")
            Me.cmb_LTB.Items(1) = Dico("LTBEUROCODE")

        Catch ex As Exception
            MsgBox(BlocError("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try

        'partial factors
        Dim MyFont As Font = Me.Font
        ' The Symbol font renders the Latin letter g as the Greek gamma, so each factor label
        ' below is a gamma followed by a lowered Arial subscript.
        Dim TxtFontSymb12 As New Font("Symbol", 12, FontStyle.Regular)
        Dim TxtFontSymb10 As New Font("Symbol", 10, FontStyle.Regular)
        Dim TxtFontArial As New Font("Arial", 7, FontStyle.Regular)

        ' Pattern for every factor label: clear, insert g in Symbol 12, switch to Arial 7 lowered
        ' 3 pixels, then insert the subscript. These lines run outside the Try, so they apply even
        ' when translation fails.
        Me.rtxt_GammaGSup.Text = String.Empty
        Me.rtxt_GammaGSup.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaGSup.SelectedText = "g"
        Me.rtxt_GammaGSup.SelectionFont = TxtFontArial
        Me.rtxt_GammaGSup.SelectionCharOffset = -3
        Me.rtxt_GammaGSup.SelectedText = "G,Sup"

        Me.rtxt_GammaGInf.Text = String.Empty
        Me.rtxt_GammaGInf.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaGInf.SelectedText = "g"
        Me.rtxt_GammaGInf.SelectionFont = TxtFontArial
        Me.rtxt_GammaGInf.SelectionCharOffset = -3
        Me.rtxt_GammaGInf.SelectedText = "G,Inf"

        Me.rtxt_GammaQ.Text = String.Empty
        Me.rtxt_GammaQ.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaQ.SelectedText = "g"
        Me.rtxt_GammaQ.SelectionFont = TxtFontArial
        Me.rtxt_GammaQ.SelectionCharOffset = -3
        Me.rtxt_GammaQ.SelectedText = "Q"

        Me.rtxt_GammaM0.Text = String.Empty
        Me.rtxt_GammaM0.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaM0.SelectedText = "g"
        Me.rtxt_GammaM0.SelectionFont = TxtFontArial
        Me.rtxt_GammaM0.SelectionCharOffset = -3
        Me.rtxt_GammaM0.SelectedText = "M0"

        Me.rtxt_GammaM1.Text = String.Empty
        Me.rtxt_GammaM1.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaM1.SelectedText = "g"
        Me.rtxt_GammaM1.SelectionFont = TxtFontArial
        Me.rtxt_GammaM1.SelectionCharOffset = -3
        Me.rtxt_GammaM1.SelectedText = "M1"

        'fire
        Me.rtxt_GammaMfi_concrete.Text = String.Empty
        Me.rtxt_GammaMfi_concrete.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaMfi_concrete.SelectedText = "g"
        Me.rtxt_GammaMfi_concrete.SelectionFont = TxtFontArial
        Me.rtxt_GammaMfi_concrete.SelectionCharOffset = -3
        Me.rtxt_GammaMfi_concrete.SelectedText = "M,fi,c"

        Me.rtxt_GammaMfi_steel.Text = String.Empty
        Me.rtxt_GammaMfi_steel.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaMfi_steel.SelectedText = "g"
        Me.rtxt_GammaMfi_steel.SelectionFont = TxtFontArial
        Me.rtxt_GammaMfi_steel.SelectionCharOffset = -3
        Me.rtxt_GammaMfi_steel.SelectedText = "M,fi,a"

        Me.rtxt_GammaMfi_reinforcingbars.Text = String.Empty
        Me.rtxt_GammaMfi_reinforcingbars.SelectionFont = TxtFontSymb12
        Me.rtxt_GammaMfi_reinforcingbars.SelectedText = "g"
        Me.rtxt_GammaMfi_reinforcingbars.SelectionFont = TxtFontArial
        Me.rtxt_GammaMfi_reinforcingbars.SelectionCharOffset = -3
        Me.rtxt_GammaMfi_reinforcingbars.SelectedText = "M,fi,s"

        Me.rtxt_Gammac.Text = String.Empty
        Me.rtxt_Gammac.SelectionFont = TxtFontSymb12
        Me.rtxt_Gammac.SelectedText = "g"
        Me.rtxt_Gammac.SelectionFont = TxtFontArial
        Me.rtxt_Gammac.SelectionCharOffset = -3
        Me.rtxt_Gammac.SelectedText = "c"

        Me.rtxt_Gammas.Text = String.Empty
        Me.rtxt_Gammas.SelectionFont = TxtFontSymb12
        Me.rtxt_Gammas.SelectedText = "g"
        Me.rtxt_Gammas.SelectionFont = TxtFontArial
        Me.rtxt_Gammas.SelectionCharOffset = -3
        Me.rtxt_Gammas.SelectedText = "s"
    End Sub

    ''' <summary>
    ''' Loads the working values, sets control states from them and from the current member, then
    ''' stacks the visible groups. It runs inside Load with lBuild set, so control changes here do
    ''' not reach the checkbox and combo handlers.
    ''' </summary>
    Private Sub InitialiseWindow()
        'help
        Me.hlp_Eurocodes.HelpNamespace = FileMEMBER.Help
        'défini les coefficeints partiels à utiliser.
        If indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut Then
            booDefaultValues = True
        Else
            booDefaultValues = False
        End If

        ' The mode is used only once. Later dialogs open in per-member mode unless the caller sets
        ' indComandWindow again.
        indComandWindow = Enu_Fenetre.Nulle
        If booDefaultValues Then
            ' Default mode edits the global GammaFactors and EurocodesFactors; member mode edits
            ' the current member's Gamma and ECFactors. Either source is reassigned only by
            ' btn_OK_Click.
            MyGamma = GammaFactors
            MyECFactors = EurocodesFactors
        Else
            MyGamma = tabMembers(indMemberEnCours).Gamma
            MyECFactors = tabMembers(indMemberEnCours).ECFactors
        End If

        'initialisation ComboBox flambement
        Me.cmb_BucklingM.Items.Clear()
        ' The item index is cast directly to and from Enum_BucklingM, so the clause order must
        ' follow that enum.
        Me.cmb_BucklingM.Items.Add("Clause 6.3.2.2 (EN 1993-1-1)")
        Me.cmb_BucklingM.Items.Add("Clause 6.3.2.3 (EN 1993-1-1)")
        ' CInt of the stored enum selects the item. A value beyond the item count would make
        ' SelectedIndex throw ArgumentOutOfRangeException.
        Me.cmb_BucklingM.SelectedIndex = CInt(MyECFactors.BucklingM)

        'initialisation ComboBox flambement N-M
        Me.cmb_BucklingMN.SelectedIndex = CInt(MyECFactors.BucklingMN)

        'initialisation ComboBox valeurs recommandées
        Me.cmb_RecommendedValues.SelectedIndex = CInt(MyECFactors.RecommendedValues)

        'vérification ELS déborment
        Me.chk_DeflectionsCheck.Checked = MyECFactors.DeflectionsCheck

        'Vérification ELS vibration
        Me.chk_VibrationsCheck.Checked = MyECFactors.VibrationsCheck

        'Vérification ELS activation déborment
        Me.txt_WmaxLim.Enabled = MyECFactors.DeflectionsCheck
        ' The limit boxes follow the stored check state. Later,
        ' chk_DeflectionsCheck_CheckedChanged keeps them in step, since lBuild blocks it now.
        Me.txt_W3Lim.Enabled = MyECFactors.DeflectionsCheck

        'Vérification ELS activation vibration
        Me.txt_fLim.Enabled = MyECFactors.VibrationsCheck
        ' The frequency limit and live-load spin box follow the stored vibration check in the same
        ' way.
        Me.lstUpDown_LiveLoadPercent.Enabled = MyECFactors.VibrationsCheck

        'affichage des coefficients partiels
        Call AfficherGammas()

        'maximum de 2 actions variables pour un effet
        Me.chk_TwoActions.Checked = MyECFactors.lMax2Variables

        'Pourcentage des charges d'exploitation
        Me.lstUpDown_LiveLoadPercent.Value = MyECFactors.LiveLoadsPercent

        ' Cantilever members get no vibration check: the box is unchecked and locked. Because
        ' lBuild is set, MyECFactors.VibrationsCheck keeps its stored value.
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
            Me.chk_VibrationsCheck.Checked = False
            Me.chk_VibrationsCheck.Enabled = False
            Me.lstUpDown_LiveLoadPercent.Enabled = False
        Else
            Me.chk_VibrationsCheck.Enabled = True
            ' For other members the spin box again follows the stored VibrationsCheck, re-applying
            ' the state set above.
            Me.lstUpDown_LiveLoadPercent.Enabled = MyECFactors.VibrationsCheck
        End If

        Me.chk_CorrectionFactor.Checked = MyECFactors.CorrectionFactor
        ' The correction factor is available only with the EN1993 LTB method.
        ' cmb_LTB_SelectedIndexChanged keeps this rule when the user changes method.
        Me.chk_CorrectionFactor.Enabled = (MyECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993)
        'Composite
        Me.grp_CompositeSection.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

        'Fire
        Me.grp_Fire.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).Fire.lCalculation)

        'affiche concrete si l'élément est mixte
        Me.rtxt_GammaMfi_concrete.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)
        ' For pure steel members, the concrete fire factor is hidden together with its label. In
        ' default mode everything stays visible.
        Me.lbl_GammaMfic.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)
        Me.txt_GammaMfi_concrete.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

        'affiche reinforcing bars si l'élément est mixte
        Me.rtxt_GammaMfi_reinforcingbars.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)
        ' The reinforcing-bar fire factor follows the same rule as the concrete one.
        Me.lbl_GammaMfir.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)
        Me.txt_GammaMfi_reinforcingbars.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

        'Deflection limit visible if element is steel
        Me.grp_LimiteDeflection.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        'Frequency limit visible if element is steel
        Me.grp_LimiteFrequency.Visible = (indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)

        ' Composite members hide the bending buckling, kij interaction, correction factor and LTB
        ' rows. The layout pass below then closes the gaps.
        If indMemberEnCours > -1 Then
            If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then
                'Flexional buckling
                Me.lbl_BucklingM.Visible = False
                Me.cmb_BucklingM.Visible = False
                'interaction factors kij (N-M)
                Me.rtxt_kij.Visible = False
                Me.cmb_BucklingMN.Visible = False
                'Correction factor
                Me.chk_CorrectionFactor.Visible = False
                'LTB analysis
                Me.lbl_LTB.Visible = False
                Me.cmb_LTB.Visible = False
            End If
        End If

        ' CHS and SHS sections hide the same rows except the kij interaction row.
        If indMemberEnCours > -1 Then
            If tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions OrElse
               tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions Then
                'Flexional buckling
                Me.lbl_BucklingM.Visible = False
                Me.cmb_BucklingM.Visible = False
                'Correction factor
                Me.chk_CorrectionFactor.Visible = False
                'LTB analysis
                Me.lbl_LTB.Visible = False
                Me.cmb_LTB.Visible = False
            End If
        End If

        'Annex Nationals Factors : paragraphe necessaire, car la  sélection des ANF se stocke
        'dans une variable au niveau de l'instance. Donc, si on sauvegarde pas avant,
        'les données sont perdues.
        Call MAJ_ANF()
        ' Tubular sections (CHS, SHS and RHS) hide eta and lock the plastic moment combo. RHS is
        ' included in this test but not in the one above.
        If indMemberEnCours > -1 AndAlso (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions OrElse
       tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions OrElse
       tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions) Then
            Me.lbl_eta.Visible = False
            Me.txt_eta.Visible = False
            Me.cmb_Mpl.Enabled = False
        End If

        'Mpl & N-M
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then
            ' Composite members always show the exact calculation and cannot change it.
            ' cmb_Mpl_SelectedIndexChanged also refuses to store PlasticMoment for them.
            Me.cmb_Mpl.SelectedIndex = 0
            Me.cmb_Mpl.Enabled = False
        Else
            ' Steel members and default mode show the stored PlasticMoment.
            Me.cmb_Mpl.SelectedIndex = CInt(MyECFactors.PlasticMoment)
        End If

        'Second order effects and Local imperfections
        Me.cmb_Local2ndOrder.SelectedIndex = CInt(MyECFactors.SecondOrder)

        'LTB Critical moment : si déversement libre : usual formula desactivated (unless NA)
        Dim lFreeLTB As Boolean = False
        ' Free lateral-torsional buckling is detected only in member mode. It applies to a member
        ' with non-continuous lateral restraints bent about yy when any restraint section holds
        ' only the superior or only the inferior flange; the first such section ends the search.
        If Not (booDefaultValues) AndAlso indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).LateralRestraints.IsContinue = False AndAlso tabMembers(indMemberEnCours).BendingAxis = Enum_BendingAxis.yy Then
            For i As Integer = 0 To tabMembers(indMemberEnCours).LateralRestraints.xSections.Count - 1
                If tabMembers(indMemberEnCours).LateralRestraints.xSections(i).RestrainedFlanges = enu_RestrainedFlanges.Superior OrElse tabMembers(indMemberEnCours).LateralRestraints.xSections(i).RestrainedFlanges = enu_RestrainedFlanges.Inferior Then
                    lFreeLTB = True
                    Exit For
                End If
            Next
        End If
        ' The stored method is shown first, then the combo is locked when lFreeLTB is set, so the
        ' user cannot change it for such a member.
        cmb_LTB.SelectedIndex = CInt(MyECFactors.LTBAnslysis)
        cmb_LTB.Enabled = Not (lFreeLTB)

        'cas élément acier
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            ' Steel members hide the second-order row, which only composite members and default
            ' mode show.
            Me.lbl_Local2ndOrder.Visible = False
            Me.cmb_Local2ndOrder.Visible = False
        End If

        ' Layout pass: each visible group is placed 6 pixels below the previous one, starting
        ' under grp_Loads. With the designer sizes, grp_Loads ends at 12 + 76 = 88, so the next
        ' group starts at 94. If grp_CompositeSection (51 high) is visible, grp_Fire starts at 94
        ' + 51 + 6 = 151.
        Dim i_Verticale As Integer = Me.grp_Loads.Top + Me.grp_Loads.Height + 6

        If Me.grp_CompositeSection.Visible Then
            Me.grp_CompositeSection.Top = i_Verticale
            i_Verticale = i_Verticale + Me.grp_CompositeSection.Height + 6
        End If

        If Me.grp_Fire.Visible Then
            Me.grp_Fire.Top = i_Verticale
            i_Verticale = i_Verticale + Me.grp_Fire.Height + 6
        End If

        If Me.grp_Combinations.Visible Then
            Me.grp_Combinations.Top = i_Verticale
            i_Verticale = i_Verticale + Me.grp_Combinations.Height + 6
        End If

        If Me.grp_ULS.Visible Then
            Me.grp_ULS.Top = i_Verticale
            ' Inside grp_ULS the rows are stacked the same way under the national-annex combo. 23
            ' + 21 + 6 puts the first row at 50, and each visible row adds its combo height plus
            ' 6.
            Dim i_Y As Integer = Me.cmb_RecommendedValues.Top + Me.cmb_RecommendedValues.Height + 6
            ' Visibility drives the stacking, so a hidden row leaves no gap. cmb_Mpl is only ever
            ' disabled, never hidden, so it always takes a row.
            If Me.cmb_Mpl.Visible Then
                Me.lbl_Mpl.Top = i_Y
                Me.cmb_Mpl.Top = i_Y
                i_Y = i_Y + Me.cmb_Mpl.Height + 6
            End If
            If Me.cmb_BucklingM.Visible Then
                Me.lbl_BucklingM.Top = i_Y
                Me.cmb_BucklingM.Top = i_Y
                i_Y = i_Y + Me.cmb_BucklingM.Height + 6
            End If
            If Me.cmb_BucklingMN.Visible Then
                Me.rtxt_kij.Top = i_Y
                Me.cmb_BucklingMN.Top = i_Y
                i_Y = i_Y + Me.cmb_BucklingMN.Height + 6
            End If
            If Me.cmb_LTB.Visible Then

                Me.lbl_LTB.Top = i_Y
                Me.cmb_LTB.Top = i_Y
                i_Y = i_Y + Me.cmb_LTB.Height + 6
            End If
            If Me.cmb_Local2ndOrder.Visible Then

                Me.lbl_Local2ndOrder.Top = i_Y
                Me.cmb_Local2ndOrder.Top = i_Y
                i_Y = i_Y + Me.cmb_Local2ndOrder.Height + 6
            End If
            ' The eta row is keyed on txt_eta because the web shear label, the eta label and the
            ' box move together.
            If Me.txt_eta.Visible Then
                Me.lbl_WebShearBuckling.Top = i_Y
                Me.lbl_eta.Top = i_Y
                Me.txt_eta.Top = i_Y
                i_Y = i_Y + Me.txt_eta.Height + 6
            End If
            If Me.chk_CorrectionFactor.Visible Then
                Me.chk_CorrectionFactor.Top = i_Y
                i_Y = i_Y + Me.chk_CorrectionFactor.Height + 6
            End If
            ' The group height becomes the last i_Y, which already includes a trailing 6-pixel
            ' margin.
            Me.grp_ULS.Height = i_Y
            i_Verticale = i_Verticale + Me.grp_ULS.Height + 6
        End If

        ' The frequency group shares the deflection group's row and visibility rule, so only the
        ' deflection group is tested and only its height is added.
        If Me.grp_LimiteDeflection.Visible Then
            Me.grp_LimiteDeflection.Top = i_Verticale
            Me.grp_LimiteFrequency.Top = i_Verticale
            i_Verticale = i_Verticale + Me.grp_LimiteDeflection.Height + 6
        End If

        If Me.grp_DefaultValues.Visible Then
            Me.grp_DefaultValues.Top = i_Verticale
            i_Verticale = i_Verticale + Me.grp_DefaultValues.Height + 6
        End If

        Me.btn_OK.Top = i_Verticale
        Me.btn_Cancel.Top = i_Verticale
        ' The form height follows the stacked content: the buttons sit at i_Verticale, plus their
        ' 24-pixel height, plus 40 more.
        Me.Height = i_Verticale + Me.btn_OK.Height + 40
    End Sub
    ''' <summary>
    ''' Affiche les coefficients partiels
    ''' </summary>
    Private Sub AfficherGammas()
        'actions
        Me.txt_GammaGSup.Text = Format(MyGamma.GammaGSup, "0.00")
        ' Each assignment fires GestionGammaChanged, which re-validates the text, sets the box's
        ' Tag and stores the parsed value back. Calling this method therefore both refreshes the
        ' display and re-tags every box, hidden ones included, and this is what enables btn_OK
        ' after Load.
        Me.txt_GammaGInf.Text = Format(MyGamma.GammaGInf, "0.00")
        Me.txt_GammaQ.Text = Format(MyGamma.GammaQ, "0.00")

        'ELU
        Me.txt_GammaM0.Text = Format(MyGamma.GammaM0, "0.00")
        Me.txt_GammaM1.Text = Format(MyGamma.GammaM1, "0.00")

        'Fire
        Me.txt_GammaMfi_concrete.Text = Format(MyGamma.GammaMfi_concrete, "0.00")
        Me.txt_GammaMfi_steel.Text = Format(MyGamma.GammaMfi_steel, "0.00")
        Me.txt_GammaMfi_reinforcingbars.Text = Format(MyGamma.GammaMfi_reinforcingbars, "0.00")

        Me.txt_Gammac.Text = Format(MyGamma.Gammac, "0.00")
        Me.txt_Gammas.Text = Format(MyGamma.Gammas, "0.00")
        'elu
        Me.txt_eta.Text = Format(MyECFactors.Eta, "0.00")

        'ELS
        Me.txt_WmaxLim.Text = Format(MyECFactors.WmaxLim, "0")
        ' Deflection limits are shown as whole numbers, so a WmaxLim of 250 reads "L / 250". fLim
        ' keeps two decimals.
        Me.txt_W3Lim.Text = Format(MyECFactors.W3Lim, "0")
        Me.txt_fLim.Text = Format(MyECFactors.FLim, "0.00")

        'Pourcentage charges exploit
        Me.lstUpDown_LiveLoadPercent.Value = MyECFactors.LiveLoadsPercent
    End Sub
    ''' <summary>
    ''' Fonction de vérification des coefficients partiels rentrés par
    ''' l'utilisateur
    ''' </summary>
    ''' <returns>
    ''' True si tous les coefficents partiels sont corrects.
    ''' False sinon
    ''' </returns>
    Private Function CheckAllData() As Double
        'if all data are correct then
        'retourne une valeur différente de 0 (true)
        'sinon retourne 0 (false)
        Return If((txt_GammaGSup.Tag = "OK" AndAlso txt_GammaGInf.Tag = "OK" AndAlso txt_GammaQ.Tag = "OK" AndAlso
        txt_GammaM0.Tag = "OK" AndAlso txt_GammaM1.Tag = "OK" AndAlso txt_eta.Tag = "OK" AndAlso
        txt_WmaxLim.Tag = "OK" AndAlso txt_W3Lim.Tag = "OK" AndAlso txt_fLim.Tag = "OK" AndAlso
        txt_GammaMfi_concrete.Tag = "OK" AndAlso txt_GammaMfi_steel.Tag = "OK" AndAlso txt_GammaMfi_reinforcingbars.Tag = "OK" AndAlso
        txt_Gammac.Tag = "OK" AndAlso txt_Gammas.Tag = "OK"), True, False)
    End Function

#Region "Gestions des Evènements des Textbox ETAT"
    ''' <summary>
    ''' Gère le changement des valeurs des coefficients partiels ou des
    ''' paramètres des critères de flèche
    ''' </summary>
    ''' <param name="sender">TextBox appelante</param>
    ''' <param name="e"></param>
    Private Sub GestionGammaChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_GammaM1.TextChanged, txt_GammaM0.TextChanged, txt_fLim.TextChanged,
    txt_eta.TextChanged, Txt_GammaGInf.TextChanged, Txt_GammaGSup.TextChanged,
    txt_GammaQ.TextChanged, txt_WmaxLim.TextChanged, txt_W3Lim.TextChanged,
    txt_GammaMfi_concrete.TextChanged, txt_GammaMfi_steel.TextChanged,
    txt_GammaMfi_reinforcingbars.TextChanged, txt_Gammac.TextChanged, txt_Gammas.TextChanged
        ' boolMessage is passed as False to every GestionErreurTextBox call below.
        Dim boolMessage As Boolean = False
        Dim dblValeur As Double 'valeur de sortie

        ' Dispatches on the sender's control name through late binding. Each branch validates the
        ' new text against its bounds and passes the same bounds to GestionErreurTextBox, so the
        ' message matches the check. Tag records the outcome for CheckAllData.
        Select Case sender.name
            'Actions
            Case txt_GammaGInf.Name
                ' A True result from ValideSaisieTextBox marks invalid input: the text turns
                ' ColorError, the error provider shows the message and Tag is cleared. MyGamma
                ' keeps its last valid value.
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaGInf, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaGInf", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaGInf.Tag = String.Empty
                Else
                    ' For valid input, the parsed value goes into MyGamma at once, the error icon
                    ' is cleared and the box is tagged OK.
                    sender.ForeColor = ColorOK
                    MyGamma.GammaGInf = dblValeur
                    Err_Eurocodes.SetError(txt_GammaGInf, String.Empty)
                    Me.txt_GammaGInf.Tag = "OK"
                End If

            Case txt_GammaGSup.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaGSup, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaGSup", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaGSup.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaGSup = dblValeur
                    Err_Eurocodes.SetError(txt_GammaGSup, String.Empty)
                    Me.txt_GammaGSup.Tag = "OK"
                End If

            Case txt_GammaQ.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaQ, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaQ", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaQ.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaQ = dblValeur
                    Err_Eurocodes.SetError(txt_GammaQ, String.Empty)
                    Me.txt_GammaQ.Tag = "OK"
                End If

                'ELU
            Case txt_GammaM0.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaM0, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaM0", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaM0.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaM0 = dblValeur
                    Err_Eurocodes.SetError(txt_GammaM0, String.Empty)
                    Me.txt_GammaM0.Tag = "OK"
                End If

            Case txt_GammaM1.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaM1, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaM1", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaM1.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaM1 = dblValeur
                    Err_Eurocodes.SetError(txt_GammaM1, String.Empty)
                    Me.txt_GammaM1.Tag = "OK"
                End If

                'ELU FIRE
            Case txt_GammaMfi_reinforcingbars.Name
                ' Fire factors use the same GAMMAMIN and GAMMAMAX bounds as the load and
                ' resistance factors and store into MyGamma.
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaMfi_reinforcingbars, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaM_fi_reinforcingbars", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaMfi_reinforcingbars.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaMfi_reinforcingbars = dblValeur
                    Err_Eurocodes.SetError(txt_GammaMfi_reinforcingbars, String.Empty)
                    Me.txt_GammaMfi_reinforcingbars.Tag = "OK"
                End If

            Case txt_GammaMfi_steel.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaMfi_steel, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaM_fi_steel", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaMfi_steel.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaMfi_steel = dblValeur
                    Err_Eurocodes.SetError(txt_GammaMfi_steel, String.Empty)
                    Me.txt_GammaMfi_steel.Tag = "OK"
                End If

            Case txt_GammaMfi_concrete.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_GammaMfi_concrete, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "GammaM_fi_concrete", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_GammaMfi_concrete.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.GammaMfi_concrete = dblValeur
                    Err_Eurocodes.SetError(txt_GammaMfi_concrete, String.Empty)
                    Me.txt_GammaMfi_concrete.Tag = "OK"
                End If

            ' The composite-section factors for concrete and steel follow the same pattern and
            ' bounds.
            Case txt_Gammac.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_Gammac, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "Gamma_c", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_Gammac.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.Gammac = dblValeur
                    Err_Eurocodes.SetError(txt_Gammac, String.Empty)
                    Me.txt_Gammac.Tag = "OK"
                End If

            Case txt_Gammas.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_Gammas, Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, 1, boolMessage, "Gamma_s", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_Gammas.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyGamma.Gammas = dblValeur
                    Err_Eurocodes.SetError(txt_Gammas, String.Empty)
                    Me.txt_Gammas.Tag = "OK"
                End If

            Case txt_eta.Name
                ' Eta is bounded by GAMMAMIN and 1.2, narrower than the partial factors, and is
                ' stored in MyECFactors, not MyGamma.
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, 1.2, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_eta, Err_Eurocodes, GAMMAMIN, True, True, 1.2, True, True, 1, boolMessage, "Eta", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_eta.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyECFactors.Eta = dblValeur
                    Err_Eurocodes.SetError(Me.txt_eta, String.Empty)
                    Me.txt_eta.Tag = "OK"
                End If
                'ELS Déformation
            Case Me.txt_WmaxLim.Name
                ' Both deflection denominators share the bounds 10 and 1000 and the error label n.
                ' The value is the n of L / n shown beside the box.
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, 10, True, True, 1000, True, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_WmaxLim, Err_Eurocodes, 10, True, True, 1000, True, True, 1, boolMessage, "n", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_WmaxLim.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyECFactors.WmaxLim = dblValeur
                    Err_Eurocodes.SetError(Me.txt_WmaxLim, String.Empty)
                    Me.txt_WmaxLim.Tag = "OK"
                End If

            Case Me.txt_W3Lim.Name
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, 10, True, True, 1000, True, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_W3Lim, Err_Eurocodes, 10, True, True, 1000, True, True, 1, boolMessage, "n", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_W3Lim.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyECFactors.W3Lim = dblValeur
                    Err_Eurocodes.SetError(Me.txt_W3Lim, String.Empty)
                    Me.txt_W3Lim.Tag = "OK"
                End If
                'ELS Fréquence
            Case Me.txt_fLim.Name
                ' The natural frequency limit is bounded by 0.1 and 1000 and uses f as its error
                ' label.
                If Mod_Tools.ValideSaisieTextBox(sender.Text, True, True, 0.1, True, True, 1000, False, dblValeur) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(txt_fLim, Err_Eurocodes, 0.1, True, True, 1000, True, True, 1, boolMessage, "f", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    Me.txt_fLim.Tag = String.Empty
                Else
                    sender.ForeColor = ColorOK
                    MyECFactors.FLim = dblValeur
                    Err_Eurocodes.SetError(txt_fLim, String.Empty)
                    Me.txt_fLim.Tag = "OK"
                End If
        End Select

        ' OK is re-evaluated after every edit. CheckAllData yields a non-zero value only when all
        ' fourteen boxes are tagged OK, so one invalid box disables the button.
        Me.btn_OK.Enabled = If(CheckAllData() = 0, False, True)
    End Sub
    ''' <summary>
    ''' Gère le changement de la valeur du pourcentage des charges d'exploitation
    ''' des critères de flèche
    ''' </summary>
    Private Sub lstUpDown_LiveLoadPercent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUpDown_LiveLoadPercent.ValueChanged
        ' This handler is not guarded by lBuild, so setting Value in InitialiseWindow,
        ' AfficherGammas or the reset writes the same value straight back. The Decimal value is
        ' converted to Integer, and Value must stay within the control's default 0 to 100 range.
        MyECFactors.LiveLoadsPercent = Convert.ToInt32(lstUpDown_LiveLoadPercent.Value)
    End Sub
    ''' <summary>
    ''' Réinitialisation des coefficients partiels par défaut
    ''' </summary>
    Private Sub btn_DefaultValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DefaultValues.Click
        ' Replaces both working sets by the global defaults. The globals themselves change only
        ' when OK is pressed.
        MyGamma = GammaFactorsDefaut
        MyECFactors = EurocodesFactorsDefaut

        ' Redisplays and re-validates the text boxes. The remaining controls are set one by one
        ' because AfficherGammas only covers the text boxes and the spin box.
        Call AfficherGammas()

        'Pourcentage charges exploit
        Me.lstUpDown_LiveLoadPercent.Value = MyECFactors.LiveLoadsPercent

        'vérification ELS vibration
        Me.chk_VibrationsCheck.Checked = MyECFactors.VibrationsCheck

        'vérification ELS déforméation
        Me.chk_DeflectionsCheck.Checked = MyECFactors.DeflectionsCheck

        'application du facteur de correction
        Me.chk_CorrectionFactor.Checked = MyECFactors.CorrectionFactor

        Me.cmb_BucklingM.SelectedIndex = CInt(MyECFactors.BucklingM)
        Me.cmb_BucklingMN.SelectedIndex = CInt(MyECFactors.BucklingMN)
        Me.cmb_RecommendedValues.SelectedIndex = CInt(MyECFactors.RecommendedValues)

        ' lBuild is clear now, so each assignment that changes a control fires its handler, which
        ' writes the same value back into MyECFactors and updates dependent controls.
        Me.cmb_Mpl.SelectedIndex = CInt(MyECFactors.PlasticMoment)

        Me.cmb_Local2ndOrder.SelectedIndex = CInt(MyECFactors.SecondOrder)

        ' Set after the correction checkbox on purpose. When the index changes to LTBeamN,
        ' cmb_LTB_SelectedIndexChanged unchecks and locks the correction factor, overriding the
        ' line above.
        Me.cmb_LTB.SelectedIndex = CInt(MyECFactors.LTBAnslysis)

        Me.chk_TwoActions.Checked = MyECFactors.lMax2Variables
    End Sub
    ''' <summary>
    ''' Annule les modifications et ferme la fenêtre
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Closes without writing MyGamma or MyECFactors anywhere, so all edits are discarded.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sauvegarde les modifications et ferme la fenêtre
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' In default mode, the edited values become both the current global values and the stored
        ' defaults used by the reset button.
        If booDefaultValues Then
            'cas coefficients par défaut
            GammaFactors = MyGamma
            EurocodesFactors = MyECFactors

            'mise a jour des donnees par defaut
            GammaFactorsDefaut = GammaFactors
            EurocodesFactorsDefaut = MyECFactors

            ' With members open, the user is asked whether the new defaults should also replace
            ' every member's settings.
            If tabMembers.Count > 0 Then
                frm_MsgYesNoCancel.Text = Me.Text
                frm_MsgYesNoCancel.Icon = Me.Icon
                ' The prompt text is the two translated Mots sentences joined by a line break.
                frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = Mots(Enum_Mots.Future) & vbCrLf & Mots(Enum_Mots.ApplyToAll)
                Dim dlgRes As DialogResult = frm_MsgYesNoCancel.ShowDialog()

                ' Yes applies the values to all members and closes; No closes and leaves members
                ' untouched; Cancel does nothing further in this method.
                Select Case dlgRes
                    Case Windows.Forms.DialogResult.Yes
                        ' Every member, whether or not its values differ, is marked modified, has
                        ' indNDCProfile reset to -1 and receives the new Gamma.
                        For i As Integer = 0 To tabMembers.Count - 1
                            With tabMembers(i)
                                .IsModified()
                                .indNDCProfile = -1
                                .Gamma = MyGamma
                                'mettre à jour les gammas pour toutes les barres
                                If .ECFactors.lMax2Variables <> MyECFactors.lMax2Variables Then
                                    ' This branch runs when lMax2Variables changed. After the new
                                    ' factors are stored, the member's CombinaisonsELU,
                                    ' CombinaisonsELS and CombinaisonsELF are regenerated through
                                    ' AutoGenerateEL; the Else branch only stores the factors.
                                    .ECFactors = MyECFactors
                                    AutoGenerateEL(.CombinaisonsELU, .CombinaisonsELS, .CombinaisonsELF)
                                Else
                                    .ECFactors = MyECFactors
                                End If

                                'si l'élément est libre (déversement libre), la méthode via modes propres est impossible
                                Dim lFreeLTB As Boolean = False
                                If .LateralRestraints.IsContinue = False AndAlso .BendingAxis = Enum_BendingAxis.yy Then
                                    For j As Integer = 0 To .LateralRestraints.xSections.Count - 1
                                        If .LateralRestraints.xSections(j).RestrainedFlanges = enu_RestrainedFlanges.Superior OrElse .LateralRestraints.xSections(j).RestrainedFlanges = enu_RestrainedFlanges.Inferior Then
                                            lFreeLTB = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' When lFreeLTB is set, the member's LTB method is forced to
                                ' LTBeamN and the correction factor is cleared. This is the same
                                ' pairing cmb_LTB_SelectedIndexChanged enforces in the form.
                                If lFreeLTB Then
                                    .ECFactors.LTBAnslysis = Enum_LTBAnalysis.LTBeamN
                                    .ECFactors.CorrectionFactor = False
                                End If

                                ' Invalidates earlier results: every selected profile goes back to
                                ' NoVerified and the composite section is flagged for
                                ' recalculation.
                                For j As Integer = 0 To .SelectedProfiles.Count - 1
                                    .SelectedProfiles(j).VerifiedState = Enum_VerifiedState.NoVerified
                                Next j
                                .CompositeSection.lCalculated = False
                            End With
                        Next i
                        Me.Close()
                    Case Windows.Forms.DialogResult.No
                        Me.Close()
                    Case Windows.Forms.DialogResult.Cancel
                End Select
            Else
                Me.Close()
            End If
        Else
            'cas coefficients du membre en cours
            With tabMembers(indMemberEnCours)
                'si rien n'a changé, on ne met pas à jour la variable "modifié" de l'élément.
                If Not (.Gamma.GammaGInf = MyGamma.GammaGInf AndAlso .Gamma.GammaGSup = MyGamma.GammaGSup _
                AndAlso .Gamma.GammaQ = MyGamma.GammaQ AndAlso .Gamma.GammaM0 = MyGamma.GammaM0 AndAlso .Gamma.GammaM1 = MyGamma.GammaM1 _
                AndAlso .Gamma.GammaMfi_concrete = MyGamma.GammaMfi_concrete AndAlso .Gamma.GammaMfi_steel = MyGamma.GammaMfi_steel AndAlso .Gamma.GammaMfi_reinforcingbars = MyGamma.GammaMfi_reinforcingbars _
                AndAlso .Gamma.Gammac = MyGamma.Gammac AndAlso .Gamma.Gammas = MyGamma.Gammas _
                AndAlso .ECFactors.Eta = MyECFactors.Eta AndAlso .ECFactors.WmaxLim = MyECFactors.WmaxLim _
                AndAlso .ECFactors.W3Lim = MyECFactors.W3Lim AndAlso .ECFactors.FLim = MyECFactors.FLim _
                AndAlso .ECFactors.BucklingM = MyECFactors.BucklingM AndAlso .ECFactors.BucklingMN = MyECFactors.BucklingMN _
                AndAlso .ECFactors.RecommendedValues = MyECFactors.RecommendedValues AndAlso .ECFactors.DeflectionsCheck = MyECFactors.DeflectionsCheck _
                AndAlso .ECFactors.VibrationsCheck = MyECFactors.VibrationsCheck AndAlso .ECFactors.LiveLoadsPercent = MyECFactors.LiveLoadsPercent _
                AndAlso .ECFactors.CorrectionFactor = MyECFactors.CorrectionFactor AndAlso
                .ECFactors.PlasticMoment = MyECFactors.PlasticMoment AndAlso .ECFactors.SecondOrder = MyECFactors.SecondOrder AndAlso .ECFactors.LTBAnslysis = MyECFactors.LTBAnslysis AndAlso
                .ECFactors.lMax2Variables = MyECFactors.lMax2Variables) Then

                    ' Reached only when at least one compared field differs, so confirming the
                    ' dialog without changes leaves the member's modified state and results alone.
                    .IsModified()
                    .indNDCProfile = -1
                    .Gamma = MyGamma
                    ' As in default mode, a changed lMax2Variables also regenerates the member's
                    ' combination lists; otherwise the factors are only stored.
                    If .ECFactors.lMax2Variables <> MyECFactors.lMax2Variables Then
                        .ECFactors = MyECFactors
                        AutoGenerateEL(.CombinaisonsELU, .CombinaisonsELS, .CombinaisonsELF)
                    Else
                        .ECFactors = MyECFactors
                    End If

                    ' Every selected profile returns to NoVerified, so the new factors take effect
                    ' at the next check.
                    For i As Integer = 0 To .SelectedProfiles.Count - 1
                        .SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
                    Next i
                    .CompositeSection.lCalculated = False
                End If
            End With
            ' Member mode always closes, whether or not anything changed.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Annule les modifications et l'affichage des coefficients partiels
    ''' si échape
    ''' si enter alors Coefficients sauvegaradés et affichés
    ''' </summary>
    ''' <param name="sender">TextBox appelante</param>
    ''' <param name="e"></param>
    Private Sub frm_GammaFactors_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txt_GammaM1.KeyPress, txt_GammaM0.KeyPress, Txt_GammaGInf.KeyPress, Txt_GammaGSup.KeyPress,
    txt_GammaQ.KeyPress, txt_fLim.KeyPress, txt_WmaxLim.KeyPress, txt_W3Lim.KeyPress, txt_eta.KeyPress,
    txt_GammaMfi_concrete.KeyPress, txt_GammaMfi_steel.KeyPress, txt_GammaMfi_reinforcingbars.KeyPress
        ' Pressing Return in a box whose current text is valid redisplays every value in its fixed
        ' format, so 1.5 becomes 1.50. The rewritten text passes through GestionGammaChanged
        ' again.
        If (sender.Tag = "OK" AndAlso e.KeyChar = ChrW(Keys.Return)) Then
            Call AfficherGammas()
        End If
    End Sub
    ''' <summary>
    ''' Si les données sont correctes alors affiche les modifications des
    ''' coefficients partiels après avoir quité une textBox
    ''' </summary>
    ''' <param name="sender">TextBox appelante</param>
    ''' <param name="e"></param>
    Private Sub GestionLostFocusTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GammaGInf.LostFocus, txt_GammaGSup.LostFocus,
        txt_GammaM0.LostFocus, txt_GammaM1.LostFocus, txt_fLim.LostFocus, txt_WmaxLim.LostFocus, txt_W3Lim.LostFocus, txt_eta.LostFocus, txt_GammaQ.LostFocus,
        txt_GammaMfi_concrete.LostFocus, txt_GammaMfi_steel.LostFocus, txt_GammaMfi_reinforcingbars.LostFocus

        ' Leaving a valid box reformats all values the same way. An invalid box keeps the user's
        ' text, so the error stays visible.
        If sender.Tag = "OK" Then Call AfficherGammas()
    End Sub
    ''' <summary>
    ''' vérification ELS déborment
    ''' </summary>
    Private Sub chk_DeflectionsCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_DeflectionsCheck.CheckedChanged
        ' Skipped during Load, because InitialiseWindow has already set the enabled states from
        ' MyECFactors.
        If lBuild Then Exit Sub

        'Vérification ELS activation déborment
        Me.txt_WmaxLim.Enabled = chk_DeflectionsCheck.Checked
        Me.txt_W3Lim.Enabled = chk_DeflectionsCheck.Checked
        MyECFactors.DeflectionsCheck = chk_DeflectionsCheck.Checked
    End Sub
    ''' <summary>
    ''' vérification ELS vibration
    ''' </summary>
    Private Sub chk_VibrationsCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_VibrationsCheck.CheckedChanged
        ' Enables or disables the frequency limit and the live-load percentage with the check,
        ' then stores the choice.
        If lBuild Then Exit Sub

        'Vérification ELS activation vibration
        Me.txt_fLim.Enabled = chk_VibrationsCheck.Checked
        Me.lstUpDown_LiveLoadPercent.Enabled = chk_VibrationsCheck.Checked
        MyECFactors.VibrationsCheck = chk_VibrationsCheck.Checked
    End Sub
    ''' <summary>
    ''' Gère la sélection de la formule de flambement
    ''' </summary>
    Private Sub cmb_BucklingMN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_BucklingMN.SelectedIndexChanged
        ' Stores the chosen annex as Enum_BucklingMN. It also fires when MAJ_ANF changes the index
        ' after Load.
        If lBuild Then Exit Sub
        MyECFactors.BucklingMN = CType(cmb_BucklingMN.SelectedIndex, Enum_BucklingMN)
    End Sub
    ''' <summary>
    ''' Gère la sélection des recommandation d'utilisation
    ''' de l'EUROCODE France ou de l'Annexe Nationale de la
    ''' France
    ''' </summary>
    Private Sub cmb_RecommendedValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_RecommendedValues.SelectedIndexChanged
        If lBuild Then Exit Sub
        ' The new choice must be stored before MAJ_ANF runs, because MAJ_ANF reads
        ' MyECFactors.RecommendedValues to decide whether to lock the interaction combo.
        MyECFactors.RecommendedValues = CType(cmb_RecommendedValues.SelectedIndex, Enum_RecommendesValues)

        Call MAJ_ANF()
    End Sub

    ''' <summary>
    ''' With the national annex, tubular sections (CHS, SHS, RHS) are limited to the first
    ''' interaction option: index 0 is selected and the combo is locked. Other sections, and the
    ''' Eurocode choice, unlock it. During Load lBuild is set, so the forced index reaches only the
    ''' combo; afterwards it also fires the BucklingMN handler. The method reads
    ''' tabMembers(indMemberEnCours); with no current member the combo is unlocked.
    ''' </summary>
    Private Sub MAJ_ANF()
        'gestion formule de flambement N-M
        If MyECFactors.RecommendedValues = Enum_RecommendesValues.NationalAnnexe AndAlso indMemberEnCours > -1 Then
            'France : profils creux : seule formule possible formule A311
            Select Case tabMembers(indMemberEnCours).Section.TypeOfProfile
                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.SHS_Catalogue,
                    enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions,
                    enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                    Me.cmb_BucklingMN.SelectedIndex = 0
                    Me.cmb_BucklingMN.Enabled = False
                Case Else
                    Me.cmb_BucklingMN.Enabled = True
            End Select
        Else
            Me.cmb_BucklingMN.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Gère la sélection de la formule du moment plastique Mpl,rd
    ''' </summary>
    Private Sub cmb_Mpl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Mpl.SelectedIndexChanged
        If lBuild Then Exit Sub

        ' PlasticMoment is stored only in default mode or for steel members. For composite members
        ' the combo stays locked at index 0 and the stored value is kept.
        If indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            MyECFactors.PlasticMoment = CType(cmb_Mpl.SelectedIndex, Enum_PlasticMoment)
        End If
    End Sub
    ''' <summary>
    ''' Second order effects and local imperfections
    ''' </summary>
    Private Sub cmb_Local2ndOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Local2ndOrder.SelectedIndexChanged
        If lBuild Then Exit Sub

        ' The index is cast directly to Enum_SecondOrder, relying on the item order from
        ' DefaultWindow.
        MyECFactors.SecondOrder = CType(cmb_Local2ndOrder.SelectedIndex, Enum_SecondOrder)
    End Sub
    ''' <summary>
    ''' Gère la sélection de la formule de flambement
    ''' </summary>
    Private Sub cmb_BucklingM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_BucklingM.SelectedIndexChanged
        If lBuild Then Exit Sub

        MyECFactors.BucklingM = CType(cmb_BucklingM.SelectedIndex, Enum_BucklingM)
    End Sub
    ''' <summary>
    ''' Application du facteur de correction
    ''' </summary>
    Private Sub chk_CorrectionFactor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_CorrectionFactor.CheckedChanged
        If lBuild Then Exit Sub
        ' Stored as is. cmb_LTB_SelectedIndexChanged may uncheck this box, and that change also
        ' arrives here, storing False.
        MyECFactors.CorrectionFactor = chk_CorrectionFactor.Checked
    End Sub

    Private Sub chk_ULS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_TwoActions.CheckedChanged
        If lBuild Then Exit Sub
        ' chk_TwoActions sets lMax2Variables. btn_OK_Click regenerates a member's combinations
        ' when this flag differs from the member's own.
        MyECFactors.lMax2Variables = chk_TwoActions.Checked
    End Sub

    Private Sub cmb_LTB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_LTB.SelectedIndexChanged
        If lBuild Then Exit Sub
        ' Stores the method, then enforces the pairing: LTBeamN unchecks and locks the correction
        ' factor, whose own handler then stores False. Any other method unlocks the checkbox but
        ' leaves it unchecked.
        MyECFactors.LTBAnslysis = CType(cmb_LTB.SelectedIndex, Enum_LTBAnalysis)
        If MyECFactors.LTBAnslysis = Enum_LTBAnalysis.LTBeamN Then
            'pas de facteur de correction
            Me.chk_CorrectionFactor.Checked = False
            Me.chk_CorrectionFactor.Enabled = False
        Else
            Me.chk_CorrectionFactor.Enabled = True
        End If
    End Sub

#End Region

End Class
