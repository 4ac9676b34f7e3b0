' Reads the binary steel database and the section catalogue files through the Visual Basic
' FileOpen/FileGet API, decoding fixed byte offsets into in-memory dictionaries, and decides
' whether a steel tuple may be used with a given section. Steel loading walks the file header,
' then the standards list, then the fixed-length steel records, and passes each record down the
' Grade, Qualite, Norme and reduction-curve chain of Add routines. Catalogue loading reads the
' standards, delivery and software blocks first, because their counts size every profile record,
' and then reads each range and its profiles. Single-profile lookups find a range with
' BinaryAddressGamme and scan its records. Every reader except the steel loader uses file number
' 11, so only one such file can be open at a time; each opener closes it in Finally, and the
' version checks end the program when formats disagree.
Imports A3C.Mod_Declarations

Module Mod_NewDatabase

#Region "Constantes"

    ''' <summary>
    ''' Byte widths used to step through records: 4 for a Single, 4 for an Integer (TOL), 2 for a
    ''' Short (TOI). Every offset below is built from these, so they must match the file layout.
    ''' </summary>
    Private Const TOS = 4   'Taille d'un single
    Private Const TOL = 4   'Taille d'un long (si L)
    Private Const TOI = 2   'Taille d'un integer
    ''' <summary>
    ''' Every stored length and thickness is multiplied by this factor after reading. For example, a
    ''' stored 300 becomes 0.3.
    ''' </summary>
    Private Const KUNITBD = 0.001
    ''' <summary>
    ''' Width of the version text at byte 1 of each database file; the format Short follows at byte
    ''' SIZEVERSION + 1, which is 8.
    ''' </summary>
    Private Const SIZEVERSION = 7 'Taille du numéro de version
#End Region

#Region "Routines Publiques de lecture de la base Aciers"


    ''' <summary>
    ''' Rebuilds SteelBase from scratch: all collections and counters are replaced before the file
    ''' is opened, so a missing file leaves an empty base rather than old data. Header bytes give
    ''' the steel block address (10), the standards block address (14) and the three label widths.
    ''' Read errors are shown in a message box and not rethrown, so the base may be only partly
    ''' filled.
    ''' </summary>
    Public Sub InitialiseBaseAciers(ByVal NomFichier As String _
    , ByVal nUnit As Integer _
    , ByRef SteelBase As Mod_Declarations.strucBaseAciers)
        '  Routine d'intialisation de la structure TYPE strucBaseAciers
        '  Vhaque nouvel acier est inséré au fur et à mesure
        '  Une variable compteur dénombre le nombre d'aciers insérés
        '  Lecture du nombre total d'aciers

        Dim ASB As Integer, ASBSi As Integer, RecPos As Integer, NumRec As Short
        Dim ASGR As Integer
        Dim nCG As Short, nCN As Short, nCQ As Short
        Dim nP As Integer, Grade As String, Qualite As String, NormeProduit As String
        Dim Reduction As String, iExpert As Short, iBase As Short, iStandart As Short
        Dim EPMax As Single
        Dim Plages As New List(Of strucPlage)
        Grade = String.Empty : Qualite = String.Empty

        NormeProduit = String.Empty : Reduction = String.Empty

        SteelBase.Grades = New Dictionary(Of String, strucGrade)
        SteelBase.Grades.Clear()
        SteelBase.nbAciersBase = 0                          'Remise à zéro du compteur d'aciers "de base"
        SteelBase.nbSteels = 0                              'Remise à zéro du compteur d'aciers "Total"
        SteelBase.nbAciersStandard = New Dictionary(Of Short, Integer)
        SteelBase.nbStds = 0                                'Remise à zéro du nombre de standard
        SteelBase.IndexStd = New List(Of Integer)
        SteelBase.NormeStd = New List(Of String)
        '     Ouverture de la Base
        Try
            ' When the file is absent nothing is read and no message is shown; the caller receives
            ' the emptied base.
            If IO.File.Exists(NomFichier) Then
                FileOpen(nUnit, NomFichier, OpenMode.Binary, OpenAccess.Read)
                '     Lecture de l'adresse du début du bloc aciers
                FileGet(nUnit, ASB, 10)
                '     Adresse du début des normes Standards
                FileGet(nUnit, ASBSi, 10 + 2 * TOI)
                '     Taille de One Steel
                FileGet(nUnit, nCG, 14 + 4 * TOS)
                ' The three label widths sit at bytes 30, 32 and 34 and fix where each record's
                ' numeric part begins.
                FileGet(nUnit, nCQ, 14 + 4 * TOS + 2)
                FileGet(nUnit, nCN, 14 + 4 * TOS + 4)
                '     Lecture du nombre Aciers et de la la taille du bloc
                FileGet(nUnit, NumRec, ASB)
                ' The steel block starts with a Short record count, followed by an Integer record
                ' length at ASB + 2.
                FileGet(nUnit, RecPos, ASB + 2)
                ' Fills SteelBase.nbStds, IndexStd and NormeStd from the standards block; this
                ' does not depend on the steel records read below.
                Call ExtractStd(nUnit, ASBSi, SteelBase)
                '     Extraction des aciers de la base
                For nP = 1 To NumRec
                    ' Records have the fixed length RecPos and start after the Short count and the
                    ' Integer length, at ASB + 6. For example, with ASB = 1000 and RecPos = 80,
                    ' record 3 starts at 1000 + 6 + 160 = 1166.
                    ASGR = ASB + 2 + 2 * TOI + (nP - 1) * RecPos
                    ' The same Plages instance is passed for every record and is cleared and
                    ' refilled each time.
                    Call GetSteelInBase(nUnit, ASGR, nCG, nCQ, nCN, Grade, Qualite, NormeProduit, Reduction, iExpert, iBase, iStandart, EPMax, Plages)

                    Call AddSteelInBaseSteel(Grade, Qualite, NormeProduit, Reduction, iExpert, iBase, iStandart, EPMax, Plages, SteelBase)
                    '     Premier cas: Acier de base
                    If iBase = 1 Then SteelBase.nbAciersBase = SteelBase.nbAciersBase + 1
                    SteelBase.nbSteels = SteelBase.nbSteels + 1

                    ' Compte le nombre d'aciers 
                    If SteelBase.nbAciersStandard.ContainsKey(iStandart) Then
                        ' nbAciersStandard counts records per standard index; the first record of
                        ' a standard adds its key with the value 1.
                        SteelBase.nbAciersStandard.Item(iStandart) += 1
                    Else
                        SteelBase.nbAciersStandard.Add(iStandart, 1)
                    End If

                Next
            End If
        Catch Excp As Exception
            ' The exception is reported and not rethrown; Finally closes the unit on both paths.
            MessageBox.Show("Error reading file " & NomFichier & " " & Excp.Message)
        Finally
            FileClose(nUnit)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the standards block at ASB: a Short count, that many Short standard indices, then the
    ''' same number of names, each a Short length followed by that many characters. IndexStd and
    ''' NormeStd are appended in step, so entry k of each describes the same standard.
    ''' </summary>
    Private Sub ExtractStd(ByVal nUnit As Integer, ByVal ASB As Integer, ByRef SteelBase As Mod_Declarations.strucBaseAciers)
        '   Lecture de la liste des standard
        Dim nStd As Short, nSize As Short, lengthString As Short, Norme As String, AdresseNorme As Integer, i As Integer

        FileGet(nUnit, nStd, ASB)
        SteelBase.nbStds = nStd

        If nStd > 0 Then
            For i = 1 To nStd
                FileGet(nUnit, nSize, ASB + i * 2)
                SteelBase.IndexStd.Add(nSize)
            Next
        End If
        ' Names start right after the count and the nStd indices. For example, with nStd = 2 the
        ' indices sit at ASB+2 and ASB+4 and the first name length at ASB+6. With nStd = 0 the
        ' loop below does nothing.
        AdresseNorme = ASB + ((nStd + 1) * 2)
        '
        For i = 1 To nStd
            FileGet(nUnit, lengthString, AdresseNorme)
            ' Names are trimmed here, so NormeStd holds them without padding.
            Norme = Mod_Tools.FileGetString(nUnit, AdresseNorme + 2, lengthString).Trim
            SteelBase.NormeStd.Add(Norme)
            ' Steps over the 2-byte length and the string to reach the next length.
            AdresseNorme = AdresseNorme + 2 + lengthString
        Next
    End Sub


    ''' <summary>
    ''' Decodes one steel record at ASGi: three fixed-width labels of nCG, nCQ and nCN characters,
    ''' then the numeric part read by the overload below. The product standard name is taken from
    ''' the header's standards block, not from the record.
    ''' </summary>
    Public Sub GetSteelInBase(ByVal nUnit As Integer, ByVal ASGi As Integer, ByVal nCG As Short, ByVal nCQ As Short, ByVal nCN As Short, ByRef Grade As String, ByRef Qualite As String, _
   ByRef NormeProduit As String, ByRef Reduction As String, ByRef iExpert As Short, ByRef iBase As Short, ByRef iStandart As Short, _
   ByRef EpMax As Single, ByRef Plages As List(Of strucPlage))
        Dim RecPos1 As Integer, AddSti As Integer, Nmax As Short, Cmpt As Integer
        Dim nStd As Short, FindStd As Boolean

        ' Numeric fields begin right after the three labels. For example, ASGi = 1166 with widths
        ' 10, 8 and 6 gives 1190.
        RecPos1 = ASGi + nCG + nCQ + nCN
        Grade = Mod_Tools.FileGetString(nUnit, ASGi, nCG).Trim
        Qualite = Mod_Tools.FileGetString(nUnit, ASGi + nCG, nCQ).Trim
        Reduction = Mod_Tools.FileGetString(nUnit, ASGi + nCG + nCQ, nCN).Trim

        ' Fills iExpert through Plages; iStandart must be read here because the search below uses
        ' it.
        Call GetSteelInBase(nUnit, RecPos1, iExpert, iBase, iStandart, EpMax, Plages)

        '   Recherche de l'occurence du standard de l'acier "iStandart"
        Cmpt = 0
        FindStd = False
        ' Byte 14 holds the same standards block address that InitialiseBaseAciers reads, so this
        ' lookup reads that block again for each record instead of using SteelBase.NormeStd.
        FileGet(nUnit, AddSti, 14)
        FileGet(nUnit, Nmax, AddSti)
        ' Linear search of the index list for iStandart. Cmpt ends at the 1-based position of the
        ' first match, or at Nmax with FindStd False.
        While Cmpt < Nmax And Not FindStd
            Cmpt += 1
            FileGet(nUnit, nStd, AddSti + 2 + (Cmpt - 1) * 2)
            FindStd = (nStd = iStandart)
        End While
        If FindStd Then
            ' Names start after the count and the Nmax indices. For example, with Nmax = 3,
            ' indices 1, 4, 7 and iStandart = 4: Cmpt = 2, names start at AddSti + 8, one name of
            ' length L is skipped, and the wanted length is read at AddSti + 10 + L.
            RecPos1 = AddSti + 2 * (Nmax + 1)
            ' The upper bound Cmpt - 1 is evaluated once before the loop, so this skips exactly
            ' the Cmpt - 1 names before the match even though Cmpt is reused as the counter. Nmax
            ' is reused to hold each name's length.
            For Cmpt = 1 To Cmpt - 1
                FileGet(nUnit, Nmax, RecPos1)
                RecPos1 = RecPos1 + (2 + Nmax)
            Next
            FileGet(nUnit, Nmax, RecPos1)
            ' This name is not trimmed, unlike the names in ExtractStd, so the Normes key keeps
            ' any padding read from the file.
            NormeProduit = Mod_Tools.FileGetString(nUnit, RecPos1 + 2, Nmax)
        Else
            ' An index missing from the list gives an empty name, so all such steels share the
            ' empty Normes key under their Qualite.
            NormeProduit = String.Empty
        End If
    End Sub


    Public Sub GetSteelInBase(ByVal nUnit As Integer, ByVal RecPos As Integer, ByRef iExpert As Short, ByRef iBase As Short, ByRef iStandart As Short, _
                             ByRef EpMax As Single, ByRef Plages As List(Of strucPlage))
        ' Commentaires______________________________________________________
        ' ! Purpose:  Obtenir les caracteristiques Physiques additionnelles d'un acier existant
        '
        ' ! inputs:   nUnit           -> Numéro d'unit logique
        ' !           RecPos          -> Position de l'enregistrement par rapple au début du fichier
        ' !
        ' ! outputs:  iExpert         -> 1 si l'acier est 'expert' ; 0 sinon
        ' !           iBase           -> 1 si l'acier appartient  a la base ; 0 si il est Standard
        ' !           iStandart       -> Indice du Standard auquel appartient l'acier
        ' !           EPMax           -> Epaisseur Max de l'acier
        ' !           Plages          -> Caractéristiques physiques des différentes plages
        ' +------------------------------------------------------------------+

        Dim ASt As Integer
        ' Layout from RecPos: iExpert, iBase and iStandart as Shorts at +0, +2 and +4, EpMax as a
        ' Single at +6, the range count as a Short at +10, then the ranges from +12.
        FileGet(nUnit, iExpert, RecPos)
        FileGet(nUnit, iBase, RecPos + 2)
        FileGet(nUnit, iStandart, RecPos + 2 * TOI)
        FileGet(nUnit, EpMax, RecPos + 3 * TOI)
        '     Lecture du nombre de plages
        Dim nP As Integer, nPlg As Short
        Dim K As Single, FY As Single, FU As Single

        FileGet(nUnit, nPlg, RecPos + 3 * TOI + TOS)
        ' EpMax is scaled by KUNITBD after reading. For example, 40 becomes 0.04.
        EpMax = EpMax * CSng(KUNITBD)

        ' The caller's list is cleared first, so a record with nPlg <= 0 yields an empty list.
        Plages.Clear()
        '     Charger les caractéristiques physiques des différentes plages
        For nP = 1 To nPlg
            ' Each range is three Singles (12 bytes): a thickness, then Fy, then Fu. For nP = 1
            ' the address is RecPos + 8 + 4 = RecPos + 12, just past the range count; nP = 2 gives
            ' RecPos + 24.
            ASt = RecPos + TOI * 4 + (3 * (nP - 1) + 1) * TOS
            FileGet(nUnit, K, ASt)
            FileGet(nUnit, FY, ASt + TOS)
            FileGet(nUnit, FU, ASt + 2 * TOS)
            Dim NewPlage As strucPlage
            ' Only the thickness is scaled; Fy and Fu are kept as read.
            NewPlage.Ep = K * CSng(KUNITBD)
            NewPlage.Fy = FY
            NewPlage.Fu = FU
            Plages.Add(NewPlage)
        Next
    End Sub

    ''' <summary>
    ''' First level of the insertion chain: finds or creates the Grade entry, then delegates. A new
    ''' entry gets its child dictionary before it is stored, so later inserts reach that dictionary
    ''' through the stored entry. SteelBase.Grades(Grade) is passed ByRef; VB passes an indexer
    ''' property through a temporary and writes it back through the setter after the call.
    ''' </summary>
    Private Sub AddSteelInBaseSteel(ByVal Grade As String, ByVal Qualite As String, ByVal Norme As String, ByVal Reduction As String _
            , ByVal iExpert As Short, ByVal iBase As Short, ByVal iStandard As Short, ByVal EpMax As Single, ByVal Plages As List(Of strucPlage) _
            , ByRef SteelBase As Mod_Declarations.strucBaseAciers)
        Dim MyGrade As Mod_Declarations.strucGrade

        If (SteelBase.Grades.ContainsKey(Grade)) Then
            Call AddQualiteInGrade(Qualite, Norme, Reduction, iExpert, iBase, iStandard, EpMax, Plages, SteelBase.Grades(Grade))
        Else
            MyGrade.Qualites = New Dictionary(Of String, strucQualite)
            SteelBase.Grades.Add(Grade, MyGrade)
            Call AddQualiteInGrade(Qualite, Norme, Reduction, iExpert, iBase, iStandard, EpMax, Plages, SteelBase.Grades(Grade))
        End If
    End Sub

    ''' <summary>
    ''' Second level: the same find-or-create pattern, keyed by Qualite inside the grade's Qualites
    ''' dictionary.
    ''' </summary>
    Private Sub AddQualiteInGrade(ByVal Qualite As String, ByVal Norme As String, ByVal Reduction As String, _
            ByVal iExpert As Short, ByVal iBase As Short, ByVal iStandart As Short, ByVal EpMax As Single, _
            ByVal Plages As List(Of strucPlage), ByRef MyGrade As Mod_Declarations.strucGrade)
        Dim MyQualite As Mod_Declarations.strucQualite

        If (MyGrade.Qualites.ContainsKey(Qualite)) Then
            Call AddNormInQualite(Norme, Reduction, iExpert, iBase, iStandart, EpMax, Plages, MyGrade.Qualites(Qualite))
        Else
            MyQualite.Normes = New Dictionary(Of String, strucNorme)
            MyGrade.Qualites.Add(Qualite, MyQualite)
            Call AddNormInQualite(Norme, Reduction, iExpert, iBase, iStandart, EpMax, Plages, MyGrade.Qualites(Qualite))
        End If
    End Sub
    ''' <summary>
    ''' Third level: keyed by the product standard name. An empty name is a valid key like any
    ''' other.
    ''' </summary>
    Private Sub AddNormInQualite(ByVal Norme As String, ByVal Reduction As String, _
                ByVal iExpert As Short, ByVal iBase As Short, ByVal iStandart As Short, ByVal EpMax As Single, _
                ByVal Plages As List(Of strucPlage), ByRef MyQualite As Mod_Declarations.strucQualite)
        Dim MyNorm As Mod_Declarations.strucNorme

        If (MyQualite.Normes.ContainsKey(Norme)) Then
            Call AddReductionInQualite(Reduction, iExpert, iBase, iStandart, EpMax, Plages, MyQualite.Normes(Norme))
        Else
            MyNorm.ReductionCurv = New Dictionary(Of String, strucReduction)
            MyQualite.Normes.Add(Norme, MyNorm)
            Call AddReductionInQualite(Reduction, iExpert, iBase, iStandart, EpMax, Plages, MyQualite.Normes(Norme))
        End If
    End Sub

    ''' <summary>
    ''' Last level: a reduction curve name may appear only once per Norme. A repeat shows a critical
    ''' message box and is dropped, so the first record's data is kept.
    ''' </summary>
    Private Sub AddReductionInQualite(ByVal Reduction As String, _
               ByVal iExpert As Short, ByVal iBase As Short, ByVal iStandart As Short, ByVal EpMax As Single, _
               ByVal Plages As List(Of strucPlage), ByRef MyNorm As Mod_Declarations.strucNorme)

        Dim MyReduction As Mod_Declarations.strucReduction
        'Réduction curve is known to be unique
        If (MyNorm.ReductionCurv.ContainsKey(Reduction)) Then
            MsgBox("The reduction curve " & Reduction & " already in the base", MsgBoxStyle.Critical, "Mod_NewDatabase/AddReductionInQualite")
        Else
            MyReduction.EpMax = EpMax
            ' A new list is built so the stored curve does not share the caller's Plages list,
            ' which is cleared and refilled for the next record.
            MyReduction.Plages = New List(Of strucPlage)
            For i = 0 To Plages.Count - 1
                MyReduction.Plages.Add(Plages(i))
            Next
            ' StIndex keeps the steel's standard index, which catalogue section types later
            ' translate through their CorIndStd map.
            MyReduction.StIndex = iStandart
            MyReduction.iBase = iBase
            MyReduction.iExpert = iExpert
            MyNorm.ReductionCurv.Add(Reduction, MyReduction)
        End If
    End Sub
#End Region


#Region "Fonctions de vérifications de la compatibilité profilé-acier (version de la base Acier dans la gamme du profilé)"

    ''' <summary>
    ''' Decides whether one steel tuple (grade, quality, standard name, reduction curve) may be used
    ''' with MySection. Each lookup of that tuple in MySteelBase throws KeyNotFoundException if any
    ''' key is absent, so callers must pass a tuple that exists. The result combines the user's
    ''' steel-choice filter, the thickness limit and the version-specific rules.
    ''' lIsNuanceCompatibleProfile is returned separately; for profile types not listed below it
    ''' keeps the value the caller passed in.
    ''' </summary>
    Public Function SteelIsToCompatibleToProfile(ByVal MySection As cls_Section, ByVal MySteelBase As strucBaseAciers, ByVal MyCorIndStd As Dictionary(Of Short, Short),
                                                 ByVal lS500Exclut As Boolean, ByVal lExpertModeActived As Boolean, ByVal lDisplayOnScreen As Boolean,
                                                 ByVal MyNuance As String, ByVal MyQualite As String, ByVal MyNorm As String, ByVal MyReduction As String,
                                                 ByVal MyChoiceAcier As EnuChoiceAcier, ByRef lIsNuanceCompatibleProfile As Boolean) As Boolean

        'Check if the list profile or section is compatible with a steel grade / reduction curve/ thickness tuple

        'On a While basis, indicates whether the section is compatible to the selected steel version of the steel data base

        Dim Thickness As Double, iStandard As Integer, lOKSteelThick As Boolean, lIsThisNuanceExpert As Boolean
        Select Case MySection.TypeOfProfile
            ' Épaisseur de référence: assez arbitraire et sans influence sur les propriétés de résistance, pour les pré-requis de classe et d'élancement:
            ' Max(tf, tw) pour les profilés dont les propriétés caractéristiques sont des données du catalogue
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                ' For example, Tf = 0.012 and Tw = 0.008 give 0.012. Every other profile type uses
                ' t.
                Thickness = Math.Max(MySection.Tf, MySection.Tw)
            Case Else
                Thickness = MySection.t
        End Select

        'On admet ici que tout acier de la base est toujours compatible avec tout type de section:

        Dim lExpertSteel As Boolean = True

        ''' Verifie les pre-requis
        ' l'acier selectionne existe ou Pas dans la gamme (fonction de lDisplayOnScreen)
        ' l'acier selectionne est ou n'est pas Expert (fonction de lExpertModeActived)
        ' le profil est ou Pas compatible avec l'acier (fonction du vecteur Profile.Standards(i)

        ' Verifie si il existe un acier (de base) de cette nuance (pour l'épaisseur de profilé donnée ou sans existance partielle de l'acier)
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
            lIsThisNuanceExpert = MySteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorm).ReductionCurv(MyReduction).iExpert = 1
        Else
            ' lIsThisNuanceExpert is read only inside the same version test further down, so this
            ' value is never used.
            lIsThisNuanceExpert = True
        End If

        ' iBase = 1 marks a base steel. This flag feeds both the user-choice filter and the expert
        ' rule below.
        Dim OneBaseSteelCompatibleProfile = MySteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorm).ReductionCurv(MyReduction).iBase = 1

        ' StIndex is the steel's own standard index, not a catalogue position; catalogue types
        ' translate it through MyCorIndStd.
        iStandard = MySteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorm).ReductionCurv(MyReduction).StIndex

        '' 1er point: on vérifie que le type de section est conforme avec la norme associée à l'acier (i.e. toujours?)
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue ' Profilé laminé
                ' MyCorIndStd maps a standard index to its 1-based position in the catalogue
                ' standards block, hence the - 1 into the 0-based IStandard array. It must be
                ' built from the same catalogue file as MySection. An iStandard absent from it
                ' throws KeyNotFoundException. The profile's flag for the standard applies on top of
                ' the rules by standard below.
                Dim lStandardFlag As Boolean = MySection.IStandard(MyCorIndStd(iStandard) - 1) = 1
                ' Only 3 and 7 can give False before the profile flag is applied; 4, 6 and every
                ' other index give True.
                Select Case iStandard
                    Case 3, 7
                        lIsNuanceCompatibleProfile = Not lS500Exclut
                    Case 4, 6   '6= US  ; 4 = A; 5 = AXS
                        lIsNuanceCompatibleProfile = True
                    Case Else
                        lIsNuanceCompatibleProfile = True
                End Select
                lIsNuanceCompatibleProfile = lIsNuanceCompatibleProfile AndAlso lStandardFlag
            Case enu_TypeOfProfile.Welded_Catalogue ' Profilé soudé ouvert ou fermé
                ' Select Case takes the first matching case, so 3 and 7 follow lS500Exclut
                ' although they are <= 6. For example, 5 gives True, 7 gives Not lS500Exclut, 8
                ' gives False and 20 gives True. A zero or negative index also falls under Is <=
                ' 6.
                Select Case iStandard
                    Case 3, 7
                        lIsNuanceCompatibleProfile = Not lS500Exclut
                    Case 20, Is <= 6
                        lIsNuanceCompatibleProfile = True
                    Case Else
                        lIsNuanceCompatibleProfile = False
                End Select
            Case enu_TypeOfProfile.Welded_Dimensions ' Profilé soudé sur mesure
                ' Same rules as the welded catalogue case above.
                Select Case iStandard
                    Case 3, 7
                        lIsNuanceCompatibleProfile = Not lS500Exclut
                    Case 20, Is <= 6
                        lIsNuanceCompatibleProfile = True
                    Case Else
                        lIsNuanceCompatibleProfile = False
                End Select

            Case enu_TypeOfProfile.CHS_Catalogue ' Tube en Catalogue
                ' Hollow catalogue sections rely only on the profile's per-standard flag. The
                ' lookup is the same as in the rolled case, including the exception for an index
                ' missing from MyCorIndStd.
                lIsNuanceCompatibleProfile = MySection.IStandard(MyCorIndStd(iStandard) - 1) = 1

            Case enu_TypeOfProfile.CHS_Dimensions ' Tube sur mesure
                ' Sections given by dimensions carry no per-standard flags, so only standard
                ' indices 1 and 2 are accepted.
                Select Case iStandard
                    Case 1, 2
                        lIsNuanceCompatibleProfile = True
                    Case Else
                        lIsNuanceCompatibleProfile = False
                End Select

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue ' Profilé carré/rectangulaire creux en Catalogue
                lIsNuanceCompatibleProfile = MySection.IStandard(MyCorIndStd(iStandard) - 1) = 1

            Case enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Select Case iStandard
                    Case 1, 2
                        lIsNuanceCompatibleProfile = True
                    Case Else
                        lIsNuanceCompatibleProfile = False
                End Select
        End Select

        ' 2eme point: si le type de section est compatible avec la nuance; on vérifie les choix de l'utilisateur.
        Select Case MyChoiceAcier
            ' The filter result is held in lExpertSteel. AllSteel ignores both flags.
            Case EnuChoiceAcier.AllSteel
                lExpertSteel = True
            Case EnuChoiceAcier.BaseAndStandardSteels
                ' False only when the steel is neither a base steel nor compatible with the
                ' section type.
                If Not OneBaseSteelCompatibleProfile AndAlso Not lIsNuanceCompatibleProfile Then
                    lExpertSteel = False
                Else
                    lExpertSteel = True
                End If
            Case EnuChoiceAcier.BaseIfNoStandardSteel
                ' This branch gives the same outcome as BaseAndStandardSteels: False only when
                ' neither flag holds.
                If Not lIsNuanceCompatibleProfile Then
                    If Not OneBaseSteelCompatibleProfile Then
                        lExpertSteel = False
                    Else
                        lExpertSteel = True
                    End If
                Else
                    lExpertSteel = True
                End If
            Case EnuChoiceAcier.BaseSteelOnly
                ' Each single-flag choice passes one flag through. A choice not listed leaves
                ' lExpertSteel at its initial True.
                lExpertSteel = OneBaseSteelCompatibleProfile
            Case EnuChoiceAcier.StandardSteelOnly
                lExpertSteel = lIsNuanceCompatibleProfile
        End Select

        ' Verifie que l'acier est défini pour l'épaisseur du SECTION associé
        ' et si le problème n'est pas connu des utilisateurs
        If OptionsDataBase.lNoSteelLowThick = True Then
            ' The section thickness is checked against the curve's EpMax only when this option is
            ' on. EpMax was scaled by KUNITBD when loaded, as were the dimensions of catalogue
            ' sections.
            lOKSteelThick = IsSmallerOrEqual(Thickness, MySteelBase.Grades(MyNuance).Qualites(MyQualite).Normes(MyNorm).ReductionCurv(MyReduction).EpMax)
        Else
            lOKSteelThick = True
        End If

        ' Gestion des problemes connues pour PriroNor
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
            ' These rules apply only when expert mode is off. lOKSteelThick is reused to carry a
            ' rejection here, so the result becomes False just as it would for a thickness
            ' failure.
            If Not lExpertModeActived Then
                If lIsThisNuanceExpert Then
                    ' An expert nuance is rejected unless it is both displayed on screen and a
                    ' base steel.
                    If Not lDisplayOnScreen Or Not OneBaseSteelCompatibleProfile Then
                        lOKSteelThick = False
                    End If
                End If
                'Catch cases Where only a problem Is known by Garledor customers
                If lOKSteelThick Then
                    ' Runs only when nothing above has already rejected the steel; the quality
                    ' name must equal "EC3" exactly to be rejected.
                    If MyQualite = "EC3" Then
                        lOKSteelThick = False
                    End If
                End If
            End If
        End If

        ' The result is True only when both the user's steel choice and the thickness and PriroNor
        ' checks pass.
        If Not lExpertSteel OrElse Not lOKSteelThick Then
            SteelIsToCompatibleToProfile = False
        Else
            SteelIsToCompatibleToProfile = True
        End If
    End Function

    ' Fonctions publiques de vérification de la compatibilité Catalogue-Base acier
    Public Sub GetTabCorrespondanceIndiceStandardCHS(ByRef CorIndStd As Dictionary(Of Short, Short))
        ' Builds the map from a steel standard index to its 1-based position in the CHS
        ' catalogue's standards block, as used by SteelIsToCompatibleToProfile. For example,
        ' stored indices 2, 5 and 9 give {2:1, 5:2, 9:3}, so standard 5 selects IStandard(1). With
        ' no file, or nStd <= 0, the caller's dictionary is left as it was; a repeated index makes
        ' Add throw, which ends in the error message.
        Dim nUnit As Integer, ASF As Integer, Index() As Short, nStd As Short, i As Short

        nUnit = 11
        '   Ouverture du fichier Catalogue
        Try
            If IO.File.Exists(FileMEMBER.CHSections) Then
                FileOpen(nUnit, FileMEMBER.CHSections, OpenMode.Binary, OpenAccess.Read)
                '   Lecture de l'adresse du bloc des standards
                FileGet(nUnit, ASF, 38)
                ' Byte 38 of a catalogue header holds the standards block address, and that block
                ' starts with the Short count.
                FileGet(nUnit, nStd, ASF)

                If nStd > 0 Then
                    ReDim Index(nStd - 1)
                    For i = 1 To nStd
                        FileGet(nUnit, Index(i - 1), ASF + i * 2)
                    Next
                    CorIndStd = New Dictionary(Of Short, Short)
                    For i = 1 To nStd
                        CorIndStd.Add(Index(i - 1), i)
                    Next
                End If
            End If
        Catch
            MessageBox.Show("Error in reading file " & FileMEMBER.CHSections)
        Finally
            FileClose(nUnit)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same map from the rolled and welded section catalogue. Both map builders and the
    ''' catalogue loaders use file number 11, so none of them may run while another holds it open.
    ''' </summary>
    Public Sub GetTabCorrespondanceIndiceStandard(ByRef CorIndStd As Dictionary(Of Short, Short))
        Dim nUnit As Integer, ASF As Integer, Index() As Short, nStd As Short, i As Short

        nUnit = 11
        '   Ouverture du fichier Catalogue
        Try
            If IO.File.Exists(FileMEMBER.SectionsNew) Then
                FileOpen(nUnit, FileMEMBER.SectionsNew, OpenMode.Binary, OpenAccess.Read)
                '   Lecture de l'adresse du bloc des standards
                FileGet(nUnit, ASF, 38)
                FileGet(nUnit, nStd, ASF)

                If nStd > 0 Then
                    ReDim Index(nStd - 1)
                    For i = 1 To nStd
                        FileGet(nUnit, Index(i - 1), ASF + i * 2)
                    Next
                    CorIndStd = New Dictionary(Of Short, Short)
                    For i = 1 To nStd
                        CorIndStd.Add(Index(i - 1), i)
                    Next
                End If
            End If
        Catch
            MessageBox.Show("Error in reading file " & FileMEMBER.SectionsNew)
        Finally
            FileClose(nUnit)
        End Try
    End Sub

#End Region

#Region "Lecture de la base Catalogue"
    ''' <summary>
    ''' Uses the same standards block layout as ExtractStd, stores it in fixed arrays instead of
    ''' lists, and builds the index-to-position map at once. With nStd &lt;= 0, nbStandard is set,
    ''' but IndexStand, NormStd and CorIndStd keep whatever the structure already held.
    ''' </summary>
    Private Sub GetCatalogBlockStandard(ByVal nUnit As Integer, ByVal ANB As Integer, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        '    Lecture de la liste des standard
        Dim nStd As Short, lengthString As Short, AdresseNorme As Integer, i As Short

        FileGet(nUnit, nStd, ANB)
        Catalogue.nbStandard = nStd

        If nStd > 0 Then
            ReDim Catalogue.IndexStand(nStd - 1), Catalogue.NormStd(nStd - 1)
            For i = 1 To nStd
                FileGet(nUnit, Catalogue.IndexStand(i - 1), ANB + i * 2)
            Next
            ' For example, with nStd = 3 the indices sit at ANB+2, ANB+4 and ANB+6, and the first
            ' name length at ANB+8.
            AdresseNorme = ANB + ((nStd + 1) * 2)
            '
            For i = 1 To nStd
                FileGet(nUnit, lengthString, AdresseNorme)
                Catalogue.NormStd(i - 1) = Mod_Tools.FileGetString(nUnit, AdresseNorme + 2, lengthString).Trim
                AdresseNorme = AdresseNorme + 2 + lengthString
            Next
            '   Prépartation de la correspondance indice allocation / indice standard
            Catalogue.CorIndStd = New Dictionary(Of Short, Short)
            ' Positions are 1-based, matching the - 1 applied wherever IStandard is indexed
            ' through CorIndStd.
            For i = 1 To nStd
                Catalogue.CorIndStd.Add(Catalogue.IndexStand(i - 1), i)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Delivery block at ADB: a Short delivery count, a Short language count, two-character
    ''' language codes from ADB+4, and from ADB+24 one Integer address per delivery type. Each
    ''' address points to nbLanguage length-prefixed labels, one per language, so Delivery(i)(k) is
    ''' the label of type i in language Langues(k).
    ''' </summary>
    Private Sub GetCatalogBlockDelivery(ByVal nUnit As Integer, ByVal ADB As Integer, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        ' Recupere la pos. ds la BD des chaines de caracteres correspondant aux labels des delivery
        ' Recupere la pos. ds la BD des chaines de caracteres correspondant aux labels des LANGUAGES
        Dim nbDelivery As Short, nbLanguage As Short, i As Integer, iPos As Integer, j As Integer, LS As Short, DeliveryType As String, Langue As String
        FileGet(nUnit, nbDelivery, ADB)
        FileGet(nUnit, nbLanguage, ADB + 2)
        Catalogue.Langues = New List(Of String)
        Catalogue.Langues.Clear()
        For i = 1 To nbLanguage
            ' Codes are 2 bytes each, so the area up to ADB+24 holds at most 10 codes before the
            ' address table begins.
            Langue = Mod_Tools.FileGetString(nUnit, ADB + 4 + 2 * (i - 1), 2).Trim
            Catalogue.Langues.Add(Langue)
        Next i
        Catalogue.nbDelivery = nbDelivery
        If nbDelivery > 0 Then
            ReDim Catalogue.Delivery(nbDelivery - 1)

            For i = 1 To nbDelivery
                'Recupere l'adresse du Bloc des DELIVERY
                Catalogue.Delivery(i - 1) = New List(Of String)
                Catalogue.Delivery(i - 1).Clear()
                iPos = ADB + 24 + 4 * (i - 1)
                ' j first holds the label address read from the table. It is copied to iPos before
                ' the inner loop reuses j as its counter.
                FileGet(nUnit, j, iPos)
                iPos = j

                For j = 1 To nbLanguage
                    FileGet(nUnit, LS, iPos)
                    DeliveryType = Mod_Tools.FileGetString(nUnit, iPos + 2, LS).Trim
                    Catalogue.Delivery(i - 1).Add(DeliveryType)
                    ' Steps over the 2-byte length and the label to reach the next language's
                    ' label.
                    iPos = iPos + (2 + LS)
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' Reads the software list (a Short count, then fixed labels of nCSoft characters from ASF+2).
    ''' IndSoft records the 0-based position of the label that equals OptionsDataBase.FiltreSoft
    ''' after trimming, or -1 if none does. For example, labels A, B, C with filter B give IndSoft =
    ''' 1. With nSoft &lt;= 0, IndSoft is not set here.
    ''' </summary>
    Private Sub GetCatalogBlockSoft(ByVal nUnit As Integer, ByVal ASF As Integer, ByVal nCSoft As Short, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        Dim ThisSoftIsInTheList As Boolean, i As Integer, nSoft As Short, lengthSoft As Integer

        FileGet(nUnit, nSoft, ASF)
        Catalogue.nbSoft = nSoft

        If nSoft > 0 Then
            ReDim Catalogue.SoftLab(nSoft - 1)
            For i = 0 To nSoft - 1
                lengthSoft = ASF + 2 + (i) * nCSoft
                Catalogue.SoftLab(i) = Mod_Tools.FileGetString(nUnit, lengthSoft, nCSoft).Trim
            Next i
            '   Determiner l'indice du nom de Software
            ThisSoftIsInTheList = False
            i = -1
            ' i starts at -1 and is incremented before use, so the search stops on the first match
            ' with i at that label's index.
            While i < nSoft - 1 And Not ThisSoftIsInTheList
                i = i + 1
                ThisSoftIsInTheList = (OptionsDataBase.FiltreSoft.Trim = Catalogue.SoftLab(i).Trim)
            End While
            If ThisSoftIsInTheList Then
                Catalogue.IndSoft = i
            Else
                Catalogue.IndSoft = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up one profile by range and label in NomFichier without loading the whole catalogue.
    ''' lOK is True only if the range is found and the profile is found in it. Exceptions are not
    ''' reported, so a read failure shows no message and the outputs keep whatever was assigned
    ''' before the failure.
    ''' </summary>
    Public Sub RecupereProfileNewBase(ByVal NomFichier As String, ByVal Gamme As String, ByVal Profile As String _
            , ByRef lOK As Boolean _
            , ByRef Ht As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rc As Double, ByRef iStandard() As Integer)

        Dim nUnit As Integer = 11, ASBi As Integer
        lOK = False

        '     Ouverture de la Base
        If IO.File.Exists(NomFichier) Then
            Try
                FileOpen(nUnit, NomFichier, OpenMode.Binary, OpenAccess.Read)

                ' BinaryAddressGamme sets lOK; the profile search sets it back to False on a miss.
                ASBi = BinaryAddressGamme(nUnit, Gamme, lOK)
                If lOK Then
                    GetProfileBlock(nUnit, ASBi, Profile, lOK, Ht, Bf, Tf, Tw, Rc, iStandard)
                End If
            Catch Excp As Exception
            Finally : FileClose(nUnit)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Scans the range block at ASBi (a Short count, an Integer record length, records from ASBi+6)
    ''' for the first record whose trimmed label equals Profile. The record layout matches
    ''' GetCatalogBlockProfile_I: label, 19 Singles, the delivery Shorts, then the standard flags.
    ''' </summary>
    Private Sub GetProfileBlock(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal Profile As String, ByRef lOK As Boolean _
            , ByRef Ht As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rc As Double, ByRef iStandard() As Integer)
        Dim ASP As Integer, ASL As Integer, ht1 As Single, b1 As Single, tf1 As Single, tw1 As Single, rc1 As Single, [iS] As Short
        Dim j As Integer, NP As String, Found As Boolean, AdrProf As Integer, LgRec As Integer
        Dim TMP As Short, lPC As Short, nCLab As Short, nCSt As Short

        ' Header byte 62 holds the label width shared by all profile records.
        FileGet(nUnit, nCLab, 62)
        FileGet(nUnit, lPC, ASBi)
        FileGet(nUnit, LgRec, ASBi + TOI)

        FileGet(nUnit, ASP, 34)
        FileGet(nUnit, ASL, 38)
        ' TMP is the delivery count stored at the delivery block address and is used to skip the
        ' delivery flags inside a record. nCSt is the standards count at the standards block.
        FileGet(nUnit, TMP, ASP)
        FileGet(nUnit, nCSt, ASL)

        j = 0 : Found = False

        While j < lPC And Not Found
            j += 1
            ' For example, with ASBi = 5000 and LgRec = 150, record 2 starts at 5000 + 6 + 150 =
            ' 5156.
            AdrProf = ASBi + TOI + TOL + (j - 1) * LgRec
            NP = Mod_Tools.FileGetString(nUnit, AdrProf, nCLab).Trim()
            Found = (NP = Profile)
        End While
        If Found Then
            FileGet(nUnit, ht1, AdrProf + nCLab)
            FileGet(nUnit, b1, AdrProf + nCLab + TOS)
            FileGet(nUnit, tf1, AdrProf + nCLab + TOS * 2)
            FileGet(nUnit, tw1, AdrProf + nCLab + TOS * 3)
            FileGet(nUnit, rc1, AdrProf + nCLab + TOS * 4)

            ' Dimensions are scaled by KUNITBD, as in the full catalogue load.
            Ht = ht1 * KUNITBD
            Bf = b1 * KUNITBD
            Tf = tf1 * KUNITBD
            Tw = tw1 * KUNITBD
            Rc = rc1 * KUNITBD

            If nCSt > 0 Then
                ' iStandard is resized and filled only when nCSt > 0; otherwise the caller's array
                ' is left untouched.
                ReDim iStandard(nCSt - 1)
                For j = 0 To nCSt - 1
                    ' Standard flags follow the 19 Singles and the TMP delivery Shorts. For
                    ' example, with nCLab = 20, TMP = 3 and j = 0: AdrProf + 20 + 76 + 6 = AdrProf
                    ' + 102.
                    FileGet(nUnit, [iS], AdrProf + nCLab + TOS * 19 + (TOI * (TMP + j)))
                    iStandard(j) = [iS]
                Next
            End If
        Else
            lOK = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the same range-then-profile lookup as RecupereProfileNewBase on the CHS catalogue file
    ''' named in FileMEMBER, returning Dext and t.
    ''' </summary>
    Public Sub RecupereCHS(ByVal Gamme As String, ByVal Profile As String _
            , ByRef lOK As Boolean _
            , ByRef Dext As Double, ByRef t As Double, ByRef iStandard() As Integer)

        Dim nUnit As Integer = 11, ASBi As Integer
        lOK = False
        '     Ouverture de la Base
        If IO.File.Exists(FileMEMBER.CHSections) Then
            Try
                FileOpen(nUnit, FileMEMBER.CHSections, OpenMode.Binary, OpenAccess.Read)

                ASBi = BinaryAddressGamme(nUnit, Gamme, lOK)
                If lOK Then
                    GetProfileBlock_CHS(nUnit, ASBi, Profile, lOK, Dext, t, iStandard)
                End If
            Catch Excp As Exception
            Finally : FileClose(nUnit)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Circular hollow records carry two Singles after the label, so the standard flags start at
    ''' nCLab + 8 plus the skipped delivery flags.
    ''' </summary>
    Private Sub GetProfileBlock_CHS(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal Profile As String, ByRef lOK As Boolean _
            , ByRef Dext As Double, ByRef t As Double, ByRef iStandard() As Integer)
        Dim ASP As Integer, ASL As Integer, Dext1 As Single, t1 As Single, [iS] As Short
        Dim j As Integer, NP As String, Found As Boolean, AdrProf As Integer, LgRec As Integer
        Dim TMP As Short, lPC As Short, nCLab As Short, nCSt As Short

        FileGet(nUnit, nCLab, 62)
        FileGet(nUnit, lPC, ASBi)
        ' Lecture de la longueur d'enregistrement
        FileGet(nUnit, LgRec, ASBi + TOI)
        ' Lecture d'adresse sous-blocs
        FileGet(nUnit, ASP, 34)
        FileGet(nUnit, ASL, 38)
        FileGet(nUnit, TMP, ASP)
        ' Lecture longueur tableau standard de la norme acier
        FileGet(nUnit, nCSt, ASL)
        '   Recherche du profil
        j = 0 : Found = False
        While j < lPC And Not Found
            j += 1
            AdrProf = ASBi + TOI + TOL + (j - 1) * LgRec
            NP = Mod_Tools.FileGetString(nUnit, AdrProf, nCLab).Trim()
            Found = (NP = Profile)
        End While
        If Found Then
            FileGet(nUnit, Dext1, AdrProf + nCLab)
            FileGet(nUnit, t1, AdrProf + nCLab + TOS)
            Dext = Dext1 * KUNITBD
            t = t1 * KUNITBD
            If nCSt > 0 Then
                ReDim iStandard(nCSt - 1)
                For j = 0 To nCSt - 1
                    FileGet(nUnit, [iS], AdrProf + nCLab + TOS * 2 + (TOI * (TMP + j)))
                    iStandard(j) = [iS]
                Next
            End If
        Else
            lOK = False
        End If
    End Sub


    ''' <summary>
    ''' Runs the same lookup on the SHS catalogue file, returning four scaled values.
    ''' </summary>
    Public Sub RecupereSHS(ByVal Gamme As String, ByVal Profile As String _
                , ByRef lOK As Boolean _
                , ByRef b As Double, ByRef t As Double, ByRef rint As Double, ByRef rext As Double, ByRef iStandard() As Integer)

        Dim nUnit As Integer = 11, ASBi As Integer
        lOK = False
        '     Ouverture de la Base
        If IO.File.Exists(FileMEMBER.SHSections) Then
            Try
                FileOpen(nUnit, FileMEMBER.SHSections, OpenMode.Binary, OpenAccess.Read)

                ASBi = BinaryAddressGamme(nUnit, Gamme, lOK)
                If lOK Then
                    GetProfileBlock_SHS(nUnit, ASBi, Profile, lOK, b, t, rint, rext, iStandard)
                End If
            Catch Excp As Exception
            Finally : FileClose(nUnit)
            End Try
        End If
    End Sub
    Private Sub GetProfileBlock_SHS(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal Profile As String, ByRef lOK As Boolean _
            , ByRef b As Double, ByRef t As Double, ByRef rint As Double, ByRef rext As Double, ByRef iStandard() As Integer)
        Dim ASP As Integer, ASL As Integer, b1 As Single, t1 As Single, rint1 As Single, rext1 As Single, [iS] As Short
        Dim j As Integer, NP As String, Found As Boolean, AdrProf As Integer, LgRec As Integer
        Dim TMP As Short, lPC As Short, nCLab As Short, nCSt As Short

        FileGet(nUnit, nCLab, 62)
        FileGet(nUnit, lPC, ASBi)
        ' Lecture de la longueur d'enregistrement
        FileGet(nUnit, LgRec, ASBi + TOI)
        ' Lecture d'adresse sous-blocs
        FileGet(nUnit, ASP, 34)
        FileGet(nUnit, ASL, 38)
        FileGet(nUnit, TMP, ASP)
        ' Lecture longueur tableau standard de la norme acier
        FileGet(nUnit, nCSt, ASL)
        '   Recherche du profil
        j = 0 : Found = False
        While j < lPC And Not Found
            j += 1
            AdrProf = ASBi + TOI + TOL + (j - 1) * LgRec
            NP = Mod_Tools.FileGetString(nUnit, AdrProf, nCLab).Trim
            Found = (NP = Profile)
        End While
        If Found Then
            FileGet(nUnit, b1, AdrProf + nCLab)
            FileGet(nUnit, t1, AdrProf + nCLab + TOS)
            FileGet(nUnit, rint1, AdrProf + nCLab + TOS * 2)
            FileGet(nUnit, rext1, AdrProf + nCLab + TOS * 3)
            b = b1 * KUNITBD
            t = t1 * KUNITBD
            rint = rint1 * KUNITBD
            rext = rext1 * KUNITBD
            If nCSt > 0 Then
                ReDim iStandard(nCSt - 1)
                For j = 0 To nCSt - 1
                    ' Four Singles (b, t, rint, rext) precede the delivery and standard flags. For
                    ' example, with nCLab = 20, TMP = 3 and j = 1: AdrProf + 20 + 16 + 8 = AdrProf
                    ' + 44.
                    FileGet(nUnit, [iS], AdrProf + nCLab + TOS * 4 + (TOI * (TMP + j)))
                    iStandard(j) = [iS]
                Next
            End If
        Else
            lOK = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the same lookup on the RHS catalogue file, returning five scaled values.
    ''' </summary>
    Public Sub RecupereRHS(ByVal Gamme As String, ByVal Profile As String _
                 , ByRef lOK As Boolean _
                 , ByRef b As Double, ByRef h As Double, ByRef t As Double, ByRef rint As Double, ByRef rext As Double, ByRef iStandard() As Integer)

        Dim nUnit As Integer = 11, ASBi As Integer
        lOK = False
        '     Ouverture de la Base
        If IO.File.Exists(FileMEMBER.RHSections) Then
            Try
                FileOpen(nUnit, FileMEMBER.RHSections, OpenMode.Binary, OpenAccess.Read)

                ASBi = BinaryAddressGamme(nUnit, Gamme, lOK)
                If lOK Then
                    GetProfileBlock_RHS(nUnit, ASBi, Profile, lOK, b, h, t, rint, rext, iStandard)
                End If
            Catch Excp As Exception
            Finally : FileClose(nUnit)
            End Try
        End If
    End Sub
    Private Sub GetProfileBlock_RHS(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal Profile As String, ByRef lOK As Boolean _
            , ByRef b As Double, ByRef h As Double, ByRef t As Double, ByRef rint As Double, ByRef rext As Double, ByRef iStandard() As Integer)
        Dim ASP As Integer, ASL As Integer, b1 As Single, h1 As Single, t1 As Single, rint1 As Single, rext1 As Single, [iS] As Short
        Dim j As Integer, NP As String, Found As Boolean, AdrProf As Integer, LgRec As Integer
        Dim TMP As Short, lPC As Short, nCLab As Short, nCSt As Short

        FileGet(nUnit, nCLab, 62)
        FileGet(nUnit, lPC, ASBi)
        ' Lecture de la longueur d'enregistrement
        FileGet(nUnit, LgRec, ASBi + TOI)
        ' Lecture d'adresse sous-blocs
        FileGet(nUnit, ASP, 34)
        FileGet(nUnit, ASL, 38)
        FileGet(nUnit, TMP, ASP)
        ' Lecture longueur tableau standard de la norme acier
        FileGet(nUnit, nCSt, ASL)
        '   Recherche du profil
        j = 0 : Found = False
        While j < lPC And Not Found
            j += 1
            AdrProf = ASBi + TOI + TOL + (j - 1) * LgRec
            NP = Mod_Tools.FileGetString(nUnit, AdrProf, nCLab).Trim
            Found = (NP = Profile)
        End While
        If Found Then
            FileGet(nUnit, b1, AdrProf + nCLab)
            FileGet(nUnit, h1, AdrProf + nCLab + TOS)
            FileGet(nUnit, t1, AdrProf + nCLab + TOS * 2)
            FileGet(nUnit, rint1, AdrProf + nCLab + TOS * 3)
            FileGet(nUnit, rext1, AdrProf + nCLab + TOS * 4)
            b = b1 * KUNITBD
            h = h1 * KUNITBD
            t = t1 * KUNITBD

            rint = rint1 * KUNITBD
            rext = rext1 * KUNITBD
            If nCSt > 0 Then
                ReDim iStandard(nCSt - 1)
                For j = 0 To nCSt - 1
                    ' Five Singles precede the flags in an RHS record, so the standard flags start
                    ' at nCLab + 20 plus the delivery flags.
                    FileGet(nUnit, [iS], AdrProf + nCLab + TOS * 5 + (TOI * (TMP + j)))
                    iStandard(j) = [iS]
                Next
            End If
        Else
            lOK = False
        End If
    End Sub


    ''' <summary>
    ''' Finds the block address of range Gamme. The range directory starts at the address in header
    ''' byte 30 with a Short count, followed by entries of lgProf characters (header byte 60) plus
    ''' an Integer address. Returns that address with lOk True, or -1 with lOk False. Header and
    ''' count reads go to file number 11 directly, while names and the result use nUnit, so nUnit
    ''' must be 11, as every caller here passes.
    ''' </summary>
    Private Function BinaryAddressGamme(ByVal nUnit As Integer, ByVal Gamme As String, ByRef lOk As Boolean) As Integer
        Dim ASL As Integer
        Dim NbL As Short
        Dim GammeProfil As String
        Dim i As Short, AdrGamme As Integer
        Dim Trouve As Boolean = False

        '  Recuperer l'adresse d'acces au sous bloc Gamme
        FileGet(11, ASL, 30)
        Dim lgProf As Short

        FileGet(11, lgProf, 60)
        '
        FileGet(11, NbL, ASL)
        i = 0

        While i < NbL And Not Trouve
            i += 1
            ' Entry i starts at ASL + 2 + (i - 1) * (lgProf + 4). For example, lgProf = 12 and i =
            ' 3 give ASL + 34, and that entry's address follows at ASL + 46.
            AdrGamme = ASL + TOI + (i - 1) * (lgProf + TOL)
            GammeProfil = Mod_Tools.FileGetString(nUnit, AdrGamme, lgProf).Trim
            Trouve = (GammeProfil = Gamme)
        End While
        If Trouve Then
            FileGet(nUnit, BinaryAddressGamme, AdrGamme + lgProf)
            lOk = True
        Else
            lOk = False : BinaryAddressGamme = -1
        End If
    End Function
#End Region

    ''' <summary>
    ''' Reads version and format from both files into OptionsDataBase, then ends the program with
    ''' End if either file could not be read or either format differs from
    ''' VersionMEMBER.NewDtBFormat. Both files are always read, so each failing file shows its own
    ''' message before the program ends.
    ''' </summary>
    Public Sub CheckFormatAndIndiceNewDTB(ByVal NomFileSections As String, ByVal NomFileSteels As String)
        Dim lOK As Boolean = True, lOKSteels As Boolean

        ExtraireVersionFormatBtBase(NomFileSections, OptionsDataBase.VersionBaseProfiles, lOKSteels)
        If Not lOKSteels Then lOK = False
        ExtraireVersionFormatBtBase(NomFileSteels, OptionsDataBase.VersionBaseAciers, lOKSteels)
        If Not lOKSteels Then lOK = False

        If lOK Then
            If OptionsDataBase.VersionBaseAciers.Format <> VersionMEMBER.NewDtBFormat Or OptionsDataBase.VersionBaseProfiles.Format <> VersionMEMBER.NewDtBFormat Then
                MessageBox.Show("The format of Steels and profiles databases not consistent with the present version of software" & vbCr & _
                            "Installation directory may be corrupted" & vbCr & "Please contact software support")
                End
            End If
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' Runs the same check over the three hollow-section catalogues and the hollow-section steel
    ''' file. OrElse stops at the first mismatching format, but all four files have already been
    ''' read by then.
    ''' </summary>
    Public Sub CheckFormatAndIndiceNewDTB_HS(ByVal NomFileCHSections As String, ByVal NomFileSHSections As String, ByVal NomFileRHSections As String, ByVal NomFileHSSteels As String)
        Dim lOK As Boolean = True, lOKSteels As Boolean
        ExtraireVersionFormatBtBase(NomFileCHSections, OptionsDataBase.VersionBaseCHS, lOKSteels)
        If Not lOKSteels Then lOK = False
        ExtraireVersionFormatBtBase(NomFileSHSections, OptionsDataBase.VersionBaseSHS, lOKSteels)
        If Not lOKSteels Then lOK = False
        ExtraireVersionFormatBtBase(NomFileRHSections, OptionsDataBase.VersionBaseRHS, lOKSteels)
        If Not lOKSteels Then lOK = False
        ExtraireVersionFormatBtBase(NomFileHSSteels, OptionsDataBase.VersionBaseAciersHS, lOKSteels)
        If Not lOKSteels Then lOK = False
        If lOK Then
            If OptionsDataBase.VersionBaseCHS.Format <> VersionMEMBER.NewDtBFormat OrElse
                OptionsDataBase.VersionBaseSHS.Format <> VersionMEMBER.NewDtBFormat OrElse
                OptionsDataBase.VersionBaseRHS.Format <> VersionMEMBER.NewDtBFormat OrElse
                OptionsDataBase.VersionBaseAciersHS.Format <> VersionMEMBER.NewDtBFormat Then

                MessageBox.Show("The format of Steels and profiles databases not consistent with the present version of software" & vbCr & _
                            "Installation directory may be corrupted" & vbCr & "Please contact software support")
                End
            End If
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' Opens BaseName on file number 11, reads the version text and format, and parses them into
    ''' InfoDtB. lOK is False when the file is missing or reading fails, and a message is shown in
    ''' both cases.
    ''' </summary>
    Public Sub ExtraireVersionFormatBtBase(ByVal BaseName As String, ByRef InfoDtB As strucVersionDtB, ByRef lOK As Boolean)
        Dim StrVersion As String = String.Empty, iFormat As Short, Unit = 11
        lOK = True
        If IO.File.Exists(BaseName) Then
            Try
                ' OpenShare.LockWrite keeps other processes from writing the file while its header
                ' is read.
                FileOpen(Unit, BaseName, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite)
                '    Lecture de l'enregistrement de l'indice et de l'année
                ExtraireFormatIndiceDtB(Unit, iFormat, StrVersion)
                '    Extraction des informations dans la structure Version
                AnalyseInfoVersion(StrVersion, iFormat, InfoDtB)
            Catch excp As Exception
                MessageBox.Show("Error reading file " & BaseName & " " & excp.Message)
                lOK = False
            Finally : FileClose(Unit)
            End Try
        Else
            MessageBox.Show("File " & BaseName & " not found in installation directory")
            lOK = False
        End If
    End Sub

    ''' <summary>
    ''' The header record holds the version text in bytes 1 to 7 and the format Short at byte 8.
    ''' </summary>
    Public Sub ExtraireFormatIndiceDtB(ByVal nUNit As Integer, ByRef iFormat As Short, ByRef strVersion As String)
        ' Lecture de la version associée au fichier de la base acier
        strVersion = Mod_Tools.FileGetString(nUNit, 1, SIZEVERSION).Trim
        FileGet(nUNit, iFormat, SIZEVERSION + 1)
    End Sub

    ''' <summary>
    ''' Splits the version text at its first underscore: the part before becomes Year and the part
    ''' after becomes Indice, so "24_5" gives 24 and 5. Without an underscore both keep their
    ''' previous values. A non-numeric part makes CInt throw before Format is set, and the caller
    ''' reports it as a read error.
    ''' </summary>
    Public Sub AnalyseInfoVersion(ByVal strVersion As String, ByVal iFormat As Short, ByRef InfoVersion As strucVersionDtB)
        '    Analyse de la chaine de caractere de l'enregistrement 1
        Dim Lg As Integer, iPos As Integer

        Lg = strVersion.Length
        iPos = strVersion.IndexOf("_")
        If iPos > -1 Then
            InfoVersion.Year = CInt(strVersion.Substring(0, iPos))
            InfoVersion.Indice = CInt(strVersion.Substring(iPos + 1, Lg - iPos - 1))
        End If
        InfoVersion.Format = iFormat
    End Sub

    ''' <summary>
    ''' Loads the whole I-section catalogue into Catalogue.Series. Header bytes 30, 34, 38 and 42
    ''' give the range directory, delivery, standards and software block addresses; bytes 60, 62 and
    ''' 64 give the range-name, profile-label and software-label widths. The three blocks are read
    ''' before any range because their counts size every profile record and IndSoft decides each
    ''' profile's software flag. Any error shows a message and leaves Series partly filled.
    ''' </summary>
    Public Sub InitialiseCatalogue_AM(ByVal NomFichier As String, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        Dim ASBi As Integer, AdresseDebutBase As Integer, ANB As Integer, ANBG As Integer, ADB As Integer
        Dim nGammes As Short, nCp As Short, AG As Short, nCSoft As Short
        Dim NomGamme As String
        Dim GammeI As strucGamme
        Catalogue.Series = New Dictionary(Of String, strucGamme)
        Catalogue.Series.Clear()
        '   Ouverture du fichier Catalogue
        Try
            If IO.File.Exists(NomFichier) Then
                FileOpen(11, NomFichier, OpenMode.Binary, OpenAccess.Read)
                '   Lecture d'adresse du bloc de données
                FileGet(11, AdresseDebutBase, 30)
                ' Adresse du bloc Livraisons
                FileGet(11, ADB, 34)
                ' Adresse du sous bloc des Standards
                FileGet(11, ANB, 38)
                '   Adresse du bloc Soft
                FileGet(11, ANBG, 42)
                '   Nbre Gammes
                FileGet(11, nGammes, AdresseDebutBase)
                FileGet(11, AG, 60)
                FileGet(11, nCp, 62)
                FileGet(11, nCSoft, 64)
                Catalogue.nbGammes = nGammes
                '
                Call GetCatalogBlockStandard(11, ANB, Catalogue)
                Call GetCatalogBlockDelivery(11, ADB, Catalogue)
                Call GetCatalogBlockSoft(11, ANBG, nCSoft, Catalogue)
                '
                For i = 1 To nGammes
                    NomGamme = Mod_Tools.FileGetString(11, AdresseDebutBase + 2 + (i - 1) * (AG + 4), AG).Trim
                    ' A default strucGamme is added first. Passing Series(NomGamme) ByRef then
                    ' lets VB write the filled value back through the indexer after the call. A
                    ' repeated range name makes Add throw and stops the load.
                    Catalogue.Series.Add(NomGamme, GammeI)
                    ' The range's block address follows its name in the directory entry. For
                    ' example, with AG = 12 and i = 2, the name is at base + 18 and the address at
                    ' base + 30.
                    FileGet(11, ASBi, AdresseDebutBase + 2 + ((i - 1) * (AG + 4) + AG))
                    Call GetCatalogBlockGamme_I(11, ASBi, nCp, Catalogue.nbDelivery, Catalogue.nbStandard, Catalogue.nbSoft, Catalogue.Series(NomGamme), Catalogue.IndSoft)
                Next
            End If
        Catch : MessageBox.Show("Erreur Lecture Fichier " & NomFichier)
        Finally : FileClose(11)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one range's profiles: reads the profile count and record length at ASBi, decodes each
    ''' record, creates a rolled catalogue cls_Section from the scaled Ht, Bf, Tf, Tw and Rc, and
    ''' copies the flag arrays into it. The temporary arrays are reused for every record but copied
    ''' element by element, so each section gets its own arrays. A repeated label makes Add throw.
    ''' </summary>
    Private Sub GetCatalogBlockGamme_I(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal nCp As Short _
        , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer _
        , ByRef Gamme As strucGamme, ByVal ThisSoftIndex As Integer)
        Dim Label As String = ""
        Dim tc As Integer
        Dim Ht As Single, Bf As Single, Tf As Single, Tw As Single, Rc As Single, G As Single, A As Single, d As Single, Iy As Single, WEly As Single
        Dim WPly As Single, RGirY As Single, AvZ As Single, Iz As Single, WElz As Single, WPlz As Single, RGirZ As Single, It As Single, Iw As Single
        Dim IndDeliv() As Short, IndStandard() As Short, IndSoft() As Short, nj As Integer, ib As Integer, jp As Short
        Dim AdresseProfile As Integer

        ' ReDim to count - 1 gives an empty array when a count is 0, so the matching loops below
        ' do nothing.
        ReDim IndDeliv(nbDelivery - 1)
        ReDim IndStandard(nbStandard - 1)
        ReDim IndSoft(nbSoft - 1)

        ' Lecture du nombre de profils
        FileGet(nUnit, jp, ASBi)
        ' Lecture longueur enregistrement
        FileGet(nUnit, AdresseProfile, ASBi + TOI)
        Gamme.nbProfiles = jp
        Gamme.Profiles = New Dictionary(Of String, cls_Section)
        Gamme.Profiles.Clear()
        For ib = 0 To jp - 1
            ' Records lie LgRec bytes apart after the Short count and the Integer length. Here
            ' AdresseProfile holds that record length, read at ASBi + 2.
            tc = ASBi + TOI + TOL + ib * AdresseProfile
            ' Lecture des caractéristiques du profil
            GetCatalogBlockProfile_I(nUnit, tc, nCp, nbDelivery, nbStandard, nbSoft, Label _
                        , Ht, Bf, Tf, Tw, Rc, G, A, d, Iy, WEly, WPly, RGirY, AvZ, Iz, WElz, WPlz _
                        , RGirZ, It, Iw, IndDeliv, IndStandard, IndSoft)
            Gamme.Profiles.Add(Label, New cls_Section(enu_TypeOfProfile.Rolled_Catalogue, String.Empty _
                    , Label, Ht * KUNITBD, Bf * KUNITBD, Tf * KUNITBD, Tw * KUNITBD, Rc * KUNITBD))

            ReDim Gamme.Profiles(Label).IDelivery(nbDelivery - 1)
            For nj = 0 To nbDelivery - 1
                Gamme.Profiles(Label).IDelivery(nj) = IndDeliv(nj)
            Next nj
            ReDim Gamme.Profiles(Label).IStandard(nbStandard - 1)
            For nj = 0 To nbStandard - 1
                Gamme.Profiles(Label).IStandard(nj) = IndStandard(nj)
            Next nj
            If ThisSoftIndex >= 0 AndAlso ThisSoftIndex < IndSoft.Length AndAlso IndSoft(ThisSoftIndex) = 1 Then ' Strategic decision to force the software to appear as not compatible if IndSoft == 0; Even if the BD can change
                Gamme.Profiles(Label).lSoftCompatible = True
            Else
                Gamme.Profiles(Label).lSoftCompatible = False
            End If
        Next ib
    End Sub
    ''' <summary>
    ''' Decodes one I-section record: a label of nCp characters, 19 consecutive Singles, then three
    ''' runs of Shorts for delivery, standard and software flags, with ib walking those runs. For
    ''' example, with nCp = 20, nbDelivery = 3 and nbStandard = 4, the delivery flags sit at +96,
    ''' the standard flags at +102 and the software flags at +110. The arrays must already be sized
    ''' to the counts.
    ''' </summary>
    Private Sub GetCatalogBlockProfile_I(ByVal nUnit As Integer, ByVal ASBPj As Integer, ByVal nCp As Short _
        , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer _
        , ByRef Label As String _
        , ByRef Ht As Single, ByRef Bf As Single, ByRef Tf As Single, ByRef Tw As Single, ByRef Rc As Single, ByRef G As Single, ByRef A As Single, ByRef d As Single, ByRef Iy As Single, ByRef WEly As Single _
        , ByRef WPly As Single, ByRef RGirY As Single, ByRef AvZ As Single, ByRef Iz As Single, ByRef WElz As Single, ByRef WPlz As Single, ByRef RGirZ As Single, ByRef It As Single, ByRef Iw As Single _
        , ByRef IndDeliv() As Short, ByRef IndStandard() As Short, ByRef IndSoft() As Short)
        Dim ig As Integer, j As Integer, is1 As Integer, ib As Integer

        Dim IndexSoft As Short
        ib = ASBPj + nCp + TOS * 19
        Label = Mod_Tools.FileGetString(nUnit, ASBPj, nCp).Trim
        FileGet(nUnit, Ht, ASBPj + nCp)
        FileGet(nUnit, Bf, ASBPj + nCp + TOS)
        FileGet(nUnit, Tf, ASBPj + nCp + 2 * TOS)
        FileGet(nUnit, Tw, ASBPj + nCp + 3 * TOS)
        FileGet(nUnit, Rc, ASBPj + nCp + 4 * TOS)
        FileGet(nUnit, G, ASBPj + nCp + 5 * TOS)
        FileGet(nUnit, A, ASBPj + nCp + 6 * TOS)
        FileGet(nUnit, d, ASBPj + nCp + 7 * TOS)
        FileGet(nUnit, Iy, ASBPj + nCp + 8 * TOS)
        FileGet(nUnit, WEly, ASBPj + nCp + 9 * TOS)
        FileGet(nUnit, WPly, ASBPj + nCp + 10 * TOS)
        FileGet(nUnit, RGirY, ASBPj + nCp + 11 * TOS)
        FileGet(nUnit, AvZ, ASBPj + nCp + 12 * TOS)
        FileGet(nUnit, Iz, ASBPj + nCp + 13 * TOS)
        FileGet(nUnit, WElz, ASBPj + nCp + 14 * TOS)
        FileGet(nUnit, WPlz, ASBPj + nCp + 15 * TOS)
        FileGet(nUnit, RGirZ, ASBPj + nCp + 16 * TOS)
        FileGet(nUnit, It, ASBPj + nCp + 17 * TOS)
        FileGet(nUnit, Iw, ASBPj + nCp + 18 * TOS)
        For ig = 0 To nbDelivery - 1
            FileGet(nUnit, IndDeliv(ig), ib + ig * TOI)
        Next ig
        ib = ib + nbDelivery * TOI
        For is1 = 0 To nbStandard - 1
            FileGet(nUnit, IndStandard(is1), ib + is1 * TOI)
        Next is1
        ib = ib + nbStandard * TOI
        For j = 0 To nbSoft - 1
            FileGet(nUnit, IndexSoft, ib + j * TOI)
            IndSoft(j) = IndexSoft
        Next j
    End Sub


    ''' <summary>
    ''' Performs the same load as InitialiseCatalogue_AM for the circular hollow catalogue, using
    ''' its own range and record decoders.
    ''' </summary>
    Public Sub InitialiseCatalogue_CHS(ByVal NomFichier As String, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        Dim ASBi As Integer, AdresseDebutBase As Integer, ANB As Integer, ANBG As Integer, ADB As Integer
        Dim nGammes As Short, nCp As Short, AG As Short, nCSoft As Short
        Dim NomGamme As String
        Dim GammeI As strucGamme
        Catalogue.Series = New Dictionary(Of String, strucGamme)
        Catalogue.Series.Clear()
        '   Ouverture du fichier Catalogue
        Try
            If IO.File.Exists(NomFichier) Then
                FileOpen(11, NomFichier, OpenMode.Binary, OpenAccess.Read)
                '   Lecture d'adresse du bloc de données
                FileGet(11, AdresseDebutBase, 30)
                ' Adresse du bloc Livraisons
                FileGet(11, ADB, 34)
                ' Adresse du sous bloc des Standards
                FileGet(11, ANB, 38)
                '   Adresse du bloc Soft
                FileGet(11, ANBG, 42)
                '   Nbre Gammes
                FileGet(11, nGammes, AdresseDebutBase)
                FileGet(11, AG, 60)
                FileGet(11, nCp, 62)
                FileGet(11, nCSoft, 64)
                Catalogue.nbGammes = nGammes
                '
                Call GetCatalogBlockStandard(11, ANB, Catalogue)
                Call GetCatalogBlockDelivery(11, ADB, Catalogue)
                Call GetCatalogBlockSoft(11, ANBG, nCSoft, Catalogue)
                '
                For i = 1 To nGammes
                    NomGamme = Mod_Tools.FileGetString(11, AdresseDebutBase + 2 + (i - 1) * (AG + 4), AG).Trim
                    Catalogue.Series.Add(NomGamme, GammeI)
                    FileGet(11, ASBi, AdresseDebutBase + 2 + ((i - 1) * (AG + 4) + AG))
                    Call GetCatalogBlockGamme_CHS(11, ASBi, nCp, Catalogue.nbDelivery, Catalogue.nbStandard, Catalogue.nbSoft, Catalogue.Series(NomGamme), Catalogue.IndSoft)
                Next
            End If
        Catch : MessageBox.Show("Erreur Lecture Fichier " & NomFichier)
        Finally : FileClose(11)
        End Try
    End Sub
    ''' <summary>
    ''' Each profile becomes a CHS catalogue cls_Section built from the scaled Dext and t. Flag
    ''' copying and the software test work as in the I-section range.
    ''' </summary>
    Private Sub GetCatalogBlockGamme_CHS(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal nCp As Short _
    , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer _
    , ByRef Gamme As strucGamme, ByVal ThisSoftIndex As Integer)

        Dim tc As Integer, Dext As Double, t As Double
        Dim IndDeliv() As Short, IndStandard() As Short, IndSoft() As Short, nj As Integer, ib As Integer, jp As Short
        Dim AdresseProfile As Integer
        Dim Label As String = ""
        ReDim IndDeliv(nbDelivery - 1)
        ReDim IndStandard(nbStandard - 1)
        ReDim IndSoft(nbSoft - 1)
        ' Lecture du nombre de profils
        FileGet(nUnit, jp, ASBi)
        ' Lecture longueur enregistrement
        FileGet(nUnit, AdresseProfile, ASBi + TOI)
        Gamme.nbProfiles = jp
        Gamme.Profiles = New Dictionary(Of String, cls_Section)

        Gamme.Profiles.Clear()
        For ib = 0 To jp - 1
            tc = ASBi + TOI + TOL + ib * AdresseProfile
            Call GetCatalogBlockProfile_CHS(nUnit, tc, nCp, nbDelivery, nbStandard, nbSoft, Label, Dext, t, IndDeliv, IndStandard, IndSoft)
            Gamme.Profiles.Add(Label, New cls_Section(enu_TypeOfProfile.CHS_Catalogue, String.Empty, Label, Dext * KUNITBD, t * KUNITBD))
            ReDim Gamme.Profiles(Label).IDelivery(nbDelivery - 1)
            For nj = 0 To nbDelivery - 1
                Gamme.Profiles(Label).IDelivery(nj) = IndDeliv(nj)
            Next nj
            ReDim Gamme.Profiles(Label).IStandard(nbStandard - 1)
            For nj = 0 To nbStandard - 1
                Gamme.Profiles(Label).IStandard(nj) = IndStandard(nj)
            Next nj
            If ThisSoftIndex >= 0 AndAlso ThisSoftIndex < IndSoft.Length AndAlso IndSoft(ThisSoftIndex) = 1 Then
                Gamme.Profiles(Label).lSoftCompatible = True
            Else
                Gamme.Profiles(Label).lSoftCompatible = False
            End If
        Next ib
    End Sub

    ''' <summary>
    ''' A CHS record holds the label, two Singles, then the delivery, standard and software flags.
    ''' For example, nCp = 20 and nbDelivery = 3 put the standard flags at +34.
    ''' </summary>
    Private Sub GetCatalogBlockProfile_CHS(ByVal nUnit As Integer, ByVal ASBPj As Integer, ByVal nCp As Short _
        , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer, ByRef Label As String _
        , ByRef Dext As Single, ByRef t As Single _
        , ByRef IndDeliv() As Short, ByRef IndStandard() As Short, ByRef IndSoft() As Short)
        Dim ig As Integer, is1 As Integer, ib As Integer, j As Integer, IndexSoft As Short

        ib = ASBPj + nCp + TOS * 2
        Label = Mod_Tools.FileGetString(nUnit, ASBPj, nCp).Trim
        FileGet(nUnit, Dext, ASBPj + nCp)
        FileGet(nUnit, t, ASBPj + nCp + TOS)
        For ig = 0 To nbDelivery - 1
            FileGet(nUnit, IndDeliv(ig), ib + ig * TOI)
        Next ig
        ib = ib + nbDelivery * TOI
        For is1 = 0 To nbStandard - 1
            FileGet(nUnit, IndStandard(is1), ib + is1 * TOI)
        Next is1
        ib = ib + nbStandard * TOI
        For j = 0 To nbSoft - 1
            FileGet(nUnit, IndexSoft, ib + j * TOI)
            IndSoft(j) = IndexSoft
        Next j
    End Sub


    ''' <summary>
    ''' Performs the same load as InitialiseCatalogue_AM for the square hollow catalogue.
    ''' </summary>
    Public Sub InitialiseCatalogue_SHS(ByVal NomFichier As String, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        Dim ASBi As Integer, AdresseDebutBase As Integer, ANB As Integer, ANBG As Integer, ADB As Integer
        Dim nGammes As Short, nCp As Short, AG As Short, nCSoft As Short
        Dim NomGamme As String
        Dim GammeI As strucGamme
        Catalogue.Series = New Dictionary(Of String, strucGamme)
        Catalogue.Series.Clear()
        '   Ouverture du fichier Catalogue
        Try
            If IO.File.Exists(NomFichier) Then
                FileOpen(11, NomFichier, OpenMode.Binary, OpenAccess.Read)
                '   Lecture d'adresse du bloc de données
                FileGet(11, AdresseDebutBase, 30)
                ' Adresse du bloc Livraisons
                FileGet(11, ADB, 34)
                ' Adresse du sous bloc des Standards
                FileGet(11, ANB, 38)
                '   Adresse du bloc Soft
                FileGet(11, ANBG, 42)
                '   Nbre Gammes
                FileGet(11, nGammes, AdresseDebutBase)
                FileGet(11, AG, 60)
                FileGet(11, nCp, 62)
                FileGet(11, nCSoft, 64)
                Catalogue.nbGammes = nGammes
                '
                Call GetCatalogBlockStandard(11, ANB, Catalogue)
                Call GetCatalogBlockDelivery(11, ADB, Catalogue)
                Call GetCatalogBlockSoft(11, ANBG, nCSoft, Catalogue)
                '
                For i = 1 To nGammes
                    NomGamme = Mod_Tools.FileGetString(11, AdresseDebutBase + 2 + (i - 1) * (AG + 4), AG).Trim
                    Catalogue.Series.Add(NomGamme, GammeI)
                    FileGet(11, ASBi, AdresseDebutBase + 2 + ((i - 1) * (AG + 4) + AG))
                    Call GetCatalogBlockGamme_SHS(11, ASBi, nCp, Catalogue.nbDelivery, Catalogue.nbStandard, Catalogue.nbSoft, Catalogue.Series(NomGamme), Catalogue.IndSoft)
                Next
            End If
        Catch : MessageBox.Show("Erreur Lecture Fichier " & NomFichier)
        Finally : FileClose(11)
        End Try
    End Sub
    ''' <summary>
    ''' Each profile becomes an SHS catalogue cls_Section built from four scaled values; the flags
    ''' are handled as in the other ranges.
    ''' </summary>
    Private Sub GetCatalogBlockGamme_SHS(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal nCp As Short _
        , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer _
        , ByRef Gamme As strucGamme, ByVal ThisSoftIndex As Integer)

        Dim tc As Integer, b As Double, t As Double, rint As Double, rext As Double
        Dim IndDeliv() As Short, IndStandard() As Short, IndSoft() As Short, nj As Integer, ib As Integer, jp As Short
        Dim AdresseProfile As Integer
        Dim Label As String = ""
        ReDim IndDeliv(nbDelivery - 1)
        ReDim IndStandard(nbStandard - 1)
        ReDim IndSoft(nbSoft - 1)
        ' Lecture du nombre de profils
        FileGet(nUnit, jp, ASBi)
        ' Lecture longueur enregistrement
        FileGet(nUnit, AdresseProfile, ASBi + TOI)
        Gamme.nbProfiles = jp
        Gamme.Profiles = New Dictionary(Of String, cls_Section)
        Gamme.Profiles.Clear()
        For ib = 0 To jp - 1
            tc = ASBi + TOI + TOL + ib * AdresseProfile
            Call GetCatalogBlockProfile_SHS(nUnit, tc, nCp, nbDelivery, nbStandard, nbSoft, Label, b, t, rint, rext _
                    , IndDeliv, IndStandard, IndSoft)
            Gamme.Profiles.Add(Label, New cls_Section(enu_TypeOfProfile.SHS_Catalogue, String.Empty, Label, b * KUNITBD, t * KUNITBD, rint * KUNITBD, rext * KUNITBD))
            ReDim Gamme.Profiles(Label).IDelivery(nbDelivery - 1)
            For nj = 0 To nbDelivery - 1
                Gamme.Profiles(Label).IDelivery(nj) = IndDeliv(nj)
            Next nj
            ReDim Gamme.Profiles(Label).IStandard(nbStandard - 1)
            For nj = 0 To nbStandard - 1
                Gamme.Profiles(Label).IStandard(nj) = IndStandard(nj)
            Next nj
            If ThisSoftIndex >= 0 AndAlso ThisSoftIndex < IndSoft.Length AndAlso IndSoft(ThisSoftIndex) = 1 Then
                Gamme.Profiles(Label).lSoftCompatible = True
            Else
                Gamme.Profiles(Label).lSoftCompatible = False
            End If
        Next ib
    End Sub

    ''' <summary>
    ''' Four Singles follow the label, so the flags start at nCp + 16.
    ''' </summary>
    Private Sub GetCatalogBlockProfile_SHS(ByVal nUnit As Integer, ByVal ASBPj As Integer, ByVal nCp As Short _
        , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer, ByRef Label As String _
        , ByRef b As Single, ByRef t As Single, ByRef rint As Single, ByRef rext As Single _
        , ByRef IndDeliv() As Short, ByRef IndStandard() As Short, ByRef IndSoft() As Short)
        Dim ig As Integer, is1 As Integer, ib As Integer, j As Integer, IndexSoft As Short
        ib = ASBPj + nCp + TOS * 4
        Label = Mod_Tools.FileGetString(nUnit, ASBPj, nCp).Trim
        FileGet(nUnit, b, ASBPj + nCp)
        FileGet(nUnit, t, ASBPj + nCp + TOS)
        FileGet(nUnit, rint, ASBPj + nCp + TOS * 2)
        FileGet(nUnit, rext, ASBPj + nCp + TOS * 3)

        For ig = 0 To nbDelivery - 1
            FileGet(nUnit, IndDeliv(ig), ib + ig * TOI)
        Next ig
        ib = ib + nbDelivery * TOI
        For is1 = 0 To nbStandard - 1
            FileGet(nUnit, IndStandard(is1), ib + is1 * TOI)
        Next is1
        ib = ib + nbStandard * TOI
        For j = 0 To nbSoft - 1
            FileGet(nUnit, IndexSoft, ib + j * TOI)
            IndSoft(j) = IndexSoft
        Next j
    End Sub

    ''' <summary>
    ''' Performs the same load as InitialiseCatalogue_AM for the rectangular hollow catalogue.
    ''' </summary>
    Public Sub InitialiseCatalogue_RHS(ByVal NomFichier As String, ByRef Catalogue As Mod_Declarations.strucCatalogue)
        Dim ASBi As Integer, AdresseDebutBase As Integer, ANB As Integer, ANBG As Integer, ADB As Integer
        Dim nGammes As Short, nCp As Short, AG As Short, nCSoft As Short
        Dim NomGamme As String
        Dim GammeI As strucGamme
        Catalogue.Series = New Dictionary(Of String, strucGamme)
        Catalogue.Series.Clear()
        '   Ouverture du fichier Catalogue
        Try
            If IO.File.Exists(NomFichier) Then
                FileOpen(11, NomFichier, OpenMode.Binary, OpenAccess.Read)
                '   Lecture d'adresse du bloc de données
                FileGet(11, AdresseDebutBase, 30)
                ' Adresse du bloc Livraisons
                FileGet(11, ADB, 34)
                ' Adresse du sous bloc des Standards
                FileGet(11, ANB, 38)
                '   Adresse du bloc Soft
                FileGet(11, ANBG, 42)
                '   Nbre Gammes
                FileGet(11, nGammes, AdresseDebutBase)
                FileGet(11, AG, 60)
                FileGet(11, nCp, 62)
                FileGet(11, nCSoft, 64)
                Catalogue.nbGammes = nGammes
                '
                Call GetCatalogBlockStandard(11, ANB, Catalogue)
                Call GetCatalogBlockDelivery(11, ADB, Catalogue)
                Call GetCatalogBlockSoft(11, ANBG, nCSoft, Catalogue)
                '
                For i = 1 To nGammes
                    NomGamme = Mod_Tools.FileGetString(11, AdresseDebutBase + 2 + (i - 1) * (AG + 4), AG).Trim
                    Catalogue.Series.Add(NomGamme, GammeI)
                    FileGet(11, ASBi, AdresseDebutBase + 2 + ((i - 1) * (AG + 4) + AG))
                    Call GetCatalogBlockGamme_RHS(11, ASBi, nCp, Catalogue.nbDelivery, Catalogue.nbStandard, Catalogue.nbSoft, Catalogue.Series(NomGamme), Catalogue.IndSoft)
                Next
            End If
        Catch : MessageBox.Show("Erreur Lecture Fichier " & NomFichier)
        Finally : FileClose(11)
        End Try
    End Sub
    ''' <summary>
    ''' Each profile becomes an RHS catalogue cls_Section built from five scaled values; the flags
    ''' are handled as in the other ranges.
    ''' </summary>
    Private Sub GetCatalogBlockGamme_RHS(ByVal nUnit As Integer, ByVal ASBi As Integer, ByVal nCp As Short _
    , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer _
    , ByRef Gamme As strucGamme, ByVal ThisSoftIndex As Integer)

        Dim tc As Integer, b As Double, h As Double, t As Double, rint As Double, rext As Double
        Dim IndDeliv() As Short, IndStandard() As Short, IndSoft() As Short, nj As Integer, ib As Integer, jp As Short
        Dim AdresseProfile As Integer
        Dim Label As String = ""
        ReDim IndDeliv(nbDelivery - 1)
        ReDim IndStandard(nbStandard - 1)
        ReDim IndSoft(nbSoft - 1)
        ' Lecture du nombre de profils
        FileGet(nUnit, jp, ASBi)
        ' Lecture longueur enregistrement
        FileGet(nUnit, AdresseProfile, ASBi + TOI)
        Gamme.nbProfiles = jp
        Gamme.Profiles = New Dictionary(Of String, cls_Section)
        Gamme.Profiles.Clear()
        For ib = 0 To jp - 1
            tc = ASBi + TOI + TOL + ib * AdresseProfile
            Call GetCatalogBlockProfile_RHS(nUnit, tc, nCp, nbDelivery, nbStandard, nbSoft, Label, b, h, t, rint, rext, IndDeliv, IndStandard, IndSoft)
            Gamme.Profiles.Add(Label, New cls_Section(enu_TypeOfProfile.RHS_Catalogue, String.Empty, Label, b * KUNITBD, h * KUNITBD, t * KUNITBD, rint * KUNITBD, rext * KUNITBD, True))
            ReDim Gamme.Profiles(Label).IDelivery(nbDelivery - 1)
            For nj = 0 To nbDelivery - 1
                Gamme.Profiles(Label).IDelivery(nj) = IndDeliv(nj)
            Next nj
            ReDim Gamme.Profiles(Label).IStandard(nbStandard - 1)
            For nj = 0 To nbStandard - 1
                Gamme.Profiles(Label).IStandard(nj) = IndStandard(nj)
            Next nj
            If ThisSoftIndex >= 0 AndAlso ThisSoftIndex < IndSoft.Length AndAlso IndSoft(ThisSoftIndex) = 1 Then
                Gamme.Profiles(Label).lSoftCompatible = True
            Else
                Gamme.Profiles(Label).lSoftCompatible = False
            End If
        Next ib
    End Sub

    ''' <summary>
    ''' Five Singles follow the label, so the flags start at nCp + 20. For example, nCp = 20 and
    ''' nbDelivery = 3 put the standard flags at +46.
    ''' </summary>
    Private Sub GetCatalogBlockProfile_RHS(ByVal nUnit As Integer, ByVal ASBPj As Integer, ByVal nCp As Short _
    , ByVal nbDelivery As Integer, ByVal nbStandard As Integer, ByVal nbSoft As Integer, ByRef Label As String _
    , ByRef b As Single, ByRef h As Single, ByRef t As Single, ByRef rint As Single, ByRef rext As Single _
    , ByRef IndDeliv() As Short, ByRef IndStandard() As Short, ByRef IndSoft() As Short)
        Dim ig As Integer, is1 As Integer, ib As Integer, j As Integer, IndexSoft As Short
        ib = ASBPj + nCp + TOS * 5
        Label = Mod_Tools.FileGetString(nUnit, ASBPj, nCp).Trim

        FileGet(nUnit, b, ASBPj + nCp)
        FileGet(nUnit, h, ASBPj + nCp + TOS)
        FileGet(nUnit, t, ASBPj + nCp + TOS * 2)
        FileGet(nUnit, rint, ASBPj + nCp + TOS * 3)
        FileGet(nUnit, rext, ASBPj + nCp + TOS * 4)

        For ig = 0 To nbDelivery - 1
            FileGet(nUnit, IndDeliv(ig), ib + ig * TOI)
        Next ig
        ib = ib + nbDelivery * TOI
        For is1 = 0 To nbStandard - 1
            FileGet(nUnit, IndStandard(is1), ib + is1 * TOI)
        Next is1
        ib = ib + nbStandard * TOI
        For j = 0 To nbSoft - 1
            FileGet(nUnit, IndexSoft, ib + j * TOI)
            IndSoft(j) = IndexSoft
        Next j
    End Sub

End Module
