''' <summary>
''' Labels the dialog from the language file on load and returns the chosen element type as a code
''' in Tag; Load clears Tag and only OK fills it, so cancelling leaves an empty string.
''' </summary>
Public Class frm_ElementType
    Private Sub GestionLangue()
        Dim Dict As New Generic.Dictionary(Of String, String)
        Dim ListLanguage As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMELEMENTTYPE")
        ListLanguage.CreationBloc(Dict)
        ' A missing key throws, so labels set before it keep the language text and later ones keep
        ' their designer defaults.
        Try
            Me.Text = Dict.Item("TITLE")
            Me.btn_OK.Text = Dict.Item("BTNOK")
            Me.btn_Cancel.Text = Dict.Item("BTNCANCEL")
            Me.grp_ElementType.Text = Dict.Item("GRPELEMENTTYPE")

            Me.rbtn_Steel.Text = Dict.Item("STEEL") & " (" & Dict.Item("PROFILE") & ")"
            Me.rbtn_Partially.Text = Dict.Item("PARTIALLY")
            Me.rbtn_Fully.Text = Dict.Item("FULLY")
            Me.rbtn_HSSteel.Text = Dict.Item("STEEL") & " (" & Dict.Item("HOLLOWSECTION") & ")"
        Catch ex As Exception
            MsgBox("Error in reading Language file" & " (" & FileMEMBER.Langue & ")", MsgBoxStyle.Critical, "Error")
        Finally
            Dict.Clear()
        End Try
    End Sub
    Private Sub frm_ChooseElementType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GestionLangue()
        ' Sizes the window to end 40 pixels below the OK button.
        Me.Height = Me.btn_OK.Location.Y + Me.btn_OK.Height + 40
        Me.Tag = String.Empty
    End Sub



    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' The radio buttons share one group box, so at most one of these lines sets the code.
        If Me.rbtn_Steel.Checked Then Me.Tag = "0"
        If Me.rbtn_Partially.Checked Then Me.Tag = "1"
        If Me.rbtn_Fully.Checked Then Me.Tag = "2"
        If Me.rbtn_HSSteel.Checked Then Me.Tag = "3"

    End Sub


End Class
