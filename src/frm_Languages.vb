' Lets the user edit two user language files next to their reference files, one for interface text
' and one for sheet text, each in its own grid. On load the form first sets its own captions. It
' then walks each reference file's "#" blocks and pairs every "key = text" line of the user file
' with the line at the same position in the reference file. A key mismatch stops loading and
' offers to overwrite the user file with the reference one. The text captured at load is kept
' beside each grid so OK can detect edits, offer to save, back up the old file and rewrite it with
' aligned keys. The language indices switched during loading are restored when the form closes.
#Region "Imports directives"
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.IO
#End Region 'Imports directives

Public Class frm_Languages

#Region "Declarations"

    ''' <summary>
    ''' Positions in Mots. The save code uses LNGTitle for the banner and Save for the prompt, while
    ''' the error messages index Mots(1) and Mots(2) directly.
    ''' </summary>
    Private Enum enu_Mots
        LNGTitle
        Erreur
        Replace
        Save
    End Enum

    ''' <summary>
    ''' Length of the longest key loaded into the interface grid. The save code pads every key to
    ''' this width so the "=" signs line up; MaxLengthSheet does the same for the sheet grid.
    ''' </summary>
    Private MaxLength As Integer
    Private MaxLengthSheet As Integer
    ''' <summary>
    ''' Form captions and messages. LoadLanguage sets English fallbacks, then replaces them from the
    ''' language file when its keys are found.
    ''' </summary>
    Private Mots() As String

    ''' <summary>
    ''' Text of each user cell as loaded, one entry per grid row, with an empty entry for each block
    ''' header row, so index r matches grid row r when comparing.
    ''' </summary>
    Private LinesInterface As New List(Of String)
    Private LinesSheet As New List(Of String)

    ''' <summary>
    ''' Grid row index of each block header, in the same order as the items of the matching go-to
    ''' combo box.
    ''' </summary>
    Private iInterface As New List(Of Integer)
    Private iSheet As New List(Of Integer)

    ''' <summary>
    ''' Height in pixels of every grid row, also used to size each grid to a whole number of rows.
    ''' </summary>
    Private ROWGRIDHEIGHT As Integer = 21
    ''' <summary>
    ''' Language indices at the time the form opened, put back in FormClosed.
    ''' </summary>
    Private OldindLanguage As Integer
    Private OldindLanguageSheet As Integer
#End Region 'Declarations

#Region "Methods"

    ''' <summary>
    ''' Adds a header row for block BlocName, then one row per "key = text" line of that block in
    ''' the user file. Lines are paired by position with the reference file, so line i of both must
    ''' carry the same key. User lines without "=" past column 0 are skipped but still use up the
    ''' reference line at that index. The first key mismatch, or a reference line without "=",
    ''' writes the block and user line into WordError and ends the loop, keeping the rows already
    ''' added. The method returns at once if an earlier block already failed.
    ''' </summary>
    Private Sub LoadLNGInterface(ByVal LanguageFile As String, ByVal BlocName As String, ByRef WordError As String)
        If WordError <> String.Empty Then Exit Sub

        Dim cLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#" & BlocName)
        Dim cLangueUser As New cls_LinesOfFile(FileMEMBER.LangueUser, "#" & BlocName)
        Dim KeyUser As String
        Dim Key As String
        Dim Language As String
        Dim LanguageUser As String

        ' RowCount equals the index of the header row about to be added, so it is recorded before
        ' the row is added.
        iInterface.Add(grid_Interface.RowCount)
        cmb_GoToInterface.Items.Add("#" & BlocName)

        grid_Interface.Rows.Add()

        Dim IEqual As Integer
        Dim IEqualUser As Integer
        Dim r As Integer = grid_Interface.RowCount - 1
        grid_Interface.Rows(r).Height = ROWGRIDHEIGHT

        grid_Interface(col_InterfaceBloc.Index, r).Value = "#" & BlocName
        grid_Interface(col_InterfaceBloc.Index, r).Style.ForeColor = Color.Blue
        grid_Interface(col_InterfaceBloc.Index, r).Style.BackColor = SystemColors.Control
        grid_Interface(col_InterfaceEnglish.Index, r).Style.BackColor = SystemColors.Control
        ' Header rows are gray and read only in the user column, so only translation cells can be
        ' edited.
        grid_Interface(col_InterfaceUser.Index, r).ReadOnly = True
        grid_Interface(col_InterfaceUser.Index, r).Style.BackColor = SystemColors.Control
        ' Placeholder that keeps LinesInterface index-aligned with the grid rows.
        LinesInterface.Add(String.Empty)

        For i As Integer = 0 To cLangueUser.Lines.Count - 1
            IEqual = cLangueUser.Lines(i).IndexOf("=")
            IEqualUser = If(i < cLangue.Lines.Count, cLangue.Lines(i).IndexOf("="), -1)

            If IEqual > 0 Then
                ' The key stops one character before "=", which drops the space the save code
                ' always writes there; Trim then removes the padding.
                KeyUser = cLangueUser.Lines(i).Substring(0, IEqual - 1).Trim
                LanguageUser = cLangueUser.Lines(i).Substring(IEqual + 1).Trim
                If IEqualUser <= 0 Then
                    WordError = "#" & BlocName & " : " & KeyUser & " = " & LanguageUser
                    Exit For
                End If
                Key = cLangue.Lines(i).Substring(0, IEqualUser - 1).Trim
                Language = cLangue.Lines(i).Substring(IEqualUser + 1).Trim

                'Longueur maximale du nom des blocs de mot
                If KeyUser.Length > MaxLength Then MaxLength = KeyUser.Length

                If KeyUser <> Key Then
                    WordError = "#" & BlocName & " : " & KeyUser & " = " & LanguageUser
                    Exit For
                End If

                grid_Interface.Rows.Add()
                r = grid_Interface.RowCount - 1
                grid_Interface.Rows(r).Height = ROWGRIDHEIGHT

                grid_Interface(col_InterfaceBloc.Index, r).Value = KeyUser.Trim
                grid_Interface(col_InterfaceEnglish.Index, r).Value = Mod_Tools.TrimAnd(Language.Trim)
                grid_Interface(col_InterfaceUser.Index, r).Value = Mod_Tools.TrimAnd(LanguageUser.Trim)

                ' Snapshot of the value as shown, after TrimAnd, so CompareLNGInterface compares
                ' like with like.
                LinesInterface.Add(CStr(grid_Interface(col_InterfaceUser.Index, r).Value))
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Same process as LoadLNGInterface for the sheet language files, filling grid_Sheet,
    ''' LinesSheet, iSheet and MaxLengthSheet. Here the width is updated only after the keys are
    ''' found to match.
    ''' </summary>
    Private Sub LoadLNGNDC(ByVal LanguageFile As String, ByVal BlocName As String, ByRef WordError As String)
        If WordError <> String.Empty Then Exit Sub


        Dim cLangue As New cls_LinesOfFile(FileMEMBER.LangueNDC, "#" & BlocName)
        Dim cLangueUser As New cls_LinesOfFile(FileMEMBER.LangueNDCUser, "#" & BlocName)
        Dim KeyUser As String
        Dim Key As String
        Dim Language As String
        Dim LanguageUser As String

        iSheet.Add(grid_Sheet.RowCount)
        cmb_GoToSheet.Items.Add("#" & BlocName)

        grid_Sheet.Rows.Add()

        Dim IEqual As Integer
        Dim IEqualUser As Integer
        Dim r As Integer = grid_Sheet.RowCount - 1
        grid_Sheet.Rows(r).Height = ROWGRIDHEIGHT

        grid_Sheet(col_SheetBloc.Index, r).Value = "#" & BlocName
        grid_Sheet(col_SheetBloc.Index, r).Style.ForeColor = Color.Blue
        grid_Sheet(col_SheetBloc.Index, r).Style.BackColor = SystemColors.Control
        grid_Sheet(col_SheetEnglish.Index, r).Style.BackColor = SystemColors.Control
        grid_Sheet(col_SheetUser.Index, r).ReadOnly = True
        grid_Sheet(col_SheetUser.Index, r).Style.BackColor = SystemColors.Control
        LinesSheet.Add(String.Empty)

        For i As Integer = 0 To cLangueUser.Lines.Count - 1
            IEqual = cLangueUser.Lines(i).IndexOf("=")
            IEqualUser = If(i < cLangue.Lines.Count, cLangue.Lines(i).IndexOf("="), -1)
            If IEqual > 0 Then
                KeyUser = cLangueUser.Lines(i).Substring(0, IEqual - 1).Trim
                LanguageUser = cLangueUser.Lines(i).Substring(IEqual + 1).Trim
                If IEqualUser <= 0 Then
                    WordError = "#" & BlocName & " : " & KeyUser & " = " & LanguageUser
                    Exit For
                End If
                Key = cLangue.Lines(i).Substring(0, IEqualUser - 1).Trim
                Language = cLangue.Lines(i).Substring(IEqualUser + 1).Trim

                If KeyUser <> Key Then
                    WordError = "#" & BlocName & " : " & KeyUser & " = " & LanguageUser
                    Exit For
                End If

                'Longueur maximale du nom des blocs de mot
                If KeyUser.Length > MaxLengthSheet Then MaxLengthSheet = KeyUser.Length

                grid_Sheet.Rows.Add()
                r = grid_Sheet.RowCount - 1
                grid_Sheet.Rows(r).Height = ROWGRIDHEIGHT

                grid_Sheet(col_SheetBloc.Index, r).Value = KeyUser.Trim
                grid_Sheet(col_SheetEnglish.Index, r).Value = Mod_Tools.TrimAnd(Language.Trim)
                grid_Sheet(col_SheetUser.Index, r).Value = Mod_Tools.TrimAnd(LanguageUser.Trim)

                LinesSheet.Add(CStr(grid_Sheet(col_SheetUser.Index, r).Value))
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Fills Mots with English text, then, if the interface language file exists, reads its
    ''' #FRMLANGUAGES block into a dictionary and applies captions and messages. Assignments run in
    ''' order, so a missing key raises KeyNotFoundException, which is caught and leaves that item
    ''' and every later one at its previous value.
    ''' </summary>
    Private Sub LoadLanguage()
        Dim i As Integer = -1

        i += 1 : ReDim Mots(i)
        Mots(0) = "User language file"
        i += 1 : ReDim Preserve Mots(i)
        Mots(1) = "Error in the user language file"
        i += 1 : ReDim Preserve Mots(i)
        Mots(2) = "Do you want to replace this file by the default language file"
        i += 1 : ReDim Preserve Mots(i)
        Mots(3) = "The user language file has been modified. Do you want to save it ?"

        If IO.File.Exists(FileMEMBER.Langue) Then
            Dim dico As New Dictionary(Of String, String)
            Dim cLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMLANGUAGES")
            cLangue.CreationBloc(dico)
            Try
                Me.Text = dico("TITLE")
                grp_Interface.Text = dico("GRPINTERFACE")
                col_InterfaceBloc.HeaderText = dico("BLOC")
                col_InterfaceUser.HeaderText = dico("USER")
                ' The English column header names the reference language in use, taken from
                ' tabLangue at the current index.
                col_InterfaceEnglish.HeaderText = dico("ENGLISH") & " " & tabLangue(indLangue)
                lbl_GoToInterface.Text = dico("GOTO")
                lbl_GoToSheet.Text = dico("GOTO")
                grp_Sheet.Text = dico("GRPSHEET")
                col_SheetBloc.HeaderText = dico("BLOC")
                col_SheetEnglish.HeaderText = dico("ENGLISH") & " " & tabLangueNDC(indLangueNDC)
                col_SheetUser.HeaderText = dico("USER")
                grp_Default.Text = dico("GRPDEFAULT")
                btn_Default.Text = dico("DEFAULTLANGUAGE")
                btn_OK.Text = dico("BTNOK")
                btn_Cancel.Text = dico("BTNCANCEL")

                Mots(0) = dico("LNGTITLE")
                Mots(1) = dico("ERROR")
                Mots(2) = dico("REPLACE")
                Mots(3) = dico("SAVE")
            Catch ex As Exception

            Finally
                dico.Clear()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears the interface grid and its parallel lists, then loads every "#" block named in the
    ''' reference file, in file order, skipping a "#WARNING" block in any letter case. Loading stops
    ''' at the first block that reports an error through WordError.
    ''' </summary>
    Private Sub LoadAllLNGInterface(ByRef WordError As String)
        If Not IO.File.Exists(FileMEMBER.Langue) Then Exit Sub

        grid_Interface.Rows.Clear()
        MaxLength = 0
        LinesInterface.Clear()
        iInterface.Clear()
        cmb_GoToInterface.Items.Clear()
        ' Must be cleared here, because LoadLNGInterface does nothing while WordError holds text,
        ' so a reload after an error would otherwise add no rows.
        WordError = String.Empty

        Dim SelectionListeLangue As New cls_LinesOfFile(FileMEMBER.Langue)
        Dim line As String

        For i As Integer = 0 To SelectionListeLangue.Lines.Count - 1
            line = SelectionListeLangue.Lines(i).Trim
            If line.Length <= 1 Then Continue For
            If Not (line(0) = "#") Then Continue For
            If line.Substring(1).ToUpper = "WARNING" Then Continue For
            LoadLNGInterface(FileMEMBER.Langue, line.Substring(1), WordError)

            If WordError <> String.Empty Then Exit For
        Next i

        ' Setting the index raises SelectedIndexChanged, which selects and scrolls to the first
        ' block header.
        cmb_GoToInterface.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Loads the interface grid. On a mismatch it shows the offending block and line and asks
    ''' whether to overwrite the user file with the reference file; Yes copies the file over and
    ''' loads again, No closes the form.
    ''' </summary>
    Private Sub FillInterface()
        If Not IO.File.Exists(FileMEMBER.Langue) Then Exit Sub

        Dim WordError As String = String.Empty
        LoadAllLNGInterface(WordError)

        If WordError <> String.Empty Then
            With frm_MsgBoxYesNo
                .Text = InformationMEMBER.SoftwareName
                .lbl_Msgbox_Question.Text = Mots(1) & " " & WordError & ". " & Mots(2) & " ?"
                If .ShowDialog() = DialogResult.Yes Then
                    File.Copy(FileMEMBER.Langue, FileMEMBER.LangueUser, True)
                    LoadAllLNGInterface(WordError)
                Else
                    Me.Close()
                End If
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same as LoadAllLNGInterface for the sheet files, except that no block name is skipped.
    ''' </summary>
    Private Sub LoadAllLNGNDC(ByRef WordError As String)
        If Not IO.File.Exists(FileMEMBER.LangueNDC) Then Exit Sub

        WordError = String.Empty

        grid_Sheet.Rows.Clear()
        MaxLengthSheet = 0
        LinesSheet.Clear()
        iSheet.Clear()
        cmb_GoToSheet.Items.Clear()

        Dim SelectionListeLangue As New cls_LinesOfFile(FileMEMBER.LangueNDC)
        Dim line As String

        For i As Integer = 0 To SelectionListeLangue.Lines.Count - 1
            line = SelectionListeLangue.Lines(i).Trim
            If line.Length <= 1 Then Continue For
            If Not (line(0) = "#") Then Continue For
            LoadLNGNDC(FileMEMBER.LangueNDC, line.Substring(1), WordError)
            If WordError <> String.Empty Then Exit For
        Next i
        cmb_GoToSheet.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same flow as FillInterface for the sheet language files.
    ''' </summary>
    Private Sub FillSheet()
        If Not IO.File.Exists(FileMEMBER.LangueNDC) Then Exit Sub

        Dim WordError As String = String.Empty
        LoadAllLNGNDC(WordError)

        If WordError <> String.Empty Then
            With frm_MsgBoxYesNo
                .Text = InformationMEMBER.SoftwareName
                .lbl_Msgbox_Question.Text = Mots(1) & " " & WordError & ". " & Mots(2) & " ?"
                If .ShowDialog() = DialogResult.Yes Then
                    File.Copy(FileMEMBER.LangueNDC, FileMEMBER.LangueNDCUser, True)
                    LoadAllLNGNDC(WordError)
                Else
                    Me.Close()
                End If
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Puts back the language indices saved at load and recomputes the language names and file
    ''' paths from them, undoing the switch made in frm_Languages_Load.
    ''' </summary>
    Private Sub frm_Languages_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        indLangue = OldindLanguage
        InformationMEMBER.Langue = tabLangue(indLangue)
        FileMEMBER.Langue = GetLanguageFileName()

        indLangueNDC = OldindLanguageSheet
        InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
        FileMEMBER.LangueNDC = GetLanguageNDCFileName()
    End Sub

    ''' <summary>
    ''' When the current language code starts with "US" in any letter case, the form switches to
    ''' entry 0 of the language table for its lifetime, so the reference column and file come from
    ''' that entry. It then hides the group of any missing reference file, shrinks the form to close
    ''' the gap, and sizes both grids.
    ''' </summary>
    Private Sub frm_Languages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim d As Integer
        OldindLanguage = indLangue
        OldindLanguageSheet = indLangueNDC

        If tabLangue(indLangue).Substring(0, 2).ToUpper = "US" Then
            indLangue = 0
            InformationMEMBER.Langue = tabLangue(indLangue)
            FileMEMBER.Langue = GetLanguageFileName()
        End If

        If tabLangueNDC(indLangueNDC).Substring(0, 2).ToUpper = "US" Then
            indLangueNDC = 0
            InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
        End If

        LoadLanguage()

        grp_Interface.Visible = IO.File.Exists(FileMEMBER.Langue)
        FillInterface()

        grp_Sheet.Visible = IO.File.Exists(FileMEMBER.LangueNDC)
        FillSheet()

        ' With the interface group hidden, the sheet group moves into its place.
        If Not IO.File.Exists(FileMEMBER.Langue) Then grp_Sheet.Top = grp_Interface.Top

        ' In VB a Boolean True converts to -1, so each "Not Exists" term adds that group's height
        ' plus 6 only when its file is missing. Example: interface file missing, group 200 high,
        ' sheet file present gives d = -(206)*(-1) - (h+6)*0 = 206, so the form shrinks and the
        ' lower controls rise by 206.
        d = -(grp_Interface.Height + 6) * (Not IO.File.Exists(FileMEMBER.Langue)) - (grp_Sheet.Height + 6) * (Not IO.File.Exists(FileMEMBER.LangueNDC))
        Me.Height -= d
        grp_Default.Top -= d
        btn_OK.Top -= d
        btn_Cancel.Top = btn_OK.Top

        ' Height is the header plus as many whole rows as fit in the group below the grid (less an
        ' 11-pixel margin), capped at the row count, plus 2. Example: group 300, grid top 40,
        ' header 23 gives (300-40-23-11)/21 = 10.76, floored to 10; with 50 rows the grid is
        ' 23+210+2 = 235.
        grid_Interface.Height = grid_Interface.ColumnHeadersHeight _
            + Min(grid_Interface.RowCount, _
            Floor((grp_Interface.Height - grid_Interface.Location.Y - grid_Interface.ColumnHeadersHeight - 11) / ROWGRIDHEIGHT)) * ROWGRIDHEIGHT + 2

        grid_Sheet.Height = grid_Sheet.ColumnHeadersHeight _
            + Min(grid_Sheet.RowCount, _
            Floor((grp_Sheet.Height - grid_Sheet.Location.Y - grid_Sheet.ColumnHeadersHeight - 11) / ROWGRIDHEIGHT)) * ROWGRIDHEIGHT + 2
    End Sub

    ''' <summary>
    ''' Rebuilds the user interface file from the grid. A boxed title precedes the first header row,
    ''' and blank lines precede every block name, two between blocks. Each key is padded so that key
    ''' plus spaces is MaxLength+1 characters, followed by " = " and the user text, which puts "="
    ''' in the same column on every line. The current file is first copied to a backup with "_OLD"
    ''' before its extension.
    ''' </summary>
    Private Sub SaveLNGInterface()
        Dim lLine As New List(Of String)
        Dim line As String
        Dim CurrentBloc As String
        Dim cptSpace As Integer
        CurrentBloc = String.Empty
        For r As Integer = 0 To grid_Interface.RowCount - 1 Step 1
            CurrentBloc = CStr(grid_Interface(col_InterfaceBloc.Index, r).Value)
            If CurrentBloc.Substring(0, 1) = "#" Then
                If r = 0 Then
                    line = "+"
                    ' The loop runs Length+3 times, so an 18-character title gets a border of "+"
                    ' followed by 21 dashes.
                    For i As Integer = 0 To Mots(enu_Mots.LNGTitle).Length + 2
                        line &= "-"
                    Next i
                    lLine.Add(line)
                    lLine.Add("| " & Mots(enu_Mots.LNGTitle))
                    line = "+"
                    For i As Integer = 0 To Mots(enu_Mots.LNGTitle).Length + 2
                        line &= "-"
                    Next i
                    lLine.Add(line)
                Else
                    lLine.Add(String.Empty)
                End If

                lLine.Add(String.Empty)
                lLine.Add(CurrentBloc)
                Continue For
            End If
            line = String.Empty
            ' Adds MaxLength - key length + 1 spaces; with MaxLength 10, the key "BTNOK" gets 6
            ' spaces.
            For cptSpace = 0 To MaxLength - CurrentBloc.Length
                line &= " "
            Next cptSpace
            lLine.Add(CurrentBloc & line & " = " & grid_Interface(col_InterfaceUser.Index, r).Value)
        Next r

        ' The backup name inserts "_OLD" before the last ".", so "lang.txt" becomes
        ' "lang_OLD.txt"; an existing backup is overwritten.
        File.Copy(FileMEMBER.LangueUser, FileMEMBER.LangueUser.Substring(0, FileMEMBER.LangueUser.LastIndexOf(".")) & "_OLD" & FileMEMBER.LangueUser.Substring(FileMEMBER.LangueUser.LastIndexOf(".")), True)
        WriteToTextFile(FileMEMBER.LangueUser, lLine)

    End Sub

    ''' <summary>
    ''' Same as SaveLNGInterface for the sheet grid, padded to MaxLengthSheet and written to the
    ''' sheet user file.
    ''' </summary>
    Private Sub SaveLNGSheet()
        Dim lLine As New List(Of String)
        Dim line As String
        Dim CurrentBloc As String
        Dim cptSpace As Integer

        CurrentBloc = String.Empty

        For r As Integer = 0 To grid_Sheet.RowCount - 1 Step 1
            CurrentBloc = CStr(grid_Sheet(col_SheetBloc.Index, r).Value)
            If CurrentBloc.Substring(0, 1) = "#" Then
                If r = 0 Then
                    line = "+"
                    For i As Integer = 0 To Mots(enu_Mots.LNGTitle).Length + 2
                        line &= "-"
                    Next i
                    lLine.Add(line)
                    lLine.Add("| " & Mots(enu_Mots.LNGTitle))
                    line = "+"
                    For i As Integer = 0 To Mots(enu_Mots.LNGTitle).Length + 2
                        line &= "-"
                    Next i
                    lLine.Add(line)
                Else
                    lLine.Add(String.Empty)
                End If

                lLine.Add(String.Empty)
                lLine.Add(CurrentBloc)
                Continue For
            End If
            line = String.Empty
            For cptSpace = 0 To MaxLengthSheet - CurrentBloc.Length
                line &= " "
            Next cptSpace
            lLine.Add(CurrentBloc & line & " = " & grid_Sheet(col_SheetUser.Index, r).Value)
        Next r

        File.Copy(FileMEMBER.LangueNDCUser, FileMEMBER.LangueNDCUser.Substring(0, FileMEMBER.LangueNDCUser.LastIndexOf(".")) & "_OLD" & FileMEMBER.LangueNDCUser.Substring(FileMEMBER.LangueNDCUser.LastIndexOf(".")), True)
        WriteToTextFile(FileMEMBER.LangueNDCUser, lLine)

    End Sub

    ''' <summary>
    ''' Returns False at the first grid row whose user cell differs from the text captured at load,
    ''' and True if none differ. Relies on LinesInterface having exactly one entry per grid row.
    ''' </summary>
    Private Function CompareLNGInterface() As Boolean
        For r As Integer = 0 To grid_Interface.RowCount - 1
            If grid_Interface(col_InterfaceUser.Index, r).Value <> LinesInterface(r) Then
                Return False
            End If
        Next r

        Return True
    End Function

    ''' <summary>
    ''' Same check as CompareLNGInterface against LinesSheet.
    ''' </summary>
    Private Function CompareLNGSheet() As Boolean
        For r As Integer = 0 To grid_Sheet.RowCount - 1
            If grid_Sheet(col_SheetUser.Index, r).Value <> LinesSheet(r) Then
                Return False
            End If
        Next r

        Return True
    End Function

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves only when something changed and the user answers Yes, then closes; No closes without
    ''' saving, and any other dialog result keeps the form open. Each file is written only when its
    ''' reference file exists, matching the groups that were shown.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Not CompareLNGInterface() OrElse Not CompareLNGSheet() Then
            With frm_MsgBoxYesNo
                .Text = InformationMEMBER.SoftwareName
                .lbl_Msgbox_Question.Text = Mots(enu_Mots.Save)
                Select Case .ShowDialog()
                    Case DialogResult.Yes
                        If IO.File.Exists(FileMEMBER.Langue) Then SaveLNGInterface()
                        If IO.File.Exists(FileMEMBER.LangueNDC) Then SaveLNGSheet()
                        Me.Close()
                    Case DialogResult.No
                        Me.Close()
                End Select
                .Dispose()
            End With
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads both grids from the files on disk, discarding unsaved edits and resetting the
    ''' snapshots. The reference file is copied over a user file only if loading reports a mismatch
    ''' and the user agrees.
    ''' </summary>
    Private Sub btn_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Default.Click
        FillInterface()
        FillSheet()
    End Sub

    ''' <summary>
    ''' The combo item index maps to a header row through iInterface; that header cell is selected
    ''' and scrolled to the top of the grid.
    ''' </summary>
    Private Sub cmb_GoToInterface_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_GoToInterface.SelectedIndexChanged
        grid_Interface(col_InterfaceBloc.Index, iInterface(cmb_GoToInterface.SelectedIndex)).Selected = True
        grid_Interface.FirstDisplayedScrollingRowIndex = iInterface(cmb_GoToInterface.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Same as the interface combo, using iSheet and grid_Sheet.
    ''' </summary>
    Private Sub cmb_GoToSheet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_GoToSheet.SelectedIndexChanged
        grid_Sheet(col_SheetBloc.Index, iSheet(cmb_GoToSheet.SelectedIndex)).Selected = True
        grid_Sheet.FirstDisplayedScrollingRowIndex = iSheet(cmb_GoToSheet.SelectedIndex)
    End Sub

#End Region 'Methods

End Class
