' Lets the user edit the global PRS catalogue, which is a dictionary of series. Each series holds
' a description and a dictionary of named cls_Section profiles. The form shows a series grid, a
' profile grid for the selected series, and a properties grid with a drawing of one section. On
' load the catalogue is copied into MyCataloguePRS, then texts are localised and the grids filled.
' Removals write straight into CataloguePRS, and the results of the add and modify dialogs are
' read back from it. Selecting a series refills the profile grid, and selecting a profile rebuilds
' MySection, which FillProperties and the Paint handler display. OK compares CataloguePRS with the
' copy and offers to save, discard or keep editing, while Cancel restores the copy. A series or
' profile whose geometry matches a profile selected on the current member cannot be modified or
' removed, and remove all keeps it.
Option Explicit On

Imports A3C
Public Class frm_PRSCatalogue

#Region "Langue"
    'Déclarations des variables pour les texts
    Dim str_Profiles As String = "PRS profiles"
    Dim str_Serie As String = "Serie"
    Dim str_NoProfile As String = "No PRS profile is defined in the serie"
    Dim str_RemoveSerie As String = "Do you really want to remove this PRS serie ?"
    Dim str_RemoveAllSeries As String = "Do you really want to remove all the PRS series ?"
    Dim str_RemoveProfile As String = "Do you really want to remove this PRS profile ?"
    Dim str_RemoveAllProfiles As String = "Do you really want to remove all the PRS profiles ?"
    Dim str_Delete As String = "This serie will be removed automatically."

    Dim str_SERIESSELECTED As String = "Series are currently selected."
    Dim str_SERIESELECTED As String = "This serie is currently selected."
    Dim str_PROFILESSELECTED As String = "Profiles are currently selected."
    Dim str_PROFILESELECTED As String = "This profile is currently selected."
    ''' <summary>
    ''' The LA variants are appended to series messages and the LE variants to profile messages. The
    ''' plain forms come before a list of names.
    ''' </summary>
    Dim str_CANNOTREMOVE As String = "You cannot remove"
    Dim str_CANNOTREMOVELE As String = "You cannot remove it."
    Dim str_CANNOTREMOVELA As String = "You cannot remove it."
    Dim str_CANNOTMODIFY As String = "You cannot modify"
    Dim str_CANNOTMODIFYLE As String = "You cannot modify it."
    Dim str_CANNOTMODIFYLA As String = "You cannot modify it."
    Dim str_MSGSAVE As String = "The PRS catalogue has been modified. Do you want to save it ?"

    ''' <summary>
    ''' Loads the #FRMPRSCATALOGUE block of the language file into a key/value dictionary and
    ''' applies it to captions, column headers and message strings. It must run before the grids are
    ''' filled, because Fill_grid_Profiles builds the group title from str_Profiles and str_Serie.
    ''' </summary>
    Private Sub GestionLangue()
        Dim mydico As New Dictionary(Of String, String)
        Dim CreateForm As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMPRSCATALOGUE") : CreateForm.CreationBloc(mydico)

        ' Each lookup throws on a missing key, and the catch then shows a single error. Every
        ' assignment made before that key stays, and all later texts keep their defaults.
        Try
            Text = mydico("TITLE")
            btn_OK.Text = mydico("BTNOK")
            btn_Cancel.Text = mydico("BTNCANCEL")
            grp_Series.Text = mydico("GRPSERIES")
            col_Serie.HeaderText = mydico("SERIE")
            str_Serie = mydico("SERIE")
            col_Description.HeaderText = mydico("DESCRIPTION")
            btn_Profiles_Add.Text = mydico("ADD")
            btn_Profiles_Modify.Text = mydico("MODIFY")
            btn_Profiles_Remove.Text = mydico("REMOVE")
            btn_Profiles_RemoveAll.Text = mydico("REMOVEALL")
            str_Profiles = mydico("GRPPROFILES")
            col_Profile.HeaderText = mydico("NAME")
            btn_Series_Add.Text = mydico("ADD")
            btn_Series_Modify.Text = mydico("MODIFY")
            btn_Series_Remove.Text = mydico("REMOVE")
            btn_Series_RemoveAll.Text = mydico("REMOVEALL")
            col_Parameter.HeaderText = mydico("PARAMETER")
            col_Value.HeaderText = mydico("VALUE")

            str_NoProfile = mydico("NOPROFILE")
            str_RemoveSerie = mydico("MSGREMOVESERIE")
            str_RemoveAllSeries = mydico("MSGREMOVEALLSERIE")
            str_RemoveProfile = mydico("MSGREMOVEPROFILE")
            str_RemoveAllProfiles = mydico("MSGREMOVEALLPROFILE")
            str_Delete = mydico("DELETE")

            str_SERIESELECTED = mydico("SERIESELECTED")
            str_PROFILESELECTED = mydico("PROFILESELECTED")
            str_SERIESSELECTED = mydico("SERIESSELECTED")
            str_PROFILESSELECTED = mydico("PROFILESSELECTED")
            str_CANNOTREMOVE = mydico("CANNOTREMOVE")
            str_CANNOTREMOVELE = mydico("CANNOTREMOVELE")
            str_CANNOTREMOVELA = mydico("CANNOTREMOVELA")
            str_CANNOTMODIFY = mydico("CANNOTMODIFY")
            str_CANNOTMODIFYLE = mydico("CANNOTMODIFYLE")
            str_CANNOTMODIFYLA = mydico("CANNOTMODIFYLA")
            str_MSGSAVE = mydico("MSGSAVE")
            lbl_NotAvailable.Text = mydico("NOTAVAILABLE")

        Catch ex As Exception
            MsgBox("Error in reading language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Text)
        Finally
            mydico.Clear()
        End Try
    End Sub
#End Region

#Region "Préliminaires"
    ''' <summary>
    ''' Takes the snapshot that Cancel and the No answer on OK restore from, and that btn_OK_Click
    ''' compares against to detect edits.
    ''' </summary>
    Private Sub TransfertData()
        Dim MySerie As SeriePRS
        Dim pairSerie As KeyValuePair(Of String, SeriePRS)
        Dim pairSection As KeyValuePair(Of String, cls_Section)
        ' Clearing first means a second call replaces the snapshot instead of adding duplicate
        ' keys, which Dictionary.Add would reject.
        MyCataloguePRS.Clear()

        For Each pairSerie In CataloguePRS
            MySerie.Description = pairSerie.Value.Description
            ' Each series gets a new dictionary and new cls_Section objects, so the snapshot never
            ' shares a dictionary or section object with CataloguePRS.
            MySerie.PRS = New Dictionary(Of String, cls_Section)
            For Each pairSection In pairSerie.Value.PRS
                MySerie.PRS.Add(pairSection.Key, New cls_Section(pairSection.Value))
            Next
            MyCataloguePRS.Add(pairSerie.Key, MySerie)
        Next
    End Sub

    ''' <summary>
    ''' Snapshot of CataloguePRS taken on load. NoModify restores it and btn_OK_Click compares
    ''' against it.
    ''' </summary>
    Dim MyCataloguePRS As New Dictionary(Of String, SeriePRS)
    ''' <summary>
    ''' Row labels of the properties grid. Their index order must match the Case numbers in
    ''' FillProperties, which fills the value column by index.
    ''' </summary>
    Dim tabProperties() As String = {"m (kg/m)", "A (cm^2)", "Av,y (cm^2)", "Av,z (cm^2)", "Iy (cm^4)", "Iz (cm^4)", "Wel,y (cm^3)", "Wel,z (cm^3)", "Wpl,y (cm^3)", "Wpl,z (cm^3)", "It (cm^4)", "Iw (cm^6)"}
    ''' <summary>
    ''' Section shown in the properties grid and drawn in pic_Section. It is Nothing when no profile
    ''' is selected, which hides the drawing.
    ''' </summary>
    Dim MySection As cls_Section
    ''' <summary>
    ''' Row height in pixels for all three grids. It is also the step used to size each grid's
    ''' height to a whole number of rows.
    ''' </summary>
    Const ROWHEIGH As Integer = 21
    Dim MyParAff As strucAffichage

    Dim DecalLabel As Double = MeasureDecalLabel(Me)

    ''' <summary>
    ''' Fills the series grid, selects its first row and shows that series' profiles. It then sizes
    ''' both grids and shows the first profile's properties. Buttons are enabled from row counts:
    ''' adding a profile needs at least one series, and editing profiles needs at least one profile.
    ''' </summary>
    Private Sub InitialiseWindow()

        Fill_grid_Series()
        If grid_Series.RowCount > 0 Then
            grid_Series.Rows(0).Selected = True
            Fill_grid_Profiles()
        End If
        Update_grid_Series_Size()
        Update_grid_Profiles_Size()

        If grid_Profiles.RowCount > 0 Then
            ' Looks up the first series and its first profile by the names in their grid cells
            ' (column 1 of the series grid, column 0 of the profile grid).
            MySection = New cls_Section(CataloguePRS(CStr(grid_Series(1, grid_Series.Rows(0).Index).Value)).PRS(CStr(grid_Profiles(0, grid_Profiles.Rows(0).Index).Value)))
        Else
            MySection = Nothing
        End If
        FillProperties()

        btn_Series_Modify.Enabled = grid_Series.RowCount > 0
        btn_Series_Remove.Enabled = grid_Series.RowCount > 0
        btn_Series_RemoveAll.Enabled = grid_Series.RowCount > 0
        btn_Profiles_Add.Enabled = grid_Series.RowCount > 0
        btn_Profiles_Modify.Enabled = grid_Profiles.RowCount > 0
        btn_Profiles_Remove.Enabled = grid_Profiles.RowCount > 0
        btn_Profiles_RemoveAll.Enabled = grid_Profiles.RowCount > 0
    End Sub
#End Region

    ''' <summary>
    ''' Order matters here. The snapshot is taken before anything can change the catalogue, and
    ''' texts are loaded before the grids so the profile group title is localised.
    ''' </summary>
    Private Sub frm_PRSCatalogue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TransfertData()
        GestionLangue()
        InitialiseWindow()
    End Sub

#Region "Series PRS"
    ''' <summary>
    ''' Rebuilds the series grid in the catalogue's enumeration order. Column 0 is a 1-based
    ''' ordinal, column 1 the series key and column 2 its description. Each Rows.Add raises
    ''' RowsAdded, which resizes the grid.
    ''' </summary>
    Private Sub Fill_grid_Series()
        Dim NoSerie As Integer = 0
        grid_Series.Rows.Clear()
        Dim MyPair As KeyValuePair(Of String, SeriePRS)
        For Each MyPair In CataloguePRS
            grid_Series.Rows.Add()
            NoSerie += 1
            grid_Series.Rows(NoSerie - 1).Height = ROWHEIGH
            grid_Series.Item(0, NoSerie - 1).Value = NoSerie
            grid_Series.Item(1, NoSerie - 1).Value = CStr(MyPair.Key)
            grid_Series.Item(2, NoSerie - 1).Value = CStr(MyPair.Value.Description)
        Next
    End Sub

    ''' <summary>
    ''' Adding a series is refused while any existing series has no profiles, and the message names
    ''' the first empty one found. The dialog receives "ADD" in its Tag and, on success, leaves the
    ''' new series key in Tag. The row is filled by reading that key back from CataloguePRS, so the
    ''' dialog must already have stored the series there.
    ''' </summary>
    Private Sub btn_Series_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Series_Add.Click
        'VERIFIER QU'IL Y A DES PROFILES DANS TOUTES LES SERIES
        Dim SerieVide As Boolean = False
        Dim strErr As String = ""
        Dim SeriePair As KeyValuePair(Of String, SeriePRS)
        For Each SeriePair In CataloguePRS
            If SeriePair.Value.PRS.Count = 0 Then
                strErr = CStr(SeriePair.Key)
                SerieVide = True
                Exit For
            End If
        Next

        If SerieVide Then
            MsgBox(str_NoProfile & " " & strErr, MsgBoxStyle.Critical, Text)
            Exit Sub
        End If

        'LANCER LA BOITE DE DIALOGUE
        frm_NewSeriePRS.Tag = "ADD"
        ' Disposing the default form instance makes the next reference create a fresh dialog, so
        ' no state carries over between uses.
        If frm_NewSeriePRS.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            frm_NewSeriePRS.Dispose()
            Exit Sub
        End If

        'AJOUT D'UNE EN GRID
        grid_Series.Rows.Add()
        ' After the add, RowCount is the new row's 1-based number. For example, 4 rows become 5,
        ' so index 4 is filled and 5 is shown in column 0.
        Dim ind_Serie As Integer = grid_Series.RowCount
        grid_Series.Rows(ind_Serie - 1).Height = ROWHEIGH
        grid_Series.Item(0, ind_Serie - 1).Value = ind_Serie
        grid_Series.Item(1, ind_Serie - 1).Value = frm_NewSeriePRS.Tag
        grid_Series.Item(2, ind_Serie - 1).Value = CataloguePRS(CStr(frm_NewSeriePRS.Tag)).Description

        ' Only the rows before the new one are deselected. Selecting the new row raises
        ' SelectionChanged, which lists its profiles.
        For i As Integer = 0 To grid_Series.RowCount - 2
            grid_Series.Rows(i).Selected = False
        Next
        grid_Series.Rows(ind_Serie - 1).Selected = True
        frm_NewSeriePRS.Dispose()
    End Sub

    ''' <summary>
    ''' A series cannot be renamed while the current member has a selected profile whose label names
    ''' a profile of this series with the same geometry. tabMembers(indMemberEnCours) is read only
    ''' when tabMembers is not empty. The dialog gets "MODIFY;&lt;old name&gt;" in Tag and returns
    ''' the possibly new name in Tag, and both grid cells are refreshed from it.
    ''' </summary>
    Private Sub btn_Series_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Series_Modify.Click
        'CONTROL IF THE SERIE IS DEFINED IN THE SELECTED PROFILES
        Dim IndSerie As Integer = grid_Series.SelectedRows(0).Index
        Dim StrSerie As String = CStr(grid_Series.Item(1, IndSerie).Value)
        Dim isSerieSelected As Boolean = False
        If tabMembers.Count > 0 Then
            Dim NewName As String
            For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                NewName = tabMembers(indMemberEnCours).SelectedProfiles(i).Etiquette
                If CataloguePRS(StrSerie).PRS.ContainsKey(NewName) Then
                    If CataloguePRS(StrSerie).PRS(NewName).IsTheSameGeometrySection(tabMembers(indMemberEnCours).SelectedProfiles(i)) Then
                        isSerieSelected = True
                        Exit For
                    End If
                End If
            Next
        End If
        If isSerieSelected Then
            MsgBox(str_SERIESELECTED & " " & str_CANNOTMODIFYLA, MsgBoxStyle.Critical, Text)
            Exit Sub
        End If

        'LANCER LA BOITE DE DIALOGUE
        frm_NewSeriePRS.Tag = CStr("MODIFY" & ";" & grid_Series.Item(1, IndSerie).Value)
        If frm_NewSeriePRS.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            frm_NewSeriePRS.Dispose()
            Exit Sub
        End If

        'MODIFY THE SERIE NAME AND DESCRIPTION
        grid_Series.Item(1, IndSerie).Value = frm_NewSeriePRS.Tag
        grid_Series.Item(2, IndSerie).Value = CataloguePRS(CStr(frm_NewSeriePRS.Tag)).Description
        frm_NewSeriePRS.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same lock check as modify, then asks for confirmation. The entry is deleted from
    ''' CataloguePRS before its row is removed, and the selection moves to the row that took its
    ''' place or to the new last row.
    ''' </summary>
    Private Sub btn_Series_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Series_Remove.Click
        Dim IndSerie As Integer = grid_Series.SelectedRows(0).Index
        Dim StrSerie As String = CStr(grid_Series.Item(1, IndSerie).Value)
        Dim isSerieSelected As Boolean = False
        If tabMembers.Count > 0 Then
            Dim NewName As String
            For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                NewName = tabMembers(indMemberEnCours).SelectedProfiles(i).Etiquette
                Dim Serie As SeriePRS = CataloguePRS(StrSerie)
                If Serie.PRS.ContainsKey(NewName) Then
                    If CataloguePRS(StrSerie).PRS(NewName).IsTheSameGeometrySection(tabMembers(indMemberEnCours).SelectedProfiles(i)) Then
                        isSerieSelected = True
                        Exit For
                    End If
                End If
            Next
        End If
        If isSerieSelected Then
            MsgBox(str_SERIESELECTED & " " & str_CANNOTREMOVELA, MsgBoxStyle.Critical, Text)
            Exit Sub
        End If

        'ASK IF WE CAN REMOVE THE SERIE FROM CATALOGUE
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_RemoveSerie
        frm_MsgBoxYesNo.Icon = Icon
        frm_MsgBoxYesNo.Text = Text
        ' Any answer other than Yes leaves both the catalogue and the grid untouched.
        If frm_MsgBoxYesNo.ShowDialog() <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        'REMOVE THE SERIE IN CATALOGUE
        CataloguePRS.Remove(CStr(grid_Series.Item(1, IndSerie).Value))

        'UPDATE THE ROW IN GRID_SERIE
        grid_Series.Rows.RemoveAt(IndSerie)
        ' Example: with 3 rows, removing row 2 leaves RowCount-1 = 1 < 2, so row 1 is selected. If
        ' no rows remain, IndSerie becomes -1 and nothing is selected.
        If grid_Series.RowCount - 1 < IndSerie Then IndSerie = grid_Series.RowCount - 1
        If IndSerie > -1 Then grid_Series.Rows(IndSerie).Selected = True

        frm_MsgBoxYesNo.Dispose()
    End Sub

    ''' <summary>
    ''' Removes every series not locked by the current member's selected profiles. Locked series
    ''' stay and are listed, comma-separated, in a single message after the loop.
    ''' </summary>
    Private Sub btn_Series_RemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Series_RemoveAll.Click
        'ASK IF WE CAN REMOVE THE SERIE FROM CATALOGUE
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_RemoveAllSeries
        frm_MsgBoxYesNo.Icon = Icon
        frm_MsgBoxYesNo.Text = Text
        If frm_MsgBoxYesNo.ShowDialog() <> Windows.Forms.DialogResult.Yes Then
            frm_MsgBoxYesNo.Dispose()
            Exit Sub
        End If

        'REMOVE THE SERIE IN CATALOGUE
        Dim CurrentProfile As String
        Dim isSelectedLabels As Boolean
        Dim strErr As String = ""
        Dim strNoRemove As New List(Of String)
        Dim isSerieSelected As Boolean = False
        Dim IndSerie As Integer = 0

        ' IndSerie tracks the grid row of the current series, which assumes the grid rows are in
        ' the catalogue's enumeration order. It is incremented for each series and stepped back
        ' after each removed row. Example: with A, B, C and only B locked, row 0 (A) is removed, B
        ' stays at row 0, then row 1 (C) is removed.
        For Each SeriePair As KeyValuePair(Of String, SeriePRS) In CataloguePRS
            IndSerie += 1
            isSelectedLabels = False
            If tabMembers.Count > 0 Then
                For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                    CurrentProfile = tabMembers(indMemberEnCours).SelectedProfiles(i).Etiquette
                    If SeriePair.Value.PRS.ContainsKey(CurrentProfile) Then
                        If CataloguePRS(SeriePair.Key).PRS(CurrentProfile).IsTheSameGeometrySection(tabMembers(indMemberEnCours).SelectedProfiles(i)) Then
                            If strErr <> "" Then strErr &= ","
                            strErr &= CStr(SeriePair.Key)
                            isSelectedLabels = True
                            isSerieSelected = True
                            Exit For
                        End If
                    End If
                Next
            End If
            If Not isSelectedLabels Then
                ' Keys are only collected here. Removing from CataloguePRS inside the For Each
                ' would invalidate the enumeration and throw, so the removals run after the loop.
                strNoRemove.Add(SeriePair.Key)
                grid_Series.Rows.RemoveAt(IndSerie - 1)
                IndSerie -= 1
            End If
        Next
        If isSerieSelected Then

            MsgBox(str_SERIESSELECTED & " " & str_CANNOTREMOVE & " : " & strErr, MsgBoxStyle.Critical, Text)
        End If

        For IndSerie = 0 To strNoRemove.Count - 1
            CataloguePRS.Remove(strNoRemove(IndSerie))
        Next

        frm_MsgBoxYesNo.Dispose()
    End Sub

    ''' <summary>
    ''' Refreshes the profile grid for the newly selected series. If the profile grid then has a
    ''' selected row, the section of its first row is shown; otherwise the display is cleared.
    ''' </summary>
    Private Sub grid_Series_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Series.SelectionChanged
        Fill_grid_Profiles()
        ' Remove all is not set here. The RowsAdded and RowsRemoved handlers set it from the row
        ' count.
        btn_Series_Modify.Enabled = grid_Series.SelectedRows.Count > 0
        btn_Series_Remove.Enabled = grid_Series.SelectedRows.Count > 0
        btn_Profiles_Add.Enabled = grid_Series.SelectedRows.Count > 0
        If grid_Profiles.SelectedRows.Count > 0 Then
            MySection = New cls_Section(CataloguePRS(CStr(grid_Series(1, grid_Series.SelectedRows(0).Index).Value)).PRS(CStr(grid_Profiles(0, grid_Profiles.Rows(0).Index).Value)))
        Else
            MySection = Nothing
        End If
        FillProperties()
    End Sub

    ''' <summary>
    ''' Makes the grid exactly as tall as its rows, capped at the number of whole rows that fit
    ''' between its top (less the header and an 11 px margin) and the Add button. Example: with the
    ''' button at Y=300, the grid at Y=40 and a 23 px header, (300-40-23-11)/21 = 10.76, which
    ''' floors to 10. Four rows give 4*21+23+2 = 109 px. Fifteen rows give 10*21+25 = 235 px and
    ''' scroll.
    ''' </summary>
    Private Sub Update_grid_Series_Size()
        grid_Series.Height = CInt(Math.Min(Math.Floor((btn_Series_Add.Location.Y - grid_Series.Location.Y - grid_Series.ColumnHeadersHeight - 11) / ROWHEIGH), grid_Series.RowCount) * ROWHEIGH + grid_Series.ColumnHeadersHeight + 2)
    End Sub

    ''' <summary>
    ''' Raised for every added row, so the height is recomputed row by row while a grid fills.
    ''' </summary>
    Private Sub grid_Series_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Series.RowsAdded
        btn_Series_RemoveAll.Enabled = True
        Update_grid_Series_Size()
    End Sub

    Private Sub grid_Series_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Series.RowsRemoved
        btn_Series_RemoveAll.Enabled = grid_Series.RowCount > 0
        Update_grid_Series_Size()
    End Sub
#End Region

#Region "Profiles PRS"

    ''' <summary>
    ''' Same sizing as the series grid, measured against the profile Add button and without the 11
    ''' px margin.
    ''' </summary>
    Private Sub Update_grid_Profiles_Size()
        grid_Profiles.Height = CInt(Math.Min(Math.Floor((btn_Profiles_Add.Location.Y - grid_Profiles.Location.Y - grid_Profiles.ColumnHeadersHeight) / ROWHEIGH), grid_Profiles.RowCount) * ROWHEIGH + grid_Profiles.ColumnHeadersHeight + 2)
    End Sub

    ''' <summary>
    ''' Sets the group title to the localised profile caption plus the selected series name, then
    ''' lists that series' profiles. Column 0 holds the key, and columns 1 to 5 hold Ht, Bf, Tf, Tw
    ''' and Rc times 1000 with one decimal, so 0.3 shows as 300.0.
    ''' </summary>
    Private Sub Fill_grid_Profiles()
        grp_Profiles.Text = str_Profiles
        If grid_Series.SelectedRows.Count > 0 Then
            grp_Profiles.Text &= " (" & str_Serie & " " & grid_Series(1, grid_Series.SelectedRows(0).Index).Value & ")"
        End If
        grid_Profiles.Rows.Clear()

        ' Stops with an empty grid when no series is selected or its name cell is not yet set, as
        ' for a row added but not yet filled, because the lookup below needs a name.
        If grid_Series.SelectedRows.Count = 0 OrElse grid_Series(1, grid_Series.SelectedRows(0).Index).Value Is Nothing Then Exit Sub

        Dim Serie As SeriePRS = CataloguePRS(CStr(grid_Series(1, grid_Series.SelectedRows(0).Index).Value))
        Dim NoProfile As Integer = 0
        Dim MyPair As KeyValuePair(Of String, cls_Section)
        For Each MyPair In Serie.PRS
            grid_Profiles.Rows.Add()
            NoProfile += 1
            grid_Profiles.Rows(NoProfile - 1).Height = ROWHEIGH
            grid_Profiles.Item(0, NoProfile - 1).Value = MyPair.Key
            grid_Profiles.Item(1, NoProfile - 1).Value = CStr(Format(MyPair.Value.Ht * 1000, "0.0"))
            grid_Profiles.Item(2, NoProfile - 1).Value = CStr(Format(MyPair.Value.Bf * 1000, "0.0"))
            grid_Profiles.Item(3, NoProfile - 1).Value = CStr(Format(MyPair.Value.Tf * 1000, "0.0"))
            grid_Profiles.Item(4, NoProfile - 1).Value = CStr(Format(MyPair.Value.Tw * 1000, "0.0"))
            grid_Profiles.Item(5, NoProfile - 1).Value = CStr(Format(MyPair.Value.Rc * 1000, "0.0"))
        Next
    End Sub

    Private Sub grid_Profiles_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Profiles.RowsAdded
        btn_Profiles_RemoveAll.Enabled = True
        Update_grid_Profiles_Size()
    End Sub

    Private Sub grid_Profiles_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Profiles.RowsRemoved
        btn_Profiles_RemoveAll.Enabled = grid_Profiles.RowCount > 0
        Update_grid_Profiles_Size()
    End Sub

    ''' <summary>
    ''' Modify needs exactly one selected profile and Remove at least one. The first selected row's
    ''' section is the one shown.
    ''' </summary>
    Private Sub grid_Profiles_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Profiles.SelectionChanged
        btn_Profiles_Modify.Enabled = grid_Profiles.SelectedRows.Count = 1
        btn_Profiles_Remove.Enabled = grid_Profiles.SelectedRows.Count > 0
        ' The value check skips rows whose name cell is not yet set, such as the new row in
        ' btn_Profiles_Add_Click before its cells are filled.
        If grid_Profiles.SelectedRows.Count > 0 AndAlso grid_Profiles(0, grid_Profiles.SelectedRows(0).Index).Value IsNot Nothing Then
            MySection = New cls_Section(CataloguePRS(CStr(grid_Series(1, grid_Series.SelectedRows(0).Index).Value)).PRS(CStr(grid_Profiles(0, grid_Profiles.SelectedRows(0).Index).Value)))
        Else
            MySection = Nothing
        End If
        FillProperties()
    End Sub

    ''' <summary>
    ''' The dialog gets "ADD;&lt;series&gt;" in Tag and returns the new profile key in Tag. The new
    ''' row's cells are read back from that entry in CataloguePRS and formatted as in
    ''' Fill_grid_Profiles. The new row then becomes the only selected row and its section is shown.
    ''' </summary>
    Private Sub btn_Profiles_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Profiles_Add.Click
        Dim StrCurrentSerie As String = CStr(grid_Series(1, grid_Series.SelectedRows(0).Index).Value)
        frm_NewProfilePRS.Tag = "ADD;" & StrCurrentSerie
        If frm_NewProfilePRS.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            frm_NewProfilePRS.Dispose()
            Exit Sub
        End If

        'ADD NEW ROW
        grid_Profiles.Rows.Add()
        Dim ind_Profile As Integer = grid_Profiles.RowCount
        grid_Profiles.Rows(ind_Profile - 1).Height = ROWHEIGH
        grid_Profiles.Item(0, ind_Profile - 1).Value = frm_NewProfilePRS.Tag
        grid_Profiles.Item(1, ind_Profile - 1).Value = CStr(Format(CataloguePRS(StrCurrentSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Ht * 1000, "0.0"))
        grid_Profiles.Item(2, ind_Profile - 1).Value = CStr(Format(CataloguePRS(StrCurrentSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Bf * 1000, "0.0"))
        grid_Profiles.Item(3, ind_Profile - 1).Value = CStr(Format(CataloguePRS(StrCurrentSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Tf * 1000, "0.0"))
        grid_Profiles.Item(4, ind_Profile - 1).Value = CStr(Format(CataloguePRS(StrCurrentSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Tw * 1000, "0.0"))
        grid_Profiles.Item(5, ind_Profile - 1).Value = CStr(Format(CataloguePRS(StrCurrentSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Rc * 1000, "0.0"))

        For i As Integer = 0 To grid_Profiles.RowCount - 2
            grid_Profiles.Rows(i).Selected = False
        Next
        grid_Profiles.Rows(ind_Profile - 1).Selected = True

        MySection = New cls_Section(CataloguePRS(StrCurrentSerie).PRS(CStr(frm_NewProfilePRS.Tag)))
        pic_Section.Invalidate()

        FillProperties()
        frm_NewProfilePRS.Dispose()

    End Sub

    ''' <summary>
    ''' The lock check compares this profile's geometry with every selected profile of the current
    ''' member, whatever their labels. The series checks, by contrast, also require a matching
    ''' label. Tag carries "MODIFY;&lt;series&gt;;&lt;profile&gt;" and comes back with the possibly
    ''' renamed key, and the row is refreshed through GetStringInUnit rather than Format.
    ''' </summary>
    Private Sub btn_Profiles_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Profiles_Modify.Click
        'CONTROL IF THE PROFILE IS DEFINED IN THE SELECTED PROFILES
        Dim IndSerie As Integer = grid_Series.SelectedRows(0).Index
        Dim StrSerie As String = CStr(grid_Series.Item(1, IndSerie).Value)
        Dim StrProfil As String = CStr(grid_Profiles(0, grid_Profiles.SelectedRows(0).Index).Value)
        Dim IndProfile As Integer = grid_Profiles.SelectedRows(0).Index
        Dim isProfileSelected As Boolean = False
        If tabMembers.Count > 0 Then
            For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                ' StrSerie and StrProfil come from the selected rows, so this lookup relies on the
                ' grids mirroring the catalogue.
                If CataloguePRS(StrSerie).PRS(StrProfil).IsTheSameGeometrySection(tabMembers(indMemberEnCours).SelectedProfiles(i)) Then
                    isProfileSelected = True
                    Exit For
                End If
            Next
        End If
        If isProfileSelected Then
            MsgBox(str_PROFILESELECTED & " " & str_CANNOTMODIFYLE, MsgBoxStyle.Critical, Text)
            Exit Sub
        End If

        frm_NewProfilePRS.Tag = "MODIFY" & ";" & StrSerie & ";" & StrProfil
        If frm_NewProfilePRS.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            frm_NewProfilePRS.Dispose()
            Exit Sub
        End If

        grid_Profiles(0, IndProfile).Value = frm_NewProfilePRS.Tag
        grid_Profiles(1, IndProfile).Value = GetStringInUnit(CataloguePRS(StrSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Ht * 1000, Enum_TypeOfVariable.None, False)
        grid_Profiles(2, IndProfile).Value = GetStringInUnit(CataloguePRS(StrSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Bf * 1000, Enum_TypeOfVariable.None, False)
        grid_Profiles(3, IndProfile).Value = GetStringInUnit(CataloguePRS(StrSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Tf * 1000, Enum_TypeOfVariable.None, False)
        grid_Profiles(4, IndProfile).Value = GetStringInUnit(CataloguePRS(StrSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Tw * 1000, Enum_TypeOfVariable.None, False)
        grid_Profiles(5, IndProfile).Value = GetStringInUnit(CataloguePRS(StrSerie).PRS(CStr(frm_NewProfilePRS.Tag)).Rc * 1000, Enum_TypeOfVariable.None, False)

        MySection = New cls_Section(CataloguePRS(StrSerie).PRS(CStr(frm_NewProfilePRS.Tag)))
        pic_Section.Invalidate()

        FillProperties()
        frm_NewProfilePRS.Dispose()
    End Sub

    ''' <summary>
    ''' IndSerie here holds the selected profile's row index. After the lock check and confirmation,
    ''' the profile is removed from its series and then its row. The selection moves to the row that
    ''' took its place or to the new last row.
    ''' </summary>
    Private Sub btn_Profiles_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Profiles_Remove.Click
        Dim StrSerie As String = CStr(grid_Series(1, grid_Series.SelectedRows(0).Index).Value)
        Dim StrProfil As String = CStr(grid_Profiles(0, grid_Profiles.SelectedRows(0).Index).Value)
        Dim IndSerie As Integer = grid_Profiles.SelectedRows(0).Index
        Dim isProfileSelected As Boolean = False
        If tabMembers.Count > 0 Then
            For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                If CataloguePRS(StrSerie).PRS(StrProfil).IsTheSameGeometrySection(tabMembers(indMemberEnCours).SelectedProfiles(i)) Then
                    isProfileSelected = True
                    Exit For
                End If
            Next
        End If
        If isProfileSelected Then
            MsgBox(str_PROFILESELECTED & " " & str_CANNOTREMOVELE, MsgBoxStyle.Critical, Text)
            Exit Sub
        End If

        If grid_Profiles.SelectedRows.Count = 0 Then Exit Sub

        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_RemoveProfile
        frm_MsgBoxYesNo.Icon = Icon
        frm_MsgBoxYesNo.Text = Text
        If frm_MsgBoxYesNo.ShowDialog() <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        CataloguePRS(StrSerie).PRS.Remove(StrProfil)
        grid_Profiles.Rows.RemoveAt(IndSerie)
        If grid_Profiles.RowCount - 1 < IndSerie Then IndSerie = grid_Profiles.RowCount - 1
        If IndSerie > -1 Then grid_Profiles.Rows(IndSerie).Selected = True
        frm_MsgBoxYesNo.Dispose()
    End Sub

    ''' <summary>
    ''' Removes every profile of the selected series except those matching a selected profile of the
    ''' current member by both label and geometry. Those profiles stay and are listed in one
    ''' message.
    ''' </summary>
    Private Sub btn_Profiles_RemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Profiles_RemoveAll.Click
        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_RemoveAllProfiles
        frm_MsgBoxYesNo.Icon = Icon
        frm_MsgBoxYesNo.Text = Text
        If frm_MsgBoxYesNo.ShowDialog() <> Windows.Forms.DialogResult.Yes Then
            frm_MsgBoxYesNo.Dispose()
            Exit Sub
        End If

        Dim CurrentProfile As String
        Dim isSelectedLabels As Boolean
        Dim strErr As String = ""
        Dim strNoRemove As New List(Of String)
        Dim IsProfileSelected As Boolean = False
        Dim IndProfile As Integer = 0
        Dim StrSerie As String = CStr(grid_Series(1, grid_Series.SelectedRows(0).Index).Value)
        ' Uses the same scheme as removing all series. IndProfile follows each profile's grid row,
        ' assuming the grid lists them in dictionary order, and steps back after each removed row.
        ' Dictionary removals wait until the loop ends so the enumeration is not disturbed.
        For Each ProfilePair As KeyValuePair(Of String, cls_Section) In CataloguePRS(StrSerie).PRS
            IndProfile += 1
            isSelectedLabels = False
            If tabMembers.Count > 0 Then
                For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                    CurrentProfile = tabMembers(indMemberEnCours).SelectedProfiles(i).Etiquette
                    If ProfilePair.Key = CurrentProfile AndAlso ProfilePair.Value.IsTheSameGeometrySection(tabMembers(indMemberEnCours).SelectedProfiles(i)) Then
                        If strErr <> "" Then strErr &= ","
                        strErr &= ProfilePair.Key
                        isSelectedLabels = True
                        IsProfileSelected = True
                        Exit For
                    End If
                Next
            End If
            If Not isSelectedLabels Then
                strNoRemove.Add(ProfilePair.Key)
                grid_Profiles.Rows.RemoveAt(IndProfile - 1)
                IndProfile = IndProfile - 1
            End If
        Next
        If IsProfileSelected Then
            MsgBox(str_PROFILESSELECTED & " " & str_CANNOTREMOVE & " : " & strErr, MsgBoxStyle.Critical, Text)
        End If
        For IndProfile = 0 To strNoRemove.Count - 1
            CataloguePRS(StrSerie).PRS.Remove(strNoRemove(IndProfile))
        Next
        frm_MsgBoxYesNo.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the properties grid: the labels always, and the values only when MySection is set.
    ''' The drawing is shown and repainted when a section exists, and hidden otherwise. The grid is
    ''' then sized like the series grid, measured against the top of the picture.
    ''' </summary>
    Private Sub FillProperties()
        grid_Properties.Rows.Clear()
        For i As Integer = 0 To tabProperties.GetUpperBound(0)
            grid_Properties.Rows.Add()
            grid_Properties.Rows(i).Height = ROWHEIGH
            grid_Properties.Item(0, i).Value = tabProperties(i)
        Next

        'CONSTRUCT THE PROPERTIES LIST
        If MySection IsNot Nothing Then
            For i As Integer = 0 To tabProperties.GetUpperBound(0)
                ' Mass per length is Area times RHOACIER. The other values are scaled by
                ' kLengthUnits(1) raised to the power of their dimension: 2 for areas, 3 for
                ' section moduli, 4 for Iy, Iz and It, and 6 for Iw. All are shown with two
                ' decimals. Adding a label to tabProperties needs a matching Case, or its value
                ' cell stays empty.
                Select Case i
                    Case 0 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Area * RHOACIER, "0.00"))
                    Case 1 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Area * kLengthUnits(1) ^ 2, "0.00"))
                    Case 2 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Avy * kLengthUnits(1) ^ 2, "0.00"))
                    Case 3 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Avz(1.2) * kLengthUnits(1) ^ 2, "0.00"))
                    Case 4 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Iyy * kLengthUnits(1) ^ 4, "0.00"))
                    Case 5 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Izz * kLengthUnits(1) ^ 4, "0.00"))
                    Case 6 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Wely * kLengthUnits(1) ^ 3, "0.00"))
                    Case 7 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Welz * kLengthUnits(1) ^ 3, "0.00"))
                    Case 8 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Wply() * kLengthUnits(1) ^ 3, "0.00"))
                    Case 9 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Wplz() * kLengthUnits(1) ^ 3, "0.00"))
                    Case 10 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.It * kLengthUnits(1) ^ 4, "0.00"))
                    Case 11 : grid_Properties.Item(1, i).Value = CStr(Format(MySection.Iw * kLengthUnits(1) ^ 6, "0.00"))
                End Select
            Next
            pic_Section.Visible = True
            pic_Section.Invalidate()
        Else
            pic_Section.Visible = False
        End If

        ' The label takes the picture's place, so exactly one of the two is visible.
        lbl_NotAvailable.Visible = Not pic_Section.Visible
        grid_Properties.Height = CInt(Math.Min(Math.Floor((pic_Section.Location.Y - grid_Properties.Location.Y - grid_Properties.ColumnHeadersHeight - 11) / ROWHEIGH), grid_Properties.RowCount) * ROWHEIGH + grid_Properties.ColumnHeadersHeight + 2)
    End Sub

    ''' <summary>
    ''' Discards the session's edits by rebuilding CataloguePRS from the snapshot, using new
    ''' dictionaries and new cls_Section objects so the snapshot stays unshared and can be restored
    ''' again.
    ''' </summary>
    Private Sub NoModify()
        CataloguePRS.Clear()
        Dim MySerie As SeriePRS
        Dim pairSerie As KeyValuePair(Of String, SeriePRS)
        Dim pairSection As KeyValuePair(Of String, cls_Section)

        For Each pairSerie In MyCataloguePRS
            MySerie.Description = pairSerie.Value.Description
            MySerie.PRS = New Dictionary(Of String, cls_Section)
            For Each pairSection In pairSerie.Value.PRS
                MySerie.PRS.Add(pairSection.Key, New cls_Section(pairSection.Value))
            Next
            CataloguePRS.Add(pairSerie.Key, MySerie)
        Next
    End Sub

    ''' <summary>
    ''' Before checking for changes, the first series found with no profiles is reported and removed
    ''' from both the catalogue and the grid; any other empty series stay. The change check then
    ''' compares with the snapshot: series count, names, descriptions, profile counts, and each
    ''' profile by key and IsTheSameGeometrySection.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        'VERIFY THAT THERE IS AT LEAST ONE PROFILE IN EACH SERIE
        Dim SerieVide As Boolean = False
        Dim strErr As String = ""
        Dim SeriePair As KeyValuePair(Of String, SeriePRS)
        For Each SeriePair In CataloguePRS
            If SeriePair.Value.PRS.Count = 0 Then
                strErr = CStr(SeriePair.Key)
                SerieVide = True
                Exit For
            End If
        Next
        If SerieVide Then
            MsgBox(str_NoProfile & " " & strErr & "." & str_Delete, MsgBoxStyle.Critical, Text)
            CataloguePRS.Remove(strErr)
            ' Rows are scanned from the end so RemoveAt does not shift rows that are still to be
            ' checked.
            For i As Integer = grid_Series.RowCount - 1 To 0 Step -1
                If CStr(grid_Series.Item(1, i).Value) = strErr Then grid_Series.Rows.RemoveAt(i)
            Next
        End If

        'WE VERIFY IF MODIFICATION ON THE DATA HAVE BEEN DONE
        Dim isModify As Boolean = False
        '   VERIFICATION OF NUMBER OF SERIES
        If CataloguePRS.Count = MyCataloguePRS.Count Then
            '   VERIFICATION OF NAME OF EACH SERIE
            For Each SeriePair In CataloguePRS
                If MyCataloguePRS.ContainsKey(SeriePair.Key) Then
                    '   VERIFICATION OF DESCRIPTION OF EACH SERIE
                    If SeriePair.Value.Description = MyCataloguePRS(SeriePair.Key).Description Then
                        '   VERIFICATION OF NUMBER OF PROFILES
                        If SeriePair.Value.PRS.Count = MyCataloguePRS(SeriePair.Key).PRS.Count Then
                            '   VERIFICATION OF NAME AND SECTION OF EACH PROFILE
                            For Each ProfilePair As KeyValuePair(Of String, cls_Section) In SeriePair.Value.PRS
                                ' The empty Then branch means the profile is unchanged. A missing
                                ' key or a differing geometry marks a change.
                                If MyCataloguePRS(SeriePair.Key).PRS.ContainsKey(ProfilePair.Key) AndAlso ProfilePair.Value.IsTheSameGeometrySection(MyCataloguePRS(SeriePair.Key).PRS(ProfilePair.Key)) Then
                                Else
                                    isModify = True
                                    Exit For
                                End If
                            Next
                            ' Exit For inside the profile loop leaves only that loop, so this line
                            ' carries the exit out of the series loop.
                            If isModify Then Exit For
                        Else
                            isModify = True : Exit For
                        End If
                    Else
                        isModify = True : Exit For
                    End If
                Else
                    isModify = True : Exit For
                End If
            Next
        Else
            isModify = True
        End If

        ' Yes writes the catalogue and closes the form. No restores the snapshot and closes. Any
        ' other result leaves the form open with the edits kept. With no change, the form closes
        ' without asking.
        If isModify Then
            frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = str_MSGSAVE
            frm_MsgYesNoCancel.Text = Text
            frm_MsgYesNoCancel.Icon = Icon
            Select Case frm_MsgYesNoCancel.ShowDialog()
                Case Windows.Forms.DialogResult.Yes
                    Write_PRSCatalogue()
                    Me.Close()
                Case Windows.Forms.DialogResult.No
                    NoModify()
                    Me.Close()
            End Select
            frm_MsgYesNoCancel.Dispose()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Restores CataloguePRS from the snapshot before closing, so edits made in this session are
    ''' dropped even though they were applied live.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        NoModify()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Draws the current section in the picture box. FillProperties hides the picture whenever
    ''' MySection is Nothing.
    ''' </summary>
    Private Sub img_Profile_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Section.Paint
        DrawSectionProfile(MySection, e.Graphics, pic_Section.Width, pic_Section.Height, False, True)
    End Sub
End Class
