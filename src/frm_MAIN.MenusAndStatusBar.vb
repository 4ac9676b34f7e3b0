Option Strict Off
Option Explicit On

Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

#Region "Common Methods"

    ''' <summary>
    ''' Appends a new member with default data for the chosen section family and makes it the
    ''' current member. Length 6 is copied into BucklingLength, so a fresh member starts with a
    ''' buckling length of 6. Composite families switch the member to biaxial bending and set exact
    ''' plastic moment, exact second order and EN1993 lateral-torsional buckling analysis. Steel
    ''' families keep the yy axis. The member is then registered, its title gets an asterisk, and
    ''' the tab and window captions show that title.
    ''' </summary>
    Public Sub NewSection(ByVal MyTypeSection As enu_TypeSection)

        ' Incrementing before building the name gives each new member a fresh suffix: with
        ' nbNewFiles at 3, the member is named FileMEMBER.CommonName & "4". The counter is only
        ' ever raised, here and in duplication.
        nbNewFiles = nbNewFiles + 1

        tabMembers.Add(New cls_Member(FileMEMBER.CommonName & CStr(nbNewFiles)))
        ' The new member is last in the list, so its index is Count - 1. Everything below,
        ' including ReinitialiseRestraintsAndLoads, relies on indMemberEnCours already pointing at
        ' it.
        indMemberEnCours = tabMembers.Count - 1

        With tabMembers(indMemberEnCours)

            .Length = 6
            .BucklingLength = .Length
            .LeftWidth = 6
            .RightWidth = 6

            .UserName = InformationMEMBER.UserName
            .Company = InformationMEMBER.Company
            .JobTitle = String.Empty
            .Reference = String.Empty

            .TypeOfSupport = Enum_TypeOfSupport.SimplySupported

            ' Every member starts from EurocodesFactors; the hollow-section and composite branches
            ' below then override some of its flags.
            .ECFactors = EurocodesFactors

            Select Case MyTypeSection
                Case enu_TypeSection.Acier_I
                    .ElementType = Enum_ElementTypes.Steel
                    .BendingAxis = Enum_BendingAxis.yy
                    .Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
                Case enu_TypeSection.Acier_CHS
                    .ElementType = Enum_ElementTypes.Steel
                    .BendingAxis = Enum_BendingAxis.yy
                    .Section.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified
                Case enu_TypeSection.Acier_SHS
                    .ElementType = Enum_ElementTypes.Steel
                    .BendingAxis = Enum_BendingAxis.yy
                    .Section.TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified
                Case enu_TypeSection.Acier_RHS
                    .ElementType = Enum_ElementTypes.Steel
                    .BendingAxis = Enum_BendingAxis.yy
                    .Section.TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified
                Case enu_TypeSection.Mixte_Partiel_I
                    .ElementType = Enum_ElementTypes.PartiallyEncased
                    ' ElementType is assigned first because the composite section is constructed
                    ' from it. Reversing these two lines would build the section for the previous
                    ' element type.
                    .CompositeSection = New cls_CompositeSection(.ElementType)
                    .BendingAxis = Enum_BendingAxis.BiAxial
                    .Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
                    .ECFactors.SecondOrder = Enum_SecondOrder.Exact
                    .ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993
                Case enu_TypeSection.Mixte_Total_I
                    .ElementType = Enum_ElementTypes.FullyEncased
                    .CompositeSection = New cls_CompositeSection(.ElementType)
                    .BendingAxis = Enum_BendingAxis.BiAxial
                    .Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
                    .ECFactors.SecondOrder = Enum_SecondOrder.Exact
                    .ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993
                Case enu_TypeSection.Mixte_Circular_I
                    .ElementType = Enum_ElementTypes.Circular_I
                    .CompositeSection = New cls_CompositeSection(.ElementType)
                    .BendingAxis = Enum_BendingAxis.BiAxial
                    .Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
                    .ECFactors.SecondOrder = Enum_SecondOrder.Exact
                    .ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993
                Case enu_TypeSection.Mixte_CHS_I
                    .ElementType = Enum_ElementTypes.CHS_I
                    .CompositeSection = New cls_CompositeSection(.ElementType)
                    .BendingAxis = Enum_BendingAxis.BiAxial
                    .Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
                    .ECFactors.VibrationsCheck = False
                    .ECFactors.DeflectionsCheck = False
                    .ECFactors.PlasticMoment = Enum_PlasticMoment.Exact
                    .ECFactors.SecondOrder = Enum_SecondOrder.Exact
                    .ECFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993
            End Select

            ' Only steel members under the ELNEVIK version are horizontal. Every composite member,
            ' and steel under the other version, is vertical.
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK And .ElementType = Enum_ElementTypes.Steel Then
                .Orientation = Enum_Orientation.Horizontal
            Else
                .Orientation = Enum_Orientation.Vertical
            End If

            ' Called once element type, profile type and orientation hold their defaults.
            .InitialiseGraphicalSection()

            .WeightIsTakenIntoAccount = True

            ' Receives the index set above, so restraints and loads are reset on the new member
            ' rather than on a previously open one.
            ReinitialiseRestraintsAndLoads(indMemberEnCours)

            'Facteurs Gamma
            .Gamma = GammaFactors

            'Résistance ou non au feu
            Select Case .ElementType
                ' Steel defaults to R15 fire resistance; every composite type falls to Case Else
                ' and gets R30.
                Case Enum_ElementTypes.Steel
                    .Fire.ind_Resistance = Enum_FireResistance.R15
                Case Else
                    .Fire.ind_Resistance = Enum_FireResistance.R30
            End Select

            'Pour connaitre l'exposition au feu par défaut
            If .Orientation = Enum_Orientation.Vertical Then
                .Fire.ElementPosition = Enum_ElementPosition.ColumnTopStorey
            Else
                .Fire.ElementPosition = Enum_ElementPosition.Other
            End If

            '** Indique le fait que ce soit un nouveau fichier par la variable IsNewFile
            .IsNewFile = True

        End With

        ' Runs while the title still lacks the trailing asterisk added next.
        AddFilenameToClose(indMemberEnCours)

        ' Title is indexed as a character array, so only a missing final "*" is appended. "Name4"
        ' becomes "Name4*", while "Name4*" is left as is.
        If tabMembers(indMemberEnCours).Title(tabMembers(indMemberEnCours).Title.Length - 1) <> "*" Then
            tabMembers(indMemberEnCours).Title = tabMembers(indMemberEnCours).Title & "*"
        End If

        '** Titre de la feuille
        TabPage_Member.SelectedTab.Text = tabMembers(indMemberEnCours).Title
        ' The window caption takes the form SoftwareName - Title, asterisk included.
        Me.Text = InformationMEMBER.SoftwareName & " - " & tabMembers(indMemberEnCours).Title

    End Sub

    '***************************************************************************************
    '* *** (Re)Initialise tous les menus et fenêtres d'aides
    Private Sub GestionLangue_Menu()

        '-MENU FICHIER
        '*************
        mnu_File.Text = Bloc("MENUFILE")
        ' Every caption is looked up with Bloc by key, so this method must run again after a
        ' language change for the menus to follow it.
        mnu_File_New.Text = Bloc("MENUFILENEW")
        ' With no member open, indMemberEnCours cannot be used as an index. Duplicate and Close
        ' then get their label with a trailing space and no title.
        If tabMembers.Count > 0 Then
            mnu_File_Duplicate.Text = Bloc("MENUFILEDUPLICATE") & " " & tabMembers.Item(indMemberEnCours).Title
            mnu_File_Close.Text = Bloc("MENUFILECLOSE") & " " & tabMembers.Item(indMemberEnCours).Title
        Else
            mnu_File_Duplicate.Text = Bloc("MENUFILEDUPLICATE") & " "
            mnu_File_Close.Text = Bloc("MENUFILECLOSE") & " "
        End If

        mnu_File_Open.Text = Bloc("MENUFILEOPEN")
        mnu_File_Save.Text = Bloc("MENUFILESAVE")
        mnu_File_SaveAs.Text = Bloc("MENUFILESAVEAS")
        mnu_File_CloseAll.Text = Bloc("MENUFILECLOSEALL")
        mnu_File_RecentFiles.Text = Bloc("MENUFILERECENTFILES")
        mnu_File_Exit.Text = Bloc("MENUFILEEXIT")

        '-MENU AFFICHAGE
        '***************
        mnu_View.Text = Bloc("MENUVIEW")

        '-BARRES D'OUTILS
        mnu_View_Toolbars.Text = Bloc("MENUVIEWTOOLBARS")
        mnu_View_Toolbars_Standard.Text = Bloc("MENUVIEWTOOLBARSSTANDARD")
        mnu_View_Toolbars_Status.Text = Bloc("MENUVIEWTOOLBARSSTATUS")

        '-MENU PROJET
        '************
        mnu_Project.Text = Bloc("MENUPROJECT")
        mnu_Project_References.Text = Bloc("MENUPROJECTREFERENCES")
        mnu_Project_MemberData.Text = Bloc("MENUPROJECTMEMBER")
        ' All four composite entries share one text key, so they always display the same caption.
        mnu_Project_CompositeFully.Text = Bloc("MENUPROJECTCOMPOSITE")
        mnu_Project_CompositePartially.Text = Bloc("MENUPROJECTCOMPOSITE")
        mnu_Project_CompositeCHS.Text = Bloc("MENUPROJECTCOMPOSITE")
        mnu_Project_CompositeCirculaire.Text = Bloc("MENUPROJECTCOMPOSITE")
        mnu_Project_LateralRestraints.Text = Bloc("MENUPROJECTRESTRAINTS")
        mnu_Project_Loads.Text = Bloc("MENUPROJECTLOADS")
        mnu_Project_Fire.Text = Bloc("MENUPROJECTFIRE")
        mnu_Project_Coefficients.Text = Bloc("MENUPROJECTCOEFFICIENTS")
        mnu_Project_Combinaisons.Text = Bloc("MENUPROJECTCOMBINAISONS")
        mnu_Project_Calculation.Text = Bloc("MENUPROJECTCALCULATION")

        '-MENU SORTIES
        '*************
        mnu_Project_CalculationSheet.Text = Bloc("MENUPROJECTSHEET")

        '-MENU OUTILS
        '************
        mnu_Tools.Text = Bloc("MENUTOOLS")

        '-MENU FACTEURS PAYS
        '*******************
        mnu_Tools_NationalFactors.Text = Bloc("MENUTOOLSEUROCODES")

        '-MENU CATALOGUE PRS
        '*******************
        mnu_Tools_PRSCatalogue.Text = Bloc("MENUTOOLSPRS")

        '-MENU MATERIAUX
        '***************
        mnu_Tools_ProtectionMaterials.Text = Bloc("MENUTOOLSMATERIALS")

        '-MENU LANGUES
        '*************
        mnu_Tools_UserLanguage.Text = Bloc("MENUTOOLSUSERLANGUAGE")

        '-MENU CONFIGURATION
        '*******************
        mnu_Tools_Configuration.Text = Bloc("MENUTOOLSCONFIG")

        '-MENU bases de données OPTIONS
        '******************************
        mnu_Tools_DatabaseOptions.Text = Bloc("MENUTOOLSDATABASE")

        'AIDE****************************************************************************
        'AIDE****************************************************************************
        'AIDE****************************************************************************
        mnu_Help_Help.Text = Bloc("MENUHELPHELP")
        mnu_Help_Support.Text = Bloc("MENUHELPSUPPORT")
        ' The About item appends the software name after the translated label.
        mnu_Help_About.Text = Bloc("MENUHELPABOUT") & " " & InformationMEMBER.SoftwareName

        '-MENU TABS_MEMBERS
        '*********************
        cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text
        cmnu_TabMembers_Close.Text = mnu_File_Close.Text
        cmnu_TabMembers_CloseAll.Text = mnu_File_CloseAll.Text

    End Sub

#End Region 'Methodes communes

#Region "Handles & Methods - Outils"
    'Menu Langue - Langue de l'utilisateur
    Private Sub mnu_Tools_UserLanguage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu_Tools_UserLanguage.Click

        ' The dialog is modal and disposed once it closes, so the next call works with a fresh
        ' form.
        frm_Languages.ShowDialog()
        frm_Languages.Dispose()

        ' GestionLangue is rerun only when the first two letters of the current language entry,
        ' uppercased, are "US".
        If tabLangue(indLangue).Substring(0, 2).ToUpper = "US" Then GestionLangue()

    End Sub

    'Menu CONFIGURATION
    Private Sub mnu_Tools_Configuration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tools_Configuration.Click, ToolStrip_Config.Click

        ' Holding Ctrl while clicking opens frm_Configuration instead of Frm_Options. Only
        ' frm_Configuration is disposed afterwards.
        If My.Computer.Keyboard.CtrlKeyDown Then
            frm_Configuration.ShowDialog()
            frm_Configuration.Dispose()
        Else
            Frm_Options.ShowDialog()
        End If

        'HELP File
        '*********
        hlp_Main.HelpNamespace = FileMEMBER.Help
        '*********
        img_MAIN.Invalidate()
        ActiveModeExpert()

    End Sub
#End Region

    '**************************************************************
    '* Ferme toutes les feuilles ouvertes *
    '**************************************
    Private Sub mnu_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Exit.Click

        ' Members are closed from the last index down, because CloseMemberFile removes entries.
        ' With three members it visits 2, 1, 0, and no index shifts under the loop.
        For I As Integer = tabMembers.Count - 1 To 0 Step -1
            CloseMemberFile(I, sender)
        Next I
        ' If the user cancelled any prompt, members remain and the window stays open. Otherwise
        ' Close raises FormClosing, whose own loop then finds nothing to close.
        If tabMembers.Count = 0 Then Me.Close()

    End Sub

#Region "Handles & Methods - Fichiers"
    Private Sub File_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_File_Close.Click, TabMember_btn_Close.Click, cmnu_TabMembers_Close.Click

        CloseMemberFile(indMemberEnCours, sender)

    End Sub

    Private Sub CloseMemberFile(ByVal I As Integer, ByVal sender As Object)

        Dim close_file As Boolean = True

        If tabMembers(I).lIsModified Then
            frm_MsgYesNoCancel.Text = Me.Text
            frm_MsgYesNoCancel.Icon = Me.Icon
            ' The question drops the title's last character. For titles built by NewSection or
            ' duplication that character is the trailing asterisk.
            frm_MsgYesNoCancel.lbl_Msgbox_Question.Text = MsgSave & " " & tabMembers(I).Title.Substring(0, tabMembers(I).Title.Length - 1) & " ?"
            Select Case frm_MsgYesNoCancel.ShowDialog
                Case DialogResult.Yes
                    ' SaveMemberFile saves the current member: member I is made current first.
                    TabPage_Member.SelectedIndex = I
                    SaveMemberFile(sender)
                Case DialogResult.Cancel
                    close_file = False
            End Select
        End If

        If close_file Then

            tabMembers.RemoveAt(I)
            TabPage_Member.TabPages.RemoveAt(I)
            ' IIf yields 1 for I > 0 and 0 otherwise, then multiplies by I - 1. Closing index 3
            ' selects tab 2, and closing index 0 selects 0 * -1 = 0.
            TabPage_Member.SelectedIndex = IIf(I > 0, 1, 0) * (I - 1)  'Test légèrement différent de celui initial, cf VB6
            ' Mono raises no SelectedIndexChanged when the index stays the same (first tab closed).
            TabPage_Member_SelectedIndexChanged(TabPage_Member, EventArgs.Empty)

            '* Réaffichage de la fenêtre principale s'il n'y a plus de feuille *
            '*******************************************************************
            If TabPage_Member.TabPages.Count = 0 Then frmMAINWhenNoFilesOpened()

        End If

    End Sub

    Private Sub mnu_File_CloseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnu_File_CloseAll.Click, cmnu_TabMembers_CloseAll.Click

        ' Backward order for the same reason as the exit handler. A Cancel answer skips only that
        ' member, and the loop goes on with lower indices.
        For I As Integer = tabMembers.Count - 1 To 0 Step -1
            CloseMemberFile(I, sender)
        Next I

    End Sub

    ''' <summary>
    ''' Copies the current member into a new, unsaved member with the next generated name and makes
    ''' the copy current.
    ''' </summary>
    Private Sub mnu_File_Duplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Duplicate.Click, cmnu_TabMembers_Duplicate.Click

        nbNewFiles = nbNewFiles + 1

        tabMembers.Add(New cls_Member(FileMEMBER.CommonName & CStr(nbNewFiles)))
        ' The slot just appended is overwritten by a member built from the current one, so the
        ' list grows by exactly one and the copy ends up last.
        tabMembers(tabMembers.Count - 1) = New cls_Member(tabMembers(indMemberEnCours))
        indMemberEnCours = tabMembers.Count - 1
        ' The copy takes its own generated name instead of the source's title.
        tabMembers(indMemberEnCours).Title = (FileMEMBER.CommonName & CStr(nbNewFiles))
        ' The copy is marked as a new, unmodified file with no file name, so it is not tied to the
        ' source's file.
        tabMembers(indMemberEnCours).IsNewFile = True
        tabMembers(indMemberEnCours).lIsModified = False
        tabMembers(indMemberEnCours).FileName = String.Empty

        AddFilenameToClose(indMemberEnCours)

        ' Same asterisk rule as in NewSection.
        If tabMembers(indMemberEnCours).Title(tabMembers(indMemberEnCours).Title.Length - 1) <> "*" Then
            tabMembers(indMemberEnCours).Title = tabMembers(indMemberEnCours).Title & "*"
        End If

        '* Titre de la feuille
        TabPage_Member.SelectedTab.Text = tabMembers(indMemberEnCours).Title
        Me.Text = InformationMEMBER.SoftwareName & " - " & tabMembers(indMemberEnCours).Title

    End Sub
#End Region

#Region "Handles - Aide/Support"
    Private Sub mnu_Tools_PRSCatalogue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu_Tools_PRSCatalogue.Click

        frm_PRSCatalogue.ShowDialog()
        frm_PRSCatalogue.Dispose()

    End Sub

    '***********************
    '* AIDE/AIDE/AIDE *
    '***********************
    Private Sub mnu_Help_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu_Help_Help.Click

        ' StartWithSystem hands the help path to the system, which opens it with the program
        ' associated with its file type.
        StartWithSystem(FileMEMBER.Help)

    End Sub

    '***************
    '* aide/Support *
    '***************
    Private Sub mnu_Help_Support_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu_Help_Support.Click

        ' Support requests are built entirely by PrepareMailSupport.
        PrepareMailSupport()

    End Sub

    'fiche descriptive
    Private Sub mnu_Help_About_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu_Help_About.Click

        frm_About.ShowDialog()
        frm_About.Dispose()

    End Sub
#End Region

    Private Sub frm_MAIN_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize, Split_frmMAIN_h2_h.VisibleChanged
        ' Also when the panel is shown again: under Mono a hidden panel is not laid out while the form resizes.

        ' The image split fills the upper panel below the member tab strip, with a 2-pixel margin.
        split_imgMain.Height = Split_frmMAIN_h2_h.Panel1.Height - TabPage_Member.Height - 2
        ' The tab strip leaves room on its right for the tab close button.
        TabPage_Member.Width = Split_frmMAIN_h2_h.Panel1.Width - TabMember_btn_Close.Width
        ' The clock label is kept 60 pixels from the status bar's right edge.
        status_Time.Left = StatusBar.Width - 60

    End Sub

    '******************************************
    '* Panel images resize *
    '*******************************************
    Private Sub Split_frmMAIN_bottom_top_Panel2_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Split_frmMAIN_h2_h.Resize

        ' Same height rule as in frm_MAIN_Resize, without the 2-pixel margin.
        img_MAIN.Height = Split_frmMAIN_h2_h.Panel1.Height - TabPage_Member.Height

    End Sub

    '******************
    '* Fermeture form *
    '******************
    Private Sub frm_MAIN_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        'Ferme Toutes les feuilles ouvertes*
        '*************************************
        For I As Integer = tabMembers.Count - 1 To 0 Step -1
            ' Each open member gets a chance to save or to cancel the shutdown.
            CloseMemberFile(I, sender)
        Next I

        If tabMembers.Count > 0 Then
            ' Any member still open means a prompt was cancelled, so closing is aborted and the
            ' INI and expert settings are not written.
            e.Cancel = True
        Else

            '* Ecriture des chemins dans le fichier INI
            '*******************************************
            Write_INIFile()

            '* Enregistrement des paramètres experts dans ini expert
            '********************************************************
            SaveExpertParameters()
            ' The paths and expert parameters are written first, then the message loop of
            ' MyContext ends, which ends the application.
            MyContext.ExitThread()
        End If

    End Sub
    '* Status bar gestion time
    '*****************************
    Private Sub Time_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Time.Tick

        Dim str_time As String

        ' Builds a zero-padded HH:mm string: 9:05 gives "09:05", and 14:30 gives "14:30".
        If Now.Hour < 10 Then
            str_time = "0" & Now.Hour & ":"
        Else
            str_time = Now.Hour & ":"
        End If
        If Now.Minute < 10 Then
            str_time = str_time & "0" & Now.Minute
        Else
            str_time = str_time & Now.Minute
        End If
        status_lbl_Time.Text = str_time
        ' With Option Strict Off the Date is converted implicitly. Because the time part is
        ' midnight, VB conversion shows only the date.
        status_lbl_Time.ToolTipText = Date.Now.Date

    End Sub

    '*********************************************************************************
    '* Réaffichage de la fenêtre principale s'il n'y a plus de feille ou de dessin *
    '*******************************************************************************
    Private Sub frmMAINWhenNoFilesOpened()

        ' Resets the caption to the software name alone, since no member title is left to show.
        Me.Text = InformationMEMBER.SoftwareName

        '-MENU FICHIER
        '*************
        mnu_File_Duplicate.Visible = False
        mnu_File_Save.Visible = False
        mnu_File_SaveAs.Visible = False
        mnu_File_SaveAs_Separateur.Visible = False
        mnu_File_Close.Visible = False
        mnu_File_CloseAll.Visible = False
        mnu_File_CloseAll_Separateur.Visible = False

        '-MENU PROJET
        '************
        mnu_Project.Visible = False

        '-BARRE D'OUTILS STANDARD
        '************************

        Me.StandardToolbar_btn_CompositeFully.Visible = False
        Me.StandardToolbar_btn_CompositePartially.Visible = False
        Me.StandardToolbar_btn_CompositeCHS.Visible = False
        Me.StandardToolbar_btn_CompositeCirculaire.Visible = False
        StandardToolbar_btn_Save.Visible = False  '**Bouton SAVE dans Toolbar
        StandardToolbar_Save_Separateur.Visible = False
        StandardToolbar_btn_References.Visible = False
        StandardToolbar_btn_MemberData.Visible = False
        StandardToolbar_btn_LateralRestraints.Visible = False
        StandardToolbar_Restraints_Separateur.Visible = False
        StandardToolbar_btn_Loads.Visible = False
        StandardToolbar_btn_Fire.Visible = False
        StandardToolbar_btn_Coefficients.Visible = False
        StandardToolbar_btn_Combinaisons.Visible = False
        StandardToolbar_Combinaisons_Separateur.Visible = False
        StandardToolbar_btn_Calculation.Visible = False
        StandardToolbar_Calculation_Separateur.Visible = False
        StandardToolbar_btn_CalculationSheet.Visible = False
        Me.Split_frmMAIN_h2_h.Visible = False

        'Fenetre principale affichee
        indComandWindow = Enu_Fenetre.Nulle

    End Sub

    '**************************************************************************
    '* Modification éléments visibles si une feuille est ouverte *
    '*************************************************************
    Private Sub frmMAINWhenFilesOpened()

        '-MENU FICHIER
        '*************
        mnu_File_Duplicate.Visible = True
        mnu_File_Save.Visible = True
        mnu_File_SaveAs.Visible = True
        mnu_File_SaveAs_Separateur.Visible = True
        mnu_File_Close.Visible = True
        mnu_File_CloseAll.Visible = True
        mnu_File_CloseAll_Separateur.Visible = True

        '-MENU PROJET
        '************
        mnu_Project.Visible = True

        '-BARRE D'OUTILS STANDARD
        '************************

        StandardToolbar_btn_CompositeFully.Visible = True
        StandardToolbar_btn_CompositePartially.Visible = True
        StandardToolbar_btn_CompositeCHS.Visible = True
        StandardToolbar_btn_CompositeCirculaire.Visible = True
        StandardToolbar_btn_Save.Visible = True  '**Bouton SAVE dans Toolbar
        StandardToolbar_Save_Separateur.Visible = True
        StandardToolbar_btn_References.Visible = True
        StandardToolbar_btn_MemberData.Visible = True
        StandardToolbar_btn_LateralRestraints.Visible = True
        StandardToolbar_Restraints_Separateur.Visible = True
        StandardToolbar_btn_Loads.Visible = True
        StandardToolbar_btn_Fire.Visible = True
        StandardToolbar_btn_Coefficients.Visible = True
        StandardToolbar_btn_Combinaisons.Visible = True
        StandardToolbar_Combinaisons_Separateur.Visible = True
        StandardToolbar_btn_Calculation.Visible = True
        StandardToolbar_Calculation_Separateur.Visible = True
        StandardToolbar_btn_CalculationSheet.Visible = True
        ' Restores every item hidden in frmMAINWhenNoFilesOpened, then rebuilds the load-case list
        ' and the composite and hollow-section controls.
        Me.Split_frmMAIN_h2_h.Visible = True

        '* Verificaion of loadcases persistence and lick generation of cmb_Loadcases (project)
        '************************************************************************************
        AboveStatusbar_LoadCases_Changed()

        '* Filling cmb_CompositePartially_Profile
        '******************************************
        ButtonsForCompositeSection()

        '* Filling cmb_CHS_Profile || cmb_SHS_Profile || cmb_RHS_Profile
        '****************************************************************
        ButtonsForHollowSections()

    End Sub
    Private Sub Split_frmMAIN_Panel1_ControlRemoved(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ControlEventArgs) Handles Split_frmMAIN_h.Panel1.ControlRemoved

        ' The left panel collapses as soon as it holds no controls, giving its space to the right
        ' panel.
        If Split_frmMAIN_h.Panel1.Controls.Count = 0 Then Split_frmMAIN_h.Panel1Collapsed = True 'Panel de gauche dans le SplitContainer.

    End Sub

    Private Sub Split_frmMAIN_Panel1_ControlAdded(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ControlEventArgs) Handles Split_frmMAIN_h.Panel1.ControlAdded

        ' Any control added reopens the left panel.
        Split_frmMAIN_h.Panel1Collapsed = False

    End Sub

    Public Sub GestionLangue_StatusBar()

        ' The translated labels are cached in these fields, so the unit click handlers can rebuild
        ' their text without another Bloc lookup.
        str_LengthUnit = Bloc("STATLENGTH")
        str_DimensionUnit = Bloc("STATDIMENSION")
        str_ForceUnit = Bloc("STATFORCE")

        StatusBar_lbl_LengthsUnit.Text = str_LengthUnit & " : [" & tabLengthUnits(indLengthUnit) & "]"
        ' Dimensions use the same unit table as lengths, but with their own index.
        StatusBar_lbl_DimensionsUnit.Text = str_DimensionUnit & " : [" & tabLengthUnits(indDimensionUnit) & "]"
        StatusBar_lbl_ForcesUnit.Text = str_ForceUnit & " : [" & tabForceUnits(indForceUnit) & "]"
        ' The flag is picked by indLangue, so the image list order must match tabLangue.
        StatusBar_lbl_Langue.Image = ImgList_Drapeaux_Langue.Images(indLangue)

    End Sub

    '**************************************************************************
    '* Afficher / Cacher Status bar *
    '********************************
    Private Sub Toolbars_Status_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContextMenu_toolbars_Status.Click, mnu_View_Toolbars_Status.Click

        ' Both check marks are flipped separately. They stay in step only if they start equal, and
        ' the panel follows the menu item's state.
        mnu_View_Toolbars_Status.Checked = Not mnu_View_Toolbars_Status.Checked
        ContextMenu_toolbars_Status.Checked = Not ContextMenu_toolbars_Status.Checked

        If Not mnu_View_Toolbars_Status.Checked Then Split_frmMAIN_h2.Panel2Collapsed = True Else Me.Split_frmMAIN_h2.Panel2Collapsed = False

    End Sub

    ''' <summary>
    ''' Cycles the length unit 0 → 1 → 2 → 0, which assumes three entries in tabLengthUnits, then
    ''' redraws with the new unit.
    ''' </summary>
    Private Sub StatusBar_lbl_LengthsUnit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles StatusBar_lbl_LengthsUnit.Click

        If indLengthUnit = 2 Then
            indLengthUnit = 0
        Else
            indLengthUnit = indLengthUnit + 1
        End If
        StatusBar_lbl_LengthsUnit.Text = str_LengthUnit & " : [" & tabLengthUnits(indLengthUnit) & "]"
        img_MAIN.Invalidate()

    End Sub

    ''' <summary>
    ''' Same three-step cycle for dimensions, also read from tabLengthUnits.
    ''' </summary>
    Private Sub StatusBar_lbl_DimensionsUnit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles StatusBar_lbl_DimensionsUnit.Click

        If indDimensionUnit = 2 Then
            indDimensionUnit = 0
        Else
            indDimensionUnit = indDimensionUnit + 1
        End If
        StatusBar_lbl_DimensionsUnit.Text = str_DimensionUnit & " : [" & tabLengthUnits(indDimensionUnit) & "]"
        img_MAIN.Invalidate()

    End Sub

    Private Sub StatusBar_lbl_ForcesUnit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles StatusBar_lbl_ForcesUnit.Click

        If indForceUnit = 2 Then
            indForceUnit = 0
        Else
            indForceUnit = indForceUnit + 1
        End If
        StatusBar_lbl_ForcesUnit.Text = str_ForceUnit & " : [" & tabForceUnits(indForceUnit) & "]"
        ' The drawing is repainted for a new force unit only while the load-case list is enabled.
        If cmb_LoadCases.Enabled Then img_MAIN.Invalidate()

    End Sub

    ''' <summary>
    ''' Steps to the next interface language and reloads texts, then aligns the calculation-note
    ''' language and the help file with it.
    ''' </summary>
    Private Sub StatusBar_lbl_Langue_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles StatusBar_lbl_Langue.Click

        If tabLangue.Count > 0 Then

            ' Outside expert mode the last entry of tabLangue is skipped. With four languages,
            ' normal mode wraps to 0 after index 2, and expert mode wraps after index 3.
            If ((Not InformationMEMBER.lExpertMode AndAlso indLangue >= tabLangue.Count - 2) OrElse (InformationMEMBER.lExpertMode AndAlso indLangue >= tabLangue.Count - 1)) Then
                indLangue = 0
            Else
                indLangue = indLangue + 1
            End If
            ' The language file name is rebuilt from the new entry before GestionLangue, so the
            ' texts reload in the new language. The load-case list and drawing are refreshed
            ' afterwards.
            InformationMEMBER.Langue = tabLangue(indLangue)
            FileMEMBER.Langue = GetLanguageFileName()
            GestionLangue()
            AboveStatusbar_LoadCases_Changed()
            img_MAIN.Invalidate()

        Else

            indLangue = 0

        End If

        StatusBar_lbl_Langue.Image = ImgList_Drapeaux_Langue.Images(indLangue)

        ' The calculation-note language follows the interface index only when tabLangueNDC has an
        ' entry at that index. Otherwise the previous one is kept.
        If tabLangueNDC.Count > 0 And tabLangueNDC.Count > indLangue Then
            indLangueNDC = indLangue
            InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
        End If

        If tabLangueHelp.Count > 0 Then
            ' A language whose code begins with "DE" uses the EN help. Any other language uses the
            ' help entry with the same two-letter prefix, and the last match wins. If nothing
            ' matches, indLangueHelp keeps its previous value.
            If tabLangue(indLangue).Substring(0, 2).ToUpper = "DE" Then
                For I As Integer = 0 To tabLangueHelp.Count - 1
                    If UCase(tabLangueHelp(I).Substring(0, 2).Trim) = "EN" Then indLangueHelp = I
                Next
            Else
                For I As Integer = 0 To tabLangueHelp.Count - 1
                    If UCase(tabLangueHelp(I).Substring(0, 2).Trim) = UCase(tabLangue(indLangue).Substring(0, 2).Trim) Then indLangueHelp = I
                Next
            End If
            InformationMEMBER.LangueHelp = tabLangueHelp(indLangueHelp)
            FileMEMBER.Help = GetHelpFileName()
            ' The help control is pointed at the file rebuilt from the chosen help language.
            hlp_Main.HelpNamespace = FileMEMBER.Help
        End If

    End Sub

    Private Sub StatusBar_lbl_LogoELNEVIK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles StatusBar_lbl_LogoELNEVIK.Click

        Try
            ' Any failure to launch the site is caught and reported with the str_Internet message
            ' instead of propagating.
            StartWithSystem("www.vendor.example")
        Catch ex As Exception
            MsgBox(str_Internet, MsgBoxStyle.Critical, Me.Text)

        End Try

    End Sub

End Class
