''' <summary>
''' Form for editing the database options held in OptionsDataBase: the profile filter text, the
''' hide-profiles flag, the hide-incompatible-steels flag, the steel choice and the save flag. On
''' load it fills five default steel-choice labels, replaces them and the control captions with text
''' from a language block, then copies the current option values into the controls. The OK handler
''' writes the control values back into OptionsDataBase.
''' </summary>
Public Class frm_DatabaseOptions

    ' ---- All messages displayed by this form are defined in this procedure -------------
    Private Sub GestionLangue()
        Dim Langue As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMDATABASEOPTIONS")
        Dim lstString As New Dictionary(Of String, String)
        ' lstString is passed to CreationBloc, and the lookups below read keys from it.
        Call Langue.CreationBloc(lstString)

        ' A missing key throws and is caught silently, so that caption and all later ones keep
        ' their earlier text.
        Try
            Text = lstString("TITLE")

            btn_OK.Text = lstString("BTNOK")
            btn_Cancel.Text = lstString("BTNCANCEL")

            grp_Profiles.Text = lstString("PROFILES")
            lbl_FiltreSolft.Text = lstString("FILTER")
            chk_HideProfileFilter.Text = lstString("HIDEPROFILES")
            grp_Steel.Text = lstString("STEELS")
            chk_AciersNonCompatibleEpaisseur.Text = lstString("HIDESTEELS")
            lbl_ChoixSteel.Text = lstString("OPTIONS")
            grp_SaveOptions.Text = lstString("GRPSAVE")
            chk_Sauvegarde.Text = lstString("SAVE")
            ' These writes need the five slots made by DefaultParameters; without them the
            ' assignment throws and is swallowed by the Catch.
            str_ChoiceAcier(0) = lstString("BASEONLY")
            str_ChoiceAcier(1) = lstString("STANDARDONLY")
            str_ChoiceAcier(2) = lstString("BASEANDSTANDARD")
            str_ChoiceAcier(3) = lstString("BASEIFNOSTD")
            str_ChoiceAcier(4) = lstString("ALLSTEEL")

        Catch ex As Exception
        End Try

        lstString.Clear()

    End Sub

    Dim str_ChoiceAcier() As String
    ''' <summary>
    ''' The array grows one slot at a time through ReDim Preserve, ending with five entries at
    ''' indices 0 to 4, the same indices stored in ChoiceSteel.
    ''' </summary>
    Private Sub DefaultParameters()
        Dim OCourant As Integer = -1
        OCourant += 1

        ReDim str_ChoiceAcier(OCourant)
        str_ChoiceAcier(0) = "Only base steels"
        OCourant += 1
        ReDim Preserve str_ChoiceAcier(OCourant)
        str_ChoiceAcier(1) = "Only steel under norms available"
        OCourant += 1
        ReDim Preserve str_ChoiceAcier(OCourant)
        str_ChoiceAcier(2) = "Base steel and steel under norms available"
        OCourant += 1
        ReDim Preserve str_ChoiceAcier(OCourant)
        str_ChoiceAcier(3) = "Base steel if no steel available"
        OCourant += 1
        ReDim Preserve str_ChoiceAcier(OCourant)
        str_ChoiceAcier(4) = "All steels"
    End Sub

    Private Sub InitialiseWindow()
        txt_FiltreSoft.Text = OptionsDataBase.FiltreSoft
        chk_HideProfileFilter.Checked = OptionsDataBase.lSoftLimited
        chk_AciersNonCompatibleEpaisseur.Checked = OptionsDataBase.lNoSteelLowThick
        chk_Sauvegarde.Checked = OptionsDataBase.lSaveConfig
        cmb_ChoixAcier.Items.Clear()
        cmb_ChoixAcier.Items.AddRange(str_ChoiceAcier)
        ' ChoiceSteel must be from -1 to 4; any other value throws ArgumentOutOfRangeException.
        cmb_ChoixAcier.SelectedIndex = OptionsDataBase.ChoiceSteel
    End Sub

    Private Sub frm_OptionsDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults come first so GestionLangue has slots to fill, and the combo is loaded only
        ' after the labels are final.
        Call DefaultParameters()
        Call GestionLangue()
        Call InitialiseWindow()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        OptionsDataBase.FiltreSoft = txt_FiltreSoft.Text
        OptionsDataBase.lSoftLimited = chk_HideProfileFilter.Checked
        OptionsDataBase.lNoSteelLowThick = chk_AciersNonCompatibleEpaisseur.Checked
        ' If nothing is selected, -1 is stored.
        OptionsDataBase.ChoiceSteel = cmb_ChoixAcier.SelectedIndex
        OptionsDataBase.lSaveConfig = chk_Sauvegarde.Checked
    End Sub
End Class
