' Drives the load-editing dialog for the current member: it localises the captions, takes the
' member from tabMembers(indMemberEnCours) into MyMember, and builds an editable grid of load
' cases in tpanel_LoadCases. The grid has one row per load case, with load case k in row k+1.
' Column 0 holds a number label, column 1 the notation, column 2 the description and columns 3 to
' 5 the Psi factors. indLoadCaseEnCours is the selected case, and the highlight on its label
' follows it. Selecting, adding or removing a case re-runs the Initialise* routines, so the force
' panels of both bending-axis tabs and the diagram always show that case.
Imports System.Windows.Forms.TextBox
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region "Gestion de la langue"
    ''' <summary>
    ''' Fills every caption from the "#FRMLOADS" block and unit labels from
    ''' tabForceUnits/tabLengthUnits. BlocError is filled before the Try because the Catch reports a
    ''' missing key with it. A missing key stops at that line, so the captions after it keep their
    ''' designer text. txt_PermanentLoads, txt_LiveLoads and the other plain assignments store
    ''' strings used later rather than setting control text.
    ''' </summary>
    Private Sub GestionLangue()
        Dim BlocLangue As New Dictionary(Of String, String)
        Dim MyFileLanguage As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMLOADS")
        MyFileLanguage.CreationBloc(BlocLangue)

        Dim MyFileError As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        MyFileError.CreationBloc(BlocError)

        Try
            Me.Text = BlocLangue("TITLE")
            Me.btn_OK.Text = BlocLangue("BTNOK")
            Me.btn_Cancel.Text = BlocLangue("BTNCANCEL")

            Me.grp_LoadCases.Text = BlocLangue("GRPLOADCASES")
            Me.lbl_LoadCases_Cases.Text = BlocLangue("GRPLOADCASESCASES")
            Me.txt_PermanentLoads = BlocLangue("PERMANENTLOADS")
            Me.txt_LiveLoads = BlocLangue("LIVELOADS")
            Me.lbl_LoadCases_Notation.Text = BlocLangue("GRPLOADCASESNOTATION")
            Me.lbl_LoadCases_Name.Text = BlocLangue("GRPLOADCASESNAME")
            Me.btn_LoadCases_Add.Text = BlocLangue("BTNADD")
            Me.btn_LoadCases_Remove.Text = BlocLangue("BTNREMOVE")

            Me.chk_Weight.Text = BlocLangue("WEIGHT")

            Me.grp_ConcentratedForces.Text = BlocLangue("GRPCONCENTRATEDFORCES")
            Me.ConcentratedLoadsText = BlocLangue("CONCENTRATEDLOAD")

            Me.lbl_ConcentatedForces_x.Text = "x (" & tabLengthUnits(indLengthUnit) & ")"
            Me.lbl_ConcentatedForces_F.Text = "F (" & tabForceUnits(indForceUnit) & ")"
            Me.btn_ConcentatedForces_Add.Text = BlocLangue("BTNADD")
            Me.btn_ConcentratedForces_Remove.Text = BlocLangue("BTNREMOVE")

            Me.grp_ConcentratedForces_zz.Text = BlocLangue("GRPCONCENTRATEDFORCES")

            Me.lbl_ConcentatedForces_zz_x.Text = "x (" & tabLengthUnits(indLengthUnit) & ")"
            Me.lbl_ConcentatedForces_zz_F.Text = "F (" & tabForceUnits(indForceUnit) & ")"
            Me.btn_ConcentatedForces_zz_Add.Text = BlocLangue("BTNADD")
            Me.btn_ConcentatedForces_zz_Remove.Text = BlocLangue("BTNREMOVE")

            Me.grp_AxialForce.Text = BlocLangue("GRPAXIALFORCE")
            Me.lbl_AxialForce_Unit.Text = tabForceUnits(indForceUnit)

            Me.grp_EndMoments.Text = BlocLangue("GRPENDMOMENTS")
            Me.lbl_EndMoments_LeftUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            Me.lbl_EndMoments_RightUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)

            ' A horizontal member names its ends left and right; any other orientation names them
            ' bottom and top.
            If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                Me.lbl_EndMoments_Left.Text = BlocLangue("LEFTEND")
                Me.lbl_EndMoments_Right.Text = BlocLangue("RIGHTEND")
            Else
                Me.lbl_EndMoments_Left.Text = BlocLangue("BOTTOM")
                Me.lbl_EndMoments_Right.Text = BlocLangue("TOP")
            End If

            Me.grp_EndMoments_zz.Text = BlocLangue("GRPENDMOMENTS")
            Me.lbl_EndMoments_zz_LeftUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            Me.lbl_EndMoments_zz_RightUnit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)

            If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                Me.lbl_EndMoments_zz_Left.Text = BlocLangue("LEFTEND")
                Me.lbl_EndMoments_zz_Right.Text = BlocLangue("RIGHTEND")
            Else
                Me.lbl_EndMoments_zz_Left.Text = BlocLangue("BOTTOM")
                Me.lbl_EndMoments_zz_Right.Text = BlocLangue("TOP")
            End If

            Me.grp_SurfaceLoad.Text = BlocLangue("GRPSURFACELOAD")
            Me.lbl_SurfaceLoad_Width.Text = BlocLangue("GRPSURFACELOADWIDTH")
            Me.lbl_SurfaceLoad_WidthUnit.Text = tabLengthUnits(indLengthUnit)
            Me.lbl_SurfaceLoad_Load.Text = BlocLangue("GRPSURFACELOADLOAD")
            Me.lbl_SurfaceLoad_LoadUnit.Text = tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & "2"

            Me.grp_SurfaceLoad_zz.Text = BlocLangue("GRPSURFACELOAD")
            Me.lbl_SurfaceLoad_zz_Width.Text = BlocLangue("GRPSURFACELOADWIDTH")
            Me.lbl_SurfaceLoad_zz_WidthUnit.Text = tabLengthUnits(indLengthUnit)
            Me.lbl_SurfaceLoad_zz_Load.Text = BlocLangue("GRPSURFACELOADLOAD")
            Me.lbl_SurfaceLoad_zz_LoadUnit.Text = tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & "2"

            Me.grp_DistributedForces.Text = BlocLangue("GRPDISTRIBUTEDFORCES")
            Me.DistributedLoadsText = BlocLangue("DISTRIBUTEDLOAD")

            Me.lbl_DistributedForces_x1.Text = "x1 (" & tabLengthUnits(indLengthUnit) & ")"
            Me.lbl_DistributedForces_q1.Text = "q1 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"

            Me.lbl_DistributedForces_x2.Text = "x2 (" & tabLengthUnits(indLengthUnit) & ")"
            Me.lbl_DistributedForces_q2.Text = "q2 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"
            Me.btn_DistributedForces_Add.Text = BlocLangue("BTNADD")
            Me.btn_DistributedForces_Remove.Text = BlocLangue("BTNREMOVE")

            Me.grp_DistributedForces_zz.Text = BlocLangue("GRPDISTRIBUTEDFORCES")
            Me.lbl_DistributedForces_zz_x1.Text = "x1 (" & tabLengthUnits(indLengthUnit) & ")"
            Me.lbl_DistributedForces_zz_q1.Text = "q1 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"

            Me.lbl_DistributedForces_zz_x2.Text = "x2 (" & tabLengthUnits(indLengthUnit) & ")"
            Me.lbl_DistributedForces_zz_q2.Text = "q2 (" & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & ")"
            Me.btn_DistributedForces_zz_Add.Text = BlocLangue("BTNADD")
            Me.btn_DistributedForces_zz_Remove.Text = BlocLangue("BTNREMOVE")

            Me.lbl_Mmax_Unit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            Me.lbl_Mmax_position.Text = BlocLangue("AT") & " x ="
            Me.lbl_Mmax_Position_Unit.Text = tabLengthUnits(indLengthUnit)
            Me.lbl_Mmin_Unit.Text = tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit)
            Me.lbl_Mmin_position.Text = BlocLangue("AT") & " x ="
            Me.lbl_Mmin_Position_Unit.Text = tabLengthUnits(indLengthUnit)

            Me.lbl_Vmax_Unit.Text = tabForceUnits(indForceUnit)
            Me.lbl_Vmax_position.Text = BlocLangue("AT") & " x ="
            Me.lbl_Vmax_Position_Unit.Text = tabLengthUnits(indLengthUnit)
            Me.lbl_Vmin_Unit.Text = tabForceUnits(indForceUnit)
            Me.lbl_Vmin_position.Text = BlocLangue("AT") & " x ="
            Me.lbl_Vmin_Position_Unit.Text = tabLengthUnits(indLengthUnit)

            Me.MultipleSelectionTitle = BlocLangue("MULTIPLESELECTION")

            Me.btn_BendingMoment_Inactive.ToolTipText = BlocLangue("ENABLEDIAGRAM") & " " & BlocLangue("DIAGRAMMOMENT")
            Me.btn_ShearForce_Inactive.ToolTipText = BlocLangue("ENABLEDIAGRAM") & " " & BlocLangue("DIAGRAMSHEAR")
            Me.btn_BendingMoment_Active.ToolTipText = BlocLangue("DISABLEDIAGRAM") & " " & BlocLangue("DIAGRAMMOMENT")
            Me.btn_ShearForce_Active.ToolTipText = BlocLangue("DISABLEDIAGRAM") & " " & BlocLangue("DIAGRAMSHEAR")

            Me.MessageRemoveText = BlocLangue("MESSAGEREMOVE")
            Me.LoadCaseText = BlocLangue("LOADCASE")

            Me.MessageNoForce = BlocLangue("NOFORCE")
            Me.msg_Continu = BlocLangue("CONTINUE")

            str_Top = BlocLangue("TOP")
            str_Bottom = BlocLangue("BOTTOM")
        Catch ex As Exception
            MsgBox(BlocError("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try
        ' The dictionary is only needed while captions are assigned.
        BlocLangue.Clear()
    End Sub
#End Region

#Region "Initialisation des variables"
    ''' <summary>
    ''' Sets up the window from MyMember, so it must run after TransfertDonnéesLoadCase has created
    ''' MyMember. Both diagrams start switched off, showing only their "enable" buttons, and mouse
    ''' handling starts in the Null state.
    ''' </summary>
    Private Sub InitialiseWindow()
        hlp_Loads.HelpNamespace = FileMEMBER.Help

        btn_BendingMoment_Inactive.Visible = True
        btn_BendingMoment_Active.Visible = False
        btn_ShearForce_Inactive.Visible = True
        btn_ShearForce_Active.Visible = False
        MouseEvens = Enum_MouseEvens.Null

        ' A cantilever has no left end moment, so its controls are hidden on both axis tabs. The
        ' right-end controls move up by half a text-box height to sit centred in the group.
        ' InitialiseLoadCases also sets EndMoments(0) to zero to match.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
            Me.lbl_EndMoments_Left.Visible = False
            Me.txt_EndMoments_Left.Visible = False
            Me.lbl_EndMoments_LeftUnit.Visible = False
            Me.lbl_EndMoments_Right.Top = Me.lbl_EndMoments_Right.Top - Me.txt_EndMoments_Right.Height / 2
            Me.txt_EndMoments_Right.Top = Me.txt_EndMoments_Right.Top - Me.txt_EndMoments_Right.Height / 2
            Me.lbl_EndMoments_RightUnit.Top = Me.lbl_EndMoments_RightUnit.Top - Me.txt_EndMoments_Right.Height / 2

            Me.lbl_EndMoments_zz_Left.Visible = False
            Me.txt_EndMoments_zz_Left.Visible = False
            Me.lbl_EndMoments_zz_LeftUnit.Visible = False
            Me.lbl_EndMoments_zz_Right.Top = Me.lbl_EndMoments_zz_Right.Top - Me.txt_EndMoments_zz_Right.Height / 2
            Me.txt_EndMoments_zz_Right.Top = Me.txt_EndMoments_zz_Right.Top - Me.txt_EndMoments_zz_Right.Height / 2
            Me.lbl_EndMoments_zz_RightUnit.Top = Me.lbl_EndMoments_zz_RightUnit.Top - Me.txt_EndMoments_zz_Right.Height / 2
        End If

        ' The default loaded width is the mean of the two side widths, e.g. LeftWidth 2 and
        ' RightWidth 3 give 2.5, converted to the display unit.
        txt_SurfaceLoad_Width.Text = GetStringInUnit((MyMember.LeftWidth + MyMember.RightWidth) / 2, Enum_TypeOfVariable.Length, False)
        txt_SurfaceLoad_zz_Width.Text = GetStringInUnit((MyMember.LeftWidth + MyMember.RightWidth) / 2, Enum_TypeOfVariable.Length, False)

        chk_Weight.Checked = MyMember.WeightIsTakenIntoAccount
        WidthAttract = MyMember.Section.Ht / 6

        ' Steel members keep only the first axis tab, whose caption then shows the member's actual
        ' bending axis.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            tab_BendingAxis.TabPages.Remove(tab_zz)
            Select Case tabMembers(indMemberEnCours).BendingAxis
                Case Enum_BendingAxis.yy
                    tab_yy.Text = "y-y"
                Case Else
                    tab_yy.Text = "z-z"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The order matters. GestionLangue sets txt_PermanentLoads, which TransfertDonnéesLoadCase
    ''' writes into the first case. InitialiseWindow and InitialiseLoadCases both read MyMember and
    ''' indLoadCaseEnCours. lBuild stays True for the whole setup.
    ''' </summary>
    Private Sub frm_Loads_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Suspend Drawing
        lBuild = True

        '1.	Gestion de la langue
        GestionLangue()

        ' Transfert des données
        Call TransfertDonnéesLoadCase()

        Call InitialiseWindow()
        Call InitialiseLoadCases()

        Call UpdateInternalForces()

        ' Resume Drawing
        lBuild = False
    End Sub
    ''' <summary>
    ''' Lets the main form refresh its load-case display once the dialog closes.
    ''' </summary>
    Private Sub frm_Loads_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frm_MAIN.AboveStatusbar_LoadCases_Changed()
    End Sub

#End Region
#Region "Transfert Données"
    ''' <summary>
    ''' Builds MyMember from the selected member and gives load case 0 the localised permanent-load
    ''' description. The selected case index and case count are read from that member.
    ''' </summary>
    Private Sub TransfertDonnéesLoadCase()
        MyMember = New cls_Member(tabMembers(indMemberEnCours))

        MyMember.LoadCases(0).Description = txt_PermanentLoads

        indLoadCaseEnCours = MyMember.indLoadCaseEnCours
        nbLoadCases = MyMember.nbLoadCases
    End Sub
#End Region

#Region "Gestion Des LoadCases"
    ''' <summary>
    ''' Highlights the number label of a load case. Case k lives in grid row k+1, and an index of -1
    ''' means nothing is selected.
    ''' </summary>
    Private Sub ActiveCase(ByVal tpanel As TableLayoutPanel, ByVal LoadCase As Integer)
        If LoadCase > -1 Then
            tpanel.GetControlFromPosition(0, LoadCase + 1).BackColor = Color.OrangeRed
        End If
    End Sub
    ''' <summary>
    ''' LoadCase is ByRef so the caller's index is reset to -1 after its label is un-highlighted.
    ''' </summary>
    Private Sub DesactiveCase(ByVal tpanel As TableLayoutPanel, ByRef LoadCase As Integer)
        If LoadCase > -1 Then
            tpanel.GetControlFromPosition(0, LoadCase + 1).BackColor = SystemColors.ControlLight
            LoadCase = -1
        End If
    End Sub
    ''' <summary>
    ''' Clears the concentrated and distributed selection on the tab being left, because the same
    ''' indices serve both axes. SelectedIndex 0 is the first axis tab, so the z-z panels are
    ''' cleared.
    ''' </summary>
    Private Sub tab_BendingAxis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_BendingAxis.SelectedIndexChanged
        If tab_BendingAxis.SelectedIndex = 0 Then
            DesactiveCase(tpanel_ConcentratedLoads_zz, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads_zz, indDistributedEnCours)
        Else
            DesactiveCase(tpanel_ConcentratedLoads, indConcentratedEnCours)
            DesactiveCase(tpanel_DistributedLoads, indDistributedEnCours)
        End If

        pic_Loads.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' Fills or refreshes one grid row per load case. Only row 1 is read-only. The selection
    ''' highlight is then restored, because Add_Label_LoadCases resets label colours on existing
    ''' rows. Add stays enabled below four cases; Remove needs a second case and a selection other
    ''' than the first. Finally the load panels for the selected case are rebuilt and its notation
    ''' box takes focus.
    ''' </summary>
    Private Sub InitialiseLoadCases()
        For i = 1 To MyMember.LoadCases.Count
            If i = 1 Then
                Call AddLoadCaseIintoLoadCasesTPanel(i, True)
            Else
                Call AddLoadCaseIintoLoadCasesTPanel(i, False)
            End If
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
                MyMember.LoadCases(i - 1).EndMoments(0) = 0
            End If
        Next i
        ActiveCase(tpanel_LoadCases, indLoadCaseEnCours)
        btn_LoadCases_Add.Enabled = (MyMember.LoadCases.Count < 4)
        btn_LoadCases_Remove.Enabled = (MyMember.LoadCases.Count > 1) And (indLoadCaseEnCours > 0)

        Call InitialiseConcentratedLoads()
        Call InitialiseDistributedLoads()
        Call InitialiseOthers()

        Call InitialiseConcentratedLoads_zz()
        Call InitialiseDistributedLoads_zz()

        tpanel_LoadCases.GetControlFromPosition(1, indLoadCaseEnCours + 1).Focus()
    End Sub
    ''' <summary>
    ''' Creates the text box only when the cell is empty, so handlers are attached once. A later
    ''' call just rewrites Text, which raises the TextChanged handler already attached.
    ''' </summary>
    Private Sub Add_TextBox_LoadCases(ByVal txt As String, ByVal indColumn As Int16, ByVal indRow As Int16, ByVal IsReadOnly As Boolean)
        Dim myControl As Control = tpanel_LoadCases.GetControlFromPosition(indColumn, indRow)
        Dim Marge As Padding

        If IsNothing(myControl) Then
            Marge.All = 0
            ' FORMAT
            Dim tb As New TextBox
            tb.Text = txt
            tb.TextAlign = HorizontalAlignment.Center
            tb.Dock = DockStyle.Fill
            tb.BorderStyle = BorderStyle.Fixed3D
            If IsReadOnly Then
                tb.BackColor = Color.FromKnownColor(KnownColor.Control)
            Else
                tb.BackColor = Color.FromKnownColor(KnownColor.Window)
            End If
            tb.Margin = Marge
            tb.ReadOnly = IsReadOnly
            ' Read-only cells are skipped by Tab so keyboard navigation only visits editable
            ' fields.
            tb.TabStop = Not IsReadOnly

            Select Case indColumn
                Case 1
                    ' Notation is limited to 3 characters and description to 25; Psi columns keep
                    ' the default length.
                    tb.MaxLength = 3
                Case 2
                    tb.MaxLength = 25
            End Select

            ' GotFocus uses the click handler too, so tabbing into a cell selects its load case
            ' just as a click does.
            AddHandler tb.Click, AddressOf tpanel_LoadCases_Click
            AddHandler tb.GotFocus, AddressOf tpanel_LoadCases_Click
            Select Case indColumn
                Case 1
                    AddHandler tb.TextChanged, AddressOf GestionNotationChanged
                Case 2
                    AddHandler tb.TextChanged, AddressOf GestionDescriptionChanged
                Case Is > 2
                    AddHandler tb.TextChanged, AddressOf GestionPsiChanged
                    AddHandler tb.LostFocus, AddressOf GestionPsiLostFocus
            End Select
            AddHandler tb.KeyPress, AddressOf tpanel_LoadCases_KeyPress

            tpanel_LoadCases.Controls.Add(tb, indColumn, indRow)
        Else
            myControl.Text = txt
        End If
    End Sub
    ''' <summary>
    ''' Column-0 number label. On an existing cell it rewrites the text and resets the colour, which
    ''' drops any highlight until ActiveCase runs again.
    ''' </summary>
    Private Sub Add_Label_LoadCases(ByVal txt As String, ByVal indColumn As Int16, ByVal indRow As Int16)
        Dim myControl As Control = tpanel_LoadCases.GetControlFromPosition(indColumn, indRow)
        Dim lbl As Label
        Dim Marge As Padding

        If IsNothing(myControl) Then
            Marge.All = 0
            ' FORMAT
            lbl = New Label
            lbl.Text = txt
            lbl.TextAlign = ContentAlignment.MiddleCenter
            lbl.Dock = DockStyle.Fill
            lbl.BorderStyle = BorderStyle.Fixed3D
            lbl.BackColor = SystemColors.ControlLight

            lbl.Margin = Marge
            AddHandler lbl.Click, AddressOf tpanel_LoadCases_Click
            tpanel_LoadCases.Controls.Add(lbl, indColumn, indRow)
        Else
            myControl.Text = txt
            myControl.BackColor = SystemColors.ControlLight
        End If
    End Sub
    ''' <summary>
    ''' Row indRow shows load case indRow-1. The read-only first row leaves its three Psi cells
    ''' blank; every other row shows Psi0 to Psi2 with two decimals.
    ''' </summary>
    Private Sub AddLoadCaseIintoLoadCasesTPanel(ByVal indRow As Integer, ByVal IsReadOnly As Boolean)
        Add_Label_LoadCases(indRow, 0, indRow)
        Add_TextBox_LoadCases(MyMember.LoadCases(indRow - 1).Notation, 1, indRow, IsReadOnly)
        PrepareErreurTextBox(err_LoadCases, tpanel_LoadCases.GetControlFromPosition(1, indRow), False)
        Add_TextBox_LoadCases(MyMember.LoadCases(indRow - 1).Description, 2, indRow, IsReadOnly)

        If Not IsReadOnly Or indRow > 1 Then
            Add_TextBox_LoadCases(Format(MyMember.LoadCases(indRow - 1).Psi0, "0.00"), 3, indRow, IsReadOnly)
            Add_TextBox_LoadCases(Format(MyMember.LoadCases(indRow - 1).Psi1, "0.00"), 4, indRow, IsReadOnly)
            Add_TextBox_LoadCases(Format(MyMember.LoadCases(indRow - 1).Psi2, "0.00"), 5, indRow, IsReadOnly)
        ElseIf IsReadOnly Then
            'Group Where indRow = 1
            Add_TextBox_LoadCases("", 3, indRow, True)
            Add_TextBox_LoadCases("", 4, indRow, True)
            Add_TextBox_LoadCases("", 5, indRow, True)
        End If
    End Sub
    ''' <summary>
    ''' Picks the first free notation "Q"n, starting at the new count minus one. For example, with
    ''' notations "G","Q1","Q2" the count goes from 3 to 4 and the start is "Q3", which is free. If
    ''' Q2 had been renamed to Q3, the loop would move on to "Q4".
    ''' </summary>
    Private Sub btn_LoadCases_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LoadCases_Add.Click
        Dim i As Integer
        Dim indNotation As Integer
        Dim booFound As Boolean
        Dim myCase As cls_LoadCase

        nbLoadCases += 1

        booFound = True
        indNotation = nbLoadCases - 1
        Do While booFound
            booFound = False
            For i = 0 To MyMember.LoadCases.Count - 1
                If "Q" & CStr(indNotation) = MyMember.LoadCases(i).Notation Then
                    booFound = True
                End If
            Next i
            If booFound Then
                indNotation += 1
            End If
        Loop

        ' The new case is appended, drawn in the next row and made the selected case, and then the
        ' load panels and diagram are refreshed for it.
        myCase = New cls_LoadCase("Q" & CStr(indNotation), txt_LiveLoads)
        MyMember.LoadCases.Add(myCase)
        AddLoadCaseIintoLoadCasesTPanel(MyMember.LoadCases.Count, False)
        DesactiveCase(tpanel_LoadCases, indLoadCaseEnCours)
        indLoadCaseEnCours = MyMember.LoadCases.Count - 1
        ActiveCase(tpanel_LoadCases, indLoadCaseEnCours)
        tpanel_LoadCases.GetControlFromPosition(1, indLoadCaseEnCours + 1).Focus()
        ' Four load cases is the upper limit enforced here and in InitialiseLoadCases.
        btn_LoadCases_Add.Enabled = (MyMember.LoadCases.Count < 4)
        btn_LoadCases_Remove.Enabled = True

        Call InitialiseConcentratedLoads()
        Call InitialiseDistributedLoads()
        Call InitialiseOthers()

        Call InitialiseConcentratedLoads_zz()
        Call InitialiseDistributedLoads_zz()

        pic_Loads.Invalidate()
    End Sub
    ''' <summary>
    ''' Shared by every cell of the grid. The cell's row minus one gives the load case, and a change
    ''' of case re-highlights it and reloads every force panel. Clicking the same case only handles
    ''' selection and focus.
    ''' </summary>
    Private Sub tpanel_LoadCases_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myLocation As TableLayoutPanelCellPosition

        myLocation = tpanel_LoadCases.GetPositionFromControl(CType(sender, Control))
        If indLoadCaseEnCours <> myLocation.Row - 1 Then
            DesactiveCase(tpanel_LoadCases, indLoadCaseEnCours)
            indLoadCaseEnCours = myLocation.Row - 1
            ActiveCase(tpanel_LoadCases, indLoadCaseEnCours)

            Call InitialiseConcentratedLoads()
            Call InitialiseDistributedLoads()

            Call InitialiseConcentratedLoads_zz()
            Call InitialiseDistributedLoads_zz()

            Call InitialiseOthers()
        End If
        ' Columns above 0 hold text boxes, whose text is selected. A click on the number label
        ' sends focus to the notation box instead. That box's GotFocus re-enters this handler for
        ' the same row, so nothing is reloaded twice.
        If myLocation.Column > 0 Then
            sender.SelectAll()
        Else
            tpanel_LoadCases.GetControlFromPosition(1, indLoadCaseEnCours + 1).Focus()
        End If

        ' The first load case can never be removed.
        btn_LoadCases_Remove.Enabled = (indLoadCaseEnCours > 0)
        pic_Loads.Invalidate()
    End Sub
    ''' <summary>
    ''' After a Yes answer, the last grid row is cleared and the selected case is dropped from the
    ''' list. InitialiseLoadCases then rewrites the remaining rows in place, so later cases shift up
    ''' one row. booRemove is True only during that rebuild.
    ''' </summary>
    Private Sub btn_LoadCases_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LoadCases_Remove.Click
        Dim i As Integer
        Dim indColumn As Integer

        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText + " " + LoadCaseText + " " + CStr(indLoadCaseEnCours + 1) + " ?"

        If frm_MsgBoxYesNo.ShowDialog() = DialogResult.Yes Then
            For indColumn = 0 To 5
                ' Rows run from 1 to Count, so row Count is the last row while the list still
                ' holds the case being removed.
                Dim ctlRemoved As Control = tpanel_LoadCases.GetControlFromPosition(indColumn, MyMember.LoadCases.Count)
                tpanel_LoadCases.Controls.Remove(ctlRemoved)
                If ctlRemoved IsNot Nothing Then ctlRemoved.Dispose()
            Next indColumn
            MyMember.LoadCases.RemoveAt(indLoadCaseEnCours)

            ' Removing the last case would leave the index one past the end, so it moves back to
            ' the new last case.
            If indLoadCaseEnCours = MyMember.LoadCases.Count Then
                indLoadCaseEnCours = MyMember.LoadCases.Count - 1
            End If

            booRemove = True
            InitialiseLoadCases()
            booRemove = False
            btn_LoadCases_Add.Focus()
            pic_Loads.Invalidate()
        End If
    End Sub
End Class
