' Lets the user drag point loads and the ends of distributed loads along a member drawn in
' pic_Loads, and on OK writes the edited load cases back to the stored member. A plain pointer
' move runs WhereIsTheMouse, and the cursor changes when that leaves entries in indLoadFound. A
' left press on such a spot sets MouseEvens to MouseDown and records which end of a distributed
' load is held. Later moves change the working copy MyMember, refresh the table cells, recompute
' the diagrams and redraw. Releasing ends the drag. btn_OK_Click warns about load cases with no
' load, compares MyMember with tabMembers(indMemberEnCours), and copies the cases over only when
' something differs.
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

    'Member affecté par les charges

    'Variable de suivi des cas de charges

    'Texte : absence de charges

    'Paramètres d'affichage

    'Liste des charges survolées par la souris

    'Type de souris en cours./Evenement

#Region "Souris/Mouvements"

    ''' <summary>
    ''' Drives both dragging and hovering from the shared MouseEvens flag. While it is MouseDown,
    ''' the held load, chosen by indConcentratedEnCours or indDistributedEnCours on the current load
    ''' case, follows the pointer. Otherwise only the hover analysis and the cursor are updated.
    ''' </summary>
    Private Sub pic_Loads_MouseMove(sender As Object, _
                                    e As System.Windows.Forms.MouseEventArgs) Handles pic_Loads.MouseMove

        ' MouseEvens is MouseDown only between pic_Loads_MouseDown and pic_Loads_MouseUp, so this
        ' branch is the drag.
        If MouseEvens = Enum_MouseEvens.MouseDown Then

            Dim d As Double

            ' The result is compared with 0 and MyMember.Length below, so d is used as a position
            ' along the member in the member's own length units, not in pixels.
            d = xLocal(MyParAff, e.X)

            ' While the multiple-selection dialog is in use, the drag changes no load, but the
            ' lists are still cleared and the view redrawn below.
            If MultipleSelectionDialog = False Then

                ' Tab 0 edits the strong-axis lists (ConcentratedLoads, DistributedLoads). Any
                ' other tab edits the _zz lists, so the two branches below mirror each other.
                If tab_BendingAxis.SelectedIndex = 0 Then

                    'Déplacement des charges : 

                    'Axe fort (yy)
                    'Déplacement des charges concentrées
                    '-----------------------------------
                    If indConcentratedEnCours > -1 Then

                        ' The point load is clamped to the member. For example, with Length 6 a
                        ' pointer at 7.2 puts x at 6, and a pointer at -0.3 puts x at 0.
                        If d < 0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x = 0
                        ElseIf d > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x = MyMember.Length
                        Else
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x = d
                        End If
                        ' Load index i is shown on row i + 1 of the table, and column 1 holds its
                        ' position. The cell is rewritten on each move so the typed value tracks
                        ' the drag, converted to display units by GetStringInUnit.
                        tpanel_ConcentratedLoads.GetControlFromPosition(1, indConcentratedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x, _
                                            Enum_TypeOfVariable.Length, False)

                        'Déplacement des charges réparties
                        '---------------------------------
                    ElseIf indDistributedEnCours > -1 Then

                        ' These hold the load's ends and intensities from before this move, so
                        ' that a swap of ends below can read the old values after some fields have
                        ' been overwritten.
                        Dim x10, x20, q10, q20 As Double

                        ' The position is clamped onto the beam first, so the dragged end is the
                        ' one moved, whichever end it is.
                        If d < 0 Then d = 0
                        If d > MyMember.Length Then d = MyMember.Length
                        If d < 0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = 0

                        ElseIf d > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = MyMember.Length

                        Else

                            ' The snapshot is taken only after clamping, and every branch below
                            ' writes from these copies or from d.
                            x10 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1
                            x20 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2
                            q10 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1
                            q20 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2

                            ' booDistributedLeft says which end is held: True for the x1 end,
                            ' False for the x2 end. It is set on mouse down and flips here when
                            ' the held end passes the other one.
                            If booDistributedLeft = True Then

                                ' The held left end has passed the fixed right end, so the ends
                                ' swap roles. The old right end becomes x1 with its intensity, and
                                ' the held end becomes x2 carrying its own intensity. For example,
                                ' x1=2, q1=10, x2=5, q2=4 dragged to d=6 gives x1=5, q1=4, x2=6,
                                ' q2=10. Later moves then drive x2.
                                If d > x20 Then
                                    booDistributedLeft = False

                                    'Affectation des valeurs selon le type de slider
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = x20
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1 = q20
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2 = q10
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = d

                                Else
                                    'Affectation des valeurs selon le type de slider                            
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = d
                                End If

                            Else

                                ' This mirrors the case above for a held right end moving left of
                                ' x1. For example, x1=2, q1=10, x2=5, q2=4 dragged to d=1 gives
                                ' x1=1, q1=4, x2=2, q2=10. The flag flips so later moves drive x1.
                                If d < x10 Then
                                    booDistributedLeft = True
                                    'Affectation des valeurs selon le type de slider                            
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1 = d
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = x10
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1 = q20
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2 = q10
                                Else

                                    'Affectation des valeurs selon le type de slider
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2 = d
                                End If

                            End If

                        End If

                        'Mise à jour de l'affichage
                        tpanel_DistributedLoads.GetControlFromPosition(1, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1, _
                                            Enum_TypeOfVariable.Length, False)
                        ' Columns 1 to 4 of the load's row show x1, q1, x2 and q2. All four are
                        ' rewritten because a swap changes every one of them.
                        tpanel_DistributedLoads.GetControlFromPosition(2, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1, _
                                            Enum_TypeOfVariable.LineForce, False)
                        tpanel_DistributedLoads.GetControlFromPosition(3, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2, _
                                           Enum_TypeOfVariable.Length, False)
                        tpanel_DistributedLoads.GetControlFromPosition(4, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2, _
                                            Enum_TypeOfVariable.LineForce, False)
                    End If

                Else

                    'Axe faible (zz)
                    'Déplacement des charges concentrées
                    '-----------------------------------
                    If indConcentratedEnCours > -1 Then
                        ' Same clamping of a point load to 0..Length as on the strong axis,
                        ' applied to the weak-axis list.
                        If d < 0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x = 0
                        ElseIf d > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x = MyMember.Length
                        Else
                            MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x = d
                        End If
                        tpanel_ConcentratedLoads_zz.GetControlFromPosition(1, indConcentratedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x, _
                                            Enum_TypeOfVariable.Length, False)

                        'Déplacement des charges réparties
                        '---------------------------------
                    ElseIf indDistributedEnCours > -1 Then

                        ' The weak-axis distributed load follows the same end-swapping rules as
                        ' the strong-axis branch, working on DistributedLoads_zz and
                        ' tpanel_DistributedLoads_zz.
                        Dim x10, x20, q10, q20 As Double

                        ' Same clamping as on the strong axis when the pointer is off the beam.
                        If d < 0 Then d = 0
                        If d > MyMember.Length Then d = MyMember.Length
                        If d < 0 Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = 0

                        ElseIf d > MyMember.Length Then
                            MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = MyMember.Length

                        Else

                            x10 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1
                            x20 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2
                            q10 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1
                            q20 = MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2

                            ' Weak-axis copy of the held-end logic. Passing the other end swaps x
                            ' and q between the ends and flips booDistributedLeft.
                            If booDistributedLeft = True Then

                                If d > x20 Then
                                    booDistributedLeft = False

                                    'Affectation des valeurs selon le type de slider
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = x20
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1 = q20
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2 = q10
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = d

                                Else
                                    'Affectation des valeurs selon le type de slider                            
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = d
                                End If

                            Else

                                If d < x10 Then
                                    booDistributedLeft = True
                                    'Affectation des valeurs selon le type de slider                            
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1 = d
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = x10
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1 = q20
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2 = q10
                                Else

                                    'Affectation des valeurs selon le type de slider
                                    MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2 = d
                                End If

                            End If

                        End If

                        'Mise à jour de l'affichage
                        tpanel_DistributedLoads_zz.GetControlFromPosition(1, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1, _
                                            Enum_TypeOfVariable.Length, False)
                        ' The weak-axis table uses the same column layout: x1, q1, x2, q2 in
                        ' columns 1 to 4.
                        tpanel_DistributedLoads_zz.GetControlFromPosition(2, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1, _
                                            Enum_TypeOfVariable.LineForce, False)
                        tpanel_DistributedLoads_zz.GetControlFromPosition(3, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2, _
                                           Enum_TypeOfVariable.Length, False)
                        tpanel_DistributedLoads_zz.GetControlFromPosition(4, indDistributedEnCours + 1).Text = _
                            GetStringInUnit(MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2, _
                                            Enum_TypeOfVariable.LineForce, False)
                    End If

                    End If

            End If

            'Vidage de la liste des forces
            indLoadFound.Clear()
            ' Both hover lists are emptied at each drag step. A new press therefore needs a plain
            ' move first, because pic_Loads_MouseDown requires a non-empty indLoadFound.
            indDistributedLeft.Clear()

            'Mise à jour des diagrammes
            UpdateInternalForces()

            'Redraw
            pic_Loads.Invalidate()

        Else

            'Analyse du mouvement de la souris
            WhereIsTheMouse(e.X, e.Y)

            'Changement du curseur de la souris
            pic_Loads.Cursor = Cursors.Default
            ' The split cursor appears only when the hover analysis has left at least one entry in
            ' indLoadFound.
            If indLoadFound.Count > 0 Then pic_Loads.Cursor = Cursors.VSplit()

            'Mise à jour du dessin
            pic_Loads.Invalidate()

        End If
    End Sub

    ''' <summary>
    ''' Starts a drag only for a left press over at least one hovered load. The labels in
    ''' indLoadFound are matched against the current selection to decide whether to show the list of
    ''' overlapping loads.
    ''' </summary>
    Private Sub pic_Loads_MouseDown(sender As Object, _
                                    e As System.Windows.Forms.MouseEventArgs) Handles pic_Loads.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left And indLoadFound.Count > 0 Then

            MouseEvens = Enum_MouseEvens.MouseDown

            ' Labels are built as the list text, a space and the one-based load number, because +
            ' binds tighter than &. For example, index 2 gives "<ConcentratedLoadsText> 3". If
            ' neither current load is among the hovered ones, the overlapping loads are offered
            ' for a choice.
            If (indLoadFound.Contains(ConcentratedLoadsText & " " & indConcentratedEnCours + 1) = False) And _
                (indLoadFound.Contains(DistributedLoadsText & " " & indDistributedEnCours + 1) = False) Then
                'Affichage de la liste des forces se superposant dans une listview
                frm_MultipleSelection(indLoadFound)
            End If

            ' Records which end of the distributed load was grabbed. The drag handler keeps this
            ' flag up to date when the ends cross.
            booDistributedLeft = indDistributedLeft.Contains(indDistributedEnCours)
        End If

    End Sub

    Private Sub pic_Loads_MouseUp(sender As Object, _
                                  e As System.Windows.Forms.MouseEventArgs) Handles pic_Loads.MouseUp

        ' Releasing any button ends the drag. The next move goes back to hover analysis.
        MouseEvens = Enum_MouseEvens.Null

    End Sub

#End Region

#Region "Souris/Menu contextuel"


#End Region

#Region "Bouton"

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        Dim tabCasesOfNoForce As List(Of Integer)
        Dim i, j, k As Integer
        Dim booNoLoad As Boolean
        Dim NoForce, message As String
        Dim DialogResult As DialogResult

        tabCasesOfNoForce = New List(Of Integer)
        tabCasesOfNoForce.Clear()

        'Vérification : cas de charges inactifs
        '--------------------------------------
        For i = 0 To MyMember.LoadCases.Count - 1

            'Absence de charges dans le cas
            '------------------------------
            booNoLoad = True

            'Détection du poids propre
            If i = 0 Then : booNoLoad = Not chk_Weight.Checked : End If

            ' Strong-axis global loads are tested first. Only when all of them are zero do the
            ' individual point and distributed loads decide the result, and any non-zero F, q1 or
            ' q2 marks the case as loaded.
            If booNoLoad = True AndAlso _
                MyMember.LoadCases(i).AxialForce = 0 AndAlso _
                MyMember.LoadCases(i).EndMoments(0) = 0 AndAlso _
                MyMember.LoadCases(i).EndMoments(1) = 0 AndAlso _
                MyMember.LoadCases(i).UniformLoad(MyMember) = 0 Then

                ' Case 0 with self weight ticked already has booNoLoad False, so it skips these
                ' scans and is never reported as empty.
                If MyMember.LoadCases(i).ConcentratedLoads.Count > 0 Then

                    'Vérification des charges concentrées
                    For j = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                        If Math.Abs(MyMember.LoadCases(i).ConcentratedLoads(j).F) > 0 Then
                            booNoLoad = False : Exit For
                        End If
                    Next j

                End If

                If MyMember.LoadCases(i).DistributedLoads.Count > 0 Then

                    'Vérification des charges réparties
                    For j = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                        If Math.Abs(MyMember.LoadCases(i).DistributedLoads(j).q1) > 0 Or _
                            Math.Abs(MyMember.LoadCases(i).DistributedLoads(j).q2) > 0 Then
                            booNoLoad = False : Exit For
                        End If
                    Next j

                End If

            Else

                'Présence de charges
                booNoLoad = False

            End If

            'Détection d'une charge sur l'axe faible
            If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then

                ' For non-Steel elements a case that is still empty is also checked on the weak
                ' axis. Any non-zero weak-axis end moment, uniform load, point force or intensity
                ' marks it as loaded.
                If booNoLoad = True AndAlso _
                    MyMember.LoadCases(i).EndMoments_zz(0) = 0 AndAlso _
                    MyMember.LoadCases(i).EndMoments_zz(1) = 0 AndAlso _
                    MyMember.LoadCases(i).UniformLoad_zz(MyMember) = 0 Then

                    If MyMember.LoadCases(i).ConcentratedLoads_zz.Count > 0 Then

                        'Vérification des charges concentrées
                        For j = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1
                            If Math.Abs(MyMember.LoadCases(i).ConcentratedLoads_zz(j).F) > 0 Then
                                booNoLoad = False : Exit For
                            End If
                        Next j

                    End If

                    If MyMember.LoadCases(i).DistributedLoads_zz.Count > 0 Then

                        'Vérification des charges réparties
                        For j = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1
                            If Math.Abs(MyMember.LoadCases(i).DistributedLoads_zz(j).q1) > 0 Or _
                                Math.Abs(MyMember.LoadCases(i).DistributedLoads_zz(j).q2) > 0 Then
                                booNoLoad = False : Exit For
                            End If
                        Next j

                    End If

                Else

                    'Présence de charges
                    booNoLoad = False

                End If

            End If

            ' Case numbers are stored one-based for the message. For example, empty cases at
            ' indices 2 and 4 produce "<MessageNoForce> : 3, 5. <msg_Continu> ?".
            If booNoLoad = True Then tabCasesOfNoForce.Add(i + 1)

        Next i

        ' Yes is the default, so when every case carries a load the commit goes ahead without
        ' asking. Any answer other than Yes leaves the form open with the edits kept in MyMember.
        DialogResult = Windows.Forms.DialogResult.Yes

        If tabCasesOfNoForce.Count > 0 Then

            NoForce = MessageNoForce & " : "
            For k = 0 To tabCasesOfNoForce.Count - 1
                NoForce &= tabCasesOfNoForce(k)
                If k < tabCasesOfNoForce.Count - 1 Then NoForce &= ", "
            Next k

            'Affichage du message
            message = NoForce & ". " & msg_Continu & " ?"
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = message
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon

            DialogResult = frm_MsgBoxYesNo.ShowDialog()

        End If

        If DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim ConstantLoadsModified As Boolean
            Dim modifAvailable As Boolean

            ConstantLoadsModified = False
            modifAvailable = False

            'Redefine the lenght of loadCases' List if this one has changed
            If Me.MyMember.LoadCases.Count <> tabMembers(indMemberEnCours).LoadCases.Count Then

                'Something has changed                
                ConstantLoadsModified = True
                ' Combination coefficients are indexed by load case further down, so a change in
                ' the number of cases drops every stored combination. The coefficient refresh
                ' loops then have nothing to visit.
                tabMembers(indMemberEnCours).CombinaisonsELU.Clear()
                tabMembers(indMemberEnCours).CombinaisonsELS.Clear()
                tabMembers(indMemberEnCours).CombinaisonsELF.Clear()
            Else

                'We look for if the weight is taken into account has changed ?
                If chk_Weight.Checked <> tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then 
                    ' Toggling self weight alone is enough to count as a load change, and the
                    ' case-by-case comparison is then skipped.
                    ConstantLoadsModified = True
                Else
                    'Check for all loadCase having no changed

                    For i = 0 To MyMember.LoadCases.Count - 1

                        'Combination values does not changes ?
                        If tabMembers(indMemberEnCours).LoadCases(i).Psi0 = MyMember.LoadCases(i).Psi0 Then

                            'Combination values does not changes ?
                            If tabMembers(indMemberEnCours).LoadCases(i).Psi1 = MyMember.LoadCases(i).Psi1 Then
                                ' Stored and edited cases are compared index by index. A
                                ' difference in a Psi factor, in the point or distributed load
                                ' counts, in the axial force, in an end moment or in the surface
                                ' load sets ConstantLoadsModified and leaves the loop over cases.
                                If tabMembers(indMemberEnCours).LoadCases(i).Psi2 = MyMember.LoadCases(i).Psi2 Then

                                    If (tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads.Count = MyMember.LoadCases(i).ConcentratedLoads.Count) AndAlso _
                                        (tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads.Count = MyMember.LoadCases(i).DistributedLoads.Count) Then

                                        'Global loads does not changes
                                        If tabMembers(indMemberEnCours).LoadCases(i).AxialForce = MyMember.LoadCases(i).AxialForce Then
                                            If tabMembers(indMemberEnCours).LoadCases(i).EndMoments(0) = MyMember.LoadCases(i).EndMoments(0) Then
                                                If tabMembers(indMemberEnCours).LoadCases(i).EndMoments(1) = MyMember.LoadCases(i).EndMoments(1) Then
                                                    If tabMembers(indMemberEnCours).LoadCases(i).SurfaceLoad = MyMember.LoadCases(i).SurfaceLoad Then

                                                        'Concentrated loads does not changes
                                                        For j = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                                                            ' An Exit For here leaves only the loop over loads.
                                                            ' The loop over cases carries on, but the flag stays
                                                            ' True, so the result is the same.
                                                            If MyMember.LoadCases(i).ConcentratedLoads(j).x <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads(j).x OrElse _
                                                                MyMember.LoadCases(i).ConcentratedLoads(j).F <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads(j).F Then
                                                                ConstantLoadsModified = True : Exit For
                                                            End If
                                                        Next j

                                                        'Distributed loads does not changes
                                                        If ConstantLoadsModified = False Then
                                                            For j = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                                                                ' All four values of each distributed load must
                                                                ' match exactly, since Doubles are compared with =.
                                                                ' Any difference sets the flag.
                                                                If MyMember.LoadCases(i).DistributedLoads(j).x1 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).x1 Then
                                                                    If MyMember.LoadCases(i).DistributedLoads(j).q1 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).q1 Then
                                                                        If MyMember.LoadCases(i).DistributedLoads(j).x2 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).x2 Then
                                                                            If MyMember.LoadCases(i).DistributedLoads(j).q2 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads(j).q2 Then
                                                                                'No problem : normal execution
                                                                            Else
                                                                                ConstantLoadsModified = True : Exit For
                                                                            End If
                                                                        Else
                                                                            ConstantLoadsModified = True : Exit For
                                                                        End If
                                                                    Else
                                                                        ConstantLoadsModified = True : Exit For
                                                                    End If
                                                                Else
                                                                    ConstantLoadsModified = True : Exit For
                                                                End If
                                                            Next j
                                                        End If

                                                    Else
                                                        'Something changes for this item : continue
                                                        ConstantLoadsModified = True : Exit For
                                                    End If
                                                Else
                                                    'Something changes for this item : continue
                                                    ConstantLoadsModified = True : Exit For
                                                End If
                                            Else
                                                'Something changes for this item : continue
                                                ConstantLoadsModified = True : Exit For
                                            End If
                                        Else
                                            'Something changes for this item : continue
                                            ConstantLoadsModified = True : Exit For
                                        End If
                                    Else
                                        'Something changes for this item : continue
                                        ConstantLoadsModified = True : Exit For
                                    End If
                                Else
                                    'Something changes for this item : continue
                                    ConstantLoadsModified = True : Exit For
                                End If
                            Else
                                'Something changes for this item : continue
                                ConstantLoadsModified = True : Exit For
                            End If
                        Else
                            'Something changes for this item : continue
                            ConstantLoadsModified = True : Exit For
                        End If

                    Next i

                    'Vérify modification
                    '-------------------
                    For i = 0 To MyMember.LoadCases.Count - 1

                        ' Notation changes count for every case, but Description changes count
                        ' only from case 1 on. The And and Or evaluate both sides, which is
                        ' harmless here. This check runs only when the counts match and self
                        ' weight is unchanged.
                        If tabMembers(indMemberEnCours).LoadCases(i).Notation <> MyMember.LoadCases(i).Notation Or _
                            (i > 0 And tabMembers(indMemberEnCours).LoadCases(i).Description <> MyMember.LoadCases(i).Description) Then
                            modifAvailable = True : Exit For
                        End If

                    Next i
                End If

            End If

            ' The weak axis is compared only when nothing has differed so far and the element is
            ' not Steel. Its end moments, surface load and individual loads follow the same rules
            ' as the strong axis.
            If ConstantLoadsModified = False Then

                'Checking the secondary axis
                If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then

                    For i = 0 To MyMember.LoadCases.Count - 1

                        If (tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads_zz.Count = MyMember.LoadCases(i).ConcentratedLoads_zz.Count) AndAlso _
                            (tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz.Count = MyMember.LoadCases(i).DistributedLoads_zz.Count) Then

                            'Global loads does not changes
                            If tabMembers(indMemberEnCours).LoadCases(i).EndMoments_zz(0) = MyMember.LoadCases(i).EndMoments_zz(0) Then
                                If tabMembers(indMemberEnCours).LoadCases(i).EndMoments_zz(1) = MyMember.LoadCases(i).EndMoments_zz(1) Then
                                    If tabMembers(indMemberEnCours).LoadCases(i).SurfaceLoad_zz = MyMember.LoadCases(i).SurfaceLoad_zz Then

                                        'Concentrated loads does not changes
                                        For j = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1
                                            If MyMember.LoadCases(i).ConcentratedLoads_zz(j).x <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads_zz(j).x OrElse _
                                                MyMember.LoadCases(i).ConcentratedLoads_zz(j).F <> tabMembers(indMemberEnCours).LoadCases(i).ConcentratedLoads_zz(j).F Then
                                                ConstantLoadsModified = True : Exit For
                                            End If
                                        Next j

                                        'Distributed loads does not changes
                                        If ConstantLoadsModified = False Then
                                            For j = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1
                                                If MyMember.LoadCases(i).DistributedLoads_zz(j).x1 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).x1 Then
                                                    If MyMember.LoadCases(i).DistributedLoads_zz(j).q1 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).q1 Then
                                                        If MyMember.LoadCases(i).DistributedLoads_zz(j).x2 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).x2 Then
                                                            If MyMember.LoadCases(i).DistributedLoads_zz(j).q2 = tabMembers(indMemberEnCours).LoadCases(i).DistributedLoads_zz(j).q2 Then
                                                                'No problem : normal execution
                                                            Else
                                                                ConstantLoadsModified = True : Exit For
                                                            End If
                                                        Else
                                                            ConstantLoadsModified = True : Exit For
                                                        End If
                                                    Else
                                                        ConstantLoadsModified = True : Exit For
                                                    End If
                                                Else
                                                    ConstantLoadsModified = True : Exit For
                                                End If
                                            Next j
                                        End If

                                    Else
                                        'Something changes for this item : continue
                                        ConstantLoadsModified = True : Exit For
                                    End If
                                Else
                                    'Something changes for this item : continue
                                    ConstantLoadsModified = True : Exit For
                                End If
                            Else
                                'Something changes for this item : continue
                                ConstantLoadsModified = True : Exit For
                            End If
                        Else
                            'Something changes for this item : continue
                            ConstantLoadsModified = True : Exit For
                        End If

                    Next i
                End If
            End If

            ' A change in values or only in notation or description both lead to a commit. Only
            ' value changes reset the computed results below.
            If ConstantLoadsModified = True Or modifAvailable = True Then

                'Modification du flag déterminant la nécessité de recréer des combinaisons
                tabMembers(indMemberEnCours).IsModified()

                'Si le poids propre a changé
                tabMembers(indMemberEnCours).WeightIsTakenIntoAccount = chk_Weight.Checked

                'Remplacement
                tabMembers(indMemberEnCours).LoadCases.Clear()
                ' The stored list is rebuilt with a new cls_LoadCase built from each edited case.
                ' The member's own list is never the working copy itself.
                For i = 0 To MyMember.LoadCases.Count - 1
                    tabMembers(indMemberEnCours).LoadCases.Add(New cls_LoadCase(MyMember.LoadCases(i)))
                Next i

                ' The selected case and the case count are carried back to the member, and
                ' indNDCProfile is reset to -1.
                tabMembers(indMemberEnCours).indLoadCaseEnCours = indLoadCaseEnCours
                tabMembers(indMemberEnCours).nbLoadCases = nbLoadCases
                tabMembers(indMemberEnCours).indNDCProfile = -1

                'Mise à jour des combinaisons (coefficients simultanés)
                'ELU
                For i = 0 To tabMembers(indMemberEnCours).CombinaisonsELU.Count - 1
                    If tabMembers(indMemberEnCours).CombinaisonsELU(i).IsAutoGenerated = True Then
                        For j = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            If j = tabMembers(indMemberEnCours).CombinaisonsELU(i).BasicLiveLoad Then
                            Else
                                If tabMembers(indMemberEnCours).CombinaisonsELU(i).Coefficients(j) > 0 Then
                                    tabMembers(indMemberEnCours).CombinaisonsELU(i).Coefficients(j) = tabMembers(indMemberEnCours).Gamma.GammaQ * tabMembers(indMemberEnCours).LoadCases(j).Psi0
                                End If
                            End If
                        Next j
                    End If
                Next i

                'ELS
                For i = 0 To tabMembers(indMemberEnCours).CombinaisonsELS.Count - 1
                    If tabMembers(indMemberEnCours).CombinaisonsELS(i).IsAutoGenerated = True Then
                        For j = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            If j = tabMembers(indMemberEnCours).CombinaisonsELS(i).BasicLiveLoad Then
                            Else
                                If tabMembers(indMemberEnCours).CombinaisonsELS(i).Coefficients(j) > 0 Then
                                    ' For ELS the companion coefficient is Psi0 alone, again only
                                    ' where the case already takes part with a positive
                                    ' coefficient.
                                    tabMembers(indMemberEnCours).CombinaisonsELS(i).Coefficients(j) = tabMembers(indMemberEnCours).LoadCases(j).Psi0
                                End If
                            End If
                        Next j
                    End If
                Next i

                'ELF
                For i = 0 To tabMembers(indMemberEnCours).CombinaisonsELF.Count - 1
                    If tabMembers(indMemberEnCours).CombinaisonsELF(i).IsAutoGenerated = True Then
                        For j = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            ' For ELF the leading case takes Psi1 or Psi2 depending on the
                            ' combination's FirePsi, for example Psi1 = 0.5 under Psi11. Other
                            ' FirePsi values leave it unchanged.
                            If j = tabMembers(indMemberEnCours).CombinaisonsELF(i).BasicLiveLoad Then
                                Select Case tabMembers(indMemberEnCours).CombinaisonsELF(i).FirePsi
                                    Case Enum_FirePsi.Psi11
                                        tabMembers(indMemberEnCours).CombinaisonsELF(i).Coefficients(j) = tabMembers(indMemberEnCours).LoadCases(j).Psi1
                                    Case Enum_FirePsi.Psi21
                                        tabMembers(indMemberEnCours).CombinaisonsELF(i).Coefficients(j) = tabMembers(indMemberEnCours).LoadCases(j).Psi2
                                End Select
                            End If
                            ' Other cases already present in an ELF combination take Psi2,
                            ' whatever FirePsi is.
                            If j = tabMembers(indMemberEnCours).CombinaisonsELF(i).BasicLiveLoad Then
                            Else
                                If tabMembers(indMemberEnCours).CombinaisonsELF(i).Coefficients(j) > 0 Then
                                    tabMembers(indMemberEnCours).CombinaisonsELF(i).Coefficients(j) = tabMembers(indMemberEnCours).LoadCases(j).Psi2
                                End If
                            End If

                        Next j
                    End If
                Next i

                ' Only actual load changes mark the composite section as not calculated and set
                ' every selected profile back to NoVerified. A change limited to notation or
                ' description keeps earlier results.
                If ConstantLoadsModified Then

                    tabMembers(indMemberEnCours).CompositeSection.lCalculated = False

                    'verified state must change, because the recalculation is done
                    For i = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                        tabMembers(indMemberEnCours).SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
                    Next i

                End If

            End If

            ' The form closes only on a Yes, whether implied or answered. When nothing differed,
            ' closing writes nothing back.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes without touching tabMembers, so edits made in MyMember are not stored.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

#End Region

End Class
