Public Class frm_NewSeriePRS

    ''' <summary>
    ''' If any key is missing, the captions already set stay and the rest keep their designer text;
    ''' a single message is shown.
    ''' </summary>
    Private Sub GestionLangue()
        Dim Dic_Langue As New Dictionary(Of String, String)
        Dim lof As New cls_LinesOfFile(FILEMEMBER.Langue, "#FRMNEWPRSSERIE")

        lof.CreationBloc(Dic_Langue)

        Try
            Me.Text = Dic_Langue.Item("TITLE")
            Me.btn_OK.Text = Dic_Langue.Item("BTNOK")
            Me.btn_Cancel.Text = Dic_Langue.Item("BTNCANCEL")

            Me.grp_Serie.Text = Dic_Langue.Item("GRPSERIE")
            Me.lbl_Name.Text = Dic_Langue.Item("NAME")
            Me.lbl_Description.Text = Dic_Langue.Item("DESCRIPTION")

            str_SerieExist = Dic_Langue.Item("SERIEEXIST")

        Catch ex As Exception
            MsgBox("Error in reading language file " & FILEMEMBER.Langue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
        Finally
            Dic_Langue.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Used when the language file gives no SERIEEXIST entry.
    ''' </summary>
    Dim str_SerieExist As String = "This serie name exists already in the catalogue. Please choose another name"

    Dim lAdd As Boolean = True
    Dim KeyToBeModified As String = ""

#Region "Window management"
    ''' <summary>
    ''' Tag "ADD" means a new series; any other Tag carries the key after its first ";", e.g. "X;PRS
    ''' 2" gives "PRS 2". Tag becomes "CANCEL" so a close without OK returns that.
    ''' </summary>
    Private Sub InitialiseWindow()

        'Test if it's a bends creation or a new combination
        lAdd = (Me.Tag = "ADD")

        If lAdd = True Then
            ' Setting the name fires the duplicate check, so lAdd and KeyToBeModified must already
            ' be set.
            txt_Name.Text = "PRS " & (CataloguePRS.Count + 1)
        Else
            'Get the Key
            KeyToBeModified = Me.Tag
            KeyToBeModified = KeyToBeModified.Remove(0, KeyToBeModified.IndexOf(";") + 1)
            'Set the Key
            txt_Name.Text = KeyToBeModified
            txt_Description.Text = CataloguePRS(KeyToBeModified).Description
        End If

        'Signal that the window is open
        Me.Tag = "CANCEL"

    End Sub
#End Region

#Region "Chargement de la fenêtre"
    Private Sub frm_NewSeriePRS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Captions load first so the duplicate message is translated when InitialiseWindow fires
        ' the check.
        GestionLangue()
        InitialiseWindow()
    End Sub
#End Region

#Region "Check Name"
    Private Sub txt_Name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Name.TextChanged
        'Check the name 
        'Cases
        '1) Adding a combinaison and the name exists already -> NOK
        '2) Adding a combinaison and the name doesn't exist already -> OK
        '3) Modifying a combinaison but the name is the same as the previous one -> OK
        '4) Modifing a combinaison and the name doesn't exist already -> OK
        '5) Modifing a combinaison and the name exists already -> NOK

        If (lAdd = True And CataloguePRS.ContainsKey(txt_Name.Text)) Or _
            (lAdd = False And txt_Name.Text <> KeyToBeModified And CataloguePRS.ContainsKey(txt_Name.Text)) Then
            MsgBox(str_SerieExist, MsgBoxStyle.Critical, Me.Text)
            txt_Name.Tag = "ERROR"
            btn_OK.Enabled = False

        Else
            txt_Name.Tag = ""
            btn_OK.Enabled = True

        End If


    End Sub
#End Region

#Region "Click sur OK"
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The caller reads the chosen name back from Tag.
        Me.Tag = txt_Name.Text

        Dim mSeriePRS As SeriePRS : mSeriePRS.Description = txt_Description.Text : mSeriePRS.PRS = New Dictionary(Of String, cls_Section)

        ' When renaming, the old sections are copied before the old entry is removed; a new series
        ' starts with no sections.
        If lAdd = False Then
            For Each kvp As KeyValuePair(Of String, cls_Section) In CataloguePRS(KeyToBeModified).PRS
                mSeriePRS.PRS.Add(kvp.Key, New cls_Section(kvp.Value))
            Next kvp
            ' Removing first lets an unchanged name be added again without a duplicate-key error.
            CataloguePRS.Remove(KeyToBeModified)
        End If
        CataloguePRS.Add(txt_Name.Text, mSeriePRS)

        Me.Close()
    End Sub
#End Region

#Region "Cancel"
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
#End Region

End Class
