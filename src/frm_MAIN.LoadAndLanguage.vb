Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

#Region "Déclarations"

#End Region

#Region "Initialisation / ..."

    ''' <summary>
    ''' Texts are applied before InitialiseWindow sums the status-label widths; ToolStrip labels
    ''' size to their text by default, so reversing these calls would place the selectors using the
    ''' old widths.
    ''' </summary>
    Private Sub frm_MAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GestionLangue()
        Call InitialiseWindow()
    End Sub

    ''' <summary>
    ''' Public, so it can be run again after the form is shown. When tabLangue is empty it does
    ''' nothing: menus and toolbars keep their designer texts and all str_ fields stay Nothing.
    ''' </summary>
    Public Sub GestionLangue()
        If tabLangue.Count > 0 Then
            ' Reads only the "#FRMMAIN" block of the language file named by FileMEMBER.Langue.
            ' Other sections of that file are not read here.
            Dim Fichier As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMMAIN")
            Call Fichier.CreationBloc(Bloc)

            Try
                ' Some values go through TrimAnd and others are stored as read, so the same key
                ' text can differ between menus and labels.
                tip_frmMAIN.SetToolTip(TabMember_btn_Close, TrimAnd(Bloc.Item("MENUFILECLOSE")))
                ContextMenu_toolbars_Standard.Text = Bloc.Item("MENUVIEWTOOLBARSSTANDARD")
                ContextMenu_toolbars_Status.Text = Bloc.Item("MENUVIEWTOOLBARSSTATUS")
                MsgSave = Bloc.Item("MSGSAVE")

                str_Internet = Bloc.Item("CONNECT")
                msg_NotExist = Bloc.Item("MSGNOTEXIST")

                str_Show = Bloc.Item("SHOW")
                str_Hide = Bloc.Item("HIDE")

                str_References = TrimAnd(Bloc.Item("MENUPROJECTREFERENCES"))
                str_LateralRestraints = TrimAnd(Bloc.Item("MENUPROJECTRESTRAINTS"))
                str_Loads = TrimAnd(Bloc.Item("MENUPROJECTLOADS"))

                str_LoadCase = Bloc.Item("LOADCASE")

                str_USER = Bloc.Item("USERNAME")
                str_COMPANY = Bloc.Item("COMPANY")
                str_JOBTITLE = Bloc.Item("JOBTITLE")
                str_REFERENCE = Bloc.Item("MEMBERREF")
                str_File = TrimAnd(Bloc.Item("MENUFILE"))
                str_Dimensions = Bloc.Item("DIMENSIONS")
                str_Supports = Bloc.Item("SUPPORTS")
                str_DiagramM = Bloc.Item("DIAGRAMM")
                str_DiagramV = Bloc.Item("DIAGRAMV")

                str_Steel = Bloc.Item("STEEL")
                str_Fully = Bloc.Item("FULLY")
                str_Partially = Bloc.Item("PARTIALLY")
                str_EnabledRestraint = Bloc.Item("ENABLEDRESTRAINT")
                str_DisabledRestraint = Bloc.Item("DISABLEDRESTRAINT")
                str_CHS = Bloc.Item("CHS")
                str_SHS = Bloc.Item("SHS")
                str_RHS = Bloc.Item("RHS")
                str_I = Bloc.Item("IPROFILE")
                str_CompositeColumn = Bloc.Item("COMPOSITECOLUMN")
                str_CirSection = Bloc.Item("CIRSECTION")

                str_IncompatibleSection = Bloc.Item("COMPATIBLE")

                ' These four calls run only after every key above was found. A missing key skips
                ' all of them, not just the one assignment.
                Call GestionLangue_Menu()
                Call GestionLangue_StandardToolbar()
                Call GestionLangue_StatusBar()
                Call GestionLangue_AboveStatusBar()

            Catch ex As Exception
                ' Only reports the file path and does not rethrow. Loading continues with whatever
                ' texts were assigned before the failure.
                MsgBox("Error in reading the language file : " + FileMEMBER.Langue)
            End Try
        End If
    End Sub

    Private Sub InitialiseWindow()
        ' The help file is attached only when tabLangueHelp has entries. Otherwise hlp_Main keeps
        ' its designer namespace.
        If tabLangueHelp.Count > 0 Then hlp_Main.HelpNamespace = FileMEMBER.Help

        ' Removes any designer tab pages so the tab strip starts empty before a file is opened.
        Me.TabPage_Member.TabPages.Clear()

        ' Hidden while the window is resized and the recent-file menu is rebuilt, and shown again
        ' once that is done.
        Me.Split_frmMAIN_h2_h.Visible = False
        ' Places the window 100 px from the working area's top-left and shrinks it by 200 px in
        ' each direction. For example, a 1920x1040 working area gives a 1720x840 window with a 100
        ' px margin on every side.
        Me.Top = 100
        Me.Left = 100
        Me.Height = SystemInformation.WorkingArea.Height - 200
        Me.Width = SystemInformation.WorkingArea.Width - 200

        ' Cleared first so calling this again does not duplicate entries. Items are then added in
        ' list order, starting at index 0.
        Me.mnu_File_RecentFiles.DropDownItems.Clear()
        For iCounter As Integer = 0 To lstRecentFiles.Count - 1
            AddRecentFileToMenu(lstRecentFiles.Item(iCounter))
        Next
        ' The catalogue entry shows for the ELNEVIK build or when expert mode is on, and is hidden
        ' otherwise.
        Me.mnu_Tools_PRSCatalogue.Visible = (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK OrElse InformationMEMBER.lExpertMode)

        Me.Split_frmMAIN_h2_h.Visible = True

        ' The default file opens only in Normal execution mode with lOuvrirFichier set. The count
        ' check that follows runs after this attempt, so a skipped or empty open still reaches
        ' frmMAINWhenNoFilesOpened.
        If ModeExecution = enu_ModeExecution.Normal AndAlso lOuvrirFichier Then OpenFile(FichierDefaut)
        If tabMembers.Count = 0 Then Call frmMAINWhenNoFilesOpened()

        ' Puts the combo just right of the eight status labels, summing each label's width plus
        ' left and right margins, plus 1. For example, eight labels 60 px wide with margins 0 and
        ' 2 give 8 × 62 + 1 = 497.
        With Me.cmb_LoadCases
            .Left = AboveStatusbas_Grip.Width + AboveStatusbas_Grip.Margin.Left + _
                        AboveStatusbas_Grip.Margin.Right + AboveStatusbar_Reference.Width + _
                        AboveStatusbar_Reference.Margin.Left + AboveStatusbar_Reference.Margin.Right + _
                        AboveStatusbar_Dimension.Width + AboveStatusbar_Dimension.Margin.Left + AboveStatusbar_Dimension.Margin.Right + _
                        AboveStatusbar_Supports.Width + AboveStatusbar_Supports.Margin.Left + AboveStatusbar_Supports.Margin.Right + _
                        AboveStatusbar_Restraints.Width + AboveStatusbar_Restraints.Margin.Left + AboveStatusbar_Restraints.Margin.Right + _
                        AboveStatusbar_Loads.Width + AboveStatusbar_Loads.Margin.Left + AboveStatusbar_Loads.Margin.Right + _
                        AboveStatusbar_M.Width + AboveStatusbar_M.Margin.Left + AboveStatusbar_M.Margin.Right + _
                        AboveStatusbar_V.Width + AboveStatusbar_V.Margin.Left + AboveStatusbar_V.Margin.Right + 1
        End With
        ' Must follow the cmb_LoadCases placement because it builds on that Left. Continuing the
        ' example with a 150 px wide combo: 497 + 150 + 2 = 649.
        Me.cmb_BendingAxis.Left = Me.cmb_LoadCases.Left + Me.cmb_LoadCases.Width + 2

        Call ActiveModeExpert()

        ' Fills Panel1 below the tab strip with a 2 px gap; a 600 px panel and a 25 px strip give
        ' 573. The tab control's width leaves room for the close button at the right edge.
        Me.split_imgMain.Height = Me.Split_frmMAIN_h2_h.Panel1.Height - Me.TabPage_Member.Height - 2
        Me.TabPage_Member.Width = Me.Split_frmMAIN_h2_h.Panel1.Width - Me.TabMember_btn_Close.Width

        ' Places the time strip 60 px from the status bar's right end. This is computed once here,
        ' so it uses the status bar width as it stands at load.
        Me.status_Time.Left = Me.StatusBar.Width - 60

    End Sub

#End Region


End Class
