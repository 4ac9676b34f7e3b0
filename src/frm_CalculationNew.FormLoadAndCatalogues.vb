Imports System.Resources
Imports System.Reflection
Imports System.Math
Imports System.Drawing
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"

    '============================
    ' MODULE OPEN/CLOSE FORM
    '============================

    'Chaines de caractères

    'Divers

    '============================
    ' MODULE ROLLED PROFILES
    '============================

    'Divers

    '============================
    ' MODULE HOLLOW SECTIONS
    '============================

    'Construction de la fiche en cours

#End Region

#Region "Contrôles"

#End Region

#Region "Form_Load"
    ''' <summary>
    ''' This rebuilds MySelectedProfiles from the current member. It keeps each profile whose steel
    ''' still matches a combination in the current steel base, or a user steel in expert mode. It
    ''' warns once about the rest and copies the member's dimension catalogue.
    ''' </summary>
    Private Sub TransfertData()
        'Ajouter les profils compatibles avec les choix des options qui sont dans le SelectedProfiles initial
        'Redéfinir l'indice du profil NDC
        'Si aucun profil NDC existant NEANT

        'Déclaration des variables
        Dim lIsGood As Boolean
        Dim lFound As Boolean
        Dim Etiquette As String
        Dim lGoodFound As Boolean
        Dim AcierNew As strucAcierLocal
        Dim MyListing As New List(Of strucAcierLocal)

        'Initialisation
        Etiquette = String.Empty
        ' A value of -1 means no NDC profile. It is cleared below if its profile is rejected.
        MyindNDCProfile = tabMembers(indMemberEnCours).indNDCProfile
        ' The list is rebuilt from scratch on each load, so nothing from an earlier pass remains.
        MySelectedProfiles.Clear()

        'Boucle sur les profils MySelectedProfiles. Si l'acier est compatible dans le nouveau choix matériaux.
        For i As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1

            'Initialisation
            lFound = False

            'Si l'acier du profil n'est pas un acier utilisateur, alors on tente la recherche dans la nouvelle base
            If Not tabMembers(indMemberEnCours).SelectedProfiles(i).AcierNew.lUser Then

                'Initialisation
                lGoodFound = False
                ' Candidates are collected per profile; without the clear they would carry over to
                ' the next profile.
                MyListing.Clear()

                'Selon le type du profil l'acier de la nouvelle base ne sera pas de la même base donc la recherche aussi.
                Select Case tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile

                    ' Rolled and welded profiles are checked against NewSteelBase with the rolled
                    ' catalogue's CorIndStd. All other types use HSSteelBase.
                    Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                        For Each itemNuance In NewSteelBase.Grades
                            For Each itemQualite In itemNuance.Value.Qualites
                                For Each ItemNorme In itemQualite.Value.Normes
                                    For Each ItemReduction In ItemNorme.Value.ReductionCurv

                                        ' lIsGood is read after the call as the availability flag
                                        ' of this combination, so it must be read before the next
                                        ' iteration overwrites it.
                                        If SteelIsToCompatibleToProfile(tabMembers(indMemberEnCours).SelectedProfiles(i), NewSteelBase, MyCatalogueAM.CorIndStd, False, InformationMEMBER.lExpertMode, False, itemNuance.Key, itemQualite.Key, ItemNorme.Key, ItemReduction.Key, OptionsDataBase.ChoiceSteel, lIsGood) Then
                                            AcierNew.Nuance = itemNuance.Key
                                            AcierNew.Qualite = itemQualite.Key
                                            AcierNew.Norme = ItemNorme.Key
                                            AcierNew.Reduc = ItemReduction.Key
                                            AcierNew.lAvailable = lIsGood
                                            MyListing.Add(AcierNew)
                                            If lIsGood Then lGoodFound = True
                                        End If
                                    Next
                                Next
                            Next
                        Next

                    Case Else

                        For Each itemNuance In HSSteelBase.Grades
                            For Each itemQualite In itemNuance.Value.Qualites
                                For Each ItemNorme In itemQualite.Value.Normes
                                    For Each ItemReduction In ItemNorme.Value.ReductionCurv

                                        'Vérifier l'acier selon la base CHS
                                        If (tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue _
                                            OrElse tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions) _
                                            AndAlso SteelIsToCompatibleToProfile(tabMembers(indMemberEnCours).SelectedProfiles(i), HSSteelBase, MyCatalogueCHS.CorIndStd, False, InformationMEMBER.lExpertMode, False, itemNuance.Key, itemQualite.Key, ItemNorme.Key, ItemReduction.Key, OptionsDataBase.ChoiceSteel, lIsGood) Then

                                        ElseIf (tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue _
                                            OrElse tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions) _
                                            AndAlso SteelIsToCompatibleToProfile(tabMembers(indMemberEnCours).SelectedProfiles(i), HSSteelBase, MyCatalogueSHS.CorIndStd, False, InformationMEMBER.lExpertMode, False, itemNuance.Key, itemQualite.Key, ItemNorme.Key, ItemReduction.Key, OptionsDataBase.ChoiceSteel, lIsGood) Then


                                        ElseIf (tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue _
                                            OrElse tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions) _
                                            AndAlso SteelIsToCompatibleToProfile(tabMembers(indMemberEnCours).SelectedProfiles(i), HSSteelBase, MyCatalogueRHS.CorIndStd, False, InformationMEMBER.lExpertMode, False, itemNuance.Key, itemQualite.Key, ItemNorme.Key, ItemReduction.Key, OptionsDataBase.ChoiceSteel, lIsGood) Then


                                        Else
                                            ' This skips the hollow-section combinations that are
                                            ' not compatible. A profile type outside CHS, SHS and
                                            ' RHS never adds anything, so it can only be found as
                                            ' a user steel.
                                            Continue For
                                        End If

                                        AcierNew.Nuance = itemNuance.Key
                                        AcierNew.Qualite = itemQualite.Key
                                        AcierNew.Norme = ItemNorme.Key
                                        AcierNew.Reduc = ItemReduction.Key
                                        AcierNew.lAvailable = lIsGood
                                        MyListing.Add(AcierNew)
                                        If lIsGood Then lGoodFound = True
                                    Next
                                Next
                            Next
                        Next

                End Select

                'Vérifier si le profil est bien utilisable
                With tabMembers(indMemberEnCours).SelectedProfiles(i)

                    ' In BaseIfNoStandardSteel mode, unavailable combinations are skipped only
                    ' when at least one available one exists; if none is available, unavailable
                    ' ones can still match the profile's steel.
                    For k As Integer = 0 To MyListing.Count - 1

                        If OptionsDataBase.ChoiceSteel = EnuChoiceAcier.BaseIfNoStandardSteel Then
                            If MyListing(k).lAvailable Then
                                'nothing
                            ElseIf lGoodFound Then
                                Continue For
                            End If
                        End If
                        ' The listing's Norme is compared with NormeProduit and Reduc with
                        ' Reduction; the field names differ between the two structures.
                        If MyListing(k).Nuance = .AcierNew.Nuance Then
                            If MyListing(k).Qualite = .AcierNew.Qualite Then
                                If MyListing(k).Norme = .AcierNew.NormeProduit Then
                                    If MyListing(k).Reduc = .AcierNew.Reduction Then
                                        lFound = True
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next


                End With

            Else
                'Acier utilisateur : accepté seulement en mode expert
                lFound = InformationMEMBER.lExpertMode

            End If

            'Vérifier la présence du profil, si le type d'acier n'est pas laminé
            If lFound AndAlso tabMembers(indMemberEnCours).SelectedProfiles(i).TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
                ' A compatible profile that is not rolled is kept only when GarledorOuELNEVIK is
                ' ELNEVIK or expert mode is on; rolled profiles skip this check.
                lFound = (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK OrElse InformationMEMBER.lExpertMode)
            End If

            If lFound Then

                'Ajouter le profil à la liste du contrôleur local
                If i = tabMembers(indMemberEnCours).indNDCProfile Then MyindNDCProfile = MySelectedProfiles.Count
                MySelectedProfiles.Add(New cls_Section(tabMembers(indMemberEnCours).SelectedProfiles(i)))

            Else

                With tabMembers(indMemberEnCours).SelectedProfiles(i)

                    If Not .AcierNew.lUser Then

                        'Ajouter de l'étiquette à la liste des profils non compatibles
                        If Etiquette = String.Empty Then
                            ' The first rejected profile starts the text without a leading line
                            ' break; the others are appended on new lines.
                            Etiquette = Etiquette & .Etiquette & " - " & .AcierNew.Nuance & " - " & .AcierNew.Qualite & " - " & .AcierNew.Reduction
                        Else
                            Etiquette = Etiquette & vbNewLine & .Etiquette & " - " & .AcierNew.Nuance & " - " & .AcierNew.Qualite & " - " & .AcierNew.Reduction
                        End If

                    Else

                        'Ajouter de l'étiquette à la liste des profils non compatibles
                        If Etiquette = String.Empty Then
                            ' User steels are listed by their imposed fy in MPa, since they have
                            ' no grade or quality.
                            Etiquette = Etiquette & .Etiquette & " - fy = " & CStr(.AcierNew.FyImpose) & "MPa"
                        Else
                            Etiquette = Etiquette & vbNewLine & .Etiquette & " - fy = " & CStr(.AcierNew.FyImpose) & "MPa"
                        End If

                    End If

                    'Vérifier l'indice du profil NDC
                    If i = tabMembers(indMemberEnCours).indNDCProfile Then MyindNDCProfile = -1

                End With

            End If

        Next

        'Avertir du changement à l'utilisateur
        If MyindNDCProfile > -1 AndAlso MySelectedProfiles.Count <= MyindNDCProfile Then
            ' MyindNDCProfile has been mapped to the kept list and is later used as a row index.
            ' This reset guarantees Rows(Indice) stays in range: an NDC index that lies beyond
            ' the member's list becomes -1.
            MyindNDCProfile = -1
        End If
        If Etiquette <> String.Empty Then
            ' One message lists every rejected profile together, not one message per profile.
            MsgBox(str_NonCompatible & " :" & vbNewLine & Etiquette, MsgBoxStyle.Critical, Text)
        End If

        'Ajouter à la liste des profils du catalogue dimensions les profils du membre sélectionnés
        MyCatalogueDimensions.Clear()
        For Each itemCat In tabMembers(indMemberEnCours).CataloguePRSDimensions
            ' Dictionary.Add throws on a duplicate key. The clear above keeps a second load from
            ' adding keys twice.
            MyCatalogueDimensions.Add(itemCat.Key, New cls_Section(itemCat.Value))
        Next

    End Sub
    ''' <summary>
    ''' This order matters: load the catalogues, set the language, transfer the member data, fill
    ''' the lists, then the grid.
    ''' </summary>
    Private Sub frm_Calculation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' This stays True for the whole Load, while list selections below raise change events. It
        ' must be reset at the end.
        lBuild = True

        'Traitements / Init. Base de données
        If IsProfileI() Then InitialiseCatalogue_AM(FileMEMBER.SectionsNew, MyCatalogueAM)
        ' The catalogues are loaded before TransfertData because its compatibility checks use
        ' their CorIndStd.
        If IsCHS() Then InitialiseCatalogue_CHS(FileMEMBER.CHSections, MyCatalogueCHS)
        If IsSHS() Then InitialiseCatalogue_SHS(FileMEMBER.SHSections, MyCatalogueSHS)
        If IsRHS() Then InitialiseCatalogue_RHS(FileMEMBER.RHSections, MyCatalogueRHS)

        If IsProfileI() Then
            ' Any entry of Langues matches, the first one included. Langue must hold at least two
            ' characters or Substring throws; "fr-FR" gives "FR". The fallbacks are "D" for
            ' German, then "EN", then index 0.
            If MyCatalogueAM.Langues.IndexOf(InformationMEMBER.Langue.Substring(0, 2).ToUpper) >= 0 Then
                ILangueDeliveryAM = MyCatalogueAM.Langues.IndexOf(InformationMEMBER.Langue.Substring(0, 2).ToUpper)
            ElseIf InformationMEMBER.Langue.Substring(0, 2).ToUpper = "DE" AndAlso MyCatalogueAM.Langues.IndexOf("D") >= 0 Then
                ILangueDeliveryAM = MyCatalogueAM.Langues.IndexOf("D")
            ElseIf MyCatalogueAM.Langues.IndexOf("EN") >= 0 Then
                ILangueDeliveryAM = MyCatalogueAM.Langues.IndexOf("EN")
            Else
                ILangueDeliveryAM = 0
            End If
        End If

        'Initialisation
        Call InitialiseDefault()

        'Traitements / langues
        Call GestionLangue()

        'Traitement / Données dans la fiche
        Call TransfertData()

        'Traitements / Fichier d'aide aux calculs A3C
        hlp_Calculation.HelpNamespace = FileMEMBER.Help

        'Traitements / Remplissage des zones de textes pour la saisie des aciers délivrés avec le profil
        If IsProfileI() Then
            ' The lists are filled after TransfertData because the Dimensions lists read the
            ' MyCatalogueDimensions it rebuilds.
            Call Initialise_RolledCatalogue()
            If IsycomprisPRS() Then
                Call Initialise_PRSCatalogue()
                Call Initialise_PRSDimensions()
            End If
        End If
        If IsCHS() Then
            Call Initialise_CHSCatalogue()
            Call Initialise_CHSDimensions()
        End If
        If IsSHS() Then
            Call Initialise_SHSCatalogue()
            Call Initialise_SHSDimensions()
        End If
        If IsRHS() Then
            Call Initialise_RHSCatalogue()
            Call Initialise_RHSDimensions()
        End If

        With lst_TypeOfProfile
            .ClearSelected()
            ' ClearSelected sets the index to -1, so assigning 0 always raises
            ' SelectedIndexChanged, even if 0 was already selected.
            .SelectedIndex = 0
        End With
        Call Initialise_SelectedProfiles()

        'Mise à jour de l'affichage de la fiche
        img_Profile.Invalidate()

        lBuild = False

    End Sub
#End Region

#Region "Gestion de la langue"
    Private Sub MAJ_DBVersions()
        'Affichage en bas à droite de la fiche de la date de la version de la base aciers utilisée

        If IsProfileI() Then
            Select Case lst_TypeOfProfile.SelectedIndex

                Case 0
                    With lbl_VersionSteels
                        .Visible = True
                        ' Indice is padded to two digits, so 3 shows as "03".
                        .Text = "v " & OptionsDataBase.VersionBaseAciers.Year & "_" & Format(OptionsDataBase.VersionBaseAciers.Indice, "00")
                    End With

                Case Else
                    lbl_VersionSteels.Visible = False

            End Select

        Else
            Select Case lst_TypeOfProfile.SelectedIndex

                Case 0, 1
                    With lbl_VersionSteels
                        .Visible = True
                        .Text = "v " & OptionsDataBase.VersionBaseAciersHS.Year & "_" & Format(OptionsDataBase.VersionBaseAciersHS.Indice, "00")
                    End With

                Case Else
                    lbl_VersionSteels.Visible = False

            End Select

        End If

    End Sub
#End Region

#Region "Initialisations affichage/sélection"

    ''' <summary>
    ''' A series is listed only if it holds at least one profile that is soft-compatible, or if soft
    ''' limitation is off.
    ''' </summary>
    Private Sub Initialise_RolledCatalogue()
        'But : Afficher la liste des séries du catalogue sélectionné

        'Déclaration des variables
        Dim lFilled As Boolean

        'Init.
        lst_Rolled_Serie.Items.Clear()

        'Remplissage liste seul si existence
        'de profil de plus limitation softcompatible
        For Each itemSerie In MyCatalogueAM.Series

            'Découverte
            lFilled = False
            With itemSerie.Value
                If .Profiles.Count > 0 Then

                    For Each itemProfile In itemSerie.Value.Profiles
                        If itemProfile.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then
                            lFilled = True
                            Exit For
                        End If
                    Next

                End If
            End With

            If lFilled Then
                lst_Rolled_Serie.Items.Add(itemSerie.Key)
            End If

        Next

        If lst_Rolled_Serie.Items.Count > 0 Then
            lst_Rolled_Serie.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_PRSCatalogue()
        'But : Afficher la liste des séries du catalogue sélectionné

        'Remplissage du groupe
        Me.grp_PRSCatalogue.Left = Me.grp_Rolled.Left
        Me.grp_PRSCatalogue.Top = Me.grp_Rolled.Top

        'Remplissage liste Profils
        Me.lst_PRSCatalogue_Serie.Items.Clear()
        For Each item In CataloguePRS
            Me.lst_PRSCatalogue_Serie.Items.Add(item.Key)
        Next
        If CataloguePRS.Count > 0 Then
            Me.lst_PRSCatalogue_Serie.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_CHSCatalogue()

        'Remplissage du groupe
        Me.grp_CHS.Left = Me.grp_Rolled.Left
        Me.grp_CHS.Top = Me.grp_Rolled.Top

        'Remplissage liste Profils
        Me.lst_CHS_Serie.Items.Clear()
        For Each item In MyCatalogueCHS.Series
            Me.lst_CHS_Serie.Items.Add(item.Key)
        Next
        If MyCatalogueCHS.Series.Count > 0 Then
            Me.lst_CHS_Serie.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_CHSDimensions()

        'Remplissage du groupe
        Me.grp_CHSDimensions.Top = Me.grp_Rolled.Top
        Me.grp_CHSDimensions.Left = Me.grp_Rolled.Left

        'Remplissage liste Profils
        Me.lst_CHSDimensions_Profiles.Items.Clear()
        For Each item In MyCatalogueDimensions
            If item.Value.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions Then
                Me.lst_CHSDimensions_Profiles.Items.Add(item.Key)
            End If
        Next

        ' The first item is selected only when the list has items, since index 0 on an empty
        ' ListBox throws.
        If lst_CHSDimensions_Profiles.Items.Count > 0 Then
            Me.lst_CHSDimensions_Profiles.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_SHSCatalogue()
        'Remplissage du groupe
        Me.grp_SHS.Left = Me.grp_Rolled.Left
        Me.grp_SHS.Top = Me.grp_Rolled.Top

        'Remplissage liste Profils
        Me.lst_SHS_Serie.Items.Clear()
        For Each item In MyCatalogueSHS.Series
            Me.lst_SHS_Serie.Items.Add(item.Key)
        Next

        If MyCatalogueSHS.Series.Count > 0 Then
            Me.lst_SHS_Serie.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_SHSDimensions()
        'Remplissage du groupe
        Me.grp_SHSDimensions.Top = Me.grp_Rolled.Top
        Me.grp_SHSDimensions.Left = Me.grp_Rolled.Left

        'Remplissage liste Profils
        Me.lst_SHSDimensions_Profiles.Items.Clear()
        For Each item In MyCatalogueDimensions
            If item.Value.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions Then
                Me.lst_SHSDimensions_Profiles.Items.Add(item.Key)
            End If
        Next
        If lst_SHSDimensions_Profiles.Items.Count > 0 Then
            Me.lst_SHSDimensions_Profiles.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_RHSCatalogue()
        'Remplissage du groupe
        Me.grp_RHS.Left = Me.grp_Rolled.Left
        Me.grp_RHS.Top = Me.grp_Rolled.Top

        'Remplissage liste Profils
        Me.lst_RHS_Serie.Items.Clear()
        For Each item In MyCatalogueRHS.Series
            Me.lst_RHS_Serie.Items.Add(item.Key)
        Next

        If MyCatalogueRHS.Series.Count > 0 Then
            Me.lst_RHS_Serie.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_RHSDimensions()
        'Remplissage du groupe
        Me.grp_RHSDimensions.Top = Me.grp_Rolled.Top
        Me.grp_RHSDimensions.Left = Me.grp_Rolled.Left

        'Remplissage liste Profils
        Me.lst_RHSDimensions_Profiles.Items.Clear()
        For Each item In MyCatalogueDimensions
            If item.Value.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions Then
                Me.lst_RHSDimensions_Profiles.Items.Add(item.Key)
            End If
        Next
        If lst_RHSDimensions_Profiles.Items.Count > 0 Then
            Me.lst_RHSDimensions_Profiles.SelectedIndex = 0
        End If

    End Sub
    Private Sub Initialise_PRSDimensions()
        'Remplissage du groupe
        Me.grp_PRSDimensions.Top = Me.grp_Rolled.Top
        Me.grp_PRSDimensions.Left = Me.grp_Rolled.Left

        'Remplissage liste Profils
        Me.lst_PRSDimensions_Profiles.Items.Clear()
        For Each item In MyCatalogueDimensions
            If item.Value.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
                Me.lst_PRSDimensions_Profiles.Items.Add(item.Key)
            End If
        Next
        If lst_PRSDimensions_Profiles.Items.Count > 0 Then
            Me.lst_PRSDimensions_Profiles.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' This fills the grid in the same order as MySelectedProfiles, so a row index equals a list
    ''' index.
    ''' </summary>
    Private Sub Initialise_SelectedProfiles()

        'Déclaration des variables
        Dim row As Integer
        Dim i As Integer
        Dim Indice As Integer

        'Init grid
        grid_SelectedProfiles.Rows.Clear()

        'Activation validation
        If MySelectedProfiles.Count > 0 Then
            ' Verification needs at least one profile.
            btn_Verify.Enabled = True
        Else
            btn_Verify.Enabled = False
        End If

        'Remplissage ligne par ligne
        For i = 0 To MySelectedProfiles.Count - 1

            grid_SelectedProfiles.Rows.Add()
            ' The new row is always the last one after Add.
            row = Me.grid_SelectedProfiles.Rows.Count - 1
            grid_SelectedProfiles.Rows(row).Height = ROWHEIGHT

            Me.grid_SelectedProfiles.Item(0, row).Value = MySelectedProfiles(i).Etiquette
            If MySelectedProfiles.Item(i).AcierNew.lUser Then
                Me.grid_SelectedProfiles.Item(1, row).Value = "fy = " & CStr(MySelectedProfiles.Item(i).AcierNew.FyImpose) & " MPa"
            Else
                Me.grid_SelectedProfiles.Item(1, row).Value = MySelectedProfiles.Item(i).AcierNew.Nuance _
                                                            & " - " & MySelectedProfiles.Item(i).AcierNew.Qualite _
                                                            & " - " & MySelectedProfiles.Item(i).AcierNew.Reduction
            End If
            ' The weight is Area times RHOACIER, stored as a number rather than text.
            Me.grid_SelectedProfiles.Item(2, row).Value = CDbl(GetStringInUnit(MySelectedProfiles.Item(i).Area * RHOACIER, Enum_TypeOfVariable.None, False))
            If MySelectedProfiles.Item(i).VerifiedState = Enum_VerifiedState.NoVerified Then
                ' Not-verified states are shown in blue and satisfied states in red; any other
                ' state keeps the default colour.
                Me.grid_SelectedProfiles.Item(3, row).Style.ForeColor = Color.Blue
            ElseIf MySelectedProfiles.Item(i).VerifiedState = Enum_VerifiedState.Satisfied Then
                Me.grid_SelectedProfiles.Item(3, row).Style.ForeColor = Color.Red
            End If
            ' The state's enum value indexes VerifiedState, so the array needs one entry for each
            ' state value.
            Me.grid_SelectedProfiles.Item(3, row).Value = VerifiedState(MySelectedProfiles.Item(i).VerifiedState)
            ' This hidden key holds the position in MySelectedProfiles, which maps the row back to
            ' its profile.
            Me.grid_SelectedProfiles.Item(4, row).Value = i

        Next
        Call Update_Size_grid_SelectedProfiles()

        'Sélectionner la ligne correspondante du profil NDC
        If MySelectedProfiles.Count > 0 Then
            ' This is safe as a row index because rows follow list order and the index was bounded
            ' after the transfer.
            Indice = MyindNDCProfile
            Me.grid_SelectedProfiles.ClearSelection()
            If Indice > -1 Then
                Me.grid_SelectedProfiles.Rows(Indice).Selected = True
            End If
        End If

        'Statut
        Me.btn_Remove.Enabled = (Me.grid_SelectedProfiles.SelectedRows.Count > 0)
        ' Remove and the calculation sheet need a selected row; RemoveAll only needs rows.
        Me.btn_CalculationSheet.Enabled = (Me.grid_SelectedProfiles.SelectedRows.Count > 0)
        Me.btn_RemoveAll.Enabled = (Me.grid_SelectedProfiles.RowCount > 0)

    End Sub

#End Region

End Class
