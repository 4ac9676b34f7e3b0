' Builds and checks the list of candidate steel profiles for the member being edited, then writes
' that list back to the member. The Add button first makes sure load combinations exist. It then
' loads each selected catalogue or dimension profile into MySection, sets aside profiles whose
' steel standard does not apply or circular hollow sections of class 4, and passes the rest to
' VerifyProfile. VerifyProfile appends each profile to MySelectedProfiles and the grid and runs
' the checks. Grid column 4 links each row to its index in MySelectedProfiles, and the Remove
' handler keeps it in step. MySelectedProfiles, MyCatalogueDimensions and MyindNDCProfile are
' working copies that reach tabMembers(indMemberEnCours) only through UpdateData when OK is
' pressed.
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form



#Region "Function"
#Region "Private"

#Disable Warning BC42349 ' Comme l'attribut 'ByRef' est implicite dans cette déclaration, le modificateur 'ByRef' est redondant.
    ''' <summary>
    ''' Adds the section currently held in MySection as a new candidate, unless an equal section is
    ''' already listed. For a new one it fills a grid row, checks the current member with its
    ''' self-weight added only for that check, and records the result. For a duplicate it appends
    ''' the label to SectionExist as a comma-separated list. Either way it leaves the grid row index
    ''' of the profile in lst_SelectedIndices.
    ''' </summary>
    Private Sub VerifyProfile(ByRef SectionExist As String, ByRef lst_SelectedIndices As List(Of Integer))
#Enable Warning BC42349 ' Comme l'attribut 'ByRef' est implicite dans cette déclaration, le modificateur 'ByRef' est redondant.

        Dim p_Poid As Double
        Dim Poid As Double
        Dim i As Integer
        Dim l_Row As Integer

        ' The list is emptied on every call, so after a run of calls it holds only the row of the
        ' last profile handled.
        lst_SelectedIndices.Clear()

        ' Self-weight per unit length from area, steel density and gravity. Column 2 later divides
        ' by GRAVITY and multiplies by 1000, which undoes the gravity and /1000 factors.
        p_Poid = MySection.Area * RHOACIER * GRAVITY / 1000.0

        Poid = 0.0
        ' Column 4 of each row holds that row's index in MySelectedProfiles. Poid is used only as
        ' a flag: it stays 0 when no listed section matches and becomes -1 on a match. On a match,
        ' Exit For leaves i at the matching grid row.
        For i = 0 To grid_SelectedProfiles.Rows.Count - 1
            If MySelectedProfiles.Item(CInt(grid_SelectedProfiles.Item(4, i).Value)).IsTheSameSection(MySection) = True Then
                Poid = -1.0
                Exit For
            End If
        Next i

        ' CLng(0) is 0 and Not 0 is -1, which reads as True, so a new section is added. CLng(-1)
        ' is -1 and Not -1 is 0, which reads as False, so a duplicate goes to the Else branch.
        If Not CLng(Poid) Then
            ' The list and the grid are appended together, so the grid row count equals the list
            ' count and the new row's index is also its list index.
            MySelectedProfiles.Add(New cls_Section(MySection))

            grid_SelectedProfiles.Rows.Add()
            l_Row = grid_SelectedProfiles.Rows.Count - 1
            grid_SelectedProfiles.Rows.Item(l_Row).Height = ROWHEIGHT
            grid_SelectedProfiles.Item(0, l_Row).Value = MySection.Etiquette
            ' Column 1 describes the steel: the imposed yield strength when the user set one,
            ' otherwise grade, quality and reduction.
            If MySection.AcierNew.lUser = True Then
                grid_SelectedProfiles.Item(1, l_Row).Value = "fy = " & MySection.AcierNew.FyImpose & " MPa"
            Else
                grid_SelectedProfiles.Item(1, l_Row).Value = MySection.AcierNew.Nuance & " - " & MySection.AcierNew.Qualite & " - " & MySection.AcierNew.Reduction
            End If
            ' Column 2 shows the weight as a number, formatted through GetStringInUnit and
            ' converted back with CDbl.
            grid_SelectedProfiles.Item(2, l_Row).Value = CDbl(GetStringInUnit(p_Poid * 1000.0 / GRAVITY, Enum_TypeOfVariable.None, False))


            'Calculation
            'On traite q poids propre pour permettre de le mettre compte par compte
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount = True Then
                ' The self-weight is added to load case 0 before the checks: as a full-length
                ' distributed load at the centroid for a horizontal member, otherwise as axial
                ' force equal to weight per length times length. For example, 0.5 per unit length
                ' over length 6 adds 3 to the axial force.
                If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                    tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Add(New cls_DistributedLoads(0.0, p_Poid, tabMembers(indMemberEnCours).Length, p_Poid, enu_LoadApplicationPoint.CentreG))
                Else
                    tabMembers(indMemberEnCours).LoadCases(0).AxialForce += p_Poid * tabMembers(indMemberEnCours).Length
                End If
            End If

            ' Combinations are rebuilt after the self-weight is added so that the checks below see
            ' it.
            LoadsCombinationEL(tabMembers(indMemberEnCours))

            ' IsSatisfied and lFireOutOfRange are form-level state shared with the check routines.
            ' The service check runs only if the ultimate check passed, and the fire check only if
            ' both passed.
            ULSChecking_Steel(tabMembers(indMemberEnCours), MySection, IsSatisfied, Enum_NiveauDetailNDC.None, False)

            If IsSatisfied = True Then
                SLSChecking(tabMembers(indMemberEnCours), MySection, IsSatisfied, Enum_NiveauDetailNDC.None)
            End If

            If IsSatisfied = True Then
                ' The fire check runs only when fire calculation is on and at least one fire
                ' combination exists.
                If tabMembers(indMemberEnCours).Fire.LCalculation = True AndAlso tabMembers(indMemberEnCours).CombinaisonsELF.Count > 0 Then
                    FLS_options(tabMembers(indMemberEnCours), MySection, False, tabMembers(indMemberEnCours).Fire, IsSatisfied, lFireOutOfRange, CType(4, Enum_NiveauDetailNDC), 0)
                End If
            End If
            If IsSatisfied = True Then
                grid_SelectedProfiles.Item(3, l_Row).Style.ForeColor = System.Drawing.Color.Red
                ' l_Row is used as an index into MySelectedProfiles. This is valid only because
                ' the row and the list entry were appended together above.
                MySelectedProfiles.Item(l_Row).VerifiedState = Enum_VerifiedState.Satisfied
            Else
                MySelectedProfiles.Item(l_Row).VerifiedState = Enum_VerifiedState.NoSatisfied
            End If
            grid_SelectedProfiles.Item(3, l_Row).Value = VerifiedState(MySelectedProfiles.Item(l_Row).VerifiedState)
            ' Column 4 stores the list index. Sorting can reorder the grid rows, but each row
            ' still points to its own entry.
            grid_SelectedProfiles.Item(4, l_Row).Value = l_Row

            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount = True Then
                If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then
                    ' Undoes the temporary self-weight so the member's loads end as they began.
                    ' RemoveAt on the last index removes the load appended above, as long as
                    ' nothing was appended after it.
                    tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.RemoveAt(tabMembers(indMemberEnCours).LoadCases(0).DistributedLoads.Count - 1)
                Else
                    tabMembers(indMemberEnCours).LoadCases(0).AxialForce -= p_Poid * tabMembers(indMemberEnCours).Length
                End If
            End If

            ' The new row is reported so the caller can select it.
            lst_SelectedIndices.Add(l_Row)
        Else
            If SectionExist.Length = 0 Then
                SectionExist = MySection.Etiquette
            Else
                SectionExist &= ", " & MySection.Etiquette
            End If
            ' For a duplicate, i is the grid row of the existing equal section.
            lst_SelectedIndices.Add(i)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the member has the combinations the enabled checks need, or when the user
    ''' agrees to generate them. Ultimate combinations are always needed, service ones only when
    ''' deflection or vibration checks are on, and fire ones only when fire calculation is on.
    ''' Reponse starts as Yes, so when nothing is missing no dialog is shown and the result is True.
    ''' </summary>
    Private Function CheckIfNoCombination() As Boolean

        Dim Reponse As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
        Dim MyMember As cls_Member
        MyMember = tabMembers(indMemberEnCours)
        If MyMember.CombinaisonsELU.Count = 0 OrElse ((MyMember.ECFactors.DeflectionsCheck = True OrElse MyMember.ECFactors.VibrationsCheck = True) AndAlso MyMember.CombinaisonsELS.Count = 0) OrElse (MyMember.Fire.lCalculation = True AndAlso MyMember.CombinaisonsELF.Count = 0) Then
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = msg_NoCombination
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            Reponse = frm_MsgBoxYesNo.ShowDialog()
            If Reponse = System.Windows.Forms.DialogResult.Yes Then
                AutoGenerateEL(MyMember.CombinaisonsELU, MyMember.CombinaisonsELS, MyMember.CombinaisonsELF)
            End If
        End If
        MyMember = Nothing
        ' Declining the dialog returns False, and btn_Add_Click then stops before changing
        ' anything.
        Return Reponse = System.Windows.Forms.DialogResult.Yes

    End Function

    ''' <summary>
    ''' Percent is a fraction from 0 to 1. For example, 0.333 is shown as "33%". Both labels are
    ''' hidden once it reaches 1.
    ''' </summary>
    Private Sub MAJ_Avancement(ByVal Percent As Double)

        If Percent > 0.0 Then
            lbl_Percent.Text = Format(Percent * 100.0, "0") & "%"
            ' Refresh forces a repaint because the loop in btn_Add_Click runs on the UI thread
            ' without yielding.
            lbl_Percent.Refresh()
        End If
        ' IsEqual is used here rather than =, because the last fraction Count/Count is computed in
        ' floating point.
        If IsEqual(Percent, 1.0) = True Then
            lbl_Avancement.Visible = False
            lbl_Percent.Visible = False
        End If

    End Sub


#End Region
#End Region

#Region "Event Button"

    ''' <summary>
    ''' Verifies every profile selected in the list that matches MySection.TypeOfProfile. It then
    ''' reports duplicates, incompatible steel and class 4 circular sections in one message,
    ''' reapplies the grid sort, and updates the selected calculation-sheet profile and the button
    ''' states.
    ''' </summary>
    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click

        Dim i As Integer
        Dim Exist As String
        Dim lst_SelectedIndices As List(Of Integer)
        Dim FilterString As String
        Dim NonCompatible As String
        Dim CHSClass4 As String
        Dim lRolledResult As Boolean
        Dim lCHSResult As Boolean
        Dim lSHSResult As Boolean
        Dim lRHSResult As Boolean

        ' Stops early when combinations are missing and the user declines to generate them.
        If CheckIfNoCombination() = False Then Exit Sub

        ' OK and Cancel stay disabled while the profiles are processed and are turned back on at
        ' the end.
        btn_OK.Enabled = False
        btn_Cancel.Enabled = False

        grid_SelectedProfiles.ClearSelection()

        Exist = ""
        NonCompatible = ""
        CHSClass4 = ""
        lst_SelectedIndices = New List(Of Integer)

        lbl_Avancement.Visible = True
        lbl_Avancement.Refresh()
        lbl_Percent.Visible = True
        lbl_Percent.Text = "0%"
        lbl_Percent.Refresh()

        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue
                Dim MyProfile As cls_Section
                Dim k As Integer
                Dim Index_Result As Integer
                Dim MyNuance As strucGrade
                Dim MyQual As strucQualite
                Dim MyNorm As strucNorme
                Dim MyRed As strucReduction
                MyProfile = New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)
                MyProfile.Gamme = lst_Rolled_Serie.SelectedItems(0)
                MyProfile.Etiquette = lst_Rolled_Profiles.SelectedItems(0)
                lbl_Avancement.Visible = True
                lbl_Percent.Visible = True
                ' Each branch walks its selection from the last index down to 0, reloads MySection
                ' for that item, and then calls VerifyProfile.
                For k = lst_Rolled_Profiles.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Gamme = lst_Rolled_Serie.SelectedItems(0)
                    MySection.Etiquette = lst_Rolled_Profiles.SelectedItems.Item(k)
                    MySection.TransfertFromNewBase(MySection.Gamme, MySection.Etiquette, lRolledResult)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked
                    If MySection.AcierNew.lUser = True Then
                        VerifyProfile(Exist, lst_SelectedIndices)
                    Else
                        ' Without an imposed yield strength, the steel chain grade, quality,
                        ' product standard and reduction gives StIndex. CorIndStd maps it to a
                        ' 1-based position in the section's IStandard flags, hence the -1. The
                        ' profile is verified only when that flag is 1.
                        MyNuance = NewSteelBase.Grades.Item(MySection.AcierNew.Nuance)
                        MyQual = MyNuance.Qualites.Item(MySection.AcierNew.Qualite)
                        MyNorm = MyQual.Normes.Item(MySection.AcierNew.NormeProduit)
                        MyRed = MyNorm.ReductionCurv.Item(MySection.AcierNew.Reduction)
                        Index_Result = MyRed.StIndex
                        If MySection.IStandard(MyCatalogueAM.CorIndStd(Index_Result) - 1) = 1 Then
                            VerifyProfile(Exist, lst_SelectedIndices)
                        Else
                            If NonCompatible.Length = 0 Then
                                NonCompatible = MySection.Etiquette
                            Else
                                NonCompatible &= ", " & MySection.Etiquette
                            End If
                        End If
                    End If
                    ' The progress is (Count - k) / Count. With 4 selected, k = 3, 2, 1, 0 gives
                    ' 0.25, 0.5, 0.75 and 1.0, and the last value hides the progress labels.
                    MAJ_Avancement((-k + lst_Rolled_Profiles.SelectedIndices.Count) / lst_Rolled_Profiles.SelectedIndices.Count)
                Next k

            Case enu_TypeOfProfile.Welded_Catalogue
                For i = lst_PRSCatalogue_Profile.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Gamme = lst_PRSCatalogue_Serie.SelectedItems(0)
                    MySection.Etiquette = lst_PRSCatalogue_Profile.SelectedItems.Item(i)
                    ' Welded catalogue profiles skip the steel-standard compatibility test and are
                    ' always verified.
                    MySection.TransfertFromCataloguePRS()
                    MySection.AcierNew.lUser = chk_FyImposed.Checked
                    VerifyProfile(Exist, lst_SelectedIndices)
                    MAJ_Avancement((-i + lst_PRSCatalogue_Profile.SelectedIndices.Count) / lst_PRSCatalogue_Profile.SelectedIndices.Count)
                Next i

            Case enu_TypeOfProfile.Welded_Dimensions
                Dim AcierNew As Cls_SteelNew = Nothing
                For i = lst_PRSDimensions_Profiles.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Etiquette = lst_PRSDimensions_Profiles.SelectedItems(i)

                    ' For profiles defined by dimensions, the label read from the list is the key
                    ' into MyCatalogueDimensions. MySection is rebuilt from that entry, and the
                    ' steel settings of the previous MySection are carried over through a new
                    ' Cls_SteelNew.
                    AcierNew = New Cls_SteelNew(MySection.AcierNew)
                    MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))
                    MySection.AcierNew = New Cls_SteelNew(AcierNew)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked

                    VerifyProfile(Exist, lst_SelectedIndices)
                    MAJ_Avancement((-i + lst_PRSDimensions_Profiles.SelectedIndices.Count) / lst_PRSDimensions_Profiles.SelectedIndices.Count)
                Next i


            Case enu_TypeOfProfile.CHS_Catalogue
                Dim k As Integer
                Dim Index_Result As Integer
                Dim MyNuance As strucGrade
                Dim MyQual As strucQualite
                Dim MyNorm As strucNorme
                Dim MyRed As strucReduction
                For k = lst_CHS_Profile.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Gamme = lst_CHS_Serie.SelectedItems(0)
                    MySection.Etiquette = lst_CHS_Profile.SelectedItems(k)
                    MySection.TransfertFromCatalogueCHS(MySection.Gamme, MySection.Etiquette, lCHSResult)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked

                    ' Circular sections of class 4 are not verified at all. Their labels are
                    ' collected for the final message.
                    If MySection.Classe_CHS = 4 Then
                        If CHSClass4.Length = 0 Then
                            CHSClass4 = MySection.Etiquette
                        Else
                            CHSClass4 &= ", " & MySection.Etiquette
                        End If
                    ElseIf MySection.AcierNew.lUser = True Then
                        VerifyProfile(Exist, lst_SelectedIndices)
                    Else
                        ' Hollow sections look up their steel in HSSteelBase, while rolled
                        ' sections use NewSteelBase.
                        MyNuance = HSSteelBase.Grades.Item(MySection.AcierNew.Nuance)
                        MyQual = MyNuance.Qualites.Item(MySection.AcierNew.Qualite)
                        MyNorm = MyQual.Normes.Item(MySection.AcierNew.NormeProduit)
                        MyRed = MyNorm.ReductionCurv.Item(MySection.AcierNew.Reduction)
                        Index_Result = MyRed.StIndex
                        If MySection.IStandard(MyCatalogueCHS.CorIndStd(Index_Result) - 1) = 1 Then
                            VerifyProfile(Exist, lst_SelectedIndices)
                        Else
                            If NonCompatible.Length = 0 Then
                                NonCompatible = MySection.Etiquette
                            Else
                                NonCompatible &= ", " & MySection.Etiquette
                            End If
                        End If
                    End If
                    MAJ_Avancement((-k + lst_CHS_Profile.SelectedIndices.Count) / lst_CHS_Profile.SelectedIndices.Count)
                Next k

            Case enu_TypeOfProfile.CHS_Dimensions
                Dim AcierNew As Cls_SteelNew = Nothing
                For i = lst_CHSDimensions_Profiles.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Etiquette = lst_CHSDimensions_Profiles.SelectedItems(i)

                    AcierNew = New Cls_SteelNew(MySection.AcierNew)
                    MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))
                    MySection.AcierNew = New Cls_SteelNew(AcierNew)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked

                    VerifyProfile(Exist, lst_SelectedIndices)
                    MAJ_Avancement((-i + lst_CHSDimensions_Profiles.SelectedIndices.Count) / lst_CHSDimensions_Profiles.SelectedIndices.Count)
                Next i

            Case enu_TypeOfProfile.SHS_Catalogue
                Dim k As Integer
                Dim Index_Result As Integer
                Dim MyNuance As strucGrade
                Dim MyQual As strucQualite
                Dim MyNorm As strucNorme
                Dim MyRed As strucReduction
                For k = lst_SHS_Profile.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Gamme = lst_SHS_Serie.SelectedItems(0)
                    MySection.Etiquette = lst_SHS_Profile.SelectedItems(k)
                    MySection.TransfertFromCatalogueSHS(MySection.Gamme, MySection.Etiquette, lSHSResult)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked
                    If MySection.AcierNew.lUser = True Then
                        VerifyProfile(Exist, lst_SelectedIndices)
                    Else
                        MyNuance = HSSteelBase.Grades.Item(MySection.AcierNew.Nuance)
                        MyQual = MyNuance.Qualites.Item(MySection.AcierNew.Qualite)
                        MyNorm = MyQual.Normes.Item(MySection.AcierNew.NormeProduit)
                        MyRed = MyNorm.ReductionCurv.Item(MySection.AcierNew.Reduction)
                        Index_Result = MyRed.StIndex
                        If MySection.IStandard(MyCatalogueSHS.CorIndStd(Index_Result) - 1) = 1 Then
                            VerifyProfile(Exist, lst_SelectedIndices)
                        Else
                            If NonCompatible.Length = 0 Then
                                NonCompatible = MySection.Etiquette
                            Else
                                NonCompatible &= ", " & MySection.Etiquette
                            End If
                        End If
                    End If
                    MAJ_Avancement((-k + lst_SHS_Profile.SelectedIndices.Count) / lst_SHS_Profile.SelectedIndices.Count)
                Next k

            Case enu_TypeOfProfile.SHS_Dimensions
                Dim AcierNew As Cls_SteelNew = Nothing
                For i = lst_SHSDimensions_Profiles.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Etiquette = lst_SHSDimensions_Profiles.SelectedItems(i)

                    AcierNew = New Cls_SteelNew(MySection.AcierNew)
                    MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))
                    MySection.AcierNew = New Cls_SteelNew(AcierNew)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked

                    VerifyProfile(Exist, lst_SelectedIndices)
                    MAJ_Avancement((-i + lst_SHSDimensions_Profiles.SelectedIndices.Count) / lst_SHSDimensions_Profiles.SelectedIndices.Count)
                Next i

            Case enu_TypeOfProfile.RHS_Catalogue
                Dim k As Integer
                Dim Index_Result As Integer
                Dim MyNuance As strucGrade
                Dim MyQual As strucQualite
                Dim MyNorm As strucNorme
                Dim MyRed As strucReduction
                For k = lst_RHS_Profile.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Gamme = lst_RHS_Serie.SelectedItems(0)
                    MySection.Etiquette = lst_RHS_Profile.SelectedItems(k)
                    MySection.TransfertFromCatalogueRHS(MySection.Gamme, MySection.Etiquette, lRHSResult)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked
                    If MySection.AcierNew.lUser = True Then
                        VerifyProfile(Exist, lst_SelectedIndices)
                    Else
                        MyNuance = HSSteelBase.Grades.Item(MySection.AcierNew.Nuance)
                        MyQual = MyNuance.Qualites.Item(MySection.AcierNew.Qualite)
                        MyNorm = MyQual.Normes.Item(MySection.AcierNew.NormeProduit)
                        MyRed = MyNorm.ReductionCurv.Item(MySection.AcierNew.Reduction)
                        Index_Result = MyRed.StIndex
                        If MySection.IStandard(MyCatalogueRHS.CorIndStd(Index_Result) - 1) = 1 Then
                            VerifyProfile(Exist, lst_SelectedIndices)
                        Else
                            If NonCompatible.Length = 0 Then
                                NonCompatible = MySection.Etiquette
                            Else
                                NonCompatible &= ", " & MySection.Etiquette
                            End If
                        End If
                    End If
                    MAJ_Avancement((-k + lst_RHS_Profile.SelectedIndices.Count) / lst_RHS_Profile.SelectedIndices.Count)
                Next k

            Case enu_TypeOfProfile.RHS_Dimensions
                Dim AcierNew As Cls_SteelNew = Nothing
                For i = lst_RHSDimensions_Profiles.SelectedIndices.Count - 1 To 0 Step -1
                    MySection.Etiquette = lst_RHSDimensions_Profiles.SelectedItems(i)

                    AcierNew = New Cls_SteelNew(MySection.AcierNew)
                    MySection = New cls_Section(MyCatalogueDimensions.Item(MySection.Etiquette))
                    MySection.AcierNew = New Cls_SteelNew(AcierNew)
                    MySection.AcierNew.lUser = chk_FyImposed.Checked

                    VerifyProfile(Exist, lst_SelectedIndices)
                    MAJ_Avancement((-i + lst_RHSDimensions_Profiles.SelectedIndices.Count) / lst_RHSDimensions_Profiles.SelectedIndices.Count)
                Next i
        End Select

        ' Because VerifyProfile clears lst_SelectedIndices on each call, this selects and scrolls
        ' to the row of the last profile handled, which is the first item in the list selection.
        If lst_SelectedIndices.Count > 0 Then
            grid_SelectedProfiles.Rows.Item(lst_SelectedIndices(0)).Selected = True
            grid_SelectedProfiles.FirstDisplayedScrollingRowIndex = lst_SelectedIndices(0)
        End If

        FilterString = String.Empty
        ' Each non-empty category becomes one line, and the lines are joined with CRLF into a
        ' single information message.
        If Exist.Length > 0 Then
            If FilterString.Length > 0 Then
                FilterString &= vbCrLf & str_Exist & ": " & Exist
            Else
                FilterString = str_Exist & ": " & Exist
            End If
        End If
        If NonCompatible.Length > 0 Then
            If FilterString.Length > 0 Then
                FilterString &= vbCrLf & str_NonCompatible & ": " & NonCompatible
            Else
                FilterString = str_NonCompatible & ": " & NonCompatible
            End If
        End If

        If CHSClass4.Length > 0 Then
            If FilterString.Length > 0 Then
                FilterString &= vbCrLf & str_CHSClass4 & ": " & CHSClass4
            Else
                FilterString = str_CHSClass4 & ": " & CHSClass4
            End If
        End If

        If FilterString.Length > 0 Then
            MsgBox(FilterString, MsgBoxStyle.Information, Me.Text)
        End If

        If grid_SelectedProfiles.SortOrder <> Windows.Forms.SortOrder.None AndAlso grid_SelectedProfiles.Rows.Count > 0 Then
            ' The grid is re-sorted by its current column so that new rows take their sorted
            ' place. The DataGridView SortOrder values are None 0, Ascending 1 and Descending 2,
            ' and ListSortDirection values are Ascending 0 and Descending 1, so subtracting 1
            ' converts between them. For example, Descending 2 becomes 1.
            grid_SelectedProfiles.Sort(grid_SelectedProfiles.Columns(grid_SelectedProfiles.SortedColumn.Index), CType(grid_SelectedProfiles.SortOrder - 1, System.ComponentModel.ListSortDirection))
        End If

        ' Column 4 gives the list index, which the member and the calculation sheet use.
        If grid_SelectedProfiles.SelectedRows.Count > 0 Then
            MyindNDCProfile = CInt(grid_SelectedProfiles.Item(4, grid_SelectedProfiles.SelectedRows(0).Index).Value)
        End If

        ' The calculation-sheet and Remove buttons need a selected row, while Remove All only
        ' needs some rows.
        btn_CalculationSheet.Enabled = grid_SelectedProfiles.SelectedRows.Count > 0
        btn_Remove.Enabled = grid_SelectedProfiles.SelectedRows.Count > 0
        btn_RemoveAll.Enabled = grid_SelectedProfiles.Rows.Count > 0

        MsgBox(str_Finished, MsgBoxStyle.Information, Me.Text)

        btn_OK.Enabled = True
        btn_Cancel.Enabled = True

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected rows together with their entries in
    ''' MySelectedProfiles, and keeps column 4 consistent with the shortened list.
    ''' </summary>
    Private Sub btn_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Remove.Click

        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim l_Row As Integer

        If grid_SelectedProfiles.SelectedRows.Count > 0 Then
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            If frm_MsgBoxYesNo.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then
                ' Rows are taken from the last selected to the first, because each RemoveAt shifts
                ' the rows and selection indices that follow.
                For j = grid_SelectedProfiles.SelectedRows.Count - 1 To 0 Step -1
                    l_Row = grid_SelectedProfiles.SelectedRows(j).Index

                    ' MyindNDCProfile is reset to -1 when it equals the grid row being removed.
                    If l_Row = MyindNDCProfile Then MyindNDCProfile = -1

                    ' l is the list index stored in column 4. It is read late-bound, since Value
                    ' is an Object.
                    l = grid_SelectedProfiles.Item(4, l_Row).Value

                    MySelectedProfiles.RemoveAt(l)

                    ' Every stored index at or above l is lowered by one to match the list after
                    ' RemoveAt. For example, with indices 0 to 3 and l = 1, the rows holding 2 and
                    ' 3 become 1 and 2. The removed row itself drops to 0, but it is deleted next.
                    For k = 0 To grid_SelectedProfiles.Rows.Count - 1
                        If grid_SelectedProfiles.Item(4, k).Value >= l Then grid_SelectedProfiles.Item(4, k).Value -= 1
                    Next k

                    grid_SelectedProfiles.Rows.RemoveAt(l_Row)

                Next j

                ' After removal, the row at the last removed position, or the new last row, is
                ' selected so that the selection stays inside the grid.
                If l_Row > grid_SelectedProfiles.Rows.Count - 1 Then
                    l_Row = grid_SelectedProfiles.Rows.Count - 1
                End If
                If grid_SelectedProfiles.Rows.Count > 0 Then
                    grid_SelectedProfiles.Rows.Item(l_Row).Selected = True
                End If

                btn_Remove.Enabled = grid_SelectedProfiles.Rows.Count > 0

            End If
        End If
        ' These two lines run even when nothing was selected or the user declined.
        btn_RemoveAll.Enabled = grid_SelectedProfiles.RowCount > 0
        btn_CalculationSheet.Enabled = grid_SelectedProfiles.RowCount > 0

    End Sub


    ''' <summary>
    ''' After confirmation, empties the grid and MySelectedProfiles together so they stay in step,
    ''' and clears the calculation-sheet profile.
    ''' </summary>
    Private Sub btn_RemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemoveAll.Click

        frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = str_Remove
        frm_MsgBoxYesNo.Text = Me.Text
        frm_MsgBoxYesNo.Icon = Me.Icon
        If frm_MsgBoxYesNo.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then
            grid_SelectedProfiles.Rows.Clear()
            MySelectedProfiles.Clear()
            MyindNDCProfile = -1
            btn_Remove.Enabled = False
            btn_RemoveAll.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Copies the working profile list, dimension catalogue and calculation-sheet index into the
    ''' current member, but only when they differ from what the member already holds. When that
    ''' happens the member is marked as modified.
    ''' </summary>
    Private Sub UpdateData()

        Dim lChanged As Boolean
        Dim i As Integer
        Dim section As KeyValuePair(Of String, cls_Section)
        Dim section2 As KeyValuePair(Of String, cls_Section)
        Dim lFound As Boolean

        ' Any difference in list count, catalogue count or NDC index marks a change without
        ' comparing items.
        lChanged = False

        'Exist 1 différence, on met à jour tout :
        If tabMembers(indMemberEnCours).SelectedProfiles.Count <> MySelectedProfiles.Count OrElse _
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Count <> MyCatalogueDimensions.Count OrElse _
            tabMembers(indMemberEnCours).indNDCProfile <> MyindNDCProfile Then lChanged = True
        If lChanged = False Then
            'Voir si 1 différence apparait dans la liste et l'état verif :
            For i = 0 To MySelectedProfiles.Count - 1
                ' The lists are compared position by position by section and by verification
                ' state, so the same profiles in a different order also count as a change.
                If tabMembers(indMemberEnCours).SelectedProfiles.Item(i).IsTheSameSection(MySelectedProfiles.Item(i)) = False OrElse tabMembers(indMemberEnCours).SelectedProfiles.Item(i).VerifiedState <> MySelectedProfiles.Item(i).VerifiedState Then

                    lChanged = True
                    Exit For

                End If
            Next i
        End If
        ' Counts are already equal here, so every stored key must exist in the working catalogue
        ' with an equal section. A missing key or a different section marks a change.
        If lChanged = False Then
            'Voir si 1 différence apparait dans le catalogue :
            For Each section In tabMembers(indMemberEnCours).CataloguePRSDimensions
                lFound = False
                For Each section2 In MyCatalogueDimensions
                    If section.Key = section2.Key Then

                        lFound = True
                        If section.Value.IsTheSameSection(section2.Value) = False Then lChanged = True
                        Exit For

                    End If
                Next section2

                If lFound = False Then lChanged = True
                If lChanged = True Then Exit For
            Next section
        End If

        If lChanged = True Then

            'Le membre est modifié, on met à jour l'arborescence :
            tabMembers(indMemberEnCours).IsModified()

            ' Both collections are rebuilt from new cls_Section objects made from the working
            ' items, not from the working objects themselves.
            tabMembers(indMemberEnCours).SelectedProfiles.Clear()
            For i = 0 To MySelectedProfiles.Count - 1
                tabMembers(indMemberEnCours).SelectedProfiles.Add(New cls_Section(MySelectedProfiles.Item(i)))
            Next i

            tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
            For Each section In MyCatalogueDimensions
                tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(section.Key, New cls_Section(section.Value))
            Next section

            tabMembers(indMemberEnCours).indNDCProfile = MyindNDCProfile

        End If

    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Only OK calls UpdateData. Cancel closes without writing the working list, catalogue or
        ' index back to the member.
        UpdateData()
        Close()
    End Sub


    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Close()
    End Sub

#End Region

End Class
