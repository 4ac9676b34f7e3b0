' Yes/No/Cancel dialog whose load handler captions its three buttons from the #FRMMSGYESNOCANCEL
' block of the language file.
Imports A3C
Public Class frm_MsgYesNoCancel


    Private Sub frm_MsgYesNoCancel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dico_labels As New Dictionary(Of String, String)
        Dim oFile As New cls_LinesOfFile(Mod_Declarations.FileMEMBER.Langue, "#FRMMSGYESNOCANCEL")

        oFile.CreationBloc(dico_labels)
        btn_Yes.Text = dico_labels("YES")
        btn_No.Text = dico_labels("NO")
        btn_Cancel.Text = dico_labels("CANCEL")


        ' Clicking a button that has a DialogResult closes the modal form, and ShowDialog returns
        ' that value.
        btn_Yes.DialogResult = Windows.Forms.DialogResult.Yes
        btn_No.DialogResult = Windows.Forms.DialogResult.No
        btn_Cancel.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
