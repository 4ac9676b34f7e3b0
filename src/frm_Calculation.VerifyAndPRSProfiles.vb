' Form code for the calculation window's list of candidate profiles, where sections are picked
' from the rolled or welded catalogues or typed as welded plate dimensions, then checked against
' the current member and printed. Selecting a grid row copies that profile into the shared
' MySection and the selection controls, and MySection then drives the properties grid and the
' drawing in img_Profile. Verification temporarily adds the profile's self-weight to the member,
' runs the checks in sequence and records a state per profile. The calculation sheet is built from
' the member after its saved profiles are swapped with the form's working list, which is restored
' afterwards.
Imports A3C
Partial Public Class frm_Calculation
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Selection changes and plain cell clicks both go through SelectedProfile, so clicking an
   ''' already selected row also reloads it.
   ''' </summary>
   Private Sub grid_SelectedProfiles_SelectionChanged(sender As Object, e As System.EventArgs) Handles grid_SelectedProfiles.SelectionChanged
      SelectedProfile(sender)
   End Sub

   Private Sub grid_SelectedProfiles_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid_SelectedProfiles.CellClick
      SelectedProfile(sender)
   End Sub

   ''' <summary>
   ''' The grid's fifth column holds the index into MySelectedProfiles. With no row selected the
   ''' index becomes -1 and the buttons that need a profile are disabled.
   ''' </summary>
   Private Sub SelectedProfile(sender As Object)
      If sender.SelectedRows.Count > 0 Then
         btn_Remove.Enabled = True
         btn_CalculationSheet.Enabled = True
         Dim bInd As Integer = sender.SelectedRows(0).Index
         If Not IsNothing(sender(0, bInd).Value) Then
            MyindNDCProfile = grid_SelectedProfiles(4, bInd).Value

         ' The profile type, grade, HiStar flag and series are pushed back into the selection
         ' controls. A dimension-defined welded profile has no series, so that case sets nothing.
         lst_TypeOfProfile.SelectedIndex = MySelectedProfiles(MyindNDCProfile).TypeOfProfile
         cmb_SteelGrade.SelectedIndex = MySelectedProfiles(MyindNDCProfile).indNuance
         chk_HiStar.Checked = MySelectedProfiles(MyindNDCProfile).IsHiStar
         Select Case MySelectedProfiles(MyindNDCProfile).TypeOfProfile
            Case Enu_TypeOfProfile.Rolled
               lst_Rolled_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
            Case Enu_TypeOfProfile.Welded_Catalogue
               lst_PRSCatalogue_Serie.SelectedItem = MySelectedProfiles(MyindNDCProfile).Gamme
            Case Enu_TypeOfProfile.Welded_Dimensions
         End Select


         Select Case MySelectedProfiles(MyindNDCProfile).TypeOfProfile
            Case Enu_TypeOfProfile.Rolled
               grid_Rolled_Profiles.ClearSelection()
               ' The catalogue grid is assumed to list rows in the same order the series
               ' dictionary enumerates, so the running count bCpt gives the row. The third entry
               ' matching the label selects row 2 and scrolls it to the top.
               Dim bCpt As Integer = 0
                  For Each kvp As KeyValuePair(Of String, cls_Section) In Catalogue(MySelectedProfiles(MyindNDCProfile).Gamme)
                     bCpt += 1
                     If kvp.Value.Etiquette = MySelectedProfiles(MyindNDCProfile).Etiquette Then
                        grid_Rolled_Profiles.Rows(bCpt - 1).Selected = True
                        grid_Rolled_Profiles.FirstDisplayedScrollingRowIndex = bCpt - 1
                        Exit For
                     End If
                  Next
            Case Enu_TypeOfProfile.Welded_Catalogue
               lst_PRSCatalogue_Profile.ClearSelected()
               lst_PRSCatalogue_Profile.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
            Case Enu_TypeOfProfile.Welded_Dimensions
               lst_PRSDimensions_Profiles.ClearSelected()
               lst_PRSDimensions_Profiles.SelectedItem = MySelectedProfiles(MyindNDCProfile).Etiquette
         End Select
            ' MySection becomes a fresh cls_Section built from the stored profile, so editing it
            ' afterwards works on its own object rather than on the list entry.
            MySection = New cls_Section(MySelectedProfiles(MyindNDCProfile))
            If grp_PRSDimensions.Visible Then ShowValuesPRSDimensions()
            FillProperties()
            img_Profile.Invalidate()
         End If
      Else
         MyindNDCProfile = -1
         btn_Remove.Enabled = False
         btn_CalculationSheet.Enabled = False
      End If


   End Sub

   ''' <summary>
   ''' Only profiles still in the NoVerified state are checked, and profiles already satisfied or
   ''' failed are skipped on later clicks.
   ''' </summary>
   Private Sub btn_Verify_Click(sender As Object, e As EventArgs) Handles btn_Verify.Click
      If Not CheckIfNoCombination() Then Return
      For i As Integer = 0 To MySelectedProfiles.Count - 1
         ' Self-weight per unit length is the section area times RHOACIER times GRAVITY, divided
         ' by 1000.
         Dim Poids As Double = MySelectedProfiles(i).Area * RHOACIER * GRAVITY / 1000
         If MySelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified Then
            ' When the member counts its own weight, a uniform load of Poids over the full length
            ' is appended to the first load case before combinations are rebuilt, so the checks
            ' include it.
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then _
            tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Add(New cls_DistributedLoads(0, Poids, tabMembers(indMemberEnCours).Length, Poids))
            LoadsCombinationEL(tabMembers(indMemberEnCours))
            ULSChecking_Steel(tabMembers(indMemberEnCours), MySelectedProfiles(i), IsSatisfied, Enum_NiveauDetailNDC.None)
            ' SLS runs only after a passing ULS check, and the fire check only after both pass,
            ' when fire calculation is on and fire combinations exist. Each step reports through
            ' IsSatisfied.
            If IsSatisfied Then SLSChecking(tabMembers(indMemberEnCours), MySelectedProfiles(i), IsSatisfied, Enum_NiveauDetailNDC.None)
            If IsSatisfied Then _
            If tabMembers(indMemberEnCours).Fire.lCalculation Then _
            If tabMembers(indMemberEnCours).CombinaisonsELF.Count > 0 Then _
            FLS_options(tabMembers(indMemberEnCours), MySelectedProfiles(i), False, tabMembers(indMemberEnCours).Fire, IsSatisfied, False, Enum_NiveauDetailNDC.Intermediaire, 0)
            If IsSatisfied Then
               grid_SelectedProfiles(3, i).Style.ForeColor = Color.Red
               MySelectedProfiles(i).VerifiedState = Enum_VerifiedState.Satisfied
            Else
               grid_SelectedProfiles(3, i).Style.ForeColor = Color.Black
               MySelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoSatisfied
            End If
            grid_SelectedProfiles(3, i).Value = VerifiedState(MySelectedProfiles(i).VerifiedState)
            ' The self-weight load is removed by deleting the last distributed load, which relies
            ' on nothing else being appended during the checks. This restores the member's own
            ' loads before the next profile.
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then _
            tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.RemoveAt(tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Count - 1)
         End If
      Next i
   End Sub

   ''' <summary>
   ''' The sheet generator reads the member's SelectedProfiles and indNDCProfile, so the member's
   ''' saved list and index are copied aside and the form's working list and current index are put
   ''' in their place. Once the sheet is built, the saved copies are put back.
   ''' </summary>
   Private Sub CalculationSheetTempo()
      Dim indTemp As Integer = tabMembers(indMemberEnCours).indNDCProfile
      Dim MySelectedProfilesTemp As New List(Of cls_Section)
      MySelectedProfilesTemp.Clear()
      For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
         MySelectedProfilesTemp.Add(New cls_Section(tabMembers(indMemberEnCours).SelectedProfiles.Item(i)))
      Next

      tabMembers(indMemberEnCours).indNDCProfile = MyindNDCProfile
      tabMembers(indMemberEnCours).SelectedProfiles.Clear()
      For i As Integer = 0 To MySelectedProfiles.Count - 1
         tabMembers(indMemberEnCours).SelectedProfiles.Add(New cls_Section(MySelectedProfiles(i)))
      Next

      CreateAndShowCalculationSheet(tabMembers(indMemberEnCours))
      tabMembers(indMemberEnCours).indNDCProfile = indTemp
      tabMembers(indMemberEnCours).SelectedProfiles.Clear()
      For i As Integer = 0 To MySelectedProfilesTemp.Count - 1
         tabMembers(indMemberEnCours).SelectedProfiles.Add(New cls_Section(MySelectedProfilesTemp(i)))
      Next
   End Sub

   Private Sub grid_SelectedProfiles_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid_SelectedProfiles.CellDoubleClick
      CalculationSheetTempo()
   End Sub

   Private Sub btn_CalculationSheet_Click(sender As Object, e As EventArgs) Handles btn_CalculationSheet.Click
      CalculationSheetTempo()
   End Sub

   Private Sub grid_SelectedProfiles_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles grid_SelectedProfiles.RowsAdded
      Update_Size_grid_SelectedProfiles
   End Sub

   Private Sub grid_SelectedProfiles_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles grid_SelectedProfiles.RowsRemoved
      Update_Size_grid_SelectedProfiles
   End Sub


   ''' <summary>
   ''' The display scale depends on the section size, and the label margins are converted to drawing
   ''' units through that scale (DecalLabel / CRed). The first call fits the bare section; the
   ''' second refits it to the enlarged box. The margin is 2 DecalLabel on each side horizontally, 1
   ''' at the minimum y and 1.5 at the maximum y.
   ''' </summary>
   Private Sub Update_ParametresAffichage(sWi As Single, sHi As Single, ByRef sDecalF As Single)
      sDecalF = DecalLabel / 2000
      MyParAff = GetParametresAffichage(-MySection.Bf / 2, -MySection.Ht / 2, MySection.Bf, MySection.Ht, sWi, sHi)
      Dim XMaxF As Single = MySection.Bf / 2 + 2 * DecalLabel / MyParAff.CRed
      Dim XMinF As Single = -MySection.Bf / 2 - 2 * DecalLabel / MyParAff.CRed
      Dim YMinF As Single = -MySection.Ht / 2 - DecalLabel / MyParAff.CRed
      Dim YMaxF As Single = MySection.Ht / 2 + 1.5 * DecalLabel / MyParAff.CRed
      MyParAff = GetParametresAffichage(XMinF, YMinF, XMaxF - XMinF, YMaxF - YMinF, sWi, sHi)
   End Sub

   Public Sub DrawSectionProfile(MyGr As Graphics, Img As PictureBox)
      Dim bDecalF As Single
      Dim WiF As Single = Img.ClientRectangle.Width
      Dim HtF As Single = Img.ClientRectangle.Height
      Update_ParametresAffichage(WiF, HtF, bDecalF)
      MySection.DrawSection(MyGr, HtF, WiF, MyParAff, False, True)
   End Sub

   ''' <summary>
   ''' Each Invalidate of img_Profile elsewhere ends here and redraws MySection at the picture box's
   ''' current size.
   ''' </summary>
   Private Sub img_Profile_Paint(sender As Object, e As PaintEventArgs) Handles img_Profile.Paint
      DrawSectionProfile(e.Graphics, img_Profile)
   End Sub

   ''' <summary>
   ''' Fills the profile list with the keys of the chosen welded series. Selecting index 0 raises
   ''' the profile list's change event, which loads that first profile into MySection.
   ''' </summary>
   Private Sub lst_PRSCatalogue_Serie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_PRSCatalogue_Serie.SelectedIndexChanged
      If lst_PRSCatalogue_Serie.SelectedItems.Count > 0 Then
         lst_PRSCatalogue_Profile.Items.Clear()
         Dim bSeriePRS As SeriePRS
         bSeriePRS = CataloguePRS(lst_PRSCatalogue_Serie.SelectedItem)
         For Each kvp As KeyValuePair(Of String, cls_Section) In bSeriePRS.PRS
            lst_PRSCatalogue_Profile.Items.Add(kvp.Key)
         Next
         If lst_PRSCatalogue_Profile.Items.Count > 0 Then lst_PRSCatalogue_Profile.SelectedIndex = 0
      End If
   End Sub

   ''' <summary>
   ''' Runs only when a series, a profile and the grade list are all available, because the section
   ''' is loaded by its series and label.
   ''' </summary>
   Private Sub ShowPRSCatalogue()
      If (lst_PRSCatalogue_Serie.Items.Count > 0) AndAlso (lst_PRSCatalogue_Serie.SelectedItems.Count > 0) AndAlso
        (lst_PRSCatalogue_Profile.Items.Count > 0) AndAlso (lst_PRSCatalogue_Profile.SelectedItems.Count > 0) AndAlso
        (cmb_PRSCatalogue_SteelGrade.Items.Count > 0) Then

         MySection.Gamme = lst_PRSCatalogue_Serie.SelectedItem
         MySection.Etiquette = lst_PRSCatalogue_Profile.SelectedItem
         MySection.TransfertFromCataloguePRS()
         MySection.indNuance = cmb_PRSCatalogue_SteelGrade.SelectedIndex
         MySection.IsHiStar = False

         FillProperties()
         img_Profile.Invalidate()
      End If
   End Sub

   Private Sub lst_PRSCatalogue_Profile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_PRSCatalogue_Profile.SelectedIndexChanged
      ShowPRSCatalogue()
      btn_Add.Enabled = lst_PRSCatalogue_Profile.SelectedItems.Count > 0
   End Sub

   Private Sub cmb_PRSCatalogue_SteelGrade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_PRSCatalogue_SteelGrade.SelectedIndexChanged
      MySection.indNuance = cmb_PRSCatalogue_SteelGrade.SelectedIndex
      ' Row 2 of the properties grid's second column shows the grade name. It is refreshed only
      ' when the grid is filled and a catalogue profile exists.
      If grid_Properties.Rows.Count > 0 Then
         If lst_PRSCatalogue_Profile.Items.Count > 0 _
         Then grid_Properties.Item(1, 2).Value = ListeNuance(MySection.indNuance)
      End If
   End Sub

   Private Sub cmb_PRSDimensions_SteelGrade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_PRSDimensions_SteelGrade.SelectedIndexChanged
      MySection.indNuance = cmb_PRSDimensions_SteelGrade.SelectedIndex
      MySection.IsHiStar = False
      If grid_Properties.Rows.Count > 0 Then
         grid_Properties.Item(1, 2).Value = ListeNuance(MySection.indNuance)
      End If
   End Sub

   ''' <summary>
   ''' An empty Tag marks a dimension box whose last entry was accepted, and the change handler sets
   ''' "ERROR" on a rejected one. The add button therefore needs all five boxes valid.
   ''' </summary>
   Private Function CheckAllData() As Boolean
      Return (txt_PRSDimensions_Hw.Tag = String.Empty) AndAlso (txt_PRSDimensions_Bf.Tag = String.Empty) AndAlso
             (txt_PRSDimensions_Tf.Tag = String.Empty) AndAlso (txt_PRSDimensions_Tw.Tag = String.Empty) AndAlso
             (txt_PRSDimensions_Rc.Tag = String.Empty)
   End Function

   Private Sub txt_PRSDimensions_TextChanged(sender As Object, e As EventArgs) Handles txt_PRSDimensions_Hw.TextChanged, txt_PRSDimensions_Bf.TextChanged,
           txt_PRSDimensions_Tf.TextChanged, txt_PRSDimensions_Tw.TextChanged, txt_PRSDimensions_Rc.TextChanged

      ' Hw and Bf are checked only against an upper limit, because their lower-bound flag is
      ' False. Tf and Tw have both minimum and maximum limits, and Rc has no upper limit. The
      ' limits are multiplied by kLengthUnits(2) to match the entered units.
      Dim bOK As Boolean = True
      Dim bValeurNumerique As Double
      Select Case sender.Name
         Case txt_PRSDimensions_Hw.Name
            If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXHT * kLengthUnits(2), False, bValeurNumerique) <> 0 Then
               sender.ForeColor = ColorError
               GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXHT, True, True, kLengthUnits(2), bOK, "hw",
                                        str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
            End If
         Case txt_PRSDimensions_Bf.Name
            If ValideSaisieTextBox(sender.Text, True, False, 0, True, True, Limits.MAXBF * kLengthUnits(2), False, bValeurNumerique) <> 0 Then
               sender.ForeColor = ColorError
               GestionErreurTextBox(sender, err_Calculation, 0, True, False, Limits.MAXBF, True, True, kLengthUnits(2), bOK, "bf",
                                        str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
            End If
         Case txt_PRSDimensions_Tf.Name
            If ValideSaisieTextBox(sender.Text, True, True, Limits.MINTF * kLengthUnits(2), True, True, Limits.MAXTF * kLengthUnits(2), False, bValeurNumerique) <> 0 Then
               sender.ForeColor = ColorError
               GestionErreurTextBox(sender, err_Calculation, Limits.MINTF, True, True, Limits.MAXTF, True, True, kLengthUnits(2), bOK, "tf",
                                        str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
            End If
         Case txt_PRSDimensions_Tw.Name
            If ValideSaisieTextBox(sender.Text, True, True, Limits.MINTW * kLengthUnits(2), True, True, Limits.MAXTW * kLengthUnits(2), False, bValeurNumerique) <> 0 Then
               sender.ForeColor = ColorError
               GestionErreurTextBox(sender, err_Calculation, Limits.MINTW, True, True, Limits.MAXTW, True, True, kLengthUnits(2), bOK, "tw",
                                       str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
            End If
         Case txt_PRSDimensions_Rc.Name
            If ValideSaisieTextBox(sender.Text, True, True, 0, False, False, 0, False, bValeurNumerique) <> 0 Then
               sender.ForeColor = ColorError
               GestionErreurTextBox(sender, err_Calculation, 0, True, True, 0, False, False, kLengthUnits(2), bOK, "r", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, "mm")
            End If
      End Select
      ' A rejected value leaves MySection unchanged and disables adding. An accepted value is
      ' divided by kLengthUnits(2) back to section units before it is stored.
      If Not bOK Then
         sender.Tag = "ERROR"
         btn_PRSDimensions_Add.Enabled = False
      Else
         Select Case sender.Name
            Case txt_PRSDimensions_Hw.Name
               Dim HwTempo As Double = bValeurNumerique / kLengthUnits(2)
               ' Total height is the web height plus two flanges. With Hw 0.5 and Tf 0.02, Ht
               ' becomes 0.54.
               MySection.Ht = HwTempo + 2 * MySection.Tf
            Case txt_PRSDimensions_Bf.Name
               MySection.Bf = bValeurNumerique / kLengthUnits(2)
            Case txt_PRSDimensions_Tf.Name
               ' Hw is read before Tf is replaced, so the new total height keeps the previous web
               ' height and only the flanges change.
               Dim HwTempo As Double = MySection.Hw
               MySection.Tf = bValeurNumerique / kLengthUnits(2)
               MySection.Ht = HwTempo + 2 * MySection.Tf
            Case txt_PRSDimensions_Tw.Name
               MySection.Tw = bValeurNumerique / kLengthUnits(2)
            Case txt_PRSDimensions_Rc.Name
               MySection.Rc = bValeurNumerique / kLengthUnits(2)
         End Select
         sender.ForeColor = ColorOK
         err_Calculation.SetError(sender, String.Empty)
         sender.Tag = String.Empty
         btn_PRSDimensions_Add.Enabled = CheckAllData() AndAlso MySection.CheckPRS
         ' The label lists the dimensions multiplied by 1000. For example, Hw 0.5 and Bf 0.25 give
         ' a label starting "PRS 500x250x".
         MySection.Etiquette = "PRS " & MySection.Hw * 1000 & "x" & MySection.Bf * 1000 & "x" & MySection.Tf * 1000 & "x" &
                               MySection.Tw * 1000 & "x" & MySection.Rc * 1000

         FillProperties()
         img_Profile.Invalidate()
      End If
   End Sub

   ''' <summary>
   ''' Each Text assignment raises the change handler, which re-parses the box and updates
   ''' MySection. indDimensionUnit is forced to 2 during the writes and restored afterwards.
   ''' </summary>
   Private Sub ShowValuesPRSDimensions()
      Dim bTemp As Enum_LengthUnits = indDimensionUnit
      indDimensionUnit = 2
      txt_PRSDimensions_Hw.Text = Format(MySection.Hw * 1000, "0.0")
      txt_PRSDimensions_Bf.Text = Format(MySection.Bf * 1000, "0.0")
      txt_PRSDimensions_Tf.Text = Format(MySection.Tf * 1000, "0.0")
      txt_PRSDimensions_Tw.Text = Format(MySection.Tw * 1000, "0.0")
      txt_PRSDimensions_Rc.Text = Format(MySection.Rc * 1000, "0.0")
      indDimensionUnit = bTemp
   End Sub

   Private Sub txt_PRSDimensions_GotFocusOrClick(sender As Object, e As EventArgs) Handles txt_PRSDimensions_Hw.GotFocus, txt_PRSDimensions_Bf.GotFocus, txt_PRSDimensions_Tf.GotFocus, txt_PRSDimensions_Tw.GotFocus, txt_PRSDimensions_Rc.GotFocus,
           txt_PRSDimensions_Hw.Click, txt_PRSDimensions_Bf.Click, txt_PRSDimensions_Tf.Click, txt_PRSDimensions_Tw.Click, txt_PRSDimensions_Rc.Click
      ' Selecting the whole text on focus or click lets a new value replace the old one instead of
      ' being appended to it.
      sender.SelectAll()
   End Sub




End Class
