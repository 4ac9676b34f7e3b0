' Lets the user choose which sections go into the NDCperso output of the current member,
' `tabMembers(indMemberEnCours)`, and writes those choices back to it. On load, `GestionLangue`
' sets the captions and `InitialiseWindow` copies the stored flags into the check boxes, hides
' options that do not apply to this member, and stacks the group boxes vertically. Each group has
' a parent check box kept in step with its children by paired `CheckedChanged` handlers: ticking a
' parent with no applicable child ticked ticks them all, clearing it clears them, and any child
' change recomputes the parent. OK writes the flags back only if at least one box differs from
' what is stored.
Option Strict Off
Option Explicit On

Imports Elnevik.CtiTools
#Region " Imports .. "
#End Region

Public Class frm_NDCperso

    ''' <summary>
    ''' Fills the captions from the `#FRMNDCPERSO` block of the language file. Several controls
    ''' share one key, such as `ULS`, `OPTIONS` or `DETAILS`.
    ''' </summary>
    Private Sub GestionLangue()
        Dim dicoFr As New Generic.Dictionary(Of String, String)
        Dim clsTmp As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNDCPERSO")
        Call clsTmp.CreationBloc(dicoFr)
        ' A missing key throws on lookup and the empty `Catch` ends the method there. The controls
        ' from that key onward keep the text they already had.
        Try
            Me.Text = dicoFr("TITLE")
            btn_OK.Text = dicoFr("BTNOK")
            btn_Cancel.Text = dicoFr("BTNCANCEL")
            Me.grp_Parameters.Text = dicoFr("PARAMETERS")
            Me.chk_Parameters.Text = dicoFr("PARAMETERS")
            Me.chk_Parameters_General.Text = dicoFr("GENERAL")
            Me.chk_Parameters_Position.Text = dicoFr("POSITION")
            Me.chk_Parameters_Section.Text = dicoFr("SECTION")
            Me.chk_Parameters_Restraints.Text = dicoFr("RESTRAINTS")
            Me.chk_Parameters_LoadCases.Text = dicoFr("LOADCASES")
            Me.chk_Parameters_Options.Text = dicoFr("OPTIONS")
            Me.chk_Parameters_Combinations.Text = dicoFr("COMBINATIONS")
            Me.chk_Parameters_ULS.Text = dicoFr("ULS")
            Me.chk_Parameters_SLS.Text = dicoFr("SLS")
            Me.chk_Parameters_FIRE.Text = dicoFr("FIRE")
            'Liste des Combinaisons
            Me.grp_SelectComb.Text = dicoFr("SELECTED")
            btn_SelectComb.Text = dicoFr("SELECT")
            'Forces Internes - Déplacements
            Me.grp_InternalForces.Text = dicoFr("INTERNALFORCES")
            Me.chk_InternalForces.Text = dicoFr("INTERNALFORCES")
            Me.chk_Forces_ULS.Text = dicoFr("ULS")
            Me.chk_Forces_FIRE.Text = dicoFr("FIRE")
            Me.chk_Displacements.Text = dicoFr("DISPLACEMENTS")
            'Résultats ELU
            Me.grp_ULS.Text = dicoFr("ULSVERIF")
            Me.chk_ULS.Text = dicoFr("ULSVERIF")
            Me.chk_ULS_Synthesis.Text = dicoFr("SYNTHESIS")
            Me.chk_ULS_Notations.Text = dicoFr("NOTATIONS")
            Me.chk_ULS_Details.Text = dicoFr("DETAILS")
            'Résultats ELS
            Me.grp_SLS.Text = dicoFr("SLSVERIF")
            Me.chk_SLS.Text = dicoFr("SLSVERIF")
            Me.chk_SLS_Displacements.Text = dicoFr("DISPLACEMENTS")
            Me.chk_SLS_Vibration.Text = dicoFr("VIBRATION")
            Me.grp_FIRE.Text = dicoFr("FIREVERIF")
            Me.chk_FIRE.Text = dicoFr("FIREVERIF")
            Me.chk_FIRE_Options.Text = dicoFr("OPTIONS")
            Me.chk_FIRE_Heat.Text = dicoFr("HEATTRANSFER")
            Me.chk_FIRE_Synthesis.Text = dicoFr("SYNTHESIS")
            Me.chk_FIRE_Details.Text = dicoFr("DETAILS")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Must run after the controls exist and before the user acts. Every `Checked` assignment here
    ''' raises the handlers below whenever the value changes, so parent boxes end up recomputed from
    ''' their children rather than copied from storage.
    ''' </summary>
    Private Sub InitialiseWindow()
        Dim top As Integer
        Dim indic As Integer, indic2 As Integer
        Dim ICmb As Integer
        With tabMembers(indMemberEnCours)
            'Y a t'il des combinaisons sélectionnées à dimensionner ?
            indic = 0
            For ICmb = 0 To .CombinaisonsELU.Count - 1
                If .CombinaisonsELU(ICmb).IsChecked = True Then indic += 1
            Next
            If .Fire.lCalculation = True Then
                For indic2 = 0 To .CombinaisonsELF.Count - 1
                    If .CombinaisonsELF(indic2).IsChecked = True Then indic += 1
                Next
            End If
            'Paramètres
            Me.chk_Parameters_General.Checked = .NDCperso.lParam_General
            ' The `chk_Parameters` parent is never assigned here. The child handler derives it as
            ' each child is set, so the stored `lParameters` is not read back.
            Me.chk_Parameters_Position.Checked = .NDCperso.lParam_Position
            Me.chk_Parameters_Section.Checked = .NDCperso.lParam_Section
            Me.chk_Parameters_Restraints.Checked = .NDCperso.lParam_Restraints
            ' A hidden box still gets its stored value. The parent rules and the `btn_OK`
            ' comparison still read it, but the parent logic ignores `Restraints` and `SLS` unless
            ' the element is steel.
            Me.chk_Parameters_Restraints.Visible = (.ElementType = Enum_ElementTypes.Steel)   'cas métallique
            Me.chk_Parameters_LoadCases.Checked = .NDCperso.lParam_LoadCases
            Me.chk_Parameters_Options.Checked = .NDCperso.lParam_Options

            ' Each of these three assignments fires `chk_Paramameters_ULS_CheckedChanged`, which
            ' recomputes `chk_Parameters_Combinations`. That change then feeds `chk_Parameters`
            ' through the shared child handler.
            Me.chk_Parameters_ULS.Checked = .NDCperso.lParam_Combinations_ULS
            Me.chk_Parameters_SLS.Checked = .NDCperso.lParam_Combinations_SLS
            Me.chk_Parameters_SLS.Visible = (.ElementType = Enum_ElementTypes.Steel) 'cas métallique
            Me.chk_Parameters_FIRE.Checked = .NDCperso.lParam_Combinations_FIRE
            Me.chk_Parameters_FIRE.Visible = .Fire.lCalculation 'calcul incendie

            ' Uses the same expression as the combinations child handler, so assigning it here
            ' yields the value those handlers already produced. If it did change to True, no
            ' forced ticking follows, because an applicable child is already ticked.
            Me.chk_Parameters_Combinations.Checked = (.NDCperso.lParam_Combinations_ULS OrElse (.ElementType = Enum_ElementTypes.Steel AndAlso .NDCperso.lParam_Combinations_SLS) OrElse (.Fire.lCalculation AndAlso .NDCperso.lParam_Combinations_FIRE))

            'Forces internes - déplacements
            Me.chk_Forces_ULS.Checked = .NDCperso.lForces_ULS
            Me.chk_Forces_FIRE.Checked = .NDCperso.lForces_FIRE
            Me.chk_Forces_FIRE.Visible = .Fire.lCalculation
            Me.chk_Displacements.Checked = .NDCperso.lDisplacements
            Me.chk_Displacements.Visible = (.ElementType = Enum_ElementTypes.Steel) 'cas métallique
            'Résultats des vérifications ELU
            Me.chk_ULS.Checked = .NDCperso.lULS
            Me.chk_ULS_Notations.Checked = .NDCperso.lULS_Notations
            ' Notations only exist for non-steel elements. Steel hides the box and the ULS parent
            ' rules ignore it.
            Me.chk_ULS_Notations.Visible = (.ElementType <> Enum_ElementTypes.Steel)    'unique acier
            Me.chk_ULS_Synthesis.Checked = .NDCperso.lULS_Synthesis
            Me.chk_ULS_Details.Checked = .NDCperso.lULS_Details
            ' `top` is the running vertical position for the groups below `grp_ULS`, with a
            ' 6-pixel gap after each one. `grp_SLS` keeps its designed position and only adds its
            ' height when it is visible.
            top = Me.grp_ULS.Top + Me.grp_ULS.Height + 6
            'Résultats des vérifications ELS
            Me.grp_SLS.Visible = ((.ElementType = Enum_ElementTypes.Steel) AndAlso (.ECFactors.DeflectionsCheck OrElse .ECFactors.VibrationsCheck))   'que si calcul déformée etou vibration
            Me.chk_SLS.Checked = .NDCperso.lSLS
            Me.chk_SLS_Displacements.Checked = .NDCperso.lSLS_Displacements
            Me.chk_SLS_Displacements.Visible = .ECFactors.DeflectionsCheck  'que si on calcule les déformées
            Me.chk_SLS_Vibration.Checked = .NDCperso.lSLS_Frequencies
            Me.chk_SLS_Vibration.Visible = .ECFactors.VibrationsCheck   'que si on calcule les fréquences
            ' Example: `grp_ULS` at Top 200 with Height 100 gives `top` = 306. A visible `grp_SLS`
            ' of height 60 moves it to 372, and that is where `grp_FIRE` is placed.
            If .ElementType = Enum_ElementTypes.Steel Then
                If .ECFactors.DeflectionsCheck OrElse .ECFactors.VibrationsCheck Then
                    top = top + Me.grp_SLS.Height + 6
                    ' With deflections off, the displacements box is hidden. Vibration then takes
                    ' its left position so the group has no gap.
                    If Not .ECFactors.DeflectionsCheck Then Me.chk_SLS_Vibration.Left = Me.chk_SLS_Displacements.Left
                End If
            End If
            'Résultats des vérifications FIRE
            Me.grp_FIRE.Visible = .Fire.lCalculation  'que si calcul incendie
            Me.chk_FIRE.Checked = .NDCperso.lFIRE
            Me.chk_FIRE_Options.Checked = .NDCperso.lFIRE_Options
            Me.chk_FIRE_Synthesis.Checked = .NDCperso.lFIRE_Synthesis
            Me.chk_FIRE_Details.Checked = .NDCperso.lFIRE_Details
            Me.chk_FIRE_Heat.Checked = .NDCperso.lFIRE_HeatTransfert
            Me.chk_FIRE_Heat.Visible = (.ElementType = Enum_ElementTypes.Steel)
            ' The fire group is placed and counted only when a fire calculation exists. Otherwise
            ' the buttons move up into its space.
            If .Fire.lCalculation = True Then
                Me.grp_FIRE.Top = top
                top += Me.grp_FIRE.Height + 6
            End If
            'Ajustement bas de fenetre et boutons
            btn_OK.Top = top
            btn_Cancel.Top = top
            Me.Height = (btn_OK.Top + btn_Cancel.Height + 40)
            'Boutons
            btn_SelectComb.Enabled = (indic > 0)

        End With
    End Sub

#Region "   Chargement "

    ''' <summary>
    ''' Captions come first, then values and layout. The handlers that fire during
    ''' `InitialiseWindow` depend only on the member data and box states, not on captions.
    ''' </summary>
    Private Sub frm_NDCperso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GestionLangue()
        InitialiseWindow()
    End Sub

#End Region

#Region "   Contrôles   "
#Region "   Paramètres  "
    ''' <summary>
    ''' Parent handler for the parameter group. On tick, it forces every applicable child on only
    ''' when none is already on, so a user's partial selection is kept. `Restraints` is counted and
    ''' forced only for steel.
    ''' </summary>
    Private Sub chk_Parameters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Parameters.CheckedChanged
        If chk_Parameters.Checked Then
            If Not chk_Parameters_General.Checked AndAlso _
                Not chk_Parameters_Position.Checked AndAlso _
                Not chk_Parameters_Section.Checked AndAlso _
                Not (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso chk_Parameters_Restraints.Checked) AndAlso _
                Not chk_Parameters_LoadCases.Checked AndAlso _
                Not chk_Parameters_Options.Checked AndAlso _
                Not chk_Parameters_Combinations.Checked Then
                ' Each child set here raises the child handler, which recomputes this box as True.
                ' It is already True, so no further event follows.
                chk_Parameters_General.Checked = True
                chk_Parameters_Position.Checked = True
                chk_Parameters_Section.Checked = True
                If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then chk_Parameters_Restraints.Checked = True
                chk_Parameters_LoadCases.Checked = True
                chk_Parameters_Options.Checked = True
                chk_Parameters_Combinations.Checked = True
            End If
        Else
            ' While the children are cleared one by one, the child handler sees others still
            ' ticked and briefly sets this box back to True. The re-entrant call does nothing,
            ' because a child is ticked. The last child cleared drives it to False again, so the
            ' final state is all off.
            chk_Parameters_General.Checked = False
            chk_Parameters_Position.Checked = False
            chk_Parameters_Section.Checked = False
            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then chk_Parameters_Restraints.Checked = False
            chk_Parameters_LoadCases.Checked = False
            chk_Parameters_Options.Checked = False
            chk_Parameters_Combinations.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Shared child handler for the parameter group. The parent is the OR of the applicable
    ''' children, with `Restraints` counting only for steel. This is also how `chk_Parameters` gets
    ''' its value during `InitialiseWindow`.
    ''' </summary>
    Private Sub chk_Parameters_General_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Parameters_Combinations.CheckedChanged, chk_Parameters_General.CheckedChanged, chk_Parameters_LoadCases.CheckedChanged, chk_Parameters_Section.CheckedChanged, chk_Parameters_Position.CheckedChanged, chk_Parameters_Options.CheckedChanged, chk_Parameters_Restraints.CheckedChanged
        Me.chk_Parameters.Checked = (Me.chk_Parameters_General.Checked OrElse _
                                     Me.chk_Parameters_Position.Checked OrElse _
                                     Me.chk_Parameters_Section.Checked OrElse _
                                     (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso Me.chk_Parameters_Restraints.Checked) OrElse _
                                     Me.chk_Parameters_LoadCases.Checked OrElse _
                                     Me.chk_Parameters_Options.Checked OrElse _
                                     Me.chk_Parameters_Combinations.Checked)
        ' `sender` is typed `Object`, and `Name` is resolved at run time under `Option Strict
        ' Off`. Only the `Combinations` box has sub-children of its own, so only it cascades to
        ' ULS, SLS and FIRE.
        If sender.Name = Me.chk_Parameters_Combinations.Name Then
            If Me.chk_Parameters_Combinations.Checked Then
                ' Same rule one level down. SLS applies only to steel and FIRE only when a fire
                ' calculation exists. Unticking leaves a non-applicable sub-box untouched.
                If Not Me.chk_Parameters_ULS.Checked AndAlso _
                    Not (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso Me.chk_Parameters_SLS.Checked) AndAlso _
                    Not (tabMembers(indMemberEnCours).Fire.lCalculation = True AndAlso Me.chk_Parameters_FIRE.Checked) Then
                    Me.chk_Parameters_ULS.Checked = True
                    If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then Me.chk_Parameters_SLS.Checked = True
                    If tabMembers(indMemberEnCours).Fire.lCalculation = True Then Me.chk_Parameters_FIRE.Checked = True
                End If
            Else
                Me.chk_Parameters_ULS.Checked = False
                If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then Me.chk_Parameters_SLS.Checked = False
                If tabMembers(indMemberEnCours).Fire.lCalculation = True Then Me.chk_Parameters_FIRE.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the combinations box from its applicable sub-boxes. Through the shared handler
    ''' above, that change then propagates up to `chk_Parameters`.
    ''' </summary>
    Private Sub chk_Paramameters_ULS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Parameters_ULS.CheckedChanged, chk_Parameters_SLS.CheckedChanged, chk_Parameters_FIRE.CheckedChanged
        Me.chk_Parameters_Combinations.Checked = (Me.chk_Parameters_ULS.Checked OrElse _
                                                  (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso Me.chk_Parameters_SLS.Checked) OrElse _
                                                  (tabMembers(indMemberEnCours).Fire.lCalculation = True AndAlso Me.chk_Parameters_FIRE.Checked))
    End Sub
#End Region
#Region "   Efforts internes    "
    ''' <summary>
    ''' Internal forces follow the same parent rule. ULS forces always apply, and FIRE forces apply
    ''' only when a fire calculation exists. A hidden FIRE box is never forced on or off.
    ''' </summary>
    Private Sub chk_InternalForces_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_InternalForces.CheckedChanged
        If Me.chk_InternalForces.Checked Then
            If Not (Me.chk_Forces_ULS.Checked) AndAlso _
                Not (tabMembers(indMemberEnCours).Fire.lCalculation = True AndAlso Me.chk_Forces_FIRE.Checked) Then
                Me.chk_Forces_ULS.Checked = True
                If tabMembers(indMemberEnCours).Fire.lCalculation = True Then Me.chk_Forces_FIRE.Checked = True
            End If
        Else
            Me.chk_Forces_ULS.Checked = False
            If tabMembers(indMemberEnCours).Fire.lCalculation = True Then Me.chk_Forces_FIRE.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the internal-forces parent from its applicable children. Like `chk_Parameters`,
    ''' that parent is never loaded directly, so this handler gives it its initial value.
    ''' </summary>
    Private Sub chk_Forces_ULS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Forces_ULS.CheckedChanged, chk_Forces_FIRE.CheckedChanged
        Me.chk_InternalForces.Checked = (Me.chk_Forces_ULS.Checked OrElse (tabMembers(indMemberEnCours).Fire.lCalculation = True AndAlso Me.chk_Forces_FIRE.Checked))
    End Sub

#End Region
#End Region

#Region "   OK  "

    ''' <summary>
    ''' Compares every box with the stored flag, including hidden ones and the derived parents. Only
    ''' on a difference is the member marked modified and all flags overwritten, so reopening and
    ''' confirming unchanged settings does not trigger a recalculation.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        With tabMembers(indMemberEnCours)
            If Not (.NDCperso.lParameters = Me.chk_Parameters.Checked AndAlso _
               .NDCperso.lParam_General = Me.chk_Parameters_General.Checked AndAlso _
               .NDCperso.lParam_Position = Me.chk_Parameters_Position.Checked AndAlso _
               .NDCperso.lParam_Section = Me.chk_Parameters_Section.Checked AndAlso _
               .NDCperso.lParam_Restraints = Me.chk_Parameters_Restraints.Checked AndAlso _
               .NDCperso.lParam_LoadCases = Me.chk_Parameters_LoadCases.Checked AndAlso _
               .NDCperso.lParam_Options = Me.chk_Parameters_Options.Checked AndAlso _
               .NDCperso.lParam_Combinations = Me.chk_Parameters_Combinations.Checked AndAlso _
               .NDCperso.lParam_Combinations_ULS = Me.chk_Parameters_ULS.Checked AndAlso _
               .NDCperso.lParam_Combinations_SLS = Me.chk_Parameters_SLS.Checked AndAlso _
               .NDCperso.lParam_Combinations_FIRE = Me.chk_Parameters_FIRE.Checked AndAlso _
               .NDCperso.lForces = Me.chk_InternalForces.Checked AndAlso _
               .NDCperso.lForces_ULS = Me.chk_Forces_ULS.Checked AndAlso _
               .NDCperso.lForces_FIRE = Me.chk_Forces_FIRE.Checked AndAlso _
               .NDCperso.lDisplacements = Me.chk_Displacements.Checked AndAlso _
               .NDCperso.lULS = Me.chk_ULS.Checked AndAlso _
               .NDCperso.lULS_Notations = Me.chk_ULS_Notations.Checked AndAlso _
               .NDCperso.lULS_Synthesis = Me.chk_ULS_Synthesis.Checked AndAlso _
               .NDCperso.lULS_Details = Me.chk_ULS_Details.Checked AndAlso _
               .NDCperso.lSLS = Me.chk_SLS.Checked AndAlso _
               .NDCperso.lSLS_Displacements = Me.chk_SLS_Displacements.Checked AndAlso _
               .NDCperso.lSLS_Frequencies = Me.chk_SLS_Vibration.Checked AndAlso _
               .NDCperso.lFIRE = Me.chk_FIRE.Checked AndAlso _
               .NDCperso.lFIRE_Options = Me.chk_FIRE_Options.Checked AndAlso _
               .NDCperso.lFIRE_HeatTransfert = Me.chk_FIRE_Heat.Checked AndAlso _
               .NDCperso.lFIRE_Synthesis = Me.chk_FIRE_Synthesis.Checked AndAlso _
               .NDCperso.lFIRE_Details = Me.chk_FIRE_Details.Checked) Then

                'Indique élément à recalculer, si changement
                Call .IsModified()                      'Indispensable; affecte lCalculated
                ' `IsModified` runs before the flags are written. Each flag is written even when
                ' only one of them changed.
                .NDCperso.lParameters = Me.chk_Parameters.Checked
                .NDCperso.lParam_General = Me.chk_Parameters_General.Checked
                .NDCperso.lParam_Position = Me.chk_Parameters_Position.Checked
                .NDCperso.lParam_Section = Me.chk_Parameters_Section.Checked
                .NDCperso.lParam_Restraints = Me.chk_Parameters_Restraints.Checked
                .NDCperso.lParam_LoadCases = Me.chk_Parameters_LoadCases.Checked
                .NDCperso.lParam_Options = Me.chk_Parameters_Options.Checked
                .NDCperso.lParam_Combinations = Me.chk_Parameters_Combinations.Checked
                .NDCperso.lParam_Combinations_ULS = Me.chk_Parameters_ULS.Checked
                .NDCperso.lParam_Combinations_SLS = Me.chk_Parameters_SLS.Checked
                .NDCperso.lParam_Combinations_FIRE = Me.chk_Parameters_FIRE.Checked
                .NDCperso.lForces = Me.chk_InternalForces.Checked
                .NDCperso.lForces_ULS = Me.chk_Forces_ULS.Checked
                .NDCperso.lForces_FIRE = Me.chk_Forces_FIRE.Checked
                .NDCperso.lDisplacements = Me.chk_Displacements.Checked
                .NDCperso.lULS = Me.chk_ULS.Checked
                .NDCperso.lULS_Notations = Me.chk_ULS_Notations.Checked
                .NDCperso.lULS_Synthesis = Me.chk_ULS_Synthesis.Checked
                .NDCperso.lULS_Details = Me.chk_ULS_Details.Checked
                .NDCperso.lSLS = Me.chk_SLS.Checked
                .NDCperso.lSLS_Displacements = Me.chk_SLS_Displacements.Checked
                .NDCperso.lSLS_Frequencies = Me.chk_SLS_Vibration.Checked
                .NDCperso.lFIRE = Me.chk_FIRE.Checked
                .NDCperso.lFIRE_Options = Me.chk_FIRE_Options.Checked
                .NDCperso.lFIRE_HeatTransfert = Me.chk_FIRE_Heat.Checked
                .NDCperso.lFIRE_Synthesis = Me.chk_FIRE_Synthesis.Checked
                .NDCperso.lFIRE_Details = Me.chk_FIRE_Details.Checked

            End If
        End With
    End Sub

#End Region

#Region "   Bouton Sélection des combinaisons   "

    ''' <summary>
    ''' Opens the combination-selection form modally through its default instance. The `Dispose`
    ''' afterwards means the next click works on a new instance, built from the current data.
    ''' </summary>
    Private Sub btn_SelectComb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectComb.Click
        frm_CombinaisonsNDC.ShowDialog()
        frm_CombinaisonsNDC.Dispose()
    End Sub

#End Region
#Region "   ELU/Fire"
#Region "   ELU "
    ''' <summary>
    ''' ULS parent rule. Ticking with no applicable child ticked forces Synthesis and Details on,
    ''' plus Notations for non-steel. Unticking clears the same applicable set.
    ''' </summary>
    Private Sub chk_ULS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ULS.CheckedChanged
        If Me.chk_ULS.Checked Then
            If Not (Me.chk_ULS_Details.Checked OrElse Me.chk_ULS_Synthesis.Checked _
              OrElse (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel AndAlso Me.chk_ULS_Notations.Checked)) Then
                'Coche systématique des résultats ELU Bilan ou détaillés
                Me.chk_ULS_Synthesis.Checked = True
                Me.chk_ULS_Details.Checked = True
                If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then Me.chk_ULS_Notations.Checked = True
            End If
        Else
            Me.chk_ULS_Synthesis.Checked = False
            Me.chk_ULS_Details.Checked = False
            If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then Me.chk_ULS_Notations.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' The ULS parent becomes the OR of Details, Synthesis and, for non-steel only, Notations. A
    ''' ticked but hidden Notations box on a steel member does not keep the parent on.
    ''' </summary>
    Private Sub chk_ULS_Synthesis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ULS_Synthesis.CheckedChanged, chk_ULS_Details.CheckedChanged, chk_ULS_Notations.CheckedChanged
        Me.chk_ULS.Checked = (Me.chk_ULS_Details.Checked OrElse Me.chk_ULS_Synthesis.Checked OrElse (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel AndAlso Me.chk_ULS_Notations.Checked))
    End Sub

#End Region
#Region "   Options Global Déformée"

    ''' <summary>
    ''' Acts only when the SLS group is shown: a steel element with a deflection or vibration check.
    ''' Each child is forced or cleared only if its own check is active, matching the visibility set
    ''' in `InitialiseWindow`.
    ''' </summary>
    Private Sub chk_SLS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SLS.CheckedChanged
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso _
        (tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck OrElse tabMembers(indMemberEnCours).ECFactors.VibrationsCheck) Then
            If Me.chk_SLS.Checked Then
                If Not ((tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck AndAlso Me.chk_SLS_Displacements.Checked) OrElse _
                        (tabMembers(indMemberEnCours).ECFactors.VibrationsCheck AndAlso Me.chk_SLS_Vibration.Checked)) Then
                    'Coche systématique des résultats Bilan ou détaillés
                    If tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck Then Me.chk_SLS_Displacements.Checked = True
                    If tabMembers(indMemberEnCours).ECFactors.VibrationsCheck Then Me.chk_SLS_Vibration.Checked = True
                End If
            Else
                If tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck Then Me.chk_SLS_Displacements.Checked = False
                If tabMembers(indMemberEnCours).ECFactors.VibrationsCheck Then Me.chk_SLS_Vibration.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the parent. The SLS parent is the OR of the children whose check is active.
    ''' For a member without the group, the boxes stay independent and keep whatever was loaded.
    ''' </summary>
    Private Sub chk_SLS_Displacements_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SLS_Displacements.CheckedChanged, chk_SLS_Vibration.CheckedChanged
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso _
        (tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck OrElse tabMembers(indMemberEnCours).ECFactors.VibrationsCheck) Then
            Me.chk_SLS.Checked = ((tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck AndAlso Me.chk_SLS_Displacements.Checked) OrElse _
                                  (tabMembers(indMemberEnCours).ECFactors.VibrationsCheck AndAlso Me.chk_SLS_Vibration.Checked))
        End If
    End Sub

#End Region
#Region "   Fire    "
    ''' <summary>
    ''' Fire parent rule, active only when a fire calculation exists. Heat transfer joins Options,
    ''' Synthesis and Details only for steel, where its box is visible.
    ''' </summary>
    Private Sub chk_FIRE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FIRE.CheckedChanged
        If tabMembers(indMemberEnCours).Fire.lCalculation = True Then
            If Me.chk_FIRE.Checked Then
                If Not (Me.chk_FIRE_Details.Checked OrElse Me.chk_FIRE_Synthesis.Checked OrElse _
                        Me.chk_FIRE_Options.Checked OrElse (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso chk_FIRE_Heat.Checked)) Then
                    'Coche systématique des résultats FIre Options, Bilan ou détaillés
                    Me.chk_FIRE_Options.Checked = True
                    Me.chk_FIRE_Synthesis.Checked = True
                    Me.chk_FIRE_Details.Checked = True
                    If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then chk_FIRE_Heat.Checked = True
                End If
            Else
                Me.chk_FIRE_Options.Checked = False
                Me.chk_FIRE_Synthesis.Checked = False
                Me.chk_FIRE_Details.Checked = False
                If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then chk_FIRE_Heat.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the fire parent from its applicable children, but only when a fire calculation
    ''' exists. Without one, the hidden fire boxes keep their loaded values and are written back
    ''' unchanged by OK.
    ''' </summary>
    Private Sub chk_FIRE_Options_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FIRE_Options.CheckedChanged, chk_FIRE_Details.CheckedChanged, chk_FIRE_Synthesis.CheckedChanged, chk_FIRE_Heat.CheckedChanged
        If tabMembers(indMemberEnCours).Fire.lCalculation = True Then
            Me.chk_FIRE.Checked = ((tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso Me.chk_FIRE_Heat.Checked) OrElse _
                        Me.chk_FIRE_Options.Checked OrElse _
                        Me.chk_FIRE_Synthesis.Checked OrElse _
                        Me.chk_FIRE_Details.Checked)
        End If
    End Sub
#End Region
#End Region

End Class
