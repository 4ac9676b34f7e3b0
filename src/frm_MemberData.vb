''' <summary>
''' Dialog that edits the geometry, support, bending axis and orientation of the current member
''' tabMembers(indMemberEnCours). On Load, lBuild is raised so that change handlers stay idle while
''' localized texts are loaded and the controls are filled. Edits are validated as they are typed
''' and kept in the working fields L, Lcr, D1 and D2 in internal units, found by dividing the typed
''' value by kLengthUnits(indLengthUnit). OK is enabled only while no box carries an error Tag.
''' UpdateData, called from btn_OK_Click, writes the changes back, moves load sets when the bending
''' axis changes and invalidates verification results. The Paint handlers draw the cross section,
''' turned 90° when zz is selected, and the D1/D2 dimension lines.
''' </summary>
Public Class frm_MemberData

#Region "variables membres"
    ''' <summary>
    ''' Member length in internal units; the Lcr limits in txt_Changed are derived from it, and a
    ''' new L resets Lcr.
    ''' </summary>
    Private L As Double
    ''' <summary>
    ''' Buckling length in internal units; it is reset to L for a simply supported member or 2·L for
    ''' a cantilever whenever the length or the support changes.
    ''' </summary>
    Private Lcr As Double
    ''' <summary>
    ''' Left width (D1) and right width (D2), in internal units like L.
    ''' </summary>
    Private D1 As Double
    Private D2 As Double

    ''' <summary>
    ''' Error texts read from the "#MESSAGEERREURS" block of the language file, looked up by key in
    ''' txt_Changed and in the language fallback.
    ''' </summary>
    Private BlocError As New Dictionary(Of String, String) 'nom et paramètres généraux

    ''' <summary>
    ''' Display mapping computed in DrawI for whichever picture box is painting; it is overwritten
    ''' on every paint.
    ''' </summary>
    Private MyParAff As strucAffichage

    ''' <summary>
    ''' Text table indexed by Enum_Mots; GestionLangue fills it in enum order with English defaults
    ''' before the localized texts replace them.
    ''' </summary>
    Private Mots() As String

    ''' <summary>
    ''' True only during Load, so the TextChanged and CheckedChanged events raised by
    ''' InitialiseWindow do not recompute Lcr, clear tags or repaint.
    ''' </summary>
    Private lBuild As Boolean

#End Region
#Region "enumerations"
    ''' <summary>
    ''' The position of each member is its index in Mots; a new member needs a default string added
    ''' at the same position in GestionLangue.
    ''' </summary>
    Private Enum Enum_Mots
        Steel
        PartiallyEncased
        FullyEncased
        ModifyRestraint
        CircularI
        CHSI
    End Enum
#End Region
#Region "Load"
    ''' <summary>
    ''' GestionLangue must run before InitialiseWindow, because InitialiseWindow reads Mots to fill
    ''' txt_ElementType.
    ''' </summary>
    Private Sub frm_MemberData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lBuild = True
        'fixe langue
        GestionLangue()
        InitialiseWindow()

        ' From here on, user edits reach the change handlers.
        lBuild = False

    End Sub
    ''' <summary>
    ''' Fills Mots with English defaults, then replaces control captions and those defaults with
    ''' texts from the "#FRMMEMBERDATA" block, and loads the error texts.
    ''' </summary>
    Private Sub GestionLangue()


        'fixe textes
        Dim i As Integer = -1

        ' i starts at -1, so the first increment gives index 0, which is Enum_Mots.Steel.
        i += 1
        ' The first ReDim creates the array; each later ReDim Preserve grows it by one and keeps
        ' the earlier entries.
        ReDim Mots(i)
        Mots(i) = "Steel element"

        i += 1
        ReDim Preserve Mots(i)
        Mots(i) = "Partially encased composite steel-concrete column"

        i += 1
        ReDim Preserve Mots(i)
        Mots(i) = "Fully encased composite steel-concrete column"

        i += 1
        ReDim Preserve Mots(i)
        Mots(i) = "Continuous or Partially lateral restraints are not allowed in bi-axial bending. They will be transformed into normal lateral restraints."

        i += 1
        ReDim Preserve Mots(i)
        Mots(i) = "Composite steel-concrete column of circular section"

        i += 1
        ReDim Preserve Mots(i)
        Mots(i) = "Composite steel-concrete column - External circular tube"

        'textes
        Dim BlocMsg As New Dictionary(Of String, String)

        'lecture langue
        Dim LineOfFile As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMMEMBERDATA")
        ' BlocMsg is afterwards read by key, e.g. "TITLE".
        LineOfFile.CreationBloc(BlocMsg)

        'message erreurs
        Dim lineoferror As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        lineoferror.CreationBloc(BlocError)

        ' A missing key throws at the first absent entry. Captions set before it keep their loaded
        ' text, later ones keep the designer text, and Mots may keep some English defaults.
        Try
            Me.Text = BlocMsg("TITLE")
            grp_Geometry.Text = BlocMsg("GRPGEOMETRY")

            grp_Support.Text = BlocMsg("GRPSUPPORT")
            rbtn_SimplySupported.Text = BlocMsg("SIMPLYSUPPORTED")
            rbtn_Cantilever.Text = BlocMsg("CANTILEVER")

            grp_BendingAxes.Text = BlocMsg("GRPBENDINGAXES")

            grp_SurfaceLoads.Text = BlocMsg("GRPSURFACELOADS")
            lbl_LeftWidth.Text = BlocMsg("LEFTWIDTH")
            lbl_LeftWidthUnit.Text = tabLengthUnits(indLengthUnit)
            lbl_RightWidth.Text = BlocMsg("RIGHTWIDTH")
            lbl_RightWidthUnit.Text = tabLengthUnits(indLengthUnit)

            grp_Orientation.Text = BlocMsg("GRPORIENTATION")
            rbtn_Horizontal.Text = BlocMsg("HORIZONTAL")
            rbtn_Vertical.Text = BlocMsg("VERTICAL")

            btn_OK.Text = BlocMsg("BTNOK")
            btn_Cancel.Text = BlocMsg("BTNCANCEL")

            grp_ElementType.Text = BlocMsg("GRPELEMENTTYPE")
            Mots(Enum_Mots.Steel) = BlocMsg("STEEL")
            Mots(Enum_Mots.PartiallyEncased) = BlocMsg("PARTIALLY")
            Mots(Enum_Mots.FullyEncased) = BlocMsg("FULLY")
            Mots(Enum_Mots.ModifyRestraint) = BlocMsg("MODIFYRESTRAINT")
            Mots(Enum_Mots.CircularI) = BlocMsg("CIRCULARI")
            Mots(Enum_Mots.CHSI) = BlocMsg("CHSI")

            lbl_Note.Text = BlocMsg("DISTANCE")

            rbtn_biaxial.Text = BlocMsg("BIAXIAL")

            grp_Lcr.Text = BlocMsg("BUCKLING")

        Catch ex As Exception
            ' BlocError is filled a second time before the "LANGUAGE" message is shown; if that
            ' key is absent, this handler throws too.
            lineoferror.CreationBloc(BlocError)
            MsgBox(BlocError("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region
#Region "Initialisation"
    ''' <summary>
    ''' zz bending is offered only for Steel members whose profile is one of the five listed RHS,
    ''' rolled or welded types; every other combination returns False.
    ''' </summary>
    Private Function IszzActive() As Boolean
        Dim Membre As cls_Member = tabMembers(indMemberEnCours)

        If Membre.ElementType = Enum_ElementTypes.Steel AndAlso _
            (Membre.Section.TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue OrElse _
            Membre.Section.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions OrElse _
            Membre.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue OrElse _
            Membre.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue OrElse _
            Membre.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions) Then

            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Copies the current member into the working fields and controls and chooses which options are
    ''' enabled. Because it runs while lBuild is True, setting Text and Checked here does not
    ''' trigger the Lcr recalculation.
    ''' </summary>
    Private Sub InitialiseWindow()
        'distance moments initial
        Dim Membre As cls_Member = tabMembers(indMemberEnCours)

        hlp_MemberData.HelpNamespace = FileMEMBER.Help

        'text boxes
        Select Case Membre.ElementType
            Case Enum_ElementTypes.Steel
                txt_ElementType.Text = Mots(Enum_Mots.Steel)
            Case Enum_ElementTypes.PartiallyEncased
                txt_ElementType.Text = Mots(Enum_Mots.PartiallyEncased)
            Case Enum_ElementTypes.FullyEncased
                txt_ElementType.Text = Mots(Enum_Mots.FullyEncased)
            Case Enum_ElementTypes.Circular_I
                txt_ElementType.Text = Mots(Enum_Mots.CircularI)
            Case Enum_ElementTypes.CHS_I
                txt_ElementType.Text = Mots(Enum_Mots.CHSI)
        End Select
        'longueur
        L = Membre.Length
        txt_Length.Text = GetStringInUnit(Membre.Length, Enum_TypeOfVariable.Length, False)
        lbl_LengthUnit.Text = tabLengthUnits(indLengthUnit)
        'distances
        D1 = Membre.LeftWidth
        txt_LeftWidth.Text = GetStringInUnit(Membre.LeftWidth, Enum_TypeOfVariable.Length, False)
        D2 = Membre.RightWidth
        txt_RightWidth.Text = GetStringInUnit(Membre.RightWidth, Enum_TypeOfVariable.Length, False)
        'buckling
        If Membre.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            rbtn_SimplySupported.Checked = True
        Else
            rbtn_Cantilever.Checked = True
        End If
        ' Cantilever support can be chosen only for Steel members.
        rbtn_Cantilever.Enabled = (Membre.ElementType = Enum_ElementTypes.Steel)
        'bending axis
        Select Case Membre.BendingAxis
            Case Enum_BendingAxis.yy
                rbtn_yy.Checked = True
                lbl_Lcr.Text = "Lcr,y ="
            Case Enum_BendingAxis.zz
                rbtn_zz.Checked = True
                lbl_Lcr.Text = "Lcr,z ="
            ' Any remaining axis value, i.e. BiAxial, shows the y buckling label.
            Case Else
                rbtn_biaxial.Checked = True
                lbl_Lcr.Text = "Lcr,y ="
        End Select
        ' The option already checked may be left disabled. For example, a non-Steel member stored
        ' as yy keeps yy checked but cannot return to it after switching away.
        rbtn_yy.Enabled = (Membre.ElementType = Enum_ElementTypes.Steel)
        rbtn_zz.Enabled = IszzActive()
        ' Bi-axial bending cannot be chosen for a cantilever member.
        rbtn_biaxial.Enabled = Not (Membre.TypeOfSupport = Enum_TypeOfSupport.Cantilever)

        'orientation
        If Membre.Orientation = Enum_Orientation.Vertical Then
            rbtn_Vertical.Checked = True
        Else
            rbtn_Horizontal.Checked = True
        End If
        rbtn_Horizontal.Enabled = (Membre.ElementType = Enum_ElementTypes.Steel)

        'longueur Lcr,y
        Lcr = Membre.BucklingLength
        txt_Lcr.Text = GetStringInUnit(Membre.BucklingLength, Enum_TypeOfVariable.Length, False)
        lbl_Lcr_Unit.Text = tabLengthUnits(indLengthUnit)
        ' Lcr can be typed only for Steel members; for other types it follows L through
        ' txt_Changed.
        txt_Lcr.Enabled = (Membre.ElementType = Enum_ElementTypes.Steel)

        ' These repaints draw the section sketches for the axis just checked.
        panel_BendingAxes.Invalidate()
        panel_3I.Invalidate()

        ' This only releases the local reference; the member stays in tabMembers.
        Membre = Nothing


    End Sub
#End Region
#Region "Saisies"

    ''' <summary>
    ''' affichage d'une TextBox
    ''' </summary>
    Private Sub txt_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Length.TextChanged, txt_Lcr.TextChanged, txt_LeftWidth.TextChanged, txt_RightWidth.TextChanged

        ' Skipped while the form is being filled.
        If lBuild Then Exit Sub

        Dim lErreur As Boolean = False
        Dim lError As Integer
        Dim dValeur As Double

        ' The error state is cleared first; it stays clear on success, and the OK test at the end
        ' relies on that.
        sender.ForeColor = ColorOK
        sender.Tag = String.Empty
        Err_MemberData.SetError(CType(sender, System.Windows.Forms.Control), String.Empty)

        ' sender is an Object, so .name, .Text, .ForeColor and .Tag are resolved by late binding
        ' at run time.
        Select Case sender.name

            Case txt_Length.Name
                ' The bounds passed here are already scaled to the display unit. Unlike Lcr,
                ' length gets only a lower value of 0.5 internal units and no upper value.
                lError = ValideSaisieTextBox(sender.Text, True, True, 0.5 * kLengthUnits(indLengthUnit), False, False, 0, False, dValeur)

            Case txt_Lcr.Name
                ' Lcr must lie between 0.5·L and 10·L, converted to the display unit. With L = 6
                ' and a factor of 1000, the accepted range is 3000 to 60000.
                lError = ValideSaisieTextBox(sender.Text, True, True, 0.5 * L * kLengthUnits(indLengthUnit), True, True, 10 * L * kLengthUnits(indLengthUnit), False, dValeur)

            Case txt_LeftWidth.Name
                ' The widths get no bound values, only the checks chosen by the first flags.
                lError = ValideSaisieTextBox(sender.Text, True, False, 0, False, False, 0, False, dValeur)

            Case txt_RightWidth.Name
                lError = ValideSaisieTextBox(sender.Text, True, False, 0, False, False, 0, False, dValeur)

        End Select

        ' lError is an Integer; any nonzero value counts as a failed entry.
        If lError Then
            sender.ForeColor = ColorError
            sender.Tag = "Error"
            Select Case sender.name

                Case txt_Length.Name
                    ' GestionErreurTextBox receives its bounds in internal units together with the
                    ' unit factor, whereas ValideSaisieTextBox got them pre-scaled. A limit change
                    ' must be made in both calls.
                    GestionErreurTextBox(txt_Length, Err_MemberData, 0.5, True, True, 0, _
                                        False, False, kLengthUnits(indLengthUnit), lErreur, "L", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

                Case txt_Lcr.Name
                    GestionErreurTextBox(txt_Lcr, Err_MemberData, 0.5 * L, True, True, 10 * L, _
                                    True, True, kLengthUnits(indLengthUnit), lErreur, "Lcr", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

                Case txt_LeftWidth.Name
                    GestionErreurTextBox(txt_LeftWidth, Err_MemberData, 0, True, False, 0, _
                                   False, False, kLengthUnits(indLengthUnit), lErreur, "D1", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)

                Case txt_RightWidth.Name
                    GestionErreurTextBox(txt_RightWidth, Err_MemberData, 0, True, False, 0, _
                                   False, False, kLengthUnits(indLengthUnit), lErreur, "D2", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)


            End Select

        Else
            Select Case sender.name

                Case txt_Length.Name
                    ' Converts back to internal units: with a factor of 1000, a typed 6000 gives L
                    ' = 6.
                    L = dValeur / kLengthUnits(indLengthUnit)

                    ' A new length discards any custom Lcr. Writing txt_Lcr.Text re-enters this
                    ' handler for txt_Lcr, which checks the new value against the new L and stores
                    ' it as Lcr. For example, a cantilever with L = 6 gets Lcr = 12, inside 3..60.
                    If rbtn_Cantilever.Checked Then
                        Lcr = 2 * L
                    Else
                        Lcr = L
                    End If
                    txt_Lcr.Text = GetStringInUnit(Lcr, Enum_TypeOfVariable.Length, False)

                Case txt_Lcr.Name
                    Lcr = dValeur / kLengthUnits(indLengthUnit)

                Case txt_LeftWidth.Name
                    D1 = dValeur / kLengthUnits(indLengthUnit)

                Case txt_RightWidth.Name
                    D2 = dValeur / kLengthUnits(indLengthUnit)

            End Select
        End If

        ' OK is enabled only when all four boxes have an empty Tag; a failed entry leaves "Error"
        ' in its Tag until a valid value replaces it.
        btn_OK.Enabled = Not (txt_Length.Tag <> String.Empty OrElse txt_Lcr.Tag <> String.Empty OrElse txt_LeftWidth.Tag <> String.Empty OrElse txt_RightWidth.Tag <> String.Empty)

    End Sub
    ''' <summary>
    ''' Only Enter reformats the box; all other keys pass through to the TextBox unchanged.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Length.KeyPress, txt_Lcr.KeyPress, txt_LeftWidth.KeyPress, txt_RightWidth.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Select Case KeyAscii
            Case Keys.Enter
                ShowTextBox(sender)
        End Select
    End Sub
    ''' <summary>
    ''' Rewrites a valid box with its stored value in the standard format, and leaves a box in error
    ''' as typed so the user can correct it. The rewrite raises TextChanged, so txt_Changed
    ''' validates the formatted text again.
    ''' </summary>
    Private Sub ShowTextBox(ByVal sender As Object)

        If sender.Tag = String.Empty Then 'affiche
            Select Case sender.name

                Case txt_Length.Name
                    txt_Length.Text = GetStringInUnit(L, Enum_TypeOfVariable.Length, False)

                Case txt_Lcr.Name
                    txt_Lcr.Text = GetStringInUnit(Lcr, Enum_TypeOfVariable.Length, False)

                Case txt_LeftWidth.Name
                    txt_LeftWidth.Text = GetStringInUnit(D1, Enum_TypeOfVariable.Length, False)

                Case txt_RightWidth.Name
                    txt_RightWidth.Text = GetStringInUnit(D2, Enum_TypeOfVariable.Length, False)

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Leaving a box normalises its display the same way Enter does.
    ''' </summary>
    Private Sub txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Length.Leave, txt_Lcr.Leave, txt_LeftWidth.Leave, txt_RightWidth.Leave
        ShowTextBox(sender)
    End Sub
#End Region
#Region "radio buttons"
    Private Sub rbtn_Cantilever_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_Cantilever.CheckedChanged

        If lBuild Then Exit Sub

        If rbtn_Cantilever.Checked Then

            Lcr = 2 * L

            Select Case tabMembers(indMemberEnCours).Section.TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, _
                    enu_TypeOfProfile.Welded_Dimensions

                    If rbtn_biaxial.Checked Then
                        ' Checking yy raises rbtn_CheckedChanged, which updates the Lcr label and
                        ' repaints the sketches.
                        rbtn_yy.Checked = True
                    End If
                    rbtn_biaxial.Enabled = False

                Case Else
            End Select

        Else
            Lcr = L
            ' Going back to simple support re-enables bi-axial for every profile type.
            rbtn_biaxial.Enabled = True
        End If

        ' Writing the text raises txt_Changed, which validates the new value against 0.5·L..10·L
        ' and stores it.
        txt_Lcr.Text = GetStringInUnit(Lcr, Enum_TypeOfVariable.Length, False)

    End Sub

#End Region
#Region "Validations"

    ''' <summary>
    ''' Writes the working fields and radio choices back to the member. Every property that differs
    ''' sets lFlag, and the load sets are moved so that loads follow the bending axis. If anything
    ''' changed, the stored verification state is reset at the end so results must be recomputed.
    ''' </summary>
    Private Sub UpdateData()
        Dim lFlag As Boolean = False
        Dim lDeletedRestraint As Boolean = False
        Dim lRazRestrainedFlange As Boolean = False

        Dim Membre As cls_Member = tabMembers(indMemberEnCours)

        If Membre.Length <> L Then
            lFlag = True
            ' ModifyLength receives the old and new lengths before Length is overwritten; swapping
            ' these two lines would pass two equal values.
            Membre.ModifyLength(Membre.Length, L)
            Membre.Length = L
        End If

        ' The comparison is exact, so any difference in the stored double counts as a change.
        If Membre.BucklingLength <> Lcr Then
            lFlag = True
            Membre.BucklingLength = Lcr
        End If

        If Membre.LeftWidth <> D1 OrElse Membre.RightWidth <> D2 Then
            lFlag = True
            Membre.LeftWidth = D1
            Membre.RightWidth = D2
        End If

        If rbtn_SimplySupported.Checked Then
            If Membre.TypeOfSupport <> Enum_TypeOfSupport.SimplySupported Then
                lFlag = True
                Membre.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
            End If
        Else
            If Membre.TypeOfSupport <> Enum_TypeOfSupport.Cantilever Then
                lFlag = True
                Membre.TypeOfSupport = Enum_TypeOfSupport.Cantilever
                ' Becoming a cantilever also switches off the vibrations check.
                Membre.ECFactors.VibrationsCheck = False
            End If
        End If

        'bending axes
        If rbtn_yy.Checked Then
            If Membre.BendingAxis <> Enum_BendingAxis.yy Then
                lFlag = True
                ' Coming from bi-axial, the main lists already hold the yy loads, so only the zz
                ' set is emptied. Coming from zz, nothing is moved and the main lists are kept as
                ' they are.
                If Membre.BendingAxis = Enum_BendingAxis.BiAxial Then

                    'remise a 0 des charges zz de l'ancien sens zz pour rempli ceux dans le nouveau sens
                    For i As Integer = 0 To Membre.LoadCases.Count - 1

                        With Membre.LoadCases(i)
                            .ConcentratedLoads_zz.Clear()
                            .DistributedLoads_zz.Clear()
                            .EndMoments_zz(0) = 0
                            .EndMoments_zz(1) = 0
                            .SurfaceLoad_zz = 0
                        End With
                    Next
                End If
                Membre.BendingAxis = Enum_BendingAxis.yy
            End If
        ElseIf rbtn_zz.Checked Then

            'pour init load zz comme yy si changement
            If Membre.BendingAxis <> Enum_BendingAxis.zz Then


                lFlag = True

                ' From yy to zz, the main load lists are reused as the zz loads, with every
                ' concentrated and distributed load placed on the SupFlange point.
                If Membre.BendingAxis = Enum_BendingAxis.yy Then
                    For i As Integer = 0 To Membre.LoadCases.Count - 1

                        For j As Integer = 0 To Membre.LoadCases(i).ConcentratedLoads.Count - 1
                            Membre.LoadCases(i).ConcentratedLoads(j).LoadApplicationPoint = enu_LoadApplicationPoint.SupFlange
                        Next

                        For j As Integer = 0 To Membre.LoadCases(i).DistributedLoads.Count - 1
                            Membre.LoadCases(i).DistributedLoads(j).LoadApplicationPoint = enu_LoadApplicationPoint.SupFlange
                        Next
                    Next

                ElseIf Membre.BendingAxis = Enum_BendingAxis.BiAxial Then

                    'remise a 0 des charges yy de l'ancien sens yy pour rempli ceux dans le nouveau sens
                    For i As Integer = 0 To Membre.LoadCases.Count - 1

                        ' From bi-axial to zz, the main lists are replaced by copies of the zz
                        ' lists and the zz set is emptied, so the former yy loads are lost.
                        With Membre.LoadCases(i)
                            .ConcentratedLoads.Clear()
                            For j As Integer = 0 To .ConcentratedLoads_zz.Count - 1
                                .ConcentratedLoads.Add(New cls_ConcentratedLoads(.ConcentratedLoads_zz(j)))
                            Next
                            .ConcentratedLoads_zz.Clear()

                            .DistributedLoads.Clear()
                            For j As Integer = 0 To .DistributedLoads_zz.Count - 1
                                .DistributedLoads.Add(New cls_DistributedLoads(.DistributedLoads_zz(j)))
                            Next
                            .DistributedLoads_zz.Clear()

                            .EndMoments(0) = .EndMoments_zz(0)
                            .EndMoments(1) = .EndMoments_zz(1)
                            .EndMoments_zz(0) = 0
                            .EndMoments_zz(1) = 0

                            .SurfaceLoad = .SurfaceLoad_zz
                            .SurfaceLoad_zz = 0

                        End With
                    Next

                End If
                Membre.BendingAxis = Enum_BendingAxis.zz

            End If

        Else
            ' The bi-axial branch: continuous lateral restraints are dropped, and otherwise each
            ' restraint section is set to restrain both flanges.
            If Membre.BendingAxis <> Enum_BendingAxis.BiAxial Then

                lFlag = True

                If Membre.LateralRestraints.IsContinue Then
                    lDeletedRestraint = True
                    Membre.LateralRestraints.IsContinue = False
                End If

                'réinit des restrained flanges
                If Not lDeletedRestraint Then
                    ' The loop only edits entries and removes none, so running it backwards
                    ' changes nothing in the result.
                    For i = Membre.LateralRestraints.xSections.Count - 1 To 0 Step -1
                        If Membre.LateralRestraints.xSections(i).RestrainedFlanges <> enu_RestrainedFlanges.Both Then
                            lRazRestrainedFlange = True
                            Membre.LateralRestraints.xSections(i).RestrainedFlanges = enu_RestrainedFlanges.Both
                        End If
                    Next
                End If

                ' When a continuous restraint was dropped and no discrete sections remain, a fresh
                ' restraint object for the current length replaces it.
                If lDeletedRestraint AndAlso Membre.LateralRestraints.xSections.Count = 0 Then
                    Membre.LateralRestraints = New cls_LateralRestraints(Membre.Length)
                End If

                ' A single information message covers both restraint changes.
                If lDeletedRestraint OrElse lRazRestrainedFlange Then
                    MsgBox(Mots(Enum_Mots.ModifyRestraint), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Me.Text)
                End If

                'init load des charges yy comme zz si changement
                If Membre.BendingAxis = Enum_BendingAxis.zz Then
                    'remise a 0 des charges yy de l'ancien sens zz pour rempli ceux dans le nouveau sens
                    For i As Integer = 0 To Membre.LoadCases.Count - 1

                        ' Coming from zz, the main lists (which hold the zz loads) are copied into
                        ' the zz set, and the yy loads start empty. Coming from yy, the main lists
                        ' stay as the yy loads and the zz set is left untouched.
                        With Membre.LoadCases(i)
                            .ConcentratedLoads_zz.Clear()
                            For j As Integer = 0 To .ConcentratedLoads.Count - 1
                                .ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(.ConcentratedLoads(j)))
                            Next
                            .ConcentratedLoads.Clear()

                            .DistributedLoads_zz.Clear()
                            For j As Integer = 0 To .DistributedLoads.Count - 1
                                .DistributedLoads_zz.Add(New cls_DistributedLoads(.DistributedLoads(j)))
                            Next
                            .DistributedLoads.Clear()

                            .EndMoments_zz(0) = .EndMoments(0)
                            .EndMoments_zz(1) = .EndMoments(1)
                            .EndMoments(0) = 0
                            .EndMoments(1) = 0

                            .SurfaceLoad_zz = .SurfaceLoad
                            .SurfaceLoad = 0

                        End With
                    Next
                End If
                Membre.BendingAxis = Enum_BendingAxis.BiAxial
            End If

        End If

        'categorie
        If rbtn_Vertical.Checked Then
            If Membre.Orientation <> Enum_Orientation.Vertical Then
                lFlag = True
                Membre.Orientation = Enum_Orientation.Vertical
            End If
        Else
            If Membre.Orientation <> Enum_Orientation.Horizontal Then
                lFlag = True
                Membre.Orientation = Enum_Orientation.Horizontal
                'enleve EF si existe
                Membre.Fire.ElementPosition = Enum_ElementPosition.Other
            End If
        End If

        ' Any change marks the member modified, clears indNDCProfile, marks every selected profile
        ' NoVerified and flags the composite section for recalculation.
        If lFlag Then
            Membre.IsModified()

            Membre.indNDCProfile = -1

            For i = 0 To Membre.SelectedProfiles.Count - 1
                Membre.SelectedProfiles.Item(i).VerifiedState = Enum_VerifiedState.NoVerified
            Next
            Membre.CompositeSection.lCalculated = False

        End If

        Membre = Nothing

    End Sub
    ''' <summary>
    ''' The member changes only here; closing the form any other way leaves the working fields
    ''' unused.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        UpdateData()
        Me.Close()

    End Sub
    ''' <summary>
    ''' Only yy and zz are wired. Checking bi-axial unchecks one of them, whose event then sets the
    ''' "Lcr,y =" label.
    ''' </summary>
    Private Sub rbtn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_yy.CheckedChanged, _
        rbtn_zz.CheckedChanged
        If lBuild Then Exit Sub

        If rbtn_zz.Checked Then
            lbl_Lcr.Text = "Lcr,z ="
        Else
            lbl_Lcr.Text = "Lcr,y ="
        End If

        ' Invalidate(True) also repaints child controls, so the picture boxes inside these panels
        ' redraw with the new rotation.
        panel_BendingAxes.Invalidate(True)
        panel_3I.Invalidate(True)
    End Sub
#End Region
#Region "picture panel 3I"

    ''' <summary>
    ''' Draws the current member's section in pic. It chooses a model window from the section size
    ''' plus a margin, fills any concrete in light gray according to the element type, draws the
    ''' steel over it with MyBrush, and then adds dashed centre lines.
    ''' </summary>
    Private Sub DrawI(ByVal pic As PictureBox, ByVal MyGr As Graphics, ByVal MyBrush As Brush)

        Dim MyPen As Pen

        Dim delt As Single, gauche As Single, droite As Single, bas As Single, haut As Single
        Dim Hpic As Single = pic.Height
        Dim Lpic As Single = pic.Width
        Dim rext As Double
        Dim Membre As cls_Member = tabMembers(indMemberEnCours)

        Select Case Membre.Section.TypeOfProfile

            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, _
                enu_TypeOfProfile.Welded_Dimensions

                ' The margin is 1.5 × Tf above and below. With Ht = 300, Tf = 10 and Bf = 200, the
                ' window spans x from -100 to 100 (width 200) and y from -165 to 165 (height 330).
                delt = 1.5 * Membre.Section.Tf
                gauche = CSng(Membre.Section.Bf / 2)
                droite = -gauche
                bas = CSng(-Membre.Section.Ht / 2 - delt)
                haut = CSng(Membre.Section.Ht / 2 + delt)

                MyParAff = GetParametresAffichage(droite, bas, gauche - droite, haut - bas, Lpic, Hpic)

                Select Case Membre.ElementType

                    Case Enum_ElementTypes.PartiallyEncased
                        ' The concrete fills the Bf × Ht rectangle between the flanges.
                        AddRectanglePlein(MyGr, Color.LightGray, -Membre.Section.Bf / 2, -Membre.Section.Ht / 2, Membre.Section.Bf / 2, Membre.Section.Ht / 2, _
                                            MyParAff, True)
                    Case Enum_ElementTypes.FullyEncased
                        ' Full encasement enlarges the rectangle by Tf on each side.
                        AddRectanglePlein(MyGr, Color.LightGray, -Membre.Section.Bf / 2 - Membre.Section.Tf, -Membre.Section.Ht / 2 - Membre.Section.Tf, Membre.Section.Bf / 2 + Membre.Section.Tf, Membre.Section.Ht / 2 + Membre.Section.Tf, _
                                            MyParAff, True)
                    Case Enum_ElementTypes.Circular_I

                        ' rext is the full diagonal of the Bf × Ht rectangle, used as a radius: Bf
                        ' = 200 and Ht = 300 give about 360.6.
                        rext = Math.Sqrt(Membre.Section.Bf ^ 2 + Membre.Section.Ht ^ 2)
                        AddCerclePlein(MyGr, Brushes.LightGray, 0, 0, rext + Membre.Section.Tf, _
                                                              MyParAff, True)
                    Case Enum_ElementTypes.CHS_I
                        rext = Math.Sqrt(Membre.Section.Bf ^ 2 + Membre.Section.Ht ^ 2)
                        ' Two concentric light-gray discs are drawn, with the larger one painted
                        ' first.
                        AddCerclePlein(MyGr, Brushes.LightGray, 0, 0, rext + 2 * Membre.Section.Tf, _
                                                              MyParAff, True)
                        AddCerclePlein(MyGr, Brushes.LightGray, 0, 0, rext + Membre.Section.Tf, _
                                                                 MyParAff, True)

                End Select

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions

                ' Tubes use a margin of 1.5 × t around Dext; only encased element types get a
                ' concrete fill.
                delt = 1.5 * Membre.Section.t
                gauche = CSng(Membre.Section.Dext / 2)
                droite = -gauche
                bas = CSng(-Membre.Section.Dext / 2 - delt)
                haut = CSng(Membre.Section.Dext / 2 + delt)

                MyParAff = GetParametresAffichage(droite, bas, gauche - droite, haut - bas, Lpic, Hpic)

                Select Case Membre.ElementType

                    Case Enum_ElementTypes.PartiallyEncased

                        AddRectanglePlein(MyGr, Color.LightGray, -Membre.Section.Dext / 2, -Membre.Section.Dext / 2, Membre.Section.Dext / 2, Membre.Section.Dext / 2, _
                                           MyParAff, True)
                    Case Enum_ElementTypes.FullyEncased

                        AddRectanglePlein(MyGr, Color.LightGray, -Membre.Section.Dext / 2 - Membre.Section.t, -Membre.Section.Dext / 2 - Membre.Section.t, Membre.Section.Dext / 2 + Membre.Section.t, Membre.Section.Dext / 2 + Membre.Section.t, _
                                           MyParAff, True)
                End Select


            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions

                ' Rectangular and square hollow sections use width B and height H_HS with a margin
                ' of 1.5 × t.
                delt = 1.5 * Membre.Section.t
                gauche = CSng(Membre.Section.B / 2)
                droite = -gauche
                bas = CSng(-Membre.Section.H_HS / 2 - delt)
                haut = CSng(Membre.Section.H_HS / 2 + delt)

                MyParAff = GetParametresAffichage(droite, bas, gauche - droite, haut - bas, Lpic, Hpic)

                Select Case Membre.ElementType

                    Case Enum_ElementTypes.PartiallyEncased

                        AddRectanglePlein(MyGr, Color.LightGray, -Membre.Section.B / 2, -Membre.Section.H_HS / 2,
                                            Membre.Section.B / 2, Membre.Section.H_HS / 2, _
                                            MyParAff, True)

                    Case Enum_ElementTypes.FullyEncased

                        AddRectanglePlein(MyGr, Color.LightGray, -Membre.Section.B / 2 - Membre.Section.t, -Membre.Section.H_HS / 2 - Membre.Section.t, _
                                            Membre.Section.B / 2 + Membre.Section.t, Membre.Section.H_HS / 2 + Membre.Section.t, _
                                            MyParAff, True)
                End Select

        End Select

        ' The steel is drawn last so it appears over the concrete fill.
        Membre.Section.DrawSectionNue(MyGr, MyBrush, MyParAff, True)

        Membre = Nothing

        MyPen = New Pen(Color.Black)
        MyPen.DashStyle = Drawing2D.DashStyle.Dash
        ' The centre lines are in pixel coordinates through the middle of the box, so any rotation
        ' applied by the caller turns them too.
        MyGr.DrawLine(MyPen, 0, Hpic / 2, Lpic, Hpic / 2)
        MyGr.DrawLine(MyPen, Lpic / 2, 0, Lpic / 2, Hpic)

        MyPen.Dispose()

    End Sub

    ''' <summary>
    ''' For zz, the drawing is rotated 90° about the origin, which maps (x, y) to (-y, x). The
    ''' Append translation then moves it 70 px right after the rotation. That shift is fixed and
    ''' does not depend on the box width.
    ''' </summary>
    Private Sub pic_BendingAxes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_BendingAxes.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing2D.MatrixOrder.Append)
        End If

        DrawI(pic_BendingAxes, e.Graphics, Brushes.Gray)

    End Sub

    ''' <summary>
    ''' Writes the axis letters: the bending axis goes at the left and right edges, the other axis
    ''' at the top and bottom. They swap for zz so they match the rotated section.
    ''' </summary>
    Private Sub panel_BendingAxes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel_BendingAxes.Paint

        Dim Hpic As Single = panel_BendingAxes.Height
        Dim Lpic As Single = panel_BendingAxes.Width
        Dim MyBrush As SolidBrush
        Dim str As String
        Dim strinv As String

        MyBrush = New SolidBrush(Color.Black)


        str = "y"
        strinv = "z"
        If rbtn_zz.Checked Then
            str = "z"
            strinv = "y"
        End If

        'axe y
        e.Graphics.DrawString(str, MyFontNormal, MyBrush, 8, Hpic / 2)
        e.Graphics.DrawString(str, MyFontNormal, MyBrush, Lpic - 16, Hpic / 2)
        'axe z
        e.Graphics.DrawString(strinv, MyFontNormal, MyBrush, Lpic / 2, 2)
        e.Graphics.DrawString(strinv, MyFontNormal, MyBrush, Lpic / 2, Hpic - 18)


        MyBrush.Dispose()

    End Sub
    ''' <summary>
    ''' Same rotation rule as pic_BendingAxes so that all sketches turn together.
    ''' </summary>
    Private Sub pic_Left_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Left.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_Left, e.Graphics, Brushes.Gray)

    End Sub
    Private Sub pic_Right_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Right.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_Right, e.Graphics, Brushes.Gray)

    End Sub
    ''' <summary>
    ''' The centre section is drawn in red and the two side sections in gray.
    ''' </summary>
    Private Sub pic_Center_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Center.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_Center, e.Graphics, Brushes.Red)

    End Sub

    Private Sub panel_3I_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel_3I.Paint

        Dim MyBrush As SolidBrush
        MyBrush = New SolidBrush(Color.Blue)

        e.Graphics.DrawLine(Pens.Black, CSng(pic_Left.Left + (pic_Left.Width / 2)), (pic_Left.Top + pic_Left.Height + 15), _
                                CSng(pic_Right.Left + (pic_Right.Width / 2)), (pic_Right.Top + pic_Left.Height + 15))

        e.Graphics.DrawLine(Pens.Black, CSng(pic_Left.Left + (pic_Left.Width / 2)), (pic_Left.Top + pic_Left.Height + 10), _
                            CSng(pic_Left.Left + (pic_Left.Width / 2)), (pic_Left.Top + pic_Left.Height + 20))

        e.Graphics.DrawLine(Pens.Black, CSng(pic_Center.Left + (pic_Center.Width / 2)), (pic_Left.Top + pic_Center.Height + 10), _
                            CSng(pic_Center.Left + (pic_Center.Width / 2)), (pic_Center.Top + pic_Center.Height + 20))

        e.Graphics.DrawLine(Pens.Black, CSng(pic_Right.Left + (pic_Right.Width / 2)), (pic_Left.Top + pic_Right.Height + 10), _
                            CSng(pic_Right.Left + (pic_Right.Width / 2)), (pic_Right.Top + pic_Right.Height + 20))


        e.Graphics.DrawString("D1", MyFontNormal, MyBrush, CSng(pic_Center.Left - 10), (pic_Center.Top + pic_Center.Height))
        e.Graphics.DrawString("D2", MyFontNormal, MyBrush, CSng(pic_Center.Left + pic_Center.Width - 10), (pic_Center.Top + pic_Center.Height))

        MyBrush.Dispose()
    End Sub

#End Region

End Class
