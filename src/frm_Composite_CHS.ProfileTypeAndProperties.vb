' Part of the form that edits the exterior section of the current composite member,
' tabMembers(indMemberEnCours), through the working copy MySection and the working catalogue
' MyCatalogueDimensions. Choosing a profile family in lst_TypeOfProfile shows one of several
' overlapping group boxes. For the "by dimensions" choices it rebuilds MySection from the
' catalogue and keeps the steel already chosen. FillProperties writes the names, dimensions and
' computed section properties of MySection into a grid and resizes that grid so it stays above the
' drawing. Only the OK button calls UpdateData, which copies MySection and the working catalogue
' back into the member; Cancel closes without copying anything back.
Imports Cticm_Analys2D_A3C
Imports Cticm_LTBN_A3C
Imports A3C.Mod_Declarations

Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

#Region "Initialize Controls"
    ''' <summary>
    ''' Puts the RHS dimensions group exactly over grp_Rolled, so only one of the stacked groups
    ''' shows at a time, then lists the user-defined catalogue entries of type RHS_Dimensions by
    ''' dictionary key.
    ''' </summary>
    Private Sub Initialise_RHSDimensions()
        With grp_RHSDimensions
            .Top = grp_Rolled.Top
            .Left = grp_Rolled.Left
        End With

        With lst_RHSDimensions_Profiles
            .Items.Clear()
            ' Every family of user-defined profiles lives in the one MyCatalogueDimensions
            ' dictionary, so the type test is what keeps other families out of this list.
            For Each Profil As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions
                If Profil.Value.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions Then
                    .Items.Add(Profil.Key)
                End If
            Next
            ' by default, select the first item
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Same layout and filling as the RHS version, but it lists the catalogue entries of type
    ''' Welded_Dimensions.
    ''' </summary>
    Private Sub Initialise_PRSDimensions()
        With grp_PRSDimensions
            .Top = grp_Rolled.Top
            .Left = grp_Rolled.Left
        End With

        With lst_PRSDimensions_Profiles
            .Items.Clear()
            For Each Profil As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions
                If Profil.Value.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
                    .Items.Add(Profil.Key)
                End If
            Next
            ' by default, select the first item
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

#End Region

#Region "Update Data"
    ''' <summary>
    ''' Writes the form's working state back into the current member. The stored exterior section is
    ''' replaced only when it differs from MySection. The stored dimensions catalogue is rebuilt
    ''' only when it no longer matches the working catalogue.
    ''' </summary>
    Private Sub UpdateData()
        ' Récupération des données du formulaire
        If InformationMEMBER.lExpertMode Then
            ' The user-imposed yield strength flag is honoured only in expert mode; otherwise it
            ' is forced off even if the checkbox is ticked.
            MySection.AcierNew.lUser = chk_FyImposed.Checked
        Else
            MySection.AcierNew.lUser = False
        End If

        ' The member receives a new cls_Section built from MySection, so later edits to MySection
        ' on this form do not reach the member.
        Dim lSame As Boolean = tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.IsTheSameSection(MySection)
        If Not lSame Then
            tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior = New cls_Section(MySection)
        End If

        ' on vérifie si le catalogue a changé
        Dim lChanged As Boolean = (tabMembers(indMemberEnCours).CataloguePRSDimensions.Count = MyCatalogueDimensions.Count)
        ' même nombre de profilés : on vérifie que tout est identique
        If lChanged Then
            ' lChanged is True here only when the counts match, and it stays True only if every
            ' stored key also exists in the working catalogue with an equal value. Example: stored
            ' {A,B,C} against working {A,B,D} gives equal counts, but the lookup of C fails,
            ' lChanged becomes False and the loop stops. Stored 3 entries against working 4 gives
            ' False without entering the loop.
            For Each ProfilTrav As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
                ' The value stored under this particular key is compared using cls_Section's
                ' equality.
                If Not MyCatalogueDimensions.ContainsKey(ProfilTrav.Key) OrElse Not Object.Equals(MyCatalogueDimensions(ProfilTrav.Key), ProfilTrav.Value) Then
                    lChanged = False
                    Exit For
                End If
            Next
        End If
        ' A False value means the two catalogues differ, so the stored one is cleared and
        ' refilled.
        If Not lChanged Then
            ' on resauve le catalogue
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
            For Each ProfilTrav As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions
                ' Each entry is stored as a new cls_Section built from the working one, so the
                ' member's catalogue and MyCatalogueDimensions do not hold the same section
                ' objects.
                tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(ProfilTrav.Key, New cls_Section(ProfilTrav.Value))
            Next
        End If
    End Sub
#End Region

#Region "Controls Event"
    ''' <summary>
    ''' UpdateData must run before Close so the member is updated while the form's fields still hold
    ''' their values.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' on fait la mise à jour
        UpdateData()

        ' On referme la fenêtre
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling UpdateData, so nothing chosen on the form is written back to the
    ''' member.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' On referme la fenêtre
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hides all nine overlapping groups, then shows the one that matches the section family and
    ''' the chosen index. If no family test matches, or the index has no case, every group stays
    ''' hidden. sender is used late-bound, so its SelectedIndex is read at run time.
    ''' </summary>
    Private Sub lst_TypeOfProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_TypeOfProfile.SelectedIndexChanged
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
                Case 0 ' Profilé laminé
                    grp_Rolled.Visible = True
                    ShowRolledProfile()
                Case 1 ' section soudée du catalogue 
                    grp_PRSCatalogue.Visible = True
                    ShowPRSCatalogue()
                Case 2 ' Section soudée selon dimensions 
                    grp_PRSDimensions.Visible = True
                    ' Takes a copy of the current steel before MySection is replaced, so the grade
                    ' and settings survive the change of geometry.
                    Dim oldASTM As New Cls_SteelNew(MySection.AcierNew)
                    If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then
                        ' The dictionary is looked up with the displayed item, which works because
                        ' the Initialise_ methods fill these lists with the dictionary keys.
                        MySection = New cls_Section(MyCatalogueDimensions(lst_PRSDimensions_Profiles.SelectedItems(0)))
                    Else
                        ' Default section used when no catalogue entry is selected. FillProperties
                        ' shows dimensions multiplied by 1000, so 1.032 appears as "1032.0", in
                        ' line with the label 1032x200x16x6x0.
                        MySection = New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "PRS", "PRS 1032x200x16x6x0", 1.032, 0.2, 0.016, 0.006, 0.0)
                    End If
                    ' The steel copy is attached after construction, so whatever steel the
                    ' constructor or the catalogue entry carried is overwritten by the previous
                    ' choice.
                    MySection.AcierNew = New Cls_SteelNew(oldASTM)
                    ShowValuesPRSDimensions()
                    ShowPRSDimensions()
            End Select

        ElseIf IsCHS() Then
            Select Case sender.SelectedIndex
                Case 0 ' Profilé du catalogue
                    grp_CHS.Visible = True
                    ShowCHS()
                Case 1 ' Profilé selon dimensions 
                    grp_CHSDimensions.Visible = True
                    Dim oldASTM As New Cls_SteelNew(MySection.AcierNew)
                    If lst_CHSDimensions_Profiles.SelectedItems.Count > 0 Then
                        MySection = New cls_Section(MyCatalogueDimensions(lst_CHSDimensions_Profiles.SelectedItems(0)))
                    Else
                        ' Default circular section. Its outer diameter of 0.05 and thickness of
                        ' 0.004 show as "50.0" and "4.0" in the dimensions rows.
                        MySection = New cls_Section(enu_TypeOfProfile.CHS_Dimensions, "CHS", "50x4", 0.05, 0.004)
                    End If
                    MySection.AcierNew = New Cls_SteelNew(oldASTM)
                    ShowValuesCHSDimensions()
                    ShowCHSDimensions()
            End Select

        ElseIf IsSHS() Then
            Select Case sender.SelectedIndex
                Case 0 ' Profilé du catalogue
                    grp_SHS.Visible = True
                    ShowSHS()
                Case 1 ' Profilé selon dimensions 
                    grp_SHSDimensions.Visible = True
                    Dim oldASTM As New Cls_SteelNew(MySection.AcierNew)
                    If lst_SHSDimensions_Profiles.SelectedItems.Count > 0 Then
                        MySection = New cls_Section(MyCatalogueDimensions(lst_SHSDimensions_Profiles.SelectedItems(0)))
                    Else
                        ' Default square section. Its four values map in turn to the width,
                        ' thickness, inner radius and outer radius rows of FillProperties.
                        MySection = New cls_Section(enu_TypeOfProfile.SHS_Dimensions, "SHS", "50x4", 0.05, 0.004, 0.003, 0.006)
                    End If
                    MySection.AcierNew = New Cls_SteelNew(oldASTM)
                    ShowValuesSHSDimensions()
                    ShowSHSDimensions()
            End Select

        ElseIf IsRHS() Then
            Select Case sender.SelectedIndex
                Case 0 ' Profilé du catalogue
                    grp_RHS.Visible = True
                    ShowRHS()
                Case 1 ' Profilé selon dimensions 
                    grp_RHSDimensions.Visible = True
                    Dim oldASTM As New Cls_SteelNew(MySection.AcierNew)
                    If lst_RHSDimensions_Profiles.SelectedItems.Count > 0 Then
                        MySection = New cls_Section(MyCatalogueDimensions(lst_RHSDimensions_Profiles.SelectedItems(0)))
                    Else
                        ' Default rectangular section, labelled 60x30x4, giving H 0.06 and B 0.03
                        ' with thickness and radii after them. The last Boolean argument is passed
                        ' as it stands.
                        MySection = New cls_Section(enu_TypeOfProfile.RHS_Dimensions, "RHS", "60x30x4", 0.06, 0.03, 0.004, 0.003, 0.006, True)
                    End If
                    MySection.AcierNew = New Cls_SteelNew(oldASTM)
                    ShowValuesRHSDimensions()
                    ShowRHSDimensions()
            End Select
        End If

        ' Forces the profile drawing to repaint for the new MySection.
        img_Profile.Invalidate()
        MAJ_DBVersions()

    End Sub
#End Region

#Region "Show Graphics"
    ''' <summary>
    ''' Rebuilds grid_Properties from MySection. It writes the header rows, the family-specific
    ''' dimension rows, a bold properties header and then one row per entry of tab_Properties.
    ''' Column 0 holds the label with its unit and column 1 holds the value.
    ''' </summary>
    Private Sub FillProperties()
        With grid_Properties
            .Rows.Clear()

            Dim j As Integer

            ' Iterates the enum range from Name to Geometry, so the header rows follow the enum's
            ' order. Values inside that range with no case below get an empty value cell.
            For i As enu_Contents = enu_Contents.Name To enu_Contents.Geometry
                With grid_Properties
                    .Rows.Add()
                    j = .Rows.Count - 1
                    .Rows(j).Height = ROWHEIGHT

                    .Item(0, j).Value = tab_Contents(i)

                    Dim Texte As String = String.Empty
                    Select Case i
                    ' Nom de profilé
                        Case enu_Contents.Name
                            Texte = MySection.Etiquette
                    ' Famille de profilé
                        Case enu_Contents.Type
                            Texte = lst_TypeOfProfile.SelectedItem
                    ' Nuance d'acier
                        Case enu_Contents.Grade
                            ' When the yield strength is imposed by the user, the grade, quality
                            ' and reduction cells are left blank, because the catalogue steel is
                            ' then not what sets fy.
                            If Not chk_FyImposed.Checked Then
                                Texte = MySection.AcierNew.Nuance
                            Else
                                Texte = String.Empty
                            End If
                    ' Qualité d'acier
                        Case enu_Contents.Quality
                            If Not chk_FyImposed.Checked Then
                                Texte = MySection.AcierNew.Qualite
                            Else
                                Texte = String.Empty
                            End If
                    ' fy réduit
                        Case enu_Contents.Reduction
                            If Not chk_FyImposed.Checked Then
                                Texte = MySection.AcierNew.Reduction
                            Else
                                Texte = String.Empty
                            End If
                    ' Entête des dimensions
                        Case enu_Contents.Geometry
                            ' The Geometry row is a bold section title with no value; the
                            ' dimension rows follow it.
                            .Item(0, j).Style.Font = FontBold
                    End Select
                    .Item(1, j).Value = Texte

                End With
            Next

            ' The dimensions block depends on the section type. CHS, SHS and RHS each have their
            ' own label table, and every other type falls to the I-section layout in Case Else.
            ' Each value is multiplied by 1000 and formatted with one decimal, so a thickness of
            ' 0.004 shows as "4.0".
            Select Case MySection.TypeOfProfile
                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                    ' Dimensions du profilé
                    For k As Integer = 0 To tab_Dimensions_CHS.GetUpperBound(0)

                        With grid_Properties
                            .Rows.Add()
                            j = .Rows.Count - 1
                            .Rows(j).Height = ROWHEIGHT

                            .Item(0, j).Value = tab_Dimensions_CHS(k)
                            Dim Texte As String = String.Empty
                            Select Case k
                                Case 0
                                    ' Diamètre extérieur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Dext * 1000.0, "0.0")
                                Case 1
                                    ' Epaisseur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.t * 1000.0, "0.0")
                            End Select
                            .Item(1, j).Value = Texte
                        End With
                    Next
                Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                    ' Dimensions du profilé
                    For k As Integer = 0 To tab_Dimensions_SHS.GetUpperBound(0)

                        With grid_Properties
                            .Rows.Add()
                            j = .Rows.Count - 1
                            .Rows(j).Height = ROWHEIGHT

                            .Item(0, j).Value = tab_Dimensions_SHS(k)
                            Dim Texte As String = String.Empty
                            Select Case k
                                Case 0
                                    ' Largeur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.B * 1000.0, "0.0")
                                Case 1
                                    ' Epaisseur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.t * 1000.0, "0.0")
                                Case 2
                                    ' Rayon intérieur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Rint * 1000.0, "0.0")
                                Case 3
                                    ' Rayon extérieur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Rext * 1000.0, "0.0")
                            End Select
                            .Item(1, j).Value = Texte
                        End With
                    Next

                ' The Case order is unimportant here. k follows the order of tab_Dimensions_RHS,
                ' where index 0 is the height H and index 1 is the width B.
                Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                    ' Dimensions du profilé
                    For k As Integer = 0 To tab_Dimensions_RHS.GetUpperBound(0)

                        With grid_Properties
                            .Rows.Add()
                            j = .Rows.Count - 1
                            .Rows(j).Height = ROWHEIGHT

                            .Item(0, j).Value = tab_Dimensions_RHS(k)
                            Dim Texte As String = String.Empty

                            Select Case k
                                Case 1
                                    ' Largeur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.B * 1000.0, "0.0")
                                Case 0
                                    ' Hauteur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.H * 1000.0, "0.0")
                                Case 2
                                    ' Epaisseur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.t * 1000.0, "0.0")
                                Case 3
                                    ' Rayon intérieur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Rint * 1000.0, "0.0")
                                Case 4
                                    ' Rayon extérieur 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Rext * 1000.0, "0.0")
                            End Select
                            .Item(1, j).Value = Texte
                        End With
                    Next

                ' Covers rolled profiles and welded sections from the catalogue or from
                ' dimensions. The web height comes from the method Hw() and not from a stored
                ' field.
                Case Else
                    ' Dimensions du profilé
                    For k As Integer = 0 To tab_Dimensions_I.GetUpperBound(0)

                        With grid_Properties
                            .Rows.Add()
                            j = .Rows.Count - 1
                            .Rows(j).Height = ROWHEIGHT

                            .Item(0, j).Value = tab_Dimensions_I(k)
                            Dim Texte As String = String.Empty

                            Select Case k
                                Case 0
                                    ' Largeur des semelles 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Bf * 1000.0, "0.0")
                                Case 1
                                    ' Epaisseur des semelles 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Tf * 1000.0, "0.0")
                                Case 2
                                    ' Hauteur de l'âme 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Hw() * 1000.0, "0.0")
                                Case 3
                                    ' Epaisseur de l'âme 
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Tw * 1000.0, "0.0")
                                Case 4
                                    ' Rayon de conge
                                    .Item(0, j).Value &= " [" & tabLengthUnits(2) & "]"
                                    Texte = Format(MySection.Rc * 1000.0, "0.0")
                            End Select
                            .Item(1, j).Value = Texte
                        End With
                    Next

            End Select

            ' Ajout des propriétés de la section
            With grid_Properties
                .Rows.Add()
                j = .Rows.Count - 1
                .Rows(j).Height = ROWHEIGHT
                ' Index 6 of tab_Contents is the title row for the section properties block.
                .Item(0, j).Value = tab_Contents(6)
                .Item(0, j).Style.Font = FontBold
            End With

            For k As Integer = 0 To tab_Properties.GetUpperBound(0)
                With grid_Properties
                    .Rows.Add()
                    j = .Rows.Count - 1
                    .Rows(j).Height = ROWHEIGHT
                    .Item(0, j).Value = tab_Properties(k)
                    Dim Texte As String = String.Empty
                    Select Case k
                        ' The yield strength row is filled only when a grade is set or fy is
                        ' imposed. Filling it also updates MySection: it syncs lUser with the
                        ' checkbox and, when an imposed value is still 0, seeds it from StockFy.
                        ' LimiteFy() is divided by 1000 and shown with no decimals under the MPa
                        ' label.
                        Case 0
                            .Item(0, j).Value &= " [MPa]"
                            If MySection.AcierNew.Nuance <> String.Empty OrElse chk_FyImposed.Checked Then
                                MySection.AcierNew.lUser = chk_FyImposed.Checked
                                If MySection.AcierNew.lUser AndAlso MySection.AcierNew.FyImpose = 0.0 Then
                                    MySection.AcierNew.FyImpose = StockFy
                                End If
                                Texte = Format(MySection.LimiteFy() / 1000.0, "0")
                            End If
                        Case 1
                            .Item(0, j).Value &= " [kg/m]"
                            ' Mass per metre is the area times RHOACIER, shown with two decimals.
                            Texte = Format(MySection.Area() * RHOACIER, "0.00")
                        Case 2
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^2]"
                            ' The factors 10000, 10^8, 10^6 and 10^12 match lengths scaled by 100
                            ' and raised to the power in each label (^2, ^4, ^3, ^6). For example,
                            ' an area of 0.0006 is passed on as 6.
                            Texte = GetStringInUnit(MySection.Area() * 10000, Enum_TypeOfVariable.None, False)
                        Case 3
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^2]"
                            Texte = GetStringInUnit(MySection.Avy() * 10000, Enum_TypeOfVariable.None, False)
                        Case 4
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^2]"
                            ' The shear area about z depends on the Eta factor of the current
                            ' member, so it can differ between members that share the same
                            ' section.
                            Texte = GetStringInUnit(MySection.Avz(tabMembers(indMemberEnCours).ECFactors.Eta) * 10000.0, Enum_TypeOfVariable.None, False)
                        Case 5
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^4]"
                            Texte = GetStringInUnit(MySection.Iyy() * 10 ^ 8, Enum_TypeOfVariable.None, False)
                        Case 6
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^4]"
                            Texte = GetStringInUnit(MySection.Izz() * 10 ^ 8, Enum_TypeOfVariable.None, False)
                        Case 7
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^3]"
                            Texte = GetStringInUnit(MySection.Wely() * 10 ^ 6, Enum_TypeOfVariable.None, False)
                        Case 8
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^3]"
                            Texte = GetStringInUnit(MySection.Welz() * 10 ^ 6, Enum_TypeOfVariable.None, False)
                        Case 9
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^3]"
                            Texte = GetStringInUnit(MySection.Wply() * 10 ^ 6, Enum_TypeOfVariable.None, False)
                        Case 10
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^3]"
                            Texte = GetStringInUnit(MySection.Wplz() * 10 ^ 6, Enum_TypeOfVariable.None, False)
                        Case 11
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^4]"
                            Texte = GetStringInUnit(MySection.It() * 10 ^ 8, Enum_TypeOfVariable.None, False)
                        Case 12
                            .Item(0, j).Value &= " [" & tabLengthUnits(1) & "^6]"
                            Texte = GetStringInUnit(MySection.Iw() * 10 ^ 12, Enum_TypeOfVariable.None, False)
                    End Select
                    .Item(1, j).Value = Texte
                End With
            Next

            ' On vide la DataGridView des lignes sélectionnées
            .ClearSelection()

            ' On s'assure de la bonne taille de la grille
            .Height = CInt(Math.Min(Math.Floor((img_Profile.Location.Y - grid_Properties.Location.Y - 11) / ROWHEIGHT), grid_Properties.RowCount) * ROWHEIGHT + 3)

            ' On rafraichit la représentation graphique du profilé
            img_Profile.Invalidate()
        End With
    End Sub

    ''' <summary>
    ''' Lists the delivery conditions whose flag is 1 for the given series and profile in the AM
    ''' catalogue. Rows are numbered in sequence from 1 and labelled in the language chosen by
    ''' ILangueDeliveryAM. Example: flags 1,0,1 give row "1" with the first label and row "2" with
    ''' the third.
    ''' </summary>
    Private Sub Fill_DeliveryConditions(ByVal MySerie As String, ByVal MyProfile As String)
        Dim iRow As Integer = 0
        Dim iCol As Integer

        With grid_Delivery
            .Rows.Clear()
            For iCol = 1 To MyCatalogueAM.nbDelivery
                ' The loop runs from 1 to nbDelivery, but the flag and label arrays are read with
                ' iCol - 1 because they start at 0.
                If MyCatalogueAM.Series(MySerie).Profiles(MyProfile).IDelivery(iCol - 1) = 1 Then
                    ' Ajout de la ligne dans la GridView
                    .Rows.Add()
                    ' iRow counts only the rows actually added, so numbering has no gaps where a
                    ' flag is 0.
                    iRow += 1
                    ' Ajout d'un numéro
                    .Item(0, iRow - 1).Value = CStr(iRow)
                    ' Ajout du type de PV
                    .Item(1, iRow - 1).Value = MyCatalogueAM.Delivery(iCol - 1)(ILangueDeliveryAM)
                    .Item(1, iRow - 1).Selected = False
                End If
            Next
            ' La dernière colonne (libellé des types de PV) doit passer à la ligne
            .Columns(1).CellTemplate.Style.WrapMode = DataGridViewTriState.True
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Refills the rolled profile list from the selected series and records that series as
    ''' MySection.Gamme. If the selection is empty, nothing changes.
    ''' </summary>
    Private Sub lst_Rolled_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Rolled_Serie.SelectedIndexChanged
        If lst_Rolled_Serie.SelectedItems.Count > 0 Then
            lst_Rolled_Profiles.Items.Clear()

            Dim MyGamme As strucGamme
            MyGamme = MyCatalogueAM.Series(lst_Rolled_Serie.SelectedItems(0))
            ' Ajout de la gamme
            For Each tmpProfil As KeyValuePair(Of String, cls_Section) In MyGamme.Profiles
                ' A profile is listed if it is marked compatible or if the database options do not
                ' limit profiles. When the limit is on, incompatible profiles are hidden.
                If tmpProfil.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then
                    ' The list shows each profile's Etiquette and not its dictionary key.
                    lst_Rolled_Profiles.Items.Add(tmpProfil.Value.Etiquette)
                End If
            Next
            MySection.Gamme = lst_Rolled_Serie.SelectedItems(0)
            ' Selecting the first profile raises SelectedIndexChanged on lst_Rolled_Profiles, so
            ' the handler below shows that profile.
            If lst_Rolled_Profiles.Items.Count > 0 Then lst_Rolled_Profiles.SelectedIndex = 0
        End If
    End Sub

#Region "Change Section"
    ''' <summary>
    ''' Every change in the rolled profile list, including the automatic first selection made when
    ''' the series changes, goes through ShowRolledProfile.
    ''' </summary>
    Private Sub lst_Rolled_Profiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Rolled_Profiles.SelectedIndexChanged
        ' Choix du profilé roulé
        ShowRolledProfile()
    End Sub

#End Region

End Class
