Imports Elnevik_LTBN_A3C

Public Class frm_LateralRestraints
    'Dictionnaires privés
    Private BlocError As New Dictionary(Of String, String)
    ''' <summary>
    ''' Holds the form's localized strings, keyed by tags such as "TITLE". GestionLangue fills it,
    ''' and InitialiseWindow and the Remove-button label updates read it again outside any Try, so
    ''' every key they use must exist in the language file.
    ''' </summary>
    Private Bloc As New Dictionary(Of String, String)
    'Variables privées
    Private DistanceBetweenRestraintMin As Double

    ''' <summary>
    ''' Working copy built from the stored member in tabMembers. Drags, flange toggles and dimension
    ''' edits change only this copy; btn_OK_Click writes it back, and Cancel simply closes and
    ''' leaves the stored member untouched.
    ''' </summary>
    Private MyMember As cls_Member = Nothing
    ''' <summary>
    ''' Passed to Draw and to xLocal, yLocal, xEcran and yEcran. Its CRed is used as pixels per
    ''' member unit: a pixel size divided by CRed gives a distance in member coordinates for the hit
    ''' tests.
    ''' </summary>
    Private MyParAff As strucAffichage
    Private MyPenHide As New Pen(Color.Black)

    ''' <summary>
    ''' Start of the Remove confirmation question; btn_RemoveDiscretRestraints_Click appends " No. n
    ''' ?" to it.
    ''' </summary>
    Private MessageRemoveText As String

    ''' <summary>
    ''' English defaults that GestionLangue overwrites in order. If a lookup throws part way, this
    ''' string and the ones after it keep their defaults.
    ''' </summary>
    Private str_ClickToEdit As String = "Click to edit"
    Private str_ClickToSelect As String = "Click to select"
    Private str_MouseDownAndMove As String = "Mouse down and Move"
    Private str_Top As String = "Top"
    Private str_Bottom As String = "Bottom"
    Private str_Enable As String = "Enable"
    Private str_Disable As String = "Disable"
    Private str_Enabled As String = "Enabled restraint"
    Private str_Disabled As String = "Disabled restraint"

    ''' <summary>
    ''' Last pointer position seen. The hover code uses it to reset a tooltip only when the pointer
    ''' has really moved, and the drag code uses it to ignore events with no movement.
    ''' </summary>
    Private MousePos As Point
    ''' <summary>
    ''' Hit-test results from WhereIsTheMouse, where -1 means not under the pointer.
    ''' indCotationFound is the span dimension above the member between sections i-1 and i.
    ''' indCotationSupFound is the cumulative dimension below it, from section 0 to section i.
    ''' </summary>
    Private indCotationFound As Integer
    Private indCotationSupFound As Integer

    ''' <summary>
    ''' Dimension currently open in txt_Cotation, or -1. UpdateCotation and txt_Cotation_LostFocus
    ''' reset it; txt_Cotation_TextChanged and UpdateCotation read it to know which section to bound
    ''' and move.
    ''' </summary>
    Private indCotationActived As Integer
    Private indCotationSupActived As Integer
    ''' <summary>
    ''' Interior restraint whose body at mid-depth is under the pointer. While the left button is
    ''' held, MouseMove drags this index.
    ''' </summary>
    Private indRestraintFound As Integer

    ''' <summary>
    ''' Selected restraint, the target of the Remove button. WhereIsTheMouse offers the lower
    ''' cumulative dimension only for this index.
    ''' </summary>
    Private indRestraintActived As Integer
    ''' <summary>
    ''' Interior restraint whose top (Sup) or bottom (Inf) flange marker is under the pointer; a
    ''' click on it toggles that flange.
    ''' </summary>
    Private indRestraintSupFound As Integer
    Private indRestraintInfFound As Integer

    ''' <summary>
    ''' Height in pixels of one text line in MyFontCotation, measured in each Paint. Hit tolerances
    ''' and dimension-row offsets are multiples of it, so it stays 0 until the first paint.
    ''' </summary>
    Private hCotation As Single

    ''' <summary>
    ''' Passed to Draw. WhereIsTheMouse and MouseDown use it as the vertical origin from which the
    ''' upper and lower dimension rows are placed.
    ''' </summary>
    Private yReference As Double = 0

    ''' <summary>
    ''' Set to MouseDown between a left press and the release. It switches MouseMove from hover
    ''' feedback to dragging.
    ''' </summary>
    Private MouseEvens As Enum_MouseEvens

#Region "GESTION DES INSTRUCTIONS GENERALES"
    Private Enum Enum_MouseEvens
        Null
        MouseDown
    End Enum

    ''' <summary>
    ''' Language strings must load first, because InitialiseWindow reads Bloc("BTNREMOVE").
    ''' </summary>
    Private Sub frm_LateralRestraints_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Gestion langue
        GestionLangue()
        'Initialise widows
        InitialiseWindow()
    End Sub

    ''' <summary>
    ''' Loads two sections of the language file into Bloc and BlocError, then relabels the controls
    ''' and the tooltip strings.
    ''' </summary>
    Private Sub GestionLangue()
        Dim MyLines As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMLATERALRESTRAINTS")
        MyLines.CreationBloc(Bloc)
        Dim MyLinesError As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        MyLinesError.CreationBloc(BlocError)
        ' A missing key stops the remaining assignments and shows a single critical message.
        ' Controls set before the failure keep their new text.
        Try
            Me.Text = Bloc("TITLE")
            Me.grp_LateralRestraints.Text = String.Empty
            Me.rbtn_ContinuousRestraints.Text = Bloc("RBTNCONTINUE")
            Me.rbtn_DiscretRestraints.Text = Bloc("RBTNDISCRET")
            Me.btn_AddDiscretRestraints.Text = Bloc("BTNADD")
            Me.btn_UniformiseDistance.Text = Bloc("BTNUNIFORM")
            Me.btn_OK.Text = Bloc("BTNOK")
            Me.btn_Cancel.Text = Bloc("BTNCANCEL")

            MessageRemoveText = Bloc("MESSAGEREMOVE")
            str_ClickToEdit = Bloc("CLICKTOEDIT")
            str_ClickToSelect = Bloc("CLICKTOSELECT")
            str_MouseDownAndMove = Bloc("DOWNANDMOVE")
            str_Top = Bloc("TOP")
            str_Bottom = Bloc("BOTTOM")
            str_Enable = Bloc("ENABLE")
            str_Disable = Bloc("DISABLE")
            str_Enabled = Bloc("ENABLED")
            str_Disabled = Bloc("DISABLED")

        Catch ex As Exception
            MsgBox(BlocError("LANGUE"), vbCritical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the working copy and the initial state of the buttons and selection from the stored
    ''' member.
    ''' </summary>
    Private Sub InitialiseWindow()
        '--- POSITIONNEMENT ---
        Me.hlp_LateralRestraints.HelpNamespace = FileMEMBER.Help

        ' Minimum gap between adjacent sections is one fiftieth of the member length. For example,
        ' length 6000 gives 120. Both the drag clamp and the edit-box bounds enforce it.
        DistanceBetweenRestraintMin = tabMembers(indMemberEnCours).Length / 50

        Me.txt_Cotation.Visible = False

        ' MyMember must exist before the radio buttons are set, because their CheckedChanged
        ' handler writes to MyMember.LateralRestraints.
        MyMember = New cls_Member(tabMembers(indMemberEnCours))
        '______________________________________________________________________________

        rbtn_ContinuousRestraints.Enabled = Not (MyMember.BendingAxis = Enum_BendingAxis.BiAxial)

        ' Setting Checked can raise rbtn_ContinuousRestraints_CheckedChanged. That handler copies
        ' the mode back into MyMember and may rebuild the restraint list.
        Me.rbtn_ContinuousRestraints.Checked = MyMember.LateralRestraints.IsContinue
        Me.rbtn_DiscretRestraints.Checked = Not (MyMember.LateralRestraints.IsContinue)

        Me.btn_AddDiscretRestraints.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11

        ' The hit-test loops treat indices 0 and nbRestraints-1 as the ends and only 1 to
        ' nbRestraints-2 as movable restraints. More than 2 therefore means there is at least one
        ' interior restraint to space out.
        If MyMember.LateralRestraints.nbRestraints > 2 Then
            Me.btn_UniformiseDistance.Enabled = Me.rbtn_DiscretRestraints.Checked
        Else
            Me.btn_UniformiseDistance.Enabled = False
        End If

        ' Remove stays disabled until a click selects a restraint.
        Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVE")
        Me.btn_RemoveDiscretRestraints.Enabled = False

        MouseEvens = Enum_MouseEvens.Null

        ' -1 means no restraint is selected and no dimension is being edited.
        indRestraintActived = -1
        indCotationActived = -1
        indCotationSupActived = -1

        '----------------------------------
        PrepareErreurTextBox(err_Cotation, txt_Cotation, False)

    End Sub
#End Region

#Region "GESTION DE L'AFFICHAGE DU membre"

    ''' <summary>
    ''' Draws the member with the current hit and selection indices so that Draw can highlight them,
    ''' then adds a flange-marker legend.
    ''' </summary>
    Private Sub img_LateralRestraints_Paint(sender As Object, e As PaintEventArgs) Handles img_LateralRestraints.Paint
        ' Members bent about zz are drawn in the zz view; every other axis, biaxial included, is
        ' drawn in the yy view.
        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
            MyMember.Draw(e.Graphics, MyParAff, Me.img_LateralRestraints.Width, Me.img_LateralRestraints.Height, -1, True, True, _
                          False, True, indCotationSupFound, indCotationSupActived, _
                          indRestraintFound, indRestraintActived, _
                          indCotationFound, indCotationActived, _
                          yReference, Enum_Windows.Restraints, _
                          -1, -1, False, False, False, False, False, False, _
                          str_Top, str_Bottom, Enum_BendingAxis.yy)
        Else
            MyMember.Draw(e.Graphics, MyParAff, Me.img_LateralRestraints.Width, Me.img_LateralRestraints.Height, -1, True, True, _
                        False, True, indCotationSupFound, indCotationSupActived, _
                          indRestraintFound, indRestraintActived, _
                          indCotationFound, indCotationActived, _
                          yReference, Enum_Windows.Restraints, _
                          -1, -1, False, False, False, False, False, False, _
                          str_Top, str_Bottom, Enum_BendingAxis.zz)
        End If


        ' Measured after drawing. WhereIsTheMouse relies on the value from the latest paint.
        hCotation = e.Graphics.MeasureString("X", MyFontCotation).Height

        ' The legend shows red for an enabled flange restraint and light green for a disabled one.
        ' Each circle has diameter Tf*CRed at x = hCotation, with labels one text line to the
        ' right. Hollow sections and zz bending get no legend.
        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
            Select Case MyMember.Section.TypeOfProfile
                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, _
                     enu_TypeOfProfile.CHS_Dimensions, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Case Else
                    e.Graphics.FillEllipse(Brushes.Red, hCotation, 0.5F * hCotation + CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed))
                    e.Graphics.DrawArc(Pens.Black, hCotation, 0.5F * hCotation + CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed), 0, 360)
                    e.Graphics.DrawString(str_Enabled, MyFontNormal, MyPenBrushInactiveDimension, 2 * hCotation, 0.5 * hCotation)

                    e.Graphics.FillEllipse(Brushes.LightGreen, hCotation, 2 * hCotation + CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed))
                    e.Graphics.DrawArc(Pens.Black, hCotation, 2 * hCotation + CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed), CSng(MyMember.Section.Tf * MyParAff.CRed), 0, 360)
                    e.Graphics.DrawString(str_Disabled, MyFontNormal, MyPenBrushInactiveDimension, 2 * hCotation, 2 * hCotation)
            End Select
        End If


    End Sub

    ''' <summary>
    ''' While the button is held this drags the restraint hit at press time; otherwise it updates
    ''' the hover hits, the cursor and the tooltip.
    ''' </summary>
    Private Sub img_LateralRestraints_MouseMove(sender As Object, e As MouseEventArgs) Handles img_LateralRestraints.MouseMove
        If MouseEvens = Enum_MouseEvens.MouseDown Then

            ' indRestraintFound is not recomputed during a drag, because WhereIsTheMouse runs only
            ' in the hover branch. The same restraint therefore follows the pointer even when the
            ' pointer leaves it.
            If (MousePos.X <> e.X OrElse MousePos.Y <> e.Y) _
                AndAlso (Me.indRestraintFound > -1) Then

                ' The new position is clamped to stay at least DistanceBetweenRestraintMin from
                ' both neighbours. With neighbours at 1000 and 3000 and a minimum of 120, x = 1050
                ' becomes 1120, x = 2950 becomes 2880, and x = 2000 is kept. The index is always
                ' interior, so both neighbours exist.
                Dim x As Double = xLocal(MyParAff, e.X)

                If x - MyMember.LateralRestraints.xSections(indRestraintFound - 1).x < DistanceBetweenRestraintMin Then
                    MyMember.LateralRestraints.xSections(indRestraintFound).x = MyMember.LateralRestraints.xSections(indRestraintFound - 1).x + DistanceBetweenRestraintMin
                ElseIf MyMember.LateralRestraints.xSections(indRestraintFound + 1).x - x < DistanceBetweenRestraintMin Then
                    MyMember.LateralRestraints.xSections(indRestraintFound).x = MyMember.LateralRestraints.xSections(indRestraintFound + 1).x - DistanceBetweenRestraintMin
                Else
                    MyMember.LateralRestraints.xSections(indRestraintFound).x = x
                End If

                img_LateralRestraints.Invalidate()

            End If
        Else

            ' Hover mode. The hits are checked in priority order: span dimension, cumulative
            ' dimension, restraint body, then flange markers.
            WhereIsTheMouse(e.X, e.Y)

            img_LateralRestraints.Cursor = Cursors.Default

            If Me.indCotationFound > -1 Then
                img_LateralRestraints.Cursor = Cursors.Hand
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_ClickToEdit)
            ElseIf Me.indCotationSupFound > -1 Then
                img_LateralRestraints.Cursor = Cursors.Hand
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_ClickToEdit)
            ElseIf Me.indRestraintFound > -1 Then
                img_LateralRestraints.Cursor = Cursors.SizeWE
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_ClickToSelect + vbCrLf + str_MouseDownAndMove)
            ElseIf (Me.indRestraintSupFound > -1 AndAlso (MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.Both _
                OrElse MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.Superior)) _
                OrElse (Me.indRestraintInfFound > -1 AndAlso (MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.Both _
                OrElse MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.Inferior)) Then
                ' Offers to disable when the hovered flange marker is currently restrained,
                ' meaning Both or the matching single flange.
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_Disable)
            ElseIf (Me.indRestraintSupFound > -1 AndAlso (MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.None _
                OrElse MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.Inferior)) _
                OrElse (Me.indRestraintInfFound > -1 AndAlso (MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.None _
                OrElse MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.Superior)) Then
                ' Offers to enable when the hovered flange is currently free, meaning None or only
                ' the opposite flange.
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_Enable)
            Else
                ' Nothing actionable is under the pointer.
                tip_Restraint.RemoveAll()
            End If

            ' The picture is redrawn on every hover move so the highlight follows the pointer.
            MousePos.X = e.X
            MousePos.Y = e.Y
            img_LateralRestraints.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Clears all five hit indices, then searches only in discrete mode with at least one interior
    ''' restraint. The restraint body wins over the dimensions, and the dimensions win over the
    ''' flange markers.
    ''' </summary>
    Private Sub WhereIsTheMouse(xMouse As Double, yMouse As Double)
        indRestraintFound = -1
        indCotationFound = -1
        indCotationSupFound = -1
        indRestraintSupFound = -1
        indRestraintInfFound = -1

        If MyMember.LateralRestraints.nbRestraints > 2 And Not MyMember.LateralRestraints.IsContinue Then
            Dim xM As Double = xLocal(MyParAff, xMouse)
            Dim yM As Double = yLocal(MyParAff, yMouse)

            For i As Integer = 1 To MyMember.LateralRestraints.nbRestraints - 2
                ' Tolerance is half a text line converted to member units. For example, hCotation
                ' 13 px with CRed 0.1 gives 13 / 0.1 / 2 = 65 units either side.
                If Math.Abs(MyMember.LateralRestraints.xSections(i).x - xM) <= hCotation / MyParAff.CRed / 2 Then
                    ' A body hit also requires the pointer to be near mid-depth (Htotal/2).
                    If Math.Abs(MyMember.Section.Htotal / 2 - yM) <= hCotation / MyParAff.CRed / 2 Then
                        indRestraintFound = i
                        Exit For
                    End If
                End If
            Next

            If indRestraintFound = -1 Then
                ' The upper span row sits 2.5 text lines above yReference, and the lower
                ' cumulative row sits 2.5 text lines below the bottom at yReference + Htotal.
                Dim yValueUpRef As Double = yReference
                yValueUpRef -= hCotation / MyParAff.CRed
                yValueUpRef -= 1.5 * hCotation / MyParAff.CRed
                '-------------

                Dim yValueDownRef As Double = yReference
                yValueDownRef += MyMember.Section.Htotal
                yValueDownRef += 2.5 * hCotation / MyParAff.CRed

                For i As Integer = 1 To MyMember.LateralRestraints.nbRestraints - 2
                    ' Span i covers x(i-1) to x(i). Cumulative dimension i covers x(0) to x(i) and
                    ' is hit only when restraint i is the selected one.
                    If Math.Abs(yM - yValueUpRef) < (hCotation / MyParAff.CRed / 2) _
                        AndAlso MyMember.LateralRestraints.xSections(i - 1).x <= xM AndAlso MyMember.LateralRestraints.xSections(i).x >= xM Then
                        indCotationFound = i
                        Exit For
                    ElseIf indRestraintActived = i AndAlso Math.Abs(yM - yValueDownRef) < (hCotation / MyParAff.CRed / 2) _
                        AndAlso MyMember.LateralRestraints.xSections(0).x <= xM AndAlso MyMember.LateralRestraints.xSections(i).x >= xM Then
                        indCotationSupFound = i
                    End If
                Next
            End If

            Select Case MyMember.Section.TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                    If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                        If indRestraintFound = -1 AndAlso indCotationFound = -1 AndAlso indCotationSupFound = -1 Then
                            For i As Integer = 1 To MyMember.LateralRestraints.nbRestraints - 2

                                ' The top marker is a circle of diameter Tparoi centred Tparoi/2
                                ' below the top edge at the restraint's x. The test compares
                                ' squared distances: with Tparoi 10 and Htotal 300, the centre is
                                ' at y = 295 with radius 5.
                                If (MyMember.LateralRestraints.xSections(i).x - xM) ^ 2 + (MyMember.Section.Htotal - MyMember.Section.Tparoi / 2 - yM) ^ 2 <= (MyMember.Section.Tparoi / 2) ^ 2 Then
                                    indRestraintSupFound = i
                                    Exit For
                                End If
                            Next
                        End If
                        ' The bottom marker is the same circle centred Tparoi/2 above y = 0. It is
                        ' tested only when nothing else was hit.
                        If indRestraintFound = -1 AndAlso (indCotationFound = -1 AndAlso Me.indCotationSupFound = -1) AndAlso indRestraintSupFound = -1 Then
                            For i As Integer = 1 To MyMember.LateralRestraints.nbRestraints - 2

                                If (MyMember.LateralRestraints.xSections(i).x - xM) ^ 2 + (MyMember.Section.Tparoi / 2 - yM) ^ 2 <= (MyMember.Section.Tparoi / 2) ^ 2 Then
                                    indRestraintInfFound = i
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A left press either selects, opens a dimension editor, toggles a flange, or commits an open
    ''' edit, depending on the hover hits computed before the press.
    ''' </summary>
    Private Sub img_LateralRestraints_MouseDown(sender As Object, e As MouseEventArgs) Handles img_LateralRestraints.MouseDown
        MousePos.X = e.X
        MousePos.Y = e.Y

        If e.Button = Windows.Forms.MouseButtons.Left Then
            MouseEvens = Enum_MouseEvens.MouseDown

            If (indCotationFound > -1 AndAlso indCotationActived <> indCotationFound) OrElse (indCotationSupFound > -1 AndAlso indCotationSupActived <> indCotationSupFound) _
                    OrElse indRestraintFound > -1 OrElse indRestraintSupFound > -1 OrElse indRestraintInfFound > -1 Then
                txt_Cotation.Visible = False
                btn_OK.Enabled = True
            End If

            ' A body click selects the restraint for Remove. MouseMove then drags it until the
            ' button is released.
            If Me.indRestraintFound > -1 Then
                indRestraintActived = indRestraintFound
                Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVENO") & " No. " & indRestraintActived
                Me.btn_RemoveDiscretRestraints.Enabled = True
            ElseIf Me.indCotationFound > -1 Then
                ' A span-dimension click also selects restraint i. It opens the edit box showing
                ' the span length in the current unit, centred over the span on the upper row.
                indRestraintActived = indCotationFound
                indCotationActived = indCotationFound
                Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVENO") & " No. " & indRestraintActived
                Me.btn_RemoveDiscretRestraints.Enabled = True

                Dim yValueUp As Double = yReference
                yValueUp -= hCotation / MyParAff.CRed
                yValueUp -= 1.5 * hCotation / MyParAff.CRed
                '-------------
                txt_Cotation.Text = GetStringInUnit(MyMember.LateralRestraints.xSections(indCotationFound).x - MyMember.LateralRestraints.xSections(indCotationFound - 1).x, Enum_TypeOfVariable.Length, False)
                ' Screen x of the mid-span minus half the box width. The picture box offset is
                ' added because the box is a sibling of the picture inside the group box.
                txt_Cotation.Left = CInt(xEcran(MyParAff, (MyMember.LateralRestraints.xSections(indCotationFound - 1).x + MyMember.LateralRestraints.xSections(indCotationFound).x) / 2) - txt_Cotation.Width / 2) + img_LateralRestraints.Left
                txt_Cotation.Top = CInt(yEcran(MyParAff, yValueUp) - hCotation) + img_LateralRestraints.Top
                txt_Cotation.Visible = True
                txt_Cotation.Focus()
            ElseIf Me.indCotationSupFound > -1 Then
                ' Opens the cumulative distance from section 0 on the lower row. The selected
                ' restraint does not change.
                indCotationSupActived = indCotationSupFound


                Dim yValueDown As Double = yReference
                yValueDown += MyMember.Section.Htotal
                yValueDown += 2 * hCotation / MyParAff.CRed
                '-------------
                txt_Cotation.Text = GetStringInUnit(MyMember.LateralRestraints.xSections(indCotationSupFound).x - MyMember.LateralRestraints.xSections(0).x, Enum_TypeOfVariable.Length, False)
                txt_Cotation.Left = CInt(xEcran(MyParAff, (MyMember.LateralRestraints.xSections(0).x + MyMember.LateralRestraints.xSections(indCotationSupFound).x) / 2) - txt_Cotation.Width / 2) + img_LateralRestraints.Left
                txt_Cotation.Top = CInt(yEcran(MyParAff, yValueDown) - hCotation) + img_LateralRestraints.Top
                txt_Cotation.Visible = True
                txt_Cotation.Focus()
            ElseIf Me.indRestraintSupFound > -1 Then

                ' The top marker flips only the top flange and keeps the bottom: Both and Inferior
                ' swap, and None and Superior swap.
                Select Case MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges
                    Case enu_RestrainedFlanges.Both
                        MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.Inferior
                    Case enu_RestrainedFlanges.Inferior
                        MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.Both
                    Case enu_RestrainedFlanges.None
                        MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.Superior
                    Case enu_RestrainedFlanges.Superior
                        MyMember.LateralRestraints.xSections(indRestraintSupFound).RestrainedFlanges = enu_RestrainedFlanges.None
                End Select

                indRestraintActived = indRestraintSupFound
                Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVENO") & " No. " & indRestraintActived
                Me.btn_RemoveDiscretRestraints.Enabled = True

            ElseIf Me.indRestraintInfFound > -1 Then

                ' The bottom marker flips only the bottom flange: Both and Superior swap, and
                ' Inferior and None swap.
                Select Case MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges
                    Case enu_RestrainedFlanges.Both
                        MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.Superior
                    Case enu_RestrainedFlanges.Inferior
                        MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.None
                    Case enu_RestrainedFlanges.None
                        MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.Inferior
                    Case enu_RestrainedFlanges.Superior
                        MyMember.LateralRestraints.xSections(indRestraintInfFound).RestrainedFlanges = enu_RestrainedFlanges.Both
                End Select

                indRestraintActived = indRestraintInfFound
                Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVENO") & " No. " & indRestraintActived
                Me.btn_RemoveDiscretRestraints.Enabled = True
            ElseIf indCotationActived > -1 OrElse indCotationSupActived > -1 Then
                UpdateCotation()
            End If
            img_LateralRestraints.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Ends any drag; the next MouseMove returns to hover mode.
    ''' </summary>
    Private Sub img_LateralRestraints_MouseUp(sender As Object, e As MouseEventArgs) Handles img_LateralRestraints.MouseUp
        MouseEvens = Enum_MouseEvens.Null
    End Sub

    ''' <summary>
    ''' Writes the chosen mode into the working copy and refreshes the buttons to match.
    ''' </summary>
    Private Sub rbtn_ContinuousRestraints_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_ContinuousRestraints.CheckedChanged
        MyMember.LateralRestraints.IsContinue = Me.rbtn_ContinuousRestraints.Checked

        ' Switching to discrete with an empty section list builds a new cls_LateralRestraints from
        ' the stored member's length.
        If Not MyMember.LateralRestraints.IsContinue And MyMember.LateralRestraints.xSections.Count = 0 Then
            MyMember.LateralRestraints = New cls_LateralRestraints(tabMembers(indMemberEnCours).Length)
        End If

        ' Add is allowed only in discrete mode with fewer than 11 sections. Uniformise needs at
        ' least one interior restraint.
        Me.btn_AddDiscretRestraints.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11
        Me.btn_UniformiseDistance.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

        ' The selected index survives a switch to continuous, so returning to discrete re-enables
        ' Remove for the same restraint.
        If MyMember.LateralRestraints.IsContinue Then
            Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVE")
            Me.btn_RemoveDiscretRestraints.Enabled = False
        ElseIf indRestraintActived > -1 Then
            Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVENO") & " No. " & indRestraintActived
            Me.btn_RemoveDiscretRestraints.Enabled = True
        End If
        img_LateralRestraints.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds a restraint to the working copy, then reapplies the same enable rules as the mode
    ''' change.
    ''' </summary>
    Private Sub btn_AddDiscretRestraints_Click(sender As Object, e As EventArgs) Handles btn_AddDiscretRestraints.Click
        MyMember.LateralRestraints.AddRestraints()

        Me.btn_AddDiscretRestraints.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11
        Me.btn_UniformiseDistance.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

        img_LateralRestraints.Invalidate()
    End Sub

    ''' <summary>
    ''' Asks for confirmation through the shared frm_MsgBoxYesNo dialog and removes the restraint
    ''' only on Yes.
    ''' </summary>
    Private Sub btn_RemoveDiscretRestraints_Click(sender As Object, e As EventArgs) Handles btn_RemoveDiscretRestraints.Click
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " No. " & indRestraintActived & " ?"

        If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            MyMember.LateralRestraints.RemoveRestraints(indRestraintActived)

            Me.btn_AddDiscretRestraints.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11
            Me.btn_UniformiseDistance.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

            Me.btn_RemoveDiscretRestraints.Text = Bloc("BTNREMOVE")
            Me.btn_RemoveDiscretRestraints.Enabled = False

            ' Selection is cleared because the remaining restraints are renumbered around the
            ' removed index.
            indRestraintActived = -1

            img_LateralRestraints.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Spaces the restraints of the working copy through UniformiseDistances, then refreshes the
    ''' buttons and the picture.
    ''' </summary>
    Private Sub btn_UniformiseDistance_Click(sender As Object, e As EventArgs) Handles btn_UniformiseDistance.Click
        MyMember.LateralRestraints.UniformiseDistances()

        Me.btn_AddDiscretRestraints.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11
        Me.btn_UniformiseDistance.Enabled = Me.rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

        img_LateralRestraints.Invalidate()
    End Sub

    ''' <summary>
    ''' Saves only when the working copy differs from the stored member, so an unchanged OK leaves
    ''' the verification state alone.
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Dim modifValue As Boolean = False

        If tabMembers(indMemberEnCours).LateralRestraints.IsContinue <> MyMember.LateralRestraints.IsContinue Then
            modifValue = True
        End If

        ' When both are discrete, the copies are compared by count, then by positions within 1e-5,
        ' then by restrained flanges in index order. Any difference marks a change.
        If Not MyMember.LateralRestraints.IsContinue AndAlso Not tabMembers(indMemberEnCours).LateralRestraints.IsContinue Then
            If MyMember.LateralRestraints.nbRestraints <> tabMembers(indMemberEnCours).LateralRestraints.nbRestraints Then
                modifValue = True
            Else
                For i As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 1
                    If Math.Abs(MyMember.LateralRestraints.xSections(i).x - tabMembers(indMemberEnCours).LateralRestraints.xSections(i).x) > 0.00001 Then
                        modifValue = True
                        Exit For
                    End If
                Next
            End If

            If Not modifValue Then
                For i As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 1
                    If MyMember.LateralRestraints.xSections(i).RestrainedFlanges <> tabMembers(indMemberEnCours).LateralRestraints.xSections(i).RestrainedFlanges Then
                        modifValue = True
                        Exit For
                    End If
                Next
            End If
        End If

        If modifValue Then
            ' Applies only for EN1993 analysis, discrete restraints and yy bending, and only when
            ' at least one section restrains a single flange.
            If MyMember.ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993 AndAlso Not MyMember.LateralRestraints.IsContinue AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then
                'Application methode N de l'EN1993 en C.R. cas minimum
                For i As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 1
                    If MyMember.LateralRestraints.xSections(i).RestrainedFlanges = enu_RestrainedFlanges.Superior _
                        OrElse MyMember.LateralRestraints.xSections(i).RestrainedFlanges = enu_RestrainedFlanges.Inferior Then
                        MyMember.ECFactors.LTBAnslysis = Enum_LTBAnalysis.LTBeamN
                        MyMember.ECFactors.CorrectionFactor = False
                        Exit For
                    End If
                Next
            End If

            ' The stored member is replaced by a fresh copy of the working copy and marked
            ' modified. Every selected profile is reset to NoVerified and indNDCProfile to -1,
            ' since earlier results no longer match the restraints.
            tabMembers(indMemberEnCours) = New cls_Member(MyMember)
            tabMembers(indMemberEnCours).IsModified()

            For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                tabMembers(indMemberEnCours).SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
            Next

            tabMembers(indMemberEnCours).indNDCProfile = -1
        End If

        ' Closes with or without a save; FormClosed then repaints the main view.
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Repaints the main drawing so any saved change shows.
    ''' </summary>
    Private Sub frm_LateralRestraints_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        frm_MAIN.img_MAIN.Invalidate()
    End Sub
#End Region

#Region "GESTION DE TEXTBOX : txt_Cotation"

    ''' <summary>
    ''' Validates every keystroke against bounds expressed in the display unit (member value times
    ''' kLengthUnits). For a span with x(i-1) = 1000, x(i+1) = 3000, a minimum of 120 and a factor
    ''' of 1, the range is 120 to 1880. A cumulative edit is bounded by absolute positions
    ''' x(i-1)+120 to x(i+1)-120.
    ''' </summary>
    Private Sub txt_Cotation_TextChanged(sender As Object, e As EventArgs) Handles txt_Cotation.TextChanged
        Dim EndOfSAisie As Boolean
        Dim LowerValue, UpperValue, CurrentValue As Double

        If indCotationActived > -1 Or indCotationSupActived > -1 Then

            If indCotationActived > -1 Then
                LowerValue = DistanceBetweenRestraintMin * kLengthUnits(indLengthUnit)
                UpperValue = (MyMember.LateralRestraints.xSections(indCotationActived + 1).x - MyMember.LateralRestraints.xSections(indCotationActived - 1).x - DistanceBetweenRestraintMin) * kLengthUnits(indLengthUnit)
            Else
                LowerValue = (MyMember.LateralRestraints.xSections(indCotationSupActived - 1).x + DistanceBetweenRestraintMin) * kLengthUnits(indLengthUnit)
                UpperValue = (MyMember.LateralRestraints.xSections(indCotationSupActived + 1).x - DistanceBetweenRestraintMin) * kLengthUnits(indLengthUnit)
            End If

            ' A non-zero result means the text is invalid or out of range. Tag "ERROR" then blocks
            ' both UpdateCotation and OK.
            If ValideSaisieTextBox(txt_Cotation.Text, True, True, LowerValue, True, True, UpperValue, False, CurrentValue) <> 0 Then
                'cas où la saisie est provisoirement fausse
                txt_Cotation.ForeColor = ColorError
                GestionErreurTextBox(txt_Cotation, err_Cotation, LowerValue, True, True, UpperValue, True, True, 1, EndOfSAisie, "d", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                'Il peux y avoir erreur finalement pour EndOfSaisie=True (Cas où la valeur saisie est fausse)
                'L'erreur est forcement levée
                txt_Cotation.Tag = "ERROR"

            Else
                'cas où la saisie est correcte
                txt_Cotation.ForeColor = ColorOK
                Me.err_Cotation.SetError(txt_Cotation, String.Empty)
                txt_Cotation.Tag = String.Empty
            End If

            ' OK is enabled again only once the text is valid.
            btn_OK.Enabled = (txt_Cotation.Tag = String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Commits a valid value, converting back with the unit factor. A span edit sets x(i) = x(i-1)
    ''' + value/k; with a factor of 0.001, typing 1.5 adds 1500. A cumulative edit sets x(i) =
    ''' value/k. Afterwards the box is hidden and both edit indices return to -1.
    ''' </summary>
    Private Sub UpdateCotation()
        If txt_Cotation.Tag = String.Empty Then
            If indCotationActived > -1 Then
                MyMember.LateralRestraints.xSections(indCotationActived).x = MyMember.LateralRestraints.xSections(indCotationActived - 1).x + RealNumberFormat(txt_Cotation.Text) / kLengthUnits(indLengthUnit)
            End If

            If indCotationSupActived > -1 Then
                MyMember.LateralRestraints.xSections(indCotationSupActived).x = RealNumberFormat(txt_Cotation.Text) / kLengthUnits(indLengthUnit)
            End If

            Me.err_Cotation.SetError(Me.txt_Cotation, String.Empty)
            txt_Cotation.Tag = String.Empty
            Me.txt_Cotation.Visible = False
            indCotationActived = -1
            indCotationSupActived = -1

        End If
    End Sub

    ''' <summary>
    ''' Esc hides the box without writing the value. Enter commits through UpdateCotation and
    ''' redraws.
    ''' </summary>
    Private Sub txt_Cotation_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cotation.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Escape) ' Touche ESC
                Me.err_Cotation.SetError(Me.txt_Cotation, String.Empty)
                txt_Cotation.Tag = String.Empty
                Me.txt_Cotation.Visible = False

            Case ChrW(Keys.Return) ' Touche Enter
                UpdateCotation()

                img_LateralRestraints.Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' Selecting all text means the first keystroke replaces the shown value.
    ''' </summary>
    Private Sub txt_Cotation_GotFocus(sender As Object, e As EventArgs) Handles txt_Cotation.GotFocus
        txt_Cotation.SelectAll()
    End Sub

    ''' <summary>
    ''' Leaving the box abandons any uncommitted value. The indices reset to -1, so a later
    ''' UpdateCotation writes nothing, and OK is re-enabled.
    ''' </summary>
    Private Sub txt_Cotation_LostFocus(sender As Object, e As EventArgs) Handles txt_Cotation.LostFocus
        Me.err_Cotation.SetError(Me.txt_Cotation, String.Empty)
        txt_Cotation.Tag = String.Empty
        Me.txt_Cotation.Visible = False

        btn_OK.Enabled = True
        indCotationActived = -1
        indCotationSupActived = -1
    End Sub

#End Region

End Class
