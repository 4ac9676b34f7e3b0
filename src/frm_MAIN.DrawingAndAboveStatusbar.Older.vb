' Draws the selected member in the main picture box and runs the strip of toggle buttons above the
' status bar that choose what the drawing shows. Each button's on/off state is held only in its
' BorderStyle: SunkenOuter means shown and RaisedInner means hidden. The paint handler reads those
' styles and passes them as flags to the member's Draw method. Changing the tab, a toggle button,
' the load case or the bending axis ends by invalidating img_MAIN, so every redraw goes through
' img_MAIN_Paint.
Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables "


#Region "Minimisation et les différents modes d'affichage de la fenêtre de Dessin"

    'Différentes possibilités pour fermer/restaurer la fenêtre de Dessin 
#End Region

    Private Sub img_MAIN_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_MAIN.Paint

        Dim Affichage As strucAffichage

        If img_MAIN.Visible = True Then

            ' indMemberEnCours is -1 when no tab is selected, so this guard stops the handler from
            ' indexing tabMembers with an invalid position.
            If (indMemberEnCours > -1) AndAlso (tabMembers.Count > 0) AndAlso (tabMembers.Count > indMemberEnCours) Then

                ' References and the coordinate system are drawn before any transform is set, so
                ' they stay in plain screen coordinates even for a vertical member.
                If AboveStatusbar_Reference.BorderStyle = Border3DStyle.SunkenOuter Then
                    ShowReferences(e.Graphics) 'affichage des références (x, y) 
                End If

                ShowCoordinatesSystem(e.Graphics)    'affichage du système de coordonnées

                With tabMembers.Item(indMemberEnCours)
                    Select Case .Orientation
                        Case Enum_Orientation.Vertical
                            ' Rotation is prepended and translation appended, so a drawing point
                            ' (x, y) becomes (y + (W-H)/2, H - x). With W=600 and H=400, the
                            ' drawing origin lands at (100, 400) and the member runs upward,
                            ' centred in a 400-wide band.
                            e.Graphics.RotateTransform(-90)
                            e.Graphics.TranslateTransform((img_MAIN.Width - img_MAIN.Height) / 2, img_MAIN.Height, Drawing2D.MatrixOrder.Append)

                            ' Width and height are both passed as the box height, because the
                            ' rotated drawing must fit inside that square. The last flag is True
                            ' for steel members, or when the bending axis combo matches the
                            ' member's own BendingAxis. The diagram toggle feeds two separate
                            ' parameters.
                            .Draw(e.Graphics, Affichage,
                                  img_MAIN.Height, img_MAIN.Height,                                         'IMG_MAIN orientation pour le Paysage : structure verticale
                                  cmb_LoadCases.SelectedIndex,
                                  AboveStatusbar_Dimension.BorderStyle = Border3DStyle.SunkenOuter,       'cotes   
                                  AboveStatusbar_Supports.BorderStyle = Border3DStyle.SunkenOuter,        'supports    
                                  AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter,           'charges
                                  AboveStatusbar_Restraints.BorderStyle = Border3DStyle.SunkenOuter,      'bracing
                                  , , , , , , .Section.Ht, Enum_Windows.VisuMember,                       'section
                                  , ,
                                  AboveStatusbar_Diagram.BorderStyle = Border3DStyle.SunkenOuter,
                                  AboveStatusbar_Diagram.BorderStyle = Border3DStyle.SunkenOuter,
                                  , , , , , ,
                                  tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel OrElse cmb_BendingAxis.SelectedIndex = tabMembers(indMemberEnCours).BendingAxis)

                        Case Enum_Orientation.Horizontal
                            ' A horizontal member is drawn with no transform, using the full width
                            ' and height of the box.
                            .Draw(e.Graphics, Affichage,
                                  img_MAIN.Width, img_MAIN.Height,                                          'IMG_MAIN orientation pour le Portrait : structure horizontale 
                                  cmb_LoadCases.SelectedIndex,
                                  AboveStatusbar_Dimension.BorderStyle = Border3DStyle.SunkenOuter,       'cotes    
                                  AboveStatusbar_Supports.BorderStyle = Border3DStyle.SunkenOuter,        'supports   
                                  AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter,           'charges
                                  AboveStatusbar_Restraints.BorderStyle = Border3DStyle.SunkenOuter,      'bracing
                                  , , , , , , .Section.Ht, Enum_Windows.VisuMember,                       'section
                                  , ,
                                  AboveStatusbar_Diagram.BorderStyle = Border3DStyle.SunkenOuter,
                                  AboveStatusbar_Diagram.BorderStyle = Border3DStyle.SunkenOuter,
                                  , , , , , ,
                                  tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel OrElse cmb_BendingAxis.SelectedIndex = tabMembers(indMemberEnCours).BendingAxis)

                    End Select
                End With

            End If

        End If

    End Sub

    Private Sub TabPage_Member_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage_Member.SelectedIndexChanged

        ' This is set before the count check, so removing the last tab leaves -1 here, which the
        ' paint guard then catches.
        indMemberEnCours = TabPage_Member.SelectedIndex

        If TabPage_Member.TabPages.Count > 0 Then

            Me.Text = InformationMEMBER.SoftwareName & " - " & tabMembers(indMemberEnCours).Title

            'Modification du Titre dans la Barre des Menus
            Dim str As String
            ' The menu text must contain a space: everything before the first space is kept and
            ' the rest is replaced by the member title. If there is no space, IndexOf returns -1
            ' and Substring throws.
            str = mnu_File_Duplicate.Text
            mnu_File_Duplicate.Text = str.Substring(0, str.IndexOf(" ")) & " " & tabMembers(indMemberEnCours).Title
            ' The context menu of the tabs mirrors the File menu text, so both always name the
            ' same member.
            cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text

            str = mnu_File_Close.Text
            mnu_File_Close.Text = str.Substring(0, str.IndexOf(" ")) & " " & tabMembers(indMemberEnCours).Title
            cmnu_TabMembers_Close.Text = mnu_File_Close.Text

            'Modification de la liste des cas de charge à afficher dans le dessin ou le tableau des charges
            AboveStatusbar_LoadCases_Changed()

            'gestion des données de la barre au-dessus de la barre d'état pour les poutres composites
            ButtonsForCompositeSection(tabMembers.Item(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

        End If

        ' This sits outside the If, so an empty tab set still triggers a repaint.
        img_MAIN.Invalidate()

    End Sub

    Private Sub cmb_BendingAxis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_BendingAxis.SelectedIndexChanged

        ' The bending axis only affects the last flag passed to Draw, so a repaint is enough.
        img_MAIN.Invalidate()

    End Sub

#End Region

#Region "Barre des boutons pour l'affichage"

    ''' <summary>
    ''' Each tooltip names the action a click will perform: a raised button offers "show" and a
    ''' sunken one offers "hide".
    ''' </summary>
    Private Sub GestionLangue_AboveStatusBar()

        If AboveStatusbar_Reference.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Reference.ToolTipText = str_Show & " " & str_References
        Else
            AboveStatusbar_Reference.ToolTipText = str_Hide & " " & str_References
        End If

        If AboveStatusbar_Dimension.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Dimension.ToolTipText = str_Show & " " & str_Dimensions
        Else
            AboveStatusbar_Dimension.ToolTipText = str_Hide & " " & str_Dimensions
        End If

        If AboveStatusbar_Supports.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Supports.ToolTipText = str_Show & " " & str_Supports
        Else
            AboveStatusbar_Supports.ToolTipText = str_Hide & " " & str_Supports
        End If

        If AboveStatusbar_Restraints.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Restraints.ToolTipText = str_Show & " " & str_LateralRestraints
        Else
            AboveStatusbar_Restraints.ToolTipText = str_Hide & " " & str_LateralRestraints
        End If

        If AboveStatusbar_Loads.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Loads.ToolTipText = str_Show & " " & str_Loads
        Else
            AboveStatusbar_Loads.ToolTipText = str_Hide & " " & str_Loads
        End If

        If AboveStatusbar_Diagram.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Diagram.ToolTipText = str_Show & " " & str_Diagrams
        Else
            AboveStatusbar_Diagram.ToolTipText = str_Hide & " " & str_Diagrams
        End If


    End Sub

    Private Sub AboveStatusbar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles AboveStatusbar.Paint
        ' The vertical gradient runs from ControlLight at the top to white at the bottom. The
        ' brush is disposed right after the fill, because one is created on every paint.
        Dim G As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(AboveStatusbar.ClientRectangle, SystemColors.ControlLight, Color.White, Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(G, 0, 0, AboveStatusbar.Width, AboveStatusbar.Height)
        G.Dispose()
    End Sub

    ''' <summary>
    ''' One handler serves all six toggle buttons. sender is typed Object, so BorderStyle is reached
    ''' through late binding.
    ''' </summary>
    Private Sub AboveStatusbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboveStatusbar_Dimension.Click, AboveStatusbar_Diagram.Click, _
                                                                                                  AboveStatusbar_Reference.Click, AboveStatusbar_Supports.Click, _
                                                                                                  AboveStatusbar_Restraints.Click, AboveStatusbar_Loads.Click

        ' Clicking swaps between the two styles, and that swap is the whole of the toggle state.
        If sender.BorderStyle = Border3DStyle.RaisedInner Then
            sender.BorderStyle = Border3DStyle.SunkenOuter
        Else
            sender.BorderStyle = Border3DStyle.RaisedInner
        End If

        ' The load-case combo is only needed when loads or diagrams are being drawn.
        cmb_LoadCases.Visible = AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter OrElse AboveStatusbar_Diagram.BorderStyle = Border3DStyle.SunkenOuter

        ' Tooltips are refreshed after every toggle so they describe the next click.
        GestionLangue_AboveStatusBar()

        img_MAIN.Invalidate() 'redessiner la section

    End Sub

    Private Sub AboveStatusbar_LoadCases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_LoadCases.SelectedIndexChanged

        ' The chosen load case is stored on the member, so switching tabs and back restores it
        ' through AboveStatusbar_LoadCases_Changed.
        tabMembers.Item(indMemberEnCours).indLoadCaseEnCours = cmb_LoadCases.SelectedIndex

        img_MAIN.Invalidate()

    End Sub

    ''' <summary>
    ''' Rebuilds the load-case combo for the current member and reselects that member's stored load
    ''' case.
    ''' </summary>
    Public Sub AboveStatusbar_LoadCases_Changed()

        Dim i As Integer

        ' With no members there is no current index to read, so the combo is left as is.
        If tabMembers.Count > 0 Then

            cmb_LoadCases.Items.Clear()

            ' Entries are numbered from 1. A member with 3 load cases gives the label followed by
            ' 1, 2 and 3, at indices 0 to 2.
            For i = 0 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                cmb_LoadCases.Items.Add(str_LoadCase & " " & (i + 1))
            Next i


            ' The stored index must lie between -1 and the last item, or setting SelectedIndex
            ' throws. Setting it raises SelectedIndexChanged, which writes the value back and
            ' invalidates the drawing.
            cmb_LoadCases.SelectedIndex = tabMembers.Item(indMemberEnCours).indLoadCaseEnCours

        End If

    End Sub

#End Region

#Region "Initialisation Designer VB"

#End Region

End Class
