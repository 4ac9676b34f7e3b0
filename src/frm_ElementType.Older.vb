''' <summary>
''' Shows a dialog whose captions come from the language file and, when OK is clicked, writes the
''' chosen element type onto the member at indMemberEnCours in tabMembers. Loading applies the
''' captions first and then sizes the form to end below the OK button. The encased choices also give
''' the member a new composite section of the matching type.
''' </summary>
Public Class frm_ElementType

    Private Sub GestionLangue()

        Dim DictionaryTexts As New Dictionary(Of String, String)
        Dim EnteteLecture As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMELEMENTTYPE")
        Call EnteteLecture.CreationBloc(DictionaryTexts)

        ' A missing key makes the dictionary lookup throw, so one message is shown and captions
        ' set before that key keep their new text.
        Try
            Me.Text = DictionaryTexts("TITLE")
            Me.btn_OK.Text = DictionaryTexts("BTNOK")
            Me.grp_ElementType.Text = DictionaryTexts("GRPELEMENTTYPE")
            Me.rbtn_Steel.Text = DictionaryTexts("STEEL")
            Me.rbtn_Partially.Text = DictionaryTexts("PARTIALLY")
            Me.rbtn_Fully.Text = DictionaryTexts("FULLY")


        Catch ex As Exception
            MsgBox("Error in reading Language file (" & FileMEMBER.Langue & ")", MsgBoxStyle.Critical, "Error")
        Finally
            DictionaryTexts.Clear()
        End Try
    End Sub


    Private Sub frm_ChooseElementType_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call GestionLangue()

        ' The form ends 40 pixels below the OK button, so a button at Y=200 with height 25 gives a
        ' height of 265.
        Me.Height = btn_OK.Location.Y + btn_OK.Height + 40
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' If no button is checked, the member is left unchanged, and choosing Steel keeps any
        ' existing CompositeSection.
        If rbtn_Steel.Checked = True Then
            tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel
        End If
        If rbtn_Partially.Checked = True Then
            tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.PartiallyEncased
            ' Any earlier composite section on this member is replaced, so its previous data is
            ' discarded.
            tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(Enum_ElementTypes.PartiallyEncased)
        End If
        If rbtn_Fully.Checked = True Then
            tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased
            tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(Enum_ElementTypes.FullyEncased)
        End If

    End Sub
End Class
