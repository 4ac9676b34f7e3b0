' Sets up and runs the main window: loading applies the "#FRMMAIN" language block to menus,
' toolbars and status bar, then sizes the window, rebuilds the recent-files menu, may open a
' startup file, and hides file-dependent commands while no member is open. The tabMembers list and
' the TabPage_Member tabs are kept in step by index, and indMemberEnCours picks the current
' member. Exit, Close All and form closing all go through CloseMemberFile, walking indices from
' last to first. Status-bar labels cycle unit and language indices and invalidate img_MAIN so the
' drawing follows.
#Region " Imports "

Imports System.Drawing.Drawing2D

#End Region ' Imports

#Region " Main Form "

Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

#Region " Form "

    ''' <summary>
    ''' Language texts are applied first, so captions and the form-level strings are set before
    ''' InitialiseWindow opens a startup file or hides commands for the no-file state.
    ''' </summary>
    Private Sub frm_MAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '*********************************************************************************************************
        ' Language file
        '*********************************************************************************************************
        GestionLangue()

        '*********************************************************************************************************
        ' Initialize
        '*********************************************************************************************************
        InitialiseWindow()

    End Sub

    ''' <summary>
    ''' Does nothing when tabLangue is empty, so the designer texts stay. It is public and is run
    ''' again by the language label click after FileMEMBER.Langue changes. An exception at any key
    ''' stops every assignment after it, including those in the four sub-methods, and ends in the
    ''' single Catch below.
    ''' </summary>
    Public Sub GestionLangue()

        ' Language
        If tabLangue.Count > 0 Then

            ' The section tag picks which part of the language file is loaded into Bloc; every
            ' lookup here and in the GestionLangue_ sub-methods reads that same Bloc.
            Dim oLinesOfFile As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMMAIN")
            oLinesOfFile.CreationBloc(Bloc)

            ' Errors
            Try
                ' The close button's tooltip reuses the File-Close caption, passed through TrimAnd
                ' like the menu-derived str_ fields below.
                tip_frmMAIN.SetToolTip(TabMember_btn_Close, TrimAnd(Bloc.Item("MENUFILECLOSE")))
                ContextMenu_toolbars_Standard.Text = Bloc.Item("MENUVIEWTOOLBARSSTANDARD")
                ContextMenu_toolbars_Status.Text = Bloc.Item("MENUVIEWTOOLBARSSTATUS")
                MsgSave = Bloc.Item("MSGSAVE")

                ' str_Internet is the message shown when a status-bar logo fails to open its
                ' website.
                str_Internet = Bloc.Item("CONNECT")
                msg_NotExist = Bloc.Item("MSGNOTEXIST")
                str_Show = Bloc.Item("SHOW")
                str_Hide = Bloc.Item("HIDE")
                str_References = TrimAnd(Bloc.Item("MENUPROJECTREFERENCES"))
                str_LateralRestraints = TrimAnd(Bloc.Item("MENUPROJECTRESTRAINTS"))
                str_Loads = TrimAnd(Bloc.Item("MENUPROJECTLOADS"))
                str_LoadCase = Bloc.Item("LOADCASE")
                ' Infos
                str_USER = Bloc.Item("USERNAME")
                str_COMPANY = Bloc.Item("COMPANY")
                str_JOBTITLE = Bloc.Item("JOBTITLE")
                str_REFERENCE = Bloc.Item("MEMBERREF")
                str_File = TrimAnd(Bloc.Item("MENUFILE"))
                str_Dimensions = Bloc.Item("DIMENSIONS")
                str_Supports = Bloc.Item("SUPPORTS")
                str_Diagrams = Bloc.Item("DIAGRAMS")
                str_Steel = Bloc.Item("STEEL")
                str_Fully = Bloc.Item("FULLY")
                str_Partially = Bloc.Item("PARTIALLY")

                ' These run only after all fields above are set and read the same Bloc, so a
                ' failure inside them is caught by the same handler.
                GestionLangue_Menu()
                GestionLangue_StandardToolbar()
                GestionLangue_StatusBar()
                GestionLangue_AboveStatusBar()

            Catch ex As Exception
                ' Fixed text is used here because the translated strings may not have been read.
                MsgBox("Error in reading the language file : " & FileMEMBER.Langue)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' The help namespace is set only when help languages exist. The window is placed at (100, 100)
    ''' and sized to the working area minus 200, e.g. a 1920x1040 working area gives a 1720x840
    ''' window with a 100-pixel margin on every side.
    ''' </summary>
    Private Sub InitialiseWindow()

        ' Help
        If tabLangueHelp.Count > 0 Then
            hlp_Main.HelpNamespace = FileMEMBER.Help
        End If
        TabPage_Member.TabPages.Clear()
        Split_frmMAIN_h2_h.Visible = False
        ' Position
        Me.Top = 100
        Me.Left = 100
        ' Size
        Me.Height = SystemInformation.WorkingArea.Height - 200
        Me.Width = SystemInformation.WorkingArea.Width - 200
        ' RecentFiles
        mnu_File_RecentFiles.DropDownItems.Clear()
        Dim i As Integer
        ' Each stored recent file becomes one menu entry, in list order.
        For i = 0 To lstRecentFiles.Count - 1
            AddRecentFileToMenu(lstRecentFiles.Item(i))
        Next i
        ' The PRS catalogue is offered only in the ELNEVIK version.
        mnu_Tools_PRSCatalogue.Visible = (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK)
        ' Shown again before the startup file is opened; if no member ends up open,
        ' frmMAINWhenNoFilesOpened hides it once more.
        Split_frmMAIN_h2_h.Visible = True
        ' Open Startup file
        If Not lBatch AndAlso lOuvrirFichier Then
            ' The startup file is opened only outside batch mode and only when lOuvrirFichier is
            ' set.
            OpenFile(Mod_StartUp.FichierDefaut)
        End If
        ' If no Member data file is shown
        If tabMembers.Count = 0 Then
            ' Checked after the startup open, so a failed or skipped open still leaves the form in
            ' its no-file state.
            frmMAINWhenNoFilesOpened()
        End If
        ' Left
        cmb_LoadCases.Left = AboveStatusbar_Reference.Width + AboveStatusbar_Dimension.Width + AboveStatusbar_Supports.Width + AboveStatusbar_Restraints.Width + AboveStatusbar_Loads.Width + AboveStatusbar_Diagram.Width + 1
        cmb_BendingAxis.Left = cmb_LoadCases.Left + cmb_LoadCases.Width + 2

    End Sub

#End Region ' Form

#Region " Language "

    ''' <summary>
    ''' Duplicate and Close captions get the current member's title appended while any member is
    ''' open, otherwise just a trailing space. The context menu copies the File captions at the end,
    ''' so those must be set first.
    ''' </summary>
    Private Sub GestionLangue_Menu()

        ' File
        mnu_File.Text = Bloc.Item("MENUFILE")

        mnu_File_New.Text = Bloc.Item("MENUFILENEW")
        If tabMembers.Count > 0 Then
            ' The title is appended as it stands, so caption "Close" and title "Beam1*" give
            ' "Close Beam1*", unsaved marker included.
            mnu_File_Duplicate.Text = Bloc.Item("MENUFILEDUPLICATE") & " " & tabMembers(indMemberEnCours).Title
            mnu_File_Close.Text = Bloc.Item("MENUFILECLOSE") & " " & tabMembers(indMemberEnCours).Title
        Else
            mnu_File_Duplicate.Text = Bloc.Item("MENUFILEDUPLICATE") & " "
            mnu_File_Close.Text = Bloc.Item("MENUFILECLOSE") & " "
        End If
        mnu_File_Open.Text = Bloc.Item("MENUFILEOPEN")
        mnu_File_Save.Text = Bloc.Item("MENUFILESAVE")
        mnu_File_SaveAs.Text = Bloc.Item("MENUFILESAVEAS")
        mnu_File_CloseAll.Text = Bloc.Item("MENUFILECLOSEALL")
        mnu_File_RecentFiles.Text = Bloc.Item("MENUFILERECENTFILES")
        mnu_File_Exit.Text = Bloc.Item("MENUFILEEXIT")

        ' View
        mnu_View.Text = Bloc.Item("MENUVIEW")
        mnu_View_Toolbars.Text = Bloc.Item("MENUVIEWTOOLBARS")
        mnu_View_Toolbars_Standard.Text = Bloc.Item("MENUVIEWTOOLBARSSTANDARD")
        mnu_View_Toolbars_Status.Text = Bloc.Item("MENUVIEWTOOLBARSSTATUS")

        ' Project
        mnu_Project.Text = Bloc.Item("MENUPROJECT")
        mnu_Project_References.Text = Bloc.Item("MENUPROJECTREFERENCES")
        mnu_Project_MemberData.Text = Bloc.Item("MENUPROJECTMEMBER")
        mnu_Project_Section.Text = Bloc.Item("MENUPROJECTSECTION")
        mnu_Project_LateralRestraints.Text = Bloc.Item("MENUPROJECTRESTRAINTS")
        mnu_Project_Loads.Text = Bloc.Item("MENUPROJECTLOADS")
        mnu_Project_Fire.Text = Bloc.Item("MENUPROJECTFIRE")
        mnu_Project_Coefficients.Text = Bloc.Item("MENUPROJECTCOEFFICIENTS")
        mnu_Project_Combinaisons.Text = Bloc.Item("MENUPROJECTCOMBINAISONS")
        mnu_Project_Calculation.Text = Bloc.Item("MENUPROJECTCALCULATION")
        mnu_Project_CalculationSheet.Text = Bloc.Item("MENUPROJECTSHEET")

        ' Tools
        mnu_Tools.Text = Bloc.Item("MENUTOOLS")
        mnu_Tools_NationalFactors.Text = Bloc.Item("MENUTOOLSEUROCODES")
        mnu_Tools_PRSCatalogue.Text = Bloc.Item("MENUTOOLSPRS")
        mnu_Tools_ProtectionMaterials.Text = Bloc.Item("MENUTOOLSMATERIALS")
        mnu_Tools_Configuration.Text = Bloc.Item("MENUTOOLSCONFIG")

        ' Help
        mnu_Help_Help.Text = Bloc.Item("MENUHELPHELP")
        ' The About caption ends with the software name, e.g. "About" and "X" give "About X".
        mnu_Help_About.Text = Bloc.Item("MENUHELPABOUT") & " " & InformationMEMBER.SoftwareName

        ' Context Menu TabMembers
        cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text
        cmnu_TabMembers_Close.Text = mnu_File_Close.Text
        cmnu_TabMembers_CloseAll.Text = mnu_File_CloseAll.Text

    End Sub

#End Region ' Language

#Region " Menu "

#Region " File "

#Region " Configuration "

    ''' <summary>
    ''' The dialog is modal; disposing it makes VB's default instance create a fresh form on the
    ''' next call, and the drawing is repainted once the dialog closes.
    ''' </summary>
    Private Sub mnu_Tools_Configuration_Click(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles mnu_Tools_Configuration.Click

        frm_Configuration.ShowDialog()
        frm_Configuration.Dispose()
        img_MAIN.Invalidate()

    End Sub

#End Region ' Configuration

#Region " Exit "

    ''' <summary>
    ''' A Cancel answer on one file leaves it open but the loop still offers the remaining ones; the
    ''' program ends only if every member was closed. End stops execution at once, so the INI file
    ''' is written just before it.
    ''' </summary>
    Private Sub mnu_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Exit.Click

        'Close all files
        For i As Integer = tabMembers.Count - 1 To 0 Step -1
            CloseMemberFile(i, sender)
        Next i
        ' If there is no file open, we can close the software
        If tabMembers.Count = 0 Then
            ' Write INI
            Write_INIFile()
            End
        End If

    End Sub

#End Region ' Exit

#Region " Close "

    Private Sub File_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Close.Click, _
                  TabMember_btn_Close.Click, cmnu_TabMembers_Close.Click

        ' The same close serves the menu item, the tab close button and the tab context menu,
        ' always acting on the current member.
        CloseMemberFile(indMemberEnCours, sender)

    End Sub

    ''' <summary>
    ''' Yes saves through SaveMemberFile(sender) and then closes, Cancel keeps the member open, and
    ''' any other answer closes without saving. After removal the previous tab is selected, or tab 0
    ''' when the first was closed.
    ''' </summary>
    Private Sub CloseMemberFile(ByVal I As Integer, ByVal sender As Object)

        Dim lCloseIt As Boolean = True
        ' A trailing "*" on the title marks unsaved changes, and new files get the save prompt as
        ' well. The title must not be empty, since Substring(-1) throws.
        If tabMembers(I).Title.Substring(tabMembers(I).Title.Length - 1) = "*" Then
            ' Display MsgBox to ask the user if he wants to save
            frm_MsgYesNoCancel.Text = Me.Text
            frm_MsgYesNoCancel.Icon = Me.Icon
            ' The trailing star is dropped from the question, so title "Beam1*" gives MsgSave & "
            ' Beam1 ?".
            frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = MsgSave & " " & tabMembers(I).Title.Substring(0, tabMembers(I).Title.Length - 1) & " ?"

            Select Case frm_MsgYesNoCancel.ShowDialog()
                Case Windows.Forms.DialogResult.Yes
                    SaveMemberFile(sender)
                    ' Proceed to close
                Case Windows.Forms.DialogResult.Cancel
                    ' Don't want to close, cancel
                    lCloseIt = False
            End Select
        End If

        If lCloseIt Then
            ' Close File
            tabMembers.RemoveAt(I)
            ' The list entry and the tab are removed at the same index, which keeps the two
            ' collections aligned.
            TabPage_Member.TabPages.RemoveAt(I)
            ' In VB CInt(True) is -1, so -CInt(I > 0) is 1 when I > 0 and 0 otherwise: I = 3
            ' selects tab 2, and I = 0 gives 0 * (-1) = 0.
            TabPage_Member.SelectedIndex = -CInt(I > 0) * (I - 1)
            ' If there is no file left, MAIN Form's initialized
            If TabPage_Member.TabPages.Count = 0 Then
                frmMAINWhenNoFilesOpened()
            End If
        End If

    End Sub

#End Region ' Close

#Region " Close All "

    Private Sub mnu_File_CloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_CloseAll.Click, _
                                                 cmnu_TabMembers_CloseAll.Click

        ' Walking backwards means each RemoveAt never shifts an index still to be visited; a
        ' cancelled member stays and the loop goes on with lower indices.
        For i As Integer = tabMembers.Count - 1 To 0 Step -1
            CloseMemberFile(i, sender)
        Next i

    End Sub

#End Region ' Close All

#Region " Duplicate "

    Private Sub mnu_File_Duplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Duplicate.Click, _
                                                cmnu_TabMembers_Duplicate.Click

        ' The Duplicate mode is set only while InitialiseMemberData(False) runs and is reset to
        ' Nulle afterwards.
        indComandWindow = Enu_Fenetre.Duplicate
        ' Data
        InitialiseMemberData(False)
        ' Window
        indComandWindow = Enu_Fenetre.Nulle

    End Sub

#End Region ' Duplicate

#End Region ' File

#Region " Tools "

#Region " PRS Catalogue "

    Private Sub mnu_Tools_PRSCatalogue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tools_PRSCatalogue.Click

        ' Shown modally and disposed, so each opening gets a new default instance.
        frm_PRSCatalogue.ShowDialog()
        frm_PRSCatalogue.Dispose()

    End Sub

#End Region ' PRS Catalogue

#End Region ' Tools

#Region " Help "

    Private Sub mnu_Help_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Help_Help.Click

        ' The help path is handed to the shell, which opens it with its associated program.
        Process.Start(FileMEMBER.Help)

    End Sub

    Private Sub mnu_Help_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Help_About.Click

        frm_About.ShowDialog()
        frm_About.Dispose()

    End Sub

#End Region ' Help

#End Region ' Menu

#Region " Redimensionnement "

    ''' <summary>
    ''' The drawing fills Panel1 below the tab strip, e.g. a 600-high panel and 25-high tabs give a
    ''' 575-high image; the tab control leaves room for the close button, and the clock is kept 60
    ''' pixels from the status bar's right edge.
    ''' </summary>
    Private Sub frm_MAIN_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        img_MAIN.Height = Split_frmMAIN_h2_h.Panel1.Height - TabPage_Member.Height
        TabPage_Member.Width = Split_frmMAIN_h2_h.Panel1.Width - TabMember_btn_Close.Width

        status_Time.Left = StatusBar.Width - 60

    End Sub

    ''' <summary>
    ''' Moving the splitter resizes Panel1 without a form Resize, so the same height rule is applied
    ''' here too.
    ''' </summary>
    Private Sub Split_frmMAIN_bottom_top_Panel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Split_frmMAIN_h2_h.Resize

        ' Form IMG
        img_MAIN.Height = Split_frmMAIN_h2_h.Panel1.Height - TabPage_Member.Height

    End Sub

#End Region ' Redimensionnement

#Region " Form Closing "

    ''' <summary>
    ''' Same reverse close loop as Exit; if any member survives because its prompt was cancelled,
    ''' the window stays open, and the INI file is written only when every member has been closed.
    ''' </summary>
    Private Sub frm_MAIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Close all files
        For i As Integer = tabMembers.Count - 1 To 0 Step -1
            CloseMemberFile(i, sender)
        Next i
        ' If there is no file open, we can close the software
        If tabMembers.Count > 0 Then
            e.Cancel = True
        Else
            ' Write INI
            Write_INIFile()

        End If

    End Sub

#End Region ' Form Closing

#Region " Time "

    Private Sub Time_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Time.Tick

        Dim Temps As String
        ' Hours and minutes are zero-padded by hand, so 9:05 shows as "09:05" and 14:30 as
        ' "14:30"; the tooltip is the date converted to text implicitly.
        If Now.Hour < 10 Then
            Temps = "0" & Now.Hour & ":"
        Else
            Temps = Now.Hour & ":"
        End If
        If Now.Minute < 10 Then
            Temps = Temps & "0" & Now.Minute
        Else
            Temps = Temps & "" & Now.Minute
        End If
        status_lbl_Time.Text = Temps
        status_lbl_Time.ToolTipText = Now.Date

    End Sub

#End Region ' Time

#Region " Gestion Form "

    ''' <summary>
    ''' Initialize MAIN Form when no Member is opened
    ''' </summary>
    Private Sub frmMAINWhenNoFilesOpened()

        ' Initialisation du Titre
        Me.Text = InformationMEMBER.SoftwareName

        ' MENUS
        ' - File        
        mnu_File_Duplicate.Visible = False
        mnu_File_Save.Visible = False
        mnu_File_SaveAs.Visible = False
        mnu_File_SaveAs_Separateur.Visible = False
        mnu_File_Close.Visible = False
        mnu_File_CloseAll.Visible = False
        mnu_File_CloseAll_Separateur.Visible = False

        ' - Project
        mnu_Project.Visible = False

        ' TOOLBARS
        StandardToolbar_btn_Section.Visible = False
        ' The same toolbar items are shown again in frmMAINWhenFilesOpened, so the two lists must
        ' stay matched.
        StandardToolbar_btn_Save.Visible = False
        StandardToolbar_Save_Separateur.Visible = False
        StandardToolbar_btn_References.Visible = False
        StandardToolbar_btn_MemberData.Visible = False
        StandardToolbar_btn_LateralRestraints.Visible = False
        StandardToolbar_Restraints_Separateur.Visible = False
        StandardToolbar_btn_Loads.Visible = False
        StandardToolbar_btn_Fire.Visible = False
        StandardToolbar_btn_Coefficients.Visible = False
        StandardToolbar_btn_Combinaisons.Visible = False
        StandardToolbar_Combinaisons_Separateur.Visible = False
        StandardToolbar_btn_Calculation.Visible = False
        StandardToolbar_Calculation_Separateur.Visible = False
        StandardToolbar_btn_CalculationSheet.Visible = False

        ' TABPAGES
        Split_frmMAIN_h2_h.Visible = False

        ' Command Window
        indComandWindow = Enu_Fenetre.Nulle

    End Sub

    ''' <summary>
    ''' Manage MAIN Form when a Member data file is opened
    ''' </summary>
    Private Sub frmMAINWhenFilesOpened()

        ' MENUS
        ' - File
        mnu_File_Duplicate.Visible = True
        mnu_File_Save.Visible = True
        mnu_File_SaveAs.Visible = True
        mnu_File_SaveAs_Separateur.Visible = True
        mnu_File_Close.Visible = True
        mnu_File_CloseAll.Visible = True
        mnu_File_CloseAll_Separateur.Visible = True

        ' - Project
        mnu_Project.Visible = True

        ' TOOLBARS
        StandardToolbar_btn_Section.Visible = True
        StandardToolbar_btn_Save.Visible = True
        StandardToolbar_Save_Separateur.Visible = True
        StandardToolbar_btn_References.Visible = True
        StandardToolbar_btn_MemberData.Visible = True
        StandardToolbar_btn_LateralRestraints.Visible = True
        StandardToolbar_Restraints_Separateur.Visible = True
        StandardToolbar_btn_Loads.Visible = True
        StandardToolbar_btn_Fire.Visible = True
        StandardToolbar_btn_Coefficients.Visible = True
        StandardToolbar_btn_Combinaisons.Visible = True
        StandardToolbar_Combinaisons_Separateur.Visible = True
        StandardToolbar_btn_Calculation.Visible = True
        StandardToolbar_Calculation_Separateur.Visible = True
        StandardToolbar_btn_CalculationSheet.Visible = True

        ' TABPAGES
        Split_frmMAIN_h2_h.Visible = True
        ' Run after the split container is visible, then the composite-section switch overrides
        ' the Section and restraint visibilities set just above, so it must stay last.
        AboveStatusbar_LoadCases_Changed()

        ' Any element type other than Steel shows the Section command and hides lateral
        ' restraints; Steel does the reverse.
        ButtonsForCompositeSection(tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

    End Sub

    Private Sub Split_frmMAIN_Panel1_ControlRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Split_frmMAIN_h.Panel1.ControlRemoved

        ' Panel1 collapses when its last control is removed and reopens as soon as any control is
        ' added.
        If Split_frmMAIN_h.Panel1.Controls.Count = 0 Then
            Split_frmMAIN_h.Panel1Collapsed = True
        End If

    End Sub

    Private Sub Split_frmMAIN_Panel1_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Split_frmMAIN_h.Panel1.ControlAdded

        Split_frmMAIN_h.Panel1Collapsed = False

    End Sub

#End Region ' Gestion Form

#Region " Barre de Status "

#Region " Language "

    ''' <summary>
    ''' Each unit caption is built as label &amp; " : [" &amp; unit &amp; "]", e.g. label "L" and
    ''' unit "U" give "L : [U]". Dimensions use the length-unit table, and the flag image is picked
    ''' by indLangue, so the image list order must follow tabLangue.
    ''' </summary>
    Public Sub GestionLangue_StatusBar()

        ' Variables
        str_LengthUnit = Bloc.Item("STATLENGTH")
        str_DimensionUnit = Bloc.Item("STATDIMENSION")
        str_ForceUnit = Bloc.Item("STATFORCE")

        ' Units    
        StatusBar_lbl_LengthsUnit.Text = str_LengthUnit & " : [" & tabLengthUnits(indLengthUnit) & "]"
        StatusBar_lbl_DimensionsUnit.Text = str_DimensionUnit & " : [" & tabLengthUnits(indDimensionUnit) & "]"
        StatusBar_lbl_ForcesUnit.Text = str_ForceUnit & " : [" & tabForceUnits(indForceUnit) & "]"
        ' Language
        StatusBar_lbl_Langue.Image = ImgList_Drapeaux_Langue.Images(indLangue)

    End Sub

#End Region ' Language

#Region " Toolbars Status "

    Private Sub Toolbars_Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_View_Toolbars_Status.Click, _
                                                ContextMenu_toolbars_Status.Click

        ' Both check marks are flipped together so the View menu and the context menu agree; the
        ' main menu item's state decides whether the status panel collapses.
        mnu_View_Toolbars_Status.Checked = Not mnu_View_Toolbars_Status.Checked
        ContextMenu_toolbars_Status.Checked = Not ContextMenu_toolbars_Status.Checked

        If mnu_View_Toolbars_Status.Checked = False Then
            Split_frmMAIN_h2.Panel2Collapsed = True
        Else
            Split_frmMAIN_h2.Panel2Collapsed = False
        End If

    End Sub

#End Region ' Toolbars Status

#Region " Change Units "

    Private Sub StatusBar_lbl_LengthsUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_LengthsUnit.Click

        ' The index cycles 0, 1, 2, 0, so only the first three length units are ever offered; the
        ' new unit takes effect on the next repaint.
        If indLengthUnit = 2 Then
            indLengthUnit = 0
        Else
            indLengthUnit += 1
        End If
        StatusBar_lbl_LengthsUnit.Text = str_LengthUnit & " : [" & tabLengthUnits(indLengthUnit) & "]"
        ' Redraw
        img_MAIN.Invalidate()

    End Sub

    Private Sub StatusBar_lbl_DimensionsUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_DimensionsUnit.Click

        ' Cycles 0, 1, 2, 0 like the length unit, but looks up the same length-unit table for
        ' dimension values.
        If indDimensionUnit = 2 Then
            indDimensionUnit = 0
        Else
            indDimensionUnit += 1
        End If
        StatusBar_lbl_DimensionsUnit.Text = str_DimensionUnit & " : [" & tabLengthUnits(indDimensionUnit) & "]"
        ' Redraw
        img_MAIN.Invalidate()

    End Sub

    Private Sub StatusBar_lbl_ForcesUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_ForcesUnit.Click

        ' Same three-step cycle; the drawing is repainted only while the load-case combo is
        ' enabled.
        If indForceUnit = 2 Then
            indForceUnit = 0
        Else
            indForceUnit += 1
        End If
        StatusBar_lbl_ForcesUnit.Text = str_ForceUnit & " : [" & tabForceUnits(indForceUnit) & "]"
        ' Redraw
        If cmb_LoadCases.Enabled Then img_MAIN.Invalidate()

    End Sub

#End Region ' Change Units

#Region " Language "

#Region " Search Language "

    ''' <summary>
    ''' Moves to the next language, wrapping from the last back to 0, reloads the language file and
    ''' reapplies every text; with no languages the index is just forced to 0.
    ''' </summary>
    Private Sub StatusBar_lbl_Langue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_Langue.Click

        If tabLangue.Count > 0 Then
            ' Language
            If indLangue = tabLangue.Count - 1 Then
                indLangue = 0
            Else
                indLangue += 1
            End If
            InformationMEMBER.Langue = tabLangue.Item(indLangue)

            ' Language file
            FileMEMBER.Langue = GetLanguageFileName()
            ' Change Language
            GestionLangue()
            AboveStatusbar_LoadCases_Changed()
            ' Redraw
            img_MAIN.Invalidate()
        Else
            ' Language
            indLangue = 0
        End If
        ' Set in both branches, so the flag always matches indLangue.
        StatusBar_lbl_Langue.Image = ImgList_Drapeaux_Langue.Images(indLangue)
        '***********************************************************************************************************************
        ' Country List of National dommage classe (Look language from the same flag)
        '***********************************************************************************************************************
        If tabLangueNDC.Count > 0 And tabLangueNDC.Count > indLangue Then
            ' Language Country List of National dommage classe
            indLangueNDC = indLangue
            InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
            ' Language Country file of National dommage classe
            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
        End If
        ' Language Help
        If tabLangueHelp.Count > 0 And tabLangueHelp.Count > indLangue Then
            ' Language
            indLangueHelp = indLangue
            ' Language of the help file
            InformationMEMBER.LangueHelp = tabLangueHelp(indLangueHelp)
            ' Language file
            FileMEMBER.Help = GetHelpFileName()
            ' Help file namespace
            hlp_Main.HelpNamespace = FileMEMBER.Help
        End If

    End Sub

#End Region ' Search Language

#Region " Open Website "

    ' ELNEVIK
    Private Sub StatusBar_lbl_LogoELNEVIK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_LogoELNEVIK.Click

        ' Any failure to open the site shows the translated connection message instead of an
        ' exception.
        Try
            Process.Start("www.institute.example")
        Catch ex As Exception
            MsgBox(str_Internet, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ' Garledor
    Private Sub StatusBar_lbl_LogoPriroNor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_LogoPriroNor.Click

        ' Same handling as the other logo: the failure is reported with str_Internet and the
        ' form's title.
        Try
            Process.Start("www.steelmaker.example/sections")
        Catch ex As Exception
            MsgBox(str_Internet, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

#End Region ' Open Website

#End Region ' Language

#End Region ' Status Bar

#Region " Above Status Bar "

    ''' <summary>
    ''' True shows Section and hides lateral restraints, False the reverse. The bending-axis combo
    ''' is reset to its first entry on every call, which needs it to hold at least one item.
    ''' </summary>
    Private Sub ButtonsForCompositeSection(ByVal lShow As Boolean)

        mnu_Project_Section.Visible = lShow
        mnu_Project_LateralRestraints.Visible = Not lShow
        StandardToolbar_btn_Section.Visible = lShow
        StandardToolbar_btn_LateralRestraints.Visible = Not lShow
        cmb_BendingAxis.Visible = lShow
        cmb_BendingAxis.SelectedIndex = 0

    End Sub

#End Region ' Above Status Bar

    ''' <summary>
    ''' Fills the whole toolbar with a vertical gradient from white at the top to ControlLight at
    ''' the bottom; the brush is created per paint and disposed at the end.
    ''' </summary>
    Private Sub StandardToolbar_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles StandardToolbar.Paint

        Dim Grad As New LinearGradientBrush _
          (Me.StandardToolbar.ClientRectangle, _
           Color.White, _
           SystemColors.ControlLight, _
           LinearGradientMode.Vertical)

        ' Fill a Rectangle covering the entire client area of the toolbar
        e.Graphics.FillRectangle _
          (Grad, _
           0, 0, _
           Me.StandardToolbar.Width, _
           Me.StandardToolbar.Height)

        Grad.Dispose()

    End Sub

End Class

#End Region ' Main Form
