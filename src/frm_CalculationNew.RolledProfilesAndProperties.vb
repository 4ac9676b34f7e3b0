' Lets the user pick a steel cross-section by profile family and source, keeps it in the shared
' MySection, and shows its data. Changing the profile type hides every group box, shows the one
' that matches, and loads a section from a catalogue list or a dimension entry. On the dimension
' path the steel of the section being replaced is kept. For rolled profiles, control moves from
' the series list to the profile list to ShowRolledProfile. That method loads the section, then
' fills the delivery, steel and property grids and sets control visibility from expert mode and
' the imposed-fy box. FillProperties rebuilds the property grid from MySection, converting its
' metre-based values into display units.
Option Strict Off
Option Explicit On

Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form


#Region "PROCEDURES"

#Region "gestion des boites de sélection"

    ''' <summary>
    ''' Hides all nine group boxes first, so at most one is visible afterwards. It then branches on
    ''' the profile family (IsProfileI, IsCHS, IsSHS, IsRHS) and on the selected index. An index
    ''' with no matching Case leaves every group hidden, but the image is still redrawn and
    ''' MAJ_DBVersions still runs.
    ''' </summary>
    Private Sub lst_TypeOfProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_TypeOfProfile.SelectedIndexChanged

        ' Each one holds a copy of the current section's steel, taken before MySection is
        ' replaced, so a dimension-based section keeps the grade the user had already chosen.
        Dim MyAcierChoisiDim As Cls_SteelNew, MyAcierImposeDim As Cls_SteelNew
        Dim MyAcierImposeDimSHS As Cls_SteelNew, MyAcierImposeDimRHS As Cls_SteelNew

        ' l'acier par défaut est l'acier utilsé dans le profil en cours d'étude
        grp_Rolled.Visible = False
        grp_PRSCatalogue.Visible = False
        grp_PRSDimensions.Visible = False
        grp_CHS.Visible = False
        grp_CHSDimensions.Visible = False
        grp_SHS.Visible = False
        grp_SHSDimensions.Visible = False
        grp_RHS.Visible = False
        grp_RHSDimensions.Visible = False

        If IsProfileI() Then
            Select Case sender.SelectedIndex
                Case 0
                    grp_Rolled.Visible = True
                    ShowRolledProfile()
                Case 1
                    grp_PRSCatalogue.Visible = True    'Chargement des profils du catalogue
                    ShowPRSCatalogue()
                Case 2
                    grp_PRSDimensions.Visible = True    ' Chargement des dimensions
                    ' The copy must be taken here because MySection is reassigned just below and
                    ' would take its steel with it.
                    MyAcierChoisiDim = New Cls_SteelNew(MySection.AcierNew)
                    If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then
                        ' Rebuilds the section from the dimension set stored under the label
                        ' selected in the welded dimensions list.
                        MySection = New cls_Section(MyCatalogueDimensions(CType(lst_PRSDimensions_Profiles.SelectedItems(0), String)))
                        ' l'acier des dimensions prend l'acier choisi précédemment
                    Else
                        ' Default welded section used when nothing is selected in the list. The
                        ' numbers are the label's millimetre values in metres, for example 1032 mm
                        ' becomes 1.032.
                        MySection = New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "PRS", "PRS 1032x200x16x6x0", 1.032, 0.2, 0.016, 0.006, 0)
                        ' l'acier des dimension prend implicitement l'acier par défaut de MyAcier Decf
                    End If
                    ' Gives the new section a fresh copy of the saved steel, so the section and
                    ' the local variable never share one steel object.
                    MySection.AcierNew = New Cls_SteelNew(MyAcierChoisiDim)
                    ShowValuesPRSDimensions()
                    ShowPRSDimensions()
            End Select

        ElseIf IsCHS() Then
            Select Case sender.SelectedIndex
                Case 0
                    grp_CHS.Visible = True  ' Chargement des profils du catalogue
                    ShowCHS()
                Case 1
                    grp_CHSDimensions.Visible = True  ' Chargement des dimensions
                    MyAcierImposeDim = New Cls_SteelNew(MySection.AcierNew)
                    If lst_CHSDimensions_Profiles.SelectedItems.Count > 0 Then
                        ' l'acier des dimensions prend l'acier imposé précédemment
                        MySection = New cls_Section(MyCatalogueDimensions(CType(lst_CHSDimensions_Profiles.SelectedItems(0), String)))
                        ' les caractéristiques rhoacier et coefalpha sont chargés par défaut ,,,
                        ' les caractéristiques beta et alphah sont chargés automatiquement via la lecture de la liste
                    Else
                        ' Default tube when no dimension set is selected: 50 mm and 4 mm, entered
                        ' as 0.05 and 0.004 m.
                        MySection = New cls_Section(enu_TypeOfProfile.CHS_Dimensions, "CHS", "50x4", 0.05, 0.004)
                        ' l'acier des dimension prend implicitement l'acier par défaut de MyAcier Decf
                    End If
                    ' Same steel carry-over as the welded branch: the new CHS section gets a copy
                    ' of the steel saved before the replacement.
                    MySection.AcierNew = New Cls_SteelNew(MyAcierImposeDim)
                    ShowValuesCHSDimensions()
                    ShowCHSDimensions()
            End Select
        ElseIf IsSHS() Then
            Select Case sender.SelectedIndex
                Case 0
                    grp_SHS.Visible = True  ' Chargement des profils du catalogue
                    ShowSHS()
                Case 1
                    grp_SHSDimensions.Visible = True  ' Chargement des dimensions
                    MyAcierImposeDimSHS = New Cls_SteelNew(MySection.AcierNew)
                    If lst_SHSDimensions_Profiles.SelectedItems.Count > 0 Then
                        ' l'acier des dimensions prend l'acier imposé précédemment
                        MySection = New cls_Section(MyCatalogueDimensions(CType(lst_SHSDimensions_Profiles.SelectedItems(0), String)))
                        ' les caractéristiques rhoacier et coefalpha sont chargés par défaut ,,,
                        ' les caractéristiques beta et alphah sont chargés automatiquement via la lecture de la liste
                    Else
                        ' Default square hollow section "50x4", with the lengths given in metres
                        ' like the other defaults.
                        MySection = New cls_Section(enu_TypeOfProfile.SHS_Dimensions, "SHS", "50x4", 0.05, 0.004, 0.003, 0.006)
                        ' l'acier des dimension prend implicitement l'acier par défaut de MyAcier Decf
                    End If
                    ' Restores a copy of the previously used steel on the rebuilt SHS section.
                    MySection.AcierNew = New Cls_SteelNew(MyAcierImposeDimSHS)
                    ShowValuesSHSDimensions()
                    ShowSHSDimensions()
            End Select
        ElseIf IsRHS() Then
            Select Case sender.SelectedIndex
                Case 0
                    grp_RHS.Visible = True  ' Chargement des profils du catalogue
                    ShowRHS()
                Case 1
                    grp_RHSDimensions.Visible = True  ' Chargement des dimensions
                    MyAcierImposeDimRHS = New Cls_SteelNew(MySection.AcierNew)
                    If lst_RHSDimensions_Profiles.SelectedItems.Count > 0 Then
                        ' l'acier des dimensions prend l'acier imposé précédemment
                        MySection = New cls_Section(MyCatalogueDimensions(CType(lst_RHSDimensions_Profiles.SelectedItems(0), String)))
                        ' les caractéristiques rhoacier et coefalpha sont chargés par défaut ,,,
                        ' les caractéristiques beta et alphah sont chargés automatiquement via la lecture de la liste
                    Else
                        ' Default rectangular hollow section "60x30x4": 0.06 m by 0.03 m with a
                        ' 0.004 m wall, followed by the remaining constructor arguments.
                        MySection = New cls_Section(enu_TypeOfProfile.RHS_Dimensions, "RHS", "60x30x4", 0.06, 0.03, 0.004, 0.003, 0.006, True)
                        ' l'acier des dimension prend implicitement l'acier par défaut de MyAcier Decf
                    End If
                    ' Restores a copy of the previously used steel on the rebuilt RHS section.
                    MySection.AcierNew = New Cls_SteelNew(MyAcierImposeDimRHS)
                    ShowValuesRHSDimensions()
                    ShowRHSDimensions()
            End Select
        End If

        ' Runs on every selection, even when no Case matched, so the drawing always matches the
        ' current MySection.
        img_Profile.Invalidate()
        MAJ_DBVersions()


    End Sub


#End Region

#Region "GESTION des grilles et des images"

#Region "Grilles"

#Region "grid_Properties"

    ''' <summary>
    ''' Rebuilds grid_Properties from scratch in three blocks: identification rows from
    ''' tab_Contents, dimension rows for the section's family, then a bold heading and one row per
    ''' entry of tab_Properties. Column 0 holds the label plus a unit suffix and column 1 the
    ''' formatted value. Finally the grid is shrunk to fit above img_Profile.
    ''' </summary>
    Private Sub FillProperties()

        Dim indRow As enu_Contents, indGridRow As Integer, MyString As String

        grid_Properties.Rows.Clear()
        ' Walks the enum values from Name up to 5. Each loop adds a row and labels it from
        ' tab_Contents at the same index, so that array must hold at least these entries.
        For indRow = enu_Contents.Name To 5
            grid_Properties.Rows.Add()
            indGridRow = grid_Properties.Rows.Count - 1
            grid_Properties.Rows(indGridRow).Height = ROWHEIGHT
            grid_Properties(0, indGridRow).Value = tab_Contents(indRow)

            MyString = String.Empty
            Select Case indRow
                Case enu_Contents.Name
                    MyString = MySection.Etiquette
                Case enu_Contents.Type
                    MyString = CStr(lst_TypeOfProfile.SelectedItem)
                Case enu_Contents.Grade
                    ' With an imposed fy, the grade, quality and reduction cells stay blank
                    ' because the catalogue grade no longer defines the strength.
                    If Not chk_FyImposed.Checked Then MyString = MySection.AcierNew.Nuance Else MyString = String.Empty
                Case enu_Contents.Quality
                    If Not chk_FyImposed.Checked Then MyString = MySection.AcierNew.Qualite Else MyString = String.Empty
                Case enu_Contents.Reduction
                    If Not chk_FyImposed.Checked Then MyString = MySection.AcierNew.Reduction Else MyString = String.Empty
                Case enu_Contents.Geometry
                    ' The Geometry row serves as a bold heading and has an empty value; the
                    ' dimension rows follow under it.
                    grid_Properties(0, indGridRow).Style.Font = FontBold
            End Select
            grid_Properties(1, indGridRow).Value = MyString
        Next indRow

        Dim indDimension As Integer, indRowDimension As Integer
        ' The dimension rows come from the section type. Both the catalogue and the dimension
        ' variants of a family share one layout, and Case Else covers every other type, which gets
        ' the I-section layout.
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                For indDimension = 0 To tab_Dimensions_CHS.GetUpperBound(0)
                    grid_Properties.Rows.Add()
                    indRowDimension = grid_Properties.Rows.Count - 1
                    grid_Properties.Rows(indRowDimension).Height = ROWHEIGHT
                    grid_Properties(0, indRowDimension).Value = tab_Dimensions_CHS(indDimension)
                    MyString = String.Empty
                    Select Case indDimension
                        Case 0
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            ' Dimensions are held in metres and shown multiplied by 1000 with one
                            ' decimal, for example a Dext of 0.05 shows as "50.0".
                            MyString = Format(MySection.Dext * 1000, "0.0")
                        Case 1
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.t * 1000, "0.0")
                    End Select
                    grid_Properties(1, indRowDimension).Value = MyString
                Next indDimension

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                For indDimension = 0 To tab_Dimensions_SHS.GetUpperBound(0)
                    grid_Properties.Rows.Add()
                    indRowDimension = grid_Properties.Rows.Count - 1
                    grid_Properties.Rows(indRowDimension).Height = ROWHEIGHT
                    grid_Properties(0, indRowDimension).Value = tab_Dimensions_SHS(indDimension)
                    MyString = String.Empty
                    Select Case indDimension
                        Case 0
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            ' SHS rows in order are B, t, Rint and Rext. A row index with no Case
                            ' still gets a label but an empty value.
                            MyString = Format(MySection.B * 1000, "0.0")
                        Case 1
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.t * 1000, "0.0")
                        Case 2
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Rint * 1000, "0.0")
                        Case 3
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Rext * 1000, "0.0")
                    End Select
                    grid_Properties(1, indRowDimension).Value = MyString
                Next indDimension

            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                For indDimension = 0 To tab_Dimensions_RHS.GetUpperBound(0)
                    grid_Properties.Rows.Add()
                    indRowDimension = grid_Properties.Rows.Count - 1
                    grid_Properties.Rows(indRowDimension).Height = ROWHEIGHT
                    grid_Properties(0, indRowDimension).Value = tab_Dimensions_RHS(indDimension)
                    MyString = String.Empty
                    Select Case indDimension
                        ' The Case order differs from the row order: row 0 shows H and row 1 shows
                        ' B, so height is listed before width.
                        Case 1
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.B * 1000, "0.0")
                        Case 0
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.H * 1000, "0.0")
                        Case 2
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.t * 1000, "0.0")
                        Case 3
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Rint * 1000, "0.0")
                        Case 4
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Rext * 1000, "0.0")
                    End Select
                    grid_Properties(1, indRowDimension).Value = MyString
                Next indDimension

            Case Else
                ' I-section rows are Bf, Tf, Hw, Tw and Rc, each converted the same way as the
                ' other families.
                For indDimension = 0 To tab_Dimensions_I.GetUpperBound(0)
                    grid_Properties.Rows.Add()
                    indRowDimension = grid_Properties.Rows.Count - 1
                    grid_Properties.Rows(indRowDimension).Height = ROWHEIGHT
                    grid_Properties(0, indRowDimension).Value = tab_Dimensions_I(indDimension)
                    MyString = String.Empty
                    Select Case indDimension
                        Case 0
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Bf * 1000, "0.0")
                        Case 1
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Tf * 1000, "0.0")
                        Case 2
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Hw * 1000, "0.0")
                        Case 3
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Tw * 1000, "0.0")
                        Case 4
                            grid_Properties(0, indRowDimension).Value &= " [" & tabLengthUnits(2) & "]"
                            MyString = Format(MySection.Rc * 1000, "0.0")
                    End Select
                    grid_Properties(1, indRowDimension).Value = MyString
                Next indDimension

        End Select

        ' Bold heading row taken from tab_Contents(6), placed above the mechanical properties.
        grid_Properties.Rows.Add()
        indGridRow = grid_Properties.Rows.Count - 1
        grid_Properties.Rows(indGridRow).Height = ROWHEIGHT
        grid_Properties(0, indGridRow).Value = tab_Contents(6)
        grid_Properties(0, indGridRow).Style.Font = FontBold

        For indRowDimension = 0 To tab_Properties.GetUpperBound(0)
            grid_Properties.Rows.Add()
            indGridRow = grid_Properties.Rows.Count - 1
            grid_Properties.Rows(indGridRow).Height = ROWHEIGHT
            grid_Properties(0, indGridRow).Value = tab_Properties(indRowDimension)
            MyString = String.Empty

            Select Case indRowDimension
                Case 0
                    ' fy
                    grid_Properties(0, indGridRow).Value &= " [MPa]"
                    ' fy is shown only when the steel has a grade or fy is imposed. Filling this
                    ' cell also writes lUser from the check box. When lUser is set and no imposed
                    ' value exists yet, it seeds FyImpose from StockFy. LimiteFy is divided by
                    ' 1000 and rounded, so 355000 shows as "355".
                    If MySection.AcierNew.Nuance <> String.Empty OrElse chk_FyImposed.Checked Then
                        MySection.AcierNew.lUser = chk_FyImposed.Checked
                        If MySection.AcierNew.lUser Then
                            If MySection.AcierNew.FyImpose = 0 Then MySection.AcierNew.FyImpose = StockFy
                        End If
                        MyString = Format(MySection.LimiteFy / 1000, "0")
                    End If
                Case 1
                    grid_Properties(0, indGridRow).Value &= " [kg/m]"
                    ' Mass per metre is Area multiplied by RHOACIER, shown with two decimals.
                    MyString = Format(MySection.Area * RHOACIER, "0.00")
                Case 2
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^2]"
                    ' Area in m² times 10000 gives cm², so 0.0012 m² becomes 12.
                    MyString = GetStringInUnit(MySection.Area * 10000, Enum_TypeOfVariable.None, False)
                Case 3
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^2]"
                    MyString = GetStringInUnit(MySection.Avy() * 10000, Enum_TypeOfVariable.None, False)
                Case 4
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^2]"
                    ' Avz depends on the Eta factor of the member being edited, so
                    ' tabMembers(indMemberEnCours) must refer to an existing member when this
                    ' runs.
                    MyString = GetStringInUnit(MySection.Avz(tabMembers(indMemberEnCours).ECFactors.Eta) * 10000, Enum_TypeOfVariable.None, False)
                Case 5
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^4]"
                    ' Second moments go from m^4 to cm^4 by multiplying by 100^4, so 1E-5 m^4
                    ' becomes 1000.
                    MyString = GetStringInUnit(MySection.Iyy * (100 ^ 4), Enum_TypeOfVariable.None, False)
                Case 6
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^4]"
                    MyString = GetStringInUnit(MySection.Izz * (100 ^ 4), Enum_TypeOfVariable.None, False)
                Case 7
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^3]"
                    ' Section moduli use 100^3, from m^3 to cm^3.
                    MyString = GetStringInUnit(MySection.Wely * (100 ^ 3), Enum_TypeOfVariable.None, False)
                Case 8
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Welz * (100 ^ 3), Enum_TypeOfVariable.None, False)
                Case 9
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Wply * (100 ^ 3), Enum_TypeOfVariable.None, False)
                Case 10
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Wplz * (100 ^ 3), Enum_TypeOfVariable.None, False)
                Case 11
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^4]"
                    ' The torsion constant uses the same 100^4 factor as Iyy and Izz.
                    MyString = GetStringInUnit(MySection.It * (100 ^ 4), Enum_TypeOfVariable.None, False)
                Case 12
                    grid_Properties(0, indGridRow).Value &= " [" & tabLengthUnits(1) & "^6]"
                    ' The warping constant is in m^6, so the factor is 100^6.
                    MyString = GetStringInUnit(MySection.Iw * (100 ^ 6), Enum_TypeOfVariable.None, False)
            End Select
            grid_Properties(1, indGridRow).Value = MyString
        Next indRowDimension

        ' on change la selection
        grid_Properties.ClearSelection()

        ' on redimensionne la taille de la grille
        grid_Properties.Height = CInt(Math.Min(Math.Floor((img_Profile.Location.Y - grid_Properties.Location.Y - 11) / ROWHEIGHT), grid_Properties.RowCount) * ROWHEIGHT + 3)

        img_Profile.Invalidate()

    End Sub

#End Region

#Region "grid_Delivery"

    ''' <summary>
    ''' Lists only the delivery conditions flagged 1 in the profile's IDelivery array, numbering
    ''' them consecutively. The text is picked in the language at index ILangueDeliveryAM. With
    ''' flags 1, 0, 1, the rows are "1" and "2" and hold the texts of deliveries 0 and 2.
    ''' </summary>
    Private Sub Fill_DeliveryConditions(ByVal MySerie As String, ByVal MyProfile As String)
        Dim indDelivery As Integer, indRow As Integer = 0
        grid_Delivery.Rows.Clear()
        For indDelivery = 1 To MyCatalogueAM.nbDelivery
            If MyCatalogueAM.Series(MySerie).Profiles(MyProfile).IDelivery(indDelivery - 1) = 1 Then
                grid_Delivery.Rows.Add()
                indRow += 1
                grid_Delivery(0, indRow - 1).Value = CStr(indRow)
                grid_Delivery(1, indRow - 1).Value = MyCatalogueAM.Delivery(indDelivery - 1)(ILangueDeliveryAM)
                grid_Delivery(1, indRow - 1).Selected = False
            End If
        Next indDelivery
        ' Wrapping is set on the column's cell template, after the rows have already been added.
        grid_Delivery.Columns(1).CellTemplate.Style.WrapMode = DataGridViewTriState.True
    End Sub

#End Region

#Region "grid_Steel (voir frm_CalculationNew_Steel.vb)"

#End Region

#Region "grid_Rolled"

    ''' <summary>
    ''' Refills the profile list for the chosen series. When OptionsDataBase.lSoftLimited is set,
    ''' only profiles marked lSoftCompatible are listed. Selecting the first entry fires
    ''' lst_Rolled_Profiles_SelectedIndexChanged, which calls ShowRolledProfile.
    ''' </summary>
    Private Sub lst_Rolled_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Rolled_Serie.SelectedIndexChanged

        If lst_Rolled_Serie.SelectedItems.Count > 0 Then
            lst_Rolled_Profiles.Items.Clear()
            Dim MySerieCourante As strucGamme = MyCatalogueAM.Series(CType(lst_Rolled_Serie.SelectedItems(0), String))
            For Each keyValue As KeyValuePair(Of String, cls_Section) In MySerieCourante.Profiles
                If keyValue.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then lst_Rolled_Profiles.Items.Add(keyValue.Value.Etiquette)
            Next keyValue
            ' The series is stored on MySection even when the filter leaves the profile list
            ' empty.
            MySection.Gamme = CStr(lst_Rolled_Serie.SelectedItems(0))
            If lst_Rolled_Profiles.Items.Count > 0 Then lst_Rolled_Profiles.SelectedIndex = 0
        End If

    End Sub

    Private Sub lst_Rolled_Profiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Rolled_Profiles.SelectedIndexChanged
        ' Every change of the rolled profile selection goes through ShowRolledProfile, including
        ' the one set by the series handler.
        ShowRolledProfile()
    End Sub

    ''' <summary>
    ''' With a profile selected, it switches MySection to a rolled catalogue section and loads it by
    ''' series and label. It then refreshes the delivery grid, the steel grid and the properties
    ''' grid, and sets the controls. With no profile selected, it hides the data controls and leaves
    ''' only OK enabled.
    ''' </summary>
    Private Sub ShowRolledProfile()

        Dim lChangeNuance As Boolean

        If lst_Rolled_Profiles.SelectedIndices.Count > 0 Then

            MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
            MySection.Gamme = CStr(lst_Rolled_Serie.SelectedItems(0))
            MySection.Etiquette = CStr(lst_Rolled_Profiles.SelectedItems(0))

            ' The steel, dimensions and properties must be loaded here before any grid is filled,
            ' because each grid below reads from MySection.
            MySection.TransfertFromNewBase(MySection.Gamme, MySection.Etiquette, lChangeNuance)

            Fill_DeliveryConditions(MySection.Gamme, MySection.Etiquette)
            ' The steel grid is refreshed with the grade, quality and reduction that the transfer
            ' just put on MySection.AcierNew.
            MAJ_grid_Steel(NewSteelBase, MyCatalogueAM.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)
            FillProperties()
            img_Profile.Invalidate()

            ' With the PriroNor version outside expert mode, S235 and S275 sections cannot be
            ' added.
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso InformationMEMBER.lExpertMode = False AndAlso (MySection.AcierNew.Nuance = "S235" OrElse MySection.AcierNew.Nuance = "S275") Then
                btn_Add.Enabled = False
            Else
                ' Add stays enabled unless expert mode and imposed fy are both on; in that case it
                ' is enabled only when txt_fy.Tag is empty.
                btn_Add.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse CBool(txt_fy.Tag = String.Empty)
            End If

            ' With an imposed fy in expert mode, the steel grid and reduction curve are hidden,
            ' since the grade does not set the strength.
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            lbl_Delivery.Visible = True
            grid_Delivery.Visible = True
            grid_Properties.Visible = True
            img_Profile.Visible = True

            ' Show Ajouter au catalogue
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            ' The fy entry box, its label and its unit appear only in expert mode with the
            ' imposed-fy box checked.
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

            ' OK follows the same rule as Add, without the grade restriction on the PriroNor
            ' version.
            btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse CBool(txt_fy.Tag = String.Empty)

        Else
            ' No profile is selected, so nothing can be added: the data controls are hidden and
            ' only OK remains usable.
            btn_Add.Enabled = False

            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False

            lbl_Delivery.Visible = False
            grid_Delivery.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False

            ' Show Ajouter au catalogue
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            btn_OK.Enabled = True


        End If

    End Sub

#End Region

#Region "Autres fonctions"

    ''' <summary>
    ''' Sizes grid_Steel to show every row up to NBLIGNESTEELMAX rows and caps it there. For
    ''' example, with a 20 px header, HEIGHSTEEL 18 and 3 rows, the height is 20 + 54 + 2 = 76 px.
    ''' </summary>
    Private Sub UpdateSize_grid_Steel()

        If grid_Steel.RowCount <= NBLIGNESTEELMAX Then
            grid_Steel.Height = grid_Steel.ColumnHeadersHeight + grid_Steel.RowCount * HEIGHSTEEL + 2
        Else
            grid_Steel.Height = grid_Steel.ColumnHeadersHeight + NBLIGNESTEELMAX * HEIGHSTEEL + 2
        End If

    End Sub

#End Region

#End Region

#End Region

#End Region

End Class
