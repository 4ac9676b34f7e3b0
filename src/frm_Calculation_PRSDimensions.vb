Partial Public Class frm_Calculation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Cette fonction permet de mettre à jour l'affichage des valeurs lorsque le focus est enlevé
    ''' d'un champ texte dont l'étiquette est vide, puis de sélectionner son contenu.
    ''' </summary>
    ''' <param name="sender">Champ texte.</param>
    ''' <param name="e">Arguments liés à l'événement "Leave".</param>
    Private Sub txt_PRSDimensions_Leave(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles txt_PRSDimensions_Tw.Leave, _
                                                txt_PRSDimensions_Tf.Leave, _
                                                txt_PRSDimensions_Bf.Leave, _
                                                txt_PRSDimensions_Hw.Leave, _
                                                txt_PRSDimensions_Rc.Leave

        ' A field with a non-empty Tag is not recalculated. Escape is the only path here that
        ' clears the Tag.
        If sender.Tag = String.Empty Then

            ShowValuesPRSDimensions()

            ' Selecting the text lets the next keystroke replace the value.
            sender.SelectAll()

        End If

    End Sub
    ''' <summary>
    ''' Cette fonction permet d'afficher le résultat du calcul lorsque l'utilisateur entre une valeur 
    ''' dans un champ texte et qu'il appuie sur "Enter" (touche 13). La touche "Escape" (touche 27) est 
    ''' utilisée pour réinitialiser la valeur du champ texte à la dernière valeur saisie.
    ''' </summary>
    ''' <param name="sender">Champ texte.</param>
    ''' <param name="e">Arguments liés à l'événement "KeyPress".</param>
    Private Sub txt_PRSDimensions_KeyPress(ByVal sender As System.Object, _
                                           ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                           Handles txt_PRSDimensions_Bf.KeyPress, _
                                                   txt_PRSDimensions_Tw.KeyPress, _
                                                   txt_PRSDimensions_Tf.KeyPress, _
                                                   txt_PRSDimensions_Hw.KeyPress, _
                                                   txt_PRSDimensions_Rc.KeyPress

        ' Touche "Enter"
        If e.KeyChar = Chr(13) Then

            If sender.Tag = String.Empty Then

                ShowValuesPRSDimensions()

                sender.SelectAll()

            End If

        End If


        ' Touche "Escape"
        If e.KeyChar = Chr(27) Then

            ' The error and the Tag are cleared first, so the recalculation below treats the field
            ' as having no pending state.
            err_Calculation.SetError(sender, String.Empty)

            sender.Tag = String.Empty

            ShowValuesPRSDimensions()

            sender.SelectAll()

        End If

    End Sub

    ''' <summary>
    ''' Cette fonction permet d'ajouter à la bibliothèque utilisateur la section pour laquelle 
    ''' les caractéristiques viennent d'être calculées par l'utilisateur dans l'onglet "Profilés 
    ''' soudés - Dimensions". La section est comparée à celles présentes dans la bibliothèque 
    ''' et si elle est différente, elle est ajoutée à la bibliothèque avec son nom d'étiquette.
    ''' </summary>
    ''' <param name="sender">Bouton "Ajouter".</param>
    ''' <param name="e">Arguments liés à l'événement "Click".</param>
    Private Sub btn_PRSDimensions_Add_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles btn_PRSDimensions_Add.Click

        ' Définition des caractéristiques du profilé
        MySection.Gamme = "PRS"

        MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions

        ' This cast relies on the combo box items being in the same order as the enu_SteelGrade
        ' values.
        MySection.indNuance = CType(cmb_PRSDimensions_SteelGrade.SelectedIndex, enu_SteelGrade)

        MySection.IsHiStar = False


        ' Contrôle du nom du profilé dans la bibliothèque utilisateur
        Dim SectionAlreadyExists As Boolean = False

        For Each item As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions

            ' A profile counts as already present when its label matches an entry, since the label
            ' is the library key.
            If item.Key = MySection.Etiquette Then

                SectionAlreadyExists = True

                Exit For
            End If
        Next

        If SectionAlreadyExists = False Then

            ' Ajout du profilé dans la bibliothèque utilisateur
            MyCataloguePRSDimensions.Add(MySection.Etiquette, New cls_Section(MySection))


            ' Ajout du nom de la section dans la liste de sélection de la bibliothèque utilisateur
            lst_PRSDimensions_Profiles.Items.Add(MySection.Etiquette)


            ' Sélection de la nouvelle section
            lst_PRSDimensions_Profiles.SelectedIndices.Clear()

            ' The new label was appended, so it is the last item. Changing the selection raises
            ' SelectedIndexChanged, which reloads this entry and refreshes the displayed
            ' properties.
            lst_PRSDimensions_Profiles.SelectedIndex = lst_PRSDimensions_Profiles.Items.Count - 1


            ' Validation du bouton "Ajout"
            btn_Add.Enabled = True


            ' Validation du bouton "Suppression"
            btn_PRSDimensions_Remove.Enabled = True

        Else

            MsgBox(str_Exist, MsgBoxStyle.Information, Text)

        End If

    End Sub
    ''' <summary>
    ''' Cette fonction permet de supprimer le profilé sélectionné de la bibliothèque utilisateur.
    ''' </summary>
    ''' <param name="sender">Bouton "Supprimer".</param>
    ''' <param name="e">Arguments liés à l'événement "Click".</param>
    Private Sub btn_PRSDimensions_Remove_Click(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles btn_PRSDimensions_Remove.Click

        ' Condition : au moins un profilé est sélectionné
        If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then

            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon

            ' The library is changed only on Yes. Any other answer leaves both the list and the
            ' dictionary untouched.
            If (frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes) Then

                Dim Indice As Integer = -1

                ' Walk the selection from last to first, so removing an entry never shifts the
                ' index of a selected entry not yet handled. Indice ends as the lowest selected
                ' index. Example: items A, B, C, D with B and D selected (1 and 3) are removed as
                ' D, then B, leaving Indice = 1.
                For i As Integer = lst_PRSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1

                    Indice = lst_PRSDimensions_Profiles.SelectedIndices(i)

                    ' The library key is read from the selection before RemoveAt, because removing
                    ' the list item also changes SelectedItems.
                    MyCataloguePRSDimensions.Remove(CType(lst_PRSDimensions_Profiles.SelectedItems(i), String))

                    lst_PRSDimensions_Profiles.Items.RemoveAt(Indice)

                Next


                ' Condition : au moins 1 section est présente dans la liste
                If Indice > -1 AndAlso lst_PRSDimensions_Profiles.Items.Count > Indice Then

                    lst_PRSDimensions_Profiles.SelectedIndex = Indice

                Else

                    If lst_PRSDimensions_Profiles.Items.Count > 0 Then

                        lst_PRSDimensions_Profiles.SelectedIndex = lst_PRSDimensions_Profiles.Items.Count - 1

                    End If

                End If

                ' Both buttons are disabled once the library list is empty.
                btn_Add.Enabled = lst_PRSDimensions_Profiles.Items.Count > 0

                btn_PRSDimensions_Remove.Enabled = lst_PRSDimensions_Profiles.Items.Count > 0

            End If

        End If

    End Sub
    ''' <summary>
    ''' Cette fonction permet de pré-initialiser des valeurs pour un profilé soudé à partir de sa sélection par l'utilisateur dans la liste de la bibliothèque utilisateur.
    ''' </summary>
    ''' <param name="sender">Elément sélectionné parmi ceux présents dans la liste de la bibliothèque utilisateur.</param>
    ''' <param name="e">Arguments liés à l'événement "SelectedIndexChanged".</param>
    Private Sub lst_PRSDimensions_Profiles_SelectedIndexChanged(ByVal sender As System.Object, _
                                                                ByVal e As System.EventArgs) _
                                                                Handles lst_PRSDimensions_Profiles.SelectedIndexChanged

        ' Condition : au moins un profilé est sélectionné dans la liste
        If sender.SelectedItems.Count > 0 Then

            btn_PRSDimensions_Remove.Enabled = True

            btn_Add.Enabled = True


            MySection.Gamme = "PRSD"

            ' The selected label is set on MySection and then used as the key to look up the
            ' stored section.
            MySection.Etiquette = CType(sender.SelectedItems(0), String)

            ' MySection is replaced by a new instance built from the library entry before the
            ' properties are filled.
            MySection = New cls_Section(MyCataloguePRSDimensions.Item(MySection.Etiquette))

            FillProperties()

        Else

            btn_PRSDimensions_Remove.Enabled = False

            btn_Add.Enabled = False

        End If

    End Sub

End Class
