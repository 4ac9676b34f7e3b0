' Edits the composite circular-hollow-section data of the member tabMembers(indMemberEnCours)
' through working copies, so nothing reaches the member until OK succeeds. On load, the member's
' composite section and profile catalogue are deep-copied into MyCompositeSection and
' MyCataloguePRSDimensions. The concrete inputs write straight into that working copy, and the CHS
' and profile sub-dialogs are fed by swapping the copy into tabMembers for the dialog's lifetime,
' then swapping the original back. OK checks the data, the δ range and As/Ac, and writes back only
' what differs. The lBuild flag is shared by all handlers to ignore control events raised while
' the form fills its own controls.
Imports Elnevik_Analys2D_A3C_Net.Mod_DeclarationsAffichage
Imports Elnevik_LTBN_A3C_Net
Public Class frm_Composite_SectionCHS
  ''' <summary>
  ''' Working copy of the member's composite section; every control and drawing reads or writes this
  ''' object, and it is copied into tabMembers only in btn_OK_Click.
  ''' </summary>
  Private MyCompositeSection As New cls_CompositeSection
  ''' <summary>
  ''' Deep copy of the member's profile catalogue, keyed like
  ''' tabMembers(indMemberEnCours).CataloguePRSDimensions; each value is a new cls_Section built
  ''' from the member's entry.
  ''' </summary>
  Private MyCataloguePRSDimensions As New Dictionary(Of String, cls_Section)
  ''' <summary>
  ''' Message texts indexed by Enum_Mots, so the array order built in GestionLangue must follow the
  ''' enum member order.
  ''' </summary>
  Private Mots() As String
  Private Const HLINEGRID As Integer = 21
  Private Const NBLINEMAX As Short = 4
  Private ind_LayerEdit As Integer
  Private ind_BarEdit As Integer
  Private Const str_phi As String = "d"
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
#Region "INITIALISATION GLOBALE"
  ''' <summary>
  ''' While True, the event handlers return at once, so values written into controls by code are not
  ''' copied back into MyCompositeSection; it starts True so events raised during construction and
  ''' Load are ignored.
  ''' </summary>
  Private lBuild As Boolean = True
  ''' <summary>
  ''' Last state applied by SelectedSection; it starts False, so the first SelectedSection(True)
  ''' from Load takes the branch that enables the inputs.
  ''' </summary>
  Private lSelectedSection As Boolean = False
  ''' <summary>
  ''' MyParAff paramètres d'affichage de la section
  ''' </summary>
  ''' <remarks></remarks>
  Private MyParAff As strucAffichage
  ''' <summary>
  ''' Label offset measured on this form when the field is initialised; the two display-parameter
  ''' routines turn it into a margin around the drawn section.
  ''' </summary>
  Private DecalLabel As Double = MeasureDecalLabel(Me)
#End Region

#Region "PROCEDURES LIEES AU FORMS"
  ''' <summary>
  ''' Initialise de l'appareil de saisie sauf le choix d'une section
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub InitialiseDefault()
    'GROUPE DE SAISIE
    cmb_ConcreteClass.Items.Clear()
    ' Runs before SelectedSection sets cmb_ConcreteClass.SelectedIndex from
    ' MyCompositeSection.ConcreteClass, so the items must already exist at that point.
    cmb_ConcreteClass.Items.AddRange(str_ConcreteClass)
  End Sub
  ''' <summary>
  ''' Gestion des messages
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub GestionLangue()
    Dim tbLangue As Dictionary(Of String, String)
    Dim tbMots() As String
    Dim cont As Integer
    Dim Langue As cls_LinesOfFile
    ' Grows the array by one slot per message starting from -1, giving thirteen English defaults
    ' at indices 0 to 12, one per Enum_Mots member in declaration order; inserting a message
    ' elsewhere would shift every later index.
    cont = -1
    cont += 1
    ReDim Mots(cont)
    Mots(cont) = "Do you want to remove the selected profile ?"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Enter a value"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Enter a numerical value"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Value out of limits"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Enter an integer number"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "This section cannot contain any reinforcing bars"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Enter an even integer"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "This profile has already been defined in the catalogue"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "The flange slenderness condition is not fulfilled"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Invalid dimension"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Invalid section"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Section taken into account in the calculation"
    cont += 1
    ReDim Preserve Mots(cont)
    Mots(cont) = "Default profile will be used"
    tbLangue = New Dictionary(Of String, String)
    'Initialisation de la table des mots
    Langue = New cls_LinesOfFile(FileMEMBER.Langue,
                                 "#FRMSECTION")
    ' Fills tbLangue with the key/value pairs of the language file block named by the second
    ' constructor argument.
    Langue.CreationBloc(tbLangue)
    ' A missing key throws at the first absent lookup, so assignments before it keep the
    ' translated text and those after it keep their English default or designer text; the user is
    ' warned once.
    Try
      Me.Text = tbLangue("TITLE")
      btn_OK.Text = tbLangue("BTNOK")
      btn_Cancel.Text = tbLangue("CANCEL")
      grp_CHS.Text = tbLangue("EXTCHS")
      btn_CHS.Text = tbLangue("BTNCHS")

      'GESTION des messages d'erreur
      Mots(Enum_Mots.Remove) = tbLangue("MSGREMOVE")
      Mots(Enum_Mots.ErrSectionMin) = tbLangue("ERRSECTIONMIN")
      Mots(Enum_Mots.ErrEven) = tbLangue("ERREVEN")
      Mots(Enum_Mots.Exist) = tbLangue("EXIST")
      Mots(Enum_Mots.Fulfilled) = tbLangue("FULFILLED")
      Mots(Enum_Mots.InvalidDimension) = tbLangue("INVALIDDIM")
      Mots(Enum_Mots.InvalidSection) = tbLangue("INVALIDSECTION")
      Mots(Enum_Mots.TrueSection) = tbLangue("TRUESECTION")

      'Section composite
      lbl_NotAvailableDrawing.Text = tbLangue("NOTAVAIDRAWING")
      grp_Concrete.Text = tbLangue("GRPCONCRETE")
      lbl_ConcreteClass.Text = tbLangue("CONCRETECLASS")
      lbl_AgeLoading.Text = tbLangue("AGEATLOADING") & " (t0)"
      lbl_AgeLoading_Unit.Text = tbLangue("DAYS")
      lbl_RelativeHumidity.Text = tbLangue("RH") & " (RH)"
      chk_confinement.Text = tbLangue("CONFINEMENT")
      grp_Profile.Text = tbLangue("PROFILE")
      btn_Profile.Text = tbLangue("BTNPROFILE")
    Catch Ex As Exception
      MsgBox("Error in reading the language file " & FileMEMBER.Langue,
             MsgBoxStyle.Critical, Me.Text)
    Finally
      ' Emptied so the same dictionary can be refilled from the error-message block below.
      tbLangue.Clear()
    End Try
    ' Generic input-error texts come from a separate block; a failure there is ignored and the
    ' English defaults stay in place.
    Langue = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
    Langue.CreationBloc(tbLangue)
    Try
      Mots(Enum_Mots.ErrValue) = tbLangue("ERRVALEUR")
      Mots(Enum_Mots.ErrNumValue) = tbLangue("ERRVALNUM")
      Mots(Enum_Mots.ErrLimValue) = tbLangue("ERRVALHLIM")
      Mots(Enum_Mots.ErrIntValue) = tbLangue("ERRVALINT")

      Mots(Enum_Mots.DefaultProfile) = tbLangue("DEFAULTPROFILE")
    Catch Ex As Exception
    Finally
      tbLangue.Clear()
    End Try
  End Sub
  ''' <summary>
  ''' Récupération  des données des membres
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub TransfertData()
    Dim EnglishOK As Boolean

    ' The member's catalogue is copied entry by entry into new cls_Section objects, so edits in
    ' this form do not touch the member's own sections before OK.
    MyCataloguePRSDimensions.Clear()
    For Each PRSDimension In tabMembers(indMemberEnCours).CataloguePRSDimensions
      MyCataloguePRSDimensions.Add(PRSDimension.Key,
                                   New cls_Section(PRSDimension.Value))
    Next

    'Voir Mod_Declaration
    EnglishOK = True
    ' In the PriroNor edition, a profile that is not Rolled_Catalogue is rejected unless expert
    ' mode is on. The member then gets a default composite section for its element type, written
    ' straight into tabMembers.
    If tabMembers(indMemberEnCours).CompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
      If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor _
          AndAlso
          Not InformationMEMBER.lExpertMode Then
        EnglishOK = False
      End If
    End If
    If Not EnglishOK Then
      MsgBox(Mots(Enum_Mots.InvalidSection) & ". " & Mots(Enum_Mots.DefaultProfile) & ".",
             MsgBoxStyle.Critical, Me.Text)
      ' The replacement is written into tabMembers before Load copies it at the next step, so the
      ' form opens on the default section for the member's ElementType.
      tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).ElementType)
    End If
  End Sub
  Private Sub frm_Section_Load(sender As System.Object,
                               e As System.EventArgs) Handles MyBase.Load
    ' Order matters: combo items first, then texts, then the member data (which may be replaced),
    ' then the working copy, and only then the controls filled from that copy; lBuild stays True
    ' throughout so those fills do not write back.
    lBuild = True
    'Affecter les paramétres du cadre de saisie
    InitialiseDefault()
    'Gestion du langage
    GestionLangue()
    'Import de tabMembers ou tabPoteaux
    TransfertData()
    'Help
    hlp_Section.HelpNamespace = FileMEMBER.Help
    MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
    SelectedSection(True)
    lBuild = False
  End Sub
#End Region
#Region "BOUTON OK"
  Private Sub btn_OK_Click(sender As System.Object,
                           e As System.EventArgs) Handles btn_OK.Click
    ' Three gates in order: CheckData, then δ returned by delta for the current member must lie in
    ' [0.2, 0.9], then As/Ac must be at least 0.003 unless the element type is CHS_I. For example,
    ' δ = 0.15 reports "0,2 > δ", δ = 0.95 reports "δ > 0,9", and δ = 0.5 with As/Ac = 0.002 on a
    ' non-CHS_I section reports the 0,3% limit.
    If MyCompositeSection.CheckData Then
      Dim rapport As Double
      rapport = MyCompositeSection.delta(tabMembers(indMemberEnCours))
      If rapport >= 0.2 AndAlso rapport <= 0.9 Then
        If MyCompositeSection.ElementType = Enum_ElementTypes.CHS_I OrElse MyCompositeSection.As_Ac >= 0.003 Then
          Dim lIdentical As Boolean
          ' The section is copied back only when it differs, and lIdentical also decides below
          ' whether the member is marked modified.
          lIdentical = tabMembers(indMemberEnCours).CompositeSection.IsTheSameCompositeSection(MyCompositeSection)
          If Not lIdentical Then
            tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
          End If
          Dim lIdentique As Boolean
          ' Catalogues are treated as equal only when they have the same count, every member key
          ' exists in the working copy, and the value is found by ContainsValue; the first failed
          ' check stops the loop.
          lIdentique = (tabMembers(indMemberEnCours).CataloguePRSDimensions.Count = MyCataloguePRSDimensions.Count)
          If lIdentique Then
            For Each PRSDimensions As KeyValuePair(Of String,
              cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
              If MyCataloguePRSDimensions.ContainsKey(PRSDimensions.Key) Then
                If MyCataloguePRSDimensions.ContainsValue(PRSDimensions.Value) Then
                Else
                  lIdentique = False
                  Exit For
                End If
              Else
                lIdentique = False
                Exit For
              End If
            Next
          End If
          If Not lIdentique Then
            ' On any difference the member's catalogue is rebuilt from new cls_Section copies, so
            ' the member never shares objects with this form's dictionary.
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
            For Each PRSDimension In MyCataloguePRSDimensions
              tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(PRSDimension.Key,
                                                                      New cls_Section(
                                                                          PRSDimension.Value))
            Next
          End If
          ' Flags the member as modified and clears lCalculated so results are recomputed; when
          ' both the section and the catalogue are unchanged, the member is left untouched.
          If Not lIdentical OrElse Not lIdentique Then
            tabMembers(indMemberEnCours).IsModified()
            tabMembers(indMemberEnCours).CompositeSection.lCalculated = False
          End If
          Me.Close()
        Else
          MsgBox(Mots(Enum_Mots.ErrLimValue) & ": 0,3% > As/Ac", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        End If
      Else
        If rapport < 0.2 Then
          MsgBox(Mots(Enum_Mots.ErrLimValue) & ": 0,2 > δ", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        Else
          MsgBox(Mots(Enum_Mots.ErrLimValue) & ": δ > 0,9", MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)

        End If
      End If

    Else
      MsgBox(Mots(Enum_Mots.InvalidSection), MsgBoxStyle.Critical,
             InformationMEMBER.SoftwareName)
    End If
  End Sub
#End Region
#Region "GROUPE SECTION COMPOSITE"
  ''' <summary>
  ''' Affichage du dessin de la section
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub pic_Section_Paint(sender As Object,
                                e As System.Windows.Forms.PaintEventArgs) Handles _
    pic_Section.Paint
    Mod_GraphicalTools.DrawCompositeSection(MyCompositeSection,
                                            e.Graphics,
                                            pic_Section.Width,
                                            pic_Section.Height,
                                            -1,
                                            -1,
                                            False,
                                            True,
                                            0,
                                            0)
    ' Over an invalid section the drawing is kept and a red uppercase message is added, centred
    ' horizontally and 1.5 text heights above the bottom. With a 300-wide box and a 120-wide text,
    ' it starts at x = 90.
    If Not MyCompositeSection.CheckData Then
      Using FontMessage As New Font("Arial",
                                  10,
                                  FontStyle.Bold)
      Dim sW As String
      sW = e.Graphics.MeasureString("A", FontMessage).Height
      Dim sWidth As String
      sWidth = e.Graphics.MeasureString(Mots(Enum_Mots.InvalidDimension).ToUpper,
                                        FontMessage).Width
      e.Graphics.DrawString(Mots(Enum_Mots.InvalidDimension).ToUpper,
                            FontMessage,
                            Brushes.Red,
                            (pic_Section.Width - sWidth) / 2,
                            pic_Section.Height - 1.5 * sW)
      End Using
    End If
  End Sub
  ''' <summary>
  ''' Classe de béton
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmb_ConcreteClass_SelectedIndexChanged(sender As Object,
                                                     e As System.EventArgs) Handles _
    cmb_ConcreteClass.SelectedIndexChanged
    If lBuild Then
      Exit Sub
    End If
    ' SelectedIndex is -1 when SelectedSection clears the combo; that case is skipped so no
    ' invalid class index is stored.
    If sender.SelectedIndex > -1 Then
      MyCompositeSection.ConcreteClass = cmb_ConcreteClass.SelectedIndex
    End If
  End Sub

  ''' <summary>
  ''' Only a change of state toggles the inputs; when False, the texts are cleared under lBuild so
  ''' the empty strings never reach MyCompositeSection. A repeated True call (after a sub-dialog
  ''' returns OK) just refreshes the control values from the working copy. chk_confinement is never
  ''' disabled here.
  ''' </summary>
  Private Sub SelectedSection(ByVal MylSelectedSection As Boolean)
    err_Section.Clear()
    If MylSelectedSection <> lSelectedSection Then
      lSelectedSection = MylSelectedSection
      cmb_ConcreteClass.Enabled = lSelectedSection
      txt_AgeLoading.Enabled = lSelectedSection
      txt_RH.Enabled = lSelectedSection
      lbl_NotAvailableDrawing.Visible = Not lSelectedSection
      If Not lSelectedSection Then
        lBuild = True
        cmb_ConcreteClass.SelectedIndex = -1
        txt_AgeLoading.Text = String.Empty
        txt_RH.Text = String.Empty
        lBuild = False
      Else
        ' lBuild is not raised in this branch, so these assignments fire the change handlers,
        ' which write the same values back into MyCompositeSection unless the caller (Load) has
        ' already set lBuild.
        cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
        txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
        txt_RH.Text = Format(MyCompositeSection.RH, "0.0")
        chk_confinement.Checked = MyCompositeSection.lConfinementCHS
        pic_Section.Invalidate()
      End If
    ElseIf MylSelectedSection Then
      cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
      txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
      txt_RH.Text = Format(MyCompositeSection.RH, "0.0")
      chk_confinement.Checked = MyCompositeSection.lConfinementCHS

    End If
  End Sub
#End Region
  Private Sub btn_CHS_Click(sender As Object, e As EventArgs) Handles btn_CHS.Click
    ' The member's current section and catalogue are saved and replaced by this form's working
    ' copies, because frm_Composite_CHS works on tabMembers(indMemberEnCours); afterwards the
    ' saved state is always restored, so the member changes only through this form's OK.
    Dim MyCompositeSectionEncours As New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
    Dim MyCataloguePRSDimensionsEnCours As New Dictionary(Of String, cls_Section)
    For Each PRSDimension In tabMembers(indMemberEnCours).CataloguePRSDimensions
      MyCataloguePRSDimensionsEnCours.Add(PRSDimension.Key, New cls_Section(PRSDimension.Value))
    Next
    tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
    tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
    For Each PRSDimension In MyCataloguePRSDimensions
      tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(PRSDimension.Key,
                                                              New cls_Section(PRSDimension.Value))
    Next
    If frm_Composite_CHS.ShowDialog = Windows.Forms.DialogResult.OK Then
      ' On OK, the sub-dialog's result is taken from tabMembers into the working copies before the
      ' restore below overwrites it, and then the controls and both drawings are refreshed.
      MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
      MyCataloguePRSDimensions.Clear()
      For Each PRSDimension In tabMembers(indMemberEnCours).CataloguePRSDimensions
        MyCataloguePRSDimensions.Add(PRSDimension.Key,
                                     New cls_Section(PRSDimension.Value))
      Next
      SelectedSection(True)
      pic_CHS.Invalidate()
      pic_Section.Invalidate()
    End If
    ' Disposing the default instance means the next access to frm_Composite_CHS creates a fresh
    ' form rather than reusing the closed one.
    frm_Composite_CHS.Dispose()
    tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSectionEncours)
    tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
    For Each PRSDimension In MyCataloguePRSDimensionsEnCours
      tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(PRSDimension.Key,
                                                              New cls_Section(PRSDimension.Value))
    Next
  End Sub
  Private Sub btn_Profile_Click(sender As Object, e As EventArgs) Handles btn_Profile.Click
    ' Same save, swap and restore as btn_CHS_Click, done for frm_Composite_Profile, so profile
    ' edits land only in MyCompositeSection and MyCataloguePRSDimensions.
    Dim MyCompositeSectionEncours As New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
    Dim MyCataloguePRSDimensionsEnCours As New Dictionary(Of String, cls_Section)
    For Each PRSDimension In tabMembers(indMemberEnCours).CataloguePRSDimensions
      MyCataloguePRSDimensionsEnCours.Add(PRSDimension.Key, New cls_Section(PRSDimension.Value))
    Next
    tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSection)
    tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
    For Each PRSDimension In MyCataloguePRSDimensions
      tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(PRSDimension.Key,
                                                              New cls_Section(PRSDimension.Value))
    Next
    If frm_Composite_Profile.ShowDialog = Windows.Forms.DialogResult.OK Then
      MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)
      MyCataloguePRSDimensions.Clear()
      For Each PRSDimension In tabMembers(indMemberEnCours).CataloguePRSDimensions
        MyCataloguePRSDimensions.Add(PRSDimension.Key,
                                     New cls_Section(PRSDimension.Value))
      Next
      SelectedSection(True)
      pic_Profile.Invalidate()
      pic_Section.Invalidate()
    End If
    frm_Composite_Profile.Dispose()
    tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(MyCompositeSectionEncours)
    tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
    For Each PRSDimension In MyCataloguePRSDimensionsEnCours
      tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(PRSDimension.Key,
                                                              New cls_Section(PRSDimension.Value))
    Next
  End Sub
#Region "GROUPE DE SAISIE DU BETON"
  Private Sub txt_TextChanged(sender As Object,
                              e As System.EventArgs) Handles _
    txt_AgeLoading.TextChanged, txt_RH.TextChanged
    If lBuild Then
      Exit Sub
    End If
    Dim iErr As Integer, iErr1 As Integer
    ' Each box is validated by ValideSaisieTextBox with MyCompositeSection.t0 or RH as the target.
    ' ErrorTextBox receives the same limit arguments, so the message matches the check that
    ' failed; a nonzero result marks the box with Tag "ERROR" and the error colour, and zero
    ' clears both.
    Select Case sender.Name
      Case txt_AgeLoading.Name
        iErr = ValideSaisieTextBox(txt_AgeLoading.Text, True, True, 3, False, False, -1, True, MyCompositeSection.t0)
        If iErr Then
          ErrorTextBox(txt_AgeLoading, iErr, err_Section, True, True, 3, False, False, -1, Enum_TypeOfVariable.None, "t0", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
          txt_AgeLoading.Tag = "ERROR"
          txt_AgeLoading.ForeColor = ColorError
        Else
          txt_AgeLoading.ForeColor = ColorOK
          txt_AgeLoading.Tag = String.Empty
          err_Section.SetError(txt_AgeLoading, String.Empty)
        End If
      Case txt_RH.Name
        ' RH is checked with 0 and 100 among the limit arguments, while t0 is checked with 3; the
        ' exact meaning of each flag is set by ValideSaisieTextBox.
        iErr1 = ValideSaisieTextBox(txt_RH.Text, True, False, 0, True, True, 100, True, MyCompositeSection.RH)
        If iErr1 Then
          ErrorTextBox(txt_RH, iErr1, err_Section, True, False, 0, True, True, 100, Enum_TypeOfVariable.None, "RH", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumValue), Mots(Enum_Mots.ErrLimValue), Mots(Enum_Mots.ErrIntValue))
          txt_RH.Tag = "ERROR"
          txt_RH.ForeColor = ColorError

        Else
          txt_RH.ForeColor = ColorOK
          txt_RH.Tag = String.Empty
          err_Section.SetError(txt_RH, String.Empty)
        End If
    End Select

  End Sub
  Private Sub chk_confinement_CheckedChanged(sender As Object, e As EventArgs) Handles chk_confinement.CheckedChanged
    If lBuild Then
      Exit Sub
    End If
    MyCompositeSection.lConfinementCHS = chk_confinement.Checked
  End Sub
#End Region

#Region "SECTION PROFILE"
  ''' <summary>
  ''' Display parameters are computed twice: the first pass on the bare Bf × Ht rectangle gives a
  ''' scale CRed, which turns the pixel offset 2·DecalLabel into section units. The second pass then
  ''' fits the enlarged box. For example, with Bf = 200, DecalLabel = 10 and CRed = 2, the x range
  ''' becomes −110 to 110.
  ''' </summary>
  Private Sub Update_ParametresAffichage_Profile(ByVal sWi As Single, ByVal sHi As Single, ByRef sDecalF As Single)

    ' sDecalF receives DecalLabel / 2000 for the caller; DrawSectionProfile does not use it after
    ' the call.
    sDecalF = DecalLabel / 2000
    MyParAff = GetParametresAffichage(-MyCompositeSection.Section.Bf / 2, -MyCompositeSection.Section.Ht / 2, MyCompositeSection.Section.Bf, MyCompositeSection.Section.Ht, sWi, sHi)
    Dim sXmax As Single = MyCompositeSection.Section.Bf / 2 + 2 * DecalLabel / MyParAff.CRed
    Dim sXmin, sYmin, sYmax As Single
    sXmin = -MyCompositeSection.Section.Bf / 2 - 2 * DecalLabel / MyParAff.CRed
    sYmin = -MyCompositeSection.Section.Ht / 2 - 2 * DecalLabel / MyParAff.CRed
    sYmax = MyCompositeSection.Section.Ht / 2 + 2 * DecalLabel / MyParAff.CRed
    MyParAff = GetParametresAffichage(sXmin, sYmin, sXmax - sXmin, sYmax - sYmin, sWi, sHi)

  End Sub

  ''' <summary>
  ''' Dessin de la section selon le bon nuancier
  ''' </summary>
  ''' <param name="MyGr"></param>
  ''' <param name="Img"></param>
  ''' <remarks></remarks>
  Public Sub DrawSectionProfile(ByVal MyGr As Graphics, ByVal Img As PictureBox)
    Dim Largeur_pic As Single = Img.ClientRectangle.Width
    Dim Hauteur_pic As Single = Img.ClientRectangle.Height
    Dim sDecal As Single

    Update_ParametresAffichage_Profile(Largeur_pic, Hauteur_pic, sDecal)
    ' MyParAff is a form field that both display-parameter routines overwrite, so it must be
    ' recomputed just before each draw, as here.
    MyCompositeSection.Section.DrawSection(MyGr, Hauteur_pic, Largeur_pic, MyParAff, False, True)

  End Sub
  Private Sub pic_Profile_Paint(sender As Object, e As PaintEventArgs) Handles pic_Profile.Paint
    DrawSectionProfile(e.Graphics, pic_Profile)
  End Sub
#End Region
#Region "SECTION CHS"
  ''' <summary>
  ''' Same two-pass fit as the profile, using a Dext × Dext square centred on the origin, so the
  ''' exterior tube gets an equal margin on all four sides.
  ''' </summary>
  Private Sub Update_ParametresAffichage_CHS(ByVal sWi As Single, ByVal sHi As Single, ByRef sDecalF As Single)

    sDecalF = DecalLabel / 2000
    MyParAff = GetParametresAffichage(-MyCompositeSection.CHS_Exterior.Dext / 2, -MyCompositeSection.CHS_Exterior.Dext / 2, MyCompositeSection.CHS_Exterior.Dext, MyCompositeSection.CHS_Exterior.Dext, sWi, sHi)
    Dim sXmax As Single = MyCompositeSection.CHS_Exterior.Dext / 2 + 2 * DecalLabel / MyParAff.CRed
    Dim sXmin, sYmin, sYmax As Single
    sXmin = -MyCompositeSection.CHS_Exterior.Dext / 2 - 2 * DecalLabel / MyParAff.CRed
    sYmin = -MyCompositeSection.CHS_Exterior.Dext / 2 - 2 * DecalLabel / MyParAff.CRed
    sYmax = MyCompositeSection.CHS_Exterior.Dext / 2 + 2 * DecalLabel / MyParAff.CRed
    MyParAff = GetParametresAffichage(sXmin, sYmin, sXmax - sXmin, sYmax - sYmin, sWi, sHi)

  End Sub

  ''' <summary>
  ''' Dessin de la section selon le bon nuancier
  ''' </summary>
  ''' <param name="MyGr"></param>
  ''' <param name="Img"></param>
  ''' <remarks></remarks>
  Public Sub DrawSectionCHS(ByVal MyGr As Graphics, ByVal Img As PictureBox)
    Dim Largeur_pic As Single = Img.ClientRectangle.Width
    Dim Hauteur_pic As Single = Img.ClientRectangle.Height
    Dim sDecal As Single

    ' Recomputes MyParAff for the outer tube only; the full composite drawing in pic_Section is
    ' produced separately by DrawCompositeSection.
    Update_ParametresAffichage_CHS(Largeur_pic, Hauteur_pic, sDecal)
    MyCompositeSection.CHS_Exterior.DrawSection(MyGr, Hauteur_pic, Largeur_pic, MyParAff, False, True)

  End Sub
  Private Sub pic_CHS_Paint(sender As Object, e As PaintEventArgs) Handles pic_CHS.Paint
    DrawSectionCHS(e.Graphics, pic_CHS)
  End Sub
#End Region

End Class
