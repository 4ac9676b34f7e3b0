' Holds the verification, calculation-sheet, section-drawing, welded-catalogue and
' circular-hollow-section input logic of frm_CalculationNew. Verification adds the self-weight of
' each candidate section in MySelectedProfiles to the current member, runs the ULS, SLS and
' optional FLS checks in turn, writes the verdict to the grid, then removes that self-weight. The
' calculation sheet briefly swaps the member's selected profiles and indNDCProfile for the form's
' own. MySection is the shared section being edited, and text boxes use Tag "ERROR" for a rejected
' entry and an empty Tag for a valid one. Add, OK and the steel controls read those Tags.
Option Explicit On

Imports A3C.Mod_Declarations
Imports A3C.Mod_Calculation
Imports A3C.Mod_CalculationSheet
Imports A3C.Mod_Tools
Imports A3C.Mod_GraphicalTools


Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form


#Region "Tests de validité de la poutre métallique"

    ''' <summary>
    ''' Runs only when CheckIfNoCombination returns True. Each candidate is checked against the
    ''' member at indMemberEnCours. The member's loads are changed for one profile and restored
    ''' before the next, so each verdict covers only that section's own weight.
    ''' </summary>
    Private Sub btn_Verify_Click(sender As System.Object, e As System.EventArgs) Handles btn_Verify.Click

        If CheckIfNoCombination() Then

            ' OK and Cancel stay disabled for the whole loop and are enabled again once the
            ' completion message has been shown.
            btn_OK.Enabled = False
            btn_Cancel.Enabled = False

            lbl_Avancement.Visible = True
            lbl_Avancement.Refresh()
            lbl_Percent.Visible = True
            lbl_Percent.Text = "0%"
            lbl_Percent.Refresh()

            For i As Integer = 0 To MySelectedProfiles.Count - 1
                ' Progress is reported before the profile is worked on. With 4 profiles the
                ' reported fractions are 0.25, 0.5, 0.75 and 1.0.
                MAJ_Avancement(CDbl(i + 1) / CDbl(MySelectedProfiles.Count))

                'Mass of the steel member
                Dim gPP As Double = MySelectedProfiles(i).Area * RHOACIER * GRAVITY / 1000.0

                'Taking into account the self-weight
                If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                    ' gPP is computed from the section area, RHOACIER and GRAVITY. A horizontal
                    ' member gets it as a uniform distributed load along its full length in load
                    ' case 0. Any other orientation gets gPP × Length added to that case's axial
                    ' force.
                    If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                        ' The load starts at 0 with value gPP and ends at Length with value gPP,
                        ' applied at the centroid. It is appended, so it is the last entry of the
                        ' list.
                        tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Add( _
                        New cls_DistributedLoads(0.0, gPP, tabMembers(indMemberEnCours).Length, gPP, enu_LoadApplicationPoint.CentreG))
                    Else
                        tabMembers(indMemberEnCours).LoadCases(0).AxialForce += gPP * tabMembers(indMemberEnCours).Length
                    End If
                End If

                'ULS checking
                LoadsCombinationEL(tabMembers(indMemberEnCours))
                ' LoadsCombinationEL runs after the self-weight is added, so the checks that
                ' follow see the augmented load case. The verdict is read from IsSatisfied after
                ' each check.
                ULSChecking_Steel(tabMembers(indMemberEnCours), MySelectedProfiles(i), IsSatisfied, Enum_NiveauDetailNDC.None, False)

                'SLS checking
                If IsSatisfied Then
                    ' The serviceability check runs only when the ULS check passed.
                    SLSChecking(tabMembers(indMemberEnCours), MySelectedProfiles(i), IsSatisfied, Enum_NiveauDetailNDC.None)
                End If

                'FLS checking
                If IsSatisfied AndAlso tabMembers(indMemberEnCours).Fire.lCalculation AndAlso tabMembers(indMemberEnCours).CombinaisonsELF.Count > 0 Then
                    ' The fire check needs three things: all earlier checks passed, fire
                    ' calculation is enabled on the member, and at least one fire combination
                    ' exists. Otherwise the earlier verdict stands.
                    FLS_options(tabMembers(indMemberEnCours), MySelectedProfiles(i), _
                                  False, tabMembers(indMemberEnCours).Fire, IsSatisfied, lFireOutOfRange, Enum_NiveauDetailNDC.None, 0)
                End If

                'Printing results

                If IsSatisfied Then
                    ' Column 3 of the result grid is shown in red for a satisfied section and in
                    ' black otherwise, and VerifiedState is stored on the profile itself.
                    grid_SelectedProfiles(3, i).Style.ForeColor = Color.Red
                    MySelectedProfiles(i).VerifiedState = Enum_VerifiedState.Satisfied
                Else
                    grid_SelectedProfiles(3, i).Style.ForeColor = Color.Black
                    MySelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoSatisfied
                End If
                grid_SelectedProfiles(3, i).Value = VerifiedState(MySelectedProfiles(i).VerifiedState)

                'Restoring the initial state
                If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                    ' This undoes the self-weight step exactly. RemoveAt drops the last
                    ' distributed load, so it relies on the self-weight load added above still
                    ' being the last entry. The axial branch subtracts the same gPP × Length that
                    ' was added.
                    If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                        tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.RemoveAt(tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Count - 1)
                    Else
                        tabMembers(indMemberEnCours).LoadCases(0).AxialForce -= gPP * tabMembers(indMemberEnCours).Length
                    End If
                End If

            Next i

            ' The message is shown once, after every candidate has been checked.
            MsgBox(str_Finished, MsgBoxStyle.Information, Me.Text)

            btn_OK.Enabled = True
            btn_Cancel.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Swaps the form's candidate list and MyindNDCProfile into the current member, shows the
    ''' calculation sheet for that member, then puts the member's own values back. The sheet
    ''' therefore reflects the dialog's selection without keeping it.
    ''' </summary>
    Private Sub CalculationSheetTempo()
        ' The member's own index and profiles are saved first, as new cls_Section objects, so that
        ' clearing the member's list below does not lose them.
        Dim tmpindNDCProfile As Integer = tabMembers(indMemberEnCours).indNDCProfile
        Dim tmpSelectedProfiles As List(Of cls_Section) = New List(Of cls_Section)

        tmpSelectedProfiles.Clear()
        For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
            tmpSelectedProfiles.Add(New cls_Section(tabMembers(indMemberEnCours).SelectedProfiles(i)))
        Next i

        tabMembers(indMemberEnCours).indNDCProfile = MyindNDCProfile

        ' The member receives new cls_Section objects built from the form's candidates rather than
        ' the form's own list.
        tabMembers(indMemberEnCours).SelectedProfiles.Clear()
        For i As Integer = 0 To MySelectedProfiles.Count - 1
            tabMembers(indMemberEnCours).SelectedProfiles.Add(New cls_Section(MySelectedProfiles(i)))
        Next i


        CreateAndShowCalculationSheet(tabMembers(indMemberEnCours))

        ' The restore runs after CreateAndShowCalculationSheet returns, so the sheet is produced
        ' while the swapped values are in place.
        tabMembers(indMemberEnCours).indNDCProfile = tmpindNDCProfile

        tabMembers(indMemberEnCours).SelectedProfiles.Clear()
        For i As Integer = 0 To tmpSelectedProfiles.Count - 1
            tabMembers(indMemberEnCours).SelectedProfiles.Add(New cls_Section(tmpSelectedProfiles(i)))
        Next i

    End Sub

    ''' <summary>
    ''' A double-click on any cell shows the sheet for the whole candidate list; the clicked row is
    ''' not used.
    ''' </summary>
    Private Sub grid_SelectedProfiles_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid_SelectedProfiles.CellDoubleClick
        CalculationSheetTempo()

    End Sub

    Private Sub btn_CalculationSheet_Click(sender As System.Object, e As System.EventArgs) Handles btn_CalculationSheet.Click
        CalculationSheetTempo()
    End Sub

#End Region

#Region "Gestion de la fenêtre de Dialogue"
    ''' <summary>
    ''' The grid is resized whenever rows are added or removed, keeping its height in step with the
    ''' number of candidates.
    ''' </summary>
    Private Sub grid_SelectedProfiles_RowsAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_SelectedProfiles.RowsAdded
        Update_Size_grid_SelectedProfiles()
    End Sub

    Private Sub grid_SelectedProfiles_RowsRemoved(sender As System.Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_SelectedProfiles.RowsRemoved
        Update_Size_grid_SelectedProfiles()
    End Sub

#Region "Section de la pièce"
    ''' <summary>
    ''' MyParAff is computed in two passes. The first fits the bare section to the picture size and
    ''' yields CRed. CRed converts the label offset DecalLabel into section units, and the second
    ''' pass fits the section widened by that margin. sDecalF is returned to the caller as
    ''' DecalLabel / 2000.
    ''' </summary>
    Private Sub Update_ParametresAffichage(ByVal sWi As Single, ByVal sHi As Single, ByRef sDecalF As Single)

        'on "décale" la valeur du décalage des libellés
        sDecalF = DecalLabel / 2000

        ' sXfmin holds the right edge plus margin and sXfmax the left edge minus margin, so the
        ' width passed below is sXfmin − sXfmax. For any profile type outside the three cases all
        ' four stay 0, and the final call gets a zero-size box at the origin.
        Dim sXfmin As Single, sXfmax As Single, sYfmin As Single, sYfmax As Single

        With MySection
            Select Case .TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, _
                     enu_TypeOfProfile.Welded_Catalogue, _
                     enu_TypeOfProfile.Welded_Dimensions

                    ' I-shaped sections are framed by flange width Bf and height Ht, centred on
                    ' the origin.
                    MyParAff = GetParametresAffichage(-.Bf / 2.0, -.Ht / 2.0,
                                                .Bf, .Ht, sWi, sHi)

                    ' The margin on each side is 2·DecalLabel/CRed. With Bf = 0.2 and
                    ' DecalLabel/CRed = 0.01, sXfmin = 0.12 and sXfmax = −0.12, giving a framed
                    ' width of 0.24.
                    sXfmin = CSng(.Bf / 2.0 + 2 * DecalLabel / MyParAff.CRed)
                    sXfmax = CSng(-.Bf / 2.0 - 2 * DecalLabel / MyParAff.CRed)
                    sYfmin = CSng(-.Ht / 2.0 - 2 * DecalLabel / MyParAff.CRed)
                    sYfmax = CSng(.Ht / 2.0 + 2 * DecalLabel / MyParAff.CRed)

                ' Circular sections use the outer diameter for both width and height, so the
                ' framing box is square.
                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions

                    MyParAff = GetParametresAffichage(-.Dext / 2.0, -.Dext / 2.0, _
                                                .Dext, .Dext, sWi, sHi)

                    sXfmin = CSng(.Dext / 2.0 + 2 * DecalLabel / MyParAff.CRed)
                    sXfmax = CSng(-.Dext / 2.0 - 2 * DecalLabel / MyParAff.CRed)
                    sYfmin = CSng(-.Dext / 2.0 - 2 * DecalLabel / MyParAff.CRed)
                    sYfmax = CSng(.Dext / 2.0 + 2 * DecalLabel / MyParAff.CRed)

                Case enu_TypeOfProfile.SHS_Catalogue, _
                    enu_TypeOfProfile.RHS_Catalogue, _
                    enu_TypeOfProfile.SHS_Dimensions, _
                    enu_TypeOfProfile.RHS_Dimensions

                    ' Square and rectangular hollow sections use B for the width and H_HS() for
                    ' the height.
                    MyParAff = GetParametresAffichage(-.B / 2.0, -.H_HS() / 2.0, _
                                                .B, .H_HS(), sWi, sHi)

                    sXfmin = CSng(.B / 2.0 + 2 * DecalLabel / MyParAff.CRed)
                    sXfmax = CSng(-.B / 2.0 - 2 * DecalLabel / MyParAff.CRed)
                    sYfmin = CSng(-.H_HS() / 2.0 - 2 * DecalLabel / MyParAff.CRed)
                    sYfmax = CSng(.H_HS() / 2.0 + 2 * DecalLabel / MyParAff.CRed)

            End Select

        End With

        'Mise à jour des paramètres d'affichage de la section
        MyParAff = GetParametresAffichage(CDbl(sXfmax), CDbl(sYfmin), CDbl(sXfmin - sXfmax), CDbl(sYfmax - sYfmin), sWi, sHi)

    End Sub

    ''' <summary>
    ''' The picture's client size sets the drawing area. Note that DrawSection receives the height
    ''' before the width.
    ''' </summary>
    Public Sub DrawSectionProfile(ByVal MyGr As Graphics, ByVal Img As PictureBox)
        Dim sWi As Single
        Dim sHi As Single

        Dim sDecalF As Single


        'Validation et lecture des dimensions de tracé
        sWi = Img.ClientRectangle.Width
        sHi = Img.ClientRectangle.Height

        'Détermination des paramètres d'affichage
        Call Update_ParametresAffichage(sWi, sHi, sDecalF)

        'Affichage de la section

        Call MySection.DrawSection(MyGr, sHi, sWi, MyParAff, False, True)

    End Sub

    ''' <summary>
    ''' The profile is redrawn on every paint, so callers only need img_Profile.Invalidate() after
    ''' changing MySection.
    ''' </summary>
    Private Sub img_Profile_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_Profile.Paint
        Call DrawSectionProfile(e.Graphics, img_Profile)
    End Sub

#End Region


#Region "Onglet Catalogue des profilés de source Internationale"

    ''' <summary>
    ''' The series name selects an entry of CataloguePRS, and its section keys fill the profile
    ''' list. Selecting index 0 changes the selection from the cleared list's −1, which raises the
    ''' profile list's SelectedIndexChanged and so calls ShowPRSCatalogue.
    ''' </summary>
    Private Sub lst_PRSCatalogue_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Serie.SelectedIndexChanged

        If lst_PRSCatalogue_Serie.SelectedItems.Count > 0 Then

            lst_PRSCatalogue_Profile.Items.Clear()

            Dim MySerieSelectionnee As SeriePRS

            MySerieSelectionnee = CataloguePRS(CStr(lst_PRSCatalogue_Serie.SelectedItem))


            For Each MyElement As KeyValuePair(Of String, cls_Section) In MySerieSelectionnee.PRS
                lst_PRSCatalogue_Profile.Items.Add(MyElement.Key)
            Next

            If lst_PRSCatalogue_Profile.Items.Count > 0 Then lst_PRSCatalogue_Profile.SelectedIndex = 0

        End If

    End Sub

    ''' <summary>
    ''' Acts only when both a series and a profile are selected. The section is then identified by
    ''' series name and profile key, and the steel grid, properties and drawing are refreshed. With
    ''' no selection every property control is hidden, Add is disabled and OK is enabled.
    ''' </summary>
    Private Sub ShowPRSCatalogue()
        If lst_PRSCatalogue_Serie.Items.Count > 0 AndAlso lst_PRSCatalogue_Serie.SelectedItems.Count > 0 AndAlso _
                lst_PRSCatalogue_Profile.Items.Count > 0 AndAlso lst_PRSCatalogue_Profile.SelectedItems.Count > 0 Then

            MySection.Gamme = CStr(lst_PRSCatalogue_Serie.SelectedItem)
            MySection.Etiquette = CStr(lst_PRSCatalogue_Profile.SelectedItem)
            MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue

            ' The steel grid is rebuilt from the grade, quality and reduction of the section's
            ' AcierNew.
            MAJ_grid_Steel(NewSteelBase, Nothing, OptionsDataBase.ChoiceSteel, _
                           MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()
            img_Profile.Invalidate()

            ' In expert mode with an imposed fy, Add and OK depend on the fy text box holding a
            ' valid entry (empty Tag). Outside that mode they are always enabled.
            btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)

            ' An imposed fy replaces the steel grid and reduction curve, so these are hidden while
            ' the fy input is shown.
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            grid_Properties.Visible = True
            img_Profile.Visible = True

            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)

        Else
            btn_Add.Enabled = False

            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False

            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False

            btn_OK.Enabled = True

        End If
    End Sub
    Private Sub lst_PRSCatalogue_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSCatalogue_Profile.SelectedIndexChanged
        ShowPRSCatalogue()
    End Sub

#End Region

#Region "Profilés Reconstitués Soudés"

#Region "Box de saisie - Dimension CHS"

    ''' <summary>
    ''' Returns True only when neither dimension box is marked "ERROR".
    ''' </summary>
    Private Function CheckAllData_CHS() As Boolean
        'Vérification si tous les textbox sont remplis
        CheckAllData_CHS = txt_CHSDimensions_Dext.Tag = String.Empty _
                            AndAlso txt_CHSDimensions_t.Tag = String.Empty

    End Function

    ''' <summary>
    ''' The same handler serves both dimension boxes and dispatches on the sender's name. Each box
    ''' has an upper limit of Limits.MAXD_CHS or Limits.MAXT, scaled by kLengthUnits for mm.
    ''' </summary>
    Private Sub txt_CHSDimensions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CHSDimensions_t.TextChanged, txt_CHSDimensions_Dext.TextChanged
        Dim MyValue As Double
        Dim lCheck As Boolean = True
        Dim varTemp2 As Object

        ' A True result from ValideSaisieTextBox applies the error colour and calls
        ' GestionErreurTextBox with lCheck. Only lCheck then decides whether the entry is rejected
        ' or stored.
        Select Case sender.Name
            Case txt_CHSDimensions_Dext.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0.0, _
                                    True, True, Limits.MAXD_CHS * kLengthUnits(Enum_LengthUnits.mm), False, MyValue) Then

                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Calculation, 0.0F, True, False, Limits.MAXD_CHS, True, True, kLengthUnits(Enum_LengthUnits.mm), lCheck, _
                                   "Dext", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")

                End If

            Case txt_CHSDimensions_t.Name
                If ValideSaisieTextBox(sender.Text, True, False, 0.0, _
                                    True, True, Limits.MAXT * kLengthUnits(Enum_LengthUnits.mm), False, MyValue) Then
                    sender.ForeColor = ColorError

                    GestionErreurTextBox(sender, err_Calculation, 0.0F, True, False, Limits.MAXT, True, True, kLengthUnits(Enum_LengthUnits.mm), lCheck, _
                                   "t", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
                End If

        End Select

        ' A rejected entry marks the box "ERROR" and disables adding. MySection keeps its previous
        ' dimension.
        If Not lCheck Then
            sender.Tag = "ERROR"
            btn_CHSDimensions_Add.Enabled = False

        Else
            varTemp2 = sender.Name
            Select Case varTemp2

                Case txt_CHSDimensions_Dext.Name
                    ' The entered value is divided by kLengthUnits for mm before being stored, and
                    ' the display multiplies by 1000 to show it again.
                    MySection.Dext = MyValue / kLengthUnits(Enum_LengthUnits.mm)

                Case txt_CHSDimensions_t.Name
                    MySection.t = MyValue / kLengthUnits(Enum_LengthUnits.mm)

            End Select

            sender.ForeColor = ColorOK
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ' Adding needs both boxes valid and MySection.CheckCHS to accept the pair.
            btn_CHSDimensions_Add.Enabled = CheckAllData_CHS() AndAlso MySection.CheckCHS

            MySection.Gamme = "CHS"
            ' The label is rebuilt after every accepted edit. For example, Dext = 0.2 and t = 0.01
            ' give "200x10", which is the key later used in MyCatalogueDimensions.
            MySection.Etiquette = CStr(MySection.Dext * 1000.0) & "x" & CStr(MySection.t * 1000.0)

            FillProperties()
            img_Profile.Invalidate()

        End If
    End Sub
    ''' <summary>
    ''' Rewrites both boxes from MySection with one decimal. Each assignment raises TextChanged, so
    ''' the values are parsed again while indDimensionUnit is temporarily mm, and the caller's unit
    ''' is restored afterwards.
    ''' </summary>
    Private Sub ShowValuesCHSDimensions()
        Dim tmpDimensionUnit As Enum_LengthUnits = indDimensionUnit
        indDimensionUnit = Enum_LengthUnits.mm
        txt_CHSDimensions_Dext.Text = Format(MySection.Dext * 1000.0, "0.0")
        txt_CHSDimensions_t.Text = Format(MySection.t * 1000.0, "0.0")
        indDimensionUnit = tmpDimensionUnit

    End Sub

    ''' <summary>
    ''' Clicking or focusing selects the whole text, so typing replaces the value.
    ''' </summary>
    Private Sub txt_CHSDimensions_GotFocusOrClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CHSDimensions_t.Click, txt_CHSDimensions_t.GotFocus, txt_CHSDimensions_Dext.Click, txt_CHSDimensions_Dext.GotFocus
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Leaving a box reformats it only when its entry was accepted. A rejected entry stays as typed
    ''' for correction.
    ''' </summary>
    Private Sub txt_CHSDimensions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CHSDimensions_t.Leave, txt_CHSDimensions_Dext.Leave
        If sender.Tag = String.Empty Then
            ShowValuesCHSDimensions()
            sender.SelectAll()
        End If
    End Sub

    Private Sub txt_CHSDimensions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CHSDimensions_t.KeyPress, txt_CHSDimensions_Dext.KeyPress
        ' Enter acts like leaving the box: a valid entry is reformatted and reselected.
        If e.KeyChar = ChrW(13) Then
            'End of data input
            If sender.Tag = String.Empty Then
                ShowValuesCHSDimensions()
                sender.SelectAll()
            End If
        End If

        ' Escape clears the error marker and rewrites the box from MySection, which restores the
        ' last accepted dimensions.
        If e.KeyChar = ChrW(27) Then

            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ShowValuesCHSDimensions()
            sender.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Registers the edited circular section in MyCatalogueDimensions and the list box. The key is
    ''' checked first because Dictionary.Add throws on an existing key. A duplicate only produces
    ''' the message.
    ''' </summary>
    Private Sub btn_CHSDimensions_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CHSDimensions_Add.Click
        Dim bCheck As Boolean = False

        MySection.Gamme = "CHS"
        MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions

        'Test if the section is a new one...
        For Each KeySection As KeyValuePair(Of String, cls_Section) In MyCatalogueDimensions
            ' The label is the catalogue key, so an equal label is an existing section.
            If KeySection.Key = MySection.Etiquette Then
                ' GoTo leaves the loop at the first matching key.
                bCheck = True
                GoTo Label_Result
            End If
        Next

Label_Result:

        If Not bCheck Then
            'Derived from CF_Combinaison_Profils_SectionsNouvellesNDC
            MyCatalogueDimensions.Add(MySection.Etiquette, New cls_Section(MySection))
            ' The new label is selected as the last item, so the list shows what was just added.
            lst_CHSDimensions_Profiles.Items.Add(MySection.Etiquette)
            lst_CHSDimensions_Profiles.ClearSelected()
            ' ClearSelected runs first, so only the new item ends up selected in a multi-select
            ' list.
            lst_CHSDimensions_Profiles.SelectedIndex = lst_CHSDimensions_Profiles.Items.Count - 1

            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)

            btn_CHSDimensions_Add.Enabled = True


        Else
            'Section not added

            MsgBox(str_Exist, MsgBoxStyle.Information, Me.Text)

        End If

    End Sub

    ''' <summary>
    ''' After a Yes confirmation, removes every selected section from both the dictionary and the
    ''' list, then moves the selection next to the removed block.
    ''' </summary>
    Private Sub btn_CHSDimensions_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CHSDimensions_Remove.Click
        Dim lastIndex As Integer

        If lst_CHSDimensions_Profiles.SelectedItems.Count > 0 Then
            ' demande de confirmation
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            If frm_MsgBoxYesNo.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                ' suppression 
                lastIndex = -1
                ' Selected items are removed from the highest index down, so the lower selected
                ' indices stay valid as the list shrinks. For items A, B, C, D with B and C
                ' selected, C goes first and then B. lastIndex ends at 1, and D, now at index 1,
                ' becomes selected.
                For i As Integer = lst_CHSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                    lastIndex = lst_CHSDimensions_Profiles.SelectedIndices(i)
                    MyCatalogueDimensions.Remove(CStr(lst_CHSDimensions_Profiles.SelectedItems(i)))
                    lst_CHSDimensions_Profiles.Items.RemoveAt(lastIndex)
                Next
                ' on se place sur le profil juste après celui qui a été supprimé
                If lastIndex > -1 AndAlso lst_CHSDimensions_Profiles.Items.Count > lastIndex Then
                    lst_CHSDimensions_Profiles.SelectedIndex = lastIndex
                ElseIf lst_CHSDimensions_Profiles.Items.Count > 0 Then
                    ' When the removed items were at the end, the new last item is selected
                    ' instead.
                    lst_CHSDimensions_Profiles.SelectedIndex = lst_CHSDimensions_Profiles.Items.Count - 1
                End If
                ' Add stays enabled only while at least one dimensioned section remains, and keeps
                ' the class 4 and imposed fy state set by ShowCHSDimensions.
                btn_Add.Enabled = (lst_CHSDimensions_Profiles.Items.Count > 0) AndAlso btn_Add.Enabled

            End If

        End If
    End Sub

#End Region

#End Region

#End Region


End Class
