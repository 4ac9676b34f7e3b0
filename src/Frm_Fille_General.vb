' Runs the general page of the options dialog. It copies the local settings held on Frm_Options
' into the controls, then writes each user edit back to those settings. The lbuild flag is raised
' while InitialiseFenetre fills the controls, so the change handlers ignore the values it sets.
' The language combos are built from tabLangue, tabLangueNDC and tabLangueHelp. Changing the
' interface language moves the sheet and help combos with it and calls Frm_Options.GestionLangue.
Imports Elnevik_LTBN_A3C

Public Class Frm_Fille_General

#Region "Declaration des variables"

    'Variables de Generales
    Public lbuild As Boolean
#End Region

#Region "Initialise"

    Public Sub InitialiseFenetre()

        ' Setting Text, SelectedIndex and Checked below raises the change handlers, and each of
        ' them exits early while lbuild is True. Without it, loading the page would write values
        ' straight back into Frm_Options.
        lbuild = True

        'Appel de la langue
        Initialise_Langue()

        'Lecture des infos client et utilisateur
        txt_CompanyName.Text = Frm_Options.Info_Local.Company
        txt_UserName.Text = Frm_Options.Info_Local.UserName

        'Lecture du niveau de détail des NDC
        cmb_NiveauNDC.SelectedIndex = CInt(Frm_Options.Info_Local.NiveauNDC)

        'Lecture du controle des mises à jour
        chk_VersionControl.Checked = Frm_Options.lControlWebVersion_Local
        chk_SectionsControl.Checked = Frm_Options.lControlWebFichier_Local

        'controle du reseau
        If My.Computer.Network.IsAvailable = False Then
            chk_VersionControl.Enabled = False
            btn_UpdateControl.Enabled = False
        End If

        lbuild = False

    End Sub

#End Region

#Region "Gestion des langues"

    ''' <summary>
    ''' Each key is read with Item, so a key missing from Bloc raises KeyNotFoundException. The four
    ''' level captions replace items 0 to 3 in place, so cmb_NiveauNDC must already hold four items.
    ''' </summary>
    Public Sub GestionLangue(ByVal Bloc As Dictionary(Of String, String))
        etq_Langues.Text = Bloc.Item("GRPLANGUAGES")
        lbl_LanguageInterface.Text = Bloc.Item("LNGINTERFACE")
        lbl_LanguageSheet.Text = Bloc.Item("LNGSHEET")
        lbl_LanguageHelp.Text = Bloc.Item("LNGHELP")

        etq_Identification.Text = Bloc.Item("GRPIDENTIFICATION")
        etq_CompanyName.Text = Bloc.Item("IDECOMPANYNAME")
        etq_UserName.Text = Bloc.Item("IDEUSERNAME")

        etq_CalculationSheet.Text = Bloc.Item("GRPSHEET")
        lbl_NiveauNDC.Text = Bloc.Item("SHEETLEVEL")
        cmb_NiveauNDC.Items(0) = Bloc.Item("SHEETSYNTHESIS")
        cmb_NiveauNDC.Items(1) = Bloc.Item("SHEETCOMPLET")
        cmb_NiveauNDC.Items(2) = Bloc.Item("SHEETDETAIL")
        cmb_NiveauNDC.Items(3) = Bloc.Item("SHEETPERSO")

        etq_Web.Text = Bloc.Item("GRPUPDATES")
        chk_SectionsControl.Text = Bloc.Item("UPADTESECTIONS")
        btn_UpdateControl.Text = Bloc.Item("UPDATENOW")
        chk_VersionControl.Text = Bloc.Item("UPDATELAUNCH")
    End Sub

    Private Sub Initialise_Langue()
        '=========================================================
        'Rôle : Construit les listes des langues disponibles
        '=========================================================
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        ' ---- Langue Interface
        cmb_LanguageInterface.Items.Clear()

        ' Expert mode lists every language, otherwise the loop stops at Count - 2 and hides the
        ' last entry. The saved language is matched on its first two letters, case-insensitively.
        ' If several match, the last one wins; if none match, indLangue_Local keeps its previous
        ' value.
        If Frm_Options.Info_Local.lExpertMode = True Then
            For i = 0 To tabLangue.Count - 1
                cmb_LanguageInterface.Items.Add(tabLangue(i))
                If Frm_Options.Info_Local.Langue.Substring(0, 2).ToUpper = tabLangue(i).Substring(0, 2).ToUpper Then
                    Frm_Options.indLangue_Local = i
                End If
            Next i
        Else
            For i = 0 To tabLangue.Count - 2 ' Cacher la langue US
                cmb_LanguageInterface.Items.Add(tabLangue.Item(i))
                If Frm_Options.Info_Local.Langue.Substring(0, 2).ToUpper = tabLangue(i).Substring(0, 2).ToUpper Then
                    Frm_Options.indLangue_Local = i
                End If
            Next i
        End If

        ' An empty language table leaves the combo disabled with no selection.
        If tabLangue.Count > 0 Then
            cmb_LanguageInterface.Enabled = True
            cmb_LanguageInterface.SelectedIndex = Frm_Options.indLangue_Local
        Else
            cmb_LanguageInterface.Enabled = False
        End If

        ' ---- Langue NDC
        cmb_LanguageSheet.Items.Clear()
        ' The sheet language list follows the same rule: the last entry is hidden outside expert
        ' mode, and matching uses the two-letter prefix.
        If Frm_Options.Info_Local.lExpertMode = True Then
            For j = 0 To tabLangueNDC.Count - 1
                cmb_LanguageSheet.Items.Add(tabLangueNDC(j))
                If Frm_Options.Info_Local.LangueNDC.Substring(0, 2).ToUpper = tabLangueNDC(j).Substring(0, 2).ToUpper Then
                    Frm_Options.indLangueNDC_Local = j
                End If
            Next j
        Else
            For j = 0 To tabLangueNDC.Count - 2 ' Cacher la langue US
                cmb_LanguageSheet.Items.Add(tabLangueNDC.Item(j))
                If Frm_Options.Info_Local.LangueNDC.Substring(0, 2).ToUpper = tabLangueNDC(j).Substring(0, 2).ToUpper Then
                    Frm_Options.indLangueNDC_Local = j
                End If
            Next j
        End If
        If tabLangueNDC.Count > 0 Then
            cmb_LanguageSheet.Enabled = True
            cmb_LanguageSheet.SelectedIndex = Frm_Options.indLangueNDC_Local
        Else
            cmb_LanguageSheet.Enabled = False
        End If

        'Langue Aide
        cmb_HelpLanguage.Items.Clear()
        '---- Peupler la liste des langues d'aide disponibles
        For k = 0 To tabLangueHelp.Count - 1
            cmb_HelpLanguage.Items.Add(tabLangueHelp(k))
            If Frm_Options.Info_Local.LangueHelp.Substring(0, 2).ToUpper = tabLangueHelp(k).Substring(0, 2).ToUpper Then
                Frm_Options.indLangueHelp_Local = k
            End If
        Next k

        '---- Initialiser la sélection
        If tabLangueHelp.Count > 0 Then
            cmb_HelpLanguage.Enabled = True
            cmb_HelpLanguage.SelectedIndex = Frm_Options.indLangueHelp_Local
        Else
            cmb_HelpLanguage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Setting the sheet and help SelectedIndex here raises their own handlers, because lbuild is
    ''' False by then. Those handlers update the matching settings too.
    ''' </summary>
    Private Sub cmb_LanguageInterface_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_LanguageInterface.SelectedIndexChanged
        If lbuild Then Exit Sub

        Frm_Options.indLangue_Local = cmb_LanguageInterface.SelectedIndex
        Frm_Options.Info_Local.Langue = tabLangue(Frm_Options.indLangue_Local)
        ' Info_Local.Langue is assigned first because GetFileLNGNameConfig_Local reads it,
        ' together with indLangue_Local, to build the file name.
        Frm_Options.File_Local.Langue = GetFileLNGNameConfig_Local()

        If cmb_LanguageSheet.Items.Count > cmb_LanguageInterface.SelectedIndex Then
            cmb_LanguageSheet.SelectedIndex = cmb_LanguageInterface.SelectedIndex
        End If
        ' The help list is offset by one from the interface list. For example, interface index 3
        ' selects help index 2 if the help list has at least three items. Interface index 0 leaves
        ' the help language unchanged.
        If (cmb_HelpLanguage.Items.Count > (cmb_LanguageInterface.SelectedIndex - 1)) And (cmb_LanguageInterface.SelectedIndex - 1 >= 0) Then
            cmb_HelpLanguage.SelectedIndex = (cmb_LanguageInterface.SelectedIndex - 1)
        End If
        'Gestion de la langue de l'interface
        Frm_Options.GestionLangue()

    End Sub

    Private Sub cmb_Language_Help_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_HelpLanguage.SelectedIndexChanged
        If lbuild Then Exit Sub

        Frm_Options.indLangueHelp_Local = cmb_HelpLanguage.SelectedIndex
        Frm_Options.Info_Local.LangueHelp = tabLangueHelp(Frm_Options.indLangueHelp_Local)
    End Sub
    Private Sub cmb_LanguageSheet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_LanguageSheet.SelectedIndexChanged
        If lbuild Then Exit Sub

        Frm_Options.indLangueNDC_Local = cmb_LanguageSheet.SelectedIndex
        Frm_Options.Info_Local.LangueNDC = tabLangueNDC(Frm_Options.indLangueNDC_Local)
    End Sub
    ''' <summary>
    ''' One handler serves both text boxes and copies both values each time, whichever one changed.
    ''' </summary>
    Private Sub Identification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CompanyName.TextChanged, txt_UserName.TextChanged
        If lbuild Then Exit Sub
        Frm_Options.Info_Local.Company = txt_CompanyName.Text
        Frm_Options.Info_Local.UserName = txt_UserName.Text
    End Sub
#End Region

#Region "Options"
    Private Sub cmb_NiveauNDC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_NiveauNDC.SelectedIndexChanged
        If lbuild Then Exit Sub

        ' The combo index is converted straight to the enum. If no item is selected, the index is
        ' -1 and becomes enum value -1.
        Frm_Options.Info_Local.NiveauNDC = CType(cmb_NiveauNDC.SelectedIndex, Enum_NiveauDetailNDC)
    End Sub
    Private Sub chk_VersionControl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_VersionControl.CheckedChanged
        If lbuild Then Exit Sub

        Frm_Options.lControlWebVersion_Local = chk_VersionControl.Checked
    End Sub
    Private Sub chk_SectionsControl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_SectionsControl.CheckedChanged
        If lbuild Then Exit Sub

        Frm_Options.lControlWebFichier_Local = chk_SectionsControl.Checked
    End Sub
    Private Sub btn_UpdateControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_UpdateControl.Click
        ' The two global update flags are saved, forced to True for a manual check, and restored
        ' after InternetUpdate returns. The user's stored preferences are left as they were.
        Dim lCtrlWebDatabase As Boolean = Mod_Declarations.lWebVersionControl
        Dim lCtrlWebSections As Boolean = Mod_Declarations.lWebSectionsControl
        Mod_Declarations.lWebVersionControl = True
        Mod_Declarations.lWebSectionsControl = True
        Call InternetUpdate(True)
        Mod_Declarations.lWebVersionControl = lCtrlWebDatabase
        Mod_Declarations.lWebSectionsControl = lCtrlWebSections
    End Sub
#End Region

    ''' <summary>
    ''' A language whose first two letters are US uses the user-defined term file. Any other
    ''' language builds Installation\CommonName_XX.LNG, where XX is the two characters after the
    ''' last underscore of Info_Local.Langue, upper-cased. For example, a value ending in "_fr"
    ''' gives "_FR.LNG". With no underscore, LastIndexOf returns -1, so the first two characters are
    ''' used. An empty language table returns String.Empty.
    ''' </summary>
    Public Function GetFileLNGNameConfig_Local() As String
        '=========================================================
        ' Rôle : Retrouver le nom du fichier Termes de la langue selectionnée
        '=========================================================
        If tabLangue.Count > 0 Then
            If tabLangue(Frm_Options.indLangue_Local).Substring(0, 2).ToUpper = "US" Then
                Return Frm_Options.File_Local.LangueUser
            Else
                Return Frm_Options.Directory_Local.Installation & "\" & Frm_Options.File_Local.CommonName & "_" & Frm_Options.Info_Local.Langue.Substring(Frm_Options.Info_Local.Langue.LastIndexOf("_") + 1, 2).ToUpper & ".LNG"
            End If
        Else
            Return String.Empty
        End If
    End Function

End Class
