''' <summary>
''' Edits a working copy of the protection-material catalogue and writes it back to the shared
''' ProtectionMaterials only when the user confirms. On load, DataTransfer copies every material
''' into MyCatalogue, DefaultWindow sets up the grids, GestionLangue translates the texts, and
''' Fill_Materials lists the materials. Selecting a material row points MyMaterial at that catalogue
''' object and fills the CP, Lambda and Rho grids, each drawn in its picture box. Every edit goes
''' straight into MyMaterial and MyCatalogue; Begin/EndEdit handlers validate each cell and enable
''' OK only while no cell in any grid carries error text. OK compares the copy with the original,
''' asks whether to save, then replaces the global catalogue with fresh copies and saves it.
''' </summary>
Public Class frm_ProtectionMaterials
#Region "Declarations"
    ''' <summary>
    ''' Indexes into Mots; the values must run 0, 1, 2… without gaps because GestionLangue grows
    ''' Mots by one slot per entry in exactly this order.
    ''' </summary>
    Private Enum Enum_Mots As Integer
        Remove = 0
        ErrValue = 1
        ErrNumVal = 2
        ErrLimVal = 3
        ErrName = 4
        ErrNameUsed = 5
        CannotRemove = 6
        ErrIntVal = 7
        ErrTExist = 8
        Material = 9
        ErrInvalidName = 10
        Save = 11
        MaterialExist = 12
    End Enum

    ' Tableau de contrôles linéaires = aucun
    Private MyCatalogue As New Dictionary(Of Enum_FireProtection, List(Of cls_GenericMaterial))
    ''' <summary>
    ''' MyMaterial is the material whose curves are shown. It is assigned a reference to an object
    ''' inside MyCatalogue, so every curve, name or thickness edit changes the catalogue entry
    ''' directly; the New object only stands until a row is selected.
    ''' </summary>
    Private MyMaterial As New cls_GenericMaterial

    Const chr_Lambda As Char = "λ"c
    Const chr_Rho As Char = "ρ"c
    ''' <summary>
    ''' Pixel height given to every row in all four grids; the Update_grid_* methods use it to size
    ''' each grid to a whole number of rows.
    ''' </summary>
    Const HROW As Integer = 21
    Const NBROWSMAX As Short = 3
    ' Mots-clés
    Private Mots() As String
    ' Numéro de la ligne sélectionnée
    Private ind_SelectedMaterial As Integer
    Private ind_SelectedCP As Integer
    Private ind_SelectedLambda As Integer
    Private ind_SelectedRho As Integer

    ''' <summary>
    ''' Row and column of the cell being edited, shared by all four grids. Each CellBeginEdit sets
    ''' them and the matching CellEndEdit reads them instead of its own event arguments, which works
    ''' because only one cell can be edited at a time.
    ''' </summary>
    Private rCellEdit As Integer
    Private cCellEdit As Integer
    ' Construction de la fenêtre
    Private lBuild As Boolean = True
#End Region

#Region "Default window"
    ''' <summary>
    ''' Sets the English defaults that GestionLangue later overwrites, so it must run first:
    ''' GestionLangue replaces combo items by index and would fail on an empty list.
    ''' </summary>
    Private Sub DefaultWindow()
        ' This procedure is for given a default layout of the window

        ' Types of materials
        col_Materials_Type.Items.Clear()
        ' Item order must follow Enum_FireProtection, because the code converts between item index
        ' and type with CInt and CType (item 0 is Contour, item 2 is Paint).
        col_Materials_Type.Items.Add("Contour encasement")
        col_Materials_Type.Items.Add("Hollow encasement")
        col_Materials_Type.Items.Add("Intumescent paint")

        ' CP
        grp_CP.Text = "CP"
        col_CP_Temp.HeaderText = "T (°C)"
        col_CP_Value.HeaderText = "CP"

        ' Lambda
        grp_Lambda.Text = chr_Lambda
        col_Lambda_Temp.HeaderText = "T (°C)"
        ' Lambda values are shown scaled by FireConstants.AMPLILAMBDA (see Fill_Lambda), hence the
        ' prefixed header.
        col_Lambda_Value.HeaderText = "1000 " & chr_Lambda

        ' Rho
        grp_Rho.Text = chr_Rho
        col_Rho_Temp.HeaderText = "T (°C)"
        col_Rho_Value.HeaderText = chr_Rho

        ' Labels de non-disponibilité de graphique
        lbl_CP_NotAvailable.Visible = True
        lbl_Lambda_NotAvailable.Visible = True
        lbl_Rho_NotAvailable.Visible = True

        ' Sizes of the grids
        Update_grid_Materials()
        Update_grid_CP()
        Update_grid_Lambda()
        Update_grid_Rho()

        ' -1 means no material is loaded yet, so the first SelectionChanged always fills the curve
        ' grids.
        ind_SelectedMaterial = -1
    End Sub
#End Region

#Region "Data transfer for avoid modification of original data"
    ''' <summary>
    ''' Gives the dialog its own copies so that edits, additions and removals touch only MyCatalogue
    ''' until OK; Cancel just discards them.
    ''' </summary>
    Private Sub DataTransfer()
        ' Copy of materials database in MyCatalogue in order to avoid any modification of the original database

        MyCatalogue.Clear()
        ' With an empty global catalogue MyCatalogue gets no keys at all; later code tests
        ' MyCatalogue.Count before walking the types.
        If ProtectionMaterials.Count > 0 Then
            For TMP As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                MyCatalogue.Add(TMP, New List(Of cls_GenericMaterial))
                For Each Material As cls_GenericMaterial In ProtectionMaterials.Item(TMP)
                    ' The copy constructor is used per material, so the lists and their objects in
                    ' MyCatalogue are separate from those in ProtectionMaterials.
                    MyCatalogue(TMP).Add(New cls_GenericMaterial(Material))
                Next
            Next
        End If

    End Sub
#End Region

#Region "Language"
    ' Gestion de la langue
    Private Sub GestionLangue()

        ' Initialisation du tableau des mots-clés
        Dim dct_Words As Dictionary(Of String, String)
        Dim MyLines As cls_LinesOfFile

        ' irs is the highest index so far; each step grows Mots by one with ReDim Preserve, ending
        ' with 13 entries (0 to 12), each holding an English default.
        Dim irs As Integer = -1
        ' Remove
        irs += 1
        ' The first ReDim has no Preserve because the array is being created here.
        ReDim Mots(irs)
        Mots(CInt(Enum_Mots.Remove)) = "Do you really want to remove ?"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrValue)) = "Enter a value"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrNumVal)) = "Enter a numerical value"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrLimVal)) = "Value out of limits"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrName)) = "Enter a name"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrNameUsed)) = "This name is actually used for another material"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.CannotRemove)) = "This material cannot be removed"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrIntVal)) = "Enter an integer number"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrTExist)) = "This temperature exists already"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.Material)) = "Material"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.ErrInvalidName)) = "Invalid name"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.Save)) = "The materials database has been modified. Do you want to save it ?"
        irs += 1
        ReDim Preserve Mots(irs)
        Mots(CInt(Enum_Mots.MaterialExist)) = "This material exists already"

        ' Lecture dans le fichier
        dct_Words = New Dictionary(Of String, String)
        ' Reads the key/value block under this section header of the language file into dct_Words.
        MyLines = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMPROTECTIONMATERIALS")
        MyLines.CreationBloc(dct_Words)
        Try
            ' Titre de la fenêtre
            Me.Text = CStr(dct_Words("TITLE"))

            btn_OK.Text = CStr(dct_Words("BTNOK"))
            btn_Cancel.Text = CStr(dct_Words("BTNCANCEL"))

            ' Materials
            grp_Materials.Text = CStr(dct_Words("GRPMATERIALS"))
            col_Materials_No.HeaderText = CStr(dct_Words("NO"))
            col_Materials_Name.HeaderText = CStr(dct_Words("NAME"))
            col_Materials_Type.HeaderText = CStr(dct_Words("TYPE"))
            col_Materials_ThicknessMin.HeaderText = CStr(dct_Words("THICKNESS")) & " (mm)"
            btn_Materials_Add.Text = CStr(dct_Words("ADD"))
            btn_Materials_Remove.Text = CStr(dct_Words("REMOVE"))

            ' Cells of the type column store this text, and the type is found again by comparing
            ' cell text with these items, so the translation must happen before Fill_Materials
            ' writes any cell.
            col_Materials_Type.Items(0) = CStr(dct_Words("CONTOUR"))
            col_Materials_Type.Items(1) = CStr(dct_Words("HOLLOW"))
            col_Materials_Type.Items(2) = CStr(dct_Words("PAINT"))

            ' CP
            col_CP_No.HeaderText = CStr(dct_Words("NO"))
            btn_CP_Add.Text = CStr(dct_Words("ADD"))
            btn_CP_Remove.Text = CStr(dct_Words("REMOVE"))
            lbl_CP_NotAvailable.Text = CStr(dct_Words("NOTAVAILABLE"))

            ' Lambda
            col_Lambda_No.HeaderText = CStr(dct_Words("NO"))
            btn_Lambda_Add.Text = CStr(dct_Words("ADD"))
            btn_Lambda_Remove.Text = CStr(dct_Words("REMOVE"))
            lbl_Lambda_NotAvailable.Text = CStr(dct_Words("NOTAVAILABLE"))

            ' Rho
            col_Rho_No.HeaderText = CStr(dct_Words("NO"))
            btn_Rho_Add.Text = CStr(dct_Words("ADD"))
            btn_Rho_Remove.Text = CStr(dct_Words("REMOVE"))
            lbl_Rho_NotAvailable.Text = CStr(dct_Words("NOTAVAILABLE"))

            ' Message d'effacement
            Mots(CInt(Enum_Mots.Remove)) = CStr(dct_Words("MSGREMOVE"))
            Mots(CInt(Enum_Mots.ErrName)) = CStr(dct_Words("ERRNAME"))
            Mots(CInt(Enum_Mots.ErrNameUsed)) = CStr(dct_Words("ERRNAMEUSED"))
            Mots(CInt(Enum_Mots.CannotRemove)) = CStr(dct_Words("MSGCANNOTREMOVE"))
            Mots(CInt(Enum_Mots.ErrTExist)) = CStr(dct_Words("ERRTEXIST"))
            Mots(CInt(Enum_Mots.Material)) = CStr(dct_Words("MATERIAL"))
            Mots(CInt(Enum_Mots.ErrInvalidName)) = CStr(dct_Words("ERRINVALIDNAME"))
            Mots(CInt(Enum_Mots.Save)) = CStr(dct_Words("MSGSAVE"))
            Mots(CInt(Enum_Mots.MaterialExist)) = CStr(dct_Words("MATERIALEXIST"))

            grp_CP.Text = CStr(dct_Words("CP"))

        Catch ex As Exception
            ' Any missing key throws when read from the dictionary; entries already assigned keep
            ' their translation and the rest keep the English defaults, after this single message.
            MsgBox("Error in reading language file " & A3C.FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            dct_Words.Clear()
        End Try

        ' Initialisation de la classe de lecture
        MyLines = New cls_LinesOfFile(A3C.FileMEMBER.Langue, "#MESSAGEERREURS")
        ' The same dictionary, cleared in Finally, is reused for the shared error-message block;
        ' failures there are ignored silently and the defaults remain.
        MyLines.CreationBloc(dct_Words)
        ' Lecture dans le fichier
        Try
            ' Valeur non valide
            Mots(CInt(Enum_Mots.ErrValue)) = CStr(dct_Words("ERRVALEUR"))

            ' Value must be a number
            Mots(CInt(Enum_Mots.ErrNumVal)) = CStr(dct_Words("ERRVALNUM"))

            ' Value must be between...
            Mots(CInt(Enum_Mots.ErrLimVal)) = CStr(dct_Words("ERRVALHLIM"))

            ' Value must be an integer number
            Mots(CInt(Enum_Mots.ErrIntVal)) = CStr(dct_Words("ERRVALINT"))

        Catch ex As Exception

        Finally
            ' Effacement du dictionnaire
            dct_Words.Clear()
        End Try
    End Sub

    Private Sub InitialiseWindow()

        Fill_Materials()

    End Sub

    ''' <summary>
    ''' Order matters: copy data, set defaults, translate, then fill the grid, so that type cells
    ''' hold translated text matching the combo items.
    ''' </summary>
    Private Sub frm_ProtectionMaterials_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' While lBuild is True, grid_Materials_CellValueChanged ignores changes, so filling the
        ' grid does not run the type-change logic.
        lBuild = True

        DataTransfer()

        ' Layout
        DefaultWindow()

        ' Language
        GestionLangue()

        ' Initialisation de la fenêtre
        InitialiseWindow()

        ' From here on, changes to a type cell are treated as user edits that move a material
        ' between types.
        lBuild = False
    End Sub
#End Region

#Region "Check grid Materials"
    ''' <summary>
    ''' Returns False as soon as a name or thickness cell has error text; an empty grid returns
    ''' True.
    ''' </summary>
    Private Function Check_grid_Materials() As Boolean
        Dim rVerif As Boolean = True

        For ind As Integer = 0 To grid_Materials.RowCount - 1
            If grid_Materials.Item(col_Materials_Name.Index, ind).ErrorText <> String.Empty OrElse grid_Materials.Item(col_Materials_ThicknessMin.Index, ind).ErrorText <> String.Empty Then
                ' Erreur de saisie de valeur
                rVerif = False
                Exit For
            End If
        Next

        Check_grid_Materials = rVerif
    End Function
#End Region

#Region "Grid Materials - General"
    ''' <summary>
    ''' Lists the materials type by type in enum order and, within a type, in list order, numbering
    ''' rows from 1.
    ''' </summary>
    Private Sub Fill_Materials()
        ' Remplissage de la grille

        grid_Materials.Rows.Clear()

        Dim ind As Integer = -1
        If MyCatalogue.Count > 0 Then
            For TMP As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                If MyCatalogue(TMP).Count > 0 Then
                    For Each MyMaterial As cls_GenericMaterial In MyCatalogue.Item(TMP)
                        grid_Materials.Rows.Add()
                        ind += 1
                        grid_Materials.Rows(ind).Height = HROW
                        ' ind counts rows across all types, so numbering continues from one type
                        ' to the next.
                        grid_Materials.Item(col_Materials_No.Index, ind).Value = ind + 1
                        grid_Materials.Item(col_Materials_Name.Index, ind).Value = MyMaterial.Name
                        grid_Materials.Item(col_Materials_Type.Index, ind).Value = col_Materials_Type.Items.Item(CInt(TMP))
                        ' ThicknessMin is held in metres (see CellEndEdit) and shown multiplied by
                        ' kLengthUnits(2) with two decimals.
                        grid_Materials.Item(col_Materials_ThicknessMin.Index, ind).Value = Format(MyMaterial.ThicknessMin * kLengthUnits(2), "0.00")
                        ' The hidden TMP column keeps the enum value, which CellValueChanged reads
                        ' as the type before a change.
                        grid_Materials.Item(col_Materials_TMP.Index, ind).Value = TMP
                    Next
                End If
            Next
            ' Deselect All Cells 
            grid_Materials.ClearSelection()
            ' Selection of the 1st cell
            If grid_Materials.RowCount > 0 Then
                ' Selecting a cell loads the first material's curves through SelectionChanged,
                ' called here as Mono does not raise it for a cell selected from code.
                grid_Materials.Item(0, 0).Selected = True
                grid_Materials_SelectionChanged(grid_Materials, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A material counts as used only by members whose Fire.lCalculation is set, compared with
    ''' IsTheSame; a used material cannot be removed or have its curves edited here.
    ''' </summary>
    Private Function MaterialIsUsing(ByVal MaterialToBeVerified As cls_GenericMaterial) As Boolean
        ' This function verifies if MaterialToBeVerified is actually used in members (cf. Mod_Declarations.tabMembers)

        ' Return value
        Dim rVerif As Boolean = False

        For ind As Integer = 0 To tabMembers.Count - 1
            If tabMembers(ind).Fire.lCalculation Then
                If tabMembers(ind).Fire.GenericMaterial.IsTheSame(MaterialToBeVerified) Then
                    ' The material is actually used
                    rVerif = True
                    Exit For
                End If
            End If
        Next

        MaterialIsUsing = rVerif
    End Function

    ''' <summary>
    ''' Highlights the selected row, loads its material into MyMaterial and the three curve grids
    ''' when the row changed, then enables the editing buttons only for a selected material not used
    ''' by any member.
    ''' </summary>
    Private Sub grid_Materials_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Materials.SelectionChanged


        For ligne As Integer = 0 To grid_Materials.RowCount - 1
            If grid_Materials.SelectedCells.Count > 0 AndAlso ligne = grid_Materials.SelectedCells.Item(0).RowIndex Then

                ' Pour que chaque cellule de la même ligne que celle sélectionnée soit coloriée dans le livre
                If grid_Materials.SelectedCells.Item(0).ColumnIndex > 0 Then grid_Materials.Item(0, ligne).Style.BackColor = Color.Red

                ' Contour encasement or hollow encasement or paint ?
                For TMP As Integer = 0 To 2
                    ' The row's type is recovered by matching the cell text against the combo
                    ' items; its index is also the Enum_FireProtection value.
                    If col_Materials_Type.Items(TMP) = grid_Materials.Item(col_Materials_Type.Index, ligne).Value Then
                        ' Reloading is skipped when the same row stays selected, so edits in
                        ' progress in the curve grids are not redrawn from scratch.
                        If ligne <> ind_SelectedMaterial Then
                            For Each Material As cls_GenericMaterial In MyCatalogue(CType(TMP, Enum_FireProtection))
                                If grid_Materials.Item(col_Materials_Name.Index, ligne).Value = Material.Name Then
                                    ' The material is found by name within its type list;
                                    ' CellEndEdit keeps names unique across the grid, so the first
                                    ' match is the right one.
                                    MyMaterial = Material
                                    Fill_CP()
                                    Fill_Lambda()
                                    Fill_Rho()
                                    Exit For
                                End If
                            Next
                            ' Enregistrement de la ligne sélectionnée
                            ind_SelectedMaterial = ligne
                        End If
                        Exit For
                    End If
                Next

            Else
                ' Pour que la ligne repasse dans la couleur par défaut
                grid_Materials.Item(0, ligne).Style.BackColor = SystemColors.Control
            End If
        Next

        ' Bool is True only with a selected cell and a material not used by any calculated member;
        ' the curve Remove buttons also follow each curve grid's rule on first and last points.
        Dim Bool As Boolean = grid_Materials.SelectedCells.Count > 0 AndAlso Not MaterialIsUsing(MyMaterial)

        btn_Materials_Remove.Enabled = Bool
        btn_CP_Add.Enabled = Bool
        btn_CP_Remove.Enabled = Bool AndAlso grid_CP.SelectedCells.Count > 0 AndAlso grid_CP.SelectedCells.Item(0).RowIndex <> 0 AndAlso grid_CP.SelectedCells.Item(0).RowIndex <> grid_CP.RowCount - 1
        btn_Lambda_Add.Enabled = Bool
        btn_Lambda_Remove.Enabled = Bool AndAlso grid_Lambda.SelectedCells.Count > 0 AndAlso grid_Lambda.SelectedCells.Item(0).RowIndex <> 0 AndAlso grid_Lambda.SelectedCells.Item(0).RowIndex <> grid_Lambda.RowCount - 1
        btn_Rho_Add.Enabled = Bool
        btn_Rho_Remove.Enabled = Bool AndAlso grid_Rho.SelectedCells.Count > 0 AndAlso grid_Rho.SelectedCells.Item(0).RowIndex <> 0 AndAlso grid_Rho.SelectedCells.Item(0).RowIndex <> grid_Rho.RowCount - 1

        ' With no selection the curve grids are emptied and ind_SelectedMaterial reset, so the
        ' next selection reloads even the same row.
        If grid_Materials.SelectedCells.Count = 0 Then
            grid_CP.Rows.Clear()
            grid_Lambda.Rows.Clear()
            grid_Rho.Rows.Clear()
            ind_SelectedMaterial = -1
        End If

        ' Each label overlays its picture box at the same place, hiding the plot when no material
        ' is selected or its curve has no points.
        lbl_CP_NotAvailable.Visible = grid_Materials.SelectedCells.Count = 0 OrElse grid_CP.RowCount = 0
        lbl_Lambda_NotAvailable.Visible = grid_Materials.SelectedCells.Count = 0 OrElse grid_Lambda.RowCount = 0
        lbl_Rho_NotAvailable.Visible = grid_Materials.SelectedCells.Count = 0 OrElse grid_Rho.RowCount = 0

    End Sub

    ''' <summary>
    ''' Shrinks the grid to its rows, capped by the space above the Add button.
    ''' </summary>
    Private Sub Update_grid_Materials()
        ' Example with a 24-pixel header: (112 - 20 - 24) / 21 floors to 3 rows, so 5 rows give 3
        ' * 21 + 24 + 2 = 89 pixels with a scroll bar, and 1 row gives 47.
        grid_Materials.Height = CInt(Math.Min(Math.Floor((btn_Materials_Add.Location.Y - grid_Materials.Location.Y - grid_Materials.ColumnHeadersHeight) / HROW), grid_Materials.RowCount) * HROW + grid_Materials.ColumnHeadersHeight + 2)
    End Sub

    Private Sub grid_Materials_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Materials.RowsAdded
        Update_grid_Materials()
    End Sub

    Private Sub grid_Materials_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Materials.RowsRemoved
        Update_grid_Materials()
    End Sub
#End Region

#Region "Grid Materials - Button Add"
    ''' <summary>
    ''' Creates a Contour material named with the localised word for "Material" plus one more than
    ''' the largest positive integer suffix found in any type, so names like Material2, Material7
    ''' and Board give Material8, and none gives Material1.
    ''' </summary>
    Private Sub btn_Materials_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Materials_Add.Click

        ' Name of the new material
        Dim MaterialName As String = String.Empty
        Dim Nb_i As Integer
        Dim Nb_Row As Integer
        ' Maximum number
        Dim Indice As Integer = 0
        ' All protection materials
        If MyCatalogue.Count > 0 Then
            For TMP As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                ' Verification for each material
                If MyCatalogue(TMP).Count > 0 Then
                    For Each Material As cls_GenericMaterial In MyCatalogue(TMP)
                        ' Material Name
                        MaterialName = Material.Name
                        ' Only names containing the word are candidates; the next line then drops
                        ' that many characters from the start of the name.
                        If MaterialName.IndexOf(Mots(CInt(Enum_Mots.Material))) > -1 Then
                            ' Example: "Material3" leaves "3".
                            MaterialName = MaterialName.Remove(0, Mots(CInt(Enum_Mots.Material)).Length)
                            ' The Format check accepts only plain integer text, so "3.5" or "03"
                            ' do not count as suffixes.
                            If IsNumeric(MaterialName) AndAlso MaterialName = Format(CDbl(MaterialName), "0") AndAlso CInt(MaterialName) > 0 Then
                                If Indice < CInt(MaterialName) Then
                                    ' Value of this suffix
                                    Indice = CInt(MaterialName)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' Name of the new material
        MaterialName = Mots(CInt(Enum_Mots.Material)) & (Indice + 1)

        ' Creation of a new material
        If MyCatalogue.Count = 0 Then
            For TMP As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                MyCatalogue.Add(TMP, New List(Of cls_GenericMaterial))
            Next
        End If
        MyCatalogue(Enum_FireProtection.Contour).Add(New cls_GenericMaterial)
        ' Number of the last element
        Nb_i = MyCatalogue.Item(Enum_FireProtection.Contour).Count - 1
        ' Initialisation of this element
        MyCatalogue.Item(Enum_FireProtection.Contour)(Nb_i).Name = MaterialName
        ' Initialise sets the new material's starting data; its thickness is read back from it
        ' just below for display.
        MyCatalogue.Item(Enum_FireProtection.Contour)(Nb_i).Initialise()

        ' Ajout d'une ligne à grid_Materials
        grid_Materials.Rows.Add()
        ' Seizure's line index
        Nb_Row = grid_Materials.RowCount - 1
        ' Height of the line
        grid_Materials.Rows(Nb_Row).Height = HROW
        ' Data
        grid_Materials.Item(col_Materials_No.Index, Nb_Row).Value = Nb_Row + 1
        grid_Materials.Item(col_Materials_Name.Index, Nb_Row).Value = MaterialName
        grid_Materials.Item(col_Materials_Type.Index, Nb_Row).Value = col_Materials_Type.Items.Item(0)
        grid_Materials.Item(col_Materials_ThicknessMin.Index, Nb_Row).Value = Format(MyCatalogue.Item(Enum_FireProtection.Contour)(Nb_i).ThicknessMin * kLengthUnits(2), "0.00")

        ' Selecting the new row loads the new material into MyMaterial and its curve grids
        ' through SelectionChanged (called, as Mono does not raise it for a selection from code
        ' and keeps the former cell selected).
        grid_Materials.ClearSelection()
        grid_Materials.Item(col_Materials_No.Index, Nb_Row).Selected = True
        grid_Materials_SelectionChanged(grid_Materials, EventArgs.Empty)

    End Sub
#End Region

#Region "Grid Materials - Button Remove"
    ''' <summary>
    ''' Removes the selected material from its type list and from the grid. The button is only
    ''' enabled with a selected material not used by any member, which the first line relies on.
    ''' </summary>
    Private Sub btn_Materials_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Materials_Remove.Click

        ' Assumes a selected cell; SelectionChanged disables this button when there is none.
        Dim i As Integer = grid_Materials.SelectedCells.Item(0).RowIndex

        ' Remove of the selected materials in order to retrieve the same index as grid lines
        For TMP As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
            ' The type is found by matching the row's combo text, as in SelectionChanged.
            If col_Materials_Type.Items.Item(CInt(TMP)) = grid_Materials.Item(col_Materials_Type.Index, i).Value Then
                ' Searching name of the material
                For MyMaterial As Integer = 0 To MyCatalogue(TMP).Count - 1
                    ' Inside this loop MyMaterial is a local integer index that hides the field of
                    ' the same name.
                    If MyCatalogue.Item(TMP).Item(MyMaterial).Name = grid_Materials.Item(col_Materials_Name.Index, i).Value Then
                        ' Remove of the material
                        MyCatalogue.Item(TMP).RemoveAt(MyMaterial)
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next

        ' The row that takes this slot must have its own material loaded.
        ind_SelectedMaterial = -1

        ' Removing of the ligne
        grid_Materials.Rows.RemoveAt(i)
        ' Update of all numbers
        For j As Integer = i To grid_Materials.RowCount - 1
            ' Rows after the removed one move up, so their numbers are rewritten from i onward.
            grid_Materials.Item(col_Materials_No.Index, j).Value = j + 1
        Next
        ' Selection of the deleting line if it exists
        grid_Materials.ClearSelection()
        If grid_Materials.RowCount > 0 AndAlso i <= grid_Materials.RowCount - 1 Then grid_Materials.Item(col_Materials_No.Index, i).Selected = True
        grid_Materials_SelectionChanged(grid_Materials, EventArgs.Empty)

    End Sub
#End Region

#Region "Grid Materials - Change value"
    ''' <summary>
    ''' Starts an edit cleanly by clearing any previous error on the cell and remembering its
    ''' position for CellEndEdit.
    ''' </summary>
    Private Sub grid_Materials_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_Materials.CellBeginEdit

        ' Stored in the fields shared by all grids; CellEndEdit reads these rather than its own
        ' arguments.
        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex

        ' Clearing the error here lets Check_grid_Materials pass again once the new value
        ' validates.
        grid_Materials.Item(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_Materials.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorOK

        ' Donne le focus à la cellule suivante pour ne pas avoir à descendre explicitement d'une ligne
        grid_Materials.Item(cCellEdit, rCellEdit).Selected = True

    End Sub

    ''' <summary>
    ''' Validates a name or thickness entry, stores it in MyMaterial (the material of the selected
    ''' row), and recomputes whether OK may be enabled.
    ''' </summary>
    Private Sub grid_Materials_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Materials.CellEndEdit

        ' Return value of test
        Dim rVerifSaisie As Integer
        ' Value entered
        Dim Valeur As Double

        Select Case e.ColumnIndex
            Case col_Materials_Name.Index
                ' An empty name marks the cell in error and leaves MyMaterial.Name unchanged.
                If grid_Materials.Item(cCellEdit, rCellEdit).Value.ToString = String.Empty Then
                    grid_Materials.Item(cCellEdit, rCellEdit).ErrorText = Mots(CInt(Enum_Mots.ErrName))
                    grid_Materials.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    rVerifSaisie = -1
                Else
                    ' Verification if name exists already
                    Dim lUsed As Boolean = False
                    Dim Nb_i As Integer = -1
                    ' Names must be unique across all types, because rows are matched to materials
                    ' by name within their type list.
                    For i As Integer = 0 To grid_Materials.RowCount - 1
                        If i <> rCellEdit AndAlso grid_Materials.Item(cCellEdit, i).Value = grid_Materials.Item(cCellEdit, rCellEdit).Value Then
                            lUsed = True
                            Exit For
                        End If
                    Next
                    If lUsed = True Then
                        grid_Materials.Item(cCellEdit, rCellEdit).ErrorText = Mots(CInt(Enum_Mots.ErrNameUsed))
                        grid_Materials.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                        rVerifSaisie = -1

                        Exit Select
                    End If

                    ' Seizure entered
                    MyMaterial.Name = grid_Materials.Item(cCellEdit, rCellEdit).Value.ToString
                    ' The name was accepted; reaching here with rVerifSaisie = 0 lets OK be
                    ' re-enabled if no other cell has an error.
                    rVerifSaisie = 0

                End If

            Case col_Materials_ThicknessMin.Index

                ' A non-zero result means the text failed validation; Valeur receives the parsed
                ' number when it returns 0.
                rVerifSaisie = ValideSaisieTextBox(grid_Materials.Item(cCellEdit, rCellEdit).Value.ToString, True, False, 0, False, False, -1, False, Valeur)

                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_Materials.Item(cCellEdit, rCellEdit), rVerifSaisie, True, False, 0, False, False, -1, Enum_TypeOfVariable.None, "e_min", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))

                    btn_OK.Enabled = False
                Else
                    ' Thickness min is in m
                    MyMaterial.ThicknessMin = Valeur / kLengthUnits(2)

                    ' Example: "12.5" is stored as 12.5 / kLengthUnits(2) and shown back as
                    ' "12.50".
                    grid_Materials.Item(cCellEdit, rCellEdit).Value = Format(Valeur, "0.00")
                End If

        End Select
        ' OK is enabled only when this edit passed and no error text remains in any grid; the
        ' curve grids hold only the selected material, so only its curve errors are counted.
        If rVerifSaisie <> 0 Then btn_OK.Enabled = False Else btn_OK.Enabled = Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho()

    End Sub


    ''' <summary>
    ''' When a type cell changes, moves the material from its former type list to the new one,
    ''' unless an equal material already exists in the new list.
    ''' </summary>
    Private Sub grid_Materials_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Materials.CellValueChanged

        ' Ignores the changes made while the form is being filled.
        If lBuild Then Exit Sub

        If e.ColumnIndex = col_Materials_Type.Index Then
            Dim ligne As Integer = e.RowIndex
            ' The type before the change comes from the hidden TMP column, because the visible
            ' cell already holds the new text.
            Dim TypeMatPrec As Enum_FireProtection = CType(CInt(grid_Materials.Item(col_Materials_TMP.Index, ligne).Value), Enum_FireProtection)
            Dim TypeMatNow As Enum_FireProtection
            For j As Integer = 0 To 2
                If grid_Materials.Item(e.ColumnIndex, ligne).Value = col_Materials_Type.Items(j) Then
                    TypeMatNow = CType(j, Enum_FireProtection)
                    Exit For
                End If
            Next
            ' An unchanged type needs no move; this also makes the revert below harmless when it
            ' fires this handler again.
            If TypeMatPrec <> TypeMatNow Then
                ' The row's own material is taken, found by name in its former list: under Mono the
                ' first edit of a type cell moves the selection to row 0 and loads that row's
                ' material. The next selection reloads its row.
                For Each MyMat As cls_GenericMaterial In MyCatalogue(TypeMatPrec)
                    If MyMat.Name = grid_Materials.Item(col_Materials_Name.Index, ligne).Value Then MyMaterial = MyMat
                Next
                ind_SelectedMaterial = -1

                ' Verification if material exists in this category of protection materials
                Dim lCopy As Boolean = False

                ' Equality is decided by IsTheSame against the row's material.
                For Each MyMat As cls_GenericMaterial In MyCatalogue(TypeMatNow)
                    If MyMat.IsTheSame(MyMaterial) Then
                        lCopy = True
                        Exit For
                    End If
                Next
                If Not lCopy Then
                    ' The material itself is added to the new list and removed from the old one
                    ' by matching IsTheSame, so MyMaterial stays the catalogue entry.
                    MyCatalogue(TypeMatNow).Add(MyMaterial)
                    For j As Integer = 0 To MyCatalogue(TypeMatPrec).Count - 1
                        If MyCatalogue(TypeMatPrec)(j).IsTheSame(MyMaterial) Then
                            MyCatalogue(TypeMatPrec).RemoveAt(j)
                            Exit For
                        End If
                    Next
                    grid_Materials.Item(col_Materials_TMP.Index, ligne).Value = TypeMatNow
                Else
                    ' The duplicate is refused and the cell is set back to the former type's text,
                    ' which fires this handler again with equal types.
                    MsgBox(Mots(CInt(Enum_Mots.MaterialExist)), MsgBoxStyle.Critical, Me.Text)

                    ' Return to the precedent value
                    grid_Materials.Item(e.ColumnIndex, ligne).Value = col_Materials_Type.Items(CInt(TypeMatPrec))
                End If
            End If

        End If

    End Sub
#End Region

#Region "Check grid CP"
    ''' <summary>
    ''' Returns False as soon as a temperature or CP cell has error text; an empty grid returns
    ''' True.
    ''' </summary>
    Private Function Check_grid_CP() As Boolean
        Dim rVerif As Boolean = True

        For ind As Integer = 0 To grid_CP.RowCount - 1
            If grid_CP.Item(col_CP_Temp.Index, ind).ErrorText <> String.Empty OrElse grid_CP.Item(col_CP_Value.Index, ind).ErrorText <> String.Empty Then
                ' Erreur de saisie de valeur
                rVerif = False
                Exit For
            End If
        Next

        Check_grid_CP = rVerif
    End Function
#End Region

#Region "Grid CP - General"
    ''' <summary>
    ''' Fills the grid from MyMaterial.CP, a 2 x n array whose row 0 holds temperatures and row 1
    ''' values, one grid row per point.
    ''' </summary>
    Private Sub Fill_CP()
        ' Remplissage de la grille

        grid_CP.Rows.Clear()

        Dim ind As Integer = -1
        For i As Integer = 0 To MyMaterial.nbPointsCP - 1
            grid_CP.Rows.Add()
            grid_CP.Rows(i).Height = HROW
            grid_CP.Item(col_CP_No.Index, i).Value = i + 1
            ' Both columns are shown rounded to whole numbers, while the array keeps full
            ' precision.
            grid_CP.Item(col_CP_Temp.Index, i).Value = Format(MyMaterial.CP(0, i), "0")
            grid_CP.Item(col_CP_Value.Index, i).Value = Format(MyMaterial.CP(1, i), "0")
        Next
    End Sub

    ''' <summary>
    ''' Same sizing rule as Update_grid_Materials, bounded by the CP Add button.
    ''' </summary>
    Private Sub Update_grid_CP()
        grid_CP.Height = CInt(Math.Min(Math.Floor((btn_CP_Add.Location.Y - grid_CP.Location.Y - grid_CP.ColumnHeadersHeight) / HROW), grid_CP.RowCount) * HROW + grid_CP.ColumnHeadersHeight + 2)
    End Sub

    Private Sub grid_CP_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_CP.RowsAdded
        Update_grid_CP()
    End Sub


    Private Sub grid_CP_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_CP.RowsRemoved
        Update_grid_CP()
    End Sub
#End Region

#Region "Grid CP - Selection changed"
    ''' <summary>
    ''' Highlights the selected row, records it as the point to highlight on the plot, and redraws
    ''' the plot.
    ''' </summary>
    Private Sub grid_CP_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_CP.SelectionChanged

        For ligne As Integer = 0 To grid_CP.RowCount - 1
            If grid_CP.SelectedCells.Count > 0 AndAlso ligne = grid_CP.SelectedCells.Item(0).RowIndex Then

                ' Pour que chaque cellule de la même ligne que celle sélectionnée soit coloriée dans le livre
                If grid_CP.SelectedCells.Item(0).ColumnIndex > 0 Then grid_CP.Item(0, ligne).Style.BackColor = Color.Red

                ' Enregistrement de la ligne sélectionnée
                ind_SelectedCP = ligne

                ' Redessine le graphe
                pic_CP.Invalidate()
            Else
                ' Pour que la ligne repasse dans la couleur par défaut
                grid_CP.Item(0, ligne).Style.BackColor = SystemColors.Control
            End If
        Next

        ' The first and last points cannot be removed, so the temperature range of the curve is
        ' kept; with only two points nothing can be removed.
        btn_CP_Remove.Enabled = grid_CP.SelectedCells.Count > 0 AndAlso grid_CP.SelectedCells.Item(0).RowIndex <> 0 AndAlso grid_CP.SelectedCells.Item(0).RowIndex <> grid_CP.RowCount - 1
        ' The plot is hidden whenever no CP cell is selected.
        lbl_CP_NotAvailable.Visible = grid_CP.SelectedCells.Count = 0

    End Sub
#End Region

#Region "Picture CP - Paint"
    Private Sub pic_CP_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_CP.Paint
        ' DrawCP receives the selected index to highlight; an empty curve is not drawn.
        If MyMaterial.nbPointsCP > 0 Then DrawCP(MyMaterial, e.Graphics, pic_CP.Width, pic_CP.Height, ind_SelectedCP)
    End Sub
#End Region

#Region "Grid CP - Button Add"
    ''' <summary>
    ''' Adds a point halfway between the last two points, keeping the last point unchanged; at least
    ''' two points must already exist, since index nbPointsCP - 3 is read.
    ''' </summary>
    Private Sub btn_CP_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CP_Add.Click

        ' New point
        MyMaterial.nbPointsCP += 1
        ReDim Preserve MyMaterial.CP(1, MyMaterial.nbPointsCP - 1)

        ' The last point is copied one place up, then the old last slot gets the average of its
        ' neighbours; example temperatures 20, 600, 1200 become 20, 600, 900, 1200, and values are
        ' averaged the same way.
        MyMaterial.CP(0, MyMaterial.nbPointsCP - 1) = MyMaterial.CP(0, MyMaterial.nbPointsCP - 2)
        MyMaterial.CP(1, MyMaterial.nbPointsCP - 1) = MyMaterial.CP(1, MyMaterial.nbPointsCP - 2)

        ' Calculation for the 2 newest points
        MyMaterial.CP(0, MyMaterial.nbPointsCP - 2) = (MyMaterial.CP(0, MyMaterial.nbPointsCP - 3) + MyMaterial.CP(0, MyMaterial.nbPointsCP - 1)) / 2
        MyMaterial.CP(1, MyMaterial.nbPointsCP - 2) = (MyMaterial.CP(1, MyMaterial.nbPointsCP - 3) + MyMaterial.CP(1, MyMaterial.nbPointsCP - 1)) / 2

        Fill_CP()

        ' Selection of this new cell
        grid_CP.Item(col_CP_No.Index, MyMaterial.nbPointsCP - 2).Selected = True

    End Sub
#End Region

#Region "Grid CP - Button Remove"
    ''' <summary>
    ''' Removes the point recorded by grid_CP_SelectionChanged by shifting later points down one
    ''' place and shrinking the array.
    ''' </summary>
    Private Sub btn_CP_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CP_Remove.Click

        ' Kept so the row at the same position, now the next point, can be selected after
        ' refilling.
        Dim i As Integer = ind_SelectedCP

        ' Data modifications
        For j As Integer = ind_SelectedCP To MyMaterial.nbPointsCP - 2
            MyMaterial.CP(0, j) = MyMaterial.CP(0, j + 1)
            MyMaterial.CP(1, j) = MyMaterial.CP(1, j + 1)
        Next

        ' Data resize
        MyMaterial.nbPointsCP -= 1
        ' ReDim Preserve may change only the last dimension, which is why the point index is the
        ' second one.
        ReDim Preserve MyMaterial.CP(1, MyMaterial.nbPointsCP - 1)

        Fill_CP()

        ' Selection of the deleting line if it exists
        If grid_CP.RowCount > 0 AndAlso i <= grid_CP.RowCount - 1 Then grid_CP.Item(col_CP_No.Index, i).Selected = True

    End Sub
#End Region

#Region "Grid CP - Change value"
    Private Sub grid_CP_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_CP.CellBeginEdit

        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex

        grid_CP.Item(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_CP.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorOK

        ' Donne le focus à la cellule suivante pour ne pas avoir à descendre explicitement d'une ligne
        grid_CP.Item(cCellEdit, rCellEdit).Selected = True

    End Sub

    Private Sub grid_CP_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_CP.CellEndEdit

        ' Return value of test
        Dim rVerifSaisie As Integer
        ' Value entered
        Dim Valeur, TMP As Double
        ' Data exists already
        Dim lExist As Boolean

        ' i index of the precedent point
        Dim i_precedent As Integer
        ' j index of the next point
        Dim j_suivant As Integer
        ' k index of the point inserted
        Dim k_insere As Integer

        Select Case e.ColumnIndex

            Case col_CP_Temp.Index
                ' Runs before the entered temperature is validated.
                MyMaterial.FindMaxMinCP()
                ' A non-zero result means the text is not acceptable; Valeur receives the parsed
                ' temperature on success.
                rVerifSaisie = ValideSaisieTextBox(grid_CP.Item(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, True, Valeur)
                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_CP.Item(cCellEdit, rCellEdit), rVerifSaisie, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "T", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))
                Else
                    ' Verification if data exists already
                    lExist = False
                    For i As Integer = 0 To MyMaterial.nbPointsCP - 1
                        ' Temperatures within 0.00001 of another point count as equal, so each
                        ' temperature appears only once.
                        If i <> rCellEdit AndAlso Math.Abs(MyMaterial.CP(0, i) - Valeur) <= 0.00001 Then
                            lExist = True
                            Exit For
                        End If
                    Next

                    If lExist = False Then
                        ' TMP keeps the CP value of the edited row so it travels with the
                        ' temperature when the point moves to keep temperatures in ascending
                        ' order.
                        k_insere = -1
                        ' Sauvegarde de la valeur de CP pour cette ligne
                        TMP = MyMaterial.CP(1, rCellEdit)

                        ' The new temperature is below the previous point, so the point is moved
                        ' backwards: every earlier point greater than it shifts up one place and
                        ' k_insere ends at the lowest shifted slot.
                        If rCellEdit > 0 AndAlso Valeur < MyMaterial.CP(0, rCellEdit - 1) Then
                            ' Décalage pour l'insertion - Seizure inferior to the previous point

                            ' Backwards search
                            For i_precedent = rCellEdit - 1 To 0 Step -1

                                ' Example: temperatures 20, 100, 200, 300 with row 3 set to 50:
                                ' 200 and 100 shift up, k_insere is 1, and the result is 20, 50,
                                ' 100, 200.
                                If Valeur < MyMaterial.CP(0, i_precedent) Then
                                    ' We must shift down temperature and limit
                                    MyMaterial.CP(0, i_precedent + 1) = MyMaterial.CP(0, i_precedent)
                                    MyMaterial.CP(1, i_precedent + 1) = MyMaterial.CP(1, i_precedent)
                                    ' Index of point that we must update because there's only one value for the same column
                                    k_insere = i_precedent
                                End If

                            Next i_precedent


                            ' Update of MyMaterial.CP
                            MyMaterial.CP(0, k_insere) = Valeur

                            ' Update of MyMaterial.CP
                            MyMaterial.CP(1, k_insere) = TMP

                            ' Refilling is needed because several rows changed position.
                            Fill_CP()

                        ElseIf rCellEdit < MyMaterial.nbPointsCP - 1 AndAlso Valeur > MyMaterial.CP(0, rCellEdit + 1) Then
                            ' Décalage pour l'insertion - Seizure superior to the next point

                            ' Searching forwards
                            For j_suivant = rCellEdit To MyMaterial.nbPointsCP - 1

                                ' Forward case for a temperature above the next point: each point
                                ' below the new value shifts down one place. Example: 20, 100,
                                ' 200, 300 with row 0 set to 250 gives k_insere = 2 and 100, 200,
                                ' 250, 300.
                                If Valeur > MyMaterial.CP(0, j_suivant) Then
                                    ' Désormais il faut décaler
                                    ' Sauvegarde de l'index de lieu de modification
                                    k_insere = j_suivant

                                    ' Décalage
                                    If j_suivant < MyMaterial.nbPointsCP - 1 Then
                                        MyMaterial.CP(0, j_suivant) = MyMaterial.CP(0, j_suivant + 1)
                                        MyMaterial.CP(1, j_suivant) = MyMaterial.CP(1, j_suivant + 1)
                                    End If
                                End If
                            Next j_suivant

                            ' Mise à jour de MyMaterial.CP
                            MyMaterial.CP(0, k_insere) = Valeur

                            ' Mise à jour de MyMaterial.CP
                            MyMaterial.CP(1, k_insere) = TMP

                            Fill_CP()

                        Else

                            ' Mise à jour de MyMaterial.CP
                            MyMaterial.CP(0, rCellEdit) = Valeur

                            ' The temperature stays between its neighbours, so only this point
                            ' changes and the grid already shows the typed text.
                            k_insere = rCellEdit
                        End If

                    Else
                        ' Error because value exists already
                        grid_CP.Item(cCellEdit, rCellEdit).ErrorText = Mots(CInt(Enum_Mots.ErrTExist))
                        ' The duplicate error leaves rVerifSaisie at 0, but the error text makes
                        ' Check_grid_CP return False, so OK still stays disabled.
                        grid_CP.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    End If
                End If
            Case col_CP_Value.Index

                rVerifSaisie = ValideSaisieTextBox(grid_CP.Item(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, False, Valeur)

                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_CP.Item(cCellEdit, rCellEdit), rVerifSaisie, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "CP", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))
                Else
                    ' CP values are stored as entered and written back to the cell unformatted.
                    MyMaterial.CP(1, rCellEdit) = Valeur
                    grid_CP.Item(cCellEdit, rCellEdit).Value = Valeur

                    pic_CP.Invalidate()
                End If
        End Select
        ' Same OK rule as for the materials grid.
        If rVerifSaisie <> 0 Then btn_OK.Enabled = False Else btn_OK.Enabled = Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho()

    End Sub
#End Region

#Region "Check grid Lambda"
    Private Function Check_grid_Lambda() As Boolean
        Dim rVerif As Boolean = True

        For ind As Integer = 0 To grid_Lambda.RowCount - 1
            If grid_Lambda.Item(col_Lambda_Temp.Index, ind).ErrorText <> String.Empty OrElse grid_Lambda.Item(col_Lambda_Value.Index, ind).ErrorText <> String.Empty Then
                ' Erreur de saisie de valeur
                rVerif = False
                Exit For
            End If
        Next

        Check_grid_Lambda = rVerif
    End Function
#End Region

#Region "Grid Lambda - General"
    ''' <summary>
    ''' Same layout as Fill_CP, but the value column is shown multiplied by
    ''' FireConstants.AMPLILAMBDA with three decimals.
    ''' </summary>
    Private Sub Fill_Lambda()
        ' Remplissage de la grille

        grid_Lambda.Rows.Clear()

        Dim ind As Integer = -1
        For i As Integer = 0 To MyMaterial.nbPointsLambda - 1
            grid_Lambda.Rows.Add()
            grid_Lambda.Rows(i).Height = HROW
            grid_Lambda.Item(col_Lambda_No.Index, i).Value = i + 1
            grid_Lambda.Item(col_Lambda_Temp.Index, i).Value = Format(MyMaterial.Lambda(0, i), "0")
            ' Edits divide by the same constant, so the array always holds unscaled conductivity.
            grid_Lambda.Item(col_Lambda_Value.Index, i).Value = Format(MyMaterial.Lambda(1, i) * FireConstants.AMPLILAMBDA, "0.000")
        Next
    End Sub

    Private Sub Update_grid_Lambda()
        grid_Lambda.Height = CInt(Math.Min(Math.Floor((btn_Lambda_Add.Location.Y - grid_Lambda.Location.Y - grid_Lambda.ColumnHeadersHeight) / HROW), grid_Lambda.RowCount) * HROW + grid_Lambda.ColumnHeadersHeight + 2)
    End Sub

    Private Sub grid_Lambda_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Lambda.RowsAdded
        Update_grid_Lambda()
    End Sub

    Private Sub grid_Lambda_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Lambda.RowsRemoved
        Update_grid_Lambda()
    End Sub
#End Region

#Region "Grid Lambda - Selection Changed"
    ''' <summary>
    ''' Same behaviour as grid_CP_SelectionChanged for the Lambda grid and plot.
    ''' </summary>
    Private Sub grid_Lambda_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Lambda.SelectionChanged

        For ligne As Integer = 0 To grid_Lambda.RowCount - 1
            If grid_Lambda.SelectedCells.Count > 0 AndAlso ligne = grid_Lambda.SelectedCells.Item(0).RowIndex Then

                ' Pour que chaque cellule de la même ligne que celle sélectionnée soit coloriée dans le livre
                If grid_Lambda.SelectedCells.Item(0).ColumnIndex > 0 Then grid_Lambda.Item(0, ligne).Style.BackColor = Color.Red

                ' Enregistrement de la ligne sélectionnée
                ind_SelectedLambda = ligne

                ' Redessine le graphe
                pic_Lambda.Invalidate()
            Else
                ' Pour que la ligne repasse dans la couleur par défaut
                grid_Lambda.Item(0, ligne).Style.BackColor = SystemColors.Control
            End If
        Next

        ' The first and last points cannot be removed, keeping the curve's temperature range.
        btn_Lambda_Remove.Enabled = grid_Lambda.SelectedCells.Count > 0 AndAlso grid_Lambda.SelectedCells.Item(0).RowIndex <> 0 AndAlso grid_Lambda.SelectedCells.Item(0).RowIndex <> grid_Lambda.RowCount - 1
        lbl_Lambda_NotAvailable.Visible = grid_Lambda.SelectedCells.Count = 0

    End Sub
#End Region

#Region "Picture Lambda - Paint"
    Private Sub pic_Lambda_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Lambda.Paint
        If MyMaterial.nbPointsLambda > 0 Then DrawLambda(MyMaterial, e.Graphics, pic_Lambda.Width, pic_Lambda.Height, ind_SelectedLambda)
    End Sub
#End Region

#Region "Grid Lambda - Button Add"
    ''' <summary>
    ''' Inserts a point halfway between the last two, as in btn_CP_Add_Click; at least two points
    ''' must exist.
    ''' </summary>
    Private Sub btn_Lambda_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Lambda_Add.Click

        ' New point
        MyMaterial.nbPointsLambda += 1
        ReDim Preserve MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1)

        MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 1) = MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 2)
        MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1) = MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 2)

        ' Calculation for the 2 newest points
        MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 2) = (MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 3) + MyMaterial.Lambda(0, MyMaterial.nbPointsLambda - 1)) / 2
        MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 2) = (MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 3) + MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1)) / 2

        Fill_Lambda()

        ' Selection of this new cell
        grid_Lambda.Item(col_Lambda_No.Index, MyMaterial.nbPointsLambda - 2).Selected = True

    End Sub
#End Region

#Region "Grid Lambda - Button Remove"
    ''' <summary>
    ''' Removes the selected point, other than the first or last, by shifting later points down and
    ''' shrinking the array.
    ''' </summary>
    Private Sub btn_Lambda_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Lambda_Remove.Click

        Dim i As Integer = ind_SelectedLambda

        ' Data modifications
        For j As Integer = ind_SelectedLambda To MyMaterial.nbPointsLambda - 2
            MyMaterial.Lambda(0, j) = MyMaterial.Lambda(0, j + 1)
            MyMaterial.Lambda(1, j) = MyMaterial.Lambda(1, j + 1)
        Next

        ' Data resize
        MyMaterial.nbPointsLambda -= 1
        ReDim Preserve MyMaterial.Lambda(1, MyMaterial.nbPointsLambda - 1)

        Fill_Lambda()

        ' Selection of the deleting line if it exists
        If grid_Lambda.RowCount > 0 AndAlso i <= grid_Lambda.RowCount - 1 Then grid_Lambda.Item(col_Lambda_No.Index, i).Selected = True

    End Sub
#End Region

#Region "Grid Lambda - Change value"
    Private Sub grid_Lambda_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_Lambda.CellBeginEdit

        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex

        grid_Lambda.Item(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_Lambda.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorOK

        ' Donne le focus à la cellule suivante pour ne pas avoir à descendre explicitement d'une ligne
        grid_Lambda.Item(cCellEdit, rCellEdit).Selected = True

    End Sub

    ''' <summary>
    ''' Same validation and ordering rules as grid_CP_CellEndEdit, applied to MyMaterial.Lambda.
    ''' </summary>
    Private Sub grid_Lambda_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Lambda.CellEndEdit

        ' Return value of test
        Dim rVerifSaisie As Integer
        ' Value entered
        Dim Valeur, TMP As Double
        ' Data exists already
        Dim lExist As Boolean

        ' i index of the precedent point
        Dim i_precedent As Integer
        ' j index of the next point
        Dim j_suivant As Integer
        ' k index of the point inserted
        Dim k_insere As Integer

        Select Case e.ColumnIndex

            Case col_Lambda_Temp.Index
                ' Runs before the entered temperature is validated, as in the CP grid.
                MyMaterial.FindMaxMinLambda()
                rVerifSaisie = ValideSaisieTextBox(grid_Lambda.Item(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, True, Valeur)
                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_Lambda.Item(cCellEdit, rCellEdit), rVerifSaisie, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "T", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))
                Else
                    ' Verification if data exists already
                    lExist = False
                    For i As Integer = 0 To MyMaterial.nbPointsLambda - 1
                        If i <> rCellEdit AndAlso Math.Abs(MyMaterial.Lambda(0, i) - Valeur) <= 0.00001 Then
                            lExist = True
                            Exit For
                        End If
                    Next

                    If lExist = False Then
                        k_insere = -1
                        ' Sauvegarde de la valeur de Lambda pour cette ligne
                        TMP = MyMaterial.Lambda(1, rCellEdit)

                        ' Backward move when the new temperature is below the previous point;
                        ' earlier greater points shift up and the value in TMP follows the
                        ' temperature.
                        If rCellEdit > 0 AndAlso Valeur < MyMaterial.Lambda(0, rCellEdit - 1) Then
                            ' Décalage pour l'insertion - Seizure inferior to the previous point

                            ' Backwards search
                            For i_precedent = rCellEdit - 1 To 0 Step -1

                                If Valeur < MyMaterial.Lambda(0, i_precedent) Then
                                    ' We must shift down temperature and limit
                                    MyMaterial.Lambda(0, i_precedent + 1) = MyMaterial.Lambda(0, i_precedent)
                                    MyMaterial.Lambda(1, i_precedent + 1) = MyMaterial.Lambda(1, i_precedent)
                                    ' Index of point that we must update because there's only one value for the same column
                                    k_insere = i_precedent
                                End If

                            Next i_precedent


                            ' Update of MyMaterial.Lambda
                            MyMaterial.Lambda(0, k_insere) = Valeur

                            ' Update of MyMaterial.Lambda
                            MyMaterial.Lambda(1, k_insere) = TMP

                            Fill_Lambda()

                        ElseIf rCellEdit < MyMaterial.nbPointsLambda - 1 AndAlso Valeur > MyMaterial.Lambda(0, rCellEdit + 1) Then
                            ' Décalage pour l'insertion - Seizure superior to the next point

                            ' Searching forwards
                            For j_suivant = rCellEdit To MyMaterial.nbPointsLambda - 1

                                ' Forward move when the new temperature is above the next point;
                                ' smaller points shift down until the slot for the new value is
                                ' reached.
                                If Valeur > MyMaterial.Lambda(0, j_suivant) Then
                                    ' Désormais il faut décaler
                                    ' Sauvegarde de l'index de lieu de modification
                                    k_insere = j_suivant

                                    ' Décalage
                                    If j_suivant < MyMaterial.nbPointsLambda - 1 Then
                                        MyMaterial.Lambda(0, j_suivant) = MyMaterial.Lambda(0, j_suivant + 1)
                                        MyMaterial.Lambda(1, j_suivant) = MyMaterial.Lambda(1, j_suivant + 1)
                                    End If
                                End If
                            Next j_suivant

                            ' Mise à jour de MyMaterial.Lambda
                            MyMaterial.Lambda(0, k_insere) = Valeur

                            ' Mise à jour de MyMaterial.Lambda
                            MyMaterial.Lambda(1, k_insere) = TMP

                            Fill_Lambda()

                        Else

                            ' Mise à jour de MyMaterial.Lambda
                            MyMaterial.Lambda(0, rCellEdit) = Valeur

                            k_insere = rCellEdit
                        End If

                    Else
                        ' Error because value exists already
                        grid_Lambda.Item(cCellEdit, rCellEdit).ErrorText = Mots(CInt(Enum_Mots.ErrTExist))
                        grid_Lambda.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    End If
                End If
            Case col_Lambda_Value.Index

                rVerifSaisie = ValideSaisieTextBox(grid_Lambda.Item(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, False, Valeur)

                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_Lambda.Item(cCellEdit, rCellEdit), rVerifSaisie, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "λ", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))
                Else
                    ' Example: if the cell shows the scaled value, typing 0.5 stores 0.5 /
                    ' AMPLILAMBDA and displays "0.500".
                    MyMaterial.Lambda(1, rCellEdit) = Valeur / FireConstants.AMPLILAMBDA
                    grid_Lambda.Item(cCellEdit, rCellEdit).Value = Format(Valeur, "0.000")

                    pic_Lambda.Invalidate()
                End If
        End Select

        ' Same OK rule as the other grids.
        If rVerifSaisie <> 0 Then btn_OK.Enabled = False Else btn_OK.Enabled = Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho()

    End Sub
#End Region

#Region "Check grid Rho"
    Private Function Check_grid_Rho() As Boolean
        Dim rVerif As Boolean = True

        For ind As Integer = 0 To grid_Rho.RowCount - 1
            If grid_Rho.Item(col_Rho_Temp.Index, ind).ErrorText <> String.Empty OrElse grid_Rho.Item(col_Rho_Value.Index, ind).ErrorText <> String.Empty Then
                ' Erreur de saisie de valeur
                rVerif = False
                Exit For
            End If
        Next

        Check_grid_Rho = rVerif
    End Function
#End Region

#Region "Grid Rho - General"
    ''' <summary>
    ''' Same layout as Fill_CP for density; both columns are rounded to whole numbers.
    ''' </summary>
    Private Sub Fill_Rho()
        ' Remplissage de la grille

        grid_Rho.Rows.Clear()

        Dim ind As Integer = -1
        For i As Integer = 0 To MyMaterial.nbPointsRho - 1
            grid_Rho.Rows.Add()
            grid_Rho.Rows(i).Height = HROW
            grid_Rho.Item(col_Rho_No.Index, i).Value = i + 1
            grid_Rho.Item(col_Rho_Temp.Index, i).Value = Format(MyMaterial.Rho(0, i), "0")
            grid_Rho.Item(col_Rho_Value.Index, i).Value = Format(MyMaterial.Rho(1, i), "0")
        Next
    End Sub

    Private Sub Update_grid_Rho()
        grid_Rho.Height = CInt(Math.Min(Math.Floor((btn_Rho_Add.Location.Y - grid_Rho.Location.Y - grid_Rho.ColumnHeadersHeight) / HROW), grid_Rho.RowCount) * HROW + grid_Rho.ColumnHeadersHeight + 2)
    End Sub

    Private Sub grid_Rho_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_Rho.RowsAdded
        Update_grid_Rho()
    End Sub

    Private Sub grid_Rho_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_Rho.RowsRemoved
        Update_grid_Rho()
    End Sub
#End Region

#Region "Grid Rho - Selection changed"
    ''' <summary>
    ''' Same behaviour as the CP and Lambda grids for the Rho grid and plot.
    ''' </summary>
    Private Sub grid_Rho_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid_Rho.SelectionChanged

        For ligne As Integer = 0 To grid_Rho.RowCount - 1
            If grid_Rho.SelectedCells.Count > 0 AndAlso ligne = grid_Rho.SelectedCells.Item(0).RowIndex Then

                ' Pour que chaque cellule de la même ligne que celle sélectionnée soit coloriée dans le livre
                If grid_Rho.SelectedCells.Item(0).ColumnIndex > 0 Then grid_Rho.Item(0, ligne).Style.BackColor = Color.Red

                ' Enregistrement de la ligne sélectionnée
                ind_SelectedRho = ligne

                ' Redessine le graphe
                pic_Rho.Invalidate()
            Else
                ' Pour que la ligne repasse dans la couleur par défaut
                grid_Rho.Item(0, ligne).Style.BackColor = SystemColors.Control
            End If
        Next

        ' The first and last points cannot be removed.
        btn_Rho_Remove.Enabled = grid_Rho.SelectedCells.Count > 0 AndAlso grid_Rho.SelectedCells.Item(0).RowIndex <> 0 AndAlso grid_Rho.SelectedCells.Item(0).RowIndex <> grid_Rho.RowCount - 1
        lbl_Rho_NotAvailable.Visible = grid_Rho.SelectedCells.Count = 0

    End Sub
#End Region

#Region "Picture Rho - Paint"
    Private Sub pic_Rho_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Rho.Paint
        If MyMaterial.nbPointsRho > 0 Then DrawRho(MyMaterial, e.Graphics, pic_Rho.Width, pic_Rho.Height, ind_SelectedRho)
    End Sub
#End Region

#Region "Grid Rho - Add"
    ''' <summary>
    ''' Inserts a point halfway between the last two, as for CP; needs at least two existing points.
    ''' </summary>
    Private Sub btn_Rho_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Rho_Add.Click

        ' New point
        MyMaterial.nbPointsRho += 1
        ReDim Preserve MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1)

        MyMaterial.Rho(0, MyMaterial.nbPointsRho - 1) = MyMaterial.Rho(0, MyMaterial.nbPointsRho - 2)
        MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1) = MyMaterial.Rho(1, MyMaterial.nbPointsRho - 2)

        ' Calculation for the 2 newest points
        MyMaterial.Rho(0, MyMaterial.nbPointsRho - 2) = (MyMaterial.Rho(0, MyMaterial.nbPointsRho - 3) + MyMaterial.Rho(0, MyMaterial.nbPointsRho - 1)) / 2
        MyMaterial.Rho(1, MyMaterial.nbPointsRho - 2) = (MyMaterial.Rho(1, MyMaterial.nbPointsRho - 3) + MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1)) / 2

        Fill_Rho()

        ' Selection of this new cell
        grid_Rho.Item(col_Rho_No.Index, MyMaterial.nbPointsRho - 2).Selected = True

    End Sub
#End Region

#Region "Grid Rho - Remove"
    ''' <summary>
    ''' Removes the selected inner point by shifting later points down and shrinking the array.
    ''' </summary>
    Private Sub btn_Rho_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Rho_Remove.Click

        Dim ind As Integer = ind_SelectedRho

        ' Data modifications
        For i As Integer = ind_SelectedRho To MyMaterial.nbPointsRho - 2
            MyMaterial.Rho(0, i) = MyMaterial.Rho(0, i + 1)
            MyMaterial.Rho(1, i) = MyMaterial.Rho(1, i + 1)
        Next

        ' Data resize
        MyMaterial.nbPointsRho -= 1
        ReDim Preserve MyMaterial.Rho(1, MyMaterial.nbPointsRho - 1)

        Fill_Rho()

        ' Selection of the deleting line if it exists
        If grid_Rho.RowCount > 0 AndAlso ind <= grid_Rho.RowCount - 1 Then grid_Rho.Item(col_Rho_No.Index, ind).Selected = True

    End Sub
#End Region

#Region "Grid Rho - Change value"
    Private Sub grid_Rho_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid_Rho.CellBeginEdit

        rCellEdit = e.RowIndex
        cCellEdit = e.ColumnIndex

        grid_Rho.Item(cCellEdit, rCellEdit).ErrorText = String.Empty
        grid_Rho.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorOK

        ' Donne le focus à la cellule suivante pour ne pas avoir à descendre explicitement d'une ligne
        grid_Rho.Item(cCellEdit, rCellEdit).Selected = True
    End Sub

    ''' <summary>
    ''' Same validation and ordering rules as grid_CP_CellEndEdit, applied to MyMaterial.Rho.
    ''' </summary>
    Private Sub grid_Rho_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_Rho.CellEndEdit

        ' Return value
        Dim rVerifSaisie As Integer
        ' Value with test
        Dim Valeur, TMP As Double
        ' Nom déjà existant
        Dim lExist As Boolean

        ' i index of the precedent point
        Dim i_precedent As Integer
        ' j index of the next point
        Dim j_suivant As Integer
        ' k index of the point inserted
        Dim k_insere As Integer

        Select Case e.ColumnIndex

            Case col_Rho_Temp.Index
                MyMaterial.FindMaxMinRho()
                rVerifSaisie = ValideSaisieTextBox(grid_Rho.Item(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, True, Valeur)
                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_Rho.Item(cCellEdit, rCellEdit), rVerifSaisie, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "T", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))
                Else

                    ' Verification if data exists already
                    lExist = False
                    For i As Integer = 0 To MyMaterial.nbPointsRho - 1
                        ' Temperatures within 0.00001 of another point are rejected as duplicates.
                        If i <> rCellEdit AndAlso Math.Abs(MyMaterial.Rho(0, i) - Valeur) <= 0.00001 Then
                            lExist = True
                            Exit For
                        End If
                    Next

                    If lExist = False Then
                        k_insere = -1
                        ' Sauvegarde de la valeur de Rho pour cette ligne
                        TMP = MyMaterial.Rho(1, rCellEdit)

                        ' Backward move when the new temperature is below the previous point,
                        ' carrying the density held in TMP.
                        If rCellEdit > 0 AndAlso Valeur < MyMaterial.Rho(0, rCellEdit - 1) Then
                            ' Décalage pour l'insertion - Seizure inferior to the previous point

                            ' Backwards search
                            For i_precedent = rCellEdit - 1 To 0 Step -1

                                If Valeur < MyMaterial.Rho(0, i_precedent) Then
                                    ' We must shift down temperature and limit
                                    MyMaterial.Rho(0, i_precedent + 1) = MyMaterial.Rho(0, i_precedent)
                                    MyMaterial.Rho(1, i_precedent + 1) = MyMaterial.Rho(1, i_precedent)
                                    ' Index of point that we must update because there's only one value for the same column
                                    k_insere = i_precedent
                                End If

                            Next i_precedent


                            ' Update of MyMaterial.Rho
                            MyMaterial.Rho(0, k_insere) = Valeur

                            ' Update of MyMaterial.Rho
                            MyMaterial.Rho(1, k_insere) = TMP

                            Fill_Rho()

                        ElseIf rCellEdit < MyMaterial.nbPointsRho - 1 AndAlso Valeur > MyMaterial.Rho(0, rCellEdit + 1) Then
                            ' Décalage pour l'insertion - Seizure superior to the next point

                            ' Searching forwards
                            For j_suivant = rCellEdit To MyMaterial.nbPointsRho - 1

                                ' Forward move when the new temperature is above the next point.
                                If Valeur > MyMaterial.Rho(0, j_suivant) Then
                                    ' Désormais il faut décaler
                                    ' Sauvegarde de l'index de lieu de modification
                                    k_insere = j_suivant

                                    ' Décalage
                                    If j_suivant < MyMaterial.nbPointsRho - 1 Then
                                        MyMaterial.Rho(0, j_suivant) = MyMaterial.Rho(0, j_suivant + 1)
                                        MyMaterial.Rho(1, j_suivant) = MyMaterial.Rho(1, j_suivant + 1)
                                    End If
                                End If
                            Next j_suivant

                            ' Mise à jour de MyMaterial.Rho
                            MyMaterial.Rho(0, k_insere) = Valeur

                            ' Mise à jour de MyMaterial.Rho
                            MyMaterial.Rho(1, k_insere) = TMP

                            Fill_Rho()

                        Else

                            ' Mise à jour de MyMaterial.Rho
                            MyMaterial.Rho(0, rCellEdit) = Valeur

                            k_insere = rCellEdit
                        End If

                    Else
                        ' Error because value exists already
                        grid_Rho.Item(cCellEdit, rCellEdit).ErrorText = Mots(CInt(Enum_Mots.ErrTExist))
                        grid_Rho.Item(cCellEdit, rCellEdit).Style.ForeColor = ColorError
                    End If
                End If
            Case col_Rho_Value.Index

                rVerifSaisie = ValideSaisieTextBox(grid_Rho.Item(cCellEdit, rCellEdit).Value.ToString, False, False, -1, False, False, -1, False, Valeur)

                If rVerifSaisie <> 0 Then
                    ErrorDataGridView(grid_Rho.Item(cCellEdit, rCellEdit), rVerifSaisie, False, False, -1, False, False, -1, Enum_TypeOfVariable.None, "Rho", Mots(CInt(Enum_Mots.ErrValue)), Mots(CInt(Enum_Mots.ErrNumVal)), Mots(CInt(Enum_Mots.ErrLimVal)), Mots(CInt(Enum_Mots.ErrIntVal)))
                Else
                    ' Density is stored as entered; the cell receives the number itself rather
                    ' than formatted text.
                    MyMaterial.Rho(1, rCellEdit) = Valeur
                    grid_Rho.Item(cCellEdit, rCellEdit).Value = Valeur

                    pic_Rho.Invalidate()
                End If
        End Select

        ' Same OK rule as the other grids.
        If rVerifSaisie <> 0 Then btn_OK.Enabled = False Else btn_OK.Enabled = Check_grid_Materials() AndAlso Check_grid_CP() AndAlso Check_grid_Lambda() AndAlso Check_grid_Rho()

    End Sub
#End Region

#Region "OK - Cancel"
    ''' <summary>
    ''' Decides whether the copy differs from the global catalogue and, if so, asks before replacing
    ''' and saving it. btn_OK has DialogResult OK in the designer, so the form closes after this
    ''' handler whatever the answer.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Dans ce cas, la sauvegarde est sous condition
        Dim lSavedb As Boolean = MyCatalogue.Count <> ProtectionMaterials.Count
        Dim lVerif As Boolean = True
        ' En cas de modification du nombre de matériaux par rapport au MyCatalogue
        If lSavedb = False AndAlso MyCatalogue.Count > 0 Then
            ' Contour encasement
            For prot As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                ' Unequal list sizes for a type count as a change; equal sizes still need every
                ' original material to have an IsTheSame match in the copy.
                If MyCatalogue(prot).Count = ProtectionMaterials(prot).Count Then
                    ' The outer loop walks the original list and the inner one the edited copy;
                    ' any original without a match marks the database as modified.
                    For Each MatMyCatalogue As cls_GenericMaterial In ProtectionMaterials(prot)
                        lSavedb = True
                        For Each MatOrg As cls_GenericMaterial In MyCatalogue(prot)
                            If MatOrg.IsTheSame(MatMyCatalogue) Then
                                lSavedb = False
                                Exit For
                            End If
                        Next
                        If lSavedb Then Exit For
                    Next
                Else
                    ' Different counts already mean a change, so the remaining types are not
                    ' checked.
                    lSavedb = True
                End If
                If lSavedb Then Exit For
            Next
        End If

        ' Nothing is saved when no difference was found.
        If lSavedb Then
            frm_MsgYesNoCancel.Text = Me.Text
            frm_MsgYesNoCancel.Icon = Me.Icon
            frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = Mots(CInt(Enum_Mots.Save))
            ' Only Yes saves; No or Cancel leave the global catalogue as it was, and the dialog
            ' still closes.
            If frm_MsgYesNoCancel.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then

                ' The global catalogue is rebuilt with a key for every type, so it is complete
                ' even for types with no materials.
                ProtectionMaterials.Clear()
                For prot As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                    ProtectionMaterials.Add(prot, New List(Of cls_GenericMaterial))
                Next
                ' Copy of MyCatalogue
                For prot As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
                    For Each MatMyCatalogue As cls_GenericMaterial In MyCatalogue(prot)
                        ' Copies again, so the saved objects are not shared with the dialog's
                        ' working copy.
                        ProtectionMaterials(prot).Add(New cls_GenericMaterial(MatMyCatalogue))
                    Next
                Next

                ' Save of the materials database
                SaveProtectionMaterials()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes without copying MyCatalogue back, so every edit made in the dialog is discarded.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
#End Region

End Class
