' Sets up the calculation form's profile-type list, unit labels, subscripted symbol captions,
' default yield strength and database version labels, then replaces captions with text read from a
' language file. Four predicates test the current member's section type,
' tabMembers(indMemberEnCours).Section.TypeOfProfile, together with whether GarledorOuELNEVIK is
' ELNEVIK and whether expert mode is on. Each predicate matches a different set of type values, so
' at most one family is active at a time. InitialiseDefault fills lst_TypeOfProfile in a fixed
' order for each family, and Index_lst_TypeOfProfile maps a type to its position in that order.
' GestionLangue then overwrites those same positions with translated text, so it relies on
' InitialiseDefault having run first.
Imports VB = Microsoft.VisualBasic


Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form


#Region "GESTION D'AFFICHAGE"

    ''' <summary>
    ''' Renvoie si l'élément courant est un profil de type CHS issus du catalogue ELNEVIK ou bien composé par
    ''' soudage élaboré par les dimensions
    ''' </summary>
    Private Function IsCHS()

        ' True when GarledorOuELNEVIK is ELNEVIK or expert mode is on, and the section is either
        ' CHS_Catalogue, or CHS_Dimensions with expert mode. For example, ELNEVIK without expert
        ' mode gives True for CHS_Catalogue but False for CHS_Dimensions. The function has no As
        ' clause, so the Boolean is returned as Object, and callers use it directly in If tests.
        If (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode) AndAlso _
            (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue Or _
            (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions AndAlso InformationMEMBER.lExpertMode)) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Renvoie si l'élément courant est un profil de type SHS issus du catalogue ou bien composé par soudage
    ''' élaboré par les dimensions
    ''' </summary>
    Private Function IsSHS()

        ' Same rule as IsCHS: SHS_Dimensions needs expert mode, SHS_Catalogue needs only ELNEVIK
        ' or expert mode.
        If (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode) AndAlso _
            (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue Or _
            (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions AndAlso InformationMEMBER.lExpertMode)) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Renvoie si l'élément courant est un profil de type RHS issus du catalogue ou bien composé par soudage
    ''' élaboré par les dimensions
    ''' </summary>
    Private Function IsRHS()

        ' Same rule as IsCHS: RHS_Dimensions needs expert mode, RHS_Catalogue needs only ELNEVIK
        ' or expert mode.
        If (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode) AndAlso _
            (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue Or _
            (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions AndAlso InformationMEMBER.lExpertMode)) Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Renvoie si l'élément courant est un profil de type I
    ''' </summary>
    Private Function IsProfileI()

        If (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue) OrElse (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue) _
            OrElse (tabMembers(indMemberEnCours).Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Renvoie si la colonne est un PRS jusqu'à la dernière version 2010
    ''' </summary>
    Private Function IsycomprisPRS()
        ' Decides whether the two welded entries are added after Rolled. It looks only at the
        ' version and expert mode, not at the section.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Renvoie l'index du typeOfProfile pour la liste déroulante en fonction du profil dans le document
    ''' </summary>
    Private Function Index_lst_TypeOfProfile(ByVal MyTypeProfile As enu_TypeOfProfile) As Integer

        ' Positions mirror the order in which InitialiseDefault adds entries for each family.
        ' Because only one family predicate can be true, at most one Select finds a match. A type
        ' outside the active family reaches no Return, so the function yields Integer's default,
        ' 0. Example: with expert mode and RHS_Dimensions, IsRHS is true and the result is 1, the
        ' second entry.
        If IsProfileI() Then
            Select Case MyTypeProfile
                Case enu_TypeOfProfile.Rolled_Catalogue : Return 0
                Case enu_TypeOfProfile.Welded_Catalogue : Return 1
                Case enu_TypeOfProfile.Welded_Dimensions : Return 2
            End Select
        End If

        ' For CHS, SHS and RHS, the catalogue entry is always at position 0 and the dimensions
        ' entry at position 1.
        If IsCHS() Then
            Select Case MyTypeProfile
                Case enu_TypeOfProfile.CHS_Catalogue : Return 0
                Case enu_TypeOfProfile.CHS_Dimensions : Return 1
            End Select
        End If

        If IsSHS() Then
            Select Case MyTypeProfile
                Case enu_TypeOfProfile.SHS_Catalogue : Return 0
                Case enu_TypeOfProfile.SHS_Dimensions : Return 1
            End Select
        End If

        If IsRHS() Then
            Select Case MyTypeProfile
                Case enu_TypeOfProfile.RHS_Catalogue : Return 0
                Case enu_TypeOfProfile.RHS_Dimensions : Return 1
            End Select
        End If

    End Function

    ''' <summary>
    ''' Initialise les éléments par défaut
    ''' </summary>
    Private Sub InitialiseDefault()

        ' Rebuilds the working section from the current member's profile type before the list is
        ' filled.
        MySection = New cls_Section(tabMembers(indMemberEnCours).Section.TypeOfProfile)
        ' Clearing first keeps a repeated call from doubling the entries.
        lst_TypeOfProfile.Items.Clear()

        ' Entries are added in the order that Index_lst_TypeOfProfile assumes and that
        ' GestionLangue overwrites by position, so all three must change together.
        If IsProfileI() Then

            lst_TypeOfProfile.Items.Add("Rolled")
            If IsycomprisPRS() Then
                lst_TypeOfProfile.Items.Add("Welded (Catalogue)")
                lst_TypeOfProfile.Items.Add("Welded (Dimensions)")
            End If

        End If

        If IsCHS() Then
            lst_TypeOfProfile.Items.Add("CHS (Catalogue)")
            ' The dimensions entry is offered only in expert mode, which matches IsCHS accepting
            ' CHS_Dimensions only in expert mode.
            If InformationMEMBER.lExpertMode Then
                lst_TypeOfProfile.Items.Add("CHS (Dimensions)")
            End If
        End If

        If IsSHS() Then
            lst_TypeOfProfile.Items.Add("SHS (Catalogue)")
            If InformationMEMBER.lExpertMode Then
                lst_TypeOfProfile.Items.Add("SHS (Dimensions)")
            End If
        End If

        If IsRHS() Then
            lst_TypeOfProfile.Items.Add("RHS (Catalogue)")
            If InformationMEMBER.lExpertMode Then
                lst_TypeOfProfile.Items.Add("RHS (Dimensions)")
            End If
        End If

        ' Every length unit label takes the same entry, tabLengthUnits(2), so reordering that
        ' table changes all of these labels at once.
        lbl_PRSDimensions_Hw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Bf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Rc_Unit.Text = tabLengthUnits(2)

        lbl_CHSDimensions_Dext_Unit.Text = tabLengthUnits(2)
        lbl_CHSDimensions_t_Unit.Text = tabLengthUnits(2)

        lbl_SHSDimensions_b_Unit.Text = tabLengthUnits(2)
        lbl_SHSDimensions_t_Unit.Text = tabLengthUnits(2)
        lbl_SHSDimensions_Rint_Unit.Text = tabLengthUnits(2)
        lbl_SHSDimensions_Rext_Unit.Text = tabLengthUnits(2)

        lbl_RHSDimensions_b_Unit.Text = tabLengthUnits(2)
        lbl_RHSDimensions_h_Unit.Text = tabLengthUnits(2)
        lbl_RHSDimensions_t_Unit.Text = tabLengthUnits(2)
        lbl_RHSDimensions_Rint_Unit.Text = tabLengthUnits(2)
        lbl_RHSDimensions_Rext_Unit.Text = tabLengthUnits(2)

        ' Each symbol caption is built by clearing the box, inserting the main letter at the
        ' caret, then lowering the baseline by 3 pixels before inserting the rest, so the rest
        ' renders as a subscript. For example, this gives b with subscript f. Setting
        ' SelectionCharOffset before the first insert would lower the whole symbol.
        rtxt_PRSDimensions_bf.Text = System.String.Empty
        rtxt_PRSDimensions_bf.SelectedText = "b"
        rtxt_PRSDimensions_bf.SelectionCharOffset = -3
        rtxt_PRSDimensions_bf.SelectedText = "f"

        rtxt_PRSDimensions_tf.Text = System.String.Empty
        rtxt_PRSDimensions_tf.SelectedText = "t"
        rtxt_PRSDimensions_tf.SelectionCharOffset = -3
        rtxt_PRSDimensions_tf.SelectedText = "f"

        rtxt_PRSDimensions_Hw.Text = System.String.Empty
        rtxt_PRSDimensions_Hw.SelectedText = "h"
        rtxt_PRSDimensions_Hw.SelectionCharOffset = -3
        rtxt_PRSDimensions_Hw.SelectedText = "w"

        rtxt_PRSDimensions_tw.Text = System.String.Empty
        rtxt_PRSDimensions_tw.SelectedText = "t"
        rtxt_PRSDimensions_tw.SelectionCharOffset = -3
        rtxt_PRSDimensions_tw.SelectedText = "w"

        rtxt_CHSDimensions_Dext.Text = System.String.Empty
        rtxt_CHSDimensions_Dext.SelectedText = "D"
        rtxt_CHSDimensions_Dext.SelectionCharOffset = -3
        rtxt_CHSDimensions_Dext.SelectedText = "ext"

        rtxt_SHSDimensions_Rint.Text = System.String.Empty
        rtxt_SHSDimensions_Rint.SelectedText = "R"
        rtxt_SHSDimensions_Rint.SelectionCharOffset = -3
        rtxt_SHSDimensions_Rint.SelectedText = "int"

        rtxt_SHSDimensions_Rext.Text = System.String.Empty
        rtxt_SHSDimensions_Rext.SelectedText = "R"
        rtxt_SHSDimensions_Rext.SelectionCharOffset = -3
        rtxt_SHSDimensions_Rext.SelectedText = "ext"

        rtxt_RHSDimensions_Rint.Text = System.String.Empty
        rtxt_RHSDimensions_Rint.SelectedText = "R"
        rtxt_RHSDimensions_Rint.SelectionCharOffset = -3
        rtxt_RHSDimensions_Rint.SelectedText = "int"

        rtxt_RHSDimensions_Rext.Text = System.String.Empty
        rtxt_RHSDimensions_Rext.SelectedText = "R"
        rtxt_RHSDimensions_Rext.SelectionCharOffset = -3
        rtxt_RHSDimensions_Rext.SelectedText = "ext"

        ' The fy caption uses the same subscript construction. The caption, its text box and its
        ' unit label all start hidden.
        rtxt_fy.Text = System.String.Empty
        rtxt_fy.SelectedText = "f"
        rtxt_fy.SelectionCharOffset = -3
        rtxt_fy.SelectedText = "y"
        rtxt_fy.Visible = False
        txt_fy.Visible = False
        lbl_fy_Unit.Visible = False

        ' Default yield strength: 235 under ELNEVIK, 355 otherwise.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
            StockFy = 235
        Else
            StockFy = 355
        End If

        ' The expert image and the imposed-fy checkbox follow the expert flag. Without expert
        ' mode, grid_Steel is moved up to the top position of img_ReductionCurve.
        img_Expert.Visible = InformationMEMBER.lExpertMode
        chk_FyImposed.Visible = InformationMEMBER.lExpertMode
        If Not InformationMEMBER.lExpertMode Then
            grid_Steel.Top = img_ReductionCurve.Top
        End If

        lnk_tecom.Text = "support@profiles.example"

        ' Each label shows "v ", the database year, an underscore and the index padded to two
        ' digits by Format with "00". An Indice of 3 appears as 03, and 12 stays 12.
        lbl_VersionProfiles.Text = "v " & OptionsDataBase.VersionBaseProfiles.Year & "_" & VB.Format(OptionsDataBase.VersionBaseProfiles.Indice, "00")
        lbl_VersionCHS.Text = "v " & OptionsDataBase.VersionBaseCHS.Year & "_" & VB.Format(OptionsDataBase.VersionBaseCHS.Indice, "00")
        lbl_VersionSHS.Text = "v " & OptionsDataBase.VersionBaseSHS.Year & "_" & VB.Format(OptionsDataBase.VersionBaseSHS.Indice, "00")
        lbl_VersionRHS.Text = "v " & OptionsDataBase.VersionBaseRHS.Year & "_" & VB.Format(OptionsDataBase.VersionBaseRHS.Indice, "00")
    End Sub

    ''' <summary>
    ''' Gère la langue 
    ''' </summary>
    Private Sub GestionLangue()

        ' One dictionary serves both language blocks. It is cleared in each Finally, so the second
        ' block starts empty.
        Dim lCollectionLines As New Dictionary(Of String, String)

#Region " Langue GENERAL "
        ' CreationBloc fills the dictionary from the #FRMCALCULATION section of the file named by
        ' FileMEMBER.Langue.
        Dim FonctionLines As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCALCULATION")

        FonctionLines.CreationBloc(lCollectionLines)
        ' Dictionary.Item throws KeyNotFoundException for a missing key. The first absent key
        ' therefore jumps to the Catch, and every later assignment in this block is skipped,
        ' leaving those captions and fields with their previous values.
        Try
            Me.Text = lCollectionLines.Item("TITLE")
            btn_Cancel.Text = lCollectionLines.Item("CANCEL")

            tip_Calculation.SetToolTip(btn_Add, lCollectionLines.Item("ADD"))
            tip_Calculation.SetToolTip(btn_Remove, lCollectionLines.Item("REMOVE"))

            btn_Add.Text = lCollectionLines.Item("ADD")
            lbl_Avancement.Text = lCollectionLines.Item("ADVANCEMENT") & " : "

            grp_Rolled.Text = lCollectionLines.Item("GRPROLLED")

            grp_TypeOfProfile.Text = lCollectionLines.Item("TYPEOFPROFILE")
            ' These conditions repeat those in InitialiseDefault, so every index written here
            ' already exists. If the list held fewer entries, the Items setter would throw
            ' ArgumentOutOfRangeException and end the block through the Catch.
            If IsProfileI() Then
                lst_TypeOfProfile.Items(0) = lCollectionLines.Item("ROLLED")
                If IsycomprisPRS() Then
                    ' Entry texts are assembled from separate keys. For example, WELDED, then "
                    ' (", then CATALOGUE, then ")".
                    lst_TypeOfProfile.Items(1) = lCollectionLines.Item("WELDED") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
                    lst_TypeOfProfile.Items(2) = lCollectionLines.Item("WELDED") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
                End If
            End If
            If IsCHS() Then
                lst_TypeOfProfile.Items(0) = lCollectionLines.Item("CHS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
                If InformationMEMBER.lExpertMode Then
                    lst_TypeOfProfile.Items(1) = lCollectionLines.Item("CHS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
                End If
            End If
            If IsSHS() Then
                lst_TypeOfProfile.Items(0) = lCollectionLines.Item("SHS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
                If InformationMEMBER.lExpertMode Then
                    lst_TypeOfProfile.Items(1) = lCollectionLines.Item("SHS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
                End If
            End If
            If IsRHS() Then
                lst_TypeOfProfile.Items(0) = lCollectionLines.Item("RHS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
                If InformationMEMBER.lExpertMode Then
                    lst_TypeOfProfile.Items(1) = lCollectionLines.Item("RHS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
                End If
            End If

            btn_PRSDimensions_Remove.Text = lCollectionLines.Item("BTNREMOVE")

            lbl_Delivery.Text = lCollectionLines.Item("DELIVERY")

            lbl_Rolled_Serie.Text = lCollectionLines.Item("SERIE")
            lbl_Rolled_Number.Text = lCollectionLines.Item("NUMBER")

            grp_SelectedProfiles.Text = lCollectionLines.Item("GRPSELECTED")


            grp_PRSDimensions_Geometry.Text = lCollectionLines.Item("GEOMETRY")

            tip_Calculation.SetToolTip(btn_PRSDimensions_Add, lCollectionLines.Item("ADD"))
            tip_Calculation.SetToolTip(btn_PRSDimensions_Remove, lCollectionLines.Item("REMOVE"))

            grid_SelectedProfiles.Columns(0).HeaderText = lCollectionLines.Item("NAME")
            grid_SelectedProfiles.Columns(1).HeaderText = lCollectionLines.Item("GRADE")
            ' Only the word comes from the language file; the kg/m unit is fixed.
            grid_SelectedProfiles.Columns(2).HeaderText = lCollectionLines.Item("WEIGHT") & " (" & "kg/m" & ")"
            grid_SelectedProfiles.Columns(3).HeaderText = lCollectionLines.Item("CRITERIA")

            btn_Verify.Text = lCollectionLines.Item("BTNVERIFY")
            btn_CalculationSheet.Text = lCollectionLines.Item("BTNSHEET")
            btn_Remove.Text = lCollectionLines.Item("BTNREMOVE")
            btn_RemoveAll.Text = lCollectionLines.Item("BTNREMOVEALL")

            tip_Calculation.SetToolTip(btn_Verify, lCollectionLines.Item("VERIFY"))

            ' VerifiedState and tab_Contents are filled at fixed positions, 0 to 2 and 0 to 6.
            ' Both arrays must therefore be at least that long before this runs, or the block
            ' stops at the Catch.
            VerifiedState(0) = lCollectionLines.Item("NOVERIFIED")
            VerifiedState(1) = lCollectionLines.Item("SATISFIED")
            VerifiedState(2) = lCollectionLines.Item("NOSATISFIED")

            tab_Contents(0) = lCollectionLines.Item("NAME")
            tab_Contents(1) = lCollectionLines.Item("TYPE")
            tab_Contents(2) = lCollectionLines.Item("GRADE")
            tab_Contents(3) = lCollectionLines.Item("QUALITY")
            tab_Contents(4) = lCollectionLines.Item("CURVE")
            tab_Contents(5) = lCollectionLines.Item("GEOMETRY")
            tab_Contents(6) = lCollectionLines.Item("PROPERTIES")

            grp_PRSCatalogue.Text = lCollectionLines.Item("GRPPRS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
            lbl_PRSCatalogue_Serie.Text = lCollectionLines.Item("SERIE")
            lbl_PRSCatalogue_Profile.Text = lCollectionLines.Item("PROFILE")

            grp_PRSDimensions.Text = lCollectionLines.Item("GRPPRS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
            lbl_PRSDimensions_Profile.Text = lCollectionLines.Item("PROFILE")

            grp_Steel.Text = lCollectionLines.Item("STEEL")
            col_Steel_Grade.HeaderText = lCollectionLines.Item("GRADE")
            col_Steel_Quality.HeaderText = lCollectionLines.Item("QUALITY")
            col_Steel_Curve.HeaderText = lCollectionLines.Item("CURVE")
            chk_FyImposed.Text = lCollectionLines.Item("IMPOSED")

            grp_CHS.Text = lCollectionLines.Item("GRPCHS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
            lbl_CHS_Serie.Text = lCollectionLines.Item("SERIE")
            lbl_CHS_Profile.Text = lCollectionLines.Item("PROFILE")
            lbl_CHS_Class4.Text = lCollectionLines.Item("CHSCLASS4")

            grp_CHSDimensions.Text = lCollectionLines.Item("GRPCHS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
            grp_CHSDimensions_Geometry.Text = lCollectionLines.Item("GEOMETRY")

            tip_Calculation.SetToolTip(btn_CHSDimensions_Add, lCollectionLines.Item("ADD"))
            tip_Calculation.SetToolTip(btn_CHSDimensions_Remove, lCollectionLines.Item("REMOVE"))

            lbl_CHSDimensions_Profile.Text = lCollectionLines.Item("PROFILE")
            lbl_CHSDimensions_Class4.Text = lCollectionLines.Item("CHSCLASS4")

            grp_SHS.Text = lCollectionLines.Item("GRPSHS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
            lbl_SHS_Serie.Text = lCollectionLines.Item("SERIE")
            lbl_SHS_Profile.Text = lCollectionLines.Item("PROFILE")

            grp_SHSDimensions.Text = lCollectionLines.Item("GRPSHS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
            grp_SHSDimensions_Geometry.Text = lCollectionLines.Item("GEOMETRY")

            tip_Calculation.SetToolTip(btn_SHSDimensions_Add, lCollectionLines.Item("ADD"))
            tip_Calculation.SetToolTip(btn_SHSDimensions_Remove, lCollectionLines.Item("REMOVE"))

            lbl_SHSDimensions_Profile.Text = lCollectionLines.Item("PROFILE")

            grp_RHS.Text = lCollectionLines.Item("GRPRHS") & " (" & lCollectionLines.Item("CATALOGUE") & ")"
            lbl_RHS_Serie.Text = lCollectionLines.Item("SERIE")
            lbl_RHS_Profile.Text = lCollectionLines.Item("PROFILE")

            grp_RHSDimensions.Text = lCollectionLines.Item("GRPRHS") & " (" & lCollectionLines.Item("DIMENSIONS") & ")"
            grp_RHSDimensions_Geometry.Text = lCollectionLines.Item("GEOMETRY")

            tip_Calculation.SetToolTip(btn_RHSDimensions_Add, lCollectionLines.Item("ADD"))
            tip_Calculation.SetToolTip(btn_RHSDimensions_Remove, lCollectionLines.Item("REMOVE"))

            lbl_RHSDimensions_Profile.Text = lCollectionLines.Item("PROFILE")

            ' These fields keep message text for use outside this method. str_Galbevex1 and
            ' str_Galbevex2 also feed the two lbl_tecom labels just after the Try.
            str_Exist = lCollectionLines.Item("EXIST")
            str_NonCompatible = lCollectionLines.Item("COMPATIBLE")
            str_Remove = lCollectionLines.Item("MSGREMOVE")
            msg_NoCombination = lCollectionLines.Item("NOCOMBINATION")
            str_Finished = lCollectionLines.Item("FINISHED")
            str_Galbevex1 = lCollectionLines.Item("GALBEVEX1")
            str_Galbevex2 = lCollectionLines.Item("GALBEVEX2")
            str_ColdFormed = lCollectionLines.Item("COLDFORMED")
            str_HotFinished = lCollectionLines.Item("HOTFINISHED")
            str_CHSClass4 = lCollectionLines.Item("CHS4")
        Catch ex As Exception
            ' The box shows the language file path. It uses the form title as its caption, which
            ' is already translated only if TITLE was read successfully.
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            lCollectionLines.Clear()
        End Try

        ' This runs even when the block above failed, using whatever str_Galbevex1 and
        ' str_Galbevex2 held before.
        lbl_tecom1.Text = str_Galbevex1 + "."
        lbl_tecom2.Text = str_Galbevex2 + ":"

#End Region

#Region " Langue MESSAGEERREUR "
        ' A second reader for the #MESSAGEERREURS section refills the now empty dictionary with
        ' error message texts.
        FonctionLines = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        FonctionLines.CreationBloc(lCollectionLines)
        ' Any failure here shows an error box and leaves the remaining error strings as
        ' they were.
        Try
            str_ERRVALEUR = lCollectionLines.Item("ERRVALEUR")
            str_ERRVALNUM = lCollectionLines.Item("ERRVALNUM")
            str_ERRVALHLIM = lCollectionLines.Item("ERRVALHLIM")

        Catch ex As Exception
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            lCollectionLines.Clear()
        End Try

#End Region


    End Sub

#End Region

End Class
