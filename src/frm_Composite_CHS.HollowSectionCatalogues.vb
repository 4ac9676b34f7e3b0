' Drives the hollow-section pages of the composite form for the CHS, SHS and RHS catalogues. In
' the SHS and RHS pages, choosing a series refills that page's profile list. Choosing a profile in
' any page loads that section into the shared MySection object. The series handlers list a profile
' only when it is soft-compatible or OptionsDataBase.lSoftLimited is off, store the series name,
' then select the first profile, which raises the profile handler and so runs the matching Show
' routine. Each Show routine copies catalogue data into MySection, rebuilds the steel and property
' grids, repaints the profile picture and sets control visibility and the OK button. The three
' pages share MySection, the steel controls and the fy override controls, so the last Show routine
' run decides their state.
Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steel record made of four text fields and an availability flag.
    ''' </summary>
    Public Structure strucAcierLocal
        Public Nuance As String
        Public Qualite As String
        Public Norme As String
        Public Reduc As String
        Public lAvailable As Boolean
    End Structure

    Public Enum EnuDrawProperty
        Fy
        Fu
    End Enum

    Private Enum enu_CHS
        d
        t
    End Enum

    Private Enum enu_RHS
        h
        b
        t
        rint
        rext
    End Enum

    Private Enum enu_I
        bf
        tf
        hw
        tw
        r
    End Enum

    Private Enum enu_SHS
        b
        t
        rint
        rext
    End Enum

    ''' <summary>
    ''' Values follow declaration order from zero, so Name is 0 and Properties is 6.
    ''' </summary>
    Private Enum enu_Contents
        Name
        Type
        Grade
        Quality
        Reduction
        Geometry
        Properties
    End Enum


#Region "CHS"
    Private Sub ShowCHS()

        Dim Manually As Boolean

        ' Both lists must be non-empty and have a selection because SelectedItem is read below;
        ' otherwise the Else branch hides every detail control and disables OK.
        If lst_CHS_Serie.Items.Count > 0 AndAlso _
        lst_CHS_Serie.SelectedItems.Count > 0 AndAlso _
        lst_CHS_Profile.Items.Count > 0 AndAlso _
        lst_CHS_Profile.SelectedItems.Count > 0 Then

            MySection.Gamme = CStr(lst_CHS_Serie.SelectedItem)
            MySection.Etiquette = CStr(lst_CHS_Profile.SelectedItem)

            ' Must run first: the steel grid and property grid below read MySection.AcierNew and
            ' the section data this call fills.
            MySection.TransfertFromCatalogueCHS(MySection.Gamme, MySection.Etiquette, Manually)

            ' Rebuilds the steel grid from HSSteelBase with the CHS catalogue's CorIndStd and the
            ' section's current grade, quality and reduction.
            MAJ_grid_Steel(HSSteelBase, MyCatalogueCHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()

            ' Forces img_Profile to repaint so it shows the section just loaded.
            img_Profile.Invalidate()

            ' A section of class 4 or above always disables OK and shows the class 4 warning,
            ' whatever the fy override says.
            If MySection.Classe_CHS < 4 Then
                ' OK is enabled unless expert mode has the fy override ticked; then it is enabled
                ' just when txt_fy.Tag is empty. Example: expert mode, box ticked, Tag holding
                ' text gives Not True = False and a False Tag test, so OK is disabled.
                btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty
                lbl_CHS_Class4.Visible = False
            Else
                btn_OK.Enabled = False
                lbl_CHS_Class4.Visible = True
            End If

            ' In expert mode with an imposed fy, the steel grid and reduction curve are hidden and
            ' the fy entry controls shown; outside expert mode the override controls stay hidden
            ' even if the box is ticked.
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True
            img_Profile.Visible = True
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

        Else
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            btn_OK.Enabled = False
        End If

    End Sub

    Private Sub lst_CHS_Profile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_CHS_Profile.SelectedIndexChanged

        ShowCHS()

    End Sub
#End Region

#Region "SHS"
    Private Sub Update_SHS_HotRolled(ByVal SerieName As String)

        ' Looks at the last character of the trimmed name: "C" in either case selects the
        ' cold-formed label, anything else hot-finished. An empty or all-space name makes
        ' Substring receive -1 and throw.
        If SerieName.Trim.Substring(SerieName.Trim.Length - 1).ToUpper = "C" Then
            lbl_SHS_HotRolled.Text = str_ColdFormed
        Else
            lbl_SHS_HotRolled.Text = str_HotFinished
        End If

    End Sub

    Private Sub lst_SHS_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_SHS_Serie.SelectedIndexChanged

        If lst_SHS_Serie.SelectedItems.Count > 0 Then

            ' Cleared before refilling so labels from two series are never mixed.
            lst_SHS_Profile.Items.Clear()

            Dim MySerie As strucGamme

            MySerie = MyCatalogueSHS.Series(CStr(lst_SHS_Serie.SelectedItems(0)))

            'AJOUT DE TOUTES LES SECTIONS DE LA SERIE SELECTIONNEE
            For Each Paire As KeyValuePair(Of String, cls_Section) In MySerie.Profiles
                ' With the soft limit on, incompatible profiles are skipped, so the list can end
                ' up empty.
                If Paire.Value.lSoftCompatible OrElse OptionsDataBase.lSoftLimited = False Then
                    lst_SHS_Profile.Items.Add(Paire.Value.Etiquette)
                End If
            Next

            ' Stored before the profile is selected so MySection already holds the new series
            ' name.
            MySection.Gamme = CStr(lst_SHS_Serie.SelectedItems(0))

            If lst_SHS_Profile.Items.Count > 0 Then
                ' Setting the index raises lst_SHS_Profile_SelectedIndexChanged, so ShowSHS runs
                ' here; with an empty list nothing is selected and ShowSHS is not called from this
                ' handler.
                lst_SHS_Profile.SelectedIndex = 0
            End If

            ' Runs after the profile has been shown, so the hot/cold label is updated last.
            Update_SHS_HotRolled(MySection.Gamme)

        End If

    End Sub

    Private Sub ShowSHS()

        Dim Manually As Boolean

        If lst_SHS_Serie.Items.Count > 0 AndAlso _
        lst_SHS_Serie.SelectedItems.Count > 0 AndAlso _
        lst_SHS_Profile.Items.Count > 0 AndAlso _
        lst_SHS_Profile.SelectedItems.Count > 0 Then

            MySection.Gamme = CStr(lst_SHS_Serie.SelectedItem)
            MySection.Etiquette = CStr(lst_SHS_Profile.SelectedItem)

            ' Must precede the grid updates, which read the data it loads into MySection.
            MySection.TransfertFromCatalogueSHS(MySection.Gamme, MySection.Etiquette, Manually)

            MAJ_grid_Steel(HSSteelBase, MyCatalogueSHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()

            img_Profile.Invalidate()

            ' There is no section class test here, unlike ShowCHS, so OK depends on the fy
            ' override state alone.
            btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty

            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True
            img_Profile.Visible = True
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

        Else
            btn_OK.Enabled = False
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
        End If

    End Sub

    Private Sub lst_SHS_Profile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_SHS_Profile.SelectedIndexChanged

        ShowSHS()

    End Sub
#End Region

#Region "RHS"
    ''' <summary>
    ''' Same last-character rule as Update_SHS_HotRolled, written to the RHS label; a blank name
    ''' throws the same way.
    ''' </summary>
    Private Sub Update_RHS_HotRolled(ByVal SerieName As String)


        If SerieName.Trim.Substring(SerieName.Trim.Length - 1).ToUpper = "C" Then
            lbl_RHS_HotRolled.Text = str_ColdFormed
        Else
            lbl_RHS_HotRolled.Text = str_HotFinished
        End If

    End Sub

    ''' <summary>
    ''' Follows the SHS series handler step for step, using the RHS catalogue and lists.
    ''' </summary>
    Private Sub lst_RHS_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_RHS_Serie.SelectedIndexChanged

        If lst_RHS_Serie.SelectedItems.Count > 0 Then

            lst_RHS_Profile.Items.Clear()

            Dim MySerie As strucGamme

            MySerie = MyCatalogueRHS.Series(CStr(lst_RHS_Serie.SelectedItems(0)))

            'AJOUT DE TOUTES LES SECTIONS DE LA SERIE SELECTIONNEE
            For Each Paire As KeyValuePair(Of String, cls_Section) In MySerie.Profiles
                If Paire.Value.lSoftCompatible OrElse OptionsDataBase.lSoftLimited = False Then
                    lst_RHS_Profile.Items.Add(Paire.Value.Etiquette)
                End If
            Next

            MySection.Gamme = CStr(lst_RHS_Serie.SelectedItems(0))

            If lst_RHS_Profile.Items.Count > 0 Then
                ' Raises lst_RHS_Profile_SelectedIndexChanged, which calls ShowRHS before the
                ' hot/cold label is set.
                lst_RHS_Profile.SelectedIndex = 0
            End If

            Update_RHS_HotRolled(MySection.Gamme)

        End If

    End Sub

    Private Sub ShowRHS()

        Dim Manually As Boolean

        If lst_RHS_Serie.Items.Count > 0 AndAlso _
        lst_RHS_Serie.SelectedItems.Count > 0 AndAlso _
        lst_RHS_Profile.Items.Count > 0 AndAlso _
        lst_RHS_Profile.SelectedItems.Count > 0 Then

            MySection.Gamme = CStr(lst_RHS_Serie.SelectedItem)
            MySection.Etiquette = CStr(lst_RHS_Profile.SelectedItem)

            ' Loads the RHS catalogue entry into MySection ahead of the grid updates that read it.
            MySection.TransfertFromCatalogueRHS(MySection.Gamme, MySection.Etiquette, Manually)

            MAJ_grid_Steel(HSSteelBase, MyCatalogueRHS.CorIndStd, OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            FillProperties()

            img_Profile.Invalidate()

            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True
            img_Profile.Visible = True
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            txt_fy.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked
            lbl_fy_Unit.Visible = InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked

            ' Set after the visibility flags, but it reads the same inputs, so that order does not
            ' change the result; as in ShowSHS there is no class check.
            btn_OK.Enabled = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked) OrElse txt_fy.Tag = String.Empty

        Else

            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            btn_OK.Enabled = False

        End If

    End Sub

    Private Sub lst_RHS_Profile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_RHS_Profile.SelectedIndexChanged

        ShowRHS()

    End Sub
#End Region

End Class
