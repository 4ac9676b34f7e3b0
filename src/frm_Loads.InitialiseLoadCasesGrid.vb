Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every caption from the "#FRMLOADS" block of the language file, read into a key/value
    ''' dictionary. Unit captions are built from tabLengthUnits and tabForceUnits at the current
    ''' unit indices. Load calls this before TransfertDonnéesLoadCase, because that method uses
    ''' txt_PermanentLoads, which is set here.
    ''' </summary>
    Private Sub GestionLangue()
        Dim Dlg As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMLOADS")
        Dim BlocLOADS As New Dictionary(Of String, String)
        Dlg.CreationBloc(BlocLOADS)
        Dim DlgError As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        ' The error block is read before the Try so that the Catch can use its "LANGUAGE" entry.
        DlgError.CreationBloc(Me.BlocError)
        ' A missing key makes the dictionary indexer throw. Every assignment after that key is
        ' skipped, so those controls keep their designer text, and a single message is shown.
        Try
            Me.Text = BlocLOADS("TITLE")
            btn_OK.Text = BlocLOADS("BTNOK")
            btn_Cancel.Text = BlocLOADS("BTNCANCEL")

            grp_LoadCases.Text = BlocLOADS("GRPLOADCASES")
            lbl_LoadCases_Cases.Text = BlocLOADS("GRPLOADCASESCASES")
            ' These two captions are kept as strings, not control text. Case 0 gets the
            ' permanent-loads text as its description, and each added case gets the live-loads
            ' text.
            Me.txt_PermanentLoads = BlocLOADS("PERMANENTLOADS")
            Me.txt_LiveLoads = BlocLOADS("LIVELOADS")
            lbl_LoadCases_Notation.Text = BlocLOADS("GRPLOADCASESNOTATION")
            lbl_LoadCases_Name.Text = BlocLOADS("GRPLOADCASESNAME")
            btn_LoadCases_Add.Text = BlocLOADS("BTNADD")
            btn_LoadCases_Remove.Text = BlocLOADS("BTNREMOVE")
            chk_Weight.Text = BlocLOADS("WEIGHT")

            grp_ConcentratedForces.Text = BlocLOADS("GRPCONCENTRATEDFORCES")
            ConcentratedLoadsText = BlocLOADS("CONCENTRATEDLOAD")
            ' For example, a length unit "m" gives "x (m)". The same pattern labels the zz group
            ' below.
            lbl_ConcentatedForces_x.Text = "x (" & tabLengthUnits(indLengthUnit) & ")"
            lbl_ConcentatedForces_F.Text = "F (" & tabForceUnits(indForceUnit) & ")"
            lbl_ConcentatedForces_z.Text = BlocLOADS("POSITION")
            btn_ConcentatedForces_Add.Text = BlocLOADS("BTNADD")
            btn_ConcentratedForces_Remove.Text = BlocLOADS("BTNREMOVE")
            grp_ConcentratedForces_zz.Text = BlocLOADS("GRPCONCENTRATEDFORCES")
            lbl_ConcentatedForces_zz_x.Text = "x (" & tabLengthUnits(indLengthUnit) & ")"
            lbl_ConcentatedForces_zz_F.Text = "F (" & tabForceUnits(indForceUnit) & ")"
            btn_ConcentatedForces_zz_Add.Text = BlocLOADS("BTNADD")
            btn_ConcentratedForces_zz_Remove.Text = BlocLOADS("BTNREMOVE")

            grp_AxialForce.Text = BlocLOADS("GRPAXIALFORCE")
            lbl_AxialForce_Unit.Text = tabForceUnits(indForceUnit)

            grp_EndMoments.Text = BlocLOADS("GRPENDMOMENTS")
            ' Moments use force "." length, for example "kN.m". Both ends and both axes use the
            ' same unit.
            lbl_EndMoments_LeftUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            lbl_EndMoments_RightUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            ' Horizontal members name their ends left/right; any other orientation names them
            ' bottom/top. The zz group below repeats the same test.
            If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                lbl_EndMoments_Left.Text = BlocLOADS("LEFTEND")
                lbl_EndMoments_Right.Text = BlocLOADS("RIGHTEND")
            Else
                lbl_EndMoments_Left.Text = BlocLOADS("BOTTOM")
                lbl_EndMoments_Right.Text = BlocLOADS("TOP")
            End If
            grp_EndMoments_zz.Text = BlocLOADS("GRPENDMOMENTS")
            lbl_EndMoments_zz_LeftUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            lbl_EndMoments_zz_RightUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                lbl_EndMoments_zz_Left.Text = BlocLOADS("LEFTEND")
                lbl_EndMoments_zz_Right.Text = BlocLOADS("RIGHTEND")
            Else
                lbl_EndMoments_zz_Left.Text = BlocLOADS("BOTTOM")
                lbl_EndMoments_zz_Right.Text = BlocLOADS("TOP")
            End If

            grp_SurfaceLoad.Text = BlocLOADS("GRPSURFACELOAD")
            lbl_SurfaceLoad_Width.Text = BlocLOADS("GRPSURFACELOADWIDTH")
            lbl_SurfaceLoad_WidthUnit.Text = tabLengthUnits(indLengthUnit)
            lbl_SurfaceLoad_Load.Text = BlocLOADS("GRPSURFACELOADLOAD")
            ' Surface loads use force per square length, written with a plain "2", for example
            ' "kN/m2".
            lbl_SurfaceLoad_LoadUnit.Text = tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & "2"
            grp_SurfaceLoad_zz.Text = BlocLOADS("GRPSURFACELOAD")
            lbl_SurfaceLoad_zz_Width.Text = BlocLOADS("GRPSURFACELOADWIDTH")
            lbl_SurfaceLoad_zz_WidthUnit.Text = tabLengthUnits(indLengthUnit)
            lbl_SurfaceLoad_zz_Load.Text = BlocLOADS("GRPSURFACELOADLOAD")
            lbl_SurfaceLoad_zz_LoadUnit.Text = tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & "2"

            grp_DistributedForces.Text = BlocLOADS("GRPDISTRIBUTEDFORCES")
            DistributedLoadsText = BlocLOADS("DISTRIBUTEDLOAD")
            lbl_DistributedForces_x1.Text = "x1 (" & tabLengthUnits(indLengthUnit) & ")"
            ' Distributed intensities use force per length, for example "q1 (kN/m)", for both
            ' start and end values.
            lbl_DistributedForces_q1.Text = "q1 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"
            lbl_DistributedForces_x2.Text = "x2 (" & tabLengthUnits(indLengthUnit) & ")"
            lbl_DistributedForces_q2.Text = "q2 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"
            lbl_DistributedForces_z.Text = BlocLOADS("POSITION")
            btn_DistributedForces_Add.Text = BlocLOADS("BTNADD")
            btn_DistributedForces_Remove.Text = BlocLOADS("BTNREMOVE")
            grp_DistributedForces_zz.Text = BlocLOADS("GRPDISTRIBUTEDFORCES")
            lbl_DistributedForces_zz_x1.Text = "x1 (" & tabLengthUnits(indLengthUnit) & ")"
            lbl_DistributedForces_zz_q1.Text = "q1 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"
            lbl_DistributedForces_zz_x2.Text = "x2 (" & tabLengthUnits(indLengthUnit) & ")"
            lbl_DistributedForces_zz_q2.Text = "q2 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"
            btn_DistributedForces_zz_Add.Text = BlocLOADS("BTNADD")
            btn_DistributedForces_zz_Remove.Text = BlocLOADS("BTNREMOVE")

            lbl_Mmax_Unit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            ' Each extreme-value position reads as the "AT" word followed by " x =", with the
            ' length unit shown separately.
            lbl_Mmax_position.Text = BlocLOADS("AT") & " x ="
            lbl_Mmax_Position_Unit.Text = tabLengthUnits(indLengthUnit)
            lbl_Mmin_Unit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            lbl_Mmin_position.Text = BlocLOADS("AT") & " x ="
            lbl_Mmin_Position_Unit.Text = tabLengthUnits(indLengthUnit)
            lbl_Vmax_Unit.Text = tabForceUnits(indForceUnit)
            lbl_Vmax_position.Text = BlocLOADS("AT") & " x ="
            lbl_Vmax_Position_Unit.Text = tabLengthUnits(indLengthUnit)
            lbl_Vmin_Unit.Text = tabForceUnits(indForceUnit)
            lbl_Vmin_position.Text = BlocLOADS("AT") & " x ="
            lbl_Vmin_Position_Unit.Text = tabLengthUnits(indLengthUnit)

            ' Like the message texts below, this is kept in a field and not put on any control
            ' here.
            MultipleSelectionTitle = BlocLOADS("MULTIPLESELECTION")

            ' The Inactive buttons carry the "enable" tooltip and the Active ones the "disable"
            ' tooltip. This pairing matches InitialiseWindow, which shows only the Inactive
            ' buttons at start.
            btn_BendingMoment_Inactive.ToolTipText = BlocLOADS("ENABLEDIAGRAM") & " " & BlocLOADS("DIAGRAMMOMENT")
            btn_ShearForce_Inactive.ToolTipText = BlocLOADS("ENABLEDIAGRAM") & " " & BlocLOADS("DIAGRAMSHEAR")
            btn_BendingMoment_Active.ToolTipText = BlocLOADS("DISABLEDIAGRAM") & " " & BlocLOADS("DIAGRAMMOMENT")
            btn_ShearForce_Active.ToolTipText = BlocLOADS("DISABLEDIAGRAM") & " " & BlocLOADS("DIAGRAMSHEAR")

            MessageRemoveText = BlocLOADS("MESSAGEREMOVE")
            LoadCaseText = BlocLOADS("LOADCASE")
            MessageNoForce = BlocLOADS("NOFORCE")
            msg_Continu = BlocLOADS("CONTINUE")
            str_Top = BlocLOADS("TOP")
            str_Bottom = BlocLOADS("BOTTOM")
            str_PTop = BlocLOADS("PTOP")
            str_PG = BlocLOADS("PCENTRE")
            str_PBottom = BlocLOADS("PBOTTOM")
        Catch ex As Exception
            MsgBox(BlocError("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try
        ' All values have already been copied into controls or fields, so the dictionary is no
        ' longer needed.
        BlocLOADS.Clear()
    End Sub

    ''' <summary>
    ''' Sets the startup visibility and layout from MyMember and the current member. MyMember must
    ''' already exist, which is why Load calls TransfertDonnéesLoadCase first.
    ''' </summary>
    Private Sub InitialiseWindow()
        hlp_Loads.HelpNamespace = FileMEMBER.Help
        btn_BendingMoment_Inactive.Visible = True
        btn_BendingMoment_Active.Visible = False
        btn_ShearForce_Inactive.Visible = True
        btn_ShearForce_Active.Visible = False
        ' Both diagram toggles start in the "off" state and no mouse interaction is in progress.
        MouseEvens = Enum_MouseEvens.Null
        ' A cantilever has no left end moment, so that input is hidden on both axes.
        ' InitialiseLoadCases also sets EndMoments(0) to zero for every case.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
            lbl_EndMoments_Left.Visible = False
            txt_EndMoments_Left.Visible = False
            lbl_EndMoments_LeftUnit.Visible = False
            ' The right-end controls move up by half a text box height to fill the gap; a height
            ' of 20 moves them up 10. The Double result is converted back to an integer Top.
            lbl_EndMoments_Right.Top -= txt_EndMoments_Right.Height / 2
            txt_EndMoments_Right.Top -= txt_EndMoments_Right.Height / 2
            lbl_EndMoments_RightUnit.Top -= txt_EndMoments_Right.Height / 2
            lbl_EndMoments_zz_Left.Visible = False
            txt_EndMoments_zz_Left.Visible = False
            lbl_EndMoments_zz_LeftUnit.Visible = False
            lbl_EndMoments_zz_Right.Top -= txt_EndMoments_zz_Right.Height / 2
            txt_EndMoments_zz_Right.Top -= txt_EndMoments_zz_Right.Height / 2
            lbl_EndMoments_zz_RightUnit.Top -= txt_EndMoments_zz_Right.Height / 2
        End If

        ' The default surface-load width is the mean of the left and right widths; widths 3 and 5
        ' give 4. It is formatted in the current length unit for both axes.
        txt_SurfaceLoad_Width.Text = GetStringInUnit((MyMember.LeftWidth + MyMember.RightWidth) / 2, Enum_TypeOfVariable.Length, False)
        txt_SurfaceLoad_zz_Width.Text = GetStringInUnit((MyMember.LeftWidth + MyMember.RightWidth) / 2, Enum_TypeOfVariable.Length, False)
        chk_Weight.Checked = MyMember.WeightIsTakenIntoAccount
        ' WidthAttract is one sixth of the section's Ht, so an Ht of 300 gives 50.
        WidthAttract = MyMember.Section.Ht / 6
        ' A steel member bent about a single axis keeps only the first tab, renamed "y-y" or "z-z"
        ' to match that axis. Non-steel and biaxial steel members keep both tabs.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            If tabMembers(indMemberEnCours).BendingAxis <> Enum_BendingAxis.BiAxial Then
                tab_BendingAxis.TabPages.Remove(tab_zz)
                Select Case tabMembers(indMemberEnCours).BendingAxis
                    Case Enum_BendingAxis.yy
                        tab_yy.Text = "y-y"
                    Case Else
                        tab_yy.Text = "z-z"
                End Select
            End If
        End If
        ' The position labels show only for steel members not bent about zz; for every other
        ' element type they are hidden.
        lbl_ConcentatedForces_z.Visible = tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso tabMembers(indMemberEnCours).BendingAxis <> Enum_BendingAxis.zz
        lbl_DistributedForces_z.Visible = tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso tabMembers(indMemberEnCours).BendingAxis <> Enum_BendingAxis.zz
    End Sub

    ''' <summary>
    ''' lBuild is True only while the form is being built. The order matters: captions first, then
    ''' the working copy, then the layout that reads it, then the grids, and last the internal
    ''' forces.
    ''' </summary>
    Private Sub frm_Loads_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lBuild = True
        GestionLangue()
        TransfertDonnéesLoadCase()
        InitialiseWindow()
        InitialiseLoadCases()
        UpdateInternalForces()
        ' The form is never taller than the screen's working area, though it can be shorter.
        Me.Height = Math.Min(Me.Height, Windows.Forms.SystemInformation.WorkingArea.Height)
        lBuild = False
    End Sub

#Region "LOAD CASES"
    ''' <summary>
    ''' FormClosed fires for every way of closing, so the main window's notification runs after both
    ''' OK and Cancel.
    ''' </summary>
    Private Sub frm_Loads_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frm_MAIN.AboveStatusbar_LoadCases_Changed()
    End Sub

    Private Sub TransfertDonnéesLoadCase()
        MyMember = New cls_Member(tabMembers(indMemberEnCours))     'Permet de travailler sur un élément tampon

        ' On the working copy, case 0 always gets the localized permanent-loads description,
        ' whatever the stored member held.
        MyMember.LoadCases(0).Description = Me.txt_PermanentLoads
        indLoadCaseEnCours = MyMember.indLoadCaseEnCours
        nbLoadCases = MyMember.nbLoadCases
    End Sub

    ''' <summary>
    ''' A steel member bent about zz has only one tab, at index 0, so zz is returned directly.
    ''' Otherwise the selected tab index is converted straight to the enum, so the tab order must
    ''' follow the enum's numbering.
    ''' </summary>
    Private Function ShowBendingAxis() As Enum_BendingAxis
        If MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz Then
            ShowBendingAxis = Enum_BendingAxis.zz
        Else
            ShowBendingAxis = tab_BendingAxis.SelectedIndex
        End If
    End Function

    ''' <summary>
    ''' Row 0 of the table is the header, so case n is on row n+1. Case 2 highlights the column-0
    ''' label on row 3. A value of -1 means nothing is selected and nothing is changed.
    ''' </summary>
    Private Sub ActiveCase(ByVal tpanel As TableLayoutPanel, ByVal LoadCase As Integer)
        If LoadCase > -1 Then
            tpanel.GetControlFromPosition(0, LoadCase + 1).BackColor = Color.OrangeRed
        End If
    End Sub

    ''' <summary>
    ''' LoadCase is ByRef so the caller's index becomes -1 once its highlight is removed. Calling
    ''' again with -1 does nothing.
    ''' </summary>
    Private Sub DesactiveCase(ByVal tpanel As TableLayoutPanel, ByRef LoadCase As Integer)
        If LoadCase > -1 Then
            tpanel.GetControlFromPosition(0, LoadCase + 1).BackColor = SystemColors.ControlLight
            LoadCase = -1
        End If
    End Sub

    ''' <summary>
    ''' Both axes share indConcentratedEnCours and indDistributedEnCours. The selection in the
    ''' hidden axis's tables is therefore cleared so the index never points into a table that is not
    ''' shown; then the forces of the shown axis are recomputed and the drawing is repainted.
    ''' </summary>
    Private Sub tab_BendingAxis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab_BendingAxis.SelectedIndexChanged
        If tab_BendingAxis.SelectedIndex = 0 Then
            DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
        Else
            DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)
        End If
        UpdateInternalForces()
        pic_Loads.Invalidate()
    End Sub
    ''' <summary>
    ''' Builds one row per case (row ind holds case ind-1). indLoadCaseEnCours is set to 0 while
    ''' rows are built and then restored. Only the first row is read-only.
    ''' </summary>
    Private Sub InitialiseLoadCases()
        Dim indLoadCaseTemp As Integer = indLoadCaseEnCours
        indLoadCaseEnCours = 0
        For ind = 1 To MyMember.LoadCases.Count
            If ind = 1 Then
                AddLoadCaseIintoLoadCasesTPanel(ind, True)
            Else
                AddLoadCaseIintoLoadCasesTPanel(ind, False)
            End If
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
                ' The left end moment input is hidden for cantilevers, so any stored left moment
                ' is zeroed on every case.
                MyMember.LoadCases(ind - 1).EndMoments(0) = 0
            End If
        Next
        indLoadCaseEnCours = indLoadCaseTemp
        ActiveCase(tpanel_LoadCases, indLoadCaseEnCours)
        ' At most four cases can exist, and at least one must remain.
        btn_LoadCases_Add.Enabled = MyMember.LoadCases.Count < 4
        btn_LoadCases_Remove.Enabled = indLoadCaseEnCours > 0
        chk_Weight.Visible = indLoadCaseEnCours = 0

        InitialiseConcentratedLoads()
        InitialiseDistributedLoads()
        InitialiseOthers()
        InitialiseConcentratedLoads_zz()
        InitialiseDistributedLoads_zz()

        ' The notation box of the selected case gets focus, which also runs tpanel_LoadCases_Click
        ' through its GotFocus handler.
        tpanel_LoadCases.GetControlFromPosition(1, indLoadCaseEnCours + 1).Focus()
    End Sub

    ''' <summary>
    ''' If the cell already holds a control, only its text changes and its handlers and read-only
    ''' state stay as they were. Otherwise a text box is created: column 1 (notation) takes up to 3
    ''' characters, column 2 (description) up to 25, and columns 3 and above hold the psi factors
    ''' with change and lost-focus handlers.
    ''' </summary>
    Private Sub Add_TextBox_LoadCases(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short, ByVal IsReadOnly As Boolean)
        Dim ctrl As Control = tpanel_LoadCases.GetControlFromPosition(indColumn, indRow)
        If IsNothing(ctrl) Then
            Dim pad As New Padding
            pad.All = 0
            Dim txtBox As New TextBox
            txtBox.Text = txt
            txtBox.TextAlign = HorizontalAlignment.Center
            txtBox.Dock = DockStyle.Fill
            txtBox.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            If IsReadOnly Then
                txtBox.BackColor = SystemColors.Control
            Else
                txtBox.BackColor = SystemColors.Window
            End If
            txtBox.Margin = pad
            txtBox.ReadOnly = IsReadOnly
            ' Read-only boxes are grey and skipped by the Tab key.
            txtBox.TabStop = Not (IsReadOnly)
            Select Case indColumn
                Case 1
                    txtBox.MaxLength = 3
                Case 2
                    txtBox.MaxLength = 25
            End Select
            AddHandler txtBox.Click, AddressOf tpanel_LoadCases_Click
            AddHandler txtBox.GotFocus, AddressOf tpanel_LoadCases_Click
            Select Case indColumn
                Case 1
                    AddHandler txtBox.TextChanged, AddressOf GestionNotationChanged
                Case 2
                    AddHandler txtBox.TextChanged, AddressOf GestionDescriptionChanged
                Case Is > 2
                    AddHandler txtBox.TextChanged, AddressOf GestionPsiChanged
                    AddHandler txtBox.LostFocus, AddressOf GestionPsiLostFocus
            End Select
            AddHandler txtBox.KeyPress, AddressOf tpanel_LoadCases_KeyPress
            tpanel_LoadCases.Controls.Add(txtBox, indColumn, indRow)
        Else
            ctrl.Text = txt
        End If
    End Sub

    ''' <summary>
    ''' Column 0 holds the case number label. Reusing a label also resets its colour to
    ''' ControlLight, so it removes any selection highlight.
    ''' </summary>
    Private Sub Add_Label_LoadCases(ByVal txt As String, ByVal indColumn As Short, ByVal indRow As Short)
        Dim ctrl As Control = tpanel_LoadCases.GetControlFromPosition(indColumn, indRow)
        If IsNothing(ctrl) Then
            Dim pad As New Padding
            pad.All = 0
            Dim lblCase As New Label
            lblCase.Text = txt
            lblCase.TextAlign = ContentAlignment.MiddleCenter
            lblCase.Dock = DockStyle.Fill
            lblCase.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            lblCase.BackColor = SystemColors.ControlLight
            lblCase.Margin = pad
            AddHandler lblCase.Click, AddressOf tpanel_LoadCases_Click
            tpanel_LoadCases.Controls.Add(lblCase, indColumn, indRow)
        Else
            ctrl.Text = txt
            ctrl.BackColor = SystemColors.ControlLight
        End If
    End Sub

    Private Sub AddLoadCaseIintoLoadCasesTPanel(ByVal indRow As Integer, ByVal IsReadOnly As Boolean)
        ' The Integer row number becomes the label text, so row 2 shows "2".
        Add_Label_LoadCases(indRow, 0, indRow)
        Add_TextBox_LoadCases(MyMember.LoadCases(indRow - 1).Notation, 1, indRow, IsReadOnly)
        PrepareErreurTextBox(err_LoadCases, tpanel_LoadCases.GetControlFromPosition(1, indRow), False)
        Add_TextBox_LoadCases(MyMember.LoadCases(indRow - 1).Description, 2, indRow, IsReadOnly)
        ' Every row except a read-only first row shows its three psi factors as "0.00", for
        ' example 0.7 as "0.70". The read-only first row gets blank read-only psi boxes instead.
        If (Not (IsReadOnly) Or indRow > 1) Then
            Add_TextBox_LoadCases(Format(MyMember.LoadCases(indRow - 1).Psi0, "0.00"), 3, indRow, IsReadOnly)
            Add_TextBox_LoadCases(Format(MyMember.LoadCases(indRow - 1).Psi1, "0.00"), 4, indRow, IsReadOnly)
            Add_TextBox_LoadCases(Format(MyMember.LoadCases(indRow - 1).Psi2, "0.00"), 5, indRow, IsReadOnly)
        ElseIf (IsReadOnly = True) Then
            Add_TextBox_LoadCases("", 3, indRow, True)
            Add_TextBox_LoadCases("", 4, indRow, True)
            Add_TextBox_LoadCases("", 5, indRow, True)
        End If
    End Sub

    ''' <summary>
    ''' The new notation is "Q" followed by n. n starts at the increased case count minus one and
    ''' rises until no existing case uses it. With notations Q1 and Q3 among three cases, the count
    ''' becomes 4, "Q3" is taken, and "Q4" is used. Each rise rescans every case.
    ''' </summary>
    Private Sub btn_LoadCases_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LoadCases_Add.Click

        nbLoadCases += 1
        Dim indnewCase As Integer
        Dim passOnceAgain As Boolean = True
        indnewCase = nbLoadCases - 1
        While passOnceAgain
            passOnceAgain = False
            For indTabCases = 0 To MyMember.LoadCases.Count - 1
                If ("Q" & indnewCase = MyMember.LoadCases(indTabCases).Notation) Then
                    passOnceAgain = True
                End If
            Next
            If passOnceAgain Then
                indnewCase += 1
            End If
        End While
        Dim LoadCase As New cls_LoadCase("Q" & indnewCase, txt_LiveLoads)
        MyMember.LoadCases.Add(LoadCase)
        AddLoadCaseIintoLoadCasesTPanel(MyMember.LoadCases.Count, False)

        ' The new case becomes the selected one: the old highlight is removed, the new row is
        ' highlighted, and its notation box gets focus. Remove is enabled because at least two
        ' cases now exist.
        DesactiveCase(tpanel_LoadCases, indLoadCaseEnCours)
        indLoadCaseEnCours = MyMember.LoadCases.Count - 1
        ActiveCase(tpanel_LoadCases, indLoadCaseEnCours)
        tpanel_LoadCases.GetControlFromPosition(1, indLoadCaseEnCours + 1).Focus()
        btn_LoadCases_Add.Enabled = MyMember.LoadCases.Count < 4
        btn_LoadCases_Remove.Enabled = True

        ' All load tables and other inputs are reloaded so they show the newly selected case.
        InitialiseConcentratedLoads()
        InitialiseDistributedLoads()
        InitialiseOthers()
        InitialiseConcentratedLoads_zz()
        InitialiseDistributedLoads_zz()
        UpdateInternalForces()

        pic_Loads.Invalidate()
    End Sub

    ''' <summary>
    ''' Handles clicks and focus on any cell. The cell's row minus one is the case index, and a
    ''' change of case reloads every load table. chk_Weight is visible only on case 0, and Remove is
    ''' enabled only when a later case is selected, so the first case cannot be removed.
    ''' </summary>
    Private Sub tpanel_LoadCases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim indCell As TableLayoutPanelCellPosition
        indCell = tpanel_LoadCases.GetPositionFromControl(sender)
        If indLoadCaseEnCours <> indCell.Row - 1 Then
            DesactiveCase(tpanel_LoadCases, indLoadCaseEnCours)
            indLoadCaseEnCours = indCell.Row - 1
            ActiveCase(tpanel_LoadCases, indLoadCaseEnCours)
            InitialiseConcentratedLoads()
            InitialiseDistributedLoads()
            InitialiseConcentratedLoads_zz()
            InitialiseDistributedLoads_zz()
            InitialiseOthers()
            UpdateInternalForces()
        End If
        If indCell.Column > 0 Then
            ' sender is an Object, so SelectAll is late-bound; this works because every column
            ' after 0 holds a TextBox.
            sender.SelectAll()
        Else
            ' Clicking the number label moves focus to that row's notation box instead.
            tpanel_LoadCases.GetControlFromPosition(1, indLoadCaseEnCours + 1).Focus()
        End If
        chk_Weight.Visible = indLoadCaseEnCours = 0
        btn_LoadCases_Remove.Enabled = indLoadCaseEnCours > 0
        pic_Loads.Invalidate()
    End Sub
#End Region
End Class
