#Region "Imports"

Imports System.Drawing.Printing
Imports System.Drawing
Imports Quavovik.Analysis2d
Imports PriroNor.LTBeamN
Imports System.Collections.Generic

#End Region ' Imports

Partial Friend Module Mod_CalculationSheet

#Region "Common variables"

    Public nbLignes As Double

    ''' <summary>
    ''' Reset to zero both when a sheet build starts and in InitialiseBlocNDC, so figure numbering
    ''' starts again for every sheet.
    ''' </summary>
    Private nbFigures As Integer
    Public Const MAXLIGNEPPAG As Integer = 52
    Private Const TABW2 As String = "\TW2"
    Private Const TABW3 As String = "\TW3"
    Private Const TAB01 As String = "\T40"
    Private Const TAB02 As String = "\T55"
    Private Const TAB03 As String = "\T45"
    Private Const BSL As String = "\"

    Public Const RAPPORTA4 As Single = 1.4142857F

    Private IsSatisfied As Boolean

    ''' <summary>
    ''' Filled from the language file by InitialiseBlocNDC and emptied in that method's Finally
    ''' block, so it holds no entries between builds; the section methods read their own local
    ''' dictionaries instead.
    ''' </summary>
    Private Bloc As New Dictionary(Of String, String)

    ''' <summary>
    ''' These keep the user's unit indices while the sheet is written with fixed indices;
    ''' CreateCalculationSheet puts them back after all sections have been edited.
    ''' </summary>
    Private OldindDimensionUnit As Int16
    Private OldindLengthUnit As Int16
    Private OldindForceUnit As Int16

    ''' <summary>
    ''' Localized words used across the sheet: 0 figure, 1 table, 2 next, 3 the chapter title
    ''' written before the first parameter section, 4 the contents heading. English defaults are set
    ''' first and then replaced from the language file.
    ''' </summary>
    Private Mots() As String
    ''' <summary>
    ''' Reset in InitialiseBlocNDC together with nbFigures.
    ''' </summary>
    Private nbTableaux As Integer
    ''' <summary>
    ''' CreateCalculationSheet calls Clear on this list, so it must already exist before any sheet
    ''' is built.
    ''' </summary>
    Public LinesA3CR As New List(Of String)

#End Region ' Common variables

#Region "Common Functions for calculation sheet"

    ' Calculation sheet - 01
    Public Sub CreateAndShowCalculationSheet(ByVal MyMember As cls_Member)

        ' A new sheet object is made on every call. The document is filled and the PDF export
        ' check runs before the modal form opens. MyNote is disposed only after the form has
        ' closed and been disposed.
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        CreateCalculationSheet(MyMember, True)
        VerificationExportPDF()

        frm_CalculationSheet.ShowDialog()
        frm_CalculationSheet.Dispose()
        MyNote.Dispose()

    End Sub

    ' Calculation sheet - 02.1 Document creation
    Public Sub CreateCalculationSheet(ByVal MyMember As cls_Member, ByVal IsCreated As Boolean)


        ' Empties the document and the figure count so that a second build on the same MyNote does
        ' not add to the first one.
        MyNote.Clear()
        nbFigures = 0

        ' Common titles initialization
        MyNote.InitialisationTitres()
 
        LinesA3CR.Clear()

        ' English bloc- Bloc creation
        InitialiseBlocNDC()

        ' status bar note determinition
        MyNote.EntetePrincipal = MyMember.Company
        ' The separator is added only when both parts are non-empty after trimming, e.g. Company
        ' "X" and UserName "  " give just "X". The untrimmed test runs first, and in VB a Nothing
        ' string equals "", so Trim is never reached for a Nothing value.
        If (MyMember.Company <> "" And MyMember.UserName <> "") AndAlso (MyMember.Company.Trim <> "" And MyMember.UserName.Trim <> "") Then
            MyNote.EntetePrincipal &= " - "
        End If
        MyNote.EntetePrincipal &= MyMember.UserName

        ' Same rule for the second header: the job title and the reference are joined by " - "
        ' only when both have text.
        MyNote.EnteteSecond = MyMember.JobTitle
        If (MyMember.JobTitle <> "" And MyMember.Reference <> "") AndAlso (MyMember.JobTitle.Trim <> "" And MyMember.Reference.Trim <> "") Then
            MyNote.EnteteSecond &= " - "
        End If
        MyNote.EnteteSecond &= MyMember.Reference

        ' Cover page creation
        EditionPageDeGarde(MyMember)

        ' At Synthese level the cover page is not followed by a page break, and the parameter,
        ' position, section and load chapters below are skipped too.
        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
            ' Next Page
            SautePage()
        End If

        ' The current unit indices are saved, then fixed indices (0, 0, 1) are used for the whole
        ' report, so the printed values do not depend on the user's display settings.
        OldindLengthUnit = indLengthUnit
        OldindForceUnit = indForceUnit
        Dim UserDimensionUnit As Int16 = indDimensionUnit
        indLengthUnit = 0
        indForceUnit = 0
        indDimensionUnit = 1

        ' Parameters, position, cross section, lateral restraint
        Dim MustCreateAChapter As Boolean = True

        'calcul du poids propre
        Dim sectionArea As Double = 0
        ' Each section below prints at every detail level except Perso, where its own NDCperso
        ' flag must be set. Whichever section prints first opens a new page and writes the Mots(3)
        ' chapter title once. MustCreateAChapter then stays False, so later sections go on under
        ' the same title.
        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
            ' General parameters
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_General Then
                If MustCreateAChapter = True Then
                    SautePage()
                    MustCreateAChapter = False
                    AddTitre(1, Mots(3))
                End If

                EditionParametres(MyMember)
            End If

            ' Position
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_Position Then
                If MustCreateAChapter = True Then
                    SautePage()
                    MustCreateAChapter = False
                    AddTitre(1, Mots(3))
                End If

                EditionPosition(MyMember)
            End If

            ' Cross section
            If MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.indNDCProfile > -1 Then
                ' Cross-section and lateral restraints are written only for steel members that
                ' have a selected profile (indNDCProfile > -1). That index also picks the profile
                ' from SelectedProfiles.
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_Section Then
                    If MustCreateAChapter = True Then
                        SautePage()
                        MustCreateAChapter = False
                        AddTitre(1, Mots(3))
                    End If

                    EditionCrossSection(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile))
                End If

                ' Lateral Restraints
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_Restraints Then
                    If MustCreateAChapter = True Then
                        SautePage()
                        MustCreateAChapter = False
                        AddTitre(1, Mots(3))
                    End If

                    EditionLateralRestraints(MyMember)
                End If
            ElseIf MyMember.ElementType <> Enum_ElementTypes.Steel Then
                ' Every non-steel element type goes here. It writes the composite section and then
                ' EditionFluage for the same CompositeSection, both controlled by the
                ' lParam_Section flag.
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_Section Then
                    If MustCreateAChapter = True Then
                        SautePage()
                        MustCreateAChapter = False
                        AddTitre(1, Mots(3))
                    End If

                    EditionCompositeSection(MyMember)
                    EditionFluage(MyMember.CompositeSection)
                End If
            End If

            ' Loads
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_LoadCases Then
                If MustCreateAChapter = True Then
                    SautePage()
                    MustCreateAChapter = False
                    AddTitre(1, Mots(3))
                End If

                EditionLoadCases(MyMember)
            End If

        End If

        ' calcul du poids propre
        Select Case MyMember.ElementType
            ' Self-weight per unit length. For steel it is profile Area × RHOACIER × GRAVITY /
            ' 1000, and it stays 0 when no profile is selected. For composite types it comes from
            ' CompositeSection.density().
            Case Enum_ElementTypes.Steel
                If MyMember.indNDCProfile > -1 Then
                    sectionArea = MyMember.SelectedProfiles(MyMember.indNDCProfile).Area * RHOACIER * GRAVITY / 1000
                End If
            Case Else
                sectionArea = MyMember.CompositeSection.density()
        End Select

        ' The self-weight is added to load case 0 only for the time of the checks below. A
        ' horizontal member gets a uniform distributed load from 0 to Length at the centroid. A
        ' vertical one gets its AxialForce raised by weight × Length, e.g. 0.5 × 6 = 3. The same
        ' change is undone after the checks.
        If MyMember.WeightIsTakenIntoAccount = True Then
            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                MyMember.LoadCases(0).DistributedLoads.Add(New cls_DistributedLoads(0.0#, sectionArea, MyMember.Length, sectionArea, enu_LoadApplicationPoint.CentreG))
            Else
                MyMember.LoadCases(0).AxialForce += sectionArea * MyMember.Length
            End If
        End If

        ' Safety factors
        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
            ' Safety factors are skipped at Synthese level, and at Perso level they need
            ' lParam_Options. They can still be the first section that opens the parameter
            ' chapter.
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lParam_Options Then
                If MustCreateAChapter = True Then
                    SautePage()
                    MustCreateAChapter = False
                    AddTitre(1, Mots(3))
                End If

                EditionCoefficientsGamma(MyMember)
            End If
        End If

        ' Combinations
        If (MyMember.Fire.lCalculation AndAlso (MyMember.CombinaisonsELU.Count + MyMember.CombinaisonsELS.Count + MyMember.CombinaisonsELF.Count > 0)) _
       OrElse (Not MyMember.Fire.lCalculation AndAlso (MyMember.CombinaisonsELU.Count + MyMember.CombinaisonsELS.Count > 0)) Then
            ' This block is entered only when there are combinations to use. Fire combinations are
            ' counted only when the fire calculation is on, so ELF combinations alone do not count
            ' without it.
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                ' At Perso level the chapter is written if any flag applies. The SLS combination
                ' flag counts only for steel members, and the fire flag only when the fire
                ' calculation is on.
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lParam_Combinations_ULS OrElse (MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.NDCperso.lParam_Combinations_SLS)) OrElse (MyMember.Fire.lCalculation AndAlso MyMember.NDCperso.lParam_Combinations_FIRE) Then
                    If MustCreateAChapter = True Then
                        SautePage()
                        MustCreateAChapter = False
                        AddTitre(1, Mots(3))
                    End If

                    EditionCombination(MyMember)
                End If
            End If

            ' Called at every detail level, Synthese included, before the internal-force output
            ' and the checks further down.
            LoadsCombinationEL(MyMember)

            ' Internal forces ULS
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lForces_ULS Then
                    If MyMember.CombinaisonsELU.Count > 0 Then
                        ' Internal forces are written only when at least one ULS combination
                        ' exists, even if the Perso flag asks for them.
                        EditionInternalForces(MyMember)
                    End If
                End If

                ' Internal forces FIRE
                If MyMember.Fire.lCalculation Then
                    If MyMember.CombinaisonsELF.Count > 0 Then
                        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lForces_FIRE Then
                            FireEditionInternalForces(MyMember)
                        End If
                    End If
                End If
            End If
        End If

        ' Deflection 
        If MyMember.indNDCProfile > -1 Then
            ' Deflections need a selected profile and the DeflectionsCheck option. The profile at
            ' indNDCProfile is passed to the output.
            If MyMember.ECFactors.DeflectionsCheck Then
                If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                    If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lDisplacements Then
                        EditionDeflections(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile))
                    End If
                End If
            End If
        End If

        Dim bSteelULS As Boolean
        Dim bFLS As Boolean
        Select Case MyMember.ElementType

            Case Enum_ElementTypes.Steel

                If MyMember.indNDCProfile > -1 Then
                    ' Steel checks are skipped when the selected profile's VerifiedState is
                    ' NoVerified, whatever the detail level.
                    If MyMember.SelectedProfiles(MyMember.indNDCProfile).VerifiedState <> Enum_VerifiedState.NoVerified Then
                        ' ULS checking
                        If MyMember.CombinaisonsELU.Count > 0 Then
                            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lULS Then
                                ULSChecking_Steel(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), bSteelULS, InformationMEMBER.NiveauNDC, False)
                            End If
                        End If

                        ' SLS checking
                        If MyMember.CombinaisonsELS.Count > 0 Then
                            ' The SLS check runs whenever SLS combinations exist, with no Perso
                            ' flag test here, and its result goes into the module field
                            ' IsSatisfied. The detail level is passed on to the check.
                            SLSChecking(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), IsSatisfied, InformationMEMBER.NiveauNDC)
                        End If

                        ' Fire situation
                        If MyMember.Fire.lCalculation And MyMember.CombinaisonsELF.Count > 0 Then
                            ' Fire checks for steel need both the fire option and at least one
                            ' fire combination; the result goes into IsSatisfied and bFLS.
                            FLS_options(MyMember, MyMember.SelectedProfiles(MyMember.indNDCProfile), ModeExecution = enu_ModeExecution.Table, MyMember.Fire, IsSatisfied, bFLS, InformationMEMBER.NiveauNDC, 0)
                        End If

                    End If
                End If

            Case Else



                ' Composite checks run only when the composite section has been calculated.
                ' Otherwise the composite member gets no ULS or fire output.
                If MyMember.CompositeSection.lCalculated Then
                    ' bULS starts True, so when there are no ULS combinations the fire check below
                    ' still runs.
                    Dim bULS As Boolean = True
                    Dim bULS_BRD As Boolean = False
                    Dim bULS_BRT As Boolean = True
                    Dim bSLS_fissu As Boolean = False
                    Dim bSLS_depl As Boolean = False
                    Dim bSLS_vibra As Boolean = False
                    Dim bVBA_Concrete As Boolean = False
                    Dim bVBA_ULS As Boolean = False
                    Dim inccBRT() As Double = Nothing
                    Dim bressUCBRT() As Double = Nothing
                    Dim indicesBRT() As Integer = Nothing
                    Dim maxUCBRT() As Short = Nothing
                    Dim FlexNegAxis As Boolean
                    If MyMember.CombinaisonsELU.Count > 0 Then
                        ' The first call, with detail level None, fills the BRT arrays, the axis
                        ' flag and the result flags. The second call uses the report's detail
                        ' level and runs only when ULS output is allowed. Both calls write to the
                        ' same variables, so the later call's values are kept.
                        ULSChecking_CompositeSection(MyMember, Enum_NiveauDetailNDC.None, False, inccBRT, indicesBRT, bressUCBRT, maxUCBRT, FlexNegAxis, bULS, bULS_BRD, bSLS_fissu, bSLS_depl, bSLS_vibra, bVBA_Concrete, bULS_BRT, bVBA_ULS)

                        ' ULS checkings
                        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lULS Then
                            ULSChecking_CompositeSection(MyMember, InformationMEMBER.NiveauNDC, ModeExecution = enu_ModeExecution.Table, inccBRT, indicesBRT, bressUCBRT, maxUCBRT, FlexNegAxis, bULS, bULS_BRD, bSLS_fissu, bSLS_depl, bSLS_vibra, bVBA_Concrete, bULS_BRT, bVBA_ULS)
                        End If
                    End If

                    ' Fire situation
                    If MyMember.Fire.lCalculation Then
                        If bULS = True Then
                            ' The composite fire check runs only when bULS is still True after the
                            ' ULS calls. It is given CompositeSection.Section rather than a steel
                            ' profile.
                            FLS_options(MyMember, MyMember.CompositeSection.Section, ModeExecution = enu_ModeExecution.Table, MyMember.Fire, IsSatisfied, bFLS, InformationMEMBER.NiveauNDC, 0)
                        End If
                    End If
                End If
        End Select

       
        ' This restores load case 0 to its state before the report. It removes the last
        ' distributed load, which relies on the self-weight load still being the last entry. For
        ' vertical members it subtracts the same sectionArea × Length that was added.
        If MyMember.WeightIsTakenIntoAccount = True Then
            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                MyMember.LoadCases(0).DistributedLoads.RemoveAt(MyMember.LoadCases(0).DistributedLoads.Count - 1)
            Else
                MyMember.LoadCases(0).AxialForce -= sectionArea * MyMember.Length
            End If
        End If

        ' Fin du calcul
        indLengthUnit = OldindLengthUnit
        ' Puts back the user's unit indices saved before the sections were written (the dimension
        ' unit in a local copy: EditionCrossSection reuses OldindDimensionUnit).
        indDimensionUnit = UserDimensionUnit
        indForceUnit = OldindForceUnit

        ' The table of contents is built after every chapter has been written, so the titles and
        ' their page numbers are known. Entries at level 1 use TABW2 and the others TABW3. In "p."
        ' & temppage(i) + 1 the addition is done before the concatenation, so a stored page 0
        ' prints as "p.1".
        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
            Dim temptexte() As String
            Dim tempbloc() As Integer
            Dim temppage() As Integer
            Dim nbHierarchie As Integer

            ' The arrays are emptied so that GetTitles fills them from scratch. nbHierarchie gives
            ' the number of entries to read.
            ReDim temptexte(-1)
            ReDim tempbloc(-1)
            ReDim temppage(-1)

            MyNote.GetTitles(temptexte, tempbloc, temppage, nbHierarchie)
            ' New page
            SautePage()
            ' Text
            SauteLigne()
            AddLigneNDC("\L50" & Mots(4).ToUpper)
            SauteLigne()
            For i As Integer = 0 To nbHierarchie - 1
                If tempbloc(i) = 1 Then
                    AddLigneNDC(TABW2 & "\G" & temptexte(i) & "\T80p." & temppage(i) + 1 & "\g")
                ElseIf tempbloc(i) = 2 Then
                    AddLigneNDC(TABW3 & "\G\I" & temptexte(i) & "\T80p." & temppage(i) + 1 & "\i\g")
                Else
                    AddLigneNDC(TABW3 & "\I" & temptexte(i) & "\T80p." & temppage(i) + 1 & "\i")
                End If
            Next
        End If
        ' legal condition
        EditionTextJuridique(MyMember)

    End Sub

    ' Calculation sheet - 02.2 English bloc creation
    Private Sub InitialiseBlocNDC()

        ' English defaults are stored first. If the language file has no matching key, the
        ' exception is caught and the defaults stay in place. Keys are read in order, so the first
        ' missing key also keeps every later word and the three MyNote texts unchanged.
        Dim y As Integer = -1

        y += 1
        ReDim Mots(y)
        Mots(0) = "Figure"

        y += 1
        ReDim Preserve Mots(y)
        Mots(1) = "Table"

        y += 1
        ReDim Preserve Mots(y)
        Mots(2) = "Next"

        y += 1
        ReDim Preserve Mots(y)
        Mots(3) = "PARAMETERS"

        y += 1
        ReDim Preserve Mots(y)
        Mots(4) = "CONTENTS"

        ' Reads the "#NDCCALCULATIONSHEET" section of the current language file into the shared
        ' Bloc dictionary.
        Dim MyBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCCALCULATIONSHEET")
        MyBloc.CreationBloc(Bloc)

        Dim NDCLanguage As String = GetLanguageNDCFileName()

        Try
            Mots(0) = Bloc("FIGURE")
            Mots(1) = Bloc("TABLE")
            Mots(2) = Bloc("NEXT")
            Mots(3) = Bloc("PARAMETERS")
            Mots(4) = Bloc("CONTENTS")

            MyNote.TextJuridique = Bloc("CONDITION")
            MyNote.TextDeveloppement = Bloc("DEVELOPMENT")
            MyNote.TextSoftware = Bloc("SOFTWARE")
        Catch ex As Exception

        Finally
            Bloc.Clear()
        End Try

        ' Counters restart here as well, so numbering is correct even when this method is called
        ' on its own.
        nbFigures = 0
        nbTableaux = 0

    End Sub

    ' Calculation sheet - 02.3 Cover page creation
    Private Sub EditionPageDeGarde(ByVal MyMember As cls_Member)

        ' A local dictionary is used because Bloc was cleared at the end of InitialiseBlocNDC. The
        ' same language section is read again to get the title keys.
        Dim tmpBloc As New Dictionary(Of String, String)

        Dim MyBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCCALCULATIONSHEET")
        MyBloc.CreationBloc(tmpBloc)

        ' The cover gets its own page. The title key is chosen by GarledorOuELNEVIK, and the job
        ' title goes below it as a level 1 title.
        SautePage()
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
            AddTitreDoc(0, tmpBloc("TITLEGARLEDOR").ToUpper)
        Else
            AddTitreDoc(0, tmpBloc("TITLECTICM").ToUpper)
        End If

        AddTitreDoc(1, MyMember.JobTitle)
    End Sub

    ' Calculation sheet - 02.4 : Parameters
    Private Sub EditionParametres(ByVal MyMember As cls_Member)

        ' Labels come from the "#NDCGENERAL" language section. An element type not listed in the
        ' Select writes no type line.
        Dim tmpBloc As New Dictionary(Of String, String)

        Dim MyBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCGENERAL")
        MyBloc.CreationBloc(tmpBloc)

        AddTitre(2, tmpBloc("GENERAL"))
        Select Case MyMember.ElementType
            Case Enum_ElementTypes.Steel
                AddLigneNDC(TABW2 & tmpBloc("TYPE") & " :" & TAB01 & tmpBloc("STEEL"))
            Case Enum_ElementTypes.PartiallyEncased
                AddLigneNDC(TABW2 & tmpBloc("TYPE") & " :" & TAB01 & tmpBloc("PARTIALLY"))
            Case Enum_ElementTypes.FullyEncased
                AddLigneNDC(TABW2 & tmpBloc("TYPE") & " :" & TAB01 & tmpBloc("FULLY"))
            Case Enum_ElementTypes.CHS_I
                AddLigneNDC(TABW2 & tmpBloc("TYPE") & " :" & TAB01 & tmpBloc("CHSI"))
            Case Enum_ElementTypes.Circular_I
                AddLigneNDC(TABW2 & tmpBloc("TYPE") & " :" & TAB01 & tmpBloc("CIRCULARI"))
        End Select

        SauteLigne()
        AddLigneNDC(TABW2 & tmpBloc("LENGTH") & " :" & TAB01 & "L = " & GetStringInUnit(MyMember.Length, Enum_TypeOfVariable.Length, False) & " m")

        ' Any bending axis other than zz, biaxial included, labels the buckling length with y.
        ' Orientation is printed only for steel members.
        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                AddLigneNDC(TABW2 & tmpBloc("BUCKLING") & " :" & TAB01 & "L\-cr,y\= = " & GetStringInUnit(MyMember.BucklingLength, Enum_TypeOfVariable.Length, False) & " m")
            Else
                AddLigneNDC(TABW2 & tmpBloc("BUCKLING") & " :" & TAB01 & "L\-cr,z\= = " & GetStringInUnit(MyMember.BucklingLength, Enum_TypeOfVariable.Length, False) & " m")
            End If

            If MyMember.Orientation = Enum_Orientation.Vertical Then
                AddLigneNDC(TABW2 & tmpBloc("ORIENTATION") & " :" & TAB01 & tmpBloc("VERTICAL"))
            Else
                AddLigneNDC(TABW2 & tmpBloc("ORIENTATION") & " :" & TAB01 & tmpBloc("HORIZONTAL"))
            End If
        End If

        ' Every support type other than SimplySupported is printed as a cantilever.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            AddLigneNDC(TABW2 & tmpBloc("SUPPORT") & " :" & TAB01 & tmpBloc("SIMPLY"))
        Else
            AddLigneNDC(TABW2 & tmpBloc("SUPPORT") & " :" & TAB01 & tmpBloc("CANTILEVER"))
        End If

        ' Biaxial and any other bending axis value fall to the Case Else label.
        If MyMember.ElementType = Enum_ElementTypes.Steel Then
            Select Case MyMember.BendingAxis
                Case Enum_BendingAxis.yy
                    AddLigneNDC(TABW2 & tmpBloc("BENDING") & " :" & TAB01 & "y-y")
                Case Enum_BendingAxis.zz
                    AddLigneNDC(TABW2 & tmpBloc("BENDING") & " :" & TAB01 & "z-z")
                Case Else
                    AddLigneNDC(TABW2 & tmpBloc("BENDING") & " :" & TAB01 & tmpBloc("BIAXIAL"))
            End Select
        End If

        tmpBloc.Clear()

    End Sub

    ' Calculation sheet - 03 : Position
    Private Sub EditionPosition(ByVal MyMember As cls_Member)


        ' Labels come from the "#NDCPOSITION" language section. LeftWidth and RightWidth are
        ' printed as the spacings D1 and D2, using the length unit fixed for the sheet.
        Dim tmpBloc As New Dictionary(Of String, String)

        Dim MyBloc As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCPOSITION")
        MyBloc.CreationBloc(tmpBloc)

        AddTitre(2, tmpBloc("POSITION"))
        AddLigneNDC(TABW2 & tmpBloc("INTERMEDIATE") & ".")

        SauteLigne()
        AddLigneNDC(TABW2 & tmpBloc("SPACING") & " :")
        AddLigneNDC(TABW3 & "- " & tmpBloc("SPACINGLEFT") & " :" & TAB01 & "D\-1\= = " & GetStringInUnit(MyMember.LeftWidth, Enum_TypeOfVariable.Length, False) & " m")
        AddLigneNDC(TABW3 & "- " & tmpBloc("SPACINGRIGHT") & " :" & TAB01 & "D\-2\= = " & GetStringInUnit(MyMember.RightWidth, Enum_TypeOfVariable.Length, False) & " m")

        tmpBloc.Clear()

    End Sub


#End Region ' Common Functions for calculation sheet

#Region "Properties"

    Public Const PrintPDFName As String = "Microsoft Print to PDF"

#Region "Form Properties"

    ''' <summary>
    ''' These are kept at module level, so the form's size, position, navigation pane, maximised
    ''' state and zoom outlive the frm_CalculationSheet instance that is disposed after each
    ''' ShowDialog.
    ''' </summary>
    Public WidthForm As Integer
    Public HeightForm As Integer
    Public LocationForm As Point

    Public lNavPane As Boolean
    Public WidthNavPane As Integer
    Public lMaximised As Boolean

    Public ZoomValue As Integer

#End Region ' Form Properties

    Public Const HLIGNE As Single = 1.4
    Public Const HLIGNEENTETE As Single = 1.8

#End Region ' Properties

End Module
