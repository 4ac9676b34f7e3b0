' Lets the user add a welded PRS profile to a series of CataloguePRS, or edit one already in it,
' through a form driven by its Tag. On load it reads the captions and error messages from the
' language file. It then parses the Tag ("ADD;serie", or another keyword followed by
' ";serie;profile") and builds the working section MySection. Each dimension box is checked
' against limits that depend on the other current dimensions. An accepted value is written into
' MySection in metres, while a rejected box is marked "ERROR" in its own Tag, and CheckAllData
' reads these marks to enable OK. OK refuses a geometry already in the series, otherwise stores
' the section and puts its label in the form's Tag, which otherwise stays "CANCEL".
Imports System.Math
Public Class frm_NewProfilePRS

    ''' <summary>
    ''' Working section that every handler reads and writes, with dimensions in metres
    ''' (Show_txtValue multiplies by 1000 for display); the catalogue only receives it on OK.
    ''' </summary>
    Private MySection As cls_Section

    Private str_Exist As String = "The section exists already in the catalogue"

    Private str_ERRVALEUR As String = "Enter a value"
    Private str_ERRVALNUM As String = "Enter a numerical value"
    Private str_ERRVALHLIM As String = "Value out of limits "

    ''' <summary>
    ''' True when adding, false when editing; when editing, the entry under strProfile is excluded
    ''' from the duplicate checks and is removed before the new one is added on OK.
    ''' </summary>
    Private lAdd As Boolean = True

    ''' <summary>
    ''' Key of the series in CataloguePRS; strProfile is the key of the edited profile and is only
    ''' set in edit mode.
    ''' </summary>
    Private strSerie As String
    Private strProfile As String

    ''' <summary>
    ''' Reads two blocks into one dictionary, clearing it between them. If a key is missing in the
    ''' first block, a message is shown and the captions after it keep their designer text. A
    ''' failure in the second block is ignored, so the English defaults declared above stay in use.
    ''' </summary>
    Private Sub GestionLangue()
        Dim MyLanguage As New Dictionary(Of String, String)
        Dim myFile As cls_LinesOfFile = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMNEWPRSPROFILE")

        myFile.CreationBloc(MyLanguage)

        Try
            'Gestion des langues des textes de la fenêtre
            Me.Text = MyLanguage.Item("TITLE")
            Me.btn_OK.Text = MyLanguage.Item("BTNOK")
            Me.btn_Cancel.Text = MyLanguage.Item("BTNCANCEL")
            Me.grp_Name.Text = MyLanguage.Item("GRPNAME")
            Me.lbl_Name.Text = MyLanguage.Item("NAME")
            Me.grp_Geometry.Text = MyLanguage.Item("GRPGEOMETRY")
            'Message
            Me.str_Exist = MyLanguage.Item("EXIST")
        Catch ex As Exception
            MsgBox("Error in reading language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            MyLanguage.Clear()
        End Try

        'Récupère les messages d'erreur dans le fichier de langue
        myFile = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")

        myFile.CreationBloc(MyLanguage)

        Try
            Me.str_ERRVALEUR = MyLanguage.Item("ERRVALEUR")
            Me.str_ERRVALNUM = MyLanguage.Item("ERRVALNUM")
            Me.str_ERRVALHLIM = MyLanguage.Item("ERRVALHLIM")

        Catch ex As Exception

        Finally

            MyLanguage.Clear()

        End Try

    End Sub

    ''' <summary>
    ''' Writing a letter, setting SelectionCharOffset to -3 and writing a second letter lowers only
    ''' the second one, so each label shows a subscript such as b with a lowered f.
    ''' </summary>
    Private Sub InitialiseWindow()

        Me.rtxt_PRSDimensions_bf.Text = ""
        Me.rtxt_PRSDimensions_bf.SelectedText = "b"
        Me.rtxt_PRSDimensions_bf.SelectionCharOffset = -3
        Me.rtxt_PRSDimensions_bf.SelectedText = "f"

        Me.rtxt_PRSDimensions_tf.Text = ""
        Me.rtxt_PRSDimensions_tf.SelectedText = "t"
        Me.rtxt_PRSDimensions_tf.SelectionCharOffset = -3
        Me.rtxt_PRSDimensions_tf.SelectedText = "f"

        Me.rtxt_PRSDimensions_tw.Text = ""
        Me.rtxt_PRSDimensions_tw.SelectedText = "t"
        Me.rtxt_PRSDimensions_tw.SelectionCharOffset = -3
        Me.rtxt_PRSDimensions_tw.SelectedText = "w"

        Dim strTmp As String = Me.Tag

        ' The Tag must contain at least one ';'. For example, "ADD;S1" gives lAdd True and
        ' strSerie "S1", while "EDIT;S1;PRS 500" gives strSerie "S1" and strProfile "PRS 500".
        lAdd = (strTmp.Substring(0, strTmp.IndexOf(";")) = "ADD")

        strTmp = strTmp.Remove(0, strTmp.IndexOf(";") + 1)

        If lAdd Then
            strSerie = strTmp

            MySection = New cls_Section(enu_TypeOfProfile.Welded_Catalogue, "PRS", "PRS 1032x200", 1.032, 0.2, 0.016, 0.006, 0)
        Else
            strSerie = strTmp.Substring(0, strTmp.IndexOf(";"))

            strProfile = strTmp.Remove(0, strTmp.IndexOf(";") + 1)

            ' Builds the working section from the catalogue entry being edited, so the catalogue
            ' is only changed on OK.
            MySection = New cls_Section(CataloguePRS.Item(strSerie).PRS(strProfile))
        End If
        ' Setting each box's Text raises its TextChanged handler, so every value is validated and
        ' every error mark and the OK state are set right away.
        Show_txtValue()

        ' Reset after parsing, so closing through Cancel or the window box leaves "CANCEL" for the
        ' caller, and only OK replaces it with the label.
        Me.Tag = "CANCEL"
    End Sub

    Private Sub Show_txtValue()

        Me.txt_Name.Text = Me.MySection.Etiquette
        Me.txt_H.Text = GetStringInUnit(MySection.Ht * 1000, Enum_TypeOfVariable.None, False)
        Me.txt_Bf.Text = GetStringInUnit(MySection.Bf * 1000, Enum_TypeOfVariable.None, False)
        Me.txt_Tf.Text = GetStringInUnit(MySection.Tf * 1000, Enum_TypeOfVariable.None, False)
        Me.txt_Tw.Text = GetStringInUnit(MySection.Tw * 1000, Enum_TypeOfVariable.None, False)
        Me.txt_Rc.Text = GetStringInUnit(MySection.Rc * 1000, Enum_TypeOfVariable.None, False)
    End Sub

    Private Sub frm_NewProfilePRS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GestionLangue()

        InitialiseWindow()

    End Sub

#Region "Vérification des données"

    ''' <summary>
    ''' Compares the working section with every entry of the series through IsTheSameSection. VB
    ''' evaluates And before Or, so in edit mode the entry under strProfile is skipped, and keeping
    ''' the original geometry does not count as a duplicate.
    ''' </summary>
    Private Function VerifyExistance() As Boolean
        VerifyExistance = False
        Dim mySec As SeriePRS

        mySec = CataloguePRS.Item(strSerie)

        For Each KeyValue As KeyValuePair(Of String, cls_Section) In mySec.PRS

            If Me.lAdd And KeyValue.Value.IsTheSameSection(Me.MySection) Or Not Me.lAdd And Not KeyValue.Key = strProfile And KeyValue.Value.IsTheSameSection(Me.MySection) Then
                VerifyExistance = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' A box's Tag is "" once its value is accepted and "ERROR" once it is rejected, so OK is
    ''' enabled only when none of the six boxes is marked.
    ''' </summary>
    Private Function CheckAllData() As Boolean

        CheckAllData = Me.txt_H.Tag = "" And _
                        Me.txt_Bf.Tag = "" And _
                        Me.txt_Tf.Tag = "" And _
                        Me.txt_Tw.Tag = "" And _
                        Me.txt_Rc.Tag = "" And _
                        Me.txt_Name.Tag = ""

    End Function

    ''' <summary>
    ''' Checks that the typed label is not already a key in the series, ignoring the edited
    ''' profile's own key. The label is only copied into MySection when it is unique, so a rejected
    ''' name leaves the previous label in place.
    ''' </summary>
    Private Sub txt_Name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Name.TextChanged
        Dim lExist As Boolean = False

        Dim mySec As SeriePRS

        mySec = CataloguePRS.Item(strSerie)

        For Each KeyValue As KeyValuePair(Of String, cls_Section) In mySec.PRS

            If Me.lAdd And KeyValue.Key = Me.txt_Name.Text Or Not Me.lAdd And Not strProfile = KeyValue.Key And KeyValue.Key = Me.txt_Name.Text Then
                lExist = True
                Exit For
            End If
        Next

        If lExist Then
            Me.err_NewPRSprofile.SetError(sender, str_Exist)
            sender.ForeColor = ColorError
            sender.Tag = "ERROR"
            btn_OK.Enabled = False
        Else
            MySection.Etiquette = txt_Name.Text

            sender.ForeColor = ColorOK
            err_NewPRSprofile.SetError(sender, "")
            sender.Tag = ""

            btn_OK.Enabled = CheckAllData()
        End If
    End Sub

    ''' <summary>
    ''' Each limit is passed to ValideSaisieTextBox in display units (metres times kLengthUnits(mm))
    ''' and to GestionErreurTextBox in metres together with that factor. A non-zero result means the
    ''' value is rejected, and GestionErreurTextBox then clears lOK. The limits use the other
    ''' current dimensions, but the other boxes are not checked again here.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_H.TextChanged, _
                                                                                                    txt_Bf.TextChanged, _
                                                                                                    txt_Tf.TextChanged, _
                                                                                                    txt_Tw.TextChanged, _
                                                                                                    txt_Rc.TextChanged
        Dim lOK As Boolean = True

        Dim dValue As Double

        Select Case sender.Name

            Case txt_H.Name
                ' The minimum height is twice the flange plus the fillet, 2*(Tf + Rc*√2). For
                ' example, Tf 0.016 m and Rc 0 give 0.032 m before unit scaling.
                Select Case ValideSaisieTextBox(sender.Text, True, False, 2 * (MySection.Tf + MySection.Rc * Sqrt(2)) * kLengthUnits(Enum_LengthUnits.mm), True, True, Limits.MAXHT * kLengthUnits(Enum_LengthUnits.mm), False, dValue)
                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, Me.err_NewPRSprofile, 2 * (MySection.Tf + MySection.Rc * Sqrt(2)), True, False, Limits.MAXHT, True, True, kLengthUnits(Enum_LengthUnits.mm), lOK, "h", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End Select
            Case txt_Bf.Name
                Select Case ValideSaisieTextBox(sender.Text, True, False, (MySection.Tw + 2 * MySection.Rc * Sqrt(2)) * kLengthUnits(Enum_LengthUnits.mm), True, True, Limits.MAXBF * kLengthUnits(Enum_LengthUnits.mm), False, dValue)
                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, Me.err_NewPRSprofile, (MySection.Tw + 2 * MySection.Rc * Sqrt(2)), True, False, Limits.MAXBF, True, True, kLengthUnits(Enum_LengthUnits.mm), lOK, "bf", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End Select
            Case txt_Tf.Name
                ' The flange may take at most half of the height left after the fillets, capped by
                ' MAXTF. For example, Ht 1.032 m with Rc 0 gives 0.516 m, unless MAXTF is lower.
                Select Case ValideSaisieTextBox(sender.Text, True, True, Limits.MINTF * kLengthUnits(Enum_LengthUnits.mm), True, True, Min((MySection.Ht - 2 * MySection.Rc * Sqrt(2)) / 2, Limits.MAXTF) * kLengthUnits(Enum_LengthUnits.mm), False, dValue)
                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, Me.err_NewPRSprofile, Limits.MINTF, True, True, Min((MySection.Ht - 2 * MySection.Rc * Sqrt(2)) / 2, Limits.MAXTF), True, True, kLengthUnits(Enum_LengthUnits.mm), lOK, "tf", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End Select
            Case txt_Tw.Name
                ' The web may be no thicker than the flange width minus both fillets, capped by
                ' MAXTW.
                Select Case ValideSaisieTextBox(sender.Text, True, True, Limits.MINTW * kLengthUnits(Enum_LengthUnits.mm), True, True, Min(MySection.Bf - 2 * MySection.Rc * Sqrt(2), Limits.MAXTW) * kLengthUnits(Enum_LengthUnits.mm), False, dValue)
                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, Me.err_NewPRSprofile, Limits.MINTW, True, True, Min(MySection.Bf - 2 * MySection.Rc * Sqrt(2), Limits.MAXTW), True, True, kLengthUnits(Enum_LengthUnits.mm), lOK, "tw", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End Select
            Case txt_Rc.Name
                ' The fillet must fit within the flange outstand: (Bf - Tw)/2/√2. For example, Bf
                ' 0.2 m and Tw 0.006 m give 0.097/1.414 ≈ 0.0686 m.
                Select Case ValideSaisieTextBox(sender.Text, True, True, 0, True, False, (MySection.Bf - MySection.Tw) / 2 / Sqrt(2) * kLengthUnits(Enum_LengthUnits.mm), False, dValue)
                    Case Is <> 0
                        sender.ForeColor = ColorError
                        GestionErreurTextBox(sender, Me.err_NewPRSprofile, 0, True, True, (MySection.Bf - MySection.Tw) / 2 / Sqrt(2), True, False, kLengthUnits(Enum_LengthUnits.mm), lOK, "c", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End Select
        End Select

        ' On failure MySection keeps its last accepted value, so the limits of the other boxes do
        ' not follow the rejected input.
        If Not lOK Then
            sender.ForeColor = ColorError
            sender.Tag = "ERROR"
            btn_OK.Enabled = False
        Else

            Select Case sender.Name
                Case txt_H.Name
                    ' Divides by the same factor used to scale the limits, so the value is stored
                    ' back in metres.
                    MySection.Ht = dValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_Bf.Name
                    MySection.Bf = dValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_Tf.Name
                    MySection.Tf = dValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_Tw.Name
                    MySection.Tw = dValue / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_Rc.Name
                    MySection.Rc = dValue / kLengthUnits(Enum_LengthUnits.mm)
            End Select

            sender.ForeColor = ColorOK
            err_NewPRSprofile.SetError(sender, "")
            sender.Tag = ""

            btn_OK.Enabled = CheckAllData()
        End If
    End Sub
#End Region


#Region "Appel des évènements OK et Cancel"

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Duplicate geometry is only checked here, not while typing. The name handler has already
    ''' rejected labels used by other entries, and in edit mode the old key is removed first, so Add
    ''' can reuse the same label.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        If Me.VerifyExistance Then
            MsgBox(str_Exist, MsgBoxStyle.Critical, Me.Text)
        Else
            Me.Tag = MySection.Etiquette
            If Not lAdd Then
                CataloguePRS.Item(Me.strSerie).PRS.Remove(strProfile)
            End If

            ' A new section built from MySection is stored, so later edits to the working section
            ' stay out of the catalogue.
            CataloguePRS.Item(Me.strSerie).PRS.Add(MySection.Etiquette, New cls_Section(MySection))
            Me.Close()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Once every box is valid, the boxes are rewritten from MySection so they show its formatted
    ''' values; this raises the TextChanged handlers again.
    ''' </summary>
    Private Sub txt_LeaveOrClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_H.Leave, txt_Bf.Leave, txt_Rc.Leave, txt_Tf.Leave, txt_Tw.Leave, txt_Name.Leave
        If Me.CheckAllData Then Me.Show_txtValue()

    End Sub


    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_H.KeyPress, txt_Bf.KeyPress, txt_Rc.KeyPress, txt_Tf.KeyPress, txt_Tw.KeyPress, txt_Name.KeyPress
        ' VB evaluates And before Or, so Escape always restores every box to the last accepted
        ' values, while Enter does so only when all data is valid.
        If Me.CheckAllData And e.KeyChar = vbCr Or e.KeyChar = Chr(Keys.Escape) Then Me.Show_txtValue()
    End Sub
End Class
