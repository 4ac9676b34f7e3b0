' Builds the member's calculation sheet and shows it in a dialog. CreateCalculationSheet runs one
' routine per chapter in a fixed order: cover page, general parameters, position, section, load
' cases, gamma coefficients, combinations, internal forces, deflections and the resistance checks.
' Each routine reads its labels from a block of the language NDC file into a dictionary keyed by
' upper-case tags, then writes through AddTitre, AddLigneNDC and SauteLigne. While the chapters
' are written, the global unit indices are switched to m and kN and the self-weight is added to
' the first load case; both are undone at the end. MyNote must exist before CreateCalculationSheet
' runs.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Module Mod_CalculationSheet

    Public nbLignes As Double = 0.0#
    Public Const MAXLIGNEPPAG As Integer = 54
    Public Const HLIGNE As Single = 1.4
    ''' <summary>
    ''' Height-to-width ratio of an A4 sheet (297 mm by 210 mm), about 1.414.
    ''' </summary>
    Private Const RAPPORTA4 As Double = 297.0# / 210.0#

    ''' <summary>
    ''' InitialiseBlocNDC fills and clears this field; the other routines here declare a local Bloc
    ''' that shadows it.
    ''' </summary>
    Private Bloc As New Dictionary(Of String, String)

    ''' <summary>
    ''' Creates a fresh sheet, fills it, then shows the form modally; the form and MyNote are
    ''' disposed once the dialog closes, so each call builds a new sheet.
    ''' </summary>
    Public Sub CreateAndShowCalculationSheet(ByVal MyMember As cls_Member)

        'Mise en place de la page
        MyNote = New cls_CalculationSheet("Arial", CSng(1.5), 3, 3)

        'Initialisation de la note à produire
        CreateCalculationSheet(MyMember, True)

        'On crée la note de calcul
        frm_CalculationSheet.ShowDialog()
        frm_CalculationSheet.Dispose()

        MyNote.Dispose()

    End Sub

    ''' <summary>
    ''' The order matters: the units are switched before any value is printed, and the self-weight
    ''' is added before the combinations and checks that use LoadCases(0), then removed afterwards
    ''' so the member's load data comes back unchanged.
    ''' </summary>
    Public Sub CreateCalculationSheet(ByVal MyMember As cls_Member, ByVal IsCreated As Boolean)

        'efface l'historique de la note de calcul
        MyNote.Clear()
        ' InitialiseBlocNDC resets nbFigures again and also resets nbTableaux.
        nbFigures = 0
        MyNote.InitialisationTitres()

        'Initialisation du fichier contenant les commentaires de la note de calcul
        InitialiseBlocNDC()

        'Edition de la page de garde
        MyNote.EntetePrincipal = MyMember.Company
        ' The separator is added only when both parts are non-blank: Company "A" with UserName "B"
        ' gives "A - B", while a blank UserName gives just "A".
        If MyMember.Company.Trim <> "" And MyMember.UserName.Trim <> "" Then MyNote.EntetePrincipal &= " - "
        MyNote.EntetePrincipal &= MyMember.UserName
        MyNote.EnteteSecond = MyMember.JobTitle
        If MyMember.JobTitle.Trim <> "" And MyMember.Reference.Trim <> "" Then MyNote.EnteteSecond &= " - "
        MyNote.EnteteSecond &= MyMember.Reference
        EditionPageDeGarde(MyMember)

        'Sauvegarde des unités
        OldindLengthUnit = indLengthUnit
        ' The user's unit choices are kept here and put back at the end of this routine.
        OldindForceUnit = indForceUnit
        OldindDimensionUnit = indDimensionUnit

        'Passage en m et kN
        indLengthUnit = 0
        ' Length and force go to index 0 and dimensions to index 1; the chapters print fixed unit
        ' labels such as " m" after GetStringInUnit, so they depend on this switch.
        indForceUnit = 0
        indDimensionUnit = 1

        'Edition des paramètres généraux de la barre
        EditionParametres(MyMember)

        'Edition des positions du profilé dans le système mixte
        EditionPosition(MyMember)

        'Edition de la section
        If MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.indNDCProfile > -1 Then
            ' The section and lateral restraints are printed only for a steel member with a chosen
            ' profile (indNDCProfile > -1); encased members print their composite section instead.
            EditionCrossSection(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile))

            'Edition des raidisseurs latéraux
            EditionLateralRestraints(MyMember)
        ElseIf MyMember.ElementType = Enum_ElementTypes.FullyEncased OrElse
                MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
            EditionCompositeSection(MyMember)
            EditionFluage(MyMember.CompositeSection)
        End If

        'Edition des cas de charges
        EditionLoadCases(MyMember)

        'Intégration du poids propre dans les chargements
        Dim Poids As Double = 0.0#
        ' Poids stays 0 for a steel member with no chosen profile. For steel, Area × RHOACIER is
        ' the mass per metre (printed as kg/m in EditionCrossSection); × GRAVITY / 1000 turns it
        ' into kN/m, e.g. 50 kg/m with GRAVITY 9.81 gives 0.49. For encased members,
        ' CompositeSection.density is used as it stands.
        Select Case MyMember.ElementType
            Case Enum_ElementTypes.Steel
                If MyMember.indNDCProfile > -1 Then
                    Poids = MyMember.SelectedProfiles(MyMember.indNDCProfile).Area * RHOACIER * GRAVITY / 1000.0#
                End If
            Case Enum_ElementTypes.PartiallyEncased,
                    Enum_ElementTypes.FullyEncased
                Poids = MyMember.CompositeSection.density
        End Select
        ' A horizontal member gets a uniform load of Poids from 0 to Length appended to
        ' LoadCases(0); any other orientation gets Poids × Length added to the axial force.
        If MyMember.WeightIsTakenIntoAccount Then
            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                MyMember.LoadCases(0).DistributedLoads.Add(New cls_DistributedLoads(0.0#, Poids, MyMember.Length, Poids))
            Else
                MyMember.LoadCases(0).AxialForce += Poids * MyMember.Length
            End If
        End If

        'Edition des coefficents gamma
        EditionCoefficientsGamma(MyMember)

        ' Fire combinations count only when the fire calculation is on. With ELU 0, ELS 0 and ELF
        ' 2, the chapter is printed if fire is on and skipped if it is off.
        If (MyMember.Fire.lCalculation AndAlso
            MyMember.CombinaisonsELU.Count + MyMember.CombinaisonsELS.Count + MyMember.CombinaisonsELF.Count > 0) OrElse
           (Not MyMember.Fire.lCalculation AndAlso
            MyMember.CombinaisonsELU.Count + MyMember.CombinaisonsELS.Count > 0) Then

            'Edition des combinaisons à l'ELU à vérifier
            EditionCombination(MyMember)

            'Combinaisons de charges ELS
            LoadsCombinationELs(MyMember)

            'Edition des sollicitations de calcul des efforts internes
            If MyMember.CombinaisonsELU.Count > 0 Then EditionInternalForces(MyMember)

        End If

        'Edition des flèches
        If MyMember.indNDCProfile > -1 And MyMember.ECFactors.DeflectionsCheck Then EditionDeflections(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile))

        'Vérification de la résistance de la barre
        Select Case MyMember.ElementType
            Case Enum_ElementTypes.Steel
                ' No check is printed for a profile whose VerifiedState is NoVerified.
                If MyMember.indNDCProfile > -1 AndAlso MyMember.SelectedProfiles(MyMember.indNDCProfile).VerifiedState <> Enum_VerifiedState.NoVerified Then

                    Dim ULSIsSatisfied As Boolean

                    'Section dissymétrique monosymétrique ou symétrique
                    'Vérification de la résistance à l'ELU
                    If MyMember.CombinaisonsELU.Count > 0 Then
                        ' The summary is always written first; a second, detailed pass follows
                        ' only when NiveauNDC is 1, 2 or 3.
                        ULSChecking_Steel(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), ULSIsSatisfied, Enum_NiveauDetailNDC.Synthese)
                        If InformationMEMBER.NiveauNDC >= 1 And InformationMEMBER.NiveauNDC <= 3 Then ULSChecking_Steel(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), ULSIsSatisfied, InformationMEMBER.NiveauNDC)
                    End If

                    'Vérification de la résistance à l'ELS
                    If MyMember.CombinaisonsELS.Count > 0 Then
                        SLSChecking(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), IsSatisfied, InformationMEMBER.NiveauNDC)
                    End If

                    'Vérification de la résistance en cas d'incendie
                    If MyMember.Fire.lCalculation And MyMember.CombinaisonsELF.Count > 0 Then FLS_options(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), MyMember.Fire, MyMember.Fire.Material, IsSatisfied, InformationMEMBER.NiveauNDC, 0)

                End If

            Case Enum_ElementTypes.PartiallyEncased,
                    Enum_ElementTypes.FullyEncased
                ' Encased members are checked only when CompositeSection.lCalculated is set.
                If MyMember.CompositeSection.lCalculated Then
                    Dim Flag As Boolean
                    ' Fctrs starts True, so with no ULS combinations the fire check below still
                    ' runs; otherwise the value it holds after the ULS calls decides it.
                    Dim Fctrs As Boolean = True, LimBC As Boolean = False, ELSFct As Boolean = True,
                        YConc As Boolean = False, YSteel As Boolean = False, YRebar As Boolean = False, EpsilonA As Boolean = False, EpsilonB As Boolean = False
                    If MyMember.CombinaisonsELU.Count > 0 Then

                        ' The same arrays and flags are passed to the summary call and to the
                        ' detailed call.
                        Dim TabX() As Double = Nothing, TabY() As Double = Nothing, TabI() As Integer = Nothing, TabS() As Short = Nothing

                        'Section composite mixte, vérification de la résistance à l'ELU
                        ULSChecking_CompositeSection(MyMember, Enum_NiveauDetailNDC.Synthese, TabX, TabI, TabY, TabS, Flag, Fctrs, LimBC, YSteel, YRebar, EpsilonA, EpsilonB, ELSFct, YConc)
                        If InformationMEMBER.NiveauNDC >= 1 AndAlso InformationMEMBER.NiveauNDC <= 3 Then ULSChecking_CompositeSection(MyMember, InformationMEMBER.NiveauNDC, TabX, TabI, TabY, TabS, Flag, Fctrs, LimBC, YSteel, YRebar, EpsilonA, EpsilonB, ELSFct, YConc)

                    End If

                    'Vérification de la résistance en cas d'incendie
                    If MyMember.Fire.lCalculation Then
                        If Fctrs Then FLS_options(MyMember, MyMember.CompositeSection.Section, MyMember.Fire,
                                                  MyMember.Fire.Material, IsSatisfied, InformationMEMBER.NiveauNDC, 0)
                    End If

                End If
        End Select

        'Retrait du poids propre de la barre dans les cas de charges
        If MyMember.WeightIsTakenIntoAccount Then
            ' This undoes the earlier step: the horizontal case removes the last distributed load,
            ' which is the self-weight only if nothing in between appended to that list.
            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                MyMember.LoadCases(0).DistributedLoads.RemoveAt(MyMember.LoadCases(0).DistributedLoads.Count - 1)
            Else
                MyMember.LoadCases(0).AxialForce -= Poids * MyMember.Length
            End If
        End If

        'Remise en forme des unités initiales dans tout le programme
        indLengthUnit = OldindLengthUnit
        ' Restores the units saved at the start for the rest of the program.
        indDimensionUnit = OldindDimensionUnit
        indForceUnit = OldindForceUnit

    End Sub

    ''' <summary>
    ''' Fills Mots(0..2) with the generic words Figure, Table and Next, then replaces them with the
    ''' translations from the #NDCCALCULATIONSHEET block.
    ''' </summary>
    Private Sub InitialiseBlocNDC()

        'Création du dictionnaire des termes génériques
        'et mise en place dans un tableau
        Dim nb As Integer = -1

        nb += 1
        ' ReDim without Preserve discards any earlier Mots; the next ReDim Preserve calls grow it
        ' one slot at a time.
        ReDim Mots(nb)
        Mots(nb) = "Figure"
        nb += 1
        ReDim Preserve Mots(nb)
        Mots(nb) = "Table"
        nb += 1
        ReDim Preserve Mots(nb)
        Mots(nb) = "Next"

        'Création des blocs à partir du fichier "strucal.xx.ndc"
        Dim MyFileBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCCALCULATIONSHEET")
        MyFileBloc.CreationBloc(Bloc)
        GetLanguageNDCFileName()

        ' Item throws KeyNotFoundException when a key is missing; the exception is caught, so any
        ' word not yet replaced keeps its English default. Bloc is cleared in every case so the
        ' next call starts empty.
        Try
            'Mise en place des composantes du bloc
            Mots(0) = Bloc.Item("FIGURE")
            Mots(1) = Bloc.Item("TABLE")
            Mots(2) = Bloc.Item("NEXT")
        Catch ex As Exception
        Finally
            'On supprime le bloc "#NDCCALCULATIONSHEET" dans le dictionnaire
            Bloc.Clear()
        End Try

        nbFigures = 0
        nbTableaux = 0

    End Sub

    ''' <summary>
    ''' Opens the cover page with a page break, writes the upper-cased TITLE label as a level-0
    ''' title and the job title as level 1. A missing TITLE key throws here, since nothing catches
    ''' it.
    ''' </summary>
    Private Sub EditionPageDeGarde(ByVal MyMember As cls_Member)

        'Initialisation du bloc
        Dim Bloc As New Dictionary(Of String, String)
        Dim MyFileBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCCALCULATIONSHEET")

        'Création des blocs à partir du fichier "strucal.xx.ndc"
        MyFileBloc.CreationBloc(Bloc)

        'Edition de la page de garde
        SautePage()
        AddTitreDoc(0, Bloc.Item("TITLE").ToUpper)
        AddTitreDoc(1, MyMember.JobTitle)

    End Sub

    ''' <summary>
    ''' Writes the "Parameters" chapter from the #NDCGENERAL block. Orientation and bending axis are
    ''' printed only for steel members.
    ''' </summary>
    Private Sub EditionParametres(ByVal MyMember As cls_Member)

        Dim Bloc As New Dictionary(Of String, String)
        Dim MyFileBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCGENERAL")
        MyFileBloc.CreationBloc(Bloc)

        SautePage()
        AddTitre(1, Bloc.Item("PARAMETERS"))
        AddTitre(2, Bloc.Item("GENERAL"))
        ' An element type other than these three prints no type line.
        Select Case MyMember.ElementType
            Case Enum_ElementTypes.Steel
                AddLigneNDC(TABW2 & Bloc.Item("TYPE") & " :" & TAB01 & Bloc.Item("STEEL"))
            Case Enum_ElementTypes.PartiallyEncased
                AddLigneNDC(TABW2 & Bloc.Item("TYPE") & " :" & TAB01 & Bloc.Item("PARTIALLY"))
            Case Enum_ElementTypes.FullyEncased
                AddLigneNDC(TABW2 & Bloc.Item("TYPE") & " :" & TAB01 & Bloc.Item("FULLY"))
        End Select
        SauteLigne()
        ' The value comes from GetStringInUnit under the length unit set by
        ' CreateCalculationSheet; the " m" suffix is fixed text.
        AddLigneNDC(TABW2 & Bloc.Item("LENGTH") & " :" & TAB01 & "L = " &
                    GetStringInUnit(MyMember.Length, Enum_TypeOfVariable.Length, False) & " m")

        SauteLigne()
        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            If MyMember.Orientation = Enum_Orientation.Vertical Then
                AddLigneNDC(TABW2 & Bloc.Item("ORIENTATION") & " :" & TAB01 & Bloc.Item("VERTICAL"))
            Else
                AddLigneNDC(TABW2 & Bloc.Item("ORIENTATION") & " :" & TAB01 & Bloc.Item("HORIZONTAL"))
            End If
            SauteLigne()
        End If
        ' Any support type other than SimplySupported is printed with the cantilever label.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            AddLigneNDC(TABW2 & Bloc.Item("SUPPORT") & " :" & TAB01 & Bloc.Item("SIMPLY"))
        Else
            AddLigneNDC(TABW2 & Bloc.Item("SUPPORT") & " :" & TAB01 & Bloc.Item("CANTILEVER"))
        End If
        SauteLigne()
        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            ' Any axis other than yy is printed as z-z.
            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                AddLigneNDC(TABW2 & Bloc.Item("BENDING") & " :" & TAB01 & "y-y")
            Else
                AddLigneNDC(TABW2 & Bloc.Item("BENDING") & " :" & TAB01 & "z-z")
            End If
        End If

        'Libère toutes les variables
        Bloc.Clear()

    End Sub

    ''' <summary>
    ''' Prints the left and right spacings D1 and D2. In the AddLigneNDC markup, \Tnn tabs to a
    ''' column and \- or \+ opens lowered or raised text, closed by \= (as in cm\+2\= for cm²).
    ''' </summary>
    Private Sub EditionPosition(ByVal MyMember As cls_Member)

        Dim Bloc As New Dictionary(Of String, String)
        Dim MyFileBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCPOSITION")
        MyFileBloc.CreationBloc(Bloc)

        AddTitre(2, Bloc.Item("POSITION"))
        AddLigneNDC(TABW2 & Bloc.Item("INTERMEDIATE") & ".")
        SauteLigne()
        AddLigneNDC(TABW2 & Bloc.Item("SPACING") & " :")
        AddLigneNDC(TABW3 & "- " & Bloc.Item("SPACINGLEFT") & " :" & TAB01 & "D\-1\= = " &
            GetStringInUnit(MyMember.LeftWidth, Enum_TypeOfVariable.Length, False) & " m")
        AddLigneNDC(TABW3 & "- " & Bloc.Item("SPACINGRIGHT") & " :" & TAB01 & "D\-2\= = " &
            GetStringInUnit(MyMember.RightWidth, Enum_TypeOfVariable.Length, False) & " m")

        'Libère toutes les variables
        Bloc.Clear()

    End Sub

    Private Sub EditionCrossSection(ByVal MyMember As cls_Member, ByVal MySection As cls_Section)

        Dim Bloc As New Dictionary(Of String, String)
        Dim MyFileBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCSECTION")
        MyFileBloc.CreationBloc(Bloc)

        AddTitre(2, Bloc.Item("SECTION"))
        ' HISTAR profiles get that mark after the steel grade from ListeNuance.
        If MySection.IsHiStar Then
            AddLigneNDC(TABW2 & Bloc.Item("PROFILE") & " :\T25" & MySection.Etiquette & " - " & ListeNuance(MySection.indNuance) & " HISTAR©")
        Else
            AddLigneNDC(TABW2 & Bloc.Item("PROFILE") & " :\T25" & MySection.Etiquette & " - " & ListeNuance(MySection.indNuance))
        End If
        SauteLigne()
        ' Inserts the picture named "SECTION" at 33 by 25, captioned with the SECTION label.
        AddImageNdC("SECTION", 33.0#, 25.0#, True, Bloc.Item("SECTION"), "")
        AddLigneNDC(TABW2 & Bloc.Item("PROPERTIES") & " :")

        ' The properties are printed with fixed cm labels, so the dimension unit is forced to 1
        ' and restored after the mechanical properties.
        Dim SavedDimensionUnit = indDimensionUnit
        indDimensionUnit = 1

        'Edition des caractéristiques de la section
        AddLigneNDC("\T20 A\T25 = " & GetStringInUnit(MySection.Area, Enum_TypeOfVariable.Surface, False) & " cm\+2\=" &
                    "\T60 m\T65 = " & Format(RHOACIER * MySection.Area, "0.000") & " kg/m")
        ' Av,z depends on the Eta factor from ECFactors, so a change there changes the printed
        ' value.
        AddLigneNDC("\T20 A\-v,y\=\T25 = " & GetStringInUnit(MySection.Avy, Enum_TypeOfVariable.Surface, False) & " cm\+2\=" &
                    "\T60 A\-v,z\=\T65 = " & GetStringInUnit(MySection.Avz(MyMember.ECFactors.Eta), Enum_TypeOfVariable.Surface, False) & " cm\+2\=")
        AddLigneNDC("\T20 I\-y\=\T25 = " & GetStringInUnit(MySection.Iyy, Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=" &
                    "\T60 I\-z\=\T65 = " & GetStringInUnit(MySection.Izz, Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=")
        AddLigneNDC("\T20 W\-el,y\=\T25 = " & GetStringInUnit(MySection.Wely, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=" &
                    "\T60 W\-el,z\=\T65 = " & GetStringInUnit(MySection.Welz, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
        AddLigneNDC("\T20 W\-pl,y\=\T25 = " & GetStringInUnit(MySection.Wply, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=" &
                    "\T60 W\-pl,z\=\T65 = " & GetStringInUnit(MySection.Wplz, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
        AddLigneNDC("\T20 I\-t\=\T25 = " & GetStringInUnit(MySection.It, Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=")
        AddLigneNDC("\T20 I\-w\=\T25 = " & GetStringInUnit(MySection.Iw, Enum_TypeOfVariable.InertiaCM6, False) & " cm\+6\=")
        SauteLigne()
        AddLigneNDC(TABW2 & Bloc.Item("MECHANICAL") & " :")
        ' E is printed as 210000 MPa; GSHEAR is divided by 1000 to print MPa, so it is held in
        ' kN/m².
        AddLigneNDC("\T20 E\T25 = " & Format(210000.0#, "0") & " MPa\T60 G\T25 = " & Format(GSHEAR / 1000, "0") & " MPa")
        ' LimiteFy receives the steel standard and the larger of flange and web thickness, so fy
        ' is the value for the thicker plate; it is divided by 1000 like G to print MPa.
        AddLigneNDC("\T20  \Sr\s\T25 = " & Format(RHOACIER, "0") & " kg/m\+3\=\T60 f\-y\=\T25 = " &
                    Format(MySection.LimiteFy(MyMember.ECFactors.SteelStandard, Max(MySection.Tf, MySection.Tw)) / 1000, "0") & " MPa")
        SauteLigne()

        indDimensionUnit = SavedDimensionUnit

    End Sub

End Module
