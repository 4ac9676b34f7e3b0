' Loads and initialises the section-choice form for the member at indMemberEnCours. The Load
' handler runs a fixed sequence: it reads the section catalogue, fills the type list, translates
' the labels, checks the stored section type, fills the three catalogue lists and then selects the
' member's stored profile. The form edits working copies in MyCompositeSection and
' MyCataloguePRSDimensions. UpdateData writes them back to tabMembers only when OK is pressed;
' Cancel closes the form without writing anything. The list index of lst_TypeOfProfile is treated
' as an enu_TypeOfProfile value throughout, so the list order must match the enum order.
Option Explicit On

Partial Public Class frm_Composite_Profile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the type list with one or three entries and sets up the fy controls. GestionLangue
    ''' later overwrites these entries by index, so this method must run first.
    ''' </summary>
    Private Sub InitialiseDefault()
        lst_TypeOfProfile.Items.Clear()
        lst_TypeOfProfile.Items.Add("Rolled")

        ' The two welded entries must be added in this order because their positions 1 and 2 are
        ' later read as Welded_Catalogue and Welded_Dimensions.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK OrElse InformationMEMBER.lExpertMode Then
            lst_TypeOfProfile.Items.Add("Welded (in Catalogue)")
            lst_TypeOfProfile.Items.Add("Welded (by Dimensions)")
        End If

        lbl_PRSDimensions_Hw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Bf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Rc_Unit.Text = tabLengthUnits(2)

        ' Outside expert mode an imposed fy is never used: the grid takes the image's top position
        ' and the fy box stays hidden. In expert mode the stored lUser flag decides whether the
        ' grid and image or the fy box is shown.
        If InformationMEMBER.lExpertMode = False Then
            grid_Steel.Top = img_ReductionCurve.Top
            chk_FyImposed.Checked = False
            MyCompositeSection.Section.AcierNew.lUser = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
        Else
            chk_FyImposed.Checked = tabMembers(indMemberEnCours).CompositeSection.Section.AcierNew.lUser
            grid_Steel.Visible = Not chk_FyImposed.Checked
            img_ReductionCurve.Visible = Not chk_FyImposed.Checked
            rtxt_fy.Visible = chk_FyImposed.Checked
            txt_fy.Visible = chk_FyImposed.Checked
            lbl_fy_Unit.Visible = chk_FyImposed.Checked

            txt_fy.Text = Format(tabMembers(indMemberEnCours).CompositeSection.Section.AcierNew.FyImpose, "0")
        End If

        ' A FyImpose of 0 means no fy is imposed, so StockFy takes the default constant that
        ' matches the GarledorOuELNEVIK setting. Because txt_fy is then set from StockFy, the box
        ' shows the default when no fy is imposed.
        If tabMembers(indMemberEnCours).CompositeSection.Section.AcierNew.FyImpose = 0 Then
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                StockFy = FYCTICM
            Else
                StockFy = FYGarledor
            End If
        Else
            StockFy = tabMembers(indMemberEnCours).CompositeSection.Section.AcierNew.FyImpose
        End If

        txt_fy.Text = StockFy

        lnk_tecom.Text = "technical.support@sections.example"
        ' Indice is padded to two digits, so an index of 3 is shown as 03 after the year.
        lbl_VersionSteels.Text = "v " & OptionsDataBase.VersionBaseAciers.Year & "_" & Format(OptionsDataBase.VersionBaseAciers.Indice, "00")
        lbl_VersionProfiles.Text = "v " & OptionsDataBase.VersionBaseProfiles.Year & "_" & Format(OptionsDataBase.VersionBaseProfiles.Indice, "00")
    End Sub

    ''' <summary>
    ''' Translates the captions from two blocks of the language file. Any missing key raises inside
    ''' Try and skips the remaining assignments of that block.
    ''' </summary>
    Private Sub GestionLangue()
        Dim Langue As New Dictionary(Of String, String)
        Dim Desc As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCALCULATION")

        ' CreationBloc fills the shared Langue dictionary, which the Finally clauses empty so that
        ' the second block can reuse it.
        Desc.CreationBloc(Langue)

        Try
            Text = Langue.Item("PROFILE")
            btn_Cancel.Text = Langue.Item("CANCEL")

            grp_Rolled.Text = Langue.Item("GRPROLLED")
            grp_TypeOfProfile.Text = Langue.Item("TYPEOFPROFILE")
            ' These assignments replace items by index, so they need the items that
            ' InitialiseDefault added. The condition here must stay identical to the one there.
            lst_TypeOfProfile.Items(0) = Langue.Item("ROLLED")
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK OrElse InformationMEMBER.lExpertMode Then
                lst_TypeOfProfile.Items(1) = Langue.Item("WELDED") & " (" & Langue.Item("CATALOGUE") & ")"
                lst_TypeOfProfile.Items(2) = Langue.Item("WELDED") & " (" & Langue.Item("DIMENSIONS") & ")"
            End If
            btn_PRSDimensions_Remove.Text = Langue.Item("BTNREMOVE")
            lbl_Delivery.Text = Langue.Item("DELIVERY")
            lbl_Rolled_Serie.Text = Langue.Item("SERIE")
            lbl_Rolled_Number.Text = Langue.Item("NUMBER")

            grp_PRSDimensions_Geometry.Text = Langue.Item("GEOMETRY")

            tip_Calculation.SetToolTip(btn_PRSDimensions_Add, Langue.Item("ADD"))
            tip_Calculation.SetToolTip(btn_PRSDimensions_Remove, Langue.Item("REMOVE"))

            ' Each subscripted label is built by writing the first letter, lowering the offset by
            ' 3 and writing the second letter, so for example "b" then "f" gives b with subscript
            ' f.
            rtxt_PRSDimensions_bf.Text = String.Empty
            rtxt_PRSDimensions_bf.SelectedText = "b"
            rtxt_PRSDimensions_bf.SelectionCharOffset = -3
            rtxt_PRSDimensions_bf.SelectedText = "f"

            rtxt_PRSDimensions_tf.Text = String.Empty
            rtxt_PRSDimensions_tf.SelectedText = "t"
            rtxt_PRSDimensions_tf.SelectionCharOffset = -3
            rtxt_PRSDimensions_tf.SelectedText = "f"

            rtxt_PRSDimensions_Hw.Text = String.Empty
            rtxt_PRSDimensions_Hw.SelectedText = "h"
            rtxt_PRSDimensions_Hw.SelectionCharOffset = -3
            rtxt_PRSDimensions_Hw.SelectedText = "w"

            rtxt_PRSDimensions_tw.Text = String.Empty
            rtxt_PRSDimensions_tw.SelectedText = "t"
            rtxt_PRSDimensions_tw.SelectionCharOffset = -3
            rtxt_PRSDimensions_tw.SelectedText = "w"

            tab_Contents(0) = Langue.Item("NAME")
            tab_Contents(2) = Langue.Item("GRADE")
            tab_Contents(3) = Langue.Item("QUALITY")
            tab_Contents(4) = Langue.Item("CURVE")
            tab_Contents(5) = Langue.Item("GEOMETRY")
            tab_Contents(11) = Langue.Item("PROPERTIES")

            grp_PRSCatalogue.Text = Langue.Item("GRPPRS") & " (" & Langue.Item("CATALOGUE") & ")"
            lbl_PRSCatalogue_Serie.Text = Langue.Item("SERIE")
            lbl_PRSCatalogue_Profile.Text = Langue.Item("PROFILE")

            grp_PRSDimensions.Text = Langue.Item("GRPPRS") & " (" & Langue.Item("DIMENSIONS") & ")"
            lbl_PRSDimensions_Profile.Text = Langue.Item("PROFILE")

            grp_Steel.Text = Langue.Item("STEEL")
            col_Steel_Grade.HeaderText = Langue.Item("GRADE")
            col_Steel_Quality.HeaderText = Langue.Item("QUALITY")
            col_Steel_Curve.HeaderText = Langue.Item("CURVE")

            rtxt_fy.Text = String.Empty
            rtxt_fy.SelectedText = "f"
            rtxt_fy.SelectionCharOffset = -3
            rtxt_fy.SelectedText = "y"

            str_Exist = Langue.Item("EXIST")
            str_Remove = Langue.Item("MSGREMOVE")
            str_NotCompatible = Langue.Item("COMPATIBLE")

            chk_FyImposed.Text = Langue.Item("IMPOSED")

            str_Tecom1 = Langue.Item("TECOM1")
            str_Tecom2 = Langue.Item("TECOM2")
        Catch ex As Exception
            MsgBox("Error in reading the language file " & FileMEMBER.Langue,
                    MsgBoxStyle.Critical, Me.Text)
        Finally
            Langue.Clear()
        End Try

        ' These labels are set outside the Try, so they are still assigned from whatever
        ' str_Tecom1 and str_Tecom2 hold even if reading the block failed.
        lbl_tecom1.Text = str_Tecom1 & "."
        lbl_tecom2.Text = str_Tecom2 & ":"

        Desc = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        Desc.CreationBloc(Langue)

        Try
            str_Default = Langue.Item("DEFAULTPROFILE")
            str_ERRVALEUR = Langue.Item("ERRVALEUR")
            str_ERRVALNUM = Langue.Item("ERRVALNUM")
            str_ERRVALHLIM = Langue.Item("ERRVALHLIM")
        Catch ex As Exception
        Finally
            Langue.Clear()
        End Try
    End Sub


    ''' <summary>
    ''' Shows the database version labels only when the rolled type (index 0) is selected.
    ''' </summary>
    Private Sub MAJ_DBVersions()
        lbl_VersionSteels.Visible = (lst_TypeOfProfile.SelectedIndex = 0)
        lbl_VersionProfiles.Visible = (lst_TypeOfProfile.SelectedIndex = 0)
    End Sub

    ''' <summary>
    ''' Selects in the form the type, series and profile stored on the current member, refreshes the
    ''' steel grid, and then rebuilds MyCompositeSection from the member.
    ''' </summary>
    Private Sub SelectedProfile()
        Dim mySection As New cls_Section(tabMembers(indMemberEnCours).CompositeSection.Section)

        ' Setting this index raises lst_TypeOfProfile_SelectedIndexChanged, which shows the
        ' matching group before the series and profile are selected.
        lst_TypeOfProfile.SelectedIndex = CType(mySection.TypeOfProfile, Integer)

        ' The series is set in a separate Select that runs before the profile, for the two
        ' catalogue types only, because the welded-by-dimensions list has no series.
        Select Case mySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue
                lst_Rolled_Serie.SelectedItem = mySection.Gamme
            Case enu_TypeOfProfile.Welded_Catalogue
                lst_PRSCatalogue_Serie.SelectedItem = mySection.Gamme
        End Select

        Select Case mySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue
                lst_Rolled_Profiles.SelectedItem = mySection.Etiquette
            Case enu_TypeOfProfile.Welded_Catalogue
                lst_PRSCatalogue_Profile.SelectedItem = mySection.Etiquette
            Case enu_TypeOfProfile.Welded_Dimensions
                lst_PRSDimensions_Profiles.SelectedItem = mySection.Etiquette
        End Select

        With tabMembers(indMemberEnCours).CompositeSection.Section
            MAJ_grid_Steel(NewSteelBase, MyNewCatalogue.CorIndStd, OptionsDataBase.ChoiceSteel, .AcierNew.Nuance, .AcierNew.Qualite, .AcierNew.Reduction)
        End With

        ' MyCompositeSection is replaced after the index change above, so the working section ends
        ' up equal to the member's stored section.
        MyCompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).CompositeSection)

        FillProperties()
        img_Profile.Invalidate()
    End Sub

    ''' <summary>
    ''' Rebuilds the working copy of the member's welded-by-dimensions catalogue and resets the
    ''' member's section when its type cannot be shown. It uses str_NotCompatible and str_Default,
    ''' so it must run after GestionLangue.
    ''' </summary>
    Private Sub TransfertData()
        Dim lTypeOK As Boolean

        'Copy Catalogue
        MyCataloguePRSDimensions.Clear()
        ' Each entry is rebuilt through New cls_Section, so the form works on its own objects
        ' until UpdateData writes them back.
        For Each pair As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
            MyCataloguePRSDimensions.Add(pair.Key, New cls_Section(pair.Value))
        Next

        'Check Section Type
        lTypeOK = True

        ' In PriroNor without expert mode the list offers only "Rolled". A welded section stored on
        ' the member could not be shown, so it is replaced by the default section for the element
        ' type.
        If tabMembers(indMemberEnCours).CompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
                If InformationMEMBER.lExpertMode = False Then
                    lTypeOK = False
                End If
            End If
        End If

        If lTypeOK = False Then
            MsgBox(str_NotCompatible & ". " & str_Default & ".", MsgBoxStyle.Critical, Text)

            ' The member's section is replaced at once by the default for its element type, before
            ' the form shows anything.
            tabMembers(indMemberEnCours).CompositeSection = New cls_CompositeSection(tabMembers(indMemberEnCours).ElementType)
        End If
    End Sub

    ''' <summary>
    ''' Runs the load steps in order. TransfertData must come before Initialise_PRSDimensions, which
    ''' reads MyCataloguePRSDimensions.
    ''' </summary>
    Private Sub frm_Calculation_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' lBuild stays True until the end of the load, including while the selection-change
        ' handlers raised below are running.
        lBuild = True

        Call InitialiseCatalogue_AM(FileMEMBER.SectionsNew, MyNewCatalogue)

        ' The first two letters of the user language, upper-cased, are looked up in the catalogue
        ' languages. For example, "fr-FR" gives "FR"; with Langues = EN, FR this gives 1. If there
        ' is no match, "EN" is tried and then index 0 is used.
        If MyNewCatalogue.Langues.IndexOf(InformationMEMBER.Langue.Substring(0, 2).ToUpper) >= 0 Then
            ILangueDelivery = MyNewCatalogue.Langues.IndexOf(InformationMEMBER.Langue.Substring(0, 2).ToUpper)
        ElseIf MyNewCatalogue.Langues.IndexOf("EN") >= 0 Then
            ILangueDelivery = MyNewCatalogue.Langues.IndexOf("EN")
        Else
            ILangueDelivery = 0
        End If

        Call InitialiseDefault()

        Call GestionLangue()

        Call TransfertData()

        hlp_Calculation.HelpNamespace = FileMEMBER.Help

        Call Initialise_RolledCatalogue()
        Call Initialise_PRSDimensions()
        Call Initialise_PRSCatalogue()

        ' Index 0 shows the rolled group first. SelectedProfile then switches to the member's
        ' actual type.
        lst_TypeOfProfile.SelectedIndex = 0

        Call SelectedProfile()

        img_Expert.Visible = InformationMEMBER.lExpertMode
        chk_FyImposed.Visible = InformationMEMBER.lExpertMode

        lBuild = False
    End Sub

    ''' <summary>
    ''' Lists only the series that have at least one usable profile. When lSoftLimited is False,
    ''' every non-empty series qualifies; otherwise a series needs at least one profile with
    ''' lSoftCompatible set.
    ''' </summary>
    Private Sub Initialise_RolledCatalogue()

        lst_Rolled_Serie.Items.Clear()

        For Each kvp As KeyValuePair(Of String, strucGamme) In MyNewCatalogue.Series
            Dim lSerieOK As Boolean = False

            If kvp.Value.Profiles.Count > 0 Then
                For Each pair As KeyValuePair(Of String, cls_Section) In kvp.Value.Profiles
                    ' The loop stops at the first qualifying profile, because one is enough to
                    ' list the series.
                    If pair.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then
                        lSerieOK = True
                        Exit For
                    End If
                Next
            End If

            If lSerieOK Then lst_Rolled_Serie.Items.Add(kvp.Key)
        Next

        If lst_Rolled_Serie.Items.Count > 0 Then
            lst_Rolled_Serie.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Places the welded-catalogue group over the rolled group, so that only visibility decides
    ''' which one is seen. It then lists every series in CataloguePRS.
    ''' </summary>
    Private Sub Initialise_PRSCatalogue()

        grp_PRSCatalogue.Left = grp_Rolled.Left
        grp_PRSCatalogue.Top = grp_Rolled.Top


        lst_PRSCatalogue_Serie.Items.Clear()

        For Each serieKVP As KeyValuePair(Of String, SeriePRS) In CataloguePRS
            lst_PRSCatalogue_Serie.Items.Add(serieKVP.Key)
        Next

        If CataloguePRS.Count > 0 Then
            lst_PRSCatalogue_Serie.SelectedIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' Places the welded-by-dimensions group at the rolled group's position and lists only the
    ''' entries of the working catalogue whose type is Welded_Dimensions.
    ''' </summary>
    Private Sub Initialise_PRSDimensions()
        grp_PRSDimensions.Top = grp_Rolled.Top
        grp_PRSDimensions.Left = grp_Rolled.Left

        lst_PRSDimensions_Profiles.Items.Clear()

        For Each myKVP As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
            If myKVP.Value.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
                lst_PRSDimensions_Profiles.Items.Add(myKVP.Key)
            End If
        Next

        If lst_PRSDimensions_Profiles.Items.Count > 0 Then
            lst_PRSDimensions_Profiles.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Writes the form's working data back to the current member, leaving the member unchanged
    ''' wherever nothing differs.
    ''' </summary>
    Private Sub UpdateData()

        ' Outside expert mode lUser is forced to False.
        If InformationMEMBER.lExpertMode = True Then
            MyCompositeSection.Section.AcierNew.lUser = chk_FyImposed.Checked
        Else
            MyCompositeSection.Section.AcierNew.lUser = False
        End If

        ' The section is replaced only when IsTheSameSection reports a difference. For partially
        ' encased elements, hc and bc then follow the new height and flange width, and the layer
        ' and bar positions are initialised again.
        Dim Stock As Boolean = tabMembers(indMemberEnCours).CompositeSection.Section.IsTheSameSection(MyCompositeSection.Section)
        Dim i As Boolean

        If Stock = False Then
            With tabMembers(indMemberEnCours).CompositeSection
                .Section = New cls_Section(MyCompositeSection.Section)

                Select Case tabMembers(indMemberEnCours).ElementType
                    Case Enum_ElementTypes.PartiallyEncased
                        .hc = .Section.Ht
                        .bc = .Section.Bf
                        .InitialiseLayersPosition()
                        .InitialiseBarsPosition()
                End Select
            End With
        End If

        'Transfert data to MyCataloguePRSDimensions
        i = (tabMembers(indMemberEnCours).CataloguePRSDimensions.Count = MyCataloguePRSDimensions.Count)

        If i = True Then
            For Each myKVP As KeyValuePair(Of String, cls_Section) In tabMembers(indMemberEnCours).CataloguePRSDimensions
                If MyCataloguePRSDimensions.ContainsKey(myKVP.Key) = False OrElse MyCataloguePRSDimensions.ContainsValue(myKVP.Value) = False Then
                    i = False
                    Exit For
                End If
            Next
        End If

        If i = False Then
            tabMembers(indMemberEnCours).CataloguePRSDimensions.Clear()
            For Each myKVP As KeyValuePair(Of String, cls_Section) In MyCataloguePRSDimensions
                tabMembers(indMemberEnCours).CataloguePRSDimensions.Add(myKVP.Key, New cls_Section(myKVP.Value))
            Next
        End If
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' The data is written back before the form closes; Cancel skips this step.
        UpdateData()
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hides all three groups and then shows the one that matches the selected index, which is
    ''' compared directly with enu_TypeOfProfile values.
    ''' </summary>
    Private Sub lst_TypeOfProfile_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_TypeOfProfile.SelectedIndexChanged

        grp_Rolled.Visible = False
        grp_PRSCatalogue.Visible = False
        grp_PRSDimensions.Visible = False

        Select Case sender.SelectedIndex
            Case enu_TypeOfProfile.Rolled_Catalogue
                grp_Rolled.Visible = True
                ShowRolledProfile()

            Case enu_TypeOfProfile.Welded_Catalogue
                grp_PRSCatalogue.Visible = True
                ShowPRSCatalogue()

            Case enu_TypeOfProfile.Welded_Dimensions
                grp_PRSDimensions.Visible = True

                ' For welded by dimensions, the working section is taken from the selected
                ' catalogue entry. If none is selected, a fixed default is used whose label gives
                ' the same values in millimetres (1.032 becomes 1032) that are passed here in
                ' metres.
                If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then
                    MyCompositeSection.Section = New cls_Section(MyCataloguePRSDimensions(lst_PRSDimensions_Profiles.SelectedItems(0)))
                Else
                    MyCompositeSection.Section = New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "PRS", "PRS 1032x200x16x6x0", 1.032, 0.2, 0.016, 0.006, 0.0)
                End If

                ShowValuesPRSDimensions()
                ShowPRSDimensions()
        End Select

        ' Invalidate repaints the profile drawing for the newly chosen type, and the version
        ' labels are then shown or hidden to match it.
        img_Profile.Invalidate()

        MAJ_DBVersions()
    End Sub
End Class
