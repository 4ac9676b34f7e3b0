' Runs the standard toolbar and the File and Project menu commands of the main form, and draws the
' project references and the axis legend on it. Opening, creating and saving work on the shared
' tabMembers list and the indMemberEnCours index. TabPage_Member's tabs are added and removed in
' step with tabMembers, so a tab index is also a member index. Files that are opened or saved pass
' through AddRecentFile, which keeps lstRecentFiles and the Recent Files submenu matched: newest
' last in the list, first in the menu. Project commands open modal dialogs and redraw img_MAIN
' where its picture may have changed.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

    ' Traductions
    '============

#Region "CADRE AVEC BOUTONS DE COMMANDE"

    Private Sub GestionLangue_StandardToolbar()
        ' Loads the "#FRMMAIN" block of the language file into Bloc, then takes the toolbar
        ' tooltips from the same keys the menus use, so a button and its menu entry show the same
        ' wording.
        Dim MyFile As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMMAIN")

        MyFile.CreationBloc(Bloc)

        StandardToolbar_btn_New.ToolTipText = TrimAnd(Bloc.Item("MENUFILENEW"))
        StandardToolbar_btn_Open.ToolTipText = TrimAnd(Bloc.Item("MENUFILEOPEN"))
        StandardToolbar_btn_Save.ToolTipText = TrimAnd(Bloc.Item("MENUFILESAVE"))
        StandardToolbar_btn_References.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTREFERENCES"))
        StandardToolbar_btn_MemberData.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTMEMBER"))
        StandardToolbar_btn_LateralRestraints.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTRESTRAINTS"))
        StandardToolbar_btn_Loads.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTLOADS"))
        StandardToolbar_btn_Fire.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTFIRE"))
        StandardToolbar_btn_Coefficients.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOEFFICIENTS"))
        StandardToolbar_btn_Combinaisons.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCOMBINAISONS"))
        StandardToolbar_btn_Calculation.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTCALCULATION"))
        StandardToolbar_btn_CalculationSheet.ToolTipText = TrimAnd(Bloc.Item("MENUPROJECTSHEET"))
    End Sub

    Private Sub Toolbars_Standard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnu_View_Toolbars_Standard.Click, _
                ContextMenu_toolbars_Standard.Click
        ' The View menu item and the context menu item are toggled together, so they stay in step
        ' as long as they start with the same state. The View item's state then decides what
        ' happens.
        mnu_View_Toolbars_Standard.Checked = Not (mnu_View_Toolbars_Standard.Checked)
        ContextMenu_toolbars_Standard.Checked = Not (ContextMenu_toolbars_Standard.Checked)
        If mnu_View_Toolbars_Standard.Checked = False Then
            ' The toolbar is hidden by taking the control out of the panel, not by setting
            ' Visible, and Add puts it back.
            Me.Split_frmMAIN_h.Panel1.Controls.Remove(Me.StandardToolbar)
        Else
            Me.Split_frmMAIN_h.Panel1.Controls.Add(Me.StandardToolbar)
        End If
    End Sub

    Private Sub File_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnu_File_New.Click, StandardToolbar_btn_New.Click
        ' After the member is initialised, the first tab to exist also sets up the rest of the
        ' form through frmMAINWhenFilesOpened.
        InitialiseMemberData(False)
        Split_frmMAIN_h2_h.Visible = True
        If TabPage_Member.TabPages.Count = 1 Then
            frmMAINWhenFilesOpened()
        End If
        ' Marking the member as new makes the next save in SaveMemberFile open the Save As dialog,
        ' even for a plain Save.
        tabMembers(indMemberEnCours).IsNewFile = True
        img_MAIN.Invalidate()
    End Sub

    ''' <summary>
    ''' Registers an opened member in the UI. It renames the Duplicate and Close entries, adds a tab
    ''' with the member's title and makes that member current. The tab is added at the end, so
    ''' indMember must be the last index of tabMembers for tab and member indices to match.
    ''' </summary>
    Public Sub AddFilenameToClose(ByVal indMember As Integer)
        Dim MyStr As String

        MyStr = mnu_File_Duplicate.Text
        ' Keeps the menu text up to its first space and appends the title, so the current text
        ' must contain a space. For example, "Close Old.ext" becomes "Close Beam.ext".
        mnu_File_Duplicate.Text = MyStr.Substring(0, MyStr.IndexOf(" ")) & " " & tabMembers.Item(indMember).Title
        cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text
        mnu_File_Duplicate.Visible = True
        MyStr = mnu_File_Close.Text
        mnu_File_Close.Text = MyStr.Substring(0, MyStr.IndexOf(" ")) & " " & tabMembers.Item(indMember).Title
        cmnu_TabMembers_Close.Text = mnu_File_Close.Text
        TabPage_Member.TabPages.Add(tabMembers.Item(indMember).Title)
        TabPage_Member.SelectedIndex = indMember
        indMemberEnCours = indMember
    End Sub

    ''' <summary>
    ''' Opens a member file or brings it to the front if it is already open. A path that does not
    ''' exist gives an information message and nothing else changes.
    ''' </summary>
    Private Sub OpenFile(ByVal FileName As String)
        Dim IsFileAlreadyOpen As Boolean
        Dim j As Integer

        If IO.File.Exists(FileName) = True Then
            ' Contrôle pour voir si le fichier a déjà été ouvert
            '---------------------------------------------------------------------------

            IsFileAlreadyOpen = False
            ' Paths are compared as plain strings, so the same file written with different case or
            ' form counts as a different file.
            For j = 0 To tabMembers.Count - 1
                If FileName = tabMembers.Item(j).FileName Then
                    IsFileAlreadyOpen = True
                    ' Leaving the loop early keeps j on the matching index, which the else branch
                    ' below uses as both the tab index and the member index.
                    Exit For                        ' Pour arrêter la boucle si fichier trouvé
                End If
            Next

            ' Ouverture du fichier si pas encore ouvert
            '------------------------------------------
            If IsFileAlreadyOpen = False Then
                Dim MemberIsOpenned As Boolean = True

                ' The member is added before it is read so OpenMemberFile runs on its own list
                ' entry. If the flag comes back False, the entry is removed again and the list
                ' stays as it was.
                tabMembers.Add(New cls_Member)
                tabMembers(tabMembers.Count - 1).OpenMemberFile(FileName, MemberIsOpenned)

                If MemberIsOpenned = True Then
                    indMemberEnCours = tabMembers.Count - 1 ' Mise en tête du membre ouvert...
                    With tabMembers(indMemberEnCours)
                        .FileName = FileName
                        ' The title is the part after the last backslash. For "C:\Work\Beam.ext",
                        ' LastIndexOf gives 7 and the length is 16, so Substring(8, 8) gives
                        ' "Beam.ext".
                        .Title = FileName.Substring(FileName.LastIndexOf("\") + 1, FileName.Length - FileName.LastIndexOf("\") - 1)
                        Text = InformationMEMBER.SoftwareName & " - " & TitleWithoutStar(.Title)
                        .IsNewFile = False
                        ' Every opened member gets a new "IPE" section whose sizes are scaled from
                        ' the member's Length.
                        .Section = New cls_Section("IPE", "IPE 000", .Length / 20, .Length / 37.5, .Length / 160, .Length / 800, .Length / 333, 0, 0)
                        .IsSaved()
                    End With
                    ' AddRecentFile reads the file name from tabMembers(indMemberEnCours), so
                    ' indMemberEnCours and FileName must be set before this call.
                    AddRecentFile()
                    Split_frmMAIN_h2_h.Visible = True
                    AddFilenameToClose(indMemberEnCours)
                    ' A count of 1 means this is the first open tab, which is when the rest of the
                    ' form is set up.
                    If TabPage_Member.TabPages.Count = 1 Then
                        frmMAINWhenFilesOpened()
                    End If

                Else
                    tabMembers.RemoveAt(tabMembers.Count - 1)
                End If

            Else
                ' Si fichier déjà ouvert, passage en "Premier plan"...
                TabPage_Member.SelectedIndex = j
                indMemberEnCours = j
            End If

        Else
            MsgBox("""" & FileName & """ " & msg_NotExist, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Text)
        End If
    End Sub

    ''' <summary>
    ''' Shows the open dialog and passes the chosen path to OpenFile. Any exception from the dialog
    ''' or from opening is caught and ignored, and the picture is redrawn in every case.
    ''' </summary>
    Private Sub File_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Open.Click, StandardToolbar_btn_Open.Click
        Dim objFileDialog As New OpenFileDialog
        Dim objDirInfo As System.IO.DirectoryInfo
        Dim objFile() As System.IO.FileInfo
        ' The filter reads as "EXT Files | *.ext", built from the configured extension.
        objFileDialog.Filter = FileMEMBER.Extension.ToUpper & " " & str_File & "s | *." & FileMEMBER.Extension
        objFileDialog.InitialDirectory = DirectoryMEMBER.Working
        ' The dialog starts in the working directory, or in the current member's directory when a
        ' member is open (indMemberEnCours above -1).
        If indMemberEnCours > -1 Then objFileDialog.InitialDirectory = tabMembers(indMemberEnCours).DirectoryName
        objDirInfo = New System.IO.DirectoryInfo(DirectoryMEMBER.Working)
        ' The preselected name is the first matching file in the working directory, even when the
        ' dialog starts elsewhere.
        objFile = objDirInfo.GetFiles("*." & FileMEMBER.Extension)
        If objFile.GetUpperBound(0) >= 0 Then objFileDialog.FileName = objFile(0).Name

        Try
            If objFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK And objFileDialog.FileName <> String.Empty Then
                OpenFile(objFileDialog.FileName)
            End If
        Catch ex As Exception
        End Try

        img_MAIN.Invalidate()
    End Sub

    ''' <summary>
    ''' Shortens a path for the Recent Files menu to its root, its last folder and its file name.
    ''' "C:\a\b\c\f.ext" gives "C:\...\c\f.ext", "C:\a\f.ext" stays "C:\a\f.ext", and "C:\f.ext"
    ''' stays "C:\f.ext".
    ''' </summary>
    Private Function FileNameInRecentFilesList(ByVal FileName As String) As String
        Dim MyStr As String = FileName
        Dim MyTab() As String = MyStr.Split("\")
        Dim MyStrFile As String

        MyStrFile = MyTab(0) & "\"
        If MyTab.GetUpperBound(0) >= 2 Then
            ' "...\" is added only when some folders are skipped, that is when there are more than
            ' three parts.
            If MyTab.GetUpperBound(0) > 2 Then MyStrFile += "...\"
            MyStrFile += MyTab(MyTab.GetUpperBound(0) - 1) & "\"
        End If
        MyStrFile += MyTab(MyTab.GetUpperBound(0))

        Return MyStrFile
    End Function

    Private Sub mnu_File_RecentFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The tooltip holds the full path set in AddRecentFileToMenu, while the menu text is only
        ' the shortened form. sender is late-bound here.
        OpenFile(sender.ToolTipText)
    End Sub

    Private Sub AddRecentFileToMenu(ByVal FileName As String)
        Dim mnuTempRecentFiles As New ToolStripMenuItem

        mnuTempRecentFiles.Text = FileNameInRecentFilesList(FileName)
        ' Each new entry goes to the top of the submenu. The menu is therefore in reverse order of
        ' lstRecentFiles, and AddRecentFile's index arithmetic relies on that.
        mnu_File_RecentFiles.DropDownItems.Insert(0, mnuTempRecentFiles)
        mnu_File_RecentFiles.DropDownItems.Item(0).ToolTipText = FileName
        AddHandler mnu_File_RecentFiles.DropDownItems.Item(0).Click, AddressOf mnu_File_RecentFiles_Click
    End Sub

    ''' <summary>
    ''' Moves the current member's file to the newest place in the recent list. The list holds at
    ''' most six names, and a name already present is moved rather than repeated.
    ''' </summary>
    Private Sub AddRecentFile()
        Dim i As Integer
        Dim IsFilenameInRFL As Boolean = False

        For i = 0 To lstRecentFiles.Count - 1
            If tabMembers.Item(indMemberEnCours).FileName = lstRecentFiles.Item(i) Then
                IsFilenameInRFL = True
                Exit For
            End If
        Next
        If IsFilenameInRFL = True Then
            ' Suppression du fichier r2cemment ouvert, s'il exist dans la liste
            lstRecentFiles.RemoveAt(i)
            ' List index i sits at menu index Count-1-i before the removal, which is Count-i
            ' afterwards. With 4 names and i = 1, the list has 3 names left and menu item 2 is
            ' removed, which matches the reversed order.
            mnu_File_RecentFiles.DropDownItems.RemoveAt(lstRecentFiles.Count - i)
        Else
            If lstRecentFiles.Count = 6 Then
                ' Suppression du fichier le moins récemment utilisé
                lstRecentFiles.RemoveAt(0)
                ' With six names, the oldest is list index 0 and the last menu item, index 5, so
                ' both are removed to make room.
                mnu_File_RecentFiles.DropDownItems.RemoveAt(5)
            End If
        End If
        lstRecentFiles.Add(tabMembers.Item(indMemberEnCours).FileName)

        ' Ajout des éléments du fichier dans le menu mnu_File_RecentFiles
        AddRecentFileToMenu(tabMembers.Item(indMemberEnCours).FileName)
    End Sub

    ''' <summary>
    ''' Saves the current member. A new member, or a call from Save As, goes through the save
    ''' dialog. Any other member is written quietly, and only when its title ends with "*". Nothing
    ''' happens when no member is open.
    ''' </summary>
    Private Sub SaveMemberFile(ByVal sender As Object)
        If tabMembers.Count > 0 Then
            ' Save As is recognised by comparing the late-bound sender's Name, so the toolbar
            ' button and the Save menu item both take the quiet path.
            If tabMembers.Item(indMemberEnCours).IsNewFile = True Or sender.Name = mnu_File_SaveAs.Name Then
                Dim ibcle As Integer
                Dim objFileDialog As New SaveFileDialog
                Dim MyErreurs As Dictionary(Of String, String)
                Dim MyErreursFile As cls_LinesOfFile

                objFileDialog.Filter = FileMEMBER.Extension.ToUpper & " " & str_File & "s | *." & FileMEMBER.Extension
                objFileDialog.InitialDirectory = tabMembers.Item(indMemberEnCours).DirectoryName
                If tabMembers.Item(indMemberEnCours).IsNewFile = True Then
                    ' For a new member, the last character of the title is always dropped as the
                    ' suggested name. For a saved member it is dropped only when it is "*".
                    objFileDialog.FileName = tabMembers.Item(indMemberEnCours).Title.Substring(0, tabMembers.Item(indMemberEnCours).Title.Length - 1)
                ElseIf tabMembers.Item(indMemberEnCours).Title.Substring(tabMembers.Item(indMemberEnCours).Title.Length - 1) = "*" Then
                    objFileDialog.FileName = tabMembers.Item(indMemberEnCours).Title.Substring(0, tabMembers.Item(indMemberEnCours).Title.Length - 1)
                Else
                    objFileDialog.FileName = tabMembers.Item(indMemberEnCours).Title
                End If

                Try
                    If objFileDialog.ShowDialog() = DialogResult.OK _
                            And objFileDialog.FileName <> "" Then
                        ' The file name is set before SaveMemberEnCoursInFile, so the member is
                        ' written to the chosen path.
                        tabMembers.Item(indMemberEnCours).FileName = objFileDialog.FileName
                        tabMembers.Item(indMemberEnCours).SaveMemberEnCoursInFile()

                        ' Mise à jour des titres
                        tabMembers.Item(indMemberEnCours).Title = objFileDialog.FileName.Substring(objFileDialog.FileName.LastIndexOf("\") + 1, objFileDialog.FileName.Length - objFileDialog.FileName.LastIndexOf("\") - 1)
                        TabPage_Member.SelectedTab.Text = tabMembers.Item(indMemberEnCours).Title

                        ' Ajout du fichier aux derniers fichiers utilisés
                        AddRecentFile()

                        ' Pour Sauvergarde DIFFERENTE, si le meme fichier à deja été ouvert, il faut le fermer!
                        For ibcle = 0 To tabMembers.Count - 1
                            ' If another open member already points at the path just written, it
                            ' is closed, which leaves one member per file.
                            If ibcle <> indMemberEnCours And tabMembers.Item(ibcle).FileName = objFileDialog.FileName Then
                                TabPage_Member.TabPages.RemoveAt(ibcle)
                                tabMembers.RemoveAt(ibcle)
                                ' The tab control keeps the current tab selected (under Mono its
                                ' SelectedIndexChanged has already moved indMemberEnCours).
                                indMemberEnCours = TabPage_Member.SelectedIndex
                                Exit For
                            End If
                        Next
                        ' The window caption and the Duplicate and Close menu texts are rebuilt
                        ' from the new title, in the same way AddFilenameToClose builds them.
                        Text = InformationMEMBER.SoftwareName & " - " & tabMembers.Item(indMemberEnCours).Title
                        Dim MyStr As String
                        MyStr = mnu_File_Duplicate.Text
                        mnu_File_Duplicate.Text = MyStr.Substring(0, MyStr.IndexOf(" ")) & " " & tabMembers.Item(indMemberEnCours).Title
                        cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text
                        MyStr = mnu_File_Close.Text
                        mnu_File_Close.Text = MyStr.Substring(0, MyStr.IndexOf(" ")) & " " & tabMembers.Item(indMemberEnCours).Title
                        cmnu_TabMembers_Close.Text = mnu_File_Close.Text

                        ' Mise à jour des variables
                        tabMembers.Item(indMemberEnCours).IsSaved()
                    End If
                Catch ex As Exception
                    ' On failure the "WRITE" message is read from the "#MESSAGEERREURS" language
                    ' block and shown with the path that was chosen.
                    MyErreurs = New Dictionary(Of String, String)
                    MyErreursFile = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
                    MyErreursFile.CreationBloc(MyErreurs)
                    MsgBox(MyErreurs.Item("WRITE") & " " & objFileDialog.FileName, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Text)
                    MyErreurs.Clear()
                End Try
            Else
                If tabMembers.Item(indMemberEnCours).Title.Substring(tabMembers.Item(indMemberEnCours).Title.Length - 1) = "*" Then
                    tabMembers.Item(indMemberEnCours).SaveMemberEnCoursInFile()
                End If
            End If
        End If
    End Sub

    Private Sub StandardToolbar_btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardToolbar_btn_Save.Click, mnu_File_Save.Click, mnu_File_SaveAs.Click
        ' Save, Save As and the toolbar button share one handler, and SaveMemberFile tells them
        ' apart by the sender.
        SaveMemberFile(sender)
    End Sub

    Private Sub ReferenceDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_References.Click, StandardToolbar_btn_References.Click
        ' Each dialog here is shown modally and disposed after it closes, so the next click works
        ' on a fresh form. img_MAIN is redrawn only after the dialogs whose data appears in the
        ' drawing.
        frm_REFERENCES.ShowDialog()
        frm_REFERENCES.Dispose()
        img_MAIN.Invalidate()
    End Sub

    Private Sub MemberData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_MemberData.Click, StandardToolbar_btn_MemberData.Click
        frm_MemberData.ShowDialog()
        frm_MemberData.Dispose()
        img_MAIN.Invalidate()
    End Sub

    Private Sub StandardToolbar_btn_Section_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardToolbar_btn_Section.Click
        frm_Section.ShowDialog()
        frm_Section.Dispose()
    End Sub

    Private Sub LateralRestraints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_LateralRestraints.Click, StandardToolbar_btn_LateralRestraints.Click
        frm_LateralRestraints.ShowDialog()
        frm_LateralRestraints.Dispose()
    End Sub

    Private Sub StandardToolbar_btn_Loads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_Loads.Click, StandardToolbar_btn_Loads.Click
        frm_Loads.ShowDialog()
        frm_Loads.Dispose()
        img_MAIN.Invalidate()
    End Sub

    Private Sub StandardToolbar_Fire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardToolbar_btn_Fire.Click, mnu_Project_Fire.Click
        frm_Fire.ShowDialog()
        frm_Fire.Dispose()
    End Sub

    Private Sub NationalCoefficients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_Coefficients.Click, StandardToolbar_btn_Coefficients.Click
        frm_Eurocodes.ShowDialog()
        frm_Eurocodes.Dispose()
    End Sub


    Private Sub mnu_Tools_NationalFactors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tools_NationalFactors.Click
        ' Sets indComandWindow before opening the same dialog that NationalCoefficients_Click
        ' opens without setting it, so the two entries reach frm_Eurocodes in different states.
        indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut
        frm_Eurocodes.ShowDialog()
        frm_Eurocodes.Dispose()
    End Sub

    Private Sub mnu_Tools_ProtectionMaterials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tools_ProtectionMaterials.Click
        frm_ProtectionMaterials.ShowDialog()
        frm_ProtectionMaterials.Dispose()
    End Sub

    Private Sub StandardToolbar_btn_Combinaisons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_Combinaisons.Click, StandardToolbar_btn_Combinaisons.Click
        frm_Combinaisons.ShowDialog()
        frm_Combinaisons.Dispose()
    End Sub

    Private Sub StandardToolbar_btn_Calculation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_Calculation.Click, StandardToolbar_btn_Calculation.Click
        ' Steel members use frm_Calculation, and every other element type uses the composite
        ' calculation form.
        If tabMembers.Item(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
            frm_Calculation.ShowDialog()
            frm_Calculation.Dispose()
        Else
            frm_CalculationComposite.ShowDialog()
            frm_CalculationComposite.Dispose()
        End If
    End Sub

    Private Sub StandardToolbar_btn_CalculationSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Project_CalculationSheet.Click, StandardToolbar_btn_CalculationSheet.Click
        ' Like the other project commands, this needs a current member: tabMembers.Item fails if
        ' indMemberEnCours is not a valid index.
        CreateAndShowCalculationSheet(tabMembers.Item(indMemberEnCours))
    End Sub

#End Region

#Region "ÉCRITURES DES REFERENCES DU PROJETS"

    ''' <summary>
    ''' Draws four label rows for the current member at y = 10, 30, 50 and 70. Each row has the
    ''' label at x = 20, a colon at x = 100 and the value in blue at x = 110. The brushes are
    ''' created and disposed here, while the shared font is left alone.
    ''' </summary>
    Private Sub ShowReferences(ByRef MyGr As Drawing.Graphics)
        Dim MySolidBrushBlack As New SolidBrush(Color.Black)
        Dim MySolidBrushBlue As New SolidBrush(Color.Blue)

        MyGr.DrawString(str_USER, MyFontNormal, MySolidBrushBlack, 20, 10)
        MyGr.DrawString(":", MyFontNormal, MySolidBrushBlack, 100, 10)
        MyGr.DrawString(tabMembers.Item(indMemberEnCours).UserName, MyFontNormal, MySolidBrushBlue, 110, 10)

        MyGr.DrawString(str_COMPANY, MyFontNormal, MySolidBrushBlack, 20, 30)
        MyGr.DrawString(":", MyFontNormal, MySolidBrushBlack, 100, 30)
        MyGr.DrawString(tabMembers.Item(indMemberEnCours).Company, MyFontNormal, MySolidBrushBlue, 110, 30)

        MyGr.DrawString(str_JOBTITLE, MyFontNormal, MySolidBrushBlack, 20, 50)
        MyGr.DrawString(":", MyFontNormal, MySolidBrushBlack, 100, 50)
        MyGr.DrawString(tabMembers.Item(indMemberEnCours).JobTitle, MyFontNormal, MySolidBrushBlue, 110, 50)

        MyGr.DrawString(str_REFERENCE, MyFontNormal, MySolidBrushBlack, 20, 70)
        MyGr.DrawString(":", MyFontNormal, MySolidBrushBlack, 100, 70)
        MyGr.DrawString(tabMembers.Item(indMemberEnCours).Reference, MyFontNormal, MySolidBrushBlue, 110, 70)

        MySolidBrushBlack.Dispose()
        MySolidBrushBlue.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the element type as a centred title at the top of img_MAIN and an axis legend in the
    ''' lower-left corner, based on the member's orientation and bending axis. Element types other
    ''' than the three listed get no title.
    ''' </summary>
    Private Sub ShowCoordinatesSystem(ByRef MyGr As Drawing.Graphics)
        Dim MySolidBrushBlue As New SolidBrush(Color.Blue)
        Dim MySolidBrushRed As New SolidBrush(Color.Red)
        Dim MySolidBrushGreen As New SolidBrush(Color.Green)
        Dim MyPenGreen As New Pen(Color.Green, 2)
        Dim MyPenBlue As New Pen(Color.Blue, 2)
        Dim MyPenRed As New Pen(Color.Red, 2)
        Dim MyHeight As Integer = img_MAIN.Height()
        Dim MyWidth As Integer = img_MAIN.Width()
        Dim MyFont12Bold As New Font("Arial", 10, Drawing.FontStyle.Bold)
        Dim MyStr As String = String.Empty

        Select Case tabMembers.Item(indMemberEnCours).ElementType
            Case Enum_ElementTypes.Steel
                MyStr = str_Steel.ToUpper
                ' The title is centred by measuring it. For a 600-pixel-wide image and a
                ' 100-pixel-wide title, x = (600 - 100) / 2 = 250.
                MyGr.DrawString(MyStr, MyFont12Bold, MySolidBrushBlue, (MyWidth - MyGr.MeasureString(MyStr, MyFont12Bold).Width) / 2, 10)
            Case Enum_ElementTypes.FullyEncased
                MyStr = str_Fully.ToUpper
                MyGr.DrawString(MyStr, MyFont12Bold, MySolidBrushRed, (MyWidth - MyGr.MeasureString(MyStr, MyFont12Bold).Width) / 2, 10)
            Case Enum_ElementTypes.PartiallyEncased
                MyStr = str_Partially.ToUpper
                MyGr.DrawString(MyStr, MyFont12Bold, MySolidBrushGreen, (MyWidth - MyGr.MeasureString(MyStr, MyFont12Bold).Width) / 2, 10)
        End Select

        ' Only the title font is created here, so it is the only font disposed. MyFontBold and
        ' MyFontNormal are shared and stay alive.
        MyFont12Bold.Dispose()
        ' Horizontal members get a 50-pixel green X axis to the right of the point (50, height-75)
        ' and a 50-pixel vertical line upward from it. The vertical line is blue and labelled Z at
        ' its tip for yy bending, and red and labelled Y for the other axis.
        If tabMembers.Item(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
            ' Axe X Gréen
            MyGr.DrawLine(MyPenGreen, 50, MyHeight - 75, 100, MyHeight - 75)
            MyGr.DrawString("X", MyFontBold, MySolidBrushGreen, 100 - MyFontBold.Size, MyHeight - 75)
            If tabMembers.Item(indMemberEnCours).BendingAxis = Enum_BendingAxis.yy Then
                ' Axe Z = Gréen - 90°
                MyGr.DrawLine(MyPenBlue, 50, MyHeight - 75, 50, MyHeight - 125)
                ' Axe Z = Gréen + 90°
                MyGr.DrawString("Y", MyFontBold, MySolidBrushRed, 50, MyHeight - 75)
                MyGr.DrawString("Z", MyFontBold, MySolidBrushBlue, 50, MyHeight - 125)
            Else
                ' Axe Z = Gréen - 90°
                MyGr.DrawLine(MyPenRed, 50, MyHeight - 75, 50, MyHeight - 125)
                ' Axe Z = Gréen + 90°
                MyGr.DrawString("Y", MyFontBold, MySolidBrushRed, 50, MyHeight - 125)
                MyGr.DrawString("Z", MyFontBold, MySolidBrushBlue, 50, MyHeight - 75)
            End If
        Else
            ' Axe X Gréen
            MyGr.DrawLine(MyPenGreen, 100, MyHeight - 50, 100, MyHeight - 100)
            MyGr.DrawString("X", MyFontBold, MySolidBrushGreen, 100, MyHeight - 100)
            If tabMembers.Item(indMemberEnCours).BendingAxis = Enum_BendingAxis.yy Then
                ' Axe Z = Gréen - 90°
                MyGr.DrawLine(MyPenBlue, 50, MyHeight - 50, 100, MyHeight - 50)
                ' Axe Z = Gréen + 90°
                MyGr.DrawString("Z", MyFontBold, MySolidBrushBlue, 50, MyHeight - 50)
                MyGr.DrawString("Y", MyFontBold, MySolidBrushRed, 100 - MyFontBold.Size / 2, MyHeight - 50)
            Else
                ' Axe Z = Gréen - 90°
                MyGr.DrawLine(MyPenRed, 50, MyHeight - 50, 100, MyHeight - 50)
                ' Axe Z = Gréen + 90°
                MyGr.DrawString("Y", MyFontBold, MySolidBrushRed, 50, MyHeight - 50)
                MyGr.DrawString("Z", MyFontBold, MySolidBrushBlue, 100 - MyFontBold.Size / 2, MyHeight - 50)
            End If
        End If
        ' Every pen and brush created in this method is disposed here, after all the drawing is
        ' done.
        MyPenBlue.Dispose()
        MyPenRed.Dispose()
        MyPenGreen.Dispose()
        MySolidBrushBlue.Dispose()
        MySolidBrushGreen.Dispose()
        MySolidBrushRed.Dispose()
    End Sub

#End Region

End Class
