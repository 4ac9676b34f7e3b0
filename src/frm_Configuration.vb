' A settings dialog for the interface, report and help languages, the report detail level, the
' length, dimension and force units, internet update checks and the working directory, with steel
' and gravity constants shown as text. On load, GestionLangue sets every caption from the language
' file, then InitialiseFenetre fills the lists and fields from shared module state such as
' tabLangue, indLengthUnit and DirectoryMEMBER. Apply and OK both run UpdateChangedParameters,
' which compares each control with the shared values, copies changes back, refreshes the main form
' and writes the INI file. The working directory is the exception: it is stored as soon as it is
' picked.
Imports System.IO

Public Class frm_Configuration

    ' --- Pour le tableau des unités ---
    Dim str() As String = New String() {"Synthesis", "Intermediate", "Detailed", "Length Unit", "Dimension Unit", "Force Unit"}

    ''' <summary>
    ''' GestionLangue must run first because it fills cmb_NiveauNDC, and InitialiseFenetre then sets
    ''' SelectedIndex on that list, which would fail on an empty list.
    ''' </summary>
    Private Sub frm_Configuration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GestionLangue()                         ' Initialisation des libellés dans la langue voulue
        InitialiseFenetre()
    End Sub

    Private Sub GestionLangue()
        Dim strFrmConfiguration As New Dictionary(Of String, String)
        Dim strKeyFrmConfiguration As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCONFIGURATION")

        ' CreationBloc is given the empty dictionary, and every lookup below reads a key from it,
        ' so the keys must exist in the "#FRMCONFIGURATION" block of the file named by
        ' FileMEMBER.Langue.
        strKeyFrmConfiguration.CreationBloc(strFrmConfiguration)

        ' A missing key raises an exception that jumps to the Catch. Captions after that key keep
        ' their previous text, and only one message box is shown.
        Try
            Me.Text = strFrmConfiguration("TITLE")
            btn_OK.Text = strFrmConfiguration("OK")
            btn_Apply.Text = strFrmConfiguration("APPLY")
            btn_Cancel.Text = strFrmConfiguration("CANCEL")

            tab_General.Text = strFrmConfiguration("TABGENERAL")
            grp_Language.Text = strFrmConfiguration("GRPLANGUE")
            lbl_Language_Interface.Text = strFrmConfiguration("LANGUEINTERFACE")
            lbl_Language_NDC.Text = strFrmConfiguration("LANGUENDC")
            lbl_LanguageHelp.Text = strFrmConfiguration("LANGUEHELP")

            grp_NiveauNDC.Text = strFrmConfiguration("GRPNDC")
            lbl_NiveauNDC.Text = strFrmConfiguration("LEVELNDC")

            grp_Units.Text = strFrmConfiguration("GRPUNITS")
            lbl_Lengths.Text = strFrmConfiguration("LENGTHS")
            lbl_Dimensions.Text = strFrmConfiguration("DIMENSIONS")
            lbl_Forces.Text = strFrmConfiguration("FORCES")

            grp_InternetUpdate.Text = strFrmConfiguration("GRPWEB")
            chk_VersionControl.Text = strFrmConfiguration("WEBVERSION")
            chk_SectionsControl.Text = strFrmConfiguration("WEBSECTIONS")
            btn_UpdateControl.Text = strFrmConfiguration("WEBUPDATE")

            tab_Environment.Text = strFrmConfiguration("TABDIR")
            grp_Directories.Text = strFrmConfiguration("DIRECTORIES")
            lbl_InstallDir.Text = strFrmConfiguration("INSTALLDIR")
            lbl_ConfigDir.Text = strFrmConfiguration("CONFIGDIR")
            lbl_WorkingDir.Text = strFrmConfiguration("WORKDIR")
            lbl_SectionsDir.Text = strFrmConfiguration("SECTIONSDIR")

            tab_Consts.Text = strFrmConfiguration("TABCONSTS")
            grp_GeneralConsts.Text = strFrmConfiguration("GENERALCON")
            lbl_Gravity.Text = strFrmConfiguration("GRAVITY")
            grp_SteelConsts.Text = strFrmConfiguration("GRPSTEELCON")
            lbl_SteelRho.Text = strFrmConfiguration("DENSITY")
            lbl_SteelYoung.Text = strFrmConfiguration("YOUNG")
            lbl_SteelShear.Text = strFrmConfiguration("SHEAR")
            lbl_SteelPoisson.Text = strFrmConfiguration("POISSON")

            ' strSelectFolder is shared state, later used as the description of the folder dialog
            ' for the working directory.
            strSelectFolder = strFrmConfiguration("FOLDER")

            ' Clearing first keeps repeated calls from duplicating entries, since this method runs
            ' again when the language changes. Clearing also drops the selection, so callers that
            ' need it must save and restore it.
            cmb_NiveauNDC.Items.Clear()
            str(0) = strFrmConfiguration("NDCSYNTHESIS")
            str(1) = strFrmConfiguration("NDCINTERMEDIATE")
            str(2) = strFrmConfiguration("NDCDETAIL")

            cmb_NiveauNDC.Items.Add(strFrmConfiguration("NDCSYNTHESIS"))
            cmb_NiveauNDC.Items.Add(strFrmConfiguration("NDCINTERMEDIATE"))
            cmb_NiveauNDC.Items.Add(strFrmConfiguration("NDCDETAIL"))

            ' Selects the entry for the stored level. A value outside the three cases leaves the
            ' list with no selection.
            Select Case InformationMEMBER.NiveauNDC
                Case Enum_NiveauDetailNDC.Synthese
                    cmb_NiveauNDC.SelectedIndex = 0
                Case Enum_NiveauDetailNDC.Intermediaire
                    cmb_NiveauNDC.SelectedIndex = 1
                Case Enum_NiveauDetailNDC.Detaillee
                    cmb_NiveauNDC.SelectedIndex = 2
            End Select

            str(3) = strFrmConfiguration("STATLENGTH")

            str(4) = strFrmConfiguration("STATDIMENSION")

            str(5) = strFrmConfiguration("STATFORCE")

        Catch ex As Exception
            MsgBox("Error in reading Language file : " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' The local dictionary is emptied whether the captions were read or not.
            strFrmConfiguration.Clear()
        End Try
    End Sub

    Private Sub InitialiseFenetre()

        hlp_Configuration.HelpNamespace = FileMEMBER.Help

        ' --- Initialisation langues ---
        cmb_LanguageInterface.Items.Clear()

        ' --- Initialisation de la langue dans l'interface ---
        For index As Integer = 0 To tabLangue.Count - 1
            cmb_LanguageInterface.Items.Add(tabLangue.Item(index))
            ' Languages match on their first two characters, ignoring case, so "fr" and "FR"
            ' match. A string shorter than two characters makes Substring throw. With no match,
            ' indLangue keeps its earlier value, and with several matches the last one wins.
            If InformationMEMBER.Langue.Substring(0, 2).ToUpper() = tabLangue.Item(index).Substring(0, 2).ToUpper() Then
                indLangue = index
            End If
        Next

        ' An empty list is disabled rather than given a SelectedIndex, which would throw for an
        ' empty list. The NDC and help lists below follow the same pattern.
        If tabLangue.Count > 0 Then
            cmb_LanguageInterface.Enabled = True
            cmb_LanguageInterface.SelectedIndex = indLangue
        Else
            cmb_LanguageInterface.Enabled = False
        End If

        ' --- Initialisation de la langue dans le NDC ---
        cmb_LanguageNDC.Items.Clear()
        For index As Integer = 0 To tabLangueNDC.Count - 1
            cmb_LanguageNDC.Items.Add(tabLangueNDC.Item(index))
            If InformationMEMBER.LangueNDC.Substring(0, 2).ToUpper() = tabLangueNDC.Item(index).Substring(0, 2).ToUpper() Then
                indLangueNDC = index
            End If
        Next

        If tabLangueNDC.Count > 0 Then
            cmb_LanguageNDC.Enabled = True
            cmb_LanguageNDC.SelectedIndex = indLangueNDC
        Else
            cmb_LanguageNDC.Enabled = False
        End If

        ' --- Initialisation de la langue de l'aide ---
        cmb_LanguageHelp.Items.Clear()
        For index As Integer = 0 To tabLangueHelp.Count - 1
            cmb_LanguageHelp.Items.Add(tabLangueHelp.Item(index))
            If InformationMEMBER.LangueHelp.Substring(0, 2).ToUpper() = tabLangueHelp.Item(index).Substring(0, 2).ToUpper() Then
                indLangueHelp = index
            End If
        Next

        If tabLangueHelp.Count > 0 Then
            cmb_LanguageHelp.Enabled = True
            cmb_LanguageHelp.SelectedIndex = indLangueHelp
        Else
            cmb_LanguageHelp.Enabled = False
        End If

        ' --- Initialisation du niveau NDC ---
        cmb_NiveauNDC.SelectedIndex = InformationMEMBER.NiveauNDC

        ' --- Initialisation des unités ---
        cmb_UnitsLength.Items.Clear()
        cmb_UnitsDimension.Items.Clear()
        cmb_UnitsForce.Items.Clear()

        ' Lengths and dimensions share tabLengthUnits, so indDimensionUnit indexes the same table
        ' as indLengthUnit, while forces use tabForceUnits.
        For index As Integer = 0 To tabLengthUnits.GetLength(0) - 1
            cmb_UnitsLength.Items.Add(tabLengthUnits(index))
            cmb_UnitsDimension.Items.Add(tabLengthUnits(index))
        Next

        For index As Integer = 0 To tabForceUnits.GetLength(0) - 1
            cmb_UnitsForce.Items.Add(tabForceUnits(index))
        Next

        ' The stored indices must lie within the lists just filled; an index past the end throws.
        cmb_UnitsLength.SelectedIndex = indLengthUnit
        cmb_UnitsDimension.SelectedIndex = indDimensionUnit
        cmb_UnitsForce.SelectedIndex = indForceUnit

        ' Appel au tooltip pendant 10 millisecondes
        tip_frmConfiguration.InitialDelay = 10
        tip_frmConfiguration.ReshowDelay = 10

        ' --- Répertoires ---
        txt_InstallDir.Text = DirectoryMEMBER.Installation
        ' Each tooltip repeats the full path, so it can be read when the text box is too narrow to
        ' show it.
        tip_frmConfiguration.SetToolTip(txt_InstallDir, DirectoryMEMBER.Installation)

        txt_WorkingDir.Text = DirectoryMEMBER.Working
        tip_frmConfiguration.SetToolTip(txt_WorkingDir, DirectoryMEMBER.Working)

        txt_ConfigDir.Text = DirectoryMEMBER.Config
        tip_frmConfiguration.SetToolTip(txt_ConfigDir, DirectoryMEMBER.Config)

        ' This field shows a file path from FileMEMBER, not a directory.
        txt_SectionsDir.Text = FileMEMBER.SectionsNew
        tip_frmConfiguration.SetToolTip(txt_SectionsDir, FileMEMBER.SectionsNew)

        chk_VersionControl.Checked = lWebVersionControl
        chk_SectionsControl.Checked = lWebSectionsControl

        ' Without a network the update controls are disabled but keep their stored states, so
        ' UpdateChangedParameters finds no change to apply.
        If My.Computer.Network.IsAvailable = False Then
            chk_VersionControl.Enabled = False
            chk_SectionsControl.Enabled = False
            btn_UpdateControl.Enabled = False
        End If

        ' --- Initialisation des constantes ---
        txt_Gravity.Text = Format(GRAVITY, "0")

        ' The format "0" rounds to a whole number. The shear value is divided by 1000 first, so a
        ' stored 12345 displays as "12".
        txt_SteelRho.Text = Format(RHOACIER, "0")
        txt_SteelYoung.Text = Format(210000.0, "0")
        txt_SteelShear.Text = Format(GSHEAR / 1000.0, "0")
        ' The Poisson ratio shows three decimals, giving "0.300".
        txt_SteelPoisson.Text = Format(0.3, "0.000")

        ' Builds a unit with a superscript. The text is cleared, the base is inserted, and then
        ' the offset is raised by 3 pixels so only the following "2" is raised. Setting the offset
        ' before the base would raise the whole unit.
        rtxt_GravityUnit.Text = String.Empty
        rtxt_GravityUnit.SelectedText = "m/s"
        rtxt_GravityUnit.SelectionCharOffset = +3
        rtxt_GravityUnit.SelectedText = "2"

        ' The same superscript sequence produces the density unit with a raised "3".
        rtxt_SteelRhoUnit.Text = String.Empty
        rtxt_SteelRhoUnit.SelectedText = "kg/m"
        rtxt_SteelRhoUnit.SelectionCharOffset = +3
        rtxt_SteelRhoUnit.SelectedText = "3"

    End Sub

    ''' <summary>
    ''' Each section runs only when its control differs from the stored value, so Apply with nothing
    ''' changed only rewrites the INI file.
    ''' </summary>
    Private Sub UpdateChangedParameters()

        Dim lNewBuildParamResults As Boolean = False

        ' --- Update language ---
        If InformationMEMBER.Langue <> cmb_LanguageInterface.SelectedItem.ToString() Then
            lNewBuildParamResults = True        ' Si la langue change, alors il faut relancer la NDC

            ' The index is taken from the list and the name from tabLangue, which works because
            ' InitialiseFenetre filled the list from tabLangue in the same order.
            indLangue = cmb_LanguageInterface.SelectedIndex
            InformationMEMBER.Langue = tabLangue.Item(indLangue)
            ' FileMEMBER.Langue is set before GestionLangue runs, so the dialog reloads its
            ' captions from the newly chosen file.
            FileMEMBER.Langue = GetLanguageFileName()

            ' --- Modification de la langue dans la fenêtre de configuration ---
            Dim indNiveauNDC As Integer = cmb_NiveauNDC.SelectedIndex
            ' GestionLangue clears and refills the level list and selects the stored level. The
            ' pending choice is saved beforehand and put back when still in range, so a level
            ' change made in the same Apply is not lost.
            GestionLangue()
            If indNiveauNDC >= 0 AndAlso indNiveauNDC < cmb_NiveauNDC.Items.Count Then cmb_NiveauNDC.SelectedIndex = indNiveauNDC

            ' --- Mise à jour de l'image du drapeau si la langue est changée ---
            frm_MAIN.StatusBar_lbl_Langue.Image = frm_MAIN.ImgList_Drapeaux_Langue.Images(indLangue)

            ' --- Langue de l'interface principale ---
            frm_MAIN.GestionLangue()
        End If

        ' --- Mise à jour de la langue de l'aide ---
        If InformationMEMBER.LangueHelp <> cmb_LanguageHelp.SelectedItem.ToString() Then
            lNewBuildParamResults = True        ' Si la langue change, alors il faut relancer la NDC

            indLangueHelp = cmb_LanguageHelp.SelectedIndex
            InformationMEMBER.LangueHelp = tabLangueHelp.Item(indLangueHelp)
            FileMEMBER.Help = GetHelpFileName()
        End If

        ' --- Mise à jour de la langue pour l'interface NDC ---
        If (InformationMEMBER.LangueNDC <> cmb_LanguageNDC.SelectedItem.ToString()) Or _
            (InformationMEMBER.NiveauNDC <> cmb_NiveauNDC.SelectedIndex) Then
            ' Runs when either the NDC language or the level differs, and rewrites both even if
            ' only one changed.
            lNewBuildParamResults = True          'True si niveau NDC ou langue NDC change

            indLangueNDC = cmb_LanguageNDC.SelectedIndex
            InformationMEMBER.LangueNDC = tabLangueNDC.Item(indLangueNDC)
            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
            ' The level is stored straight from the list index, so positions 0, 1 and 2 must match
            ' the enum values, as they do when the list is filled.
            InformationMEMBER.NiveauNDC = CShort(cmb_NiveauNDC.SelectedIndex)

            Dim strNDC As String = String.Empty
            Select Case InformationMEMBER.NiveauNDC
                Case Enum_NiveauDetailNDC.Synthese
                    strNDC = str(0)
                Case Enum_NiveauDetailNDC.Intermediaire
                    strNDC = str(1)
                Case Enum_NiveauDetailNDC.Detaillee
                    strNDC = str(2)
            End Select
        End If

        ' --- Mise à jour des unités ---
        If (indLengthUnit <> cmb_UnitsLength.SelectedIndex) Or _
            (indDimensionUnit <> cmb_UnitsDimension.SelectedIndex) Or _
            (indForceUnit <> cmb_UnitsForce.SelectedIndex) Then
            lNewBuildParamResults = True          ' True si une unité change

            indLengthUnit = CShort(cmb_UnitsLength.SelectedIndex)
            indDimensionUnit = CShort(cmb_UnitsDimension.SelectedIndex)
            indForceUnit = CShort(cmb_UnitsForce.SelectedIndex)

            ' Combines a localized prefix with the chosen unit, e.g. prefix "Lengths" and unit
            ' "mm" give "Lengths : [mm]". The dimension label below reads tabLengthUnits as well.
            frm_MAIN.StatusBar_lbl_LengthsUnit.Text = str(3) & " : [" & Mod_Declarations.tabLengthUnits(indLengthUnit) & "]"
            frm_MAIN.StatusBar_lbl_DimensionsUnit.Text = str(4) & " : [" & Mod_Declarations.tabLengthUnits(indDimensionUnit) & "]"
            frm_MAIN.StatusBar_lbl_ForcesUnit.Text = str(5) & " : [" & Mod_Declarations.tabForceUnits(indForceUnit) & "]"
        End If

        ' --- Internet Update
        If lWebVersionControl <> chk_VersionControl.Checked Then
            ' The checkbox values reach shared state only here, so they take effect only through
            ' Apply or OK.
            lNewBuildParamResults = True
            lWebVersionControl = chk_VersionControl.Checked
        End If

        If lWebSectionsControl <> chk_SectionsControl.Checked Then
            lNewBuildParamResults = True
            lWebSectionsControl = chk_SectionsControl.Checked
        End If

        ' --- Update INI file ---
        Write_INIFile()
    End Sub

    ''' <summary>
    ''' Starts a check at once and does not pass the checkbox states, which are not yet saved before
    ''' Apply or OK.
    ''' </summary>
    Private Sub btn_UpdateControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpdateControl.Click
        InternetUpdate(True)
    End Sub

    Private Sub cmb_LanguageInterface_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_LanguageInterface.SelectedIndexChanged

        ' Moves the help and NDC language lists to the same position as the interface language
        ' when that position exists in them. This assumes the lists share one order. A selection
        ' of -1 clears the other two lists' selections as well. On load those lists are filled
        ' later and given their stored selection, so the stored values win.
        If cmb_LanguageHelp.Items.Count > cmb_LanguageInterface.SelectedIndex Then
            cmb_LanguageHelp.SelectedIndex = cmb_LanguageInterface.SelectedIndex
        End If
        If cmb_LanguageNDC.Items.Count > cmb_LanguageInterface.SelectedIndex Then
            cmb_LanguageNDC.SelectedIndex = cmb_LanguageInterface.SelectedIndex
        End If

    End Sub

    Private Sub txt_WorkingDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WorkingDir.Click
        ' The dialog opens at the path currently shown in the text box.
        SelectFolderDialog.SelectedPath = sender.Text
        SelectFolderDialog.ShowNewFolderButton = True
        SelectFolderDialog.Description = strSelectFolder

        ' The dialog result is not checked, so after Cancel the starting path normally comes back
        ' unchanged and is applied again.
        SelectFolderDialog.ShowDialog()

        ' Le dossier est sélectionné
        If SelectFolderDialog.SelectedPath <> String.Empty Then
            ' Il faut le créer s'il n'existe pas
            If Not Directory.Exists(SelectFolderDialog.SelectedPath) Then Directory.CreateDirectory(SelectFolderDialog.SelectedPath)
            ' The folder is stored in shared state at once, not at Apply, so closing with Cancel
            ' does not undo it.
            DirectoryMEMBER.Working = SelectFolderDialog.SelectedPath
            txt_WorkingDir.Text = DirectoryMEMBER.Working
            tip_frmConfiguration.SetToolTip(txt_WorkingDir, DirectoryMEMBER.Working)
        End If
    End Sub

    ''' <summary>
    ''' Closes without UpdateChangedParameters, discarding pending list and checkbox changes but not
    ''' a working directory already picked.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click
        UpdateChangedParameters()
    End Sub

    ''' <summary>
    ''' Saves like Apply, then closes the dialog.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        UpdateChangedParameters()
        Me.Close()
    End Sub
End Class
