Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the main window: opens, saves and tracks member files, and keeps the tab strip, the
    ''' Duplicate and Close captions and the recent-files menu in step with the current member. It
    ''' also shows or hides toolbar and menu entries for the current element and profile type.
    ''' Shared state is tabMembers and indMemberEnCours: tab page i shows tabMembers(i),
    ''' indMemberEnCours names the member that every handler acts on, and a value of -1 or less is
    ''' treated as no member open. Opening goes through OpenFile, which loads into a new cls_Member
    ''' and then calls AddRecentFile and AddFilenameToClose; saving goes through SaveMemberFile,
    ''' which also refreshes the recent list and the captions. Each project dialog is a default form
    ''' instance that is shown modally and disposed afterwards, and most handlers then invalidate
    ''' img_MAIN so the drawing repaints.
    ''' </summary>
    Private Sub StatusBar_lbl_LogoPriroNor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar_lbl_LogoPriroNor.Click
        Try
            ' StartWithSystem hands the address to the system, which opens it in the default browser;
            ' any exception from that is caught and reported with the str_Internet message, so it
            ' does not leave the click handler.
            StartWithSystem("https://sections.prironor.com")
        Catch ex As Exception
            MsgBox(str_Internet, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#Region "STATUS BAR - LablesDisplayingTheUnits"

    ''' <summary>
    ''' Each label is built as its caption, " : ", and the unit in brackets, taken from
    ''' tabLengthUnits(indLengthUnit) for lengths. The labels are not bound to the unit indexes, so
    ''' call this after any of indLengthUnit, indDimensionUnit or indForceUnit changes.
    ''' </summary>
    Public Sub Maj_StatusBar_Unit()

        StatusBar_lbl_LengthsUnit.Text = str_LengthUnit + " : " + "[" + tabLengthUnits(indLengthUnit) + "]"
        ' Dimensions use the same unit table as lengths but their own index, so the two labels can
        ' show different units.
        StatusBar_lbl_DimensionsUnit.Text = str_DimensionUnit + " : " + "[" + tabLengthUnits(indDimensionUnit) + "]"
        StatusBar_lbl_ForcesUnit.Text = str_ForceUnit + " : " + "[" + tabForceUnits(indForceUnit) + "]"

    End Sub

#End Region

#Region "BOUTONS SPECIFIQUES AUX SECTIONS COMPOSITES OU CREUSES"

    ''' <summary>
    ''' The fully and partially encased entries each appear only for their own element type, so at
    ''' most one of them is visible at a time.
    ''' </summary>
    Private Sub ButtonsForCompositeSection()

        Dim ElementIsSteel As Boolean = (tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel)

        mnu_Project_CompositeFully.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        mnu_Project_CompositePartially.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.PartiallyEncased)
        ' The lateral restraints menu entry and toolbar button both follow the same flag, so they
        ' always match.
        mnu_Project_LateralRestraints.Visible = Not ElementIsSteel

        StandardToolbar_btn_CompositeFully.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased)
        StandardToolbar_btn_CompositePartially.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.PartiallyEncased)
        StandardToolbar_btn_LateralRestraints.Visible = Not ElementIsSteel

        ' Both button updaters end by resyncing the axis combo, because the element type decides
        ' whether the combo is enabled.
        MAJ_BendingAxis()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub ButtonsForHollowSections()

        ' Hollow means either a steel member whose profile is CHS, SHS or RHS, from the catalogue
        ' or entered by dimensions, or any member of element type Circular_I. For example, a steel
        ' RHS_Dimensions member is hollow, and a CHS_I member is not.
        Dim ElementIsHollow As Boolean = ((tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel _
                                           AndAlso (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue _
                                                 OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions _
                                                 OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue _
                                                 OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions _
                                                 OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue _
                                                 OrElse tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions)) _
                                           OrElse tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Circular_I)

        ' The fire menu entry is hidden for hollow members. The CHS and circular composite entries
        ' each appear only for the matching element type.
        mnu_Project_Fire.Visible = Not ElementIsHollow
        mnu_Project_CompositeCHS.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.CHS_I)
        mnu_Project_CompositeCirculaire.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Circular_I)

        StandardToolbar_btn_Fire.Visible = Not ElementIsHollow
        StandardToolbar_btn_CompositeCHS.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.CHS_I)
        StandardToolbar_btn_CompositeCirculaire.Visible = (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Circular_I)

        MAJ_BendingAxis()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub MAJ_BendingAxis()

        ' Index 0 covers every axis value other than zz, BiAxial included; only zz selects index
        ' 1.
        If tabMembers(indMemberEnCours).BendingAxis <> Enum_BendingAxis.zz Then
            cmb_BendingAxis.SelectedIndex = 0
        Else
            cmb_BendingAxis.SelectedIndex = 1
        End If

        ' Steel members keep the combo locked unless they bend biaxially. Every other element type
        ' can always change the axis.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel AndAlso tabMembers(indMemberEnCours).BendingAxis <> Enum_BendingAxis.BiAxial Then
            cmb_BendingAxis.Enabled = False
        Else
            cmb_BendingAxis.Enabled = True
        End If

    End Sub

#End Region

#Region "STANDARD TOOLBAR - ToolStripUserControl"

    Private Sub StandardToolbar_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) _
                Handles StandardToolbar.Paint

        ' The gradient runs top to bottom from white to ControlLight over the client rectangle. A
        ' new brush is built on every paint and disposed right after the fill.
        Dim VerticalGradient As New System.Drawing.Drawing2D.LinearGradientBrush(StandardToolbar.ClientRectangle, Color.White, SystemColors.ControlLight, Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(VerticalGradient, 0, 0, StandardToolbar.Width, StandardToolbar.Height)
        VerticalGradient.Dispose()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub GestionLangue_StandardToolbar()

        ' Reads the #FRMMAIN section of the current language file into Bloc, keyed by caption
        ' name. Each tooltip below is the matching entry passed through TrimAnd.
        Dim FichierLangueToolbar As New Cls_LinesOfFile(FileMEMBER.Langue, "#FRMMAIN")

        FichierLangueToolbar.CreationBloc(Bloc)

        StandardToolbar_btn_New.ToolTipText = TrimAnd(Bloc.Item("MENUFILENEW"))
        StandardToolbar_btn_Open.ToolTipText = TrimAnd(Bloc.Item("MENUFILEOPEN"))
        StandardToolbar_btn_Save.ToolTipText = TrimAnd(Bloc.Item("MENUFILESAVE"))
        StandardToolbar_btn_References.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTREFERENCES"))
        StandardToolbar_btn_MemberData.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTMEMBER"))
        ' The four composite buttons share one caption key; the visibility rules leave at most one
        ' of them shown.
        StandardToolbar_btn_CompositeFully.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOMPOSITE"))
        StandardToolbar_btn_CompositePartially.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOMPOSITE"))
        StandardToolbar_btn_CompositeCHS.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOMPOSITE"))
        StandardToolbar_btn_CompositeCirculaire.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOMPOSITE"))
        StandardToolbar_btn_LateralRestraints.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTRESTRAINTS"))
        StandardToolbar_btn_Loads.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTLOADS"))
        StandardToolbar_btn_Fire.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTFIRE"))
        StandardToolbar_btn_Coefficients.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOEFFICIENTS"))
        StandardToolbar_btn_Combinaisons.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOMBINAISONS"))
        StandardToolbar_btn_Calculation.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCALCULATION"))
        StandardToolbar_btn_CalculationSheet.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTSHEET"))

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub Toolbars_Standard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_View_Toolbars_Standard.Click, ContextMenu_toolbars_Standard.Click

        ' Both check marks flip together, whichever item raised the click, so the View menu and
        ' the context menu stay in step. The toolbar state is then read from the View item.
        mnu_View_Toolbars_Standard.Checked = Not mnu_View_Toolbars_Standard.Checked
        ContextMenu_toolbars_Standard.Checked = Not ContextMenu_toolbars_Standard.Checked

        If mnu_View_Toolbars_Standard.Checked = False Then
            ' Hiding removes the control from the panel instead of clearing Visible; checking the
            ' item again adds the same instance back.
            Split_frmMAIN_h.Panel1.Controls.Remove(StandardToolbar)
        Else
            Split_frmMAIN_h.Panel1.Controls.Add(StandardToolbar)
        End If

    End Sub

#End Region

#Region "FILE >> OPEN"

    Private Sub File_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_File_New.Click, StandardToolbar_btn_New.Click

        ' The Tag is set on the default instance before it is shown modally. Disposing that
        ' instance afterwards means the next use builds a fresh form.
        Frm_FirstWindow.Tag = "1"
        Frm_FirstWindow.ShowDialog()
        Frm_FirstWindow.Dispose()

        ' Repaints the main drawing once the dialog has closed.
        img_MAIN.Invalidate()

    End Sub

    ''' <summary>
    ''' Ajout du fichier dans la liste des fichiers où l'on peut lui appliquer un traitement
    ''' </summary>
    ''' <param name="indMember">L'index membre en cours de traitement</param>
    ''' <remarks></remarks>
    Public Sub AddFilenameToClose(ByVal indMember As Integer)

        ' Keeps the caption up to its first space and replaces the rest with the member title, so
        ' "Word old" becomes "Word beam". The caption must contain a space for IndexOf to find.
        With mnu_File_Duplicate
            Dim trimDuplicate As String = .Text
            .Text = trimDuplicate.Substring(0, trimDuplicate.IndexOf(" ")) + " " + tabMembers(indMember).Title
        End With
        With cmnu_TabMembers_Duplicate
            ' The tab context menu copies the main menu caption, so both always read the same.
            .Text = mnu_File_Duplicate.Text
        End With
        mnu_File_Duplicate.Visible = True

        With mnu_File_Close
            Dim TrimClose As String = .Text
            .Text = TrimClose.Substring(0, TrimClose.IndexOf(" ")) + " " + tabMembers(indMember).Title
        End With
        With cmnu_TabMembers_Close
            .Text = mnu_File_Close.Text
        End With

        ' Tab pages are added in the same order as tabMembers, so tab index i and member index i
        ' refer to the same member; the selection below relies on this.
        TabPage_Member.TabPages.Add(tabMembers(indMember).Title)
        ' The first tab marks the move from an empty window to the state with files open.
        If TabPage_Member.TabPages.Count = 1 Then
            frmMAINWhenFilesOpened()
        End If
        TabPage_Member.SelectedIndex = indMember
        indMemberEnCours = indMember

    End Sub

    Public Sub OpenFile(ByVal FileName As String)
        ' Paths are split on "\" below; under Mono the dialogs give "/" (MONO_IOMAP=all reads both).
        FileName = FileName.Replace("/", "\")

        ' A missing file only produces a message; nothing is added to tabMembers or to the recent
        ' list.
        If System.IO.File.Exists(FileName) = True Then

            'Vérification que le fichier n'est pas déjà ouvert
            Dim MemberAlreadyOpened As Boolean = False

            'Tests si le fichier .SectA3C à ouvrir existe déjà dans le projet en cours
            Dim indMember As Integer

            ' Paths are compared as exact strings, so the same file reached through a different
            ' case or path form counts as a new member. On a match the loop exits with indMember
            ' at that member, and the Else branch below selects it.
            For indMember = 0 To tabMembers.Count - 1
                If FileName = tabMembers(indMember).FileName Then
                    MemberAlreadyOpened = True
                    Exit For
                End If

            Next

            If Not MemberAlreadyOpened Then

                ' A placeholder member is appended first and the file is read into it in place.
                ' OpenMemberFile reports the outcome through the ByRef error code.
                tabMembers.Add(New cls_Member)

                Dim ErreurImportationRencontrée As enu_ErrorCode

                tabMembers(tabMembers.Count - 1).OpenMemberFile(FileName, True, False, ErreurImportationRencontrée)

                If ErreurImportationRencontrée = enu_ErrorCode.NoError Then

                    ' The new member becomes current only when the code is NoError.
                    indMemberEnCours = tabMembers.Count - 1

                    With tabMembers(indMemberEnCours)

                        ' The title is the text after the last backslash, so C:\Work\beam.ext
                        ' gives beam.ext. The window caption then shows it with any trailing star
                        ' stripped.
                        .FileName = FileName
                        'Récupération du titre du fichier
                        .Title = FileName.Substring(FileName.LastIndexOf("\") + 1, FileName.Length - FileName.LastIndexOf("\") - 1)
                        'Affichage du titre dans la barre des tâches
                        Text = InformationMEMBER.SoftwareName + " - " + TitleWithoutStar(.Title)
                        .IsNewFile = False
                        .InitialiseGraphicalSection()
                        .IsSaved()

                    End With

                    ' AddRecentFile reads indMemberEnCours, so it has to run after the new member
                    ' is made current.
                    AddRecentFile()

                    Split_frmMAIN_h2_h.Visible = True

                    AddFilenameToClose(indMemberEnCours)

                    If TabPage_Member.TabPages.Count = 1 Then
                        frmMAINWhenFilesOpened()
                    End If

                Else
                    ' On any import error the placeholder is dropped, which keeps tabMembers
                    ' matching the tab pages.
                    tabMembers.RemoveAt(tabMembers.Count - 1)
                End If

            Else
                ' A file that is already open is not reloaded; its tab is selected and its member
                ' made current.
                TabPage_Member.SelectedIndex = indMember
                indMemberEnCours = indMember
            End If

        Else
            MsgBox(ControlChars.Quote + FileName + ControlChars.Quote + " " + msg_NotExist, MsgBoxStyle.Information, Me.Text)
        End If

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub File_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_File_Open.Click, StandardToolbar_btn_Open.Click

        Dim DialBoxFileSelect As New OpenFileDialog

        With DialBoxFileSelect
            ' The filter is the upper-case extension, the str_File word with an "s", and the
            ' pattern. For example, extension abc with str_File "File" gives "ABC Files | *.abc".
            .Filter = FileMEMBER.Extension.ToUpper + " " + str_File + "s | *." + FileMEMBER.Extension
            .InitialDirectory = DirectoryMEMBER.Working
            ' Starts in the working directory, but uses the current member's folder whenever a
            ' member is open.
            If indMemberEnCours > -1 Then
                .InitialDirectory = tabMembers(indMemberEnCours).DirectoryName
            End If

            ' Lists the working directory's files with the member extension so that a first name
            ' can be pre-filled in the dialog.
            Dim TestDirectoryMember As New System.IO.DirectoryInfo(DirectoryMEMBER.Working)
            Dim FilesList() As System.IO.FileInfo = TestDirectoryMember.GetFiles("*." + FileMEMBER.Extension)

            If FilesList.GetUpperBound(0) >= 0 Then
                .FileName = FilesList(0).Name
            End If

            Try
                ' And does not short-circuit, so FileName is read even when the dialog is
                ' cancelled. Any exception from the dialog or from OpenFile is caught and ignored.
                If .ShowDialog = Windows.Forms.DialogResult.OK And .FileName <> String.Empty Then
                    .FileName = .FileName.Replace("/", "\")
                    OpenFile(.FileName)

                    ' When lWorkDefault is False, the working directory follows the folder of the
                    ' file just opened, through Repertoire.
                    If DirectoryMEMBER.lWorkDefault = False Then
                        DirectoryMEMBER.Working = Repertoire(.FileName)
                    End If
                End If
            Catch ex As Exception
            End Try

        End With

        'Rafraichissement des boutons des différents profils
        img_MAIN.Invalidate()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Function FileNameInRecentFilesList(ByVal FileName As String) As String

        ' Shortens a path for the menu to the drive, at most one parent folder, and the file name.
        ' C:\Work\Proj\beam.ext splits into four parts and becomes C:\...\Proj\beam.ext.
        ' C:\Work\beam.ext (three parts) stays whole, and C:\beam.ext stays C:\beam.ext.
        Dim Ch As String = FileName
        Dim tabChaine() As String
        Dim separateur(0) As Char : separateur(0) = "\"
        Dim ChaineProvisoire As String
        Dim ChaineProvisoireBis As String

        'Récupération de la première ligne
        tabChaine = Ch.Split(separateur)
        ChaineProvisoire = tabChaine(0) + "\"

        If tabChaine.GetUpperBound(0) >= 2 Then
            If tabChaine.GetUpperBound(0) > 2 Then
                ChaineProvisoire += "...\"
            End If
            ChaineProvisoire += tabChaine(tabChaine.GetUpperBound(0) - 1) + "\"
        End If
        ChaineProvisoireBis = tabChaine(tabChaine.GetUpperBound(0))

        Return ChaineProvisoire + ChaineProvisoireBis


    End Function
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub mnu_File_RecentFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The shortened caption cannot be opened, so the full path is kept in ToolTipText and read
        ' back here through late binding on sender.
        OpenFile(sender.ToolTipText)

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub AddRecentFileToMenu(ByVal FileName As String)

        Dim mnu_Menu As New ToolStripMenuItem

        mnu_Menu.Text = FileNameInRecentFilesList(FileName)

        ' New entries go to the top of the menu while lstRecentFiles appends at its end, so the
        ' menu order is the reverse of the list order.
        mnu_File_RecentFiles.DropDownItems.Insert(0, mnu_Menu)
        mnu_File_RecentFiles.DropDownItems.Item(0).ToolTipText = FileName
        ' Every inserted item gets the same handler, which tells the items apart only by their
        ' ToolTipText.
        AddHandler mnu_File_RecentFiles.DropDownItems.Item(0).Click, AddressOf mnu_File_RecentFiles_Click

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub AddRecentFile()

        Dim lExist As Boolean = False
        Dim iCount As Integer

        ' Searches for the current member's path; when it is found, iCount stays at the matching
        ' list index.
        For iCount = 0 To lstRecentFiles.Count - 1
            If tabMembers(indMemberEnCours).FileName = lstRecentFiles(iCount) Then
                lExist = True
                Exit For
            End If
        Next

        If lExist = True Then
            ' With n entries, list index i sits at menu index n-1-i. After the list removal the
            ' count is n-1, so Count - iCount is that menu index; for example, n=4 and i=1 removes
            ' menu item 2. The path is then added back as the newest entry.
            lstRecentFiles.RemoveAt(iCount)
            mnu_File_RecentFiles.DropDownItems.RemoveAt(lstRecentFiles.Count - iCount)
        ElseIf lstRecentFiles.Count = 6 Then
            ' A full list of six drops its oldest path, which is index 0 in the list and the
            ' bottom item, index 5, in the menu.
            lstRecentFiles.RemoveAt(0)
            mnu_File_RecentFiles.DropDownItems.RemoveAt(5)
        End If

        ' Appending to the list and inserting at the top of the menu keeps the two orders in step.
        lstRecentFiles.Add(tabMembers(indMemberEnCours).FileName)

        AddRecentFileToMenu(tabMembers(indMemberEnCours).FileName)

    End Sub

#End Region

#Region "FILE >> SAVE"
    ''' <summary>
    ''' Sauvegarde du Membre créé dans le fichier .A3C
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub SaveMemberFile(ByVal sender As Object)

        ' Does nothing when no member is open.
        If tabMembers.Count > 0 Then

            ' The dialog is needed for a member that was never saved, or when Save As raised the
            ' call. sender.Name is read late-bound, and Or evaluates both sides.
            If tabMembers(indMemberEnCours).IsNewFile _
                Or sender.Name = mnu_File_SaveAs.Name Then

                Dim DialBoxFileSelect As New SaveFileDialog

                With DialBoxFileSelect
                    .Filter = FileMEMBER.Extension.ToUpper + " " + str_File + "s | *." + FileMEMBER.Extension
                    .InitialDirectory = tabMembers(indMemberEnCours).DirectoryName

                    ' The proposed name drops the title's last character for a new member and
                    ' drops a trailing star for a changed one, so "beam.ext*" proposes "beam.ext".
                    If tabMembers(indMemberEnCours).IsNewFile Then
                        .FileName = tabMembers(indMemberEnCours).Title.Substring(0, tabMembers(indMemberEnCours).Title.Length - 1)
                    ElseIf tabMembers(indMemberEnCours).Title.Substring(tabMembers(indMemberEnCours).Title.Length - 1) = "*" Then
                        .FileName = tabMembers(indMemberEnCours).Title.Substring(0, tabMembers(indMemberEnCours).Title.Length - 1)
                    Else
                        .FileName = tabMembers(indMemberEnCours).Title
                    End If

                    Try
                        If .ShowDialog = Windows.Forms.DialogResult.OK And .FileName <> "" Then
                            .FileName = .FileName.Replace("/", "\")

                            ' The path is stored before SaveMemberEnCoursInFile runs, so the write
                            ' goes to the chosen file.
                            tabMembers(indMemberEnCours).FileName = .FileName
                            tabMembers(indMemberEnCours).SaveMemberEnCoursInFile()

                            'Récupération du titre du fichier
                            tabMembers(indMemberEnCours).Title = .FileName.Substring(.FileName.LastIndexOf("\") + 1, .FileName.Length - .FileName.LastIndexOf("\") - 1)
                            ' Only the selected tab is renamed, which relies on that tab showing
                            ' the current member.
                            TabPage_Member.SelectedTab.Text = tabMembers(indMemberEnCours).Title

                            If DirectoryMEMBER.lWorkDefault = False Then
                                DirectoryMEMBER.Working = Repertoire(.FileName)
                            End If

                            ' As with opening, saving moves this path to the top of the recent
                            ' list.
                            AddRecentFile()

                            Dim myindMember As Integer

                            ' If another open member already used the chosen path, that member's
                            ' tab and entry are removed so one file is not open twice. Tabs and
                            ' members share indexes, so both removals use the same position.
                            For myindMember = 0 To tabMembers.Count - 1
                                If myindMember <> indMemberEnCours And .FileName = tabMembers(myindMember).FileName Then
                                    TabPage_Member.TabPages.RemoveAt(myindMember)
                                    tabMembers.RemoveAt(myindMember)
                                    ' The tab control keeps the current tab selected (under Mono its
                                    ' SelectedIndexChanged has already moved indMemberEnCours), so the
                                    ' index is read back from it.
                                    indMemberEnCours = TabPage_Member.SelectedIndex
                                    Exit For
                                End If
                            Next

                            'Affichage du titre dans la barre des tâches
                            Text = InformationMEMBER.SoftwareName + " - " + tabMembers(indMemberEnCours).Title

                            ' The menu captions are rebuilt with the new title, using the same
                            ' first-word rule as AddFilenameToClose.
                            With mnu_File_Duplicate
                                Dim TrimDuplicate As String = .Text
                                .Text = TrimDuplicate.Substring(0, TrimDuplicate.IndexOf(" ")) + " " + tabMembers(indMemberEnCours).Title
                            End With
                            cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text

                            With mnu_File_Close
                                Dim TrimDuplicate As String = .Text
                                .Text = TrimDuplicate.Substring(0, TrimDuplicate.IndexOf(" ")) + " " + tabMembers(indMemberEnCours).Title
                            End With
                            cmnu_TabMembers_Close.Text = mnu_File_Close.Text

                            ' IsSaved is reached only after the write and the caption updates have
                            ' succeeded.
                            tabMembers(indMemberEnCours).IsSaved()

                        End If
                    Catch ex As Exception

                        ' A failure shows the WRITE message from the #MESSAGEERREURS language
                        ' section, followed by the chosen path.
                        Dim Bloc As New Dictionary(Of String, String)
                        Dim fichierLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")

                        fichierLangue.CreationBloc(Bloc)
                        MsgBox(Bloc.Item("WRITE") + " " + .FileName, MsgBoxStyle.Critical, Me.Text)

                        Bloc.Clear()

                    End Try

                End With

            ElseIf tabMembers(indMemberEnCours).Title.Substring(tabMembers(indMemberEnCours).Title.Length - 1) = "*" Then
                ' A plain Save of an existing file writes only when the title ends with the star
                ' that marks a changed member; otherwise it does nothing.
                tabMembers(indMemberEnCours).SaveMemberEnCoursInFile()
                TabPage_Member.SelectedTab.Text = tabMembers(indMemberEnCours).Title
                Text = InformationMEMBER.SoftwareName & " - " & tabMembers(indMemberEnCours).Title
            End If

        End If

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub StandardToolbar_btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_File_Save.Click, StandardToolbar_btn_Save.Click, mnu_File_SaveAs.Click

        ' All three commands share one path; SaveMemberFile tells Save As apart by the sender's
        ' Name.
        SaveMemberFile(sender)

    End Sub

#End Region

#Region "PROJECT"

#Region "REFERENCES"
    Private Sub ReferenceDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_References.Click, StandardToolbar_btn_References.Click

        ' Disposing the default instance after ShowDialog means the next open builds the dialog
        ' again with fresh state.
        frm_References.ShowDialog()
        frm_References.Dispose()

        img_MAIN.Invalidate()

    End Sub

#End Region
#Region "BARRE OUTILS - DONNEES MEMBRES"
    Private Sub MemberData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_MemberData.Click, StandardToolbar_btn_MemberData.Click

        frm_MemberData.ShowDialog()
        frm_MemberData.Dispose()

        ' The member data dialog sets the values that the axis combo reads, so the combo is
        ' resynced before the repaint.
        MAJ_BendingAxis()

        'Rafraichissement des boutons des différents profils
        img_MAIN.Invalidate()

    End Sub

#End Region
#Region "COMPOSITE"

#Region "Section CHS"
    Private Sub StandardToolbar_btn_CompositeCHS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles StandardToolbar_btn_CompositeCHS.Click, mnu_Project_CompositeCHS.Click

        ' Opens the CHS composite section dialog modally, then disposes the default instance.
        frm_Composite_SectionCHS.ShowDialog()
        frm_Composite_SectionCHS.Dispose()

    End Sub

#End Region
#Region "Composite Circulaire"

    Private Sub StandardToolbar_btn_CompositeCirculaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles StandardToolbar_btn_CompositeCirculaire.Click, mnu_Project_CompositeCirculaire.Click

        frm_Composite_SectionCirculaire.ShowDialog()
        frm_Composite_SectionCirculaire.Dispose()

    End Sub

#End Region
#Region "Section Partiellement ou Totalement enrobée"

    Private Sub StandardToolbar_btn_Composite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles StandardToolbar_btn_CompositeFully.Click, _
                        mnu_Project_CompositeFully.Click, _
                        StandardToolbar_btn_CompositePartially.Click, _
                        mnu_Project_CompositePartially.Click

        ' The fully and partially encased commands share this one dialog.
        frm_Composite_Section.ShowDialog()
        frm_Composite_Section.Dispose()

    End Sub

#End Region
    Private Sub LateralRestraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_LateralRestraints.Click, StandardToolbar_btn_LateralRestraints.Click

        ' Opens the lateral restraints dialog modally, then disposes it.
        frm_LateralRestraints.ShowDialog()
        frm_LateralRestraints.Dispose()

    End Sub

#End Region
#Region "LOADS"

    Private Sub StandardToolbar_btn_Loads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_Loads.Click, StandardToolbar_btn_Loads.Click

        frm_Loads.ShowDialog()
        frm_Loads.Dispose()
        ' Loads can change what the main drawing shows, so it is repainted after the dialog
        ' closes.
        img_MAIN.Invalidate()

    End Sub

#End Region
#Region "FIRE"

    ''' <summary>
    ''' Empilage des boutons permettant d'accéder à la fenêtre "FIre"
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StandardToolbar_Fire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_Fire.Click, StandardToolbar_btn_Fire.Click

        ' The fire menu entry and the fire toolbar button both open this dialog.
        frm_Fire.ShowDialog()
        frm_Fire.Dispose()

    End Sub

#End Region
#Region "Coefficients indépendants géographiquement"

    ''' <summary>
    ''' Ouverture de la fenêtre "Eurocodes" qui contient n figures où l'on peut choisir le Document 
    ''' National d'Application loadé est être itilisé
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NationalCoefficients_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Project_Coefficients.Click, StandardToolbar_btn_Coefficients.Click

        ' Opens the Eurocodes dialog without setting indComandWindow, unlike the handler below.
        frm_Eurocodes.ShowDialog()
        frm_Eurocodes.Dispose()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub mnu_Tools_NationalFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tools_NationalFactors.Click

        ' indComandWindow is set before the dialog is shown, so it already holds
        ' CoefficientsPartielsParDefaut when the dialog starts.
        indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut

        frm_Eurocodes.ShowDialog()
        frm_Eurocodes.Dispose()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub mnu_Tools_ProtectionMaterials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Tools_ProtectionMaterials.Click

        ' Opens the protection materials dialog modally, then disposes it.
        frm_ProtectionMaterials.ShowDialog()
        frm_ProtectionMaterials.Dispose()

    End Sub

#End Region
#Region "COMBINAISONS"

    Private Sub StandardToolbar_btn_Combinaisons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_Combinaisons.Click, StandardToolbar_btn_Combinaisons.Click

        ' Opens the combinations dialog modally, then disposes it.
        frm_Combinaisons.ShowDialog()
        frm_Combinaisons.Dispose()

    End Sub

#End Region
#Region "CALCULS"

    ''' <summary>Ouverture de la fenêtre de Calcul adaptée à la sollicitation</summary>
    Private Sub StandardToolbar_btn_Calculation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_Calculation.Click, StandardToolbar_btn_Calculation.Click

        ' Steel members go to frm_CalculationNew, and every other element type goes to
        ' frm_CalculationComposite.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            ' When GarledorOuELNEVIK equals the enum value tested here and expert mode is off, only
            ' Rolled_Catalogue profiles may be calculated; any other profile gets
            ' str_IncompatibleSection.
            If (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode AndAlso Not tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue) Then
                MsgBox(str_IncompatibleSection, MsgBoxStyle.Critical)
            Else
                frm_CalculationNew.ShowDialog()
                frm_CalculationNew.Dispose()
            End If
        Else
            frm_CalculationComposite.ShowDialog()
            frm_CalculationComposite.Dispose()
        End If

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////
    Private Sub StandardToolbar_btn_CalculationSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles mnu_Project_CalculationSheet.Click, StandardToolbar_btn_CalculationSheet.Click

        ' Applies the same edition and expert-mode check as the calculation, but for every element
        ' type, before the sheet is built for the current member.
        If (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode AndAlso Not tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue) Then
            MsgBox(str_IncompatibleSection, MsgBoxStyle.Critical)
        Else
            CreateAndShowCalculationSheet(tabMembers(indMemberEnCours))
        End If

    End Sub

#End Region

#End Region

    Private Sub ShowReferences(ByRef MyGr As Graphics)

        ' Captions are drawn in black at x=20, with a colon at x=100 and the member's values in
        ' blue at x=110, on rows 20 pixels apart starting at y=10.
        Dim myB1 As New SolidBrush(Color.Black)
        Dim myB2 As New SolidBrush(Color.Blue)

        MyGr.DrawString(str_USER, MyFontNormal, myB1, 20, 10)
        MyGr.DrawString(":", MyFontNormal, myB1, 100, 10)
        MyGr.DrawString(tabMembers(indMemberEnCours).UserName, MyFontNormal, myB2, 110, 10)

        MyGr.DrawString(str_COMPANY, MyFontNormal, myB1, 20, 30)
        MyGr.DrawString(":", MyFontNormal, myB1, 100, 30)
        MyGr.DrawString(tabMembers(indMemberEnCours).Company, MyFontNormal, myB2, 110, 30)

        MyGr.DrawString(str_JOBTITLE, MyFontNormal, myB1, 20, 50)
        MyGr.DrawString(":", MyFontNormal, myB1, 100, 50)
        MyGr.DrawString(tabMembers(indMemberEnCours).JobTitle, MyFontNormal, myB2, 110, 50)

        MyGr.DrawString(str_REFERENCE, MyFontNormal, myB1, 20, 70)
        MyGr.DrawString(":", MyFontNormal, myB1, 100, 70)
        MyGr.DrawString(tabMembers(indMemberEnCours).Reference, MyFontNormal, myB2, 110, 70)

        ' Both brushes are created per call, so they are disposed before the method returns.
        myB1.Dispose()
        myB2.Dispose()


    End Sub

End Class
