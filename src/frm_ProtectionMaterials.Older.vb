''' <summary>
''' Edits a working copy of the fire-protection material catalogue, grouped by protection type, in
''' four grids: one grid lists the materials, and three list the temperature tables (CP, λ, ρ) of
''' the selected material. On Load the shared ProtectionMaterials dictionary is copied into new
''' objects in MyCatalogue, then captions and messages are set, and the material grid is filled
''' while lBuild holds back the type-change handler. Selecting a material row points MyMaterial at
''' its catalogue entry and refills the three tables. Later edits in any grid write through
''' MyMaterial, and temperature edits keep each table in ascending order. OK compares the copy with
''' the shared catalogue and, if they differ and the user agrees, copies it back and saves it.
''' </summary>
Public Class frm_ProtectionMaterials

#Region "DECLARATIONS"

#Region "VARIABLES"

    ''' <summary>
    ''' Indexes into Mots. The member order must match the slot order GestionLangue fills, Remove at
    ''' 0 through MaterialExist at 12, or every message lookup shifts.
    ''' </summary>
    Private Enum Enum_Mots
        Remove
        ErrValue
        ErrNumVal
        ErrLimVal
        ErrName
        ErrNameUsed
        CannotRemove
        ErrIntVal
        ErrTExist
        Material
        ErrInvalidName
        Save
        MaterialExist
    End Enum

    ' Array for the different protection materials existing in the database
    Private MyCatalogue As New Dictionary(Of Enum_FireProtection, List(Of cls_ProtectionMaterial))
    ''' <summary>
    ''' Material currently shown in the three table grids. SelectionChanged sets it to an object
    ''' held inside MyCatalogue, so edits made through it change the working copy directly. It
    ''' starts as an empty material so the Paint handlers can test its point counts before anything
    ''' is selected.
    ''' </summary>
    Private MyMaterial As New cls_ProtectionMaterial

#End Region

#Region "CONSTANTES"

    ''' <summary>
    ''' Greek letters used as group and column captions for the conductivity and density tables.
    ''' </summary>
    Private Const chr_Lambda As Char = "λ"c
    Private Const chr_Rho As Char = "ρ"c

    Private Const HROW As Integer = 21                              ' Height of row in tables   

    Private Const NBROWSMAX As Short = 3                             ' Number of rows to be displayed in tables

#End Region

#Region "STRUCTURES"

    ''' <summary>
    ''' Message texts indexed by Enum_Mots. GestionLangue first fills them with English defaults,
    ''' then overwrites them from the language file.
    ''' </summary>
    Private Mots() As String

#End Region

#Region "PROCEDURES ET FONCTIONS"

    ' --- Constants variables used in the window initialisation ---
    Private ind_SelectedMaterial As Integer, _
            ind_SelectedCP, _
            ind_SelectedLambda, _
            ind_SelectedRho As Integer

    ' Variables to control the actions in the cells of dataGridView
    Private rCellEdit, cCellEdit As Integer

    ' -------------------------------------------------------------

#End Region

    ''' <summary>
    ''' Only the Load handler changes this flag, and it clears it at the very end. Writes to the
    ''' type column while Fill_Materials builds the grid therefore do not run the logic that moves a
    ''' material between type lists.
    ''' </summary>
    Private lBuild As Boolean = True                                ' Used to disabled the cellValueChanged function

#End Region

#Region "PROCEDURES ET FONCTIONS"

#Region "Gestion Langue"

    ''' <summary>
    ''' Sets fallback captions and the three type choices, then sizes the empty grids. The code
    ''' indexes the type items and MyCatalogue both with Enum_FireProtection values and with plain 0
    ''' to 2, so the items must stay in the order Contour, Hollow, Paint. This must run before
    ''' GestionLangue, which replaces Items(0) to Items(2) in place and needs them to exist.
    ''' </summary>
    Private Sub DefaultWindow()

        ' Default display for Material type
        col_Materials_Type.Items.Clear()
        col_Materials_Type.Items.Add("Contour encasement")
        col_Materials_Type.Items.Add("Hollow encasement")
        col_Materials_Type.Items.Add("Intumescent paint")

        ' Defini title of varaibles
        grp_CP.Text = "CP"
        col_CP_Temp.HeaderText = "T (°C)"
        col_CP_Value.HeaderText = "CP"
        grp_Lambda.Text = chr_Lambda
        col_Lambda_Temp.HeaderText = "T (°C)"
        col_Lambda_Value.HeaderText = "1000 λ"
        grp_Rho.Text = chr_Rho
        col_Rho_Temp.HeaderText = "T (°C)"
        col_Rho_Value.HeaderText = chr_Rho

        ' Default display
        lbl_CP_NotAvailable.Visible = True
        lbl_Lambda_NotAvailable.Visible = True
        lbl_Rho_NotAvailable.Visible = True

        ' With no rows yet, each grid shrinks to its header height plus 2 pixels.
        Update_grid_Materials()
        Update_grid_CP()
        Update_grid_Lambda()
        Update_grid_Rho()

        ' -1 means no material row is loaded, so the first SelectionChanged always loads tables.
        ind_SelectedMaterial = -1

    End Sub

    ''' <summary>
    ''' Rebuilds MyCatalogue from the shared ProtectionMaterials. Each type gets its own new list,
    ''' and each material is passed to the cls_ProtectionMaterial constructor to make a new object.
    ''' Edits in the form therefore touch neither the shared lists nor their material objects until
    ''' btn_OK_Click copies back. When the shared catalogue is empty, MyCatalogue stays without any
    ''' key, and Fill_Materials and btn_Materials_Add both test for that case with Count.
    ''' </summary>
    Private Sub DataTransfer()

        Dim Material As cls_ProtectionMaterial
        Dim TMP As Enum_FireProtection

        ' Clearing first keeps Dictionary.Add from throwing on keys left from an earlier fill.
        MyCatalogue.Clear()

        ' A non-empty shared catalogue must hold a list for every type from Contour to Paint, or
        ' the lookup in the inner loop throws KeyNotFoundException.
        If ProtectionMaterials.Count > 0 Then
            For TMP = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                MyCatalogue.Add(TMP, New List(Of cls_ProtectionMaterial))
                For Each Material In ProtectionMaterials(TMP)
                    MyCatalogue(TMP).Add(New cls_ProtectionMaterial(Material))
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Fills Mots with English defaults, growing the array one slot at a time so that slot j is
    ''' always Enum_Mots member j. It then overwrites captions and texts from two blocks of the
    ''' language file. Each block is read inside its own Try, so a missing key stops the rest of
    ''' that block's assignments: earlier ones stay translated and later ones keep their defaults.
    ''' Only the first block reports the failure to the user.
    ''' </summary>
    Private Sub GestionLangue()

        Dim language_MSG As Dictionary(Of String, String)
        Dim LinesOfFileMSG As cls_LinesOfFile

        Dim j As Integer = -1
        j += 1
        ' ReDim without Preserve discards any texts from an earlier call before the defaults go
        ' in.
        ReDim Mots(j)
        Mots(0) = "Do you really want to remove ?"
        j += 1
        ReDim Preserve Mots(j)
        Mots(1) = "Enter a value"
        j += 1
        ReDim Preserve Mots(j)
        Mots(2) = "Enter a numerical value"
        j += 1
        ReDim Preserve Mots(j)
        Mots(3) = "Value out of limits"
        j += 1
        ReDim Preserve Mots(j)
        Mots(4) = "Enter a name"
        j += 1
        ReDim Preserve Mots(j)
        Mots(5) = "This name is actually used for another material"
        j += 1
        ReDim Preserve Mots(j)
        Mots(6) = "This material cannot be removed"
        j += 1
        ReDim Preserve Mots(j)
        Mots(7) = "Enter an integer number"
        j += 1
        ReDim Preserve Mots(j)
        Mots(8) = "This temperature exists already"
        j += 1
        ReDim Preserve Mots(j)
        Mots(9) = "Material"
        j += 1
        ReDim Preserve Mots(j)
        Mots(10) = "Invalid name"
        j += 1
        ReDim Preserve Mots(j)
        Mots(11) = "The materials database has been modified. Do you want to save it ?"
        j += 1
        ReDim Preserve Mots(j)
        Mots(12) = "This material exists already"

        language_MSG = New Dictionary(Of String, String)
        ' Reads the block of the language file that belongs to this form; CreationBloc is handed
        ' language_MSG to fill.
        LinesOfFileMSG = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMPROTECTIONMATERIALS")
        Call LinesOfFileMSG.CreationBloc(language_MSG)
        Try
            Me.Text = language_MSG.Item("TITLE")
            btn_OK.Text = language_MSG.Item("BTNOK")
            btn_Cancel.Text = language_MSG.Item("BTNCANCEL")
            grp_Materials.Text = language_MSG.Item("GRPMATERIALS")
            col_Materials_No.HeaderText = language_MSG.Item("NO")
            col_Materials_Name.HeaderText = language_MSG.Item("NAME")
            col_Materials_Type.HeaderText = language_MSG.Item("TYPE")
            col_Materials_ThicknessMin.HeaderText = language_MSG.Item("THICKNESS") & " (mm)"
            btn_Materials_Add.Text = language_MSG.Item("ADD")
            btn_Materials_Remove.Text = language_MSG.Item("REMOVE")
            ' Replaces the type items in place, so the index order set in DefaultWindow is kept.
            col_Materials_Type.Items(0) = language_MSG.Item("CONTOUR")
            col_Materials_Type.Items(1) = language_MSG.Item("HOLLOW")
            col_Materials_Type.Items(2) = language_MSG.Item("PAINT")
            col_CP_No.HeaderText = language_MSG.Item("NO")
            btn_CP_Add.Text = language_MSG.Item("ADD")
            btn_CP_Remove.Text = language_MSG.Item("REMOVE")
            lbl_CP_NotAvailable.Text = language_MSG.Item("NOTAVAILABLE")
            col_Lambda_No.HeaderText = language_MSG.Item("NO")
            btn_Lambda_Add.Text = language_MSG.Item("ADD")
            btn_Lambda_Remove.Text = language_MSG.Item("REMOVE")
            lbl_Lambda_NotAvailable.Text = language_MSG.Item("NOTAVAILABLE")
            col_Rho_No.HeaderText = language_MSG.Item("NO")
            btn_Rho_Add.Text = language_MSG.Item("ADD")
            btn_Rho_Remove.Text = language_MSG.Item("REMOVE")
            lbl_Rho_NotAvailable.Text = language_MSG.Item("NOTAVAILABLE")
            Mots(0) = language_MSG.Item("MSGREMOVE")
            Mots(4) = language_MSG.Item("ERRNAME")
            Mots(5) = language_MSG.Item("ERRNAMEUSED")
            Mots(6) = language_MSG.Item("MSGCANNOTREMOVE")
            Mots(8) = language_MSG.Item("ERRTEXIST")
            Mots(9) = language_MSG.Item("MATERIAL")
            Mots(10) = language_MSG.Item("ERRINVALIDNAME")
            Mots(11) = language_MSG.Item("MSGSAVE")
            Mots(12) = language_MSG.Item("MATERIALEXIST")
            grp_CP.Text = language_MSG.Item("CP")
        Catch ex As Exception
            ' Dictionary.Item throws KeyNotFoundException for an absent key, which lands here and
            ' names the language file in the message.
            MsgBox("Error in reading language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Emptied so the same dictionary can take the second block without keys left over.
            language_MSG.Clear()
        End Try

        ' Second block supplies the generic validation texts in slots 1, 2, 3 and 7.
        LinesOfFileMSG = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        Call LinesOfFileMSG.CreationBloc(language_MSG)
        ' A missing key in this block is ignored without any message, leaving the English defaults
        ' in the remaining slots.
        Try
            Mots(1) = language_MSG.Item("ERRVALEUR")
            Mots(2) = language_MSG.Item("ERRVALNUM")
            Mots(3) = language_MSG.Item("ERRVALHLIM")
            Mots(7) = language_MSG.Item("ERRVALINT")
        Catch ex As Exception
        Finally
            language_MSG.Clear()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Fills the material grid. It must follow DataTransfer and GestionLangue, because
    ''' Fill_Materials reads MyCatalogue and writes the translated type texts into the rows.
    ''' </summary>
    Private Sub InitialiseWindow()
        ' Initialise environment before creating materials
        Call Fill_Materials()
    End Sub

#Region "Fill grid_Materials"

    ''' <summary>
    ''' OK is allowed only while no Name or thickness cell carries an error text. CellBeginEdit
    ''' clears a cell's error and CellEndEdit sets it, so this reflects the last validation of each
    ''' cell. The scan stops at the first error found.
    ''' </summary>
    Private Function Check_grid_Materials() As Boolean

        ' Used to check allowing the OK button

        Dim NoError As Boolean = True
        Dim i As Integer
        For i = 0 To grid_Materials.RowCount - 1
            If grid_Materials(col_Materials_Name.Index, i).ErrorText <> String.Empty OrElse _
               grid_Materials(col_Materials_ThicknessMin.Index, i).ErrorText <> String.Empty Then
                NoError = False
                Exit For
            End If
        Next

        Return NoError

    End Function

    ''' <summary>
    ''' Lists every material in type order Contour, Hollow, Paint, numbering rows from 1 without
    ''' restarting at each type. The hidden col_Materials_TMP cell keeps the type enum, so
    ''' CellValueChanged can tell which list the row came from after its visible type text changes.
    ''' </summary>
    Private Sub Fill_Materials()

        Dim i As Integer
        Dim Material As cls_ProtectionMaterial
        Dim TypeM As Enum_FireProtection

        grid_Materials.Rows.Clear()
        i = -1

        ' An empty catalogue leaves the grid empty, and no row gets selected.
        If MyCatalogue.Count > 0 Then
            For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                If MyCatalogue(TypeM).Count > 0 Then
                    For Each Material In MyCatalogue(TypeM)
                        grid_Materials.Rows.Add()
                        i += 1
                        grid_Materials.Rows(i).Height = HROW
                        grid_Materials(col_Materials_No.Index, i).Value = i + 1
                        grid_Materials(col_Materials_Name.Index, i).Value = Material.Name
                        grid_Materials(col_Materials_Type.Index, i).Value = col_Materials_Type.Items(TypeM)
                        ' Thickness is shown as the stored value times kLengthUnits(2), with two
                        ' decimals. CellEndEdit divides by the same factor when storing an edit.
                        grid_Materials(col_Materials_ThicknessMin.Index, i).Value = Format(Material.ThicknessMin * kLengthUnits(2), "0.00")
                        grid_Materials(col_Materials_TMP.Index, i).Value = TypeM
                    Next
                End If
            Next
            ' Selecting cell (0,0) raises SelectionChanged, which loads the first material's
            ' tables. Because the cell is in column 0, the red row marker is not drawn.
            grid_Materials.ClearSelection()
            If grid_Materials.RowCount > 0 Then grid_Materials(0, 0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Returns True as soon as a member with lCalculation set has a material that IsTheSame reports
    ''' equal to the argument. Members without that flag never block. The comparison uses IsTheSame
    ''' rather than object identity.
    ''' </summary>
    Private Function MaterialIsUsing(ByVal MaterialToBeVerified As cls_ProtectionMaterial) As Boolean

        Dim i As Integer

        For i = 0 To tabMembers.Count - 1
            If tabMembers(i).Fire.lCalculation Then
                If tabMembers(i).Fire.Material.IsTheSame(MaterialToBeVerified) Then
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Walks every row. The row of the first selected cell gets a red marker in column 0, unless
    ''' that cell is in column 0 itself, and every other row is reset to the control colour. For the
    ''' selected row, it finds the type index whose item text equals the row's type cell, then the
    ''' material with the row's name in that type's list. MyMaterial is pointed at that material and
    ''' the three tables are refilled. Button states and the "not available" labels are then derived
    ''' from the new selection.
    ''' </summary>
    Private Sub grid_Materials_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Materials.SelectionChanged

        ' Allowing the controls on the tab "CP" if a selection is on the grid "Materials"

        Dim i, j As Integer
        Dim lSel As Boolean
        Dim TMP As cls_ProtectionMaterial

        For i = 0 To grid_Materials.RowCount - 1
            ' Only SelectedCells(0) is considered, so with several cells selected the first one
            ' decides which row is loaded.
            If grid_Materials.SelectedCells.Count > 0 AndAlso i = grid_Materials.SelectedCells(0).RowIndex Then
                If grid_Materials.SelectedCells(0).ColumnIndex > 0 Then grid_Materials(0, i).Style.BackColor = Color.Red
                For j = 0 To 2
                    If col_Materials_Type.Items(j) = grid_Materials(col_Materials_Type.Index, i).Value Then
                        ' The row is already loaded, so the tables are not refilled and their
                        ' current selections survive.
                        If i = ind_SelectedMaterial Then Exit For
                        For Each TMP In MyCatalogue(j)
                            ' Matches by name only within the list of the row's type.
                            If grid_Materials(col_Materials_Name.Index, i).Value = TMP.Name Then
                                MyMaterial = TMP
                                Call Fill_CP()
                                Call Fill_Lambda()
                                Call Fill_Rho()
                                Exit For
                            End If
                        Next
                        ind_SelectedMaterial = i
                        Exit For
                    End If
                Next
            Else
                grid_Materials(0, i).Style.BackColor = SystemColors.Control
            End If
        Next

        ' A material used by a calculated member can be neither removed nor have table points
        ' added or removed; the Remove buttons also keep each table's first and last points.
        lSel = grid_Materials.SelectedCells.Count > 0 AndAlso Not MaterialIsUsing(MyMaterial)

        btn_Materials_Remove.Enabled = lSel

        btn_CP_Add.Enabled = lSel
        btn_CP_Remove.Enabled = lSel AndAlso grid_CP.SelectedCells.Count > 0 AndAlso grid_CP.SelectedCells(0).RowIndex <> 0 AndAlso grid_CP.SelectedCells(0).RowIndex <> grid_CP.RowCount - 1

        btn_Lambda_Add.Enabled = lSel
        btn_Lambda_Remove.Enabled = lSel AndAlso grid_Lambda.SelectedCells.Count > 0 AndAlso grid_Lambda.SelectedCells(0).RowIndex <> 0 AndAlso grid_Lambda.SelectedCells(0).RowIndex <> grid_Lambda.RowCount - 1

        btn_Rho_Add.Enabled = lSel
        btn_Rho_Remove.Enabled = lSel AndAlso grid_Rho.SelectedCells.Count > 0 AndAlso grid_Rho.SelectedCells(0).RowIndex <> 0 AndAlso grid_Rho.SelectedCells(0).RowIndex <> grid_Rho.RowCount - 1

        ' With nothing selected the tables are emptied, and -1 forces a reload at the next
        ' selection, even of the same row.
        If grid_Materials.SelectedCells.Count = 0 Then
            grid_CP.Rows.Clear()
            grid_Lambda.Rows.Clear()
            grid_Rho.Rows.Clear()
            ind_SelectedMaterial = -1
        End If

        ' The label stays visible while no material is selected or the table has no rows.
        lbl_CP_NotAvailable.Visible = grid_Materials.SelectedCells.Count = 0 OrElse grid_CP.RowCount = 0
        lbl_Lambda_NotAvailable.Visible = grid_Materials.SelectedCells.Count = 0 OrElse grid_Lambda.RowCount = 0
        lbl_Rho_NotAvailable.Visible = grid_Materials.SelectedCells.Count = 0 OrElse grid_Rho.RowCount = 0

    End Sub

    ''' <summary>
    ''' Height is the smaller of the rows that fit above the Add button and the actual row count,
    ''' times HROW, plus the header and 2 pixels. For example, with the button at y=300, the grid at
    ''' y=20 and a 23-pixel header, (300-20-23)/21 = 12.2 gives 12 rows. Five rows give 5×21+23+2 =
    ''' 130 pixels; twenty rows stop at 12×21+25 = 277.
    ''' </summary>
    Private Sub Update_grid_Materials()
        grid_Materials.Height = Math.Min(Math.Floor((btn_Materials_Add.Location.Y - grid_Materials.Location.Y - grid_Materials.ColumnHeadersHeight) / HROW), grid_Materials.RowCount) * HROW + grid_Materials.ColumnHeadersHeight + 2
    End Sub

    ''' <summary>
    ''' Keeps the grid height in step with its row count each time rows are added or removed.
    ''' </summary>
    Private Sub grid_Materials_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Materials.RowsAdded
        Call Update_grid_Materials()
    End Sub

    Private Sub grid_Materials_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Materials.RowsRemoved
        Call Update_grid_Materials()
    End Sub

    ''' <summary>
    ''' Builds a default name from the "Material" word in Mots plus n, where n is one more than the
    ''' largest positive integer suffix among existing names containing that word. The new material
    ''' is always appended to the Contour list and shown as a new last row of type Contour.
    ''' Selecting its number cell then loads it into the tables through SelectionChanged.
    ''' </summary>
    Private Sub btn_Materials_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Materials_Add.Click

        Dim i As Integer
        Dim NomTMP As String = String.Empty
        Dim ValTMP As Integer = 0
        Dim NewMat As String
        Dim Material As cls_ProtectionMaterial
        Dim TypeM As Enum_FireProtection

        If MyCatalogue.Count > 0 Then
            For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                If MyCatalogue(TypeM).Count > 0 Then
                    For Each Material In MyCatalogue(TypeM)
                        NomTMP = Material.Name
                        ' The word is removed from the start of the name, so a name that contains
                        ' the word elsewhere leaves a non-numeric rest and is ignored.
                        If NomTMP.IndexOf(Mots(Enum_Mots.Material)) > -1 Then
                            NomTMP = NomTMP.Remove(0, Mots(Enum_Mots.Material).Length)
                            ' The Format check accepts only plain integers. For names "Material1",
                            ' "Material03" and "Material3", "03" fails because Format gives "3",
                            ' the max becomes 3, and the new name is "Material4".
                            If IsNumeric(NomTMP) AndAlso NomTMP = Format$(CDbl(NomTMP), "0") AndAlso CInt(NomTMP) > 0 AndAlso _
                               ValTMP < CInt(NomTMP) Then
                                ValTMP = CInt(NomTMP)
                            End If
                        End If
                    Next
                End If
            Next
        End If

        NewMat = Mots(Enum_Mots.Material) & CStr(ValTMP + 1)

        ' Creates the three empty type lists when the catalogue had none, so a first material can
        ' be added.
        If MyCatalogue.Count = 0 Then
            For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                MyCatalogue.Add(TypeM, New List(Of cls_ProtectionMaterial))
            Next
        End If
        ' Initialise runs after the name is set, and the thickness shown in the grid is read only
        ' after that call.
        MyCatalogue(Enum_FireProtection.Contour).Add(New cls_ProtectionMaterial)
        i = MyCatalogue(Enum_FireProtection.Contour).Count - 1
        MyCatalogue(Enum_FireProtection.Contour)(i).Name = NewMat
        MyCatalogue(Enum_FireProtection.Contour)(i).Initialise()

        grid_Materials.Rows.Add()

        ValTMP = grid_Materials.RowCount - 1
        grid_Materials.Rows(ValTMP).Height = HROW
        grid_Materials(col_Materials_No.Index, ValTMP).Value = ValTMP + 1
        grid_Materials(col_Materials_Name.Index, ValTMP).Value = NewMat
        grid_Materials(col_Materials_Type.Index, ValTMP).Value = col_Materials_Type.Items(Enum_FireProtection.Contour)
        grid_Materials(col_Materials_ThicknessMin.Index, ValTMP).Value = Format(MyCatalogue(Enum_FireProtection.Contour)(i).ThicknessMin * kLengthUnits(2), "0.00")
        ' Selecting the number cell fires SelectionChanged, which loads the new material without
        ' drawing the red marker.
        grid_Materials(col_Materials_No.Index, ValTMP).Selected = True

    End Sub

    ''' <summary>
    ''' Finds the catalogue entry by the row's type text and name, and removes it from that type's
    ''' list. It then deletes the row, renumbers the rows after it, and selects the row that moved
    ''' into its place. SelectionChanged enables this button only when a cell is selected and the
    ''' material is not used by a calculated member.
    ''' </summary>
    Private Sub btn_Materials_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Materials_Remove.Click

        Dim j, i As Integer
        Dim TypeM As Enum_FireProtection

        ' Relies on a selected cell, which the button's enabled state requires.
        j = grid_Materials.SelectedCells(0).RowIndex

        For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
            If col_Materials_Type.Items(TypeM) = grid_Materials(col_Materials_Type.Index, j).Value Then
                For i = 0 To MyCatalogue(TypeM).Count - 1
                    If MyCatalogue(TypeM)(i).Name = grid_Materials(col_Materials_Name.Index, j).Value Then
                        MyCatalogue(TypeM).RemoveAt(i)
                        Exit For
                    End If
                Next
                ' The search ends after the matching type, whether or not a name was found in it.
                Exit For
            End If
        Next

        ' The row that takes this slot must have its own material loaded.
        ind_SelectedMaterial = -1

        ' Removing the row raises RowsRemoved, which resizes the grid.
        grid_Materials.Rows.RemoveAt(j)

        For i = j To grid_Materials.RowCount - 1
            grid_Materials(col_Materials_No.Index, i).Value = i + 1
        Next

        ' If the last row was removed, j is now past the end and no row is selected here.
        If grid_Materials.RowCount > 0 AndAlso j <= grid_Materials.RowCount - 1 Then
            grid_Materials(col_Materials_No.Index, j).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Records the edited cell in rCellEdit and cCellEdit, fields shared by all four grids, so only
    ''' one edit at a time can be tracked. Clearing the error makes the Check functions treat the
    ''' cell as valid until CellEndEdit validates it again. Selecting the cell makes sure
    ''' SelectionChanged has loaded this row's material before the edit is applied.
    ''' </summary>
    Private Sub grid_Materials_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_Materials.CellBeginEdit
        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex
        grid_Materials(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_Materials(cCellEdit, rCellEdit).Style.ForeColor = ColorOK
        grid_Materials(cCellEdit, rCellEdit).Selected = True
    End Sub

    ''' <summary>
    ''' Name edits are rejected when empty or when another row holds the same value; otherwise
    ''' MyMaterial is renamed. Thickness edits are parsed by ValideSaisieTextBox, which returns 0
    ''' when the entry is accepted. A non-zero NoError disables OK. Otherwise OK is enabled only if
    ''' none of the four grids holds an error text.
    ''' </summary>
    Private Sub grid_Materials_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Materials.CellEndEdit

        Dim NoError As Integer
        Dim lDefined As Boolean
        Dim i, j As Integer
        Dim ValTMP As Double

        Select Case e.ColumnIndex

            Case col_Materials_Name.Index               ' "Name"

                If grid_Materials(cCellEdit, rCellEdit).Value.ToString = String.Empty Then

                    grid_Materials(cCellEdit, rCellEdit).ErrorText = Mots(Enum_Mots.ErrName)
                    grid_Materials(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    NoError = -1

                Else

                    lDefined = False
                    i = -1

                    For j = 0 To grid_Materials.RowCount - 1
                        ' Compares against every row, so names must be unique across all types and
                        ' not just within one.
                        If j <> rCellEdit AndAlso grid_Materials(cCellEdit, j).Value = grid_Materials(cCellEdit, rCellEdit).Value Then
                            lDefined = True
                            Exit For
                        End If
                    Next

                    If lDefined Then

                        grid_Materials(cCellEdit, rCellEdit).ErrorText = Mots(Enum_Mots.ErrNameUsed)
                        grid_Materials(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                        NoError = -1

                    Else
                        ' Renaming MyMaterial is correct because CellBeginEdit selected this cell,
                        ' which made SelectionChanged load the row's material.
                        MyMaterial.Name = grid_Materials(cCellEdit, rCellEdit).Value.ToString
                        NoError = 0
                    End If

                End If

            Case col_Materials_ThicknessMin.Index       ' "Minimum thickness"

                ' ErrorDataGridView gets the same limit arguments as the check, so its error text
                ' matches the test that failed.
                NoError = ValideSaisieTextBox(grid_Materials(cCellEdit, rCellEdit).Value.ToString, True, False, 0, False, False, -1, False, ValTMP)

                If NoError <> 0 Then
                    ErrorDataGridView(grid_Materials(cCellEdit, rCellEdit), NoError, True, False, 0, False, False, -1, Enum_TypeOfVariable.None, "e_min", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                    btn_OK.Enabled = False
                Else
                    ' Stored value is the display value divided by kLengthUnits(2), the inverse of
                    ' Fill_Materials; the cell is then rewritten with two decimals.
                    MyMaterial.ThicknessMin = ValTMP / kLengthUnits(2)
                    grid_Materials(cCellEdit, rCellEdit).Value = Format$(ValTMP, "0.00")
                End If

        End Select

        ' Columns not handled above leave NoError at 0 and go to the full check.
        If NoError <> 0 Then
            btn_OK.Enabled = False
        Else
            btn_OK.Enabled = (Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho())
        End If

    End Sub

    ''' <summary>
    ''' Runs only after loading. When a row's type text changes, the old type is read from the
    ''' hidden cell and the new one from the matching item text. If they differ and the new list has
    ''' no material that IsTheSame reports equal to MyMaterial, a new object built from MyMaterial
    ''' is appended to the new list. The original is then removed from the old list, and MyMaterial
    ''' and the hidden cell follow the move. Otherwise a message is shown and the old type text is
    ''' put back.
    ''' </summary>
    Private Sub grid_Materials_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Materials.CellValueChanged

        If lBuild Then Exit Sub

        Dim NewType As Enum_FireProtection
        Dim TMPType As Enum_FireProtection
        Dim TypeTMP As Enum_FireProtection
        Dim Material As cls_ProtectionMaterial
        Dim lFound As Boolean

        If e.ColumnIndex = col_Materials_Type.Index Then

            Dim RowChanged As Integer = e.RowIndex
            ' The hidden cell holds the type the row was listed under, the only record of the list
            ' that holds the material.
            TMPType = CInt(grid_Materials(col_Materials_TMP.Index, RowChanged).Value)

            For TypeTMP = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                If grid_Materials(e.ColumnIndex, RowChanged).Value = col_Materials_Type.Items(TypeTMP) Then
                    NewType = TypeTMP
                    Exit For
                End If
            Next

            If TMPType <> NewType Then

                lFound = False
                For Each Material In MyCatalogue(NewType)
                    If Material.IsTheSame(MyMaterial) Then
                        lFound = True
                        Exit For
                    End If
                Next

                If Not lFound Then
                    ' Appending before removing means a failure in between cannot lose the
                    ' material.
                    MyCatalogue(NewType).Add(New cls_ProtectionMaterial(MyMaterial))
                    For TypeM As Integer = 0 To MyCatalogue(TMPType).Count - 1
                        If MyCatalogue(TMPType)(TypeM).IsTheSame(MyMaterial) Then
                            MyCatalogue(TMPType).RemoveAt(TypeM)
                            Exit For
                        End If
                    Next
                    ' MyMaterial is moved to the object now held in the catalogue, so later edits
                    ' do not go to the removed original.
                    MyMaterial = MyCatalogue(NewType)(MyCatalogue(NewType).Count - 1)
                    grid_Materials(col_Materials_TMP.Index, RowChanged).Value = NewType
                Else
                    MsgBox(Mots(Enum_Mots.MaterialExist), MsgBoxStyle.Critical, Me.Text)
                    ' Restoring the text raises this event again, but the old type then equals the
                    ' hidden cell's type, so nothing more happens.
                    grid_Materials(e.ColumnIndex, RowChanged).Value = col_Materials_Type.Items(TMPType)
                End If
            End If

        End If

    End Sub

#End Region

#Region "Gestion du tableau grid_CP"

    ''' <summary>
    ''' Same rule as Check_grid_Materials, applied to the temperature and value columns of the CP
    ''' grid.
    ''' </summary>
    Private Function Check_grid_CP() As Boolean

        Dim NoError As Boolean = True                   ' Used to check allowing the OK button
        Dim i As Integer

        For i = 0 To grid_CP.RowCount - 1
            If grid_CP(col_CP_Temp.Index, i).ErrorText <> String.Empty OrElse _
               grid_CP(col_CP_Value.Index, i).ErrorText <> String.Empty Then
                NoError = False
                Exit For
            End If
        Next

        Return NoError

    End Function

    ''' <summary>
    ''' Rebuilds the CP grid from MyMaterial.CP, a 2×n array whose row 0 holds temperatures and row
    ''' 1 the values, both shown as integers. The grid is cleared first, so grid row i always shows
    ''' point i. Each Rows.Add raises RowsAdded and resizes the grid.
    ''' </summary>
    Private Sub Fill_CP()

        grid_CP.Rows.Clear()
        Dim i As Integer = -1

        ' Point i2 and grid row i advance together, so edits can use the grid row index directly
        ' as the point index.
        For i2 As Integer = 0 To MyMaterial.nbPointsCP - 1
            grid_CP.Rows.Add()
            i = grid_CP.Rows.Count - 1
            grid_CP.Rows(i).Height = HROW
            grid_CP(col_CP_No.Index, i).Value = i + 1
            grid_CP(col_CP_Temp.Index, i).Value = Format$(MyMaterial.CP(0, i2), "0")
            grid_CP(col_CP_Value.Index, i).Value = Format$(MyMaterial.CP(1, i2), "0")
        Next

    End Sub

    ''' <summary>
    ''' Same sizing rule as Update_grid_Materials, with the CP Add button as the lower limit.
    ''' </summary>
    Private Sub Update_grid_CP()
        grid_CP.Height = Math.Min(Math.Floor((btn_CP_Add.Location.Y - grid_CP.Location.Y - grid_CP.ColumnHeadersHeight) / HROW), grid_CP.RowCount) * HROW + grid_CP.ColumnHeadersHeight + 2
    End Sub

    Private Sub grid_CP_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_CP.RowsAdded
        Call Update_grid_CP()
    End Sub

    Private Sub grid_CP_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_CP.RowsRemoved
        Call Update_grid_CP()
    End Sub

    ''' <summary>
    ''' Marks the selected row and stores its index in ind_SelectedCP, which the Remove button and
    ''' the chart both use. Because the chart highlights the selected point, it is repainted. Remove
    ''' is enabled only for points that are neither first nor last.
    ''' </summary>
    Private Sub grid_CP_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_CP.SelectionChanged
        Dim i As Integer
        For i = 0 To grid_CP.RowCount - 1
            If grid_CP.SelectedCells.Count > 0 AndAlso i = grid_CP.SelectedCells(0).RowIndex Then
                If grid_CP.SelectedCells(0).ColumnIndex > 0 Then grid_CP(0, i).Style.BackColor = Color.Red
                ind_SelectedCP = i
                pic_CP.Invalidate()
            Else
                grid_CP(0, i).Style.BackColor = SystemColors.Control
            End If
        Next
        btn_CP_Remove.Enabled = (grid_CP.SelectedCells.Count > 0 AndAlso grid_CP.SelectedCells(0).RowIndex <> 0 AndAlso grid_CP.SelectedCells(0).RowIndex <> grid_CP.RowCount - 1)
        lbl_CP_NotAvailable.Visible = grid_CP.SelectedCells.Count = 0
    End Sub

    ''' <summary>
    ''' Draws only when the material has points, passing the selected index for highlighting.
    ''' </summary>
    Private Sub pic_CP_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_CP.Paint
        If MyMaterial.nbPointsCP > 0 Then DrawCP(MyMaterial, e.Graphics, pic_CP.Width, pic_CP.Height, ind_SelectedCP)
    End Sub

    ''' <summary>
    ''' Inserts a point just before the last one, at the midpoint of the last two points. The last
    ''' point is copied one slot up, and the freed slot gets the averages of its two neighbours. For
    ''' example, temperatures 20, 600, 1200 with CP 500, 700, 1000 become 20, 600, 900, 1200 with CP
    ''' 500, 700, 850, 1000. This keeps temperatures ascending, but needs at least two points
    ''' beforehand so that index nbPointsCP-3 exists.
    ''' </summary>
    Private Sub btn_CP_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CP_Add.Click
        MyMaterial.nbPointsCP += 1
        ' ReDim Preserve may resize only the last dimension, which is why points are stored as
        ' columns of a 2×n array.
        ReDim Preserve MyMaterial.CP(1, MyMaterial.nbPointsCP - 1)
        MyMaterial.CP(0, MyMaterial.nbPointsCP - 1) = MyMaterial.CP(0, MyMaterial.nbPointsCP - 2)
        MyMaterial.CP(1, MyMaterial.nbPointsCP - 1) = MyMaterial.CP(1, MyMaterial.nbPointsCP - 2)
        MyMaterial.CP(0, MyMaterial.nbPointsCP - 2) = (MyMaterial.CP(0, MyMaterial.nbPointsCP - 3) + MyMaterial.CP(0, MyMaterial.nbPointsCP - 1)) / 2
        MyMaterial.CP(1, MyMaterial.nbPointsCP - 2) = (MyMaterial.CP(1, MyMaterial.nbPointsCP - 3) + MyMaterial.CP(1, MyMaterial.nbPointsCP - 1)) / 2
        Call Fill_CP()
        grid_CP(col_CP_No.Index, MyMaterial.nbPointsCP - 2).Selected = True
    End Sub

    ''' <summary>
    ''' Shifts every later point down over the selected one, then drops the final column. The same
    ''' row index is reselected, which now holds the point that followed. The button is enabled only
    ''' for an inner point, so at least three points exist and the table never shrinks below two.
    ''' </summary>
    Private Sub btn_CP_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CP_Remove.Click
        Dim TMP, i As Integer
        TMP = ind_SelectedCP
        For i = ind_SelectedCP To MyMaterial.nbPointsCP - 2
            MyMaterial.CP(0, i) = MyMaterial.CP(0, i + 1)
            MyMaterial.CP(1, i) = MyMaterial.CP(1, i + 1)
        Next
        MyMaterial.nbPointsCP -= 1
        ' After the shift the final column is a duplicate, so Preserve can discard it safely.
        ReDim Preserve MyMaterial.CP(1, MyMaterial.nbPointsCP - 1)
        Call Fill_CP()
        If grid_CP.RowCount > 0 AndAlso TMP <= grid_CP.RowCount - 1 Then
            grid_CP(col_CP_No.Index, TMP).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Same bookkeeping as grid_Materials_CellBeginEdit. Selecting the cell also updates
    ''' ind_SelectedCP.
    ''' </summary>
    Private Sub grid_CP_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_CP.CellBeginEdit
        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex
        grid_CP(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_CP(cCellEdit, rCellEdit).Style.ForeColor = ColorOK
        grid_CP(cCellEdit, rCellEdit).Selected = True
    End Sub

    ''' <summary>
    ''' A temperature edit is rejected when it lies within 1e-6 of another point. Otherwise the
    ''' point, with its CP value, moves to the slot that keeps temperatures ascending: a block shift
    ''' down when it passes the previous point, a block shift up when it passes the next, or in
    ''' place otherwise. The grid is refilled after a move. A value edit only replaces the CP value
    ''' and repaints the chart.
    ''' </summary>
    Private Sub grid_CP_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_CP.CellEndEdit

        Dim NoError, TMPI, TMPI3 As Integer
        Dim TMPV, TMPI2 As Double
        Dim lDefined As Boolean

        Select Case e.ColumnIndex

            Case col_CP_Temp.Index          ' "Temperature"

                Call MyMaterial.FindMaxMinCP()
                NoError = ValideSaisieTextBox(grid_CP(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, True, TMPV)

                If NoError <> 0 Then
                    ErrorDataGridView(grid_CP(cCellEdit, rCellEdit), NoError, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "T", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                Else

                    lDefined = False
                    For TMPI = 0 To MyMaterial.nbPointsCP - 1
                        ' The tolerance treats temperatures closer than 1e-6 as equal, so rounding
                        ' noise cannot create two points at one temperature.
                        If TMPI <> rCellEdit AndAlso Math.Abs(MyMaterial.CP(0, TMPI) - TMPV) <= 0.000001 Then
                            lDefined = True
                            Exit For
                        End If
                    Next

                    If Not lDefined Then
                        TMPI3 = -1
                        TMPI = rCellEdit
                        ' Saves the point's CP value, because the shifts below overwrite its slot
                        ' before the point is placed again.
                        TMPI2 = MyMaterial.CP(1, TMPI)
                        ' Moving down, e.g. temperatures 20, 200, 400, 600 with row 3 set to 100:
                        ' 400 and 200 each shift up one slot, TMPI3 ends at 1, and the table
                        ' becomes 20, 100, 200, 400.
                        If rCellEdit > 0 AndAlso TMPV < MyMaterial.CP(0, rCellEdit - 1) Then
                            For TMPI = rCellEdit - 1 To 0 Step -1
                                If TMPV < MyMaterial.CP(0, TMPI) Then
                                    MyMaterial.CP(0, TMPI + 1) = MyMaterial.CP(0, TMPI)
                                    MyMaterial.CP(1, TMPI + 1) = MyMaterial.CP(1, TMPI)
                                    TMPI3 = TMPI
                                End If
                            Next
                            MyMaterial.CP(0, TMPI3) = TMPV
                            MyMaterial.CP(1, TMPI3) = TMPI2
                            Call Fill_CP()
                        ElseIf rCellEdit < (MyMaterial.nbPointsCP - 1) AndAlso TMPV > MyMaterial.CP(0, rCellEdit + 1) Then
                            ' Moving up, e.g. temperatures 20, 200, 400, 600 with row 0 set to
                            ' 500: 200, 400 and 600 each shift down one slot, TMPI3 ends at 2, and
                            ' the table becomes 200, 400, 500, 600.
                            For TMPI = rCellEdit To MyMaterial.nbPointsCP - 1
                                If TMPV > MyMaterial.CP(0, TMPI) Then
                                    TMPI3 = TMPI
                                    If TMPI < MyMaterial.nbPointsCP - 1 Then
                                        MyMaterial.CP(0, TMPI) = MyMaterial.CP(0, TMPI + 1)
                                        MyMaterial.CP(1, TMPI) = MyMaterial.CP(1, TMPI + 1)
                                    End If
                                End If
                            Next
                            MyMaterial.CP(0, TMPI3) = TMPV
                            MyMaterial.CP(1, TMPI3) = TMPI2
                            Call Fill_CP()
                        Else
                            ' Still between its neighbours, so only the temperature changes and
                            ' the order is kept.
                            MyMaterial.CP(0, rCellEdit) = TMPV
                            TMPI3 = rCellEdit
                        End If
                    Else
                        ' A duplicate temperature leaves the array unchanged; the error text keeps
                        ' OK disabled through Check_grid_CP.
                        grid_CP(cCellEdit, rCellEdit).ErrorText = Mots(Enum_Mots.ErrTExist)
                        grid_CP(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    End If

                End If

            Case col_CP_Value.Index         ' "CP"

                NoError = ValideSaisieTextBox(grid_CP(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, False, TMPV)
                If NoError <> 0 Then
                    ErrorDataGridView(grid_CP(cCellEdit, rCellEdit), NoError, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "CP", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                Else
                    ' The value is stored as parsed and written back to the cell unformatted.
                    MyMaterial.CP(1, rCellEdit) = TMPV
                    grid_CP(cCellEdit, rCellEdit).Value = TMPV
                    pic_CP.Invalidate()
                End If

        End Select

        If NoError <> 0 Then
            btn_OK.Enabled = False
        Else
            btn_OK.Enabled = (Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho())
        End If

    End Sub

#End Region

#Region "Gestion du tableau grid_Lambda"

    ''' <summary>
    ''' Same rule as Check_grid_CP, for the λ grid.
    ''' </summary>
    Private Function Check_grid_Lambda() As Boolean

        Dim NoError As Boolean = True                   ' Used to check allowing the OK button
        Dim i As Integer

        For i = 0 To grid_Lambda.RowCount - 1
            If grid_Lambda(col_Lambda_Temp.Index, i).ErrorText <> String.Empty OrElse _
               grid_Lambda(col_Lambda_Value.Index, i).ErrorText <> String.Empty Then
                NoError = False
                Exit For
            End If
        Next

        Return NoError

    End Function

    ''' <summary>
    ''' Same layout as Fill_CP, for the λ table.
    ''' </summary>
    Private Sub Fill_Lambda()

        grid_Lambda.Rows.Clear()
        Dim i As Integer = -1

        For i2 As Integer = 0 To MyMaterial.nbPointsLambda - 1
            grid_Lambda.Rows.Add()
            i = grid_Lambda.Rows.Count - 1
            grid_Lambda.Rows(i).Height = HROW
            grid_Lambda(col_Lambda_No.Index, i).Value = i + 1
            grid_Lambda(col_Lambda_Temp.Index, i).Value = Format$(MyMaterial.Lambda(0, i2), "0")
            ' The stored λ is multiplied by FireConstants.AMPLILAMBDA for display, with three
            ' decimals; an edit divides by the same constant when storing.
            grid_Lambda(col_Lambda_Value.Index, i).Value = Format$(MyMaterial.Lambda(1, i2) * FireConstants.AMPLILAMBDA, "0.000")
        Next

    End Sub

    ''' <summary>
    ''' Same sizing rule, bounded by the λ Add button.
    ''' </summary>
    Private Sub Update_grid_Lambda()
        grid_Lambda.Height = Math.Min(Math.Floor((btn_Lambda_Add.Location.Y - grid_Lambda.Location.Y - grid_Lambda.ColumnHeadersHeight) / HROW), grid_Lambda.RowCount) * HROW + grid_Lambda.ColumnHeadersHeight + 2
    End Sub

    Private Sub grid_Lambda_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Lambda.RowsAdded
        Call Update_grid_Lambda()
    End Sub

    Private Sub grid_Lambda_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Lambda.RowsRemoved
        Call Update_grid_Lambda()
    End Sub

    ''' <summary>
    ''' Same marker, selection index and Remove rule as grid_CP_SelectionChanged, for λ.
    ''' </summary>
    Private Sub grid_Lambda_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Lambda.SelectionChanged
        Dim i As Integer
        For i = 0 To grid_Lambda.RowCount - 1
            If grid_Lambda.SelectedCells.Count > 0 AndAlso i = grid_Lambda.SelectedCells(0).RowIndex Then
                If grid_Lambda.SelectedCells(0).ColumnIndex > 0 Then grid_Lambda(0, i).Style.BackColor = Color.Red
                ind_SelectedLambda = i
                pic_Lambda.Invalidate()
            Else
                grid_Lambda(0, i).Style.BackColor = SystemColors.Control
            End If
        Next
        btn_Lambda_Remove.Enabled = (grid_Lambda.SelectedCells.Count > 0 AndAlso grid_Lambda.SelectedCells(0).RowIndex <> 0 AndAlso grid_Lambda.SelectedCells(0).RowIndex <> grid_Lambda.RowCount - 1)
        lbl_Lambda_NotAvailable.Visible = grid_Lambda.SelectedCells.Count = 0
    End Sub

    ''' <summary>
    ''' Draws only when λ points exist, highlighting ind_SelectedLambda.
    ''' </summary>
    Private Sub pic_Lambda_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Lambda.Paint
        If MyMaterial.nbPointsLambda > 0 Then DrawLambda(MyMaterial, e.Graphics, pic_Lambda.Width, pic_Lambda.Height, ind_SelectedLambda)
    End Sub

    ''' <summary>
    ''' Inserts a λ point at the midpoint of the last two, as btn_CP_Add does, and needs at least
    ''' two points beforehand.
    ''' </summary>
    Private Sub btn_Lambda_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lambda_Add.Click
        MyMaterial.nbPointsLambda += 1
        ReDim Preserve MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1)
        MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 1) = MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 2)
        MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1) = MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 2)
        MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 2) = (MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 3) + MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 1)) / 2
        MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 2) = (MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 3) + MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1)) / 2
        Call Fill_Lambda()
        grid_Lambda(col_Lambda_No.Index, MyMaterial.nbPointsLambda - 2).Selected = True
    End Sub

    ''' <summary>
    ''' Removes the selected inner λ point by shifting later points down and dropping the last
    ''' column.
    ''' </summary>
    Private Sub btn_Lambda_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lambda_Remove.Click
        Dim TMP, i As Integer
        TMP = ind_SelectedLambda
        For i = ind_SelectedLambda To MyMaterial.nbPointsLambda - 2
            MyMaterial.Lambda(0, i) = MyMaterial.Lambda(0, i + 1)
            MyMaterial.Lambda(1, i) = MyMaterial.Lambda(1, i + 1)
        Next
        MyMaterial.nbPointsLambda -= 1
        ReDim Preserve MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1)
        Call Fill_Lambda()
        If grid_Lambda.RowCount > 0 AndAlso TMP <= grid_Lambda.RowCount - 1 Then
            grid_Lambda(col_Lambda_No.Index, TMP).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Same bookkeeping as the other CellBeginEdit handlers, for the λ grid.
    ''' </summary>
    Private Sub grid_Lambda_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_Lambda.CellBeginEdit
        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex
        grid_Lambda(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_Lambda(cCellEdit, rCellEdit).Style.ForeColor = ColorOK
        grid_Lambda(cCellEdit, rCellEdit).Selected = True
    End Sub

    ''' <summary>
    ''' Same temperature and value handling as grid_CP_CellEndEdit, except that the value column is
    ''' scaled by FireConstants.AMPLILAMBDA.
    ''' </summary>
    Private Sub grid_Lambda_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Lambda.CellEndEdit

        Dim NoError, TMPI, TMPI3 As Integer
        Dim TMPV, TMPI2 As Double
        Dim lDefined As Boolean

        Select Case e.ColumnIndex

            Case col_Lambda_Temp.Index          ' "Temperature"

                Call MyMaterial.FindMaxMinLambda()
                NoError = ValideSaisieTextBox(grid_Lambda(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, True, TMPV)

                If NoError <> 0 Then
                    ErrorDataGridView(grid_Lambda(cCellEdit, rCellEdit), NoError, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "T", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                Else

                    lDefined = False
                    For TMPI = 0 To MyMaterial.nbPointsLambda - 1
                        ' Within 1e-6 counts as an existing temperature and is rejected.
                        If TMPI <> rCellEdit AndAlso Math.Abs(MyMaterial.Lambda(0, TMPI) - TMPV) <= 0.000001 Then
                            lDefined = True
                            Exit For
                        End If
                    Next

                    If Not lDefined Then
                        TMPI3 = -1
                        TMPI = rCellEdit
                        TMPI2 = MyMaterial.Lambda(1, TMPI)
                        ' Moving down; later points shift up one slot until the new temperature
                        ' finds its place, carrying the λ value saved in TMPI2.
                        If rCellEdit > 0 AndAlso TMPV < MyMaterial.Lambda(0, rCellEdit - 1) Then
                            For TMPI = rCellEdit - 1 To 0 Step -1
                                If TMPV < MyMaterial.Lambda(0, TMPI) Then
                                    MyMaterial.Lambda(0, TMPI + 1) = MyMaterial.Lambda(0, TMPI)
                                    MyMaterial.Lambda(1, TMPI + 1) = MyMaterial.Lambda(1, TMPI)
                                    TMPI3 = TMPI
                                End If
                            Next
                            MyMaterial.Lambda(0, TMPI3) = TMPV
                            MyMaterial.Lambda(1, TMPI3) = TMPI2
                            Call Fill_Lambda()
                        ElseIf rCellEdit < (MyMaterial.nbPointsLambda - 1) AndAlso TMPV > MyMaterial.Lambda(0, rCellEdit + 1) Then
                            ' Moving up; each smaller point slides down one slot, and TMPI3 ends
                            ' at the last slot whose old temperature was below the new one.
                            For TMPI = rCellEdit To MyMaterial.nbPointsLambda - 1
                                If TMPV > MyMaterial.Lambda(0, TMPI) Then
                                    TMPI3 = TMPI
                                    If TMPI < MyMaterial.nbPointsLambda - 1 Then
                                        MyMaterial.Lambda(0, TMPI) = MyMaterial.Lambda(0, TMPI + 1)
                                        MyMaterial.Lambda(1, TMPI) = MyMaterial.Lambda(1, TMPI + 1)
                                    End If
                                End If
                            Next
                            MyMaterial.Lambda(0, TMPI3) = TMPV
                            MyMaterial.Lambda(1, TMPI3) = TMPI2
                            Call Fill_Lambda()
                        Else
                            MyMaterial.Lambda(0, rCellEdit) = TMPV
                            TMPI3 = rCellEdit
                        End If
                    Else
                        grid_Lambda(cCellEdit, rCellEdit).ErrorText = Mots(Enum_Mots.ErrTExist)
                        grid_Lambda(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    End If

                End If

            Case col_Lambda_Value.Index         ' "Lambda"

                NoError = ValideSaisieTextBox(grid_Lambda(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, False, TMPV)
                If NoError <> 0 Then
                    ErrorDataGridView(grid_Lambda(cCellEdit, rCellEdit), NoError, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "λ", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                Else
                    ' Divides the entry by the display scale, so the stored λ matches what
                    ' Fill_Lambda multiplies back. The cell is redisplayed with three decimals.
                    MyMaterial.Lambda(1, rCellEdit) = TMPV / FireConstants.AMPLILAMBDA
                    grid_Lambda(cCellEdit, rCellEdit).Value = Format$(TMPV, "0.000")
                    pic_Lambda.Invalidate()
                End If

        End Select

        If NoError <> 0 Then
            btn_OK.Enabled = False
        Else
            btn_OK.Enabled = (Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho())
        End If

    End Sub

#End Region

#Region "Gestion du tableau grid_Rho"

    ''' <summary>
    ''' Same rule as Check_grid_CP, for the ρ grid.
    ''' </summary>
    Private Function Check_grid_Rho() As Boolean

        Dim NoError As Boolean = True                   ' Used to check allowing the OK button
        Dim i As Integer

        For i = 0 To grid_Rho.RowCount - 1
            If grid_Rho(col_Rho_Temp.Index, i).ErrorText <> String.Empty OrElse _
               grid_Rho(col_Rho_Value.Index, i).ErrorText <> String.Empty Then
                NoError = False
                Exit For
            End If
        Next

        Return NoError

    End Function

    ''' <summary>
    ''' Same layout as Fill_CP, for the ρ table, with both columns shown as integers.
    ''' </summary>
    Private Sub Fill_Rho()

        grid_Rho.Rows.Clear()
        Dim i As Integer = -1

        For i2 As Integer = 0 To MyMaterial.nbPointsRho - 1
            grid_Rho.Rows.Add()
            i = grid_Rho.Rows.Count - 1
            grid_Rho.Rows(i).Height = HROW
            grid_Rho(col_Rho_No.Index, i).Value = i + 1
            grid_Rho(col_Rho_Temp.Index, i).Value = Format$(MyMaterial.Rho(0, i2), "0")
            grid_Rho(col_Rho_Value.Index, i).Value = Format$(MyMaterial.Rho(1, i2), "0")
        Next

    End Sub

    ''' <summary>
    ''' Same sizing rule, bounded by the ρ Add button.
    ''' </summary>
    Private Sub Update_grid_Rho()
        grid_Rho.Height = Math.Min(Math.Floor((btn_Rho_Add.Location.Y - grid_Rho.Location.Y - grid_Rho.ColumnHeadersHeight) / HROW), grid_Rho.RowCount) * HROW + grid_Rho.ColumnHeadersHeight + 2
    End Sub

    Private Sub grid_Rho_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Rho.RowsAdded
        Call Update_grid_Rho()
    End Sub

    Private Sub grid_Rho_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Rho.RowsRemoved
        Call Update_grid_Rho()
    End Sub

    ''' <summary>
    ''' Same marker, selection index and Remove rule as grid_CP_SelectionChanged, for ρ.
    ''' </summary>
    Private Sub grid_Rho_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid_Rho.SelectionChanged
        Dim i As Integer
        For i = 0 To grid_Rho.RowCount - 1
            If grid_Rho.SelectedCells.Count > 0 AndAlso i = grid_Rho.SelectedCells(0).RowIndex Then
                If grid_Rho.SelectedCells(0).ColumnIndex > 0 Then grid_Rho(0, i).Style.BackColor = Color.Red
                ind_SelectedRho = i
                pic_Rho.Invalidate()
            Else
                grid_Rho(0, i).Style.BackColor = SystemColors.Control
            End If
        Next
        btn_Rho_Remove.Enabled = (grid_Rho.SelectedCells.Count > 0 AndAlso grid_Rho.SelectedCells(0).RowIndex <> 0 AndAlso grid_Rho.SelectedCells(0).RowIndex <> grid_Rho.RowCount - 1)
        lbl_Rho_NotAvailable.Visible = grid_Rho.SelectedCells.Count = 0
    End Sub

    ''' <summary>
    ''' Draws only when ρ points exist, highlighting ind_SelectedRho.
    ''' </summary>
    Private Sub pic_Rho_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Rho.Paint
        If MyMaterial.nbPointsRho > 0 Then DrawRho(MyMaterial, e.Graphics, pic_Rho.Width, pic_Rho.Height, ind_SelectedRho)
    End Sub

    ''' <summary>
    ''' Inserts a ρ point at the midpoint of the last two, as btn_CP_Add does.
    ''' </summary>
    Private Sub btn_Rho_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Rho_Add.Click
        MyMaterial.nbPointsRho += 1
        ReDim Preserve MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1)
        MyMaterial.Rho(0, MyMaterial.nbPointsRho - 1) = MyMaterial.Rho(0, MyMaterial.nbPointsRho - 2)
        MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1) = MyMaterial.Rho(1, MyMaterial.nbPointsRho - 2)
        MyMaterial.Rho(0, MyMaterial.nbPointsRho - 2) = (MyMaterial.Rho(0, MyMaterial.nbPointsRho - 3) + MyMaterial.Rho(0, MyMaterial.nbPointsRho - 1)) / 2
        MyMaterial.Rho(1, MyMaterial.nbPointsRho - 2) = (MyMaterial.Rho(1, MyMaterial.nbPointsRho - 3) + MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1)) / 2
        Call Fill_Rho()
        grid_Rho(col_Rho_No.Index, MyMaterial.nbPointsRho - 2).Selected = True
    End Sub

    ''' <summary>
    ''' Removes the selected inner ρ point by shifting later points down and dropping the last
    ''' column.
    ''' </summary>
    Private Sub btn_Rho_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Rho_Remove.Click
        Dim TMP, i As Integer
        TMP = ind_SelectedRho
        For i = ind_SelectedRho To MyMaterial.nbPointsRho - 2
            MyMaterial.Rho(0, i) = MyMaterial.Rho(0, i + 1)
            MyMaterial.Rho(1, i) = MyMaterial.Rho(1, i + 1)
        Next
        MyMaterial.nbPointsRho -= 1
        ReDim Preserve MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1)
        Call Fill_Rho()
        If grid_Rho.RowCount > 0 AndAlso TMP <= grid_Rho.RowCount - 1 Then
            grid_Rho(col_Rho_No.Index, TMP).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Same bookkeeping as the other CellBeginEdit handlers, for the ρ grid.
    ''' </summary>
    Private Sub grid_Rho_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_Rho.CellBeginEdit
        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex
        grid_Rho(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_Rho(cCellEdit, rCellEdit).Style.ForeColor = ColorOK
        grid_Rho(cCellEdit, rCellEdit).Selected = True
    End Sub

    ''' <summary>
    ''' Same temperature and value handling as grid_CP_CellEndEdit, applied to the ρ table.
    ''' </summary>
    Private Sub grid_Rho_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Rho.CellEndEdit

        Dim NoError, TMPI, TMPI3 As Integer
        Dim TMPV, TMPI2 As Double
        Dim lDefined As Boolean

        Select Case e.ColumnIndex

            Case col_Rho_Temp.Index          ' "Temperature"

                Call MyMaterial.FindMaxMinRho()
                NoError = ValideSaisieTextBox(grid_Rho(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, True, TMPV)

                If NoError <> 0 Then
                    ErrorDataGridView(grid_Rho(cCellEdit, rCellEdit), NoError, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "T", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                Else
                    lDefined = False
                    For TMPI = 0 To MyMaterial.nbPointsRho - 1
                        ' Within 1e-6 counts as an existing temperature and is rejected.
                        If TMPI <> rCellEdit AndAlso Math.Abs(MyMaterial.Rho(0, TMPI) - TMPV) <= 0.000001 Then
                            lDefined = True
                            Exit For
                        End If
                    Next

                    If Not lDefined Then
                        TMPI3 = -1
                        TMPI = rCellEdit
                        TMPI2 = MyMaterial.Rho(1, TMPI)
                        ' Moving down or up repositions the point as in the CP example, keeping
                        ' its ρ value from TMPI2.
                        If rCellEdit > 0 AndAlso TMPV < MyMaterial.Rho(0, rCellEdit - 1) Then
                            For TMPI = rCellEdit - 1 To 0 Step -1
                                If TMPV < MyMaterial.Rho(0, TMPI) Then
                                    MyMaterial.Rho(0, TMPI + 1) = MyMaterial.Rho(0, TMPI)
                                    MyMaterial.Rho(1, TMPI + 1) = MyMaterial.Rho(1, TMPI)
                                    TMPI3 = TMPI
                                End If
                            Next
                            MyMaterial.Rho(0, TMPI3) = TMPV
                            MyMaterial.Rho(1, TMPI3) = TMPI2
                            Call Fill_Rho()
                        ElseIf rCellEdit < (MyMaterial.nbPointsRho - 1) AndAlso TMPV > MyMaterial.Rho(0, rCellEdit + 1) Then
                            For TMPI = rCellEdit To MyMaterial.nbPointsRho - 1
                                If TMPV > MyMaterial.Rho(0, TMPI) Then
                                    TMPI3 = TMPI
                                    If TMPI < MyMaterial.nbPointsRho - 1 Then
                                        MyMaterial.Rho(0, TMPI) = MyMaterial.Rho(0, TMPI + 1)
                                        MyMaterial.Rho(1, TMPI) = MyMaterial.Rho(1, TMPI + 1)
                                    End If
                                End If
                            Next
                            MyMaterial.Rho(0, TMPI3) = TMPV
                            MyMaterial.Rho(1, TMPI3) = TMPI2
                            Call Fill_Rho()
                        Else
                            MyMaterial.Rho(0, rCellEdit) = TMPV
                            TMPI3 = rCellEdit
                        End If
                    Else
                        grid_Rho(cCellEdit, rCellEdit).ErrorText = Mots(Enum_Mots.ErrTExist)
                        grid_Rho(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    End If

                End If

            Case col_Rho_Value.Index         ' "Rho"

                NoError = ValideSaisieTextBox(grid_Rho(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, False, TMPV)
                If NoError <> 0 Then
                    ErrorDataGridView(grid_Rho(cCellEdit, rCellEdit), NoError, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "Rho", Mots(Enum_Mots.ErrValue), Mots(Enum_Mots.ErrNumVal), Mots(Enum_Mots.ErrLimVal), Mots(Enum_Mots.ErrIntVal))
                Else
                    ' Stored as parsed, without scaling, and written back unformatted.
                    MyMaterial.Rho(1, rCellEdit) = TMPV
                    grid_Rho(cCellEdit, rCellEdit).Value = TMPV
                    pic_Rho.Invalidate()
                End If

        End Select

        If NoError <> 0 Then
            btn_OK.Enabled = False
        Else
            btn_OK.Enabled = (Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho())
        End If

    End Sub

#End Region

#Region "Gestion des boutons"

    ''' <summary>
    ''' Decides whether the working copy differs from the shared catalogue. The catalogue counts as
    ''' changed when the number of type keys differs, when any type's list length differs, or when a
    ''' shared material has no IsTheSame match in the working list. Whether an edited material
    ''' counts as a change therefore depends on what IsTheSame compares. When a change is found and
    ''' the user answers Yes, the shared catalogue is rebuilt from the working copy and saved.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' For example, the first Add on an empty catalogue creates three working lists against
        ' zero shared keys, so this alone marks a change.
        Dim HasChanged As Boolean = MyCatalogue.Count <> ProtectionMaterials.Count
        Dim TMP_I As Boolean = True
        Dim Material, MaterialSave As cls_ProtectionMaterial
        Dim TypeM As Enum_FireProtection

        ' When both catalogues have no keys, there are no lists to compare.
        If Not HasChanged AndAlso MyCatalogue.Count > 0 Then
            For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                If MyCatalogue(TypeM).Count <> ProtectionMaterials(TypeM).Count Then
                    HasChanged = True
                    Exit For
                Else
                    ' Check if one material has been been added. If yes, HasChanged is checked as True
                    For Each Material In ProtectionMaterials(TypeM)
                        ' Each shared material counts as missing until a matching working material
                        ' is found.
                        HasChanged = True
                        For Each MaterialSave In MyCatalogue(TypeM)
                            If MaterialSave.IsTheSame(Material) Then
                                HasChanged = False
                                Exit For
                            End If
                        Next
                        If HasChanged Then Exit For
                    Next
                    If HasChanged Then Exit For
                End If
            Next
        End If

        If HasChanged Then

            frm_MsgYesNoCancel.Text = Me.Text
            frm_MsgYesNoCancel.Icon = Me.Icon
            frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = Mots(Enum_Mots.Save)
            ' Only Yes writes back; any other answer leaves the shared catalogue as it was.
            If frm_MsgYesNoCancel.ShowDialog = Windows.Forms.DialogResult.Yes Then

                ' Rebuilt with all three type keys, so DataTransfer and this method can index
                ' every type later.
                ProtectionMaterials.Clear()
                For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                    ProtectionMaterials.Add(TypeM, New List(Of cls_ProtectionMaterial))
                Next

                For TypeM = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                    For Each Material In MyCatalogue(TypeM)
                        ' New objects go into the shared lists, so later edits in this form do not
                        ' reach the saved catalogue without another OK.
                        ProtectionMaterials(TypeM).Add(New cls_ProtectionMaterial(Material))
                    Next
                Next

                ' Writes the rebuilt shared catalogue to storage.
                Call SaveProtectionMaterials()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes without copying anything back, so all edits in MyCatalogue are dropped.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

#End Region

#Region "Load - Show"

    ''' <summary>
    ''' The order matters. DataTransfer fills MyCatalogue, and DefaultWindow creates the type items
    ''' and sizes the grids. GestionLangue then translates those items, and InitialiseWindow fills
    ''' the material grid, whose first-row selection loads that material's tables. lBuild is cleared
    ''' only after all of this, so the grid filling does not trigger type moves.
    ''' </summary>
    Private Sub frm_ProtectionMaterials_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lBuild = True
        Call DataTransfer()
        Call DefaultWindow()
        Call GestionLangue()
        Call InitialiseWindow()
        lBuild = False

    End Sub

#End Region

#End Region

End Class
