Imports A3C.Mod_Declarations
Imports A3C.Mod_Tools

Public Class frm_Eurocodes

    ''' <summary>
    ''' Working copy of the partial factors edited by the dialog. It is loaded in InitialiseWindow
    ''' or btn_DefaultValues_Click, updated by each accepted text change, and written out only in
    ''' btn_OK_Click.
    ''' </summary>
    Private MyGamma As strucCoefficientsPartiels
    ''' <summary>
    ''' Working copy of the other design options (buckling methods, SLS limits, steel standard and
    ''' the like). The control change handlers keep it in step, and it is written out in
    ''' btn_OK_Click.
    ''' </summary>
    Private MyECFactors As strucEurocodesFactors
    ''' <summary>
    ''' True when the dialog was opened in default-values mode. InitialiseWindow captures it from
    ''' indComandWindow before resetting that flag, and btn_OK_Click uses it to choose between
    ''' updating the global defaults and updating the current member.
    ''' </summary>
    Private booDefaultValues As Boolean
    ''' <summary>
    ''' Bounds passed to the validation of every gamma box. GAMMAMIN is also the lower bound for
    ''' eta, and it is the trailing numeric argument passed for the SLS fields.
    ''' </summary>
    Private Const GAMMAMIN As Double = 1.0
    Private Const GAMMAMAX As Double = 2.0
    ''' <summary>
    ''' Localised error messages from the #MESSAGEERREURS block. They are looked up by key in the
    ''' validation handler and for the language error message box.
    ''' </summary>
    Private BlocError As New Dictionary(Of String, String)
    ''' <summary>
    ''' Localised words used in the rich-text subscripts and in the apply-to-all question. The array
    ''' is indexed by Enum_Mots, so the enum order must match the order in which GestionLangue fills
    ''' it.
    ''' </summary>
    Private Mots() As String
#Region "Windows Code"
    ''' <summary>
    ''' Positions 0 to 4 in Mots. Concrete, steel and reinforcing bars feed the fire gamma labels,
    ''' while Future and ApplyToAll build the two-line question in btn_OK_Click.
    ''' </summary>
    Private Enum Enum_Mots
        concrete
        steel
        reinforcingbars
        Future
        ApplyToAll
    End Enum

    ''' <summary>
    ''' Puts two English placeholder items into cmb_Mpl and cmb_Local2ndOrder. GestionLangue later
    ''' overwrites Items(0) and Items(1), which would fail if these entries were not already
    ''' present.
    ''' </summary>
    Private Sub DefaultWindow()
        Me.cmb_Mpl.Items.Clear()
        Me.cmb_Mpl.Items.Add("Exact calculation")
        Me.cmb_Mpl.Items.Add("Simplified formula")

        Me.cmb_Local2ndOrder.Items.Clear()
        Me.cmb_Local2ndOrder.Items.Add("Exact calculation")
        Me.cmb_Local2ndOrder.Items.Add("Approached method (EN 1994-1-1 6.7.3.4)")
    End Sub

    ''' <summary>
    ''' The call order matters. DefaultWindow creates the items GestionLangue translates, and
    ''' GestionLangue reads indComandWindow to choose the title before InitialiseWindow resets it to
    ''' Enu_Fenetre.Nulle.
    ''' </summary>
    Private Sub frm_Eurocodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Réinitialisation après erreur
        Call DefaultWindow()
        'choix de la langue
        Call GestionLangue()
        'initialisation de la fenêtre
        Call InitialiseWindow()
    End Sub

    ''' <summary>
    ''' Sets every caption from the language file. A missing dictionary key raises an exception
    ''' inside the Try, shows the LANGUAGE error, and skips the remaining captions, so later Mots
    ''' entries keep their English fallbacks. The gamma symbols after the Try write "g" in the
    ''' Symbol font, which renders as gamma, followed by a smaller, lowered subscript.
    ''' </summary>
    Private Sub GestionLangue()
        Dim lines As cls_LinesOfFile
        Dim Bloc As New Dictionary(Of String, String)
        Dim Compteur As Integer

        ' Grows Mots one slot at a time to indices 0 to 4, in the same order as Enum_Mots. These
        ' slots hold English fallbacks until the language block replaces them.
        Compteur = -1
        Compteur += 1
        ReDim Mots(Compteur)
        Mots(0) = "concrete"
        Compteur += 1
        ReDim Preserve Mots(Compteur)
        Mots(1) = "steel"
        Compteur += 1
        ReDim Preserve Mots(Compteur)
        Mots(2) = "reinforcing bars"
        Compteur += 1
        ReDim Preserve Mots(Compteur)
        Mots(3) = "Selected parameters will be default parameters for all future projects."
        Compteur += 1
        ReDim Preserve Mots(Compteur)
        Mots(4) = "Would you like to apply these parameters to all projects currently open ?"

        'récupération de la langue
        lines = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNATIONALCOEFFICIENTS")
        ' Two blocks are read: the form captions go into the local Bloc, and the shared error
        ' texts go into BlocError, which stays in use for validation messages after loading.
        Call lines.CreationBloc(Bloc)

        lines = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        Call lines.CreationBloc(BlocError)

        Try
            ' In default-values mode the reset button restores the stored defaults, so it uses a
            ' different caption key from member mode.
            If indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut Then
                'Titre de la fenêtre
                Me.Text = Bloc("TITLEDEFAULT")

                Me.btn_DefaultValues.Text = Bloc("RESETOLDVALUES")
            Else
                'Titre de la fenêtre
                Me.Text = Bloc("TITLE")

                Me.btn_DefaultValues.Text = Bloc("RESETDEFAULT")
            End If

            'Contrôles
            Me.btn_OK.Text = Bloc("OK")
            Me.btn_Cancel.Text = Bloc("CANCEL")

            Me.grp_Loads.Text = Bloc("GRPLOADS")
            Me.grp_Resistances.Text = Bloc("GRPRESISTANCES")

            Me.grp_DefaultValues.Text = ""

            Me.grp_ULS.Text = Bloc("GRPULS")
            Me.lbl_WebShearBuckling.Text = Bloc("WEBBUCKLING")
            Me.lbl_BucklingM.Text = Bloc("BUCKLINGM")
            Me.rtxt_kij.Text = ""
            ' Builds the label by appending text at the caret. SelectionCharOffset -3 lowers "ij"
            ' as a subscript, and resetting it to 0 brings the clause text back to the baseline.
            ' The same sequence builds w_max and w_3 below.
            Me.rtxt_kij.SelectedText = " " & Bloc("BUCKLINGMN") & " k"
            Me.rtxt_kij.SelectionCharOffset = -3
            Me.rtxt_kij.SelectedText = "ij"
            Me.rtxt_kij.SelectionCharOffset = 0
            Me.rtxt_kij.SelectedText = " (" & Bloc("CLAUSE") & ")"

            Me.cmb_SteelStandard.Items.Clear()
            ' Steel standard entries come from ListeNorme. Their order must match the index stored
            ' in MyECFactors.SteelStandard, which InitialiseWindow assigns as SelectedIndex.
            Me.cmb_SteelStandard.Items.Add(ListeNorme(0))
            Me.cmb_SteelStandard.Items.Add(ListeNorme(1) & " " & Bloc("TABLE"))

            Me.cmb_BucklingMN.Items.Clear()
            Me.cmb_BucklingMN.Items.Add(Bloc("ANNEX") & " A (EN 1993-1-1)")
            Me.cmb_BucklingMN.Items.Add(Bloc("ANNEX") & " B (EN 1993-1-1)")

            Me.cmb_RecommendedValues.Items.Clear()
            Me.cmb_RecommendedValues.Items.Add(Bloc("EUROCODE"))
            Me.cmb_RecommendedValues.Items.Add(Bloc("NA"))

            Me.grp_SLS.Text = Bloc("GRPSLS")

            Me.grp_LimiteDeflection.Text = Bloc("GRPLIMITEDEF")
            Me.rtxt_Wmax.Text = ""
            Me.rtxt_Wmax.SelectedText = "w"
            Me.rtxt_Wmax.SelectionCharOffset = -3
            Me.rtxt_Wmax.SelectedText = "max"
            Me.rtxt_Wmax.SelectionCharOffset = 0
            Me.rtxt_Wmax.SelectedText = " = L / "
            Me.rtxt_W3.Text = ""
            Me.rtxt_W3.SelectedText = "w"
            Me.rtxt_W3.SelectionCharOffset = -3
            Me.rtxt_W3.SelectedText = "3"
            Me.rtxt_W3.SelectionCharOffset = 0
            Me.rtxt_W3.SelectedText = " = L / "

            Me.grp_LimiteFrequency.Text = Bloc("GRPLIMITEFREQ")
            Me.lbl_RecommandedValues.Text = Bloc("RECOMMANDED")
            Me.chk_DeflectionsCheck.Text = Bloc("DEFCHECK")
            Me.chk_VibrationsCheck.Text = Bloc("VIBCHECK")

            Me.grp_SteelStandard.Text = Bloc("STEELSTANDARD")
            Me.lbl_LiveLoadPercent.Text = Bloc("PERCENT")
            Me.chk_CorrectionFactor.Text = Bloc("CORRECTION")
            Me.grp_Fire.Text = Bloc("GRPFIRE")

            ' Replaces the English fallbacks with translations. These words are read below to
            ' build the fire gamma subscripts and later for the OK confirmation text.
            Mots(Enum_Mots.concrete) = Bloc("CONCRETE")
            Mots(Enum_Mots.steel) = Bloc("STEEL")
            Mots(Enum_Mots.reinforcingbars) = Bloc("REINFORCINGBARS")
            Mots(Enum_Mots.Future) = Bloc("FUTURE")
            Mots(Enum_Mots.ApplyToAll) = Bloc("APPLYALL")

            Me.lbl_Mpl.Text = Bloc("MPL")
            ' Overwrites the placeholder items added by DefaultWindow instead of adding new ones,
            ' so the stored selected index keeps pointing at the same option.
            Me.cmb_Mpl.Items(0) = Bloc("EXACT")
            Me.cmb_Mpl.Items(1) = Bloc("SIMPLIFIED")
            Me.grp_CompositeSection.Text = Bloc("GRPCOMPOSITE")
            Me.lbl_Local2ndOrder.Text = Bloc("SECONDORDER")
            Me.cmb_Local2ndOrder.Items(0) = Bloc("EXACT")
            Me.cmb_Local2ndOrder.Items(1) = Bloc("APPROACHED")

        Catch ex As Exception
            MsgBox(BlocError("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try

        Dim fonte As Drawing.Font = Me.Font
        ' Symbol font for the gamma character and a 7 pt Arial font for subscripts. Each label
        ' sets the font before inserting each part.
        Dim FonteAlfa As New System.Drawing.Font("Symbol", 12, FontStyle.Regular)
        Dim FonteAlfaPetite As New System.Drawing.Font("Symbol", 10, FontStyle.Regular)
        Dim FontePetite As New System.Drawing.Font("Arial", 7, FontStyle.Regular)

        'Partie sup
        Me.rtxt_GammaGSup.Text = ""
        ' Produces gamma followed by "G,Sup" set 3 pixels lower in the small font. The next blocks
        ' repeat this pattern with other subscripts.
        Me.rtxt_GammaGSup.SelectionFont = FonteAlfa
        Me.rtxt_GammaGSup.SelectedText = "g"
        Me.rtxt_GammaGSup.SelectionFont = FontePetite
        Me.rtxt_GammaGSup.SelectionCharOffset = -3
        Me.rtxt_GammaGSup.SelectedText = "G,Sup"

        'Partie inf
        Me.rtxt_GammaGInf.Text = ""
        Me.rtxt_GammaGInf.SelectionFont = FonteAlfa
        Me.rtxt_GammaGInf.SelectedText = "g"
        Me.rtxt_GammaGInf.SelectionFont = FontePetite
        Me.rtxt_GammaGInf.SelectionCharOffset = -3
        Me.rtxt_GammaGInf.SelectedText = "G,Inf"

        'Variable
        Me.rtxt_GammaQ.Text = ""
        Me.rtxt_GammaQ.SelectionFont = FonteAlfa
        Me.rtxt_GammaQ.SelectedText = "g"
        Me.rtxt_GammaQ.SelectionFont = FontePetite
        Me.rtxt_GammaQ.SelectionCharOffset = -3
        Me.rtxt_GammaQ.SelectedText = "Q"

        'Résistance de la section
        Me.rtxt_GammaM0.Text = ""
        Me.rtxt_GammaM0.SelectionFont = FonteAlfa
        Me.rtxt_GammaM0.SelectedText = "g"
        Me.rtxt_GammaM0.SelectionFont = FontePetite
        Me.rtxt_GammaM0.SelectionCharOffset = -3
        Me.rtxt_GammaM0.SelectedText = "M0"

        'Instabilité de l'élément
        Me.rtxt_GammaM1.Text = ""
        Me.rtxt_GammaM1.SelectionFont = FonteAlfa
        Me.rtxt_GammaM1.SelectedText = "g"
        Me.rtxt_GammaM1.SelectionFont = FontePetite
        Me.rtxt_GammaM1.SelectionCharOffset = -3
        Me.rtxt_GammaM1.SelectedText = "M1"

        'Rupture du béton
        Me.rtxt_GammaMfi_concrete.Text = ""
        Me.rtxt_GammaMfi_concrete.SelectionFont = FonteAlfa
        Me.rtxt_GammaMfi_concrete.SelectedText = "g"
        Me.rtxt_GammaMfi_concrete.SelectionFont = FontePetite
        Me.rtxt_GammaMfi_concrete.SelectionCharOffset = -3
        ' The subscript uses the translated word, so it depends on the Mots assignments made
        ' inside the Try block above.
        Me.rtxt_GammaMfi_concrete.SelectedText = "M,fi," & Mots(Enum_Mots.concrete)

        'Rupture de l'acier
        Me.rtxt_GammaMfi_steel.Text = ""
        Me.rtxt_GammaMfi_steel.SelectionFont = FonteAlfa
        Me.rtxt_GammaMfi_steel.SelectedText = "g"
        Me.rtxt_GammaMfi_steel.SelectionFont = FontePetite
        Me.rtxt_GammaMfi_steel.SelectionCharOffset = -3
        Me.rtxt_GammaMfi_steel.SelectedText = "M,fi," & Mots(Enum_Mots.steel)

        'Rupture des armatures
        Me.rtxt_GammaMfi_reinforcingbars.Text = ""
        Me.rtxt_GammaMfi_reinforcingbars.SelectionFont = FonteAlfa
        Me.rtxt_GammaMfi_reinforcingbars.SelectedText = "g"
        Me.rtxt_GammaMfi_reinforcingbars.SelectionFont = FontePetite
        Me.rtxt_GammaMfi_reinforcingbars.SelectionCharOffset = -3
        Me.rtxt_GammaMfi_reinforcingbars.SelectedText = "M,fi," & Mots(Enum_Mots.reinforcingbars)

        'Béton
        Me.rtxt_Gammac.Text = ""
        Me.rtxt_Gammac.SelectionFont = FonteAlfa
        Me.rtxt_Gammac.SelectedText = "g"
        Me.rtxt_Gammac.SelectionFont = FontePetite
        Me.rtxt_Gammac.SelectionCharOffset = -3
        Me.rtxt_Gammac.SelectedText = "c"

        Me.rtxt_Gammas.Text = ""
        Me.rtxt_Gammas.SelectionFont = FonteAlfa
        Me.rtxt_Gammas.SelectedText = "g"
        Me.rtxt_Gammas.SelectionFont = FontePetite
        Me.rtxt_Gammas.SelectionCharOffset = -3
        Me.rtxt_Gammas.SelectedText = "s"
    End Sub

    ''' <summary>
    ''' Loads the working copies and pushes them into the controls, which raises their change
    ''' handlers. It then hides and repositions groups according to the current member's element
    ''' type, support type and fire setting. All of this runs once, from the Load event.
    ''' </summary>
    Private Sub InitialiseWindow()
        'Propriétés
        Me.hlp_Eurocodes.HelpNamespace = FileMEMBER.Help

        ' Captures the mode, then clears the global flag, so a later opening runs in member mode
        ' unless the caller sets the flag again.
        booDefaultValues = (indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut)
        indComandWindow = Enu_Fenetre.Nulle

        'Récupération des coefficientspartiels
        If booDefaultValues Then
            MyGamma = GammaFactors
            MyECFactors = EurocodesFactors
        Else
            MyGamma = tabMembers(indMemberEnCours).Gamma
            MyECFactors = tabMembers(indMemberEnCours).ECFactors
        End If

        Me.cmb_BucklingM.Items.Clear()
        Me.cmb_BucklingM.Items.Add("Clause 6.3.2.2 (EN 1993-1-1)")
        Me.cmb_BucklingM.Items.Add("Clause 6.3.2.3 (EN 1993-1-1)")
        ' Assigning SelectedIndex raises the combo's handler, which writes the same value back
        ' into MyECFactors.
        Me.cmb_BucklingM.SelectedIndex = MyECFactors.BucklingM

        ' The BucklingMN handler forces RecommendedValues to 0 when Annex B (index 1) is chosen.
        ' The RecommendedValues handler forces BucklingMN to 0 and disables it when index 1 is
        ' chosen. Because of these two rules, Annex B and national annex values are never shown
        ' together.
        Me.cmb_BucklingMN.SelectedIndex = MyECFactors.BucklingMN

        If Me.cmb_BucklingMN.SelectedIndex = 1 Then
            Me.cmb_RecommendedValues.SelectedIndex = 0
        Else
            Me.cmb_RecommendedValues.SelectedIndex = MyECFactors.RecommendedValues
        End If

        Me.chk_DeflectionsCheck.Checked = MyECFactors.DeflectionsCheck
        Me.chk_VibrationsCheck.Checked = MyECFactors.VibrationsCheck

        ' Limit fields follow their check boxes here and in the CheckedChanged handlers. Those
        ' handlers also run when the assignments above change the check state.
        Me.txt_WmaxLim.Enabled = Me.chk_DeflectionsCheck.Checked
        Me.txt_W3Lim.Enabled = Me.chk_DeflectionsCheck.Checked
        Me.txt_fLim.Enabled = Me.chk_VibrationsCheck.Checked
        Me.lstUpDown_LiveLoadPercent.Enabled = Me.chk_VibrationsCheck.Checked

        'On affiche les coeeficients partiels
        Call AfficherGammas()

        'Norme acier
        Me.cmb_SteelStandard.SelectedIndex = MyECFactors.SteelStandard

        'Pourcentage charge d'exploitation
        Me.lstUpDown_LiveLoadPercent.Value = MyECFactors.LiveLoadsPercent

        ' For a cantilever member the vibration check is forced off and locked. Unchecking raises
        ' chk_VibrationsCheck_CheckedChanged, which also stores False in
        ' MyECFactors.VibrationsCheck.
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
            Me.chk_VibrationsCheck.Checked = False
            Me.chk_VibrationsCheck.Enabled = False
            Me.lstUpDown_LiveLoadPercent.Enabled = False
        Else
            Me.chk_VibrationsCheck.Enabled = True
            Me.lstUpDown_LiveLoadPercent.Enabled = True
        End If

        'Correction Factor
        Me.chk_CorrectionFactor.Checked = MyECFactors.CorrectionFactor

        'Si ouverture du coeff sans profils
        Me.grp_CompositeSection.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        ' A hidden group leaves empty space, so the form height is reduced by the group height
        ' plus a 6 pixel gap. With a 100 pixel composite group, the form shrinks by 106.
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            'bâti
            Me.Height = Me.Height - (Me.grp_CompositeSection.Height + 6)
        End If

        ' The fire group is shown in default mode, where there is no member, and for members whose
        ' fire calculation is enabled.
        Me.grp_Fire.Visible = Not (indMemberEnCours <> -1 AndAlso Not tabMembers(indMemberEnCours).Fire.lCalculation)

        'béton
        Me.rtxt_GammaMfi_concrete.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        ' Concrete and reinforcing-bar fire factors are hidden for steel members. Their text boxes
        ' are still filled by AfficherGammas and still checked by CheckAllData.
        Me.lbl_GammaMfic.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        Me.txt_GammaMfi_concrete.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)

        'armatures
        Me.rtxt_GammaMfi_reinforcingbars.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        Me.lbl_GammaMfir.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)
        Me.txt_GammaMfi_reinforcingbars.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel)

        ' Same height reduction as for the composite group, applied when the member has no fire
        ' calculation.
        If indMemberEnCours > -1 AndAlso Not tabMembers(indMemberEnCours).Fire.lCalculation Then
            'bâti
            Me.Height = Me.Height - (Me.grp_Fire.Height + 6)
        End If

        'Moment plastique
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then
            ' Non-steel members always use the exact plastic moment. cmb_Mpl_SelectedIndexChanged
            ' ignores this selection for them, so MyECFactors.PlasticMoment keeps its loaded
            ' value.
            Me.cmb_Mpl.SelectedIndex = 0
            Me.cmb_Mpl.Enabled = False
        Else
            Me.cmb_Mpl.SelectedIndex = MyECFactors.PlasticMoment
        End If

        ' The SLS group is hidden only when a member is open and it is not a steel member.
        Me.grp_SLS.Visible = Not (indMemberEnCours <> -1 AndAlso tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

        ' For non-steel members the second-order label and combo move up into the bending-buckling
        ' row, and web shear moves into the k_ij row; the steel-only rows and the SLS group are
        ' hidden. The shift is grp_SLS.Height + 6 + 3 × (combo height + 6). With an SLS group of
        ' 120 and combos of 21, that is 120 + 6 + 81 = 207 pixels. It is taken off the form height
        ' and added to the Top of the fire, steel-standard and ULS groups, and the ULS group loses
        ' 81 in height.
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then
            Me.lbl_Local2ndOrder.Top = Me.lbl_BucklingM.Top
            Me.cmb_Local2ndOrder.Top = Me.cmb_BucklingM.Top
            Me.lbl_WebShearBuckling.Top = Me.rtxt_kij.Top
            Me.lbl_eta.Top = Me.lbl_WebShearBuckling.Top
            Me.txt_eta.Top = Me.lbl_WebShearBuckling.Top
            Me.lbl_BucklingM.Visible = False
            Me.cmb_BucklingM.Visible = False
            Me.rtxt_kij.Visible = False
            Me.cmb_BucklingMN.Visible = False
            Me.chk_CorrectionFactor.Visible = False
            'Bâti
            Me.Height = Me.Height - (Me.grp_SLS.Height + 6 + 3 * (Me.cmb_Local2ndOrder.Height + 6))
            'Fire
            Me.grp_Fire.Top = Me.grp_Fire.Top + (Me.grp_SLS.Height + 6 + 3 * (Me.cmb_Local2ndOrder.Height + 6))
            'NormeAcier
            Me.grp_SteelStandard.Top = Me.grp_SteelStandard.Top + (Me.grp_SLS.Height + 6 + 3 * (Me.cmb_Local2ndOrder.Height + 6))
            'ELU
            Me.grp_ULS.Top = Me.grp_ULS.Top + (Me.grp_SLS.Height + 6 + 3 * (Me.cmb_Local2ndOrder.Height + 6))
            Me.grp_ULS.Height = Me.grp_ULS.Height - 3 * (Me.cmb_Local2ndOrder.Height + 6)
        End If

        'EC
        Me.cmb_Local2ndOrder.SelectedIndex = MyECFactors.SecondOrder

        ' For steel members the second-order row is hidden. The correction factor box takes the
        ' web-shear row and web shear takes the second-order row. One row of combo height + 6 is
        ' removed from the form and from the ULS group.
        If indMemberEnCours > -1 AndAlso tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            Me.lbl_Local2ndOrder.Visible = False
            Me.cmb_Local2ndOrder.Visible = False
            ' This reads the web-shear Top before the next line moves it, so the two assignments
            ' cannot be swapped.
            Me.chk_CorrectionFactor.Top = Me.lbl_WebShearBuckling.Top
            Me.lbl_WebShearBuckling.Top = Me.lbl_Local2ndOrder.Top
            Me.lbl_eta.Top = Me.lbl_WebShearBuckling.Top
            Me.txt_eta.Top = Me.lbl_WebShearBuckling.Top
            'Bâti
            Me.Height = Me.Height - (Me.cmb_Local2ndOrder.Height + 6)
            'Fire
            Me.grp_Fire.Top = Me.grp_Fire.Top + (Me.cmb_Local2ndOrder.Height + 6)
            'NormeAcier
            Me.grp_SteelStandard.Top = Me.grp_SteelStandard.Top + (Me.cmb_Local2ndOrder.Height + 6)
            'ELU
            Me.grp_ULS.Top = Me.grp_ULS.Top + (Me.cmb_Local2ndOrder.Height + 6)
            Me.grp_ULS.Height = Me.grp_ULS.Height - (Me.cmb_Local2ndOrder.Height + 6)
        End If


    End Sub

    Private Sub AfficherGammas()
        ' Setting Text raises GestionGammaChanged for each box, which validates the text, stores
        ' the value and sets the Tag, so this call also refreshes the OK button state. Gammas are
        ' shown with two decimals, so 1.5 displays as "1.50".
        Me.txt_GammaGSup.Text = Format(MyGamma.GammaGSup, "0.00")
        Me.txt_GammaGInf.Text = Format(MyGamma.GammaGInf, "0.00")
        Me.txt_GammaQ.Text = Format(MyGamma.GammaQ, "0.00")
        Me.txt_GammaM0.Text = Format(MyGamma.GammaM0, "0.00")
        Me.txt_GammaM1.Text = Format(MyGamma.GammaM1, "0.00")
        Me.txt_GammaMfi_concrete.Text = Format(MyGamma.GammaMfi_concrete, "0.00")
        Me.txt_GammaMfi_steel.Text = Format(MyGamma.GammaMfi_steel, "0.00")
        Me.txt_GammaMfi_reinforcingbars.Text = Format(MyGamma.GammaMfi_reinforcingbars, "0.00")
        Me.txt_Gammac.Text = Format(MyGamma.Gammac, "0.00")
        Me.txt_Gammas.Text = Format(MyGamma.Gammas, "0.00")
        Me.txt_eta.Text = Format(MyECFactors.Eta, "0.00")
        ' Deflection limits are shown with no decimals, so a stored 250.4 displays as "250". The
        ' TextChanged this raises then revalidates that rounded text.
        Me.txt_WmaxLim.Text = Format(MyECFactors.WmaxLim, "0")
        Me.txt_W3Lim.Text = Format(MyECFactors.W3Lim, "0")
        Me.txt_fLim.Text = Format(MyECFactors.FLim, "0.00")
        ' Setting Value raises lstUpDown_LiveLoadPercent_ValueChanged, which writes the same value
        ' back.
        Me.lstUpDown_LiveLoadPercent.Value = MyECFactors.LiveLoadsPercent
    End Sub

    ''' <summary>
    ''' Reads only the Tag markers that GestionGammaChanged sets ("OK" for accepted input) and does
    ''' not reparse any text. The Boolean results convert to Double, False to 0 and True to -1, and
    ''' the caller tests the result against 0.
    ''' </summary>
    Private Function CheckAllData() As Double
        'Retourne False (0) si une donnée est erronée, True sinon
        'Partial factors for loads
        'Etendue Nombre de 1 à 2
        If Not (txt_GammaGSup.Tag = "OK") OrElse _
           Not (txt_GammaGInf.Tag = "OK") OrElse _
           Not (txt_GammaQ.Tag = "OK") Then
            Return False
        End If

        'Partial factors for resistances
        'Etendue Nombre de 1 à 2
        If Not (txt_GammaM0.Tag = "OK") OrElse _
           Not (txt_GammaM1.Tag = "OK") Then
            Return False
        End If

        'Ultimate Limit States
        'Facteur eta shear reduction
        'Etendue Nombre de 1 à 1.2
        If Not (txt_eta.Tag = "OK") Then
            Return False
        End If

        'Service Limit States
        'n pour limite de déplacement Wmax
        'Etendue Nombre de 10 à 1000
        If Not (txt_WmaxLim.Tag = "OK") _
           OrElse Not (txt_W3Lim.Tag = "OK") Then
            Return False
        End If

        'f pour limite fréquence
        'Etendue Nombre de 0.1 à 1000
        If Not (txt_fLim.Tag = "OK") Then
            Return False
        End If

        'Partial factors for fire Situation
        'Etendue Nombre de 1 à 2
        If Not (txt_GammaMfi_concrete.Tag = "OK") Then
            ' Fire and composite factors are checked even when their rows are hidden, so they must
            ' hold accepted values for OK to be enabled.
            Return False
        End If
        If Not (txt_GammaMfi_steel.Tag = "OK") Then
            Return False
        End If
        If Not (txt_GammaMfi_reinforcingbars.Tag = "OK") Then
            Return False
        End If

        'Partial factors for composite section
        'Etendue Nombre de 1 à 2
        If Not (txt_Gammac.Tag = "OK") Then
            Return False
        End If
        If Not (txt_Gammas.Tag = "OK") Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shared TextChanged handler; the late-bound sender.name selects the field. A True result from
    ''' ValideSaisieTextBox is treated as invalid input: the box turns ColorError,
    ''' GestionErreurTextBox receives the control, error provider, bounds, field label and localised
    ''' messages, and the Tag is cleared. Otherwise dblNb is stored in the working copy, the error
    ''' icon is cleared and the Tag becomes "OK". For example, the GammaQ box passes 1.0 and 2.0 as
    ''' bounds, while eta passes 1.0 and 1.2.
    ''' </summary>
    Private Sub GestionGammaChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                txt_GammaGSup.TextChanged, _
                txt_GammaGInf.TextChanged, _
                txt_GammaQ.TextChanged, _
                txt_GammaM0.TextChanged, _
                txt_GammaM1.TextChanged, _
                txt_eta.TextChanged, _
                txt_WmaxLim.TextChanged, _
                txt_W3Lim.TextChanged, _
                txt_fLim.TextChanged, _
                txt_Gammac.TextChanged, _
                txt_Gammas.TextChanged, _
                txt_GammaMfi_concrete.TextChanged, _
                txt_GammaMfi_steel.TextChanged, _
                txt_GammaMfi_reinforcingbars.TextChanged

        Dim lCorrectField As Boolean
        Dim dblNb As Double

        lCorrectField = False

        Select Case sender.name
            Case Me.txt_GammaGInf.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaGInf, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaGInf", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")

                    ' An empty Tag keeps OK disabled through CheckAllData until this box holds
                    ' accepted input again.
                    Me.txt_GammaGInf.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    ' Only accepted values reach the working copy, so an invalid entry leaves the
                    ' last accepted value in MyGamma.
                    Me.MyGamma.GammaGInf = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaGInf, "")
                    Me.txt_GammaGInf.Tag = "OK"
                End If
            Case Me.txt_GammaGSup.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaGSup, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaGSup", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaGSup.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaGSup = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaGSup, "")
                    Me.txt_GammaGSup.Tag = "OK"
                End If
            Case Me.txt_GammaQ.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaQ, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaQ", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaQ.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaQ = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaQ, "")
                    Me.txt_GammaQ.Tag = "OK"
                End If
            Case Me.txt_GammaM0.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaM0, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaM0", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaM0.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaM0 = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaM0, "")
                    Me.txt_GammaM0.Tag = "OK"
                End If
            Case Me.txt_GammaM1.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaM1, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaM1", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaM1.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaM1 = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaM1, "")
                    Me.txt_GammaM1.Tag = "OK"
                End If
            Case Me.txt_GammaMfi_concrete.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaMfi_concrete, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaM_fi_concrete", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaMfi_concrete.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaMfi_concrete = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaMfi_concrete, "")
                    Me.txt_GammaMfi_concrete.Tag = "OK"
                End If
            Case Me.txt_GammaMfi_steel.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaMfi_steel, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaM_fi_steel", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaMfi_steel.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaMfi_steel = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaMfi_steel, "")
                    Me.txt_GammaMfi_steel.Tag = "OK"
                End If
            Case Me.txt_GammaMfi_reinforcingbars.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_GammaMfi_reinforcingbars, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "GammaM_fi_reinforcingbars", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_GammaMfi_reinforcingbars.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.GammaMfi_reinforcingbars = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_GammaMfi_reinforcingbars, "")
                    Me.txt_GammaMfi_reinforcingbars.Tag = "OK"
                End If
            Case Me.txt_Gammac.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_Gammac, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "Gamma_c", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_Gammac.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.Gammac = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_Gammac, "")
                    Me.txt_Gammac.Tag = "OK"
                End If
            Case Me.txt_Gammas.Name
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, GAMMAMAX, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_Gammas, Me.Err_Eurocodes, GAMMAMIN, True, True, GAMMAMAX, True, True, GAMMAMIN, lCorrectField, _
                                        "Gamma_s", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_Gammas.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyGamma.Gammas = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_Gammas, "")
                    Me.txt_Gammas.Tag = "OK"
                End If
            Case Me.txt_eta.Name
                'Etendue Nombre de 1 à 1.2
                If ValideSaisieTextBox(sender.Text, True, True, GAMMAMIN, True, True, 1.2, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_eta, Me.Err_Eurocodes, GAMMAMIN, True, True, 1.2, True, True, GAMMAMIN, lCorrectField, _
                                         "Eta", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_eta.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyECFactors.Eta = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_eta, "")
                    Me.txt_eta.Tag = "OK"
                End If
            Case Me.txt_WmaxLim.Name
                'Etendue Nombre de 10 à 1000
                If ValideSaisieTextBox(sender.Text, True, True, 10, True, True, 1000, True, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_WmaxLim, Me.Err_Eurocodes, 10, True, True, 1000, True, True, GAMMAMIN, lCorrectField, _
                                         "n", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_WmaxLim.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyECFactors.WmaxLim = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_WmaxLim, "")
                    Me.txt_WmaxLim.Tag = "OK"
                End If
            Case Me.txt_W3Lim.Name
                'Etendue Nombre de 10 à 1000
                If ValideSaisieTextBox(sender.Text, True, True, 10, True, True, 1000, True, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_W3Lim, Me.Err_Eurocodes, 10, True, True, 1000, True, True, GAMMAMIN, lCorrectField, _
                                         "n", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_W3Lim.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyECFactors.W3Lim = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_W3Lim, "")
                    Me.txt_W3Lim.Tag = "OK"
                End If
            Case Me.txt_fLim.Name
                'Etendue Nombre de 0.1 à 1000
                If ValideSaisieTextBox(sender.Text, True, True, 0.1, True, True, 1000, False, dblNb) Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(Me.txt_fLim, Me.Err_Eurocodes, 0.1, True, True, 1000, True, True, GAMMAMIN, lCorrectField, _
                                         "f", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), "")
                    Me.txt_fLim.Tag = ""
                Else
                    sender.ForeColor = ColorOK
                    Me.MyECFactors.FLim = dblNb
                    Me.Err_Eurocodes.SetError(Me.txt_fLim, "")
                    Me.txt_fLim.Tag = "OK"
                End If
        End Select
        ' Runs after every edit. OK is enabled only when CheckAllData returns nonzero, that is,
        ' when every checked box has Tag "OK".
        Me.btn_OK.Enabled = Not (CheckAllData() = 0.0)
    End Sub
    ''' <summary>
    ''' Keeps LiveLoadsPercent in step with the spinner, including when the value is set from code
    ''' in InitialiseWindow, AfficherGammas or btn_DefaultValues_Click.
    ''' </summary>
    Private Sub lstUpDown_LiveLoadPercent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUpDown_LiveLoadPercent.ValueChanged
        MyECFactors.LiveLoadsPercent = lstUpDown_LiveLoadPercent.Value
    End Sub

    ''' <summary>
    ''' Replaces both working copies with the stored default sets, then reloads all controls. Each
    ''' assignment raises the matching handler, so the controls and the working copies end up
    ''' consistent. Nothing is written to the member or the globals until OK.
    ''' </summary>
    Private Sub btn_DefaultValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DefaultValues.Click
        'Recup valeurs par defaut
        MyGamma = GammaFactorsDefaut
        MyECFactors = EurocodesFactorsDefaut

        Call AfficherGammas()
        'Norme acier
        Me.cmb_SteelStandard.SelectedIndex = MyECFactors.SteelStandard

        'Pourcentage charge d'exploitation
        Me.lstUpDown_LiveLoadPercent.Value = MyECFactors.LiveLoadsPercent

        Me.chk_VibrationsCheck.Checked = MyECFactors.VibrationsCheck
        Me.chk_DeflectionsCheck.Checked = MyECFactors.DeflectionsCheck

        Me.chk_CorrectionFactor.Checked = MyECFactors.CorrectionFactor

        Me.cmb_BucklingM.SelectedIndex = MyECFactors.BucklingM
        Me.cmb_BucklingMN.SelectedIndex = MyECFactors.BucklingMN
        ' Same BucklingMN and RecommendedValues dependency as in InitialiseWindow, applied in the
        ' same order.
        If Me.cmb_BucklingMN.SelectedIndex = 1 Then
            Me.cmb_RecommendedValues.SelectedIndex = 0
        Else
            Me.cmb_RecommendedValues.SelectedIndex = MyECFactors.RecommendedValues
        End If

        ' For non-steel members the Mpl handler ignores this assignment, so PlasticMoment keeps
        ' the default value loaded above.
        Me.cmb_Mpl.SelectedIndex = MyECFactors.PlasticMoment
        Me.cmb_Local2ndOrder.SelectedIndex = MyECFactors.SecondOrder
    End Sub

    ''' <summary>
    ''' Closes without running the write-back in btn_OK_Click, so neither the member nor the global
    ''' sets are assigned from the working copies.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        'Vérification nouvelles valeurs param de calcul
        If booDefaultValues Then
            'Valeurs par défaut
            GammaFactors = MyGamma
            EurocodesFactors = MyECFactors

            GammaFactorsDefaut = GammaFactors
            EurocodesFactorsDefaut = MyECFactors

            ' With no members open there is nothing to propagate, so the form just closes.
            If tabMembers.Count > 0 Then
                'fenêtre qd valeurs différentes
                frm_MsgYesNoCancel.Text = Me.Text
                frm_MsgYesNoCancel.Icon = Me.Icon
                ' Two-line question built from the translated Mots entries.
                frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = Mots(Enum_Mots.Future) & vbNewLine & Mots(Enum_Mots.ApplyToAll)


                'Affiche la fenêtre correspondante
                Select Case frm_MsgYesNoCancel.ShowDialog()
                    ' Yes applies the sets to all members and No leaves the members unchanged;
                    ' both close the dialog. Cancel leaves the dialog open, although the global
                    ' sets were already assigned above.
                    Case Windows.Forms.DialogResult.Yes
                        For i As Integer = 0 To tabMembers.Count - 1
                            With tabMembers(i)
                                Call .IsModified()

                                .ECFactors = Me.MyECFactors
                                'Réinit Num profil NDC (car si combi variable dom bat, décompo NDC ss f)
                                .indNDCProfile = -1

                                'Maj Charges (combi autogen)
                                For j As Integer = 0 To .CombinaisonsELU.Count - 1
                                    If .CombinaisonsELU.Item(j).IsAutoGenerated Then
                                        'Ginf
                                        If .CombinaisonsELU.Item(j).TypeOfG = Enum_TypeOfG.Ginf AndAlso .Gamma.GammaGInf <> Me.MyGamma.GammaGInf Then
                                            .CombinaisonsELU.Item(j).Coefficients.Item(0) = Me.MyGamma.GammaGInf
                                        End If

                                        'Gsup
                                        If .CombinaisonsELU.Item(j).TypeOfG = Enum_TypeOfG.GSup AndAlso .Gamma.GammaGSup <> Me.MyGamma.GammaGSup Then
                                            .CombinaisonsELU.Item(j).Coefficients.Item(0) = Me.MyGamma.GammaGSup
                                        End If

                                        'Q
                                        If .Gamma.GammaQ <> Me.MyGamma.GammaQ Then
                                            ' Coefficients 1 to LoadCases.Count - 1 follow the
                                            ' load cases. The combination's BasicLiveLoad gets
                                            ' GammaQ, and every other case gets GammaQ × Psi0.
                                            ' With GammaQ 1.5 and Psi0 0.7, an accompanying case
                                            ' gets 1.05 and the basic one gets 1.5.
                                            For k As Integer = 1 To .LoadCases.Count - 1      'Si combi variable dom bat on réinit coeff ss f des CL (-> NDC)
                                                If k <> .CombinaisonsELU.Item(j).BasicLiveLoad Then
                                                    .CombinaisonsELU.Item(j).Coefficients.Item(k) = Me.MyGamma.GammaQ * .LoadCases.Item(k).Psi0
                                                Else
                                                    .CombinaisonsELU.Item(j).Coefficients.Item(k) = Me.MyGamma.GammaQ
                                                End If
                                            Next
                                        End If
                                    End If
                                Next

                                ' The member's Gamma is replaced only after the loop, because the
                                ' loop compares against the member's previous factors. Moving this
                                ' assignment up would make every comparison equal and skip the
                                ' coefficient updates.
                                .Gamma = Me.MyGamma
                                .Gamma.GammaGInf = Me.MyGamma.GammaGInf
                                .Gamma.GammaGSup = Me.MyGamma.GammaGSup
                                .Gamma.GammaQ = Me.MyGamma.GammaQ

                                'MaJ état de vérification des profils
                                For j As Integer = 0 To .SelectedProfiles.Count - 1
                                    ' Every selected profile is marked unverified so it is
                                    ' rechecked with the new factors.
                                    .SelectedProfiles.Item(j).VerifiedState = Enum_VerifiedState.NoVerified
                                Next

                                'maj Section Mixte
                                .CompositeSection.lCalculated = False
                            End With
                        Next
                        Me.Close()
                    Case Windows.Forms.DialogResult.No
                        Me.Close()
                    Case Windows.Forms.DialogResult.Cancel

                End Select
            Else
                Me.Close()
            End If
        Else
            ' Member mode requires indMemberEnCours to be a valid index into tabMembers.
            With tabMembers(indMemberEnCours)
                'Mise à jour seulement en cas de changement
                If Not (.Gamma.GammaGInf = Me.MyGamma.GammaGInf AndAlso _
                    .Gamma.GammaGSup = Me.MyGamma.GammaGSup AndAlso _
                    .Gamma.GammaQ = Me.MyGamma.GammaQ AndAlso _
                    .Gamma.GammaM0 = Me.MyGamma.GammaM0 AndAlso _
                    .Gamma.GammaM1 = Me.MyGamma.GammaM1 AndAlso _
                    .Gamma.GammaMfi_concrete = Me.MyGamma.GammaMfi_concrete AndAlso _
                    .Gamma.GammaMfi_steel = Me.MyGamma.GammaMfi_steel AndAlso _
                    .Gamma.GammaMfi_reinforcingbars = Me.MyGamma.GammaMfi_reinforcingbars AndAlso _
                    .Gamma.Gammac = Me.MyGamma.Gammac AndAlso _
                    .Gamma.Gammas = Me.MyGamma.Gammas AndAlso _
                    .ECFactors.Eta = Me.MyECFactors.Eta AndAlso _
                    .ECFactors.WmaxLim = Me.MyECFactors.WmaxLim AndAlso _
                    .ECFactors.W3Lim = Me.MyECFactors.W3Lim AndAlso _
                    .ECFactors.FLim = Me.MyECFactors.FLim AndAlso _
                    .ECFactors.BucklingM = Me.MyECFactors.BucklingM AndAlso _
                    .ECFactors.BucklingMN = Me.MyECFactors.BucklingMN AndAlso _
                    .ECFactors.RecommendedValues = Me.MyECFactors.RecommendedValues AndAlso _
                    .ECFactors.DeflectionsCheck = Me.MyECFactors.DeflectionsCheck AndAlso _
                    .ECFactors.VibrationsCheck = Me.MyECFactors.VibrationsCheck AndAlso _
                    .ECFactors.SteelStandard = Me.MyECFactors.SteelStandard AndAlso _
                    .ECFactors.LiveLoadsPercent = Me.MyECFactors.LiveLoadsPercent AndAlso _
                    .ECFactors.CorrectionFactor = Me.MyECFactors.CorrectionFactor AndAlso _
                    .ECFactors.PlasticMoment = Me.MyECFactors.PlasticMoment AndAlso _
                    .ECFactors.SecondOrder = Me.MyECFactors.SecondOrder) Then

                    Call .IsModified()
                    .ECFactors = Me.MyECFactors
                    'Réinit Num profil NDC (car si combi variable dom bat, décompo NDC ss f)
                    .indNDCProfile = -1

                    'Maj Charges (combi autogen)
                    For i As Integer = 0 To .CombinaisonsELU.Count - 1
                        ' Same rewriting rule as in the apply-to-all branch, applied to this
                        ' member only.
                        If .CombinaisonsELU.Item(i).IsAutoGenerated Then
                            'Ginf
                            If .CombinaisonsELU.Item(i).TypeOfG = Enum_TypeOfG.Ginf AndAlso .Gamma.GammaGInf <> Me.MyGamma.GammaGInf Then
                                .CombinaisonsELU.Item(i).Coefficients.Item(0) = Me.MyGamma.GammaGInf
                            End If

                            'Gsup
                            If .CombinaisonsELU.Item(i).TypeOfG = Enum_TypeOfG.GSup AndAlso .Gamma.GammaGSup <> Me.MyGamma.GammaGSup Then
                                .CombinaisonsELU.Item(i).Coefficients.Item(0) = Me.MyGamma.GammaGSup
                            End If

                            'Q
                            If .Gamma.GammaQ <> Me.MyGamma.GammaQ Then
                                For j As Integer = 1 To .LoadCases.Count - 1      'Si combi variable dom bat on réinit coeff ss f des CL (-> NDC)
                                    If j <> .CombinaisonsELU.Item(i).BasicLiveLoad Then
                                        .CombinaisonsELU.Item(i).Coefficients.Item(j) = Me.MyGamma.GammaQ * .LoadCases.Item(j).Psi0
                                    Else
                                        .CombinaisonsELU.Item(i).Coefficients.Item(j) = Me.MyGamma.GammaQ
                                    End If
                                Next
                            End If
                        End If
                    Next

                    ' Assigned after the combinations loop for the same reason as in the
                    ' apply-to-all branch: the loop must see the member's previous factors.
                    .Gamma = Me.MyGamma
                    .Gamma.GammaGInf = Me.MyGamma.GammaGInf
                    .Gamma.GammaGSup = Me.MyGamma.GammaGSup
                    .Gamma.GammaQ = Me.MyGamma.GammaQ

                    'MaJ état de vérification des profils
                    For i As Integer = 0 To .SelectedProfiles.Count - 1
                        .SelectedProfiles.Item(i).VerifiedState = Enum_VerifiedState.NoVerified
                    Next

                    'maj Section Mixte
                    .CompositeSection.lCalculated = False
                End If
            End With
            ' Closes whether or not anything changed.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in a box that holds accepted input reformats all boxes through
    ''' AfficherGammas. With invalid input the text is left as typed, so the error stays visible.
    ''' </summary>
    Private Sub frm_GammaFactors_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                txt_GammaGSup.KeyPress, _
                txt_GammaGInf.KeyPress, _
                txt_GammaQ.KeyPress, _
                txt_GammaM0.KeyPress, _
                txt_GammaM1.KeyPress, _
                txt_eta.KeyPress, _
                txt_WmaxLim.KeyPress, _
                txt_W3Lim.KeyPress, _
                txt_fLim.KeyPress, _
                txt_GammaMfi_concrete.KeyPress, _
                txt_GammaMfi_steel.KeyPress, _
                txt_GammaMfi_reinforcingbars.KeyPress

        If sender.Tag = "OK" Then
            If e.KeyChar = Chr(Keys.Enter) Then
                AfficherGammas()
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving a box that holds accepted input, all fields are redisplayed in their standard
    ''' format, so "1.5" becomes "1.50". That rewrite raises TextChanged again for each box.
    ''' </summary>
    Private Sub GestionLostFocusTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                    txt_GammaGSup.LostFocus, _
                    txt_GammaGInf.LostFocus, _
                    txt_GammaQ.LostFocus, _
                    txt_GammaM0.LostFocus, _
                    txt_GammaM1.LostFocus, _
                    txt_eta.LostFocus, _
                    txt_WmaxLim.LostFocus, _
                    txt_W3Lim.LostFocus, _
                    txt_fLim.LostFocus, _
                    txt_GammaMfi_concrete.LostFocus, _
                    txt_GammaMfi_steel.LostFocus, _
                    txt_GammaMfi_reinforcingbars.LostFocus

        If sender.Tag = "OK" Then
            AfficherGammas()
        End If
    End Sub

    ''' <summary>
    ''' The deflection limits are editable only while this box is checked; the check state is also
    ''' stored in MyECFactors.
    ''' </summary>
    Private Sub chk_DeflectionsCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_DeflectionsCheck.CheckedChanged
        Me.txt_WmaxLim.Enabled = Me.chk_DeflectionsCheck.Checked
        Me.txt_W3Lim.Enabled = Me.chk_DeflectionsCheck.Checked
        MyECFactors.DeflectionsCheck = Me.chk_DeflectionsCheck.Checked
    End Sub

    ''' <summary>
    ''' The frequency limit and live load percentage are editable only while vibrations are checked.
    ''' In InitialiseWindow this also runs when a cantilever forces the box off.
    ''' </summary>
    Private Sub chk_VibrationsCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_VibrationsCheck.CheckedChanged
        Me.txt_fLim.Enabled = Me.chk_VibrationsCheck.Checked
        Me.lstUpDown_LiveLoadPercent.Enabled = Me.chk_VibrationsCheck.Checked

        MyECFactors.VibrationsCheck = Me.chk_VibrationsCheck.Checked
    End Sub

    ''' <summary>
    ''' Annex B (index 1) forces Eurocode recommended values. Assigning that index raises
    ''' cmb_RecommendedValues_SelectedIndexChanged, which re-enables this combo.
    ''' </summary>
    Private Sub cmb_BucklingMN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_BucklingMN.SelectedIndexChanged
        MyECFactors.BucklingMN = Me.cmb_BucklingMN.SelectedIndex
        If Me.cmb_BucklingMN.SelectedIndex = 1 Then
            Me.cmb_RecommendedValues.SelectedIndex = 0
            Me.MyECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes
        End If
    End Sub

    ''' <summary>
    ''' National annex values (index 1) force Annex A and lock this combo. Assigning SelectedIndex
    ''' raises cmb_BucklingMN_SelectedIndexChanged, which stores index 0 before the assignment of
    ''' AnnexeA below.
    ''' </summary>
    Private Sub cmb_RecommendedValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_RecommendedValues.SelectedIndexChanged
        'dépendance entre cmb_RecommandedValue et cmd_BucklingMN
        Me.MyECFactors.RecommendedValues = Me.cmb_RecommendedValues.SelectedIndex
        If Me.cmb_RecommendedValues.SelectedIndex = 1 Then
            Me.cmb_BucklingMN.SelectedIndex = 0
            Me.cmb_BucklingMN.Enabled = False
            Me.MyECFactors.BucklingMN = Enum_BucklingMN.AnnexeA
        Else
            Me.cmb_BucklingMN.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the index directly, so the ListeNorme item order defines the stored value.
    ''' </summary>
    Private Sub cmb_SteelStandard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SteelStandard.SelectedIndexChanged
        MyECFactors.SteelStandard = Me.cmb_SteelStandard.SelectedIndex
    End Sub

    ''' <summary>
    ''' Records the choice only in default mode or for steel members. For other members the combo is
    ''' locked to exact calculation by InitialiseWindow.
    ''' </summary>
    Private Sub cmb_Mpl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Mpl.SelectedIndexChanged
        If indMemberEnCours = -1 OrElse tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            MyECFactors.PlasticMoment = Me.cmb_Mpl.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected index directly as the second-order method.
    ''' </summary>
    Private Sub cmb_Local2ndOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Local2ndOrder.SelectedIndexChanged
        MyECFactors.SecondOrder = Me.cmb_Local2ndOrder.SelectedIndex
    End Sub

    ''' <summary>
    ''' The clause items are added in InitialiseWindow, so index 0 and 1 map to the two listed
    ''' clauses.
    ''' </summary>
    Private Sub cmb_BucklingM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_BucklingM.SelectedIndexChanged
        MyECFactors.BucklingM = Me.cmb_BucklingM.SelectedIndex
    End Sub

    ''' <summary>
    ''' Stored even when the check box is hidden for non-steel members, since
    ''' btn_DefaultValues_Click still assigns it.
    ''' </summary>
    Private Sub chk_CorrectionFactor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_CorrectionFactor.CheckedChanged
        MyECFactors.CorrectionFactor = Me.chk_CorrectionFactor.Checked
    End Sub

#End Region

End Class
