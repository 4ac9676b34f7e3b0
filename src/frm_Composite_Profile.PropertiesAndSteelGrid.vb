' Fills and keeps in step the panels of the composite-profile form that describe the chosen steel
' section: the properties grid, the delivery-conditions grid, the rolled-profile lists and the
' steel grade grid. Picking a series refills the profile list and selects its first profile, and
' ShowRolledProfile then loads that profile from the catalogue into MyCompositeSection.Section
' before rebuilding the delivery and steel grids. MAJ_grid_Steel selects a row in grid_Steel, and
' grid_Steel_SelectionChanged copies that steel into Section.AcierNew and calls FillProperties, so
' the properties grid always shows the steel last chosen. All methods share
' MyCompositeSection.Section, NewSteelBase, MyNewCatalogue and the expert-mode and imposed-fy
' flags, which also decide which controls are shown and whether btn_OK is enabled.
' Update_ParametresAffichage works apart from the grids and computes the drawing scale for the
' section image.
Partial Public Class frm_Composite_Profile
    Inherits System.Windows.Forms.Form

#Region "Functions' effects"

#Region "effects for properties"

    ''' <summary>
    ''' Rebuilds grid_Properties from scratch, one row per label in tab_Contents, with the value
    ''' column taken from the current section. The row index selects the value, so the order of
    ''' tab_Contents must match the Case numbers below. Any row past 24 gets its label and an empty
    ''' value.
    ''' </summary>
    Private Sub FillProperties()

        '---------------------------------------------------------------------
        ' Description : Fills properties grid
        ' Parameters  : -
        ' Output      : -

        Dim indice As Integer
        Dim indLigne As Integer
        ' Value text for the second column; reset to empty for every row so that heading rows and
        ' unhandled rows stay blank.
        Dim tmp As String

        'Initialisations
        '---------------
        grid_Properties.Rows.Clear()

        '----------------------------------
        ' Fill rows by characteristic values
        '----------------------------------
        For indice = 0 To tab_Contents.GetUpperBound(0)

            grid_Properties.Rows.Add()
            indLigne = grid_Properties.Rows.Count - 1
            grid_Properties.Rows(indLigne).Height = ROWHEIGHT
            ' The label cell gets a unit suffix appended in the Case branches below, so it is
            ' written first.
            grid_Properties.Item(0, indLigne).Value = tab_Contents(indice)

            tmp = String.Empty
            Select Case indice

                Case 0
                    tmp = MyCompositeSection.Section.Etiquette

                Case 1
                    tmp = CStr(lst_TypeOfProfile.SelectedItem)

                Case 2
                    ' Grade, quality and reduction come from the chosen steel only when fy is not
                    ' imposed by the user; with an imposed fy these rows are left blank.
                    If Not chk_FyImposed.Checked Then
                        tmp = MyCompositeSection.Section.AcierNew.Nuance
                    Else
                        tmp = String.Empty
                    End If

                Case 3
                    If Not chk_FyImposed.Checked Then
                        tmp = MyCompositeSection.Section.AcierNew.Qualite
                    Else
                        tmp = String.Empty
                    End If

                Case 4
                    If Not chk_FyImposed.Checked Then
                        tmp = MyCompositeSection.Section.AcierNew.Reduction
                    Else
                        tmp = String.Empty
                    End If

                Case 5, 11
                    ' Rows 5 and 11 are group headings: bold label and no value.
                    grid_Properties.Item(0, indLigne).Style.Font = FontBold

                    '-- lengths

                Case 6
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(2) & "]"
                    ' Dimensions are scaled by 1000 and shown with one decimal, e.g. Bf = 0.2 is
                    ' shown as "200.0".
                    tmp = Format(MyCompositeSection.Section.Bf * 1000, "0.0")

                Case 7
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(2) & "]"
                    tmp = Format(MyCompositeSection.Section.Tf * 1000, "0.0")

                Case 8
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(2) & "]"
                    tmp = Format(MyCompositeSection.Section.Hw * 1000, "0.0")

                Case 9
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(2) & "]"
                    tmp = Format(MyCompositeSection.Section.Tw * 1000, "0.0")

                Case 10
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(2) & "]"
                    tmp = Format(MyCompositeSection.Section.Rc * 1000, "0.0")

                    '--Steel

                Case 12
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [MPa]"
                    ' fy is shown only when a grade is chosen or fy is imposed, so an empty steel
                    ' selection leaves this row blank.
                    If Not (MyCompositeSection.Section.AcierNew.Nuance = String.Empty) OrElse chk_FyImposed.Checked Then
                        ' This row changes the section as well as reading it: lUser follows the
                        ' checkbox, and FyImpose is set from StockFy before LimiteFy is read, so
                        ' the imposed value is the one shown.
                        MyCompositeSection.Section.AcierNew.lUser = chk_FyImposed.Checked
                        If MyCompositeSection.Section.AcierNew.lUser Then
                            MyCompositeSection.Section.AcierNew.FyImpose = StockFy
                        End If
                        ' LimiteFy is divided by 1000 and rounded to a whole number, e.g. 235000
                        ' gives "235".
                        tmp = Format(MyCompositeSection.Section.LimiteFy / 1000.0, "0")
                    End If

                Case 13
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [kg/m]"
                    ' Mass per length is the section area times RHOACIER, with two decimals.
                    tmp = Format(MyCompositeSection.Section.Area() * RHOACIER, "0.00")

                    ' Areas

                Case 14
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) & "^2]"
                    ' Areas are scaled by 10000, e.g. an area of 0.0053 is shown as "53.00".
                    tmp = Format(MyCompositeSection.Section.Area() * 10000, "0.00")

                Case 15
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) & "^2]"
                    tmp = Format(MyCompositeSection.Section.Avy() * 10000, "0.00")

                Case 16
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) & "^2]"
                    ' The shear area Avz depends on the Eta factor of the member at
                    ' indMemberEnCours, so that index must point to a valid entry of tabMembers
                    ' when this row is filled.
                    tmp = Format(MyCompositeSection.Section.Avz(tabMembers(indMemberEnCours).ECFactors.Eta) * 10000, "0.00")

                    '-- Resistance moments

                Case 17
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^4]"
                    ' Second moments are scaled by 100^4 (1e8) and the warping constant below by
                    ' 100^6; section moduli by 100^3.
                    tmp = Format(MyCompositeSection.Section.Iyy() * 100 ^ 4, "0")

                Case 18
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^4]"
                    tmp = Format(MyCompositeSection.Section.Izz() * 100 ^ 4, "0")

                Case 19
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^3]"
                    tmp = Format(MyCompositeSection.Section.Wely() * 100 ^ 3, "0.0")

                Case 20
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^3]"
                    tmp = Format(MyCompositeSection.Section.Welz() * 100 ^ 3, "0.0")

                Case 21
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^3]"
                    tmp = Format(MyCompositeSection.Section.Wply() * 100 ^ 3, "0.0")

                Case 22
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^3]"
                    tmp = Format(MyCompositeSection.Section.Wplz() * 100 ^ 3, "0.0")

                Case 23
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^4]"
                    tmp = Format(MyCompositeSection.Section.It * 100 ^ 4, "0.00")

                Case 24
                    grid_Properties.Item(0, indLigne).Value = grid_Properties.Item(0, indLigne).Value & " [" & tabLengthUnits(1) + "^6]"
                    tmp = Format(MyCompositeSection.Section.Iw * 100 ^ 6, "0")

            End Select
            grid_Properties.Item(1, indLigne).Value = tmp

        Next

        ' Clears the default selection that the grid makes when rows are added.
        grid_Properties.ClearSelection()
        ' Shows as many whole rows as fit between the top of the grid and 18 pixels above the
        ' profile image, capped at the real row count, plus 3 pixels. Example: image at Y 400,
        ' grid at Y 100 and ROWHEIGHT 20 give Floor(282 / 20) = 14 rows, so with 25 rows the
        ' height is 14 * 20 + 3 = 283.
        grid_Properties.Height = Math.Min(Math.Floor(((img_Profile.Location.Y - grid_Properties.Location.Y - 18) / ROWHEIGHT)), grid_Properties.RowCount) * ROWHEIGHT + 3

        ' Repaints the section drawing so that it matches the values just listed.
        img_Profile.Invalidate()

    End Sub

#End Region

#Region "effects for delivery conditions"

    ''' <summary>
    ''' Lists the delivery conditions flagged for one catalogue profile; MySerie and MyProfile must
    ''' be existing keys of MyNewCatalogue.Series and its Profiles, or the lookup fails.
    ''' </summary>
    Private Sub Fill_DeliveryConditions(ByVal MySerie As String, ByVal MyProfile As String)

        '-------------------------------------------------------------------------------------
        ' Description : Fills grid_Delivery with the catalogue defined by MySerie and MyProfile
        ' Parameters  : MySerie, Name of the serie
        '               MyProfile, Name of the profile
        ' Output      : -
        '-------------------------------------------------------------------------------------

        Dim indiceDelivery As Integer
        ' Counts the rows added so far; it is both the number shown in the first column and, minus
        ' one, the index of the row just added.
        Dim nDelivery As Integer

        nDelivery = 0
        grid_Delivery.Rows.Clear()

        For indiceDelivery = 1 To MyNewCatalogue.nbDelivery
            ' IDelivery is indexed from 0 while the loop counts from 1, hence the - 1. Only
            ' entries equal to 1 are listed. Example: flags {1, 0, 1} give rows "1" with
            ' Delivery(0) and "2" with Delivery(2).
            If MyNewCatalogue.Series(MySerie).Profiles(MyProfile).IDelivery(indiceDelivery - 1) = 1 Then
                grid_Delivery.Rows.Add()
                nDelivery = nDelivery + 1
                grid_Delivery.Item(0, nDelivery - 1).Value = CStr(nDelivery)
                ' The text is taken in the column of the current language, ILangueDelivery.
                grid_Delivery.Item(1, nDelivery - 1).Value = MyNewCatalogue.Delivery(indiceDelivery - 1)(ILangueDelivery)
                grid_Delivery.Item(1, nDelivery - 1).Selected = False
            End If
        Next indiceDelivery

        grid_Delivery.Columns(1).CellTemplate.Style.WrapMode = DataGridViewTriState.True

    End Sub

#End Region

#Region "effects for rolled profiles"

    ''' <summary>
    ''' Refills the profile list when a series is chosen and does nothing while no series is
    ''' selected.
    ''' </summary>
    Private Sub lst_Rolled_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Rolled_Serie.SelectedIndexChanged

        '----------------------------------
        ' Description : Update rolled profiles panel
        ' Parameters  : -
        ' Output      : -

        'Initialisations
        '---------------
        If lst_Rolled_Serie.SelectedItems.Count > 0 Then
            lst_Rolled_Profiles.Items.Clear()

            For Each KVP As KeyValuePair(Of String, cls_Section) In MyNewCatalogue.Series.Item(lst_Rolled_Serie.SelectedItems(0)).Profiles
                ' A profile is listed when it is marked compatible or when the database options do
                ' not restrict profiles to compatible ones.
                If KVP.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then
                    lst_Rolled_Profiles.Items.Add(KVP.Value.Etiquette)
                End If
            Next

            MyCompositeSection.Section.Gamme = lst_Rolled_Serie.SelectedItems(0)
            ' Items.Clear reset the selection, so selecting the first entry raises
            ' lst_Rolled_Profiles.SelectedIndexChanged and loads that profile through
            ' ShowRolledProfile.
            lst_Rolled_Profiles.SelectedIndex = 0
        End If

    End Sub

    Private Sub lst_Rolled_Profiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Rolled_Profiles.SelectedIndexChanged

        ShowRolledProfile()

    End Sub

    ''' <summary>
    ''' Loads the selected catalogue profile into the section and refreshes every panel that depends
    ''' on it. With no profile selected it hides those panels and enables btn_OK.
    ''' </summary>
    Private Sub ShowRolledProfile()

        '-----------------------------------------------------
        ' Description : Shows the current profile in composite_profile part
        ' Parameters  : -
        ' Output : -
        '----------------------------------------------------

        Dim lDefault As Boolean

        ' Gamme and Etiquette are set before TransfertFromNewBase, which is called with them as
        ' keys; the delivery and steel grids are rebuilt only after the section holds the new
        ' data.
        If lst_Rolled_Profiles.SelectedIndices.Count > 0 Then

            'Initialisations
            '---------------
            MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
            MyCompositeSection.Section.Gamme = lst_Rolled_Serie.SelectedItems(0)
            MyCompositeSection.Section.Etiquette = lst_Rolled_Profiles.SelectedItems(0)

            MyCompositeSection.Section.TransfertFromNewBase(MyCompositeSection.Section.Gamme, MyCompositeSection.Section.Etiquette, lDefault)
            Fill_DeliveryConditions(MyCompositeSection.Section.Gamme, MyCompositeSection.Section.Etiquette)

            With MyCompositeSection.Section

                ' The current grade, quality and reduction are passed by value before the grid is
                ' rebuilt, so MAJ_grid_Steel can find and reselect them even if clearing the grid
                ' empties AcierNew through grid_Steel_SelectionChanged.
                MAJ_grid_Steel(NewSteelBase, MyNewCatalogue.CorIndStd, OptionsDataBase.ChoiceSteel, .AcierNew.Nuance, .AcierNew.Qualite, .AcierNew.Reduction)

            End With

            ' Runs after the steel grid so that the grade, quality and fy rows show the steel that
            ' the grid has just selected.
            FillProperties()
            img_Profile.Invalidate()

            'Display's elements
            '------------------
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode AndAlso
               (MyCompositeSection.Section.AcierNew.Nuance = "S235" OrElse MyCompositeSection.Section.AcierNew.Nuance = "S275") Then
                ' Version Garledor

                btn_OK.Enabled = False
                lbl_tecom1.Visible = True
                lbl_tecom2.Visible = True
                lnk_tecom.Visible = True

            Else

                ' btn_OK stays enabled unless expert mode and imposed fy are both on while
                ' txt_fy.Tag is not empty.
                btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty
                lbl_tecom1.Visible = False
                lbl_tecom2.Visible = False
                lnk_tecom.Visible = False

            End If

            ' The steel grid and the reduction-curve image are hidden when an expert user imposes
            ' fy, because the grade then plays no part in the values shown.
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            lbl_Delivery.Visible = True
            grid_Delivery.Visible = True
            grid_Properties.Visible = True
            img_Profile.Visible = True
        Else
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            lbl_Delivery.Visible = False
            grid_Delivery.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            lbl_tecom1.Visible = False
            lbl_tecom2.Visible = False
            lnk_tecom.Visible = False
            btn_OK.Enabled = True
        End If

    End Sub

#End Region

#Region "effects for steel"

    ''' <summary>
    ''' Sizes grid_Steel to its rows, up to NBLIGNESTEELMAX rows; past that limit the height stops
    ''' growing and the grid scrolls. The extra 2 pixels are added in both cases.
    ''' </summary>
    Private Sub UpdateSize_grid_Steel()

        '-----------------------------------------------------------------------
        '   Description : Sets the height of the steel grid according to number of steel we want to display
        '   Parameters  : -
        '   Output      : -
        '------------------------------------------------------------------------

        If grid_Steel.RowCount <= NBLIGNESTEELMAX Then
            grid_Steel.Height = grid_Steel.ColumnHeadersHeight + grid_Steel.RowCount * HEIGHSTEEL + 2
        Else
            grid_Steel.Height = grid_Steel.ColumnHeadersHeight + NBLIGNESTEELMAX * HEIGHSTEEL + 2
        End If

    End Sub

    ''' <summary>
    ''' Appends one row to grid_Steel for MySteel. lNewGrade and lNewQualite tell whether this row
    ''' starts a new grade or a new quality compared with the row above.
    ''' </summary>
    Private Sub AddLigneTableauAcier(ByVal MySteel As strucAcierLocal, ByVal lNewGrade As Boolean, ByVal lNewQualite As Boolean)

        'Initialisations
        '---------------
        grid_Steel.Rows.Add()
        ' After Rows.Add the new row is the last one, so iLigne - 1 is its index.
        Dim iLigne = grid_Steel.RowCount
        grid_Steel.Rows(iLigne - 1).Height = 18

        'Grade
        '-----
        grid_Steel.Item(col_Steel_Grade.Index, iLigne - 1).Value = MySteel.Nuance
        If lNewGrade Then
            grid_Steel.Item(col_Steel_Grade.Index, iLigne - 1).Style.ForeColor = ColorGrade
        Else
            ' A repeated grade is still stored in the cell but painted in the grid's background
            ' colour, so only the first row of each grade shows it; grid_Steel_SelectionChanged
            ' still reads the stored value.
            grid_Steel.Item(col_Steel_Grade.Index, iLigne - 1).Style.ForeColor = grid_Steel.BackgroundColor
        End If

        'Quality
        '-------
        grid_Steel.Item(col_Steel_Quality.Index, iLigne - 1).Value = MySteel.Qualite
        ' A quality is shown again whenever the grade changes, even if the quality text is the
        ' same as in the row above.
        If lNewGrade Or lNewQualite Then
            ' If it is the first line for this quality
            If MySteel.Qualite = "HISTAR" Then
                ' The HISTAR quality gets its own colour.
                grid_Steel.Item(col_Steel_Quality.Index, iLigne - 1).Style.ForeColor = ColorGridHI
            Else
                grid_Steel.Item(col_Steel_Quality.Index, iLigne - 1).Style.ForeColor = SystemColors.ControlText
            End If
        Else
            ' else : write quality in background color
            grid_Steel.Item(col_Steel_Quality.Index, iLigne - 1).Style.ForeColor = grid_Steel.BackgroundColor
        End If

        'reduction curve
        '---------------
        grid_Steel.Item(col_Steel_Curve.Index, iLigne - 1).Value = MySteel.Reduc
        grid_Steel.Item(col_Steel_Curve.Index, iLigne - 1).Style.ForeColor = SystemColors.ControlText

        'Back color
        '----------
        For i = 0 To 2
            ' Only columns 0 to 2 are tinted: steels that are not available for the profile get
            ' ColorNotCompatible.
            If MySteel.lAvailable Then ' Compatible Steel
                grid_Steel.Item(i, iLigne - 1).Style.BackColor = grid_Steel.BackgroundColor
            Else
                grid_Steel.Item(i, iLigne - 1).Style.BackColor = ColorNotCompatible
            End If
        Next

        'Standard
        '--------
        grid_Steel.Item(col_Steel_Standard.Index, iLigne - 1).Value = MySteel.Norme
    End Sub

    ''' <summary>
    ''' Decides whether one steel entry (grade, quality, standard, reduction curve) belongs in the
    ''' list for MySection, and also returns through lIsNuanceCompatibleProfile whether the standard
    ''' suits the profile type. The four keys must exist in NewSteelBase, or the lookups fail.
    ''' </summary>
    Private Function SteelIsToDisplay(ByVal MySection As cls_Section,
                                      ByVal MyNuance As String, ByVal MyQualite As String,
                                      ByVal MyNorme As String, ByVal MyReduction As String,
                                      ByVal MyChoiceAcier As EnuChoiceAcier,
                                      ByRef lIsNuanceCompatibleProfile As Boolean) As Boolean

        '-------------------------------------------------------------------------------------------
        '   Description : Returns TRUE if the steel is compatible with the current profile
        '   Parameters  : MySection, section we want to assess the compatibility with steel
        '                       MyNuance, Grade's name to check
        '                       MyQualite, Quality's name to check
        '                       MyNorme, Standard's name to check
        '                       MyReduction, Reduction's name to check
        '                       MyChoiceAcier, Choice of displayed steels
        '                       lIsNuanceCompatibleProfile : is grade compatible with rolled profile ?
        '   Output      : -
        '-------------------------------------------------------------------------------------------

        Dim epMaxSteel As Double
        Dim indexStandard As Integer
        Dim lBase As Boolean
        Dim lThick As Boolean

        ' The result is the display rule for MyChoiceAcier combined with the thickness limit
        ' below.
        Dim lCompatibility As Boolean = True

        'Get the maximum thick for fillets
        epMaxSteel = Math.Max(MySection.Tf, MySection.Tw)

        'Is the steel grade normed for this standard ?
        lBase = (NewSteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorme).ReductionCurv(MyReduction).iBase = 1)

        'Get standard index, with respect to the type of profile
        indexStandard = NewSteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorme).ReductionCurv(MyReduction).StIndex
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue
                ' For a rolled profile, the standard index is mapped through CorIndStd to a
                ' 1-based position in the profile's IStandard flags, and a flag of 1 means
                ' compatible. For other profile types the ByRef value is left as the caller passed
                ' it.
                lIsNuanceCompatibleProfile = (MySection.IStandard(MyNewCatalogue.CorIndStd(indexStandard) - 1) = 1)

            Case enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Select Case indexStandard
                    ' Welded profiles accept standard indices 1 to 3 only.
                    Case 1, 2, 3
                        lIsNuanceCompatibleProfile = True
                    Case Else
                        lIsNuanceCompatibleProfile = False
                End Select

        End Select

        'Displayed Steel
        '---------------
        Select Case MyChoiceAcier

            Case EnuChoiceAcier.AllSteel
                lCompatibility = True

            Case EnuChoiceAcier.BaseAndStandardSteels
                lCompatibility = (lBase OrElse lIsNuanceCompatibleProfile)

            Case EnuChoiceAcier.BaseIfNoStandardSteel
                ' This reduces to standard-compatible or base steel; the removal of base-only
                ' steels when compatible ones exist is done later, in MAJ_grid_Steel.
                lCompatibility = (lIsNuanceCompatibleProfile OrElse (lBase AndAlso Not lIsNuanceCompatibleProfile))

            Case EnuChoiceAcier.BaseSteelOnly
                lCompatibility = lBase

            Case EnuChoiceAcier.StandardSteelOnly
                lCompatibility = lIsNuanceCompatibleProfile

        End Select

        If OptionsDataBase.lNoSteelLowThick Then
            ' With lNoSteelLowThick on, a steel is dropped when the profile is thicker than its
            ' EpMax. Example: Tf 0.019 and Tw 0.011 against EpMax 0.016 give False.
            lThick = IsSmallerOrEqual(epMaxSteel, NewSteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorme).ReductionCurv(MyReduction).EpMax)
        Else
            lThick = True
        End If

        Return lCompatibility And lThick


    End Function

    ''' <summary>
    ''' Rebuilds grid_Steel from every grade, quality, standard and reduction curve of the steel
    ''' base that passes SteelIsToCompatibleToProfile, then selects the row matching MyNuance,
    ''' MyQualite and MyReduction, or the first row when none matches. Selecting a row raises
    ''' grid_Steel_SelectionChanged, which stores that steel in the section.
    ''' </summary>
    Private Sub MAJ_grid_Steel(ByVal MySteelBase As strucBaseAciers, ByVal MyCorIndStd As Dictionary(Of Short, Short),
                               ByVal MyChoiceAcier As EnuChoiceAcier,
                               ByVal MyNuance As String, ByVal MyQualite As String, ByVal MyReduction As String)

        '--------------------------------------------------------------------------------
        '   Description : Update the grid_Steel with the steels compatible with the current profile
        '   Parameters  : MySteelBase, steel base used to check the compatibility
        '                 MyCorIndStd, correspondence of standard indices
        '                 MyChoiceAcier, Choice of displayed steels
        '                 MyNuance, current grade
        '                 MyQualite, current quality
        '                 MyReduction, current reduction
        '   Output      : -
        '--------------------------------------------------------------------------------

        Dim Grade As Integer
        ' Row index of the matching steel, or -1 while none is found.
        Dim Quality As Integer
        Dim tmpGrade As String
        Dim tmpQuality As String
        Dim newGrade As Boolean
        Dim newQualite As Boolean
        Dim lcompatible As Boolean
        Dim WriteSteel As strucAcierLocal
        ' Set once any listed steel is compatible with the profile; used below to drop the other
        ' entries in BaseIfNoStandardSteel mode.
        Dim NuanceCompatibleFound As Boolean = False

        'Initialisations
        '---------------
        Dim NewListToShow As New List(Of strucAcierLocal)

        ' Rows appear in the order the nested dictionaries enumerate, and grades and qualities are
        ' shown once per group only when their entries follow one another in that order.
        For Each GradeCouple In NewSteelBase.Grades
            For Each QualCouple In GradeCouple.Value.Qualites
                For Each NormeCouple In QualCouple.Value.Normes
                    For Each ReducCouple In NormeCouple.Value.ReductionCurv
                        If SteelIsToCompatibleToProfile(MyCompositeSection.Section, MySteelBase, MyCorIndStd, True, InformationMEMBER.lExpertMode, True,
                                                        GradeCouple.Key, QualCouple.Key, NormeCouple.Key, ReducCouple.Key, MyChoiceAcier, lcompatible) Then
                            WriteSteel.Nuance = GradeCouple.Key
                            WriteSteel.Qualite = QualCouple.Key
                            WriteSteel.Norme = NormeCouple.Key
                            WriteSteel.Reduc = ReducCouple.Key
                            WriteSteel.lAvailable = lcompatible
                            NewListToShow.Add(WriteSteel)
                            If lcompatible Then
                                NuanceCompatibleFound = True
                            End If
                        End If
                    Next
                Next
            Next
        Next

        tmpGrade = String.Empty
        tmpQuality = String.Empty
        ' Counts the rows actually added, starting at -1, so after each add it equals the index of
        ' the new row.
        Grade = -1
        Quality = -1

        'Clears grid
        '-----------
        grid_Steel.Rows.Clear()

        For Index = 0 To NewListToShow.Count - 1
            ' In BaseIfNoStandardSteel mode, entries that are not available are left out whenever
            ' at least one available one exists; otherwise they are all listed.
            If MyChoiceAcier = EnuChoiceAcier.BaseIfNoStandardSteel AndAlso Not NewListToShow(Index).lAvailable AndAlso NuanceCompatibleFound Then
                Continue For
            End If

            ' Grade and quality are compared with the previous row that was added, not with the
            ' previous list entry, so skipped entries do not break the grouping.
            newGrade = NewListToShow(Index).Nuance <> tmpGrade
            newQualite = NewListToShow(Index).Qualite <> tmpQuality
            AddLigneTableauAcier(NewListToShow(Index), newGrade, newQualite)
            tmpGrade = NewListToShow(Index).Nuance
            tmpQuality = NewListToShow(Index).Qualite
            ' Incremented only for rows that were added, so it stays a valid row index. Example:
            ' if the third added row matches the current steel, Quality becomes 2 and row 2 is
            ' selected.
            Grade = Grade + 1

            ' The standard is not compared, so with several standards for the same grade, quality
            ' and curve the last matching row is selected.
            If NewListToShow(Index).Nuance = MyNuance Then
                If NewListToShow(Index).Qualite = MyQualite Then
                    If NewListToShow(Index).Reduc = MyReduction Then
                        Quality = Grade
                    End If
                End If
            End If
        Next

        'Select grade, quality and reduction of the profile
        '--------------------------------------------------
        If grid_Steel.RowCount > 0 Then
            ' ClearSelection comes first so that exactly one row ends up selected.
            grid_Steel.ClearSelection()
            If Quality = -1 Then
                grid_Steel.Rows(0).Selected = True
            Else
                grid_Steel.Rows(Quality).Selected = True
            End If
        End If

        'Update GUI
        '----------
        UpdateSize_grid_Steel()
        ' The reduction-curve image is shown only when the grid has rows and an expert user has
        ' not imposed fy.
        img_ReductionCurve.Visible = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) AndAlso grid_Steel.RowCount > 0

    End Sub

    ''' <summary>
    ''' Copies the steel of the selected row into Section.AcierNew and updates the controls that
    ''' depend on it. With no selection, or a selected row without a grade, it empties the grade,
    ''' quality and reduction and disables btn_OK.
    ''' </summary>
    Private Sub grid_Steel_SelectionChanged(sender As Object, e As EventArgs) Handles grid_Steel.SelectionChanged

        If grid_Steel.SelectedRows.Count > 0 AndAlso grid_Steel.Item(col_Steel_Grade.Index,
                                                                      grid_Steel.SelectedRows(0).Index).Value IsNot Nothing Then

            'Initialisations
            '---------------
            Dim index = grid_Steel.SelectedRows(0).Index
            Dim iPlage As Integer


            With MyCompositeSection.Section.AcierNew
                .Nuance = CStr(grid_Steel.Item(col_Steel_Grade.Index, index).Value)
                .Qualite = CStr(grid_Steel.Item(col_Steel_Quality.Index, index).Value)
                .NormeProduit = CStr(grid_Steel.Item(col_Steel_Standard.Index, index).Value)
                .Reduction = CStr(grid_Steel.Item(col_Steel_Curve.Index, index).Value)
                ' The stored grade, quality, standard and curve are used as keys into NewSteelBase
                ' to copy the steel's thickness limit, flags, standard index and ranges.
                .EpMax = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).EpMax

                .iExpert = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iExpert
                .iBase = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).iBase
                .iStandard = NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).StIndex
                ' Plages is emptied and refilled one item at a time so that it holds only the
                ' ranges of the steel just selected.
                .Plages.Clear()

                For iPlage = 0 To NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages.Count - 1
                    .Plages.Add(NewSteelBase.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction).Plages(iPlage))
                Next

            End With

            'Display's elements
            '------------------
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor AndAlso Not InformationMEMBER.lExpertMode AndAlso
               (MyCompositeSection.Section.AcierNew.Nuance = "S235" OrElse MyCompositeSection.Section.AcierNew.Nuance = "S275") Then
                ' Version Garledor
                btn_OK.Enabled = False
                lbl_tecom1.Visible = True
                lbl_tecom2.Visible = True
                lnk_tecom.Visible = True
            Else
                btn_OK.Enabled = True
                lbl_tecom1.Visible = False
                lbl_tecom2.Visible = False
                lnk_tecom.Visible = False
            End If

            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            ' Repaints the curve image for the new reduction curve.
            img_ReductionCurve.Invalidate()
        Else
            With MyCompositeSection.Section.AcierNew
                .Nuance = String.Empty
                .Qualite = String.Empty
                .Reduction = String.Empty
            End With

            img_ReductionCurve.Visible = False

            lbl_tecom1.Visible = False
            lbl_tecom2.Visible = False
            lnk_tecom.Visible = False
            btn_OK.Enabled = False
        End If

        ' Runs in both branches so that the grade, quality, reduction and fy rows of the
        ' properties grid follow the selection or its absence.
        FillProperties()

    End Sub

#End Region

#Region "Effects for images dimensions"

    ''' <summary>
    ''' Computes MyParAff, the drawing parameters for the section image in an area sWi by sHi,
    ''' leaving room around the section for dimension labels. sDecalF returns the label offset
    ''' divided by 2000.
    ''' </summary>
    Private Sub Update_ParametresAffichage(ByVal sWi As Single, ByVal sHi As Single, ByRef sDecalF As Single)

        '--------------------------------------------------------------------
        '   Description : Fills dimension and position of the section' image
        '   Parameters  : - 
        '   Output      : - 
        '--------------------------------------------------------------------

        ' variables
        Dim cH, cB As Single

        'Initialisations
        '---------------
        sDecalF = DecalLabel / 2000

        ' The first call frames the bare section, a box Bf wide and Ht tall centred on the origin,
        ' only to get the scale CRed.
        MyParAff = GetParametresAffichage(-MyCompositeSection.Section.Bf / 2, -MyCompositeSection.Section.Ht / 2,
                                   MyCompositeSection.Section.Bf, MyCompositeSection.Section.Ht, sWi, sHi)
        ' The label margin DecalLabel is converted into section units with that first scale and
        ' added twice on each side. Example: Bf 0.2, DecalLabel 10 and CRed 1000 give a margin of
        ' 0.02, so the box runs from -0.12 to 0.12.
        cB = MyCompositeSection.Section.Bf / 2 + 2 * DecalLabel / MyParAff.CRed
        Dim c0 As Single = -MyCompositeSection.Section.Bf / 2 - 2 * DecalLabel / MyParAff.CRed
        Dim d0 As Single = -MyCompositeSection.Section.Ht / 2 - 2 * DecalLabel / MyParAff.CRed
        cH = MyCompositeSection.Section.Ht / 2 + 2 * DecalLabel / MyParAff.CRed

        ' The second call replaces MyParAff with parameters for the widened box, so the final
        ' scale is slightly smaller than the one used to size the margin.
        MyParAff = GetParametresAffichage(c0, d0, cB - c0, cH - d0, sWi, sHi)

    End Sub

#End Region

#End Region

End Class
