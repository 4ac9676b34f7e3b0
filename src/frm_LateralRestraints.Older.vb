''' <summary>
''' Edits the lateral restraints of the member at tabMembers(indMemberEnCours) on a working
''' cls_Member built when the form loads, and writes it back only when OK finds a difference. The
''' picture box drives the editing: Paint draws the member and measures the dimension-text height,
''' MouseMove either hit-tests through WhereIsTheMouse or drags a restraint, and MouseDown turns
''' what was hit into a selection or opens txt_Cotation over a dimension. Index fields hold -1 for
''' "none". The *Found fields describe what is under the cursor and the *Actived fields what is
''' selected or being edited, so a hover must set them before a click can act. Typed dimensions are
''' checked in TextChanged and applied by UpdateCotation.
''' </summary>
Public Class frm_LateralRestraints

    Dim BlocError As New Dictionary(Of String, String)    ' Récupération du message d'erreur dans la langue
    Dim Bloc As New Dictionary(Of String, String)         ' Récupération de tous les autres messages dans la langue

    ''' <summary>
    ''' Smallest gap kept between neighbouring restraint positions, in the member's length units;
    ''' InitialiseWindow sets it to one fiftieth of the member length.
    ''' </summary>
    Dim DistanceBetweenRestraintMin As Double

    ''' <summary>
    ''' Working member edited by the whole form; only btn_OK_Click puts it back into tabMembers.
    ''' </summary>
    Dim MyMember As cls_Member = Nothing

    ''' <summary>
    ''' Display parameters handed to Draw and to the xLocal, yLocal, xEcran and yEcran conversions
    ''' between screen pixels and member coordinates.
    ''' </summary>
    Dim MyParAff As strucAffichage
    Dim MyPenHide As New Pen(Color.Black)

    Dim MessageRemoveText As String

    ''' <summary>
    ''' English defaults, replaced by GestionLangue when the language block has the keys.
    ''' </summary>
    Dim str_ClickToEdit As String = "Click to edit"
    Dim str_ClickToSelect As String = "Click to select"
    Dim str_MouseDownAndMove As String = "Mouse down and Move"
    Dim str_Top As String = "Top"
    Dim str_Bottom As String = "Bottom"

    ''' <summary>
    ''' Last cursor position; MouseMove compares against it so tooltips are only reset on real
    ''' movement, and a drag starts only once the cursor leaves the MouseDown point.
    ''' </summary>
    Dim MousePos As Point

    ''' <summary>
    ''' Lower-row dimension under the cursor; dimension i spans xSections(i - 1) to xSections(i).
    ''' </summary>
    Dim indCotationFound As Integer
    ''' <summary>
    ''' Upper-row dimension under the cursor, measured from xSections(0) to xSections(i).
    ''' </summary>
    Dim indCotationSupFound As Integer
    ''' <summary>
    ''' Dimension whose value is open in txt_Cotation, used by TextChanged and UpdateCotation.
    ''' </summary>
    Dim indCotationActived As Integer
    Dim indCotationSupActived As Integer

    ''' <summary>
    ''' Interior restraint under the cursor, held fixed during a drag because WhereIsTheMouse is not
    ''' called while the button is down.
    ''' </summary>
    Dim indRestraintFound As Integer
    Dim indRestraintActived As Integer

    ''' <summary>
    ''' Height of one line of dimension text in pixels, set by Paint; hit-test tolerances are zero
    ''' until the first paint.
    ''' </summary>
    Dim hCotation As Double
    Dim yReference As Double = 0.0

    Dim MouseEvens As Enum_MouseEvens

#Region "Load and Initialisation"

    ''' <summary>
    ''' Texts must be loaded before InitialiseWindow, which reads Bloc for the remove button
    ''' caption.
    ''' </summary>
    Private Sub frm_LateralRestraints_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*************************************************************************
        'Chargement de la feuille_Principale

        GestionLangue()
        InitialiseWindow()
    End Sub

    Private Sub GestionLangue()
        '**************************************************************************************
        'Chargement de tous les textes en fonction de la langue
        '**************************************************************************************
        'Mise en variable string de tous les textes en fonction de la langues
        Dim ReadText As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMLATERALRESTRAINTS")
        ReadText.CreationBloc(Bloc)

        'Mise en variable des messages d'erreur en fonction de la langue
        Dim ReadTextError As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        ReadTextError.CreationBloc(BlocError)

        ' Bloc.Item throws if a key is missing; the catch shows the language error and leaves the
        ' remaining captions and strings at their defaults.
        Try
            Me.Text = Bloc.Item("TITLE")
            grp_LateralRestraints.Text = String.Empty
            rbtn_ContinuousRestraints.Text = Bloc.Item("RBTNCONTINUE")
            rbtn_DiscretRestraints.Text = Bloc.Item("RBTNDISCRET")
            btn_AddDiscretRestraints.Text = Bloc.Item("BTNADD")
            btn_UniformiseDistance.Text = Bloc.Item("BTNUNIFORM")
            btn_OK.Text = Bloc.Item("BTNOK")
            btn_Cancel.Text = Bloc.Item("BTNCANCEL")

            MessageRemoveText = Bloc.Item("MESSAGEREMOVE")
            str_ClickToEdit = Bloc.Item("CLICKTOEDIT")
            str_ClickToSelect = Bloc.Item("CLICKTOSELECT")
            str_MouseDownAndMove = Bloc.Item("DOWNANDMOVE")
            str_Top = Bloc.Item("TOP")
            str_Bottom = Bloc.Item("BOTTOM")
        Catch ex As Exception
            MsgBox(BlocError.Item("LANGUE"), MsgBoxStyle.Critical, Text)
            Exit Sub
        End Try

    End Sub

    Private Sub InitialiseWindow()
        hlp_LateralRestraints.HelpNamespace = FileMEMBER.Help

        ' Example: a member 5000 long gives a minimum gap of 100.
        DistanceBetweenRestraintMin = (tabMembers(indMemberEnCours).Length / 50.0)

        txt_Cotation.Visible = False

        MyMember = New cls_Member(tabMembers(indMemberEnCours))

        rbtn_ContinuousRestraints.Checked = MyMember.LateralRestraints.IsContinue
        rbtn_DiscretRestraints.Checked = Not (MyMember.LateralRestraints.IsContinue)
        ' Adding is offered only in discrete mode and while nbRestraints is below 11.
        btn_AddDiscretRestraints.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11
        ' Uniformising needs more than two points, meaning at least one interior restraint between
        ' the two ends.
        If MyMember.LateralRestraints.nbRestraints > 2 Then
            btn_UniformiseDistance.Enabled = rbtn_DiscretRestraints.Checked
        Else
            btn_UniformiseDistance.Enabled = False
        End If

        btn_RemoveDiscretRestraints.Text = Bloc.Item("BTNREMOVE")
        btn_RemoveDiscretRestraints.Enabled = False

        ' Nothing is selected or being edited when the form opens.
        MouseEvens = Enum_MouseEvens.Null
        indRestraintActived = -1
        indCotationActived = -1
        indCotationSupActived = -1

        PrepareErreurTextBox(err_Cotation, txt_Cotation, False)

    End Sub


#End Region

#Region "OnPaint"

    ''' <summary>
    ''' The hover and selection indices are passed to Draw so it can show what is under the cursor
    ''' and what is selected.
    ''' </summary>
    Private Sub img_LateralRestraints_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_LateralRestraints.Paint
        '-------------------------------------------------------------------------------------------------------------------------------
        'Dessin de la pièce

        'Draw the current profile
        MyMember.Draw(e.Graphics, MyParAff, img_LateralRestraints.Width, img_LateralRestraints.Height, -1,
                      True, True, False, True, indCotationSupFound, indCotationSupActived, indRestraintFound, indRestraintActived, indCotationFound, indCotationActived, yReference,
                      Enum_Windows.Restraints, -1, -1, False, False, False, False, False, False, str_Top, str_Bottom, True)


        'Déterminer la hauteur de la cotation
        hCotation = e.Graphics.MeasureString("X", MyFontCotation).Height

    End Sub

#End Region

#Region "Mouse Direction"

    Private Sub img_LateralRestraints_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles img_LateralRestraints.MouseMove
        '**********************************************************************************************************
        'Modification de la position d'une lateral restrainte en la déplaçant (Drag and Drog)
        'ou la position d'une cote si celle-ci a été cliquée

        If MouseEvens = Enum_MouseEvens.MouseDown Then
            'On est restée appuyé sur le clique gauche et on a Draggé la lateral restraint 
            If (MousePos.X <> e.X OrElse MousePos.Y <> e.Y) AndAlso indRestraintFound > -1 Then

                Dim xReal As Double = xLocal(MyParAff, e.X)

                ' Example: neighbours at 1000 and 2000, minimum 100, cursor at 1050 gives 1100;
                ' cursor at 1950 gives 1900. If the gap cannot hold both margins, the lower
                ' neighbour's limit wins.
                If xReal - MyMember.LateralRestraints.xSections(indRestraintFound - 1) < DistanceBetweenRestraintMin Then
                    MyMember.LateralRestraints.xSections.Item(indRestraintFound) = MyMember.LateralRestraints.xSections(indRestraintFound - 1) + DistanceBetweenRestraintMin
                ElseIf MyMember.LateralRestraints.xSections(indRestraintFound + 1) - xReal < DistanceBetweenRestraintMin Then
                    MyMember.LateralRestraints.xSections.Item(indRestraintFound) = MyMember.LateralRestraints.xSections(indRestraintFound + 1) - DistanceBetweenRestraintMin
                Else
                    MyMember.LateralRestraints.xSections.Item(indRestraintFound) = xReal
                End If

                img_LateralRestraints.Invalidate()
            End If

        Else

            ' Hover branch: refresh the hit indices, then pick cursor and tooltip; a restraint hit
            ' overrides the hand cursor because it is tested last.
            WhereIsTheMouse(e.X, e.Y)

            img_LateralRestraints.Cursor = Cursors.Default

            If indCotationFound > -1 Then
                img_LateralRestraints.Cursor = Cursors.Hand
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then
                    tip_Restraint.SetToolTip(img_LateralRestraints, str_ClickToEdit) 'Click for edit restraints
                End If
            End If

            If indCotationSupFound > -1 Then
                img_LateralRestraints.Cursor = Cursors.Hand
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_ClickToEdit) 'Click for edit restraints
            End If

            If indRestraintFound > -1 Then
                img_LateralRestraints.Cursor = Cursors.SizeWE
                If MousePos.X <> e.X OrElse MousePos.Y <> e.Y Then tip_Restraint.SetToolTip(img_LateralRestraints, str_ClickToSelect & vbCrLf & str_MouseDownAndMove) 'Click for edit restraints
            End If

            ' Nothing under the cursor, so any tooltip left from an earlier hover is cleared.
            If indCotationFound = -1 AndAlso indCotationSupFound = -1 AndAlso indRestraintFound = -1 Then
                tip_Restraint.RemoveAll()
            End If

            MousePos.X = e.X
            MousePos.Y = e.Y

            ' Repaint on every move so Draw can follow the changing hover indices.
            img_LateralRestraints.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Resets all three hover indices, then sets at most one restraint or lower dimension, plus an
    ''' upper dimension only for the selected restraint.
    ''' </summary>
    Private Sub WhereIsTheMouse(ByVal xMouse As Double, ByVal yMouse As Double)
        '**********************************************************************************************************
        'On regarde si la souris est soit sur l'une des cotations ou sur l'une des lateral restraints

        indRestraintFound = -1
        indCotationFound = -1
        indCotationSupFound = -1

        ' Hit testing only applies to discrete restraints with at least one interior point;
        ' otherwise all indices stay -1.
        If MyMember.LateralRestraints.nbRestraints > 2 And Not MyMember.LateralRestraints.IsContinue Then
            Dim xLoc = xLocal(MyParAff, CSng(xMouse)) 'coordonnées locales cartésiennes
            Dim yLoc = yLocal(MyParAff, CSng(yMouse)) 'coordonnées locales cartésiennes

            'Recherche du restraint sous la souris ?
            For i As Integer = 1 To MyMember.LateralRestraints.nbRestraints - 2
                ' The restraint is hit within half of hCotation / CRed horizontally of its
                ' position and vertically of mid-height of the section.
                If Math.Abs(MyMember.LateralRestraints.xSections(i) - xLoc) <= hCotation / MyParAff.CRed / 2.0 Then
                    If Math.Abs(MyMember.Section.Ht / 2.0 - yLoc) <= hCotation / MyParAff.CRed / 2.0 Then
                        indRestraintFound = i
                        Exit For
                    End If
                End If
            Next

            ' A restraint hit takes priority, so dimensions are only searched when no restraint is
            ' under the cursor.
            If indRestraintFound = -1 Then

                'Calcul de la position des cotations
                Dim yCotation As Double = yReference
                Dim yCotationSup As Double = yReference

                ' The lower dimension row sits 2.5 text heights below yReference; the same offset
                ' is used to place txt_Cotation in MouseDown.
                yCotation -= hCotation / MyParAff.CRed
                yCotation -= 1.5 * hCotation / MyParAff.CRed

                ' The upper row sits one text height above the top of the section.
                yCotationSup += MyMember.Section.Ht
                yCotationSup += hCotation / MyParAff.CRed

                'Recherche d'une cotation sous la souris ?
                For i As Integer = 1 To MyMember.LateralRestraints.nbRestraints - 2
                    ' The first lower dimension whose span contains the cursor wins and ends the
                    ' loop.
                    If Math.Abs(yLoc - yCotation) < hCotation / MyParAff.CRed / 2.0 AndAlso
                        MyMember.LateralRestraints.xSections(i - 1) <= xLoc AndAlso
                        MyMember.LateralRestraints.xSections(i) >= xLoc Then indCotationFound = i : Exit For
                    ' The upper dimension exists only for the currently selected restraint, from
                    ' the first point to that restraint.
                    If indRestraintActived = i Then
                        If Math.Abs(yLoc - yCotationSup) < hCotation / MyParAff.CRed / 2.0 AndAlso
                            MyMember.LateralRestraints.xSections(0) <= xLoc AndAlso
                            MyMember.LateralRestraints.xSections(i) >= xLoc Then indCotationSupFound = i
                    End If
                Next

            End If

        End If


    End Sub

    Private Sub img_LateralRestraints_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles img_LateralRestraints.MouseDown

        MousePos.X = e.X
        MousePos.Y = e.Y

        If e.Button = Windows.Forms.MouseButtons.Left Then

            MouseEvens = Enum_MouseEvens.MouseDown

            ' When the click is on nothing (indCotationFound = -1), this block commits any pending
            ' dimension edit, hides the text box and re-enables OK.
            If indCotationFound = -1 OrElse
                        (indCotationFound > -1 AndAlso indCotationActived <> indCotationFound) OrElse
                                (indCotationSupFound = -1 OrElse
                                    (indCotationSupFound > -1 AndAlso indCotationSupActived <> indCotationSupFound)) Then
                If indRestraintFound = -1 AndAlso indCotationFound = -1 AndAlso indCotationSupFound = -1 AndAlso (indCotationActived > -1 OrElse indCotationSupActived > -1) Then UpdateCotation()
                txt_Cotation.Visible = False
                btn_OK.Enabled = True
            End If


            'If no cotation is selected and lateral restraint is found
            If indRestraintFound > -1 Then
                ' Selecting a restraint enables removal, with its index shown on the button.
                indRestraintActived = indRestraintFound
                btn_RemoveDiscretRestraints.Text = Bloc.Item("BTNREMOVENO") & " No. " & indRestraintActived
                btn_RemoveDiscretRestraints.Enabled = True

            ElseIf indCotationFound > -1 Then

                ' Clicking a lower dimension selects the restraint at its right end and opens it
                ' for editing.
                indRestraintActived = indCotationFound
                indCotationActived = indCotationFound
                btn_RemoveDiscretRestraints.Text = Bloc.Item("BTNREMOVENO") & " No. " & indRestraintActived
                btn_RemoveDiscretRestraints.Enabled = True

                'Position du texte de la cotation
                Dim y As Double = yReference
                y -= hCotation / MyParAff.CRed
                y -= 1.5 * hCotation / MyParAff.CRed

                ' Example: points at 1000 and 2500 show a gap of 1500, converted to the display
                ' unit.
                txt_Cotation.Text = GetStringInUnit(MyMember.LateralRestraints.xSections(indCotationFound) - MyMember.LateralRestraints.xSections(indCotationFound - 1), Enum_TypeOfVariable.Length, False)
                ' Centred on the midpoint of the span; the picture box offset is added because
                ' txt_Cotation is placed in the picture box's container coordinates.
                txt_Cotation.Left = CInt(xEcran(MyParAff, (MyMember.LateralRestraints.xSections(indCotationFound - 1) + MyMember.LateralRestraints.xSections(indCotationFound)) / 2.0) - txt_Cotation.Width / 2) + img_LateralRestraints.Left
                txt_Cotation.Top = CInt(yEcran(MyParAff, y) - hCotation) + img_LateralRestraints.Top

                txt_Cotation.Visible = True
                txt_Cotation.Focus()

                'make seen cotation sup
            ElseIf indCotationSupFound > -1 Then
                ' The upper dimension is edited without changing the selected restraint.
                indCotationSupActived = indCotationSupFound

                'Position du texte de la cotation
                Dim y As Double = yReference
                y += MyMember.Section.Ht
                y += hCotation / MyParAff.CRed
                ' Shows the distance from the first point to restraint i; UpdateCotation stores
                ' the typed value as the absolute position of that restraint.
                txt_Cotation.Text = GetStringInUnit(MyMember.LateralRestraints.xSections(indCotationSupFound) - MyMember.LateralRestraints.xSections(0), Enum_TypeOfVariable.Length, False)
                txt_Cotation.Left = CInt(xEcran(MyParAff, (MyMember.LateralRestraints.xSections(0) + MyMember.LateralRestraints.xSections(indCotationSupFound)) / 2.0) - txt_Cotation.Width / 2) + img_LateralRestraints.Left
                txt_Cotation.Top = CInt(yEcran(MyParAff, y) - hCotation) + img_LateralRestraints.Top

                txt_Cotation.Visible = True
                txt_Cotation.Focus()


            ElseIf indCotationActived > -1 OrElse indCotationSupActived > -1 Then
                'Actualisation de la lateral restraints qui avait été modifiée au préalable
                UpdateCotation()
            End If

            img_LateralRestraints.Invalidate()
        End If
    End Sub

    Private Sub img_LateralRestraints_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles img_LateralRestraints.MouseUp
        ' Ends any drag; MouseMove returns to hover hit-testing.
        MouseEvens = Enum_MouseEvens.Null
    End Sub

#End Region

#Region "OnClick (Radiobutton, AddDiscretRestraint, ApplyContinuous, OK, Cancel, ...)"

    ''' <summary>
    ''' Fires for both check and uncheck of the pair, so the mode always follows the continuous
    ''' button.
    ''' </summary>
    Private Sub rbtn_ContinuousRestraints_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_ContinuousRestraints.CheckedChanged
        MyMember.LateralRestraints.IsContinue = rbtn_ContinuousRestraints.Checked

        ' Switching to discrete with no points yet builds a fresh restraint set from the member
        ' length, so the drawing and hit tests have positions to work with.
        If Not (MyMember.LateralRestraints.IsContinue) And MyMember.LateralRestraints.xSections.Count = 0 Then
            MyMember.LateralRestraints = New cls_LateralRestraints(tabMembers(indMemberEnCours).Length)
        End If

        btn_AddDiscretRestraints.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11

        btn_UniformiseDistance.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

        ' In continuous mode removal is disabled; going back to discrete restores the button for a
        ' restraint still selected.
        If MyMember.LateralRestraints.IsContinue Then
            btn_RemoveDiscretRestraints.Text = Bloc.Item("BTNREMOVE")
            btn_RemoveDiscretRestraints.Enabled = False
        Else
            If indRestraintActived > -1 Then
                btn_RemoveDiscretRestraints.Text = Bloc.Item("BTNREMOVENO") & " No. " & indRestraintActived
                btn_RemoveDiscretRestraints.Enabled = True
            End If
        End If

        img_LateralRestraints.Invalidate()
    End Sub

    Private Sub btn_AddDiscretRestraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddDiscretRestraints.Click
        ' After each add, remove or uniformise, the add and uniformise buttons are recomputed with
        ' the same limits as in InitialiseWindow.
        MyMember.LateralRestraints.AddRestraints()

        btn_AddDiscretRestraints.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11

        btn_UniformiseDistance.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2
        img_LateralRestraints.Invalidate()
    End Sub

    Private Sub btn_RemoveDiscretRestraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemoveDiscretRestraints.Click

        'Create a messageBox
        frm_MsgBoxYesNo.Text = Text
        ' Reuses the shared Yes/No dialog, showing the localized question with the selected
        ' restraint's index.
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = MessageRemoveText & " No. " & indRestraintActived & " ?"

        If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then

            ' Removes the selected index; selection is then cleared because the indices of later
            ' restraints may no longer match.
            MyMember.LateralRestraints.RemoveRestraints(indRestraintActived)

            btn_AddDiscretRestraints.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11
            btn_UniformiseDistance.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

            'Initialiser la possibilité de supprimer un raiditeur
            btn_RemoveDiscretRestraints.Text = Bloc.Item("BTNREMOVE")
            btn_RemoveDiscretRestraints.Enabled = False
            indRestraintActived = -1

            img_LateralRestraints.Invalidate()
        End If
    End Sub


    Private Sub btn_UniformiseDistance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UniformiseDistance.Click
        MyMember.LateralRestraints.UniformiseDistances()

        btn_AddDiscretRestraints.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints < 11

        btn_UniformiseDistance.Enabled = rbtn_DiscretRestraints.Checked And MyMember.LateralRestraints.nbRestraints > 2

        img_LateralRestraints.Invalidate()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        'Vérification si les lateral restraints ont été changés
        Dim msgChange As Boolean = False

        ' A change is a switch of mode or, when both are discrete, a different count or any
        ' position not exactly equal.
        If tabMembers(indMemberEnCours).LateralRestraints.IsContinue <> MyMember.LateralRestraints.IsContinue Then msgChange = True

        If Not MyMember.LateralRestraints.IsContinue AndAlso Not tabMembers(indMemberEnCours).LateralRestraints.IsContinue Then
            If MyMember.LateralRestraints.nbRestraints <> tabMembers(indMemberEnCours).LateralRestraints.nbRestraints Then
                msgChange = True
            Else
                ' Counts are equal here, so the same index is valid in both lists.
                For i As Integer = 0 To MyMember.LateralRestraints.xSections.Count - 1
                    If MyMember.LateralRestraints.xSections(i) <> tabMembers(indMemberEnCours).LateralRestraints.xSections(i) Then
                        msgChange = True : Exit For
                    End If
                Next
            End If
        End If

        If msgChange Then

            ' The stored member is replaced by one built from the working member, flagged
            ' modified, every selected profile is marked not verified and indNDCProfile is reset
            ' to -1, so results must be recomputed.
            tabMembers(indMemberEnCours) = New cls_Member(MyMember)
            tabMembers(indMemberEnCours).IsModified()

            For j As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                tabMembers(indMemberEnCours).SelectedProfiles(j).VerifiedState = Enum_VerifiedState.NoVerified
            Next
            tabMembers(indMemberEnCours).indNDCProfile = -1

        End If

        ' With no change the stored member is left untouched.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without writing MyMember back into tabMembers.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        'Fermeture de la fenêtre
        Me.Close()
    End Sub

    Private Sub frm_LateralRestraints_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The main drawing is refreshed on any close so it shows the current member.
        frm_MAIN.img_MAIN.Invalidate()
    End Sub

#End Region

#Region "Value Edit"

    ''' <summary>
    ''' Checks the typed dimension against the range allowed by the neighbours and flags errors
    ''' through Tag, which UpdateCotation and btn_OK depend on.
    ''' </summary>
    Private Sub txt_Cotation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cotation.TextChanged
        '*********************************************************************************************************
        'Contrôle du texte et affichage du résultat de la longueur de la tolle
        Dim _Err As Boolean
        Dim minLength As Double
        Dim maxLength As Double
        Dim longueurTole As Double

        If indCotationActived > -1 Or indCotationSupActived > -1 Then

            ' Lower dimension: the gap may run from the minimum up to the neighbours' span minus
            ' one minimum gap. Example: neighbours at 1000 and 3000, minimum 100, gives 100 to
            ' 1900 before the unit factor.
            If indCotationActived > -1 Then
                minLength = DistanceBetweenRestraintMin * kLengthUnits(indLengthUnit)
                maxLength = (MyMember.LateralRestraints.xSections(indCotationActived + 1) - MyMember.LateralRestraints.xSections(indCotationActived - 1) - DistanceBetweenRestraintMin) * kLengthUnits(indLengthUnit)
            Else
                ' Upper dimension: the value is an absolute position, bounded by each neighbour
                ' plus or minus the minimum gap, e.g. 1100 to 2900 for neighbours at 1000 and
                ' 3000.
                minLength = (MyMember.LateralRestraints.xSections(indCotationSupActived - 1) + DistanceBetweenRestraintMin) * kLengthUnits(indLengthUnit)
                maxLength = (MyMember.LateralRestraints.xSections(indCotationSupActived + 1) - DistanceBetweenRestraintMin) * kLengthUnits(indLengthUnit)
            End If

            ' A non-zero result is treated as invalid input in the test below.
            Dim valueEntered As Integer = ValideSaisieTextBox(txt_Cotation.Text, True, True, minLength, True, True, maxLength, False, longueurTole)

            If valueEntered Then
                txt_Cotation.ForeColor = ColorError
                GestionErreurTextBox(txt_Cotation, err_Cotation, CSng(minLength), True, True, CSng(maxLength), True, True, 1.0, _Err, "d", BlocError.Item("ERRVALEUR"), BlocError.Item("ERRVALNUM"), BlocError.Item("ERRVALHLIM"), "")
                ' Tag "ERROR" blocks both OK and the commit in UpdateCotation until the text is
                ' valid again.
                txt_Cotation.Tag = "ERROR"
            Else
                txt_Cotation.ForeColor = ColorOK
                err_Cotation.SetError(txt_Cotation, "")
                txt_Cotation.Tag = ""
            End If

            btn_OK.Enabled = txt_Cotation.Tag = String.Empty

        End If

    End Sub

    ''' <summary>
    ''' Applies the open dimension to the working member only when Tag shows a valid value; with an
    ''' error nothing changes and the text box stays open.
    ''' </summary>
    Private Sub UpdateCotation()
        '******************************************************************************************
        'Modification d'une dimension
        If txt_Cotation.Tag = String.Empty Then
            If indCotationActived > -1 Then
                ' Dividing by the unit factor brings the typed value back to member units. Example
                ' with factor 1: previous point 1000 and 1500 typed puts the restraint at 2500.
                MyMember.LateralRestraints.xSections(indCotationActived) = MyMember.LateralRestraints.xSections(indCotationActived - 1) + CDbl(RealNumberFormat(txt_Cotation.Text)) / kLengthUnits(indLengthUnit)
            End If
            If indCotationSupActived > -1 Then
                MyMember.LateralRestraints.xSections(indCotationSupActived) = CDbl(RealNumberFormat(txt_Cotation.Text)) / kLengthUnits(indLengthUnit)
            End If
            err_Cotation.SetError(txt_Cotation, "")
            txt_Cotation.Tag = String.Empty
            txt_Cotation.Visible = False
            ' Clearing both edit indices ends the edit, so later calls do nothing until another
            ' dimension is opened.
            indCotationActived = -1
            indCotationSupActived = -1
            img_LateralRestraints.Invalidate()
        End If
    End Sub


#Region "txt_MesureTole"

    Private Sub txt_Cotation_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cotation.KeyPress
        '*********************************************************************************************************
        'Si on appuie sur ESCAPE, on ne retiens pas la valeur ave nt l'action de QUIT 
        '(Chaque TextBox possèdent les propriétés : KeyPreview = True)
        'à ENTREE, on valide la valeur DIMENSION

        Select Case e.KeyChar
            ' Escape hides the box and discards the typed value without touching the positions.
            Case ChrW(Keys.Escape)
                err_Cotation.SetError(txt_Cotation, "")
                txt_Cotation.Tag = ""
                txt_Cotation.Visible = False
            ' Enter commits through the same path as clicking elsewhere.
            Case ChrW(Keys.Return)
                UpdateCotation()
        End Select

    End Sub

    Private Sub txt_Cotation_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cotation.GotFocus
        '*********************************************************************************************************
        'On sélectionne tout le texte du txt_Mesure si on passe dans le Textbox
        txt_Cotation.SelectAll()
    End Sub

    ''' <summary>
    ''' Leaving the box drops the edit: the indices are reset, so UpdateCotation will not apply the
    ''' text afterwards.
    ''' </summary>
    Private Sub txt_Cotation_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cotation.LostFocus
        '*********************************************************************************************************
        'Lorsque l'on sort du txt_Mesure, on initialise toutes les variables
        err_Cotation.SetError(txt_Cotation, "")

        txt_Cotation.Tag = ""
        txt_Cotation.Visible = False

        btn_OK.Enabled = True

        indCotationActived = -1
        indCotationSupActived = -1
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Records whether the left button is held over the picture box, which switches MouseMove
    ''' between dragging and hovering.
    ''' </summary>
    Private Enum Enum_MouseEvens As Integer
        Null = 0
        MouseDown = 1
    End Enum

End Class
