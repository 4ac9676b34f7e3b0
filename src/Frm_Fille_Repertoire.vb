' Shows the folder settings held in Frm_Options.Directory_Local and File_Local, and lets the user
' change the working folder and how it is chosen. InitialiseFenetre copies the stored paths into
' text boxes with matching tooltips and sets the radio buttons, raising lbuild so the radio
' handler does not write back during that fill. GestionLangue loads captions and the dialog
' description from a language dictionary, so it should run before the working-folder box is
' clicked. User changes go straight into Frm_Options rather than being kept on this form.
Imports System.IO

Public Class Frm_Fille_Repertoire

    '---------------------------------
    ' variables internes
    Private lbuild As Boolean                                               ' permet de savoir si 'Initialise' est en cours ...
    ''' <summary>
    ''' Folder dialog description, filled by GestionLangue from the "FOLDER" key; it stays Nothing
    ''' until then.
    ''' </summary>
    Private str_Folder As String


    '---------------------------------
    ' initialisation de la fenetre
    Public Sub InitialiseFenetre()

        lbuild = True                                                       ' construction de la fenêtre

        ' Both delays are in milliseconds, so the full-path tooltips appear almost at once.
        ToolTip_Repertoire.InitialDelay = 10
        ToolTip_Repertoire.ReshowDelay = 10

        txt_InstallDir.Text = Frm_Options.Directory_Local.Installation
        ToolTip_Repertoire.SetToolTip(txt_InstallDir, Frm_Options.Directory_Local.Installation)

        txt_ConfigDir.Text = Frm_Options.Directory_Local.Config
        ToolTip_Repertoire.SetToolTip(txt_ConfigDir, Frm_Options.Directory_Local.Config)

        txt_Databases.Text = Frm_Options.File_Local.SectionsNew
        ToolTip_Repertoire.SetToolTip(txt_Databases, Frm_Options.File_Local.SectionsNew)

        txt_WorkDir.Text = Frm_Options.Directory_Local.Working
        ToolTip_Repertoire.SetToolTip(txt_WorkDir, Frm_Options.Directory_Local.Working)

        If Frm_Options.Directory_Local.lWorkDefault Then
            RadioButton_Default.Checked = True
        Else
            RadioButton_Last.Checked = True
        End If

        lbuild = False                                                      ' fin construction

    End Sub

    Public Sub GestionLangue(ByVal Bloc As Dictionary(Of String, String))

        ' Dictionary.Item throws KeyNotFoundException if the language block lacks any of these
        ' keys.
        etq_Repertoire.Text = Bloc.Item("BTNDIRECTORY")
        lbl_InstallDir.Text = Bloc.Item("DIREINSTALL")
        lbl_ConfigDir.Text = Bloc.Item("DIRECONFIG")
        lbl_Databases.Text = Bloc.Item("DIREDATA")
        lbl_WorkDir.Text = Bloc.Item("DIREWORK")
        etq_WorkingDirectoryOption.Text = Bloc.Item("DIREWORKINITIAL")
        RadioButton_Default.Text = Bloc.Item("DIREWORKDEFAULT")
        RadioButton_Last.Text = Bloc.Item("DIREWORKLAST")

        str_Folder = Bloc.Item("FOLDER")

    End Sub

    Private Sub txt_WorkDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WorkDir.Click

        ' The dialog opens at the box's current path; a chosen path that does not exist yet is
        ' created before it is stored.
        SelectFolderDialog.SelectedPath = sender.Text
        SelectFolderDialog.ShowNewFolderButton = True
        SelectFolderDialog.Description = str_Folder

        Dim result As DialogResult = SelectFolderDialog.ShowDialog()

        If (result = Windows.Forms.DialogResult.OK) And SelectFolderDialog.SelectedPath <> String.Empty Then
            If Not Directory.Exists(SelectFolderDialog.SelectedPath) Then
                Directory.CreateDirectory(SelectFolderDialog.SelectedPath)
            End If
            txt_WorkDir.Text = SelectFolderDialog.SelectedPath
            ToolTip_Repertoire.SetToolTip(txt_WorkDir, SelectFolderDialog.SelectedPath)
            Frm_Options.Directory_Local.Working = SelectFolderDialog.SelectedPath
        End If

    End Sub

    Private Sub CheckChangedWDir(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_Default.CheckedChanged, RadioButton_Default.CheckedChanged

        ' Ignores the CheckedChanged raised while InitialiseFenetre sets the buttons, which would
        ' otherwise write back the value just read.
        If lbuild Then Exit Sub
        Frm_Options.Directory_Local.lWorkDefault = RadioButton_Default.Checked

    End Sub

End Class
