' Yes/No dialog: on load it takes its button captions from the language file's #FRMMSGBOX block
' and gives each button a DialogResult.
Imports A3C
Public Class frm_MsgBoxYesNo


    Private Sub frm_MsgBoxYesNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dico_labels As New Dictionary(Of String, String)
        Dim oFile As New cls_LinesOfFile(Mod_Declarations.FileMEMBER.Langue, "#FRMMSGBOX")

        oFile.CreationBloc(dico_labels)

        Me.Icon = frm_MAIN.Icon
        ' The dictionary indexer throws if the block supplied no YES or NO key.
        btn_Yes.Text = dico_labels("YES")
        btn_No.Text = dico_labels("NO")
        btn_Yes.DialogResult = Windows.Forms.DialogResult.Yes
        btn_No.DialogResult = Windows.Forms.DialogResult.No

    End Sub

End Class
