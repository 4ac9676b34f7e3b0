' Holds the whole description of one member (identification, geometry, drawing section, composite
' section, welded-profile catalogue, restraints, load cases, fire data, factors and the three
' combination lists) and writes it as a keyed text file. The copy constructor builds new lists and
' new section, restraint, load-case and combination objects, so list edits on a copy leave the
' source's lists untouched. IsModified and IsSaved keep lIsModified and the trailing "*" of Title
' in step. SaveMemberEnCoursInFile builds every block through Ligne, AddProfileLines, AddPRSLines
' and AddCombinationLines, writes the lines in one call, then calls IsSaved. FindProfile and
' ReadSteel rebuild a section and its steel from a dictionary keyed with the same prefixes, and
' the drawing helpers read the Ht, Tf and Tw values that InitialiseGraphicalSection sets.
Option Explicit On
Imports System.Drawing.Drawing2D

''' <summary>
''' Données de la barre : géométrie, section, chargements, feu, coefficients et combinaisons.
''' </summary>
Partial Public Class cls_Member

    ''' <summary>
    ''' Shown on the member's tab and in the main window caption; IsModified appends a trailing "*"
    ''' and IsSaved removes it, so the value may or may not end with a star.
    ''' </summary>
    Public Title As String
    ''' <summary>
    ''' Target path of SaveMemberEnCoursInFile; DirectoryName ignores it while it is empty or
    ''' IsNewFile is True.
    ''' </summary>
    Public FileName As String
    Public IsNewFile As Boolean
    ''' <summary>
    ''' Set by IsModified and cleared by IsSaved, always together with adding or removing the "*" in
    ''' Title.
    ''' </summary>
    Public lIsModified As Boolean
    ''' <summary>
    ''' A new member takes the last entry of VERSIONS; the save writes that last entry too, not this
    ''' field.
    ''' </summary>
    Public Version As Double

    Public UserName As String
    Public Company As String
    Public JobTitle As String
    Public Reference As String

    Public ElementType As Enum_ElementTypes
    Public Length As Double
    Public LeftWidth As Double
    Public RightWidth As Double
    Public TypeOfSupport As Enum_TypeOfSupport
    Public BendingAxis As Enum_BendingAxis
    Public Orientation As Enum_Orientation
    Public BucklingLength As Double
    Public WeightIsTakenIntoAccount As Boolean

    Public Section As cls_Section   'Section de dessin de la barre ; son TypeOfProfile donne la famille (I, CHS, SHS, RHS)
    Public CompositeSection As cls_CompositeSection
    ''' <summary>
    ''' Welded profiles defined by their dimensions, keyed by label; each becomes a numbered PRS
    ''' entry in both #PRSCATALOGUE and #CALCULATION.
    ''' </summary>
    Public CataloguePRSDimensions As Dictionary(Of String, cls_Section)

    ''' <summary>
    ''' Kept apart from LoadCases.Count; the save writes LoadCases.Count and never this field.
    ''' </summary>
    Public nbLoadCases As Integer
    ''' <summary>
    ''' Zero-based index of the load case being edited; a new member starts on the first one.
    ''' </summary>
    Public indLoadCaseEnCours As Integer

    Public Fire As cls_Fire
    Public ECFactors As strucEurocodesFactors
    Public Gamma As strucCoefficientsPartiels
    Public NDCperso As struc_NDCperso

    ''' <summary>
    ''' Ultimate, serviceability and fire combinations; when saved, each combination writes one
    ''' coefficient per entry of LoadCases, in the same order.
    ''' </summary>
    Public CombinaisonsELU As List(Of cls_Combinaison)
    Public CombinaisonsELS As List(Of cls_Combinaison)
    Public CombinaisonsELF As List(Of cls_Combinaison)

    'Crayon du contour de la barre et des maintiens
    Private MyPenContour As New Pen(Color.Black, 1)

    'Hauteur de la section de dessin par défaut, en m
    Private Const HAUTEURDESSIN As Double = 0.3

#Region "Constructeurs"

    ''' <summary>
    ''' Barre vide, à remplir par OpenMemberFile.
    ''' </summary>
    Public Sub New()
        ' Delegates to the titled constructor with an empty title; while Title stays empty,
        ' IsModified adds no star to it.
        Me.New(String.Empty)
    End Sub

    ''' <summary>
    ''' Nouvelle barre acier : section, section mixte, maintiens, cas de charges, feu, coefficients
    ''' et listes de combinaisons sont créés ; NewSection les règle ensuite selon le type choisi.
    ''' </summary>
    Public Sub New(ByVal MyTitle As String)
        Title = MyTitle
        FileName = String.Empty
        IsNewFile = True
        lIsModified = False
        ' GetUpperBound(0) picks the last element: with three entries in VERSIONS this is the one
        ' at index 2.
        Version = VERSIONS(VERSIONS.GetUpperBound(0))

        UserName = String.Empty
        Company = String.Empty
        JobTitle = String.Empty
        Reference = String.Empty

        ' Defaults of a new member: a simply supported steel member bent about yy, vertical, with
        ' its self-weight included.
        ElementType = Enum_ElementTypes.Steel
        TypeOfSupport = Enum_TypeOfSupport.SimplySupported
        BendingAxis = Enum_BendingAxis.yy
        Orientation = Enum_Orientation.Vertical
        WeightIsTakenIntoAccount = True

        ' The drawing section starts as a rolled catalogue profile; InitialiseGraphicalSection
        ' later gives it dimensions proportional to the drawing height.
        Section = New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)
        CompositeSection = New cls_CompositeSection()
        CataloguePRSDimensions = New Dictionary(Of String, cls_Section)

        LateralRestraints = New cls_LateralRestraints(Length)
        LoadCases = New List(Of cls_LoadCase)
        ' Counts the G case that ReinitialiseRestraintsAndLoads gives every new member.
        nbLoadCases = 1
        indLoadCaseEnCours = 0
        SelectedProfiles = New List(Of cls_Section)
        ' -1 means no selected profile is shown; the value is saved as NBSHOWINNDC.
        indNDCProfile = -1

        Fire = New cls_Fire
        ' The member's factors start from the global EurocodesFactors and GammaFactors.
        ECFactors = EurocodesFactors
        Gamma = GammaFactors

        CombinaisonsELU = New List(Of cls_Combinaison)
        CombinaisonsELS = New List(Of cls_Combinaison)
        CombinaisonsELF = New List(Of cls_Combinaison)
    End Sub

    ''' <summary>
    ''' Copie complète (Fichier > Dupliquer, et fenêtres qui travaillent sur une copie) : chaque
    ''' objet et chaque liste est recréé, la copie ne partage rien avec MyMember.
    ''' </summary>
    Public Sub New(ByVal MyMember As cls_Member)
        ' Scalars are assigned directly; every dictionary and list is a new instance filled with
        ' items built by their own copy constructors.
        With MyMember
            Title = .Title
            FileName = .FileName
            IsNewFile = .IsNewFile
            lIsModified = .lIsModified
            Version = .Version

            UserName = .UserName
            Company = .Company
            JobTitle = .JobTitle
            Reference = .Reference

            ElementType = .ElementType
            Length = .Length
            LeftWidth = .LeftWidth
            RightWidth = .RightWidth
            TypeOfSupport = .TypeOfSupport
            BendingAxis = .BendingAxis
            Orientation = .Orientation
            BucklingLength = .BucklingLength
            WeightIsTakenIntoAccount = .WeightIsTakenIntoAccount

            Section = New cls_Section(.Section)
            CompositeSection = New cls_CompositeSection(.CompositeSection)
            ' Each catalogue entry keeps its label key but receives a new section object.
            CataloguePRSDimensions = New Dictionary(Of String, cls_Section)
            For Each kvp As KeyValuePair(Of String, cls_Section) In .CataloguePRSDimensions
                CataloguePRSDimensions.Add(kvp.Key, New cls_Section(kvp.Value))
            Next

            LateralRestraints = New cls_LateralRestraints(.LateralRestraints)
            LoadCases = New List(Of cls_LoadCase)
            For Each aLoadCase As cls_LoadCase In .LoadCases
                LoadCases.Add(New cls_LoadCase(aLoadCase))
            Next
            nbLoadCases = .nbLoadCases
            indLoadCaseEnCours = .indLoadCaseEnCours
            SelectedProfiles = New List(Of cls_Section)
            For Each aSection As cls_Section In .SelectedProfiles
                SelectedProfiles.Add(New cls_Section(aSection))
            Next
            indNDCProfile = .indNDCProfile

            ' The fire data is rebuilt from the source's element type as well as its Fire object.
            Fire = New cls_Fire(.ElementType, .Fire)
            ' The factor groups and NDCperso are assigned directly, not rebuilt through a
            ' constructor like the objects above.
            ECFactors = .ECFactors
            Gamma = .Gamma
            NDCperso = .NDCperso

            CombinaisonsELU = New List(Of cls_Combinaison)
            For Each aComb As cls_Combinaison In .CombinaisonsELU
                CombinaisonsELU.Add(New cls_Combinaison(aComb))
            Next
            CombinaisonsELS = New List(Of cls_Combinaison)
            For Each aComb As cls_Combinaison In .CombinaisonsELS
                CombinaisonsELS.Add(New cls_Combinaison(aComb))
            Next
            CombinaisonsELF = New List(Of cls_Combinaison)
            For Each aComb As cls_Combinaison In .CombinaisonsELF
                CombinaisonsELF.Add(New cls_Combinaison(aComb))
            Next
        End With
    End Sub

#End Region

#Region "Etat du fichier"

    ''' <summary>
    ''' La barre a changé : le titre prend son "*" (Enregistrer n'écrit que dans ce cas) et la
    ''' section mixte est à recalculer.
    ''' </summary>
    Public Sub IsModified()
        ' Example: "Beam" becomes "Beam*"; a second call leaves "Beam*" as it is because its last
        ' character is already "*". AndAlso keeps an empty title from being indexed.
        lIsModified = True
        If Title <> String.Empty AndAlso Title(Title.Length - 1) <> "*" Then Title = Title & "*"
        ' Any change marks the composite section as not calculated; that flag is what the save
        ' writes as CALCULATED.
        CompositeSection.lCalculated = False
        ' L'onglet de la barre en cours et le titre de la fenêtre affichent son titre, "*" compris
        If indMemberEnCours > -1 AndAlso indMemberEnCours < tabMembers.Count AndAlso tabMembers(indMemberEnCours) Is Me _
            AndAlso frm_MAIN.TabPage_Member.SelectedTab IsNot Nothing Then frm_MAIN.TabPage_Member.SelectedTab.Text = Title : frm_MAIN.Text = InformationMEMBER.SoftwareName & " - " & Title
    End Sub

    ''' <summary>
    ''' La barre est enregistrée : le titre perd son "*".
    ''' </summary>
    Public Sub IsSaved()
        ' IsNewFile becomes False, so DirectoryName now returns the folder of FileName.
        lIsModified = False
        IsNewFile = False
        ' TitleWithoutStar undoes the "*" that IsModified added.
        Title = TitleWithoutStar(Title)
    End Sub

    ''' <summary>
    ''' Répertoire du fichier de la barre, ou le répertoire de travail pour une barre jamais
    ''' enregistrée.
    ''' </summary>
    Public Function DirectoryName() As String
        ' A never-saved member and an empty FileName both fall back to DirectoryMEMBER.Working, so
        ' GetDirectoryName only ever receives a non-empty path.
        If IsNewFile OrElse FileName = String.Empty Then Return DirectoryMEMBER.Working
        Return System.IO.Path.GetDirectoryName(FileName)
    End Function

#End Region

#Region "Dessin"

    ''' <summary>
    ''' Section de dessin de la barre, selon sa famille (Section.TypeOfProfile) : un profilé en I
    ''' de HAUTEURDESSIN de haut pour l'acier, la hauteur de la section mixte pour les barres
    ''' mixtes. Les parois d'un profil creux se dessinent comme les semelles d'un I.
    ''' </summary>
    Public Sub InitialiseGraphicalSection()
        ' Steel members, and composite members whose dimension below is not positive, keep the 0.3
        ' m default.
        Dim ht As Double = HAUTEURDESSIN

        ' Encased members use the composite height, Circular_I and CHS_I an outer diameter; each
        ' replaces the default only when positive.
        If ElementType = Enum_ElementTypes.FullyEncased OrElse ElementType = Enum_ElementTypes.PartiallyEncased Then
            If CompositeSection.h() > 0 Then ht = CompositeSection.h()
        ElseIf ElementType = Enum_ElementTypes.Circular_I Then
            If CompositeSection.DextPoteauCirculaire > 0 Then ht = CompositeSection.DextPoteauCirculaire
        ElseIf ElementType = Enum_ElementTypes.CHS_I Then
            If CompositeSection.CHS_Exterior.Dext > 0 Then ht = CompositeSection.CHS_Exterior.Dext
        End If

        ' Every dimension derives from ht so that I-sections and hollow sections draw at the same
        ' size. Example with ht = 0.3: Bf = 0.15, Tf = t = 0.015, Tw = 0.01, and Dext, H and B are
        ' all 0.3; the radii are set to zero.
        With Section
            .Ht = ht
            .Bf = ht / 2
            .Tf = ht / 20
            .Tw = ht / 30
            .Rc = 0
            .Dext = ht
            .H = ht
            .B = ht
            .t = ht / 20
            .Rext = 0
            .Rint = 0
        End With
    End Sub

    ''' <summary>
    ''' Boîte de la barre dessinée, en unités du modèle : de 0 à Length, du bas au haut de la
    ''' section de dessin. lAvecCharges ajoute au-dessus la place des flèches de charges (au plus
    ''' 1,5 fois la hauteur de la section, comme dans Draw).
    ''' </summary>
    Public Sub ValeursEnveloppes(ByRef xMin As Single, ByRef xMax As Single, ByRef yMin As Single, ByRef yMax As Single, ByVal lAvecCharges As Boolean)
        ' x spans the member length and y the drawing height. Example: Length 6 and Ht 0.3 give 0
        ' to 6 by 0 to 0.3, or 0 to 0.75 with lAvecCharges (0.3 + 1.5 × 0.3).
        xMin = 0
        xMax = CSng(Length)
        yMin = 0
        yMax = CSng(Section.Ht)
        If lAvecCharges Then yMax += CSng(1.5 * Section.Ht)
    End Sub

    ''' <summary>
    ''' Ame de la barre vue suivant yy : bande entre les deux semelles, sur toute la longueur.
    ''' </summary>
    Private Sub DrawMemberWithoutFlanges(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal MyParAff As strucAffichage, ByVal yReference As Double)
        ' Drawn between the inner faces of the flanges, from yReference + Tf to yReference + Ht −
        ' Tf: 0.015 to 0.285 above yReference for the default 0.3 m section.
        AddRectanglePlein(MyGr, MyBrush, MyPenContour, 0, yReference + Section.Tf, Length, yReference + Section.Ht - Section.Tf, MyParAff, True, True)
    End Sub

    ''' <summary>
    ''' Les deux semelles (ou parois) de la barre vue suivant yy.
    ''' </summary>
    Private Sub DrawFlanges(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal MyParAff As strucAffichage, ByVal yReference As Double)
        ' Bottom flange from yReference to yReference + Tf; the top one ends at yReference + Ht.
        ' With DrawMemberWithoutFlanges, the three bands cover the full height without
        ' overlapping.
        AddRectanglePlein(MyGr, MyBrush, MyPenContour, 0, yReference, Length, yReference + Section.Tf, MyParAff, True, True)
        AddRectanglePlein(MyGr, MyBrush, MyPenContour, 0, yReference + Section.Ht - Section.Tf, Length, yReference + Section.Ht, MyParAff, True, True)
    End Sub

    ''' <summary>
    ''' Barre vue suivant zz : la semelle sur toute la hauteur, l'âme marquée à mi-hauteur.
    ''' </summary>
    Private Sub DrawMemberZZ(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal MyParAff As strucAffichage, ByVal yReference As Double)
        ' A full-height rectangle, then two lines Tw apart centred on mid-height. With Ht 0.3 and
        ' Tw 0.01 they lie 0.145 and 0.155 above yReference.
        AddRectanglePlein(MyGr, MyBrush, MyPenContour, 0, yReference, Length, yReference + Section.Ht, MyParAff, True, True)
        AddLigne(MyGr, MyPenContour, 0, yReference + Section.Ht / 2 - Section.Tw / 2, Length, yReference + Section.Ht / 2 - Section.Tw / 2, MyParAff)
        AddLigne(MyGr, MyPenContour, 0, yReference + Section.Ht / 2 + Section.Tw / 2, Length, yReference + Section.Ht / 2 + Section.Tw / 2, MyParAff)
    End Sub

    ''' <summary>
    ''' Appuis : un encastrement à gauche pour une console, sinon un triangle sous chaque
    ''' extrémité (x1 et x2), de la hauteur de la moitié de la section.
    ''' </summary>
    Private Sub DrawSupport(ByRef MyGr As Graphics, ByVal MyColor As Color, ByVal x1 As Double, ByVal x2 As Double, ByVal yReference As Double, ByVal htSection As Double, ByVal MyTypeOfSupport As Enum_TypeOfSupport, ByVal MyParAff As strucAffichage)
        ' MyPen is used only for the cantilever, while the triangles are outlined with
        ' MyPenContour. The two local GDI objects are disposed at the end; the shared MyPenContour
        ' is not.
        Dim MyPen As New Pen(MyColor, 1)
        Dim MyBrush As New SolidBrush(MyColor)

        ' A cantilever draws a single fixed end at x1; x2 plays no part in that case.
        If MyTypeOfSupport = Enum_TypeOfSupport.Cantilever Then
            AddCantilever(MyGr, MyPen, x1, yReference, htSection, 0, MyParAff)
        Else
            ' Each triangle has its apex at (x, yReference) and a base htSection/2 lower and
            ' htSection/2 wide. With htSection 0.3, the base runs from x − 0.075 to x + 0.075,
            ' 0.15 below.
            For Each x As Double In New Double() {x1, x2}
                ' Model coordinates become screen points through xEcran and yEcran before the GDI
                ' calls.
                Dim pts() As PointF = {New PointF(xEcran(MyParAff, x), yEcran(MyParAff, yReference)), _
                                       New PointF(xEcran(MyParAff, x - htSection / 4), yEcran(MyParAff, yReference - htSection / 2)), _
                                       New PointF(xEcran(MyParAff, x + htSection / 4), yEcran(MyParAff, yReference - htSection / 2))}
                ' Filling comes before outlining, so the outline is drawn over the fill.
                MyGr.FillPolygon(MyBrush, pts)
                MyGr.DrawPolygon(MyPenContour, pts)
            Next
        End If

        MyBrush.Dispose()
        MyPen.Dispose()
    End Sub

#End Region

#Region "Fichier .a3c"

    ''' <summary>
    ''' Ligne "CLE = valeur" du fichier : réels à la précision complète avec le point décimal
    ''' (OpenMemberFile accepte le point comme la virgule), booléens en 1 / 0, énumérés en entiers.
    ''' </summary>
    Private Function Ligne(ByVal Key As String, ByVal Value As Object) As String
        ' The order of the tests decides the format, and a value takes the first branch that
        ' matches.
        Dim txt As String
        ' The round-trip "R" format with the invariant culture keeps every digit and always uses a
        ' dot: 0.1 gives "0.1" and 6 gives "6". A Single is widened to Double first.
        If TypeOf Value Is Double OrElse TypeOf Value Is Single Then
            txt = CDbl(Value).ToString("R", Globalization.CultureInfo.InvariantCulture)
        ElseIf TypeOf Value Is Boolean Then
            If CBool(Value) Then txt = "1" Else txt = "0"
        ElseIf TypeOf Value Is [Enum] OrElse TypeOf Value Is Short OrElse TypeOf Value Is Integer Then
            txt = CStr(CInt(Value))
        ElseIf Value Is Nothing Then
            txt = String.Empty
        Else
            ' Strings, and any type not tested above such as Long, go through CStr.
            txt = CStr(Value)
        End If
        ' Example result: "LENGTH = 6", with one space on each side of the equals sign.
        Return Key & " = " & txt
    End Function

    ''' <summary>
    ''' Dimensions et acier d'un profilé sous le préfixe donné ("PROFILE", "CHS", "SELECTED 2").
    ''' </summary>
    Private Sub AddProfileLines(ByVal L As List(Of String), ByVal Prefix As String, ByVal MySection As cls_Section)
        ' Writes 20 keys, each being Prefix plus a space, such as "PROFILE HT". The I-section and
        ' hollow-section dimensions are all written whatever the profile type is.
        With MySection
            L.Add(Ligne(Prefix & " GAMME", .Gamme))
            L.Add(Ligne(Prefix & " LABEL", .Etiquette))
            L.Add(Ligne(Prefix & " TYPE", .TypeOfProfile))
            L.Add(Ligne(Prefix & " HT", .Ht))
            L.Add(Ligne(Prefix & " BF", .Bf))
            L.Add(Ligne(Prefix & " TF", .Tf))
            L.Add(Ligne(Prefix & " TW", .Tw))
            L.Add(Ligne(Prefix & " RC", .Rc))
            L.Add(Ligne(Prefix & " DEXT", .Dext))
            L.Add(Ligne(Prefix & " T", .t))
            L.Add(Ligne(Prefix & " B", .B))
            L.Add(Ligne(Prefix & " H", .H))
            L.Add(Ligne(Prefix & " RINT", .Rint))
            L.Add(Ligne(Prefix & " REXT", .Rext))
            ' The steel is stored by its names (grade, quality, product standard, reduction
            ' curve), which ReadSteel looks up again in the steel bases.
            L.Add(Ligne(Prefix & " GRADE", .AcierNew.Nuance))
            L.Add(Ligne(Prefix & " QUALITY", .AcierNew.Qualite))
            L.Add(Ligne(Prefix & " STANDARD", .AcierNew.NormeProduit))
            L.Add(Ligne(Prefix & " REDUCTION", .AcierNew.Reduction))
            L.Add(Ligne(Prefix & " FYUSER", .AcierNew.lUser))
            L.Add(Ligne(Prefix & " FY", .AcierNew.FyImpose))
        End With
    End Sub

    ''' <summary>
    ''' Profilé creux du catalogue (CHS, SHS, RHS), laminé de la base des profilés, ou profil creux
    ''' donné par ses dimensions (lues sous le préfixe). False si le profilé n'est pas trouvé ou si
    ''' une dimension manque.
    ''' </summary>
    Private Function FindProfile(ByVal MyDictionary As Dictionary(Of String, String), ByVal Prefix As String, ByVal MySection As cls_Section) As Boolean
        ' lOK stays False for any profile type that has no case below.
        Dim lOK As Boolean = False
        ' A key missing from MyDictionary raises KeyNotFoundException, which is caught here, so an
        ' absent dimension yields False instead of an error.
        Try
            With MySection
                Select Case .TypeOfProfile
                    ' Catalogue types look up the profile by the Gamme and Etiquette already on
                    ' MySection. lOK is handed to the Transfert call and returned as it comes
                    ' back.
                    Case enu_TypeOfProfile.Rolled_Catalogue
                        .TransfertFromNewBase(.Gamme, .Etiquette, lOK)
                    Case enu_TypeOfProfile.CHS_Catalogue
                        .TransfertFromCatalogueCHS(.Gamme, .Etiquette, lOK)
                    Case enu_TypeOfProfile.SHS_Catalogue
                        .TransfertFromCatalogueSHS(.Gamme, .Etiquette, lOK)
                    Case enu_TypeOfProfile.RHS_Catalogue
                        .TransfertFromCatalogueRHS(.Gamme, .Etiquette, lOK)
                    Case enu_TypeOfProfile.CHS_Dimensions
                        ' A return of 0 from ValideSaisieTextBox counts as accepted. AndAlso stops
                        ' at the first non-zero result, so the remaining texts are not checked.
                        lOK = (ValideSaisieTextBox(MyDictionary(Prefix & " DEXT"), True, False, 0, False, False, 0, False, .Dext) = 0 AndAlso _
                               ValideSaisieTextBox(MyDictionary(Prefix & " T"), True, False, 0, False, False, 0, False, .t) = 0)
                    ' Square and rectangular hollow sections share the same five keys. H, RINT and
                    ' REXT are validated with the second flag set to True, unlike B and T.
                    Case enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                        lOK = (ValideSaisieTextBox(MyDictionary(Prefix & " B"), True, False, 0, False, False, 0, False, .B) = 0 AndAlso _
                               ValideSaisieTextBox(MyDictionary(Prefix & " H"), True, True, 0, False, False, 0, False, .H) = 0 AndAlso _
                               ValideSaisieTextBox(MyDictionary(Prefix & " T"), True, False, 0, False, False, 0, False, .t) = 0 AndAlso _
                               ValideSaisieTextBox(MyDictionary(Prefix & " RINT"), True, True, 0, False, False, 0, False, .Rint) = 0 AndAlso _
                               ValideSaisieTextBox(MyDictionary(Prefix & " REXT"), True, True, 0, False, False, 0, False, .Rext) = 0)
                End Select
            End With
        Catch ex As Exception
            lOK = False
        End Try
        Return lOK
    End Function

    ''' <summary>
    ''' Acier du profilé : nuance, qualité, norme et courbe de réduction, retrouvées dans la base
    ''' des aciers des profilés (I) ou des profils creux, ou fy imposé. Un fichier plus ancien
    ''' donne un indice de nuance numérique : l'acier par défaut du profilé est alors gardé.
    ''' </summary>
    Private Function ReadSteel(ByVal MyDictionary As Dictionary(Of String, String), ByVal Prefix As String, ByVal MySection As cls_Section) As Boolean
        Dim Base As strucBaseAciers
        Try
            ' A numeric GRADE returns True at once, before AcierNew is touched, so the section
            ' keeps its default steel. A missing GRADE key throws and ends in False.
            If IsNumeric(MyDictionary(Prefix & " GRADE")) Then Return True

            ' Rolled and welded I-profiles use NewSteelBase; every other type, including the
            ' hollow sections, uses HSSteelBase.
            Select Case MySection.TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                    Base = NewSteelBase
                Case Else
                    Base = HSSteelBase
            End Select

            ' The text fields are overwritten before any check, so AcierNew has already changed
            ' when the function returns False.
            With MySection.AcierNew
                .Nuance = MyDictionary(Prefix & " GRADE")
                .Qualite = MyDictionary(Prefix & " QUALITY")
                .NormeProduit = MyDictionary(Prefix & " STANDARD")
                .Reduction = MyDictionary(Prefix & " REDUCTION")
                ' lUser is True only for the exact text "1", as Ligne writes it.
                .lUser = (MyDictionary(Prefix & " FYUSER") = "1")
                If ValideSaisieTextBox(MyDictionary(Prefix & " FY"), True, True, 0, False, False, 0, False, .FyImpose) <> 0 Then Return False

                ' Each ContainsKey is tested before the next level is indexed, so an unknown name
                ' gives False here rather than an exception. For example, a known grade with an
                ' unknown quality stops at the second test.
                If Base.Grades IsNot Nothing AndAlso Base.Grades.ContainsKey(.Nuance) AndAlso _
                   Base.Grades(.Nuance).Qualites.ContainsKey(.Qualite) AndAlso _
                   Base.Grades(.Nuance).Qualites(.Qualite).Normes.ContainsKey(.NormeProduit) AndAlso _
                   Base.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv.ContainsKey(.Reduction) Then
                    Dim Red As strucReduction = Base.Grades(.Nuance).Qualites(.Qualite).Normes(.NormeProduit).ReductionCurv(.Reduction)
                    .EpMax = Red.EpMax
                    .iExpert = Red.iExpert
                    .iBase = Red.iBase
                    .iStandard = Red.StIndex
                    ' A new list is built from the curve's ranges, so the section does not hold
                    ' the base's own list object.
                    .Plages = New List(Of strucPlage)(Red.Plages)
                ElseIf Not .lUser Then
                    Return False
                End If
            End With
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Ecrit la barre dans FileName (fichier .a3c) : tous les blocs et toutes les clés que lit
    ''' OpenMemberFile, au numéro de version le plus récent de VERSIONS. La barre est ensuite
    ''' marquée enregistrée.
    ''' </summary>
    Public Sub SaveMemberEnCoursInFile()
        ' All lines are built in memory and written in a single call at the end, so an exception
        ' while building writes nothing.
        Dim L As New List(Of String)
        Dim I, J As Integer

        '#IDENTIFICATION
        L.Add("#IDENTIFICATION")
        ' The file always carries the latest entry of VERSIONS, whatever the Version field holds.
        L.Add(Ligne("VERSION", VERSIONS(VERSIONS.GetUpperBound(0))))
        L.Add(Ligne("USER", UserName))
        L.Add(Ligne("COMPANY", Company))
        L.Add(Ligne("JOBTITLE", JobTitle))
        L.Add(Ligne("REFERENCE", Reference))
        ' A blank line closes each block.
        L.Add(String.Empty)

        '#MEMBERDATA
        L.Add("#MEMBERDATA")
        L.Add(Ligne("LENGTH", Length))
        L.Add(Ligne("LEFTWIDTH", LeftWidth))
        L.Add(Ligne("RIGHTWIDTH", RightWidth))
        L.Add(Ligne("ELEMENTTYPE", ElementType))
        L.Add(Ligne("ORIENTATION", Orientation))
        L.Add(Ligne("TYPEOFSUPPORT", TypeOfSupport))
        L.Add(Ligne("BENDINGAXE", BendingAxis))
        ' Only the profile type of the drawing section is written in this block.
        L.Add(Ligne("PROFILETYPE", Section.TypeOfProfile))
        L.Add(Ligne("BUCKLINGLENGTH", BucklingLength))
        L.Add(String.Empty)

        '#EUROCODES
        L.Add("#EUROCODES")
        With ECFactors
            L.Add(Ligne("WMAXLIM", .WmaxLim))
            L.Add(Ligne("W3LIM", .W3Lim))
            L.Add(Ligne("FLIM", .FLim))
            L.Add(Ligne("ETA", .Eta))
            L.Add(Ligne("BUCKLINGM", .BucklingM))
            L.Add(Ligne("BUCKLINGMN", .BucklingMN))
            L.Add(Ligne("RECOMMENDED", .RecommendedValues))
            L.Add(Ligne("DEFLECTIONSCHECK", .DeflectionsCheck))
            L.Add(Ligne("VIBRATIONSCHECK", .VibrationsCheck))
            L.Add(Ligne("STEELSTANDARD", .SteelStandard))
            L.Add(Ligne("LIVELOADSPERCENT", .LiveLoadsPercent))
            L.Add(Ligne("CORRECTIONFACTOR", .CorrectionFactor))
            L.Add(Ligne("MPL", .PlasticMoment))
            L.Add(Ligne("SECONDORDER", .SecondOrder))
            L.Add(Ligne("MAX2VARIABLES", .lMax2Variables))
            L.Add(Ligne("LTBANALYSIS", .LTBAnslysis))
        End With
        L.Add(String.Empty)

        '#PRSCATALOGUE
        L.Add("#PRSCATALOGUE")
        ' The welded-profile catalogue is written here and again under #CALCULATION.
        AddPRSLines(L)
        L.Add(String.Empty)

        '#COMPOSITE
        If ElementType <> Enum_ElementTypes.Steel Then
            L.Add("#COMPOSITE")
            With CompositeSection
                AddProfileLines(L, "PROFILE", .Section)
                ' Diameters, classes and bar steel grade are written as the values found in their
                ' tables at the stored indices, not as the indices themselves.
                L.Add(Ligne("LONGDIAMETER", LongDiameters(.ind_dLongBars)))
                L.Add(Ligne("TRANSDIAMETER", TransDiameters(.ind_dTransBars)))
                L.Add(Ligne("STRUCCLASS", str_StructuralClass(.StructuralClass)))
                L.Add(Ligne("EXPOCLASS", str_ExposureClass(.ExposureClass)))
                L.Add(Ligne("CONCRETECLASS", str_ConcreteClass(.ConcreteClass)))
                L.Add(Ligne("CSY", .csy))
                L.Add(Ligne("CSZ", .csz))
                L.Add(Ligne("EF", .ef))
                L.Add(Ligne("HC", .hc))
                L.Add(Ligne("BC", .bc))
                L.Add(Ligne("NBLAYERS", .nbLayers))
                L.Add(Ligne("NBBARS", .nbBars))
                ' Only intermediate positions are written: with nbLayers = 4 this gives Z2 = z0(1)
                ' and Z3 = z0(2), and with two layers or fewer it writes none. The Y loop below
                ' works the same way with nbBars.
                For I = 1 To .nbLayers - 2
                    L.Add(Ligne("Z" & I + 1, .z0(I)))
                Next
                For I = 1 To .nbBars - 2
                    L.Add(Ligne("Y" & I + 1, .y0(I)))
                Next
                L.Add(Ligne("BARSSTEELGRADE", str_BarsSteelGrade(.BarsSteelGrade)))
                L.Add(Ligne("T0", .t0))
                L.Add(Ligne("RH", .RH))
                L.Add(Ligne("CALCULATED", .lCalculated))
                L.Add(Ligne("CSC", .csc))
                L.Add(Ligne("NBBARSCIRC", .nbBarsCirculaire))
                L.Add(Ligne("BARSONAXIS", .lBarsOnAxis))
                L.Add(Ligne("CONFINEMENT", .lConfinementCHS))
                L.Add(Ligne("DEXTCIRC", .DextPoteauCirculaire))
                ' The outer tube goes through AddProfileLines with the CHS prefix, just as the
                ' steel profile does with PROFILE.
                AddProfileLines(L, "CHS", .CHS_Exterior)
            End With
            L.Add(String.Empty)
        End If

        '#RESTRAINTS
        L.Add("#RESTRAINTS")
        ' Restraint keys count from 1: the first position is RESTRAINT 1 and its flanges are
        ' RESTRAINT 1 FLANGES.
        With LateralRestraints
            L.Add(Ligne("CONTINUOUS", .IsContinue))
            L.Add(Ligne("NBRESTRAINTS", .xSections.Count))
            For I = 0 To .xSections.Count - 1
                L.Add(Ligne("RESTRAINT " & I + 1, .xSections(I).x))
                L.Add(Ligne("RESTRAINT " & I + 1 & " FLANGES", .xSections(I).RestrainedFlanges))
            Next
        End With
        L.Add(String.Empty)

        '#LOADS
        L.Add("#LOADS")
        L.Add(Ligne("WEIGHT", WeightIsTakenIntoAccount))
        ' Load cases are numbered from 1 as "LC n", and every list of loads is preceded by its
        ' count, so the number of numbered entries that follow is known.
        L.Add(Ligne("NBLOADCASES", LoadCases.Count))
        For I = 0 To LoadCases.Count - 1
            With LoadCases(I)
                Dim LC As String = "LC " & I + 1
                L.Add(Ligne(LC & " NOTATION", .Notation))
                L.Add(Ligne(LC & " DESCRIPTION", .Description))
                L.Add(Ligne(LC & " PSI0", .Psi0))
                L.Add(Ligne(LC & " PSI1", .Psi1))
                L.Add(Ligne(LC & " PSI2", .Psi2))
                L.Add(Ligne(LC & " AXIALFORCE", .AxialForce))
                L.Add(Ligne(LC & " NBCONCENTRATED", .ConcentratedLoads.Count))
                For J = 0 To .ConcentratedLoads.Count - 1
                    L.Add(Ligne(LC & " CONCENTRATED " & J + 1 & " X", .ConcentratedLoads(J).x))
                    L.Add(Ligne(LC & " CONCENTRATED " & J + 1 & " F", .ConcentratedLoads(J).F))
                    L.Add(Ligne(LC & " CONCENTRATED " & J + 1 & " POINT", .ConcentratedLoads(J).LoadApplicationPoint))
                Next
                L.Add(Ligne(LC & " NBDISTRIBUTED", .DistributedLoads.Count))
                For J = 0 To .DistributedLoads.Count - 1
                    L.Add(Ligne(LC & " DISTRIBUTED " & J + 1 & " X1", .DistributedLoads(J).x1))
                    L.Add(Ligne(LC & " DISTRIBUTED " & J + 1 & " X2", .DistributedLoads(J).x2))
                    L.Add(Ligne(LC & " DISTRIBUTED " & J + 1 & " Q1", .DistributedLoads(J).q1))
                    L.Add(Ligne(LC & " DISTRIBUTED " & J + 1 & " Q2", .DistributedLoads(J).q2))
                    L.Add(Ligne(LC & " DISTRIBUTED " & J + 1 & " POINT", .DistributedLoads(J).LoadApplicationPoint))
                Next
                ' EndMoments holds the left moment at index 0 and the right one at index 1;
                ' EndMoments_zz follows the same order.
                L.Add(Ligne(LC & " LEFTMOMENT", .EndMoments(0)))
                L.Add(Ligne(LC & " RIGHTMOMENT", .EndMoments(1)))
                L.Add(Ligne(LC & " SURFACELOAD", .SurfaceLoad))
                ' The zz loads repeat the same layout, with _ZZ added to each key.
                L.Add(Ligne(LC & " NBCONCENTRATED_ZZ", .ConcentratedLoads_zz.Count))
                For J = 0 To .ConcentratedLoads_zz.Count - 1
                    L.Add(Ligne(LC & " CONCENTRATED_ZZ " & J + 1 & " X", .ConcentratedLoads_zz(J).x))
                    L.Add(Ligne(LC & " CONCENTRATED_ZZ " & J + 1 & " F", .ConcentratedLoads_zz(J).F))
                    L.Add(Ligne(LC & " CONCENTRATED_ZZ " & J + 1 & " POINT", .ConcentratedLoads_zz(J).LoadApplicationPoint))
                Next
                L.Add(Ligne(LC & " NBDISTRIBUTED_ZZ", .DistributedLoads_zz.Count))
                For J = 0 To .DistributedLoads_zz.Count - 1
                    L.Add(Ligne(LC & " DISTRIBUTED_ZZ " & J + 1 & " X1", .DistributedLoads_zz(J).x1))
                    L.Add(Ligne(LC & " DISTRIBUTED_ZZ " & J + 1 & " X2", .DistributedLoads_zz(J).x2))
                    L.Add(Ligne(LC & " DISTRIBUTED_ZZ " & J + 1 & " Q1", .DistributedLoads_zz(J).q1))
                    L.Add(Ligne(LC & " DISTRIBUTED_ZZ " & J + 1 & " Q2", .DistributedLoads_zz(J).q2))
                    L.Add(Ligne(LC & " DISTRIBUTED_ZZ " & J + 1 & " POINT", .DistributedLoads_zz(J).LoadApplicationPoint))
                Next
                L.Add(Ligne(LC & " LEFTMOMENT_ZZ", .EndMoments_zz(0)))
                L.Add(Ligne(LC & " RIGHTMOMENT_ZZ", .EndMoments_zz(1)))
                L.Add(Ligne(LC & " SURFACELOAD_ZZ", .SurfaceLoad_zz))
            End With
        Next
        L.Add(String.Empty)

        '#FIRE
        L.Add("#FIRE")
        With Fire
            L.Add(Ligne("CALCULATION", .lCalculation))
            L.Add(Ligne("METHOD", .Method))
            L.Add(Ligne("OPTIONS", .Options))
            ' Written as "R" followed by the Duration entry at ind_Resistance: an entry of 60
            ' gives "R60".
            L.Add(Ligne("RESISTANCE", "R" & Duration(.ind_Resistance)))
            L.Add(Ligne("PROTECTION", .Protection))
            L.Add(Ligne("NOTHICKNESS", .lNotThickness))
            L.Add(Ligne("THICKNESS", .Thickness))
            ' Three-side exposure is written as 3, and any other exposure as 4.
            If .FireExposure = Enum_FireExposure.ThreeSides Then
                L.Add(Ligne("EXPOSED SIDES", 3))
            Else
                L.Add(Ligne("EXPOSED SIDES", 4))
            End If
            L.Add(Ligne("POSITION", .ElementPosition))
            ' CDbl sends the coefficient through Ligne's round-trip number branch, whatever type
            ' BucklingLengthCoef has.
            L.Add(Ligne("BUCKLINGLENGTH", CDbl(.BucklingLengthCoef)))
            ' This flag is written as the words YES and NO, unlike the 1 and 0 of the other flags.
            If .lIntermediateRestraints Then
                L.Add(Ligne("RESTRAINTS", "YES"))
            Else
                L.Add(Ligne("RESTRAINTS", "NO"))
            End If
            L.Add(Ligne("PRODUCTTYPE", .TypeFireProduct))
            L.Add(Ligne("GALVANIZED", .lGalvanizedSteelProfile))
            L.Add(Ligne("COMMERCIAL NAME", .CommercialProduct.Name))
            L.Add(Ligne("COMMERCIAL COMPANY", .CommercialProduct.Company))
            L.Add(Ligne("COMMERCIAL WEBSITE", .CommercialProduct.CompanyWebsite))
        End With
        L.Add(String.Empty)

        '#PROTECTIONMATERIAL
        If Fire.GenericMaterial.CP IsNot Nothing AndAlso Fire.GenericMaterial.Lambda IsNot Nothing AndAlso Fire.GenericMaterial.Rho IsNot Nothing Then
            L.Add("#PROTECTIONMATERIAL")
            With Fire.GenericMaterial
                L.Add(Ligne("NAME", .Name))
                L.Add(Ligne("EMIN", .ThicknessMin))
                L.Add(Ligne("NBCP", .nbPointsCP))
                L.Add(Ligne("NBLAMBDA", .nbPointsLambda))
                L.Add(Ligne("NBRHO", .nbPointsRho))
                ' Row 0 of each table goes under T and row 1 under VAL, for the first nbPoints
                ' columns: nbPointsCP = 2 writes CP 1 T, CP 1 VAL, CP 2 T and CP 2 VAL.
                For J = 0 To .nbPointsCP - 1
                    L.Add(Ligne("CP " & J + 1 & " T", .CP(0, J)))
                    L.Add(Ligne("CP " & J + 1 & " VAL", .CP(1, J)))
                Next
                For J = 0 To .nbPointsLambda - 1
                    L.Add(Ligne("LAMBDA " & J + 1 & " T", .Lambda(0, J)))
                    L.Add(Ligne("LAMBDA " & J + 1 & " VAL", .Lambda(1, J)))
                Next
                For J = 0 To .nbPointsRho - 1
                    L.Add(Ligne("RHO " & J + 1 & " T", .Rho(0, J)))
                    L.Add(Ligne("RHO " & J + 1 & " VAL", .Rho(1, J)))
                Next
            End With
            L.Add(String.Empty)
        End If

        '#GAMMAFACTORS
        L.Add("#GAMMAFACTORS")
        With Gamma
            L.Add(Ligne("GAMMAGSUP", .GammaGSup))
            L.Add(Ligne("GAMMAGINF", .GammaGInf))
            L.Add(Ligne("GAMMAQ", .GammaQ))
            L.Add(Ligne("GAMMAM0", .GammaM0))
            L.Add(Ligne("GAMMAM1", .GammaM1))
            L.Add(Ligne("GAMMAMFIC", .GammaMfi_concrete))
            L.Add(Ligne("GAMMAMFIS", .GammaMfi_steel))
            L.Add(Ligne("GAMMAMFIR", .GammaMfi_reinforcingbars))
            L.Add(Ligne("GAMMAC", .Gammac))
            L.Add(Ligne("GAMMAS", .Gammas))
        End With
        L.Add(String.Empty)

        '#COMBINATIONS
        L.Add("#COMBINATIONS")
        ' Each combination list has its own key prefix and count key.
        AddCombinationLines(L, "ULS", "NBCOMBINATIONULS", CombinaisonsELU)
        AddCombinationLines(L, "SLS", "NBCOMBINATIONSLS", CombinaisonsELS)
        AddCombinationLines(L, "FIRE", "NBCOMBINATIONFIRE", CombinaisonsELF)
        L.Add(String.Empty)

        '#CALCULATION
        L.Add("#CALCULATION")
        ' The PRS catalogue is repeated here, ahead of the selected profiles.
        AddPRSLines(L)
        L.Add(Ligne("NBSELECTED", SelectedProfiles.Count))
        ' Saves the index indNDCProfile, which is -1 when no selected profile is shown.
        L.Add(Ligne("NBSHOWINNDC", indNDCProfile))
        For I = 0 To SelectedProfiles.Count - 1
            ' Each selected profile gets a "SELECTED n" prefix, numbered from 1, followed by its
            ' verification state.
            AddProfileLines(L, "SELECTED " & I + 1, SelectedProfiles(I))
            L.Add(Ligne("SELECTED " & I + 1 & " VERIFIED", SelectedProfiles(I).VerifiedState))
        Next

        ' IsSaved runs only after WriteToTextFile returns, so an exception while writing leaves
        ' lIsModified and the "*" in place.
        WriteToTextFile(FileName, L)
        IsSaved()
    End Sub

    ''' <summary>
    ''' Profilés soudés définis par leurs dimensions (#PRSCATALOGUE et #CALCULATION).
    ''' </summary>
    Private Sub AddPRSLines(ByVal L As List(Of String))
        Dim I As Integer = 0
        L.Add(Ligne("NBPRS", CataloguePRSDimensions.Count))
        For Each kvp As KeyValuePair(Of String, cls_Section) In CataloguePRSDimensions
            I += 1
            L.Add(Ligne("PRS " & I & " LABEL", kvp.Key))
            L.Add(Ligne("PRS " & I & " HT", kvp.Value.Ht))
            L.Add(Ligne("PRS " & I & " BF", kvp.Value.Bf))
            L.Add(Ligne("PRS " & I & " TF", kvp.Value.Tf))
            L.Add(Ligne("PRS " & I & " TW", kvp.Value.Tw))
            L.Add(Ligne("PRS " & I & " RC", kvp.Value.Rc))
        Next
    End Sub

    ''' <summary>
    ''' Une liste de combinaisons ; un coefficient par cas de charges.
    ''' </summary>
    Private Sub AddCombinationLines(ByVal L As List(Of String), ByVal Prefix As String, ByVal KeyNb As String, ByVal MyCombinations As List(Of cls_Combinaison))
        L.Add(Ligne(KeyNb, MyCombinations.Count))
        For I As Integer = 0 To MyCombinations.Count - 1
            With MyCombinations(I)
                ' Keys look like "ULS 1 NAME", numbered from 1 within each list.
                Dim C As String = Prefix & " " & I + 1
                L.Add(Ligne(C & " NAME", .Name))
                L.Add(Ligne(C & " DESCRIPTION", .Description))
                L.Add(Ligne(C & " TYPEOFG", .TypeOfG))
                L.Add(Ligne(C & " CHECKED", .IsChecked))
                L.Add(Ligne(C & " SELECTED", .IsSelected))
                L.Add(Ligne(C & " BASICLOAD", .BasicLiveLoad))
                L.Add(Ligne(C & " AUTO", .IsAutoGenerated))
                L.Add(Ligne(C & " PSI", .FirePsi))
                ' The number of COEF keys follows LoadCases.Count, not the coefficient array.
                ' Missing entries are written as 0, and entries beyond the load-case count are
                ' left out: 3 load cases with 2 coefficients give COEF 3 = 0.
                For J As Integer = 0 To LoadCases.Count - 1
                    If .Coefficients IsNot Nothing AndAlso J <= .Coefficients.GetUpperBound(0) Then
                        L.Add(Ligne(C & " COEF " & J + 1, .Coefficients(J)))
                    Else
                        L.Add(Ligne(C & " COEF " & J + 1, 0.0))
                    End If
                Next
            End With
        Next
    End Sub

#End Region

End Class
