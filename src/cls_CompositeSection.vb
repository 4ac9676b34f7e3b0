Imports System.Math
Imports System.Drawing
Imports Elnevik_Analys2D_A3C

Public Class cls_CompositeSection

    Public ElementType As Enum_ElementTypes             'Type d'element Enrobé, Fibré, etc...
    Public Section As New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)          'Poutrelle laminée à chaud
    Public CHS_Exterior As New cls_Section(enu_TypeOfProfile.CHS_Catalogue)         'Profil creux pour les sections fibrés seulement

    'Variables spécifiques aux sections mixtes circulaires
    Public DextPoteauCirculaire As Double                    'Diamètre extérieur de la section circulaire bétonnée
    Public csc As Double                    'Enrobage du béton des armatures longitudinales par rapport à l'extérieur
    Public nbBarsCirculaire As Integer      'nombre d'armatures longitudinales
    Public lBarsOnAxis As Boolean           'Les armatures longitudinales sont placées sur les axes ?
    Public lConfinementCHS As Boolean = False           'Indique si le confinement du béton dans la section CHS est pris en compte dans le calcul

    'Variables spécifiques aux sections mixtes partiellement et totalement enrobées
    Public ind_dTransBars As Enum_TransDiameters   'indice de sélection dans le tableau des diamètres
    Public ind_dLongBars As Enum_LongDiameters     'indice de sélection dans le tableau des diamètres

    'Enrobage béton totalement enrobé
    Public hc As Double                         'Enrobage de section de béton réduite  totalement enrobée (correspond à la dimension'vraie' de l'élément totalement enrobé)
    Public bc As Double                         'Enrobage de section de béton réduite  totalement enrobée (correspond à la dimension'vraie' de l'élément totalement enrobé)
    Public csy As Double                        'Enrobage béton minimum (suivant y) des armatures longitudinales. (distance axiale entre l'arete extérieure de l'armature longitudinale et la section métallique)
    Public csz As Double                        'Enrobage béton minimum (suivant z) des armatures longitudinales. (distance axiale entre l'arete extérieure de l'armature longitudinale et la section métallique)

    'Enrobage béton partiellement enrobé
    Public ef As Double 'Enrobage de béton entre la semelle de la section métallique et les armatures.  (distance axiale entre l'arete extérieure de l'armature longitudinale et la section métallique)

    'Position des armatures
    'Tous les positions sont définies sur l'axe longitudinal de l'armature (centre)

    'Position des couches d'armatures longitudinales suivant Z  (suivant les bords)
    Public z0 As New List(Of Double)            'Position suivant Z de toutes les couches d'armatures. "Tous" car la 1ere couches suffit pour calculer les autres. Une couche est determiné par son Z (axe = centre de la section) . 0 = 1ere couche
    Public nbLayers As Integer                      'Nombre d'amatures suivant le périmètre intérieur

    'Position des lits d'armatures longitudinales suivant Y (selon les semelles de la poutrelle)
    Public y0 As New List(Of Double)            'Position suivant Y de toutes les lits d'armatures. "Tous" car la 1er lit suffit pour calculer les autres.Un lit est determiné par son Y (axe = centre de la section) . 0 = 1er lit
    Public nbBars As Integer                        'Nombre d'amatures verticales (suivant les semelles)

    'Données DownLoad pour le calcul des coefficients de fluage
    Public StructuralClass As Enum_StructuralClass      'Classe structurale. Les données sont disponibles sur :"Step-by-step guide for Eurocode-based simulation of construction", Page 13. Pour l'instant, C'est seulement pour le téléchargement des données
    Public ExposureClass As Enum_ExposureClass          'Classe d'exposition.
    Const str_phi As String = "ϕ"                       'Valeur Unicode pour le ' ϕ ' (phi)
    Public ConcreteClass As Enum_ConcreteClass          'Classe de résistance du béton. Les données sont disponibles sur :"Step-by-step guide for Eurocode-based simulation of construction", Page 14. Pour l'instant, C'est seulement pour le téléchargement des données
    Public t0 As Integer                                'Age du béton à partir duquel l'élément est chargé (fluage & retrait). Les données sont disponibles sur :"Step-by-step guide for Eurocode-based simulation of construction", Page 16. Pour l'instant, C'est seulement pour le téléchargement des données
    Public RH As Integer                                'Taux d'humidité relative. Les données sont disponibles sur :"Step-by-step guide for Eurocode-based simulation of construction",Page 11 à 12.Pour l'instant, C'est seulement pour le téléchargement des données
    Public BarsSteelGrade As Enum_BarsSteelGrade        'Grade de l'acier des barres longitudinales. Les données sont disponibles sur :"Step-by-step guide for Eurocode-based simulation of construction",Page 14 à 15.Pour l'instant, C'est seulement pour le téléchargement des données

    'True si la section composée est calculée pour un membre
    Public lCalculated As Boolean = False

    'Constructeur par défaut
    Public Sub New()
    End Sub

    'Constructeur : pour initialisation un profilé Enrobé ou Fibré
    Public Sub New(ByVal MyElementType As Enum_ElementTypes)
        Dim lEpaisseurAjusteeHors0 As Boolean

        ElementType = MyElementType

        'Initialise avec le profile par défaut
        Section.Gamme = "HE"
        Section.Etiquette = "HE 200 B"
        Section.TransfertFromNewBase(Section.Gamme, Section.Etiquette, lEpaisseurAjusteeHors0)
        Section.AcierNew = New Cls_SteelNew

        'Initialise les diamètres armatures
        ind_dLongBars = Enum_LongDiameters.d20
        ind_dTransBars = Enum_TransDiameters.d6

        StructuralClass = Enum_StructuralClass.S4
        ExposureClass = Enum_ExposureClass.XC1

        Select Case MyElementType
            Case Enum_ElementTypes.FullyEncased 'Totalement enrobé
                ' csy is chosen so that csy plus the stirrup and bar diameters reaches the largest
                ' of three values: Cnom plus both diameters, 40 / kLengthUnits(2), and Bf / 6.
                ' Subtracting both diameters again leaves the cover itself. For example, if Cnom
                ' plus both diameters is 0.05 and Bf is 0.2, then Bf / 6 = 0.0333 does not govern.
                ' Unless 40 / kLengthUnits(2) is larger, the outer face of the bar lands at 0.05.
                ' The profile must already be loaded here because Bf is read.
                Me.csy = Max(Cnom(StructuralClass, ExposureClass, ind_dLongBars) + TransDiameters(Me.ind_dTransBars) + LongDiameters(Me.ind_dLongBars), Max(40 / kLengthUnits(2), Me.Section.Bf / 6)) - TransDiameters(Me.ind_dTransBars) - LongDiameters(Me.ind_dLongBars)
                ' Both faces start with the same cover, so the default fully encased layout is
                ' symmetric in y and z.
                Me.csz = Me.csy
                ' The default concrete block is square. Its size is scaled by kLengthUnits(2) in
                ' the same way as the other default lengths in this constructor.
                Me.hc = 320 / kLengthUnits(2)
                Me.bc = 320 / kLengthUnits(2)
            Case Enum_ElementTypes.PartiallyEncased
                ' In a partially encased section only the side cover csy comes from Cnom. The
                ' vertical position is set separately through ef.
                Me.csy = Cnom(StructuralClass, ExposureClass, ind_dLongBars)
                Me.ef = 20 / kLengthUnits(2)
                ' hc and bc copy the profile's depth and width, so cay and caz are 0 for this
                ' type.
                Me.hc = Me.Section.Ht
                Me.bc = Me.Section.Bf

            ' The profile is reloaded under a new label within the same "HE" range, so Section
            ' changes after the default HE 200 B load.
            Case Enum_ElementTypes.Circular_I
                Me.csc = Cnom(StructuralClass, ExposureClass, ind_dLongBars)
                Me.DextPoteauCirculaire = 500 / kLengthUnits(2)
                Section.Etiquette = "HE 260 A"
                Section.TransfertFromNewBase(Section.Gamme, Section.Etiquette, lEpaisseurAjusteeHors0)

            ' For a filled tube both the outer tube and the inner profile are loaded. No bar count
            ' is set, so nbBarsCirculaire stays 0 and y0 and z0 stay empty.
            Case Enum_ElementTypes.CHS_I
                Me.csc = Cnom(StructuralClass, ExposureClass, ind_dLongBars)
                CHS_Exterior.Gamme = "CHSh"
                CHS_Exterior.Etiquette = "406.4x8.0"
                CHS_Exterior.TransfertFromCatalogueCHS(CHS_Exterior.Gamme, CHS_Exterior.Etiquette, lEpaisseurAjusteeHors0)
                Section.Etiquette = "HE 240 A"
                Section.TransfertFromNewBase(Section.Gamme, Section.Etiquette, lEpaisseurAjusteeHors0)

        End Select

        'Initialise la position des armatures
        Select Case MyElementType
            ' nbLayers and nbBars must be set before each Initialise call, because the spacing
            ' formulas divide by them. Two layers of two bars gives the four corner bars only.
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                Me.nbLayers = 2
                InitialiseLayersPosition()
                Me.nbBars = 2
                InitialiseBarsPosition()

            ' MAJ_PositionBarresCirculaire reads csc and DextPoteauCirculaire, which are assigned
            ' in the first Select. This call must therefore come after it.
            Case Enum_ElementTypes.Circular_I
                Me.nbBarsCirculaire = 8
                Me.lBarsOnAxis = True
                MAJ_PositionBarresCirculaire()

        End Select

        'Initialise les variables de fluages
        Me.ConcreteClass = Enum_ConcreteClass.C30_37
        ' These defaults feed the creep chain. With C30_37, RH 50 and t0 28, fcm is 38 MPa, which
        ' is above 35, so phiRH and betaH take their alpha-corrected branches.
        Me.RH = 50
        Me.t0 = 28
        Me.BarsSteelGrade = Enum_BarsSteelGrade.B500
        'le calcul n'est jamais à jour avec des varaibles du constructeur
        Me.lCalculated = False

    End Sub

    'Constructeur : par copie, avec passage par valeur
    Public Sub New(ByVal MyCompositeSection As cls_CompositeSection)

        ' The copy takes every field, including the circular and tube fields, whatever the
        ' ElementType, so a copy can be switched to another type without losing data.
        With MyCompositeSection
            Me.ElementType = .ElementType
            ' A new cls_Section is built from the source profile rather than sharing the
            ' reference, so later changes to the copy's profile object leave the original's object
            ' in place.
            Me.Section = New cls_Section(.Section)
            Me.ind_dTransBars = .ind_dTransBars
            Me.ind_dLongBars = .ind_dLongBars
            Me.hc = .hc
            Me.bc = .bc
            Me.csy = .csy
            Me.csz = .csz
            Me.ef = .ef

            'z0
            Me.z0.Clear()
            ' Values are added one by one into this object's own z0 list. After this, the copy and
            ' the source hold separate List objects.
            For i = 0 To .z0.Count - 1
                Me.z0.Add(.z0(i))
            Next
            Me.nbLayers = .nbLayers

            'y0
            Me.y0.Clear()
            ' The y0 list is copied the same way as z0.
            For i = 0 To .y0.Count - 1
                Me.y0.Add(.y0(i))
            Next
            Me.nbBars = .nbBars

            'variables de fluage
            Me.StructuralClass = .StructuralClass
            Me.ExposureClass = .ExposureClass
            Me.ConcreteClass = .ConcreteClass
            Me.RH = .RH
            Me.t0 = .t0
            Me.BarsSteelGrade = .BarsSteelGrade

            ' The calculated flag is carried over, so a fresh copy reports the same up-to-date
            ' state as its source.
            Me.lCalculated = .lCalculated

            ' The tube gets its own cls_Section built from the source tube, the same way as the
            ' main profile.
            Me.CHS_Exterior = New cls_Section(.CHS_Exterior)
            'variables spécifique sections circulaires
            Me.csc = .csc
            Me.DextPoteauCirculaire = .DextPoteauCirculaire
            Me.nbBarsCirculaire = .nbBarsCirculaire
            Me.lBarsOnAxis = .lBarsOnAxis
            Me.lConfinementCHS = .lConfinementCHS
        End With

    End Sub

    ''' <summary>
    ''' Returns the bar diameter used in the resistance and stiffness sums. When the reinforcement
    ''' ratio Areas / TrueAc exceeds 0.06, the diameter is scaled down so that the scaled bar area
    ''' equals 3/53 of the gross concrete-plus-bar area. For example, with Areas 0.006 and gross
    ''' area minus steel 0.08, the ratio is 0.006 / 0.074 = 0.081. The factor is then sqrt(3/53 ×
    ''' 0.08 / 0.006) = 0.869, so a 20 bar counts as 17.4.
    ''' </summary>
    Public Function TrueLongDiameter() As Double

        ' The ratio test uses the nominal diameter through Areas, so the reduction never feeds
        ' back into its own test.
        If IsGreater(As_Ac, 0.06) Then
            Select Case ElementType
                Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                    ' Trueb × Trueh − Section.Area is the concrete area with the bars still
                    ' included. The capped Trueb and Trueh are used, not the drawn b and h.
                    Return Sqrt(3 / 53 * (Trueb() * Trueh() - Section.Area()) / Areas()) * LongDiameters(ind_dLongBars)
                Case Enum_ElementTypes.Circular_I
                    ' Circular columns take the full disc of diameter Dext minus the profile area
                    ' as the gross area.
                    Return Sqrt(3 / 53 * (PI * Dext() ^ 2 / 4 - Section.Area()) / Areas()) * LongDiameters(ind_dLongBars)
                Case Else
            End Select

            'en m²
        Else
            ' When the ratio is at or below 0.06, the catalogue diameter is returned unchanged.
            Return LongDiameters(ind_dLongBars)
        End If
    End Function

#Region "Dimensions et positions des armatures"
    'Nombre de barres de la 'LayerNumber' fois couche suivant z
    Public Function Nz(ByVal iLayer As Integer) As Integer

        ' Layer 0 and the last layer are the full top and bottom rows with nbBars bars each. Every
        ' inner layer holds only the two side bars. With nbLayers 3 and nbBars 4, the counts are
        ' 4, 2 and 4.
        Select Case iLayer
            Case 0, nbLayers - 1
                Return nbBars
            Case Else
                Return 2
        End Select

    End Function

    'Nombre de barres du 'BarNumber' fois lit suivant y
    Public Function Ny(ByVal iLayer As Integer) As Integer

        ' Ny mirrors Nz: the outer columns of bars (index 0 and nbBars − 1) hold nbLayers bars and
        ' the others 2. Izs uses Ny to sum inertia about z.
        Select Case iLayer
            Case 0, nbBars - 1
                Return nbLayers
            Case Else
                Return 2
        End Select

    End Function
#End Region

#Region "Dimensions section"
    ''' <summary>
    ''' For fully encased sections, the depth used in calculation is limited to Ht + 2 × 0.3 Ht. For
    ''' example, with Ht 0.2 and hc 0.32, caz is 0.06, which does not exceed 0.06, so 0.32 is kept.
    ''' With hc 0.4, caz is 0.1 and the result is capped at 0.32. Other types use the profile depth.
    ''' </summary>
    Public Function Trueh() As Double
        'Hauteur de la section métallique pour le calcul, en m

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                If Me.caz <= 0.3 * Me.Section.Ht Then 'si caz = =0.3*Ht (limite par rapport à l'EC4)
                    Return hc '=1.6*Ht
                Else
                    Return 0.6 * Me.Section.Ht + Me.Section.Ht '=1.6*Ht
                End If
            Case Else
                Return Section.Ht

        End Select

    End Function

    ''' <summary>
    ''' This is the nominal (drawn) depth. Unlike Trueh, it is never capped, and bar offsets in z0
    ''' are measured inside it.
    ''' </summary>
    Public Function h() As Double
        'Hauteur de la section métallique requise pour le calcul

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return hc
            Case Else
                Return Section.Ht

        End Select

    End Function

    ''' <summary>
    ''' The width limit is 0.4 Bf on each side. For example, with Bf 0.2 and bc 0.4, cay is 0.1,
    ''' which is above 0.08, so the width used is 1.8 × 0.2 = 0.36. With bc 0.32, cay is 0.06 and bc
    ''' itself is kept.
    ''' </summary>
    Public Function Trueb() As Double
        'Largeur de la section métallique pour le calcul, en m

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                If Me.cay <= 0.4 * Me.Section.Bf Then 'si cay = =0.4*Bf (limite par rapport à l'EC4)
                    Return bc '= 1.8*Bf
                Else
                    Return 0.8 * Me.Section.Bf + Me.Section.Bf '= 1.8*Bf
                End If
            Case Else
                Return Section.Bf

        End Select

    End Function

    ''' <summary>
    ''' This is the nominal width in which y0 offsets are measured. For partially encased sections
    ''' it is the flange width Bf.
    ''' </summary>
    Public Function b() As Double
        'Largeur de la section métallique requise pour le calcul

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return bc
            Case Else
                Return Section.Bf

        End Select

    End Function

    ''' <summary>
    ''' cay is the concrete thickness beside each flange tip, half of the excess of bc over Bf. It
    ''' is 0 for partially encased sections because bc equals Bf there.
    ''' </summary>
    Public Function cay() As Double
        'Enrobage béton (suivant y), en m¨

        Return (Me.bc - Me.Section.Bf) / 2

    End Function

    ''' <summary>
    ''' caz is the concrete thickness above and below the flanges, half of the excess of hc over Ht.
    ''' </summary>
    Public Function caz() As Double
        'Enrobage béton (suivant z), en m

        Return (Me.hc - Me.Section.Ht) / 2

    End Function

    ''' <summary>
    ''' z1 is the centre of the first bar layer: the cover plus the stirrup diameter plus half the
    ''' bar diameter. For fully encased sections it is measured from the concrete face. For
    ''' partially encased sections it is measured from the inner face of the flange, which is why
    ''' the drawing adds Tf.
    ''' </summary>
    Public Function z1() As Double
        'Coordonnée Z de la position de la 1ere couche d'armature, en m

        'R = Ra + øs + øt/2
        'Z1 = hc/2 - Cs,z - øt - øs - Ra

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased
                Return Me.csz + TransDiameters(Me.ind_dTransBars) + LongDiameters(Me.ind_dLongBars) / 2
            Case Enum_ElementTypes.PartiallyEncased
                Return Me.ef + TransDiameters(Me.ind_dTransBars) + LongDiameters(Me.ind_dLongBars) / 2
            Case Else
                Return 0

        End Select

    End Function

    ''' <summary>
    ''' y1 is the centre of the first bar column, measured from the concrete side face. For
    ''' partially encased sections this is the flange tip. Both rectangular types use the same
    ''' expression with csy.
    ''' </summary>
    Public Function y1() As Double
        'Coordonnée Y de la position d'un lit d'armature, en m

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased
                Return Me.csy + TransDiameters(Me.ind_dTransBars) + LongDiameters(Me.ind_dLongBars) / 2
            Case Enum_ElementTypes.PartiallyEncased
                Return Me.csy + TransDiameters(Me.ind_dTransBars) + LongDiameters(Me.ind_dLongBars) / 2
            Case Else
                Return 0

        End Select

    End Function

#End Region

#Region "Positions des armatures"
    'Relatives à la face extérieur de la section métallique
    Public Sub InitialiseLayersPosition()
        ' Spreads nbLayers layers evenly from z1 to h − z1, or to h − 2Tf − z1 for partially
        ' encased sections. For example, with h 0.32, z1 0.05 and 3 layers, the spacing is 0.11,
        ' giving 0.05, 0.16 and 0.27. Any layer positions edited earlier are discarded.
        Dim dDistBetweenAxis As Double

        dDistBetweenAxis = Distance2DefaultLayers()

        Me.z0.Clear()
        ' The first layer always sits at z1. Every later layer is the previous one plus a fixed
        ' spacing, so z0 comes out in ascending order.
        Me.z0.Add(z1)

        For i = 1 To Me.nbLayers - 1
            Me.z0.Add(z0(i - 1) + dDistBetweenAxis)
        Next

    End Sub

    ''' <summary>
    ''' This is how many layers fit in the depth between the two outer layers. For example, if h −
    ''' 2z1 (less 2Tf for partially encased sections) is 0.22 and DistanceMin2Bars plus one
    ''' diameter is 0.022, Floor(10) + 1 gives 11 layers, then capped at Limits.NBLAYERSMAX. The
    ''' spacing used is between bar centres: the clear gap plus one diameter.
    ''' </summary>
    Public Function nbLayersMax() As Integer

        Dim dDepth As Double = h() - 2 * z1()
        If Me.ElementType = Enum_ElementTypes.PartiallyEncased Then dDepth -= 2 * Me.Section.Tf
        Return Min(Floor(dDepth / (DistanceMin2Bars() + LongDiameters(Me.ind_dLongBars))) + 1, Limits.NBLAYERSMAX)

    End Function

    ''' <summary>
    ''' Returns the spacing between layer centres so that the last layer lands symmetric to the
    ''' first. Partially encased sections subtract both flange thicknesses, because z0 is measured
    ''' between the inner flange faces there.
    ''' </summary>
    Private Function Distance2DefaultLayers() As Double

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased 'Totalement enrobé
                Return (h() - 2 * z1()) / (Me.nbLayers - 1)
            Case Enum_ElementTypes.PartiallyEncased
                Return (h() - 2 * Me.Section.Tf - 2 * z1()) / (Me.nbLayers - 1)
            Case Else
                Return 0

        End Select

    End Function

    'Relatives à la face extérieur de la poutrelle
    Public Sub InitialiseBarsPosition()
        ' Fills y0 with the bar column positions. Fully encased sections spread the bars evenly
        ' across the whole width. Partially encased sections fill the left half (one chamber
        ' beside the web) and mirror it into the right half, so nbBars is expected to be even.
        Dim i As Integer
        Dim dDistBetweenAxis As Double

        dDistBetweenAxis = Distance2DefaultBars()

        Me.y0.Clear()
        Me.y0.Add(y1)

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased
                ' The bars are spread evenly from y1 to b − y1, one column after another.
                For i = 1 To Me.nbBars - 1
                    Me.y0.Add(y0(i - 1) + dDistBetweenAxis)
                Next
            Case Enum_ElementTypes.PartiallyEncased
                ' The left chamber gets nbBars / 2 bars starting at y1, each one spacing further
                ' toward the web.
                For i = 1 To Me.nbBars / 2 - 1
                    Me.y0.Add(y0(i - 1) + dDistBetweenAxis)
                Next
                ' Mirroring walks the left half backwards, so y0 stays ascending. For example,
                ' with nbBars 4 and left positions y1 and y1 + d, the right entries are b − y1 − d
                ' and then b − y1.
                For i = 0 To Me.nbBars / 2 - 1
                    Me.y0.Add(Me.b - y0(CInt(Me.nbBars / 2 - 1 - i)))
                Next
        End Select

    End Sub

    ''' <summary>
    ''' For partially encased sections, the spacing spreads the bars of one half between y1 and the
    ''' last position that still leaves a stirrup and half a bar clear of the web face.
    ''' </summary>
    Private Function Distance2DefaultBars() As Double

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased 'Totalement enrobé
                Return (Me.b - 2 * Me.y1) / (Me.nbBars - 1)
            Case Enum_ElementTypes.PartiallyEncased
                ' With only two bars, each half holds one bar, so no spacing is needed and 0 is
                ' returned.
                If Me.nbBars > 2 Then
                    Return (Me.Section.Bf / 2 - Me.Section.Tw / 2 - Me.y1 - TransDiameters(Me.ind_dTransBars) - LongDiameters(Me.ind_dLongBars) / 2) / (Me.nbBars / 2 - 1)
                Else
                    Return 0
                End If
        End Select

    End Function

    ''' <summary>
    ''' Returns the largest bar count the width allows for the current diameters. Partially encased
    ''' sections count one half and double the result, so it stays even. Circular sections round
    ''' down to a multiple of 4. Every type is capped by its Limits constant.
    ''' </summary>
    Public Function nbBarsMax()

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased
                Return Min(Floor((Me.b - 2 * Me.y1) / (DistanceMin2Bars() + LongDiameters(Me.ind_dLongBars))) + 1, Limits.NBLAYERSMAX)
            Case Enum_ElementTypes.PartiallyEncased
                ' The usable run in one half ends at the web less a stirrup and half a bar. This
                ' matches Distance2DefaultBars, so the maximum and the default layout agree.
                Return Min((Floor((Me.Section.Bf / 2 - Me.Section.Tw / 2 - Me.y1 - TransDiameters(Me.ind_dTransBars) - LongDiameters(Me.ind_dLongBars) / 2) / (DistanceMin2Bars() + LongDiameters(Me.ind_dLongBars))) + 1) * 2, Limits.NBLAYERSMAX)
            Case Enum_ElementTypes.Circular_I
                ' Asin of half the minimum centre distance over the bar-ring radius gives half the
                ' angle between neighbouring bars, and PI divided by that gives the count. For
                ' example, with radius 0.2 and centre distance 0.04, Asin(0.1) is 0.1002 and PI /
                ' 0.1002 is 31.4. Dividing by 4, flooring and multiplying by 4 gives 28.
                Return Min(Floor(PI / Asin((DistanceMin2Bars() + LongDiameters(Me.ind_dLongBars)) / 2 / (Me.DextPoteauCirculaire / 2 - Me.csc - TransDiameters(Me.ind_dTransBars) - LongDiameters(Me.ind_dLongBars) / 2)) / 4) * 4, Limits.NBBARCIRMAX)
            Case Else
                Return 2

        End Select

    End Function

    ''' <summary>
    ''' This is the minimum clear gap between bar surfaces: the larger of the bar diameter and 20 /
    ''' kLengthUnits(2). The checks compare it with centre distance minus one diameter, while the
    ''' max-count formulas add one diameter to it.
    ''' </summary>
    Public Function DistanceMin2Bars() As Double
        'Renvoie la distance minimum entre chaque armature
        'R = Ra + øs + øt/2
        Return Max(20 / kLengthUnits(2), LongDiameters(Me.ind_dLongBars)) 'R+R > 30mm

    End Function

#End Region

#Region "Checks"

    ''' <summary>
    ''' Returns False if the outer bar layer would stick out of the concrete over the flange (fully
    ''' encased only), or if any two neighbouring layers are closer than the minimum clear gap. The
    ''' gap test assumes z0 is ascending and holds nbLayers entries.
    ''' </summary>
    Public Function CheckLayersPosition() As Boolean

        Dim bCheck As Boolean

        bCheck = True

        ' Here z0(0) + øs/2 is the inner edge of the first bar measured from the concrete face. It
        ' must not pass caz, the face of the flange.
        If ElementType = Enum_ElementTypes.FullyEncased AndAlso IsGreater(Me.z0(0) + LongDiameters(ind_dLongBars) / 2, caz) Then
            bCheck = False
        End If

        'Vérifie que la distance minimum entre les couches est respectée
        If bCheck Then
            For i = 1 To Me.nbLayers - 1
                ' The clear gap is the centre distance minus one bar diameter. A layer moved past
                ' its neighbour gives a negative gap, so the check fails.
                If IsSmaller(Me.z0(i) - Me.z0(i - 1) - LongDiameters(ind_dLongBars), DistanceMin2Bars) Then
                    bCheck = False
                    Exit For
                End If
            Next
        End If

        Return bCheck

    End Function

    ''' <summary>
    ''' Checks that each mirrored pair of layers adds up to the depth, i.e. z0(i) + z0(n−1−i) = h.
    ''' Index 0 and the last index are left out of the comparison. For example, with 5 layers, pairs
    ''' (1,3) and (2,2) are tested, so the middle layer must sit at h/2.
    ''' </summary>
    Public Function CheckLayersSymmetry() As Boolean

        Dim bCheck As Boolean

        bCheck = True

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                If nbLayers Mod 2 = 1 Then 'nbLayers Impair (configuration normale)
                    For i = 1 To (Me.nbLayers - 1) / 2
                        ' For fully encased sections the pair must sum to the whole concrete depth
                        ' hc, because z0 is measured from the concrete faces.
                        bCheck = bCheck AndAlso IsEqual(Me.z0(i) + Me.z0(Me.nbLayers - i - 1) - Me.h, 0)
                        If Not bCheck Then Exit For
                    Next
                Else 'nbLayers Pair (pour s'adapter à la géo ELNEVIK, plan D15)
                    For i = 1 To Me.nbLayers / 2 - 1
                        bCheck = bCheck AndAlso IsEqual(Me.z0(i) + Me.z0(Me.nbLayers - i - 1) - Me.h, 0)
                        If Not bCheck Then Exit For
                    Next
                End If

            Case Enum_ElementTypes.PartiallyEncased
                If nbLayers Mod 2 = 1 Then 'nbLayers Impair (configuration normale)
                    For i = 1 To (Me.nbLayers - 1) / 2
                        ' For partially encased sections the pair sums to the clear height between
                        ' flanges, h − 2Tf, because z0 starts at the inner flange face.
                        bCheck = bCheck AndAlso IsEqual(Me.z0(i) + Me.z0(Me.nbLayers - i - 1) - (Me.h - 2 * Me.Section.Tf), 0)
                        If Not bCheck Then Exit For
                    Next
                Else 'nbLayers Pair (pour s'adapter à la géo ELNEVIK, plan D15)
                    For i = 1 To Me.nbLayers / 2 - 1
                        bCheck = bCheck AndAlso IsEqual(Me.z0(i) + Me.z0(Me.nbLayers - i - 1) - (Me.h - 2 * Me.Section.Tf), 0)
                        If Not bCheck Then Exit For
                    Next
                End If

        End Select

        Return bCheck

    End Function

    ''' <summary>
    ''' Applies the same mirrored-pair rule to y0 against b for both rectangular types. For example,
    ''' with 4 bars only pair (1,2) is compared, and the pair must add up to b.
    ''' </summary>
    Public Function CheckBarsSymmetry() As Boolean

        Dim bCheck As Boolean

        bCheck = True

        'Vérifie que la position verticale des armatures des couches est symétrique par rapport à l'axe de la section métallique
        If nbBars Mod 2 = 1 Then 'nbBars Impair (configuration normale)
            For i = 1 To (Me.nbBars - 1) / 2
                bCheck = bCheck AndAlso IsEqual(Me.y0(i) + Me.y0(Me.nbBars - i - 1) - Me.b, 0)
                If Not bCheck Then Exit For
            Next
        Else 'nbBars Pair (pour s'adapter à la configuration ELNEVIK, plan D18)
            For i = 1 To Me.nbBars / 2 - 1
                bCheck = bCheck AndAlso IsEqual(Me.y0(i) + Me.y0(Me.nbBars - i - 1) - Me.b, 0)
                If Not bCheck Then Exit For
            Next
        End If

        Return bCheck

    End Function

    ''' <summary>
    ''' Fully encased: the first column must stay inside the side concrete cay, and neighbouring
    ''' columns must keep the minimum clear gap. Partially encased: only the left half is checked,
    ''' since the right half is built as its mirror.
    ''' </summary>
    Public Function CheckBarsPosition() As Boolean

        Dim bCheck As Boolean

        bCheck = True

        Select Case Me.ElementType

            ' The first column's inner edge, y0(0) + øs/2, must not pass the flange tip at
            ' distance cay from the concrete face.
            Case Enum_ElementTypes.FullyEncased

                'Vérifie que la 1ere couche d'armatures est comprise dans l'enrobage béton
                If IsGreater(Me.y0(0) + LongDiameters(ind_dLongBars) / 2, Me.cay) Then
                    bCheck = False
                End If

                'Vérifie que la distance minimum entre chaque lit est respectée
                If bCheck Then
                    For i = 1 To Me.nbBars - 1
                        If IsSmaller(Me.y0(i) - Me.y0(i - 1) - LongDiameters(ind_dLongBars), DistanceMin2Bars) Then
                            bCheck = False
                            Exit For
                        End If
                    Next
                End If

            ' The last bar of the left half plus half its diameter must stay short of the web face
            ' minus the stirrup, i.e. inside the chamber.
            Case Enum_ElementTypes.PartiallyEncased

                'Vérifie que la 1ere couche d'armatures est comprise l'interieur de la section métallique
                If IsGreater(Me.y0(CInt((nbBars / 2 - 1))) + LongDiameters(ind_dLongBars) / 2, (Me.Section.Bf / 2 - Me.Section.Tw / 2 - TransDiameters(ind_dTransBars))) Then
                    bCheck = False
                End If

                'Vérifie que la distance minimum entre chaque lit est respectée
                If bCheck Then
                    ' The loop stops at the middle, so the gap between the two half-groups across
                    ' the web is never tested here.
                    For i = 1 To (Me.nbBars / 2 - 1)
                        If IsSmaller(Me.y0(i) - Me.y0(i - 1) - LongDiameters(ind_dLongBars), DistanceMin2Bars) Then
                            bCheck = False
                            Exit For
                        End If
                    Next
                End If

        End Select

        Return bCheck

    End Function

    ''' <summary>
    ''' Runs the checks for the element type. For rectangular types, position checks run first, then
    ''' covers, then diameters, and evaluation stops at the first failure. Tube and circular types
    ''' use only their own geometric fit check. Any other type shows an error box and returns False.
    ''' </summary>
    Public Function CheckData() As Boolean
        'Vérifie les positions des couches et des lits d'armatures + enrobage béton + positions des armatures

        Select Case ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                If CheckLayersPosition() AndAlso CheckBarsPosition() Then
                    If CheckCover() AndAlso CheckDiameters() Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Case Enum_ElementTypes.CHS_I
                Return CheckCHSMixte()
            Case Enum_ElementTypes.Circular_I
                Return CheckSecCirMixte()
            Case Else
                MsgBox("Error cls_CompositeSection.ChecData", MsgBoxStyle.Critical)
                Return False

        End Select

    End Function

    ''' <summary>
    ''' For example, a 20 bar needs a stirrup of at least 5, so the default 6 passes while a 25 bar
    ''' with a 6 stirrup fails.
    ''' </summary>
    Private Function CheckDiameters() As [Boolean]
        'The minimum size of the longitudinal or helical reinforcement 
        'depends on the diameter of the transverse reinforcement. 
        'The diameter of the latter must be greater than or equal to ¼ 
        'of the largest diameter of the longitudinal reinforcement
        Return IsSmallerOrEqual(0.25 * LongDiameters(ind_dLongBars), TransDiameters(ind_dTransBars))

    End Function

    'Vérifie les dimensions minimales de la section de béton
    Public Function CheckDimensions() As Boolean
        ' Checks that the concrete over the steel profile is thick enough for the cover, the
        ' stirrup and a full bar diameter. For partially encased sections nothing is tested and
        ' True is returned.
        Dim bCheck As Boolean

        bCheck = True

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                ' Both directions must hold. For example, with csz 0.03, stirrup 0.006 and bar
                ' 0.02, caz must be at least 0.056.
                bCheck = IsGreaterOrEqual(caz, csz + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars)) AndAlso
                         IsGreaterOrEqual(cay, csy + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars))
            Case Enum_ElementTypes.Circular_I, Enum_ElementTypes.CHS_I
                ' For circular and tube types, cac is measured from a profile corner to the outer
                ' concrete face.
                bCheck = IsGreaterOrEqual(cac, csc + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars))

        End Select

        Return bCheck

    End Function


#End Region

    ''' <summary>
    ''' Returns the weight per unit length: each area times its material density constant times
    ''' GRAVITY, divided by 1000. Tubes add the tube steel and have no bars. Other types add the bar
    ''' area using the reduced diameter from TrueAs.
    ''' </summary>
    Public Function density() As Double

        Select Case ElementType
            Case Enum_ElementTypes.CHS_I
                Return Section.Area() * RHOACIER * GRAVITY / 1000 + TrueAc() * RHOBETON * GRAVITY / 1000 + AireCHS() * RHOACIER * GRAVITY / 1000
            Case Else
                Return Section.Area() * RHOACIER * GRAVITY / 1000 + TrueAc() * RHOBETON * GRAVITY / 1000 + TrueAs() * RHOACIER * GRAVITY / 1000 'end type section

        End Select

    End Function

#Region "Calcul des enrobages"
    ''' <summary>
    ''' Only a fully encased section whose concrete goes beyond 0.3 Ht or 0.4 Bf is tested. The
    ''' concrete left outside the bars, caz − csz and cay − csy, must then stay within those same
    ''' limits. Every other case returns True.
    ''' </summary>
    Function CheckCover()
        'The cover of A concrete must not fall below a minimum value as it acts as a barrier to aggresive environmental conditions to the reinforcing bars 
        'let lFire be True = for the verification of the fire resistance and False for the checking of the cold design 
        'I do not see the point for fire checking as I consider the minimum cover given by the conditions for fire resistance

        If ElementType = Enum_ElementTypes.FullyEncased AndAlso (IsGreater(cay, 0.4 * Me.Section.Bf) OrElse IsGreater(caz, 0.3 * Me.Section.Ht)) Then
            'Formula 38 EC2 : minimum cover for durability (for cold design)
            Dim Cmin As New Double
            Cmin = Cnom(StructuralClass, ExposureClass, ind_dLongBars)
            'Vérifie que les enrobages calculés sont suffisants
            Return IsGreaterOrEqual((0.3 * Me.Section.Ht) - (caz - Me.csz), 0) AndAlso IsGreaterOrEqual((0.4 * Me.Section.Bf) - (cay - Me.csy), 0)
        End If

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Draws the section centred on the origin in model units, scaled by ParAff. pText is the text
    ''' height converted to model units and sets the spacing of all dimension lines. Dimensions can
    ''' show numeric values (lShowCotation) or symbols (lShowSymbol). The steel profile is drawn
    ''' last, on top.
    ''' </summary>
    Public Sub DrawSection(ByRef MyGr As Drawing.Graphics, ByVal sHI As Single, ByVal sWI As Single, ByVal ParAff As strucAffichage, ByVal indSelectedLayer As Integer, indSelectedBar As Integer, lShowSymbol As Boolean, lShowCotation As Boolean) 'pour la représenation graphique
        'Hauteur de l’espace du ruban (en unité affichage)

        'auxiliary variables
        Dim pText As Single = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed   'hauteur de la cotation (en unité d'affichage)
        Dim str_Unit As String

        Dim rect As Drawing.Rectangle
        Dim MyAreaY As Double, MyAreaZ As Double
        Dim MyXCoord As Double, MyYCoord As Double
        Dim str_Text As String  'texte de cotation
        Dim i As Integer        'incément

        'objets graphiques
        Dim SB_Noir As New SolidBrush(Drawing.Color.DarkGray)
        Dim SB_InactiveText As Drawing.SolidBrush
        Dim SB_ActiveText As Drawing.SolidBrush
        Dim Pen_Noir As New Pen(Color.Black)
        Dim Pen_CotationMark As Pen     'couleur du repère de la cotation (uRs, Uri)
        ' The pen width is the stirrup diameter times the scale, so stirrups appear at true
        ' thickness.
        Dim Pen_GrisEpais As New Pen(Color.Gray, TransDiameters(ind_dTransBars) * ParAff.CRed)

        'Contour acier
        SB_ActiveText = New SolidBrush(Drawing.Color.Black)
        SB_InactiveText = New SolidBrush(Drawing.Color.Red)
        Pen_CotationMark = New Pen(Color.Red)
        Pen_CotationMark.DashStyle = Drawing2D.DashStyle.Dash

        Try

        Select Case ElementType
            ' Two frames are drawn: a dashed one at Trueb × Trueh (the capped zone used in
            ' calculation) and a solid one at b × h (the real concrete outline). Where the
            ' concrete is thick, the dashed frame sits inside the solid one.
            Case Enum_ElementTypes.FullyEncased

                'dessine le cadre fictif pour la visualisation
                AddLigne(MyGr, Pen_CotationMark, -Trueb() / 2, -Trueh() / 2, -Trueb() / 2, Trueh() / 2, ParAff)
                AddLigne(MyGr, Pen_CotationMark, +Trueb() / 2, -Trueh() / 2, +Trueb() / 2, Trueh() / 2, ParAff)
                AddLigne(MyGr, Pen_CotationMark, -Trueb() / 2, -Trueh() / 2, +Trueb() / 2, -Trueh() / 2, ParAff)
                AddLigne(MyGr, Pen_CotationMark, -Trueb() / 2, +Trueh() / 2, +Trueb() / 2, Trueh() / 2, ParAff)
                AddLigne(MyGr, -b() / 2, -h() / 2, -b() / 2, h() / 2, ParAff)
                AddLigne(MyGr, +b() / 2, -h() / 2, +b() / 2, h() / 2, ParAff)
                AddLigne(MyGr, -b() / 2, -h() / 2, +b() / 2, -h() / 2, ParAff)
                AddLigne(MyGr, -b() / 2, +h() / 2, +b() / 2, h() / 2, ParAff)

            Case Enum_ElementTypes.PartiallyEncased
                ' A partially encased section shows only vertical concrete faces at the flange
                ' tips, running between the inner faces of the flanges.
                AddLigne(MyGr, -Section.Bf / 2, -Section.Ht / 2 + Section.Tf, -Section.Bf / 2, +Section.Ht / 2 - Section.Tf, ParAff)
                AddLigne(MyGr, +Section.Bf / 2, -Section.Ht / 2 + Section.Tf, +Section.Bf / 2, +Section.Ht / 2 - Section.Tf, ParAff)

            Case Enum_ElementTypes.Circular_I
                'dessine le cadre fictif pour la visualisation
                AddCercleCreux(MyGr, Pen_Noir, 0, 0, DextPoteauCirculaire, ParAff)

            Case Enum_ElementTypes.CHS_I
                ' The tube is drawn as a filled ring from its outer diameter down to the concrete
                ' diameter, Dext − 2t.
                AddTubeCirculaire(MyGr, SB_Noir, 0, 0, Dext(), Dext_BetonCirculaire(), ParAff)
        End Select

        'Armatures
        Select Case ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased   'section mixtes 

                'Dessine les armatures
                'barres haut/bas
                For i = 0 To y0.Count - 1
                    ' Bar x is measured from the left face by y0. The bottom row uses z0(0) from
                    ' the bottom face, and the top row mirrors it.
                    MyXCoord = -b() / 2 + Me.y0(i)
                    MyYCoord = -h() / 2 + Me.z0(0)
                    If (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        ' For partially encased sections z0 starts at the inner flange face, so
                        ' the flange thickness is added to place the bar inside the chamber.
                        MyYCoord = MyYCoord + Me.Section.Tf
                    End If
                    AddCerclePlein(MyGr, SB_ActiveText, MyXCoord, MyYCoord, LongDiameters(ind_dLongBars), ParAff, True)                      'dessine le centre des armatures
                    'Barre supérieur
                    MyYCoord = h() / 2 - Me.z0(0)
                    If (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        MyYCoord = MyYCoord - Me.Section.Tf
                    End If
                    AddCerclePlein(MyGr, SB_ActiveText, MyXCoord, MyYCoord, LongDiameters(ind_dLongBars), ParAff, True)                      'dessine le centre des armatures

                Next

                'barres gauche/droit
                For i = 1 To z0.Count - 2
                    'barre gauche
                    MyXCoord = -b() / 2 + Me.y0(0)
                    ' Only the inner layers 1 to Count − 2 get side bars, because the first and
                    ' last layers were drawn as full rows above. Both side bars sit at ±(b/2 −
                    ' y0(0)).
                    MyYCoord = -h() / 2 + Me.z0(i)
                    If (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        MyYCoord = MyYCoord + Me.Section.Tf
                    End If
                    AddCerclePlein(MyGr, SB_ActiveText, MyXCoord, MyYCoord, LongDiameters(ind_dLongBars), ParAff, True)                      'dessine le centre des armatures
                    'barre droite
                    MyXCoord = +b() / 2 - Me.y0(0)
                    AddCerclePlein(MyGr, SB_ActiveText, MyXCoord, MyYCoord, LongDiameters(ind_dLongBars), ParAff, True)                      'dessine le centre des armatures
                Next

                'Dessine les armatures transverses
                DrawTransverseBars(MyGr, Pen_GrisEpais, ParAff)

                'Dessine la cotation
                If lShowCotation Then
                    ' i counts dimension tiers. Tier 1 holds covers and bar positions, tier 2 the
                    ' overall sizes, and each tier is offset by 1.5 pText from the one before.
                    i = 1                                               'incrément pour ajuster la position de la cotation
                    AddCotation(Format(Me.csy * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                -Me.b / 2, -Me.b / 2 + Me.csy, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)                       'cote de cmin,y (légende)
                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation(Format(Me.csz * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2, -h() / 2 + Me.csz, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)
                    End If

                    If (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        AddCotation(Format(Me.ef * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2 + Me.Section.Tf, -h() / 2 + Section.Tf + Me.ef, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)                                'cote de l'enrobage béton (légende)
                    End If

                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation(Format(Me.cay * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.cay, Me.b / 2, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)
                        AddCotation(Format(Me.caz * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, +h() / 2 - caz, +h() / 2, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)                                'cote de l'enrobage béton (légende)
                    End If

                    If indSelectedBar > -1 Then                            'si un lit (yi) est sélectionné
                        AddCotation(Format(Me.y0(indSelectedBar) * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.y0(indSelectedBar), Me.b / 2, +h() / 2 + 1.5 * pText, +h() / 2 + 1.5 * pText, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Horizontal)                         'cotation de la position du premier lit
                    End If
                    ' The stirrup label is placed midway between layers 0 and 1, so at least two
                    ' layers must exist before this runs.
                    AddCotation(str_phi + Format(TransDiameters(ind_dTransBars) * kLengthUnits(2), "0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                Me.b / 2 - Me.csy - TransDiameters(ind_dTransBars), Me.b / 2 - Me.csy, +h() / 2 - (Me.z0(0) + Me.z0(1)) / 2, +h() / 2 - (Me.z0(0) + Me.z0(1)) / 2, 0, False, enu_DirectionCotation.Horizontal)
                    'cotation du Ø de l'armature transversale (légende)
                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation(str_phi + Format(LongDiameters(ind_dLongBars) * kLengthUnits(2), "0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), Me.b / 2 - Me.csy - TransDiameters(ind_dTransBars), +h() / 2 - z0(0), +h() / 2 - z0(0), 0, False, enu_DirectionCotation.Horizontal)                        'cotation du Ø de l'armature transversale (légende)
                    ElseIf (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        AddCotation(str_phi + Format(LongDiameters(ind_dLongBars) * kLengthUnits(2), "0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), Me.b / 2 - Me.csy - TransDiameters(ind_dTransBars), +h() / 2 - Section.Tf - z0(0), +h() / 2 - Section.Tf - z0(0), 0, False, enu_DirectionCotation.Horizontal)
                    End If

                    ' Tier 2 places the overall width and height further out than the cover
                    ' dimensions.
                    i = 2
                    AddCotation(Format(Me.b * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                -Me.b / 2, Me.b / 2, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)
                    AddCotation(Format(Me.h * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2, +h() / 2, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)
                    ' A selected layer index is measured down from the top face, or from the top
                    ' inner flange face for partially encased sections. An index of −1 means
                    ' nothing is selected.
                    If indSelectedLayer > -1 Then                            'si une couche (zi) est sélectionnée
                        If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                            AddCotation(Format(Me.z0(indSelectedLayer) * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                       Me.b / 2 + 0.5 * pText, Me.b / 2 + 0.5 * pText, +h() / 2 - z0(indSelectedLayer), +h() / 2, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Vertical)
                        ElseIf (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                            AddCotation(Format(Me.z0(indSelectedLayer) * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                       Me.b / 2 + 0.5 * pText, Me.b / 2 + 0.5 * pText, +h() / 2 - Section.Tf - z0(indSelectedLayer), +h() / 2 - Section.Tf, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Vertical)
                        End If

                    End If
                End If


                ' The same dimension lines as above are drawn with symbol labels instead of
                ' values, using the same tiers and positions.
                If lShowSymbol Then
                    i = 1
                    AddCotation("Cs,y", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                -Me.b / 2, -Me.b / 2 + Me.csy, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)                       'cote de cmin,y (légende)
                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation("Cs,z", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2, -h() / 2 + Me.csz, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)
                    End If
                    If (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        AddCotation("ef", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2 + Me.Section.Tf, -h() / 2 + Section.Tf + Me.ef, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)                                'cote de l'enrobage béton (légende)
                    End If

                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation("Ca,y", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.cay, Me.b / 2, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)
                        AddCotation("Ca,z", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, +h() / 2 - caz, +h() / 2, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)                                'cote de l'enrobage béton (légende)
                    End If

                    If indSelectedBar > -1 Then                            'si un lit (yi) est sélectionné
                        AddCotation("y" + (indSelectedBar + 1).ToString, MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.y0(indSelectedBar), Me.b / 2, +h() / 2 + 1.5 * pText, +h() / 2 + 1.5 * pText, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Horizontal)                         'cotation de la position du premier lit
                    End If
                    AddCotation("ϕe", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                Me.b / 2 - Me.csy - TransDiameters(ind_dTransBars), Me.b / 2 - Me.csy, +h() / 2 - (Me.z0(0) + Me.z0(1)) / 2, +h() / 2 - (Me.z0(0) + Me.z0(1)) / 2, 0, False, enu_DirectionCotation.Horizontal)
                    'cotation du Ø de l'armature transversale (légende)
                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation("ϕs", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), Me.b / 2 - Me.csy - TransDiameters(ind_dTransBars), +h() / 2 - z0(0), +h() / 2 - z0(0), 0, False, enu_DirectionCotation.Horizontal)                        'cotation du Ø de l'armature transversale (légende)
                    ElseIf (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        AddCotation("ϕs", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    Me.b / 2 - Me.csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), Me.b / 2 - Me.csy - TransDiameters(ind_dTransBars), +h() / 2 - Section.Tf - z0(0), +h() / 2 - Section.Tf - z0(0), 0, False, enu_DirectionCotation.Horizontal)
                    End If

                    i = 2

                    If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                        AddCotation("bc", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2, Me.b / 2, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)
                        AddCotation("hc", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2, +h() / 2, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)
                    End If
                    If (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                        AddCotation("b", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2, Me.b / 2, -h() / 2 - 0.5 * pText, -h() / 2 - 0.5 * pText, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Horizontal)
                        AddCotation("h", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                    -Me.b / 2 - 0.5 * pText, -Me.b / 2 - 0.5 * pText, -h() / 2, +h() / 2, pText * (1.5 * i) - 0.5 * pText, False, enu_DirectionCotation.Vertical)
                    End If

                    If indSelectedLayer > -1 Then                            'si une couche (zi) est sélectionnée
                        If (Me.ElementType = Enum_ElementTypes.FullyEncased) Then
                            AddCotation("z" + (indSelectedLayer + 1).ToString, MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                       Me.b / 2 + 0.5 * pText, Me.b / 2 + 0.5 * pText, +h() / 2 - z0(indSelectedLayer), +h() / 2, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Vertical)
                        ElseIf (Me.ElementType = Enum_ElementTypes.PartiallyEncased) Then
                            AddCotation("z" + (indSelectedLayer + 1).ToString, MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension,
                                       Me.b / 2 + 0.5 * pText, Me.b / 2 + 0.5 * pText, +h() / 2 - Section.Tf - z0(indSelectedLayer), +h() / 2 - Section.Tf, -pText * (1.5 * i) + 0.5 * pText, False, enu_DirectionCotation.Vertical)

                        End If
                    End If
                End If

            Case Enum_ElementTypes.CHS_I   'section mixtes CHS lCF

                'Cotation
                If lShowCotation Then
                    ' The tube wall is marked with two opposing arrows across the wall and a text
                    ' label, not a dimension line.
                    str_Unit = GetStringInUnit(CHS_Exterior.t * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddFleche(MyGr, Pen_Noir, Dext() / 2 - CHS_Exterior.t, 0, Dext() / 2 - CHS_Exterior.t - pText, 0, ParAff, True, False)                      'flèche pour t
                    AddFleche(MyGr, Pen_Noir, Dext() / 2, 0, Dext() / 2 + pText, 0, ParAff, True, False)                        'flèche pour t
                    AddTexte(MyGr, Brushes.Black, str_Unit, MyFontCotation, Dext() / 2 + 1.2 * pText, 0, 0, ParAff, HorizontalAlignment.Left, Mod_GraphicalTools.VerticalAlignement.Middle)          'texte pour t
                    str_Unit = GetStringInUnit(Dext() * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Dext() / 2, Dext() / 2, -pText, -pText, -Max(Dext(), Section.Ht) / 2 - pText, False, enu_DirectionCotation.Horizontal)                          'cote Dext
                    str_Unit = GetStringInUnit(Section.Bf * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Section.Bf / 2, +Section.Bf / 2, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, pText, False, enu_DirectionCotation.Horizontal)          'cote b
                    str_Unit = GetStringInUnit(Section.Ht * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Section.Ht / 2, +Section.Ht / 2, pText, False, enu_DirectionCotation.Vertical)          'cote h
                    MyAreaY = -Section.Tw / 2 - Section.R - 0.5 * pText
                    MyAreaZ = +Section.Ht / 2 - Section.Tf - Section.R - 0.5 * pText
                    If lShowSymbol Then
                        str_Unit = "r"
                    Else
                        str_Unit = GetStringInUnit(Section.Rc * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    End If
                    ' The fillet arrow and radius label are drawn only when the root radius is
                    ' above 0.00001. The arrow tip formula depends on whether the profile comes
                    ' from the rolled catalogue.
                    If (Section.Rc > 0.00001) Then
                        If Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
                            AddFleche(MyGr, Pen_Noir, +(-Section.Tw / 2 - Section.Rc / Sqrt(2)), Section.Ht / 2 - Section.Tf - Section.Rc / Sqrt(2), MyAreaY, MyAreaZ, ParAff, True, False)
                        Else
                            AddFleche(MyGr, Pen_Noir, +(-Section.Tw / 2 - Section.Rc * 0.2928932188134524), Section.Ht / 2 - Section.Tf - Section.Rc * 0.2928932188134524, MyAreaY, MyAreaZ, ParAff, True, False)
                        End If                        'flèche pour Rc
                        AddTexte(MyGr, Brushes.Black, str_Unit, MyFontCotation, MyAreaY - 0.2 * pText, MyAreaZ - 0.2 * pText, 0, ParAff, HorizontalAlignment.Right, Mod_GraphicalTools.VerticalAlignement.Middle)          'texte pour Rc    
                    End If
                    MyAreaY = Section.Tw / 2
                    MyAreaZ = -Section.Ht / 2 + Section.Tf + Section.R + pText
                    If lShowSymbol Then
                        str_Unit = "tw"
                    Else
                        str_Unit = GetStringInUnit(Section.Tw * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    End If
                    AddFleche(MyGr, Pen_Noir, -MyAreaY, MyAreaZ, -MyAreaY - pText, MyAreaZ, ParAff, True, False)                       'flèche pour tw
                    AddFleche(MyGr, Pen_Noir, +MyAreaY, MyAreaZ, +MyAreaY + pText, MyAreaZ, ParAff, True, False)
                    AddTexte(MyGr, Brushes.Black, str_Unit, MyFontCotation, +MyAreaY + 1.2 * pText, MyAreaZ, 0, ParAff, HorizontalAlignment.Left, Mod_GraphicalTools.VerticalAlignement.Middle)          'texte pour tw
                    If lShowSymbol Then
                        str_Unit = "tf"
                    Else
                        str_Unit = GetStringInUnit(Section.Tf * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    End If
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, +Section.Bf / 2 + 0.5 * pText, +Section.Bf / 2 + 0.5 * pText, -Section.Ht / 2, -Section.Ht / 2 + Section.Tf, -1.2 * pText, False, enu_DirectionCotation.Vertical)          'cote h
                End If

                If lShowSymbol Then
                    str_Unit = "t"
                    AddFleche(MyGr, Pen_Noir, Dext() / 2 - CHS_Exterior.t, 0, Dext() / 2 - CHS_Exterior.t - pText, 0, ParAff, True, False)                      'flèche pour t
                    AddFleche(MyGr, Pen_Noir, Dext() / 2, 0, Dext() / 2 + pText, 0, ParAff, True, False)                        'flèche pour t
                    AddTexte(MyGr, Brushes.Black, str_Unit, MyFontCotation, Dext() / 2 + 1.2 * pText, 0, 0, ParAff, HorizontalAlignment.Left, Mod_GraphicalTools.VerticalAlignement.Middle)          'texte pour t
                    str_Unit = "Dext"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Dext() / 2, Dext() / 2, -pText, -pText, -Max(Dext(), Section.Ht) / 2 - pText, False, enu_DirectionCotation.Horizontal)                          'cote Dext
                    str_Unit = "b"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Section.Bf / 2, +Section.Bf / 2, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, pText, False, enu_DirectionCotation.Horizontal)          'cote b
                    str_Unit = "h"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Section.Ht / 2, +Section.Ht / 2, pText, False, enu_DirectionCotation.Vertical)          'cote h
                End If
            Case Enum_ElementTypes.Circular_I 'section mixtes circulaires lC

                ' The stirrup ring is drawn with outer diameter Dext − 2csc and a width of one
                ' stirrup diameter.
                AddTubeCirculaire(MyGr, SB_Noir, 0, 0, Dext_BetonCirculaire() - 2 * csc, Dext_BetonCirculaire() - 2 * csc - 2 * TransDiameters(ind_dTransBars), ParAff)
                'Amaturres longitudinales
                For i = 0 To nbBarsCirculaire - 1
                    ' Circular y0 and z0 already hold coordinates about the centre, so no face
                    ' offset is applied.
                    AddCerclePlein(MyGr, SB_ActiveText, y0(i), z0(i), LongDiameters(ind_dLongBars), ParAff, True)
                Next

                'Cotation
                If lShowCotation Then
                    str_Unit = GetStringInUnit(Dext() * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Dext() / 2, Dext() / 2, 1.5 * pText, 1.5 * pText, +Max(Dext(), Section.Ht) / 2 + 1.5 * pText, False, enu_DirectionCotation.Horizontal)                          'cote Dext
                    str_Unit = GetStringInUnit(Section.Bf * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Section.Bf / 2, +Section.Bf / 2, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, pText, False, enu_DirectionCotation.Horizontal)          'cote b
                    str_Unit = GetStringInUnit(Section.Ht * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Section.Ht / 2, +Section.Ht / 2, pText, False, enu_DirectionCotation.Vertical)          'cote h
                    'cote Øs
                    str_Unit = GetStringInUnit(LongDiameters(ind_dLongBars) * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    ' Index nbBarsCirculaire / 4 × 3 is the bar three quarters of the way round.
                    ' With 8 bars on the axis this is index 6, at 270°. The bar count is kept a
                    ' multiple of 4 elsewhere, so the index is whole.
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, y0(nbBarsCirculaire / 4 * 3) - LongDiameters(ind_dLongBars) / 2, y0(nbBarsCirculaire / 4 * 3) + LongDiameters(ind_dLongBars) / 2,
                            z0(nbBarsCirculaire / 4 * 3) - LongDiameters(ind_dLongBars) / 2, z0(nbBarsCirculaire / 4 * 3) - LongDiameters(ind_dLongBars) / 2, -TransDiameters(ind_dTransBars) - csc - 1.5 * pText, False, enu_DirectionCotation.Horizontal)
                    'cote Cs
                    str_Unit = GetStringInUnit(csc * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, +Dext() / 2 - csc, +Dext() / 2, 0, 0, 0, False, enu_DirectionCotation.Horizontal)          'cote Cs,circ
                    'cote Øe
                    str_Unit = GetStringInUnit(TransDiameters(ind_dTransBars) * kLengthUnits(2), Enum_TypeOfVariable.None, False)
                    ' When the bars sit on the axes, the stirrup arrows are turned by half a bar
                    ' spacing so they fall between two bars.
                    Dim LayAngle As Double
                    LayAngle = 0
                    If lBarsOnAxis Then
                        LayAngle = PI / nbBarsCirculaire
                    End If
                    AddFleche(MyGr, Pen_Noir, (-Dext() / 2 + csc) * Cos(LayAngle), (-Dext() / 2 + csc) * Sin(LayAngle), (-Dext() / 2 + csc - pText) * Cos(LayAngle), (-Dext() / 2 + csc - pText) * Sin(LayAngle), ParAff, True, False)                      'flèche pour Øe
                    AddFleche(MyGr, Pen_Noir, (-Dext() / 2 + csc + TransDiameters(ind_dTransBars)) * Cos(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars)) * Sin(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Cos(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Sin(LayAngle), ParAff, True, False)                      'flèche pour Øe
                    AddTexte(MyGr, Brushes.Black, str_Unit, MyFontCotation, (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Cos(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Sin(LayAngle), 0, ParAff, HorizontalAlignment.Left, Mod_GraphicalTools.VerticalAlignement.Bottom)          'texte pour Øe
                End If

                If lShowSymbol Then
                    str_Unit = "Dext"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Dext() / 2, Dext() / 2, 1.5 * pText, 1.5 * pText, +Max(Dext(), Section.Ht) / 2 + 1.5 * pText, False, enu_DirectionCotation.Horizontal)                          'cote Dext
                    str_Unit = "b"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Section.Bf / 2, +Section.Bf / 2, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, Max(Dext(), Section.Ht) / 2 + 0.5 * pText, pText, False, enu_DirectionCotation.Horizontal)          'cote b
                    str_Unit = "h"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Max(Dext(), Section.Bf) / 2 - 0.5 * pText, -Section.Ht / 2, +Section.Ht / 2, pText, False, enu_DirectionCotation.Vertical)          'cote h
                    'cote Øs
                    str_Unit = "ϕs"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, y0(nbBarsCirculaire / 4 * 3) - LongDiameters(ind_dLongBars) / 2, y0(nbBarsCirculaire / 4 * 3) + LongDiameters(ind_dLongBars) / 2,
                            z0(nbBarsCirculaire / 4 * 3) - LongDiameters(ind_dLongBars) / 2, z0(nbBarsCirculaire / 4 * 3) - LongDiameters(ind_dLongBars) / 2, -TransDiameters(ind_dTransBars) - csc - 1.5 * pText, False, enu_DirectionCotation.Horizontal)
                    'cote Cs
                    str_Unit = "cs"
                    AddCotation(str_Unit, MyGr, ParAff, Pen_Noir, Brushes.Black, +Dext() / 2 - csc, +Dext() / 2, 0, 0, 0, False, enu_DirectionCotation.Horizontal)          'cote Cs,circ
                    'cote Øe
                    str_Unit = "ϕe"
                    Dim LayAngle As Double
                    LayAngle = 0
                    If lBarsOnAxis Then
                        LayAngle = PI / nbBarsCirculaire
                    End If
                    AddFleche(MyGr, Pen_Noir, (-Dext() / 2 + csc) * Cos(LayAngle), (-Dext() / 2 + csc) * Sin(LayAngle), (-Dext() / 2 + csc - pText) * Cos(LayAngle), (-Dext() / 2 + csc - pText) * Sin(LayAngle), ParAff, True, False)                      'flèche pour Øe
                    AddFleche(MyGr, Pen_Noir, (-Dext() / 2 + csc + TransDiameters(ind_dTransBars)) * Cos(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars)) * Sin(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Cos(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Sin(LayAngle), ParAff, True, False)                      'flèche pour Øe
                    AddTexte(MyGr, Brushes.Black, str_Unit, MyFontCotation, (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Cos(LayAngle), (-Dext() / 2 + csc + TransDiameters(ind_dTransBars) + pText) * Sin(LayAngle), 0, ParAff, HorizontalAlignment.Left, Mod_GraphicalTools.VerticalAlignement.Bottom)          'texte pour Øe
                End If

        End Select

        'dessine la section métallique
        Section.DrawSectionNue(MyGr, SB_Noir, ParAff, True)

        Finally

        'libére les objets
        Pen_CotationMark.Dispose()
        ' The pens and brushes created at the start of this method are released here, after the
        ' profile has been drawn.
        SB_ActiveText.Dispose()
        SB_InactiveText.Dispose()
        Pen_GrisEpais.Dispose()
        Pen_Noir.Dispose()
        SB_Noir.Dispose()
        End Try
    End Sub

    'Dessine les armatures transverses
    Private Sub DrawTransverseBars(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal ParAff As strucAffichage)

        'Variables
        Dim i As Integer

        ' Builds each stirrup as a closed polygon of points with rounded corners around the corner
        ' bars. Fully encased sections get one hoop built from a quarter and mirrored twice.
        ' Partially encased sections get one loop per chamber, with the right loop mirrored to the
        ' left.
        Dim MyYCoord As Double, MyZCoord As Double        'coordonnées du dessin
        Dim aY(), aZ() As Single                            'coordonnées du dessin
        Dim Mytrans As Double

        ' MyZCoord holds y1 and MyYCoord holds z1, and they are used with those meanings below:
        ' MyZCoord offsets horizontally, MyYCoord vertically.
        MyZCoord = y1()
        MyYCoord = z1()
        ' Mytrans is the distance from a bar centre to the stirrup centreline: half the bar
        ' diameter plus half the stirrup diameter.
        Mytrans = LongDiameters(ind_dLongBars) / 2 + TransDiameters(ind_dTransBars) / 2


        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased 'it's symetrical by default
                ' There are 32 points: point 0 at top centre, 1 to 6 round the top-right corner,
                ' and 7 at mid-height on the right side. Points 8 to 15 mirror these below the
                ' axis, and 16 to 31 mirror all of that to the left.
                ReDim aY(31)
                ReDim aZ(31)
                aY(0) = 0
                aZ(0) = hc / 2 - MyYCoord + Mytrans

                'on commence par remplir le quart de cercle de la première armature
                For i = 1 To 6
                    ' The arc sweeps from 0 to PI/2 in steps of PI/10 around the first corner bar,
                    ' whose centre is (bc/2 − y1, hc/2 − z1). Sin drives the horizontal offset and
                    ' Cos the vertical one.
                    aY(i) = bc / 2 - MyZCoord + Mytrans * CSng(Sin((i - 1) * PI / 10))    'en mm
                    aZ(i) = hc / 2 - MyYCoord + Mytrans * CSng(Cos((i - 1) * PI / 10))    'en mm
                Next
                aY(7) = bc / 2 - MyZCoord + Mytrans
                aZ(7) = 0

                'on les recopie petit à petit, en commençant par la suite
                For i = 8 To 15
                    ' The point indices are reversed so the mirrored lower half continues the
                    ' outline in order instead of crossing back.
                    aY(i) = aY(15 - i)        'recopie par symétrie des pts ci-dessus
                    aZ(i) = -aZ(15 - i)
                Next

                'puis par identité
                For i = 16 To 31
                    ' The left half is taken in reverse order for the same reason, which closes
                    ' the hoop through top centre.
                    aY(i) = -aY(31 - i)        'recopie par symétrie des pts ci-dessus
                    aZ(i) = aZ(31 - i)
                Next

                'trace l'armature transversale sup
                ContourZone(MyGr, MyPen, aY, aZ, aY.GetUpperBound(0) + 1, ParAff)

            Case Enum_ElementTypes.PartiallyEncased
                ' There are 28 points per chamber loop. Point 0 is on the web face plus half a
                ' stirrup at mid-height. Points 1 to 6 bend round the bar next to the web. Points
                ' 7 to 12 bend round the bar at the flange tip. Point 13 is at mid-height outside,
                ' and 14 to 27 mirror these below the axis.
                ReDim aY(27)
                ReDim aZ(27)
                aY(0) = Section.Tw / 2 + TransDiameters(ind_dTransBars) / 2
                aZ(0) = 0
                For i = 1 To 6
                    ' The corner next to the web starts against the web and curves outward toward
                    ' the flange by the bar-plus-stirrup radius.
                    aY(i) = Section.Tw / 2 + TransDiameters(ind_dTransBars) / 2 + Mytrans * (1 - CSng(Cos((i - 1) * PI / 10)))    'en mm
                    aZ(i) = Section.Ht / 2 - Section.Tf - MyYCoord + Mytrans * CSng(Sin((i - 1) * PI / 10))    'en mm
                Next
                For i = 7 To 12
                    aY(i) = Section.Bf / 2 - MyZCoord + Mytrans * CSng(Sin((i - 7) * PI / 10))    'en mm
                    aZ(i) = Section.Ht / 2 - Section.Tf - MyYCoord + Mytrans * CSng(Cos((i - 7) * PI / 10))    'en mm
                Next
                aY(13) = Section.Bf / 2 - MyZCoord + Mytrans
                aZ(13) = 0
                For i = 14 To 27
                    aY(i) = aY(27 - i)        'recopie par symétrie des pts ci-dessus
                    aZ(i) = -aZ(27 - i)
                Next
                ContourZone(MyGr, MyPen, aY, aZ, aY.GetUpperBound(0) + 1, ParAff)
                For i = 0 To aY.GetUpperBound(0)
                    ' After the right loop is drawn, negating every y gives the loop in the left
                    ' chamber. The arrays are reused, so the order of the two ContourZone calls
                    ' matters.
                    aY(i) = -aY(i)
                    aZ(i) = aZ(i)
                Next
                ContourZone(MyGr, MyPen, aY, aZ, aY.GetUpperBound(0) + 1, ParAff)
        End Select

    End Sub

    ''' <summary>
    ''' Returns True only when the profile, bar diameters, durability and creep inputs,
    ''' type-specific sizes and every bar coordinate match. Coordinates compare with a tolerance of
    ''' 0.00001 / kLengthUnits(2). The other section's z0 and y0 must hold at least as many entries
    ''' as this one's, or indexing fails.
    ''' </summary>
    Public Function IsTheSameCompositeSection(ByVal MyCompositeSection As cls_CompositeSection) As Boolean

        Dim bCheck As Boolean = True
        Dim i As Integer
        Dim j As Integer

        With MyCompositeSection
            ' t0 and RH are integers but are compared through IsEqual like the other numeric
            ' fields.
            If Not (ElementType = .ElementType _
            AndAlso Section.IsTheSameSection(.Section) _
            AndAlso ind_dTransBars = .ind_dTransBars _
            AndAlso ind_dLongBars = .ind_dLongBars _
            AndAlso StructuralClass = .StructuralClass _
            AndAlso ExposureClass = .ExposureClass _
            AndAlso ConcreteClass = .ConcreteClass _
            AndAlso BarsSteelGrade = .BarsSteelGrade _
            AndAlso IsEqual(t0, .t0) _
            AndAlso IsEqual(RH, .RH)) Then

                bCheck = False

            End If

            If bCheck Then

                Select Case ElementType
                    Case Enum_ElementTypes.FullyEncased 'Totalemnt enrobé
                        ' Fully encased sections compare both covers, both counts and the concrete
                        ' size. ef, csc and the ring data play no part for this type.
                        If Not (IsEqual(csy, .csy) _
                        AndAlso nbLayers = .nbLayers _
                        AndAlso nbBars = .nbBars _
                        AndAlso IsEqual(hc, .hc) _
                        AndAlso IsEqual(bc, .bc) _
                        AndAlso IsEqual(csz, .csz)) Then
                            bCheck = False
                        End If

                    Case Enum_ElementTypes.PartiallyEncased
                        If Not (IsEqual(csy, .csy) _
                          AndAlso nbLayers = .nbLayers _
                          AndAlso nbBars = .nbBars _
                          AndAlso IsEqual(ef, .ef)) Then
                            bCheck = False
                        End If

                    ' Circular sections compare diameter, cover and bar count. Equal counts also
                    ' keep the coordinate loops below within range.
                    Case Enum_ElementTypes.Circular_I
                        If Not (IsEqual(DextPoteauCirculaire, .DextPoteauCirculaire) _
                           AndAlso IsEqual(csc, .csc) _
                           AndAlso nbBarsCirculaire = .nbBarsCirculaire) Then
                            bCheck = False
                        End If

                    ' For tubes only the confinement switch is compared beyond the shared fields.
                    ' The tube profile itself is not compared in this method.
                    Case Enum_ElementTypes.CHS_I
                        'variables de confinement
                        bCheck = (lConfinementCHS = .lConfinementCHS)

                    Case Else
                        Exit Select

                End Select
            End If

            ' Tubes have no bar lists, so the coordinate comparison is skipped for them.
            If ElementType <> Enum_ElementTypes.CHS_I Then
                'détermine les positions des couches/lits d'armatures
                If bCheck Then
                    For i = 0 To z0.Count - 1
                        If Abs(z0(i) - .z0(i)) > 0.00001 / kLengthUnits(2) Then
                            bCheck = False
                            Exit For
                        End If
                    Next
                End If

                If bCheck Then
                    For j = 0 To y0.Count - 1
                        If Abs(y0(j) - .y0(j)) > 0.00001 / kLengthUnits(2) Then
                            bCheck = False
                            Exit For
                        End If
                    Next
                End If

            End If

        End With

        Return bCheck

    End Function

#Region "Propriétés matériau du béton"
    ''' <summary>
    ''' Returns the characteristic cylinder strength in kPa for the seven listed classes. Any other
    ''' class falls through, and the function returns the Double default, 0.
    ''' </summary>
    Public Function fck() As Double

        Select Case ConcreteClass
            Case Enum_ConcreteClass.C20_25
                Return 20 * (10 ^ 3) 'kPa
            Case Enum_ConcreteClass.C25_30
                Return 25 * (10 ^ 3) 'kPa
            Case Enum_ConcreteClass.C30_37
                Return 30 * (10 ^ 3) 'kPa
            Case Enum_ConcreteClass.C35_45
                Return 35 * (10 ^ 3) 'kPa
            Case Enum_ConcreteClass.C40_50
                Return 40 * (10 ^ 3) 'kPa
            Case Enum_ConcreteClass.C45_55
                Return 45 * (10 ^ 3) 'kPa
            Case Enum_ConcreteClass.C50_60
                Return 50 * (10 ^ 3) 'kPa
        End Select

    End Function

    ''' <summary>
    ''' fcm is fck plus 8 MPa, expressed in kPa. For example, C30_37 gives 38000.
    ''' </summary>
    Public Function fcm() As Double
        '(Compressive strength of concrete, in kPa)
        Return fck() + (8 * (10 ^ 3)) 'kPa

    End Function

    ''' <summary>
    ''' The secant modulus in kPa: for example, C30_37 gives 33 × 1,000,000, which is 33 GPa.
    ''' Classes outside the list fall through to 0.
    ''' </summary>
    Public Function Ecm() As Double

        Dim factor As Integer

        factor = 1000000 'kPa

        Select Case ConcreteClass
            Case Enum_ConcreteClass.C20_25
                Return 30 * factor 'kPa
            Case Enum_ConcreteClass.C25_30
                Return 31 * factor 'kPa
            Case Enum_ConcreteClass.C30_37
                Return 33 * factor 'kPa
            Case Enum_ConcreteClass.C35_45
                Return 34 * factor 'kPa
            Case Enum_ConcreteClass.C40_50
                Return 35 * factor 'kPa
            Case Enum_ConcreteClass.C45_55
                Return 36 * factor 'kPa
            Case Enum_ConcreteClass.C50_60
                Return 37 * factor 'kPa
        End Select

    End Function
#End Region

#Region "Caracteristiques de résistance section mixte"

    ''' <summary>
    ''' Concrete inertia about y: the gross shape minus the profile and the bars. Rectangular types
    ''' use the capped Trueb × Trueh³/12. Tubes subtract only the profile, since they have no bars.
    ''' </summary>
    Private Function Iyc() As Double
        '(Inertia Momentum of a concrete sectionsuivant y) m^4

        Select Case ElementType
            Case Enum_ElementTypes.CHS_I
                Return (PI * Dext_BetonCirculaire() ^ 4 / 64) - Section.Iyy()
            Case Enum_ElementTypes.Circular_I
                Return (PI * Dext_BetonCirculaire() ^ 4 / 64) - Section.Iyy() - Iys()
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                Return (Trueb() * Trueh() ^ 3 / 12) - Section.Iyy() - Iys() 'm^4
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Same as Iyc about z: for rectangular types the width is cubed instead of the depth.
    ''' </summary>
    Private Function Izc() As Double
        '(Inertia Momentum of a concrete sectionsuivant z) m^4

        Select Case ElementType
            Case Enum_ElementTypes.CHS_I
                Return (PI * Dext_BetonCirculaire() ^ 4 / 64) - Section.Izz()
            Case Enum_ElementTypes.Circular_I
                Return (PI * Dext_BetonCirculaire() ^ 4 / 64) - Section.Izz() - Izs()
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                Return (Trueh() * Trueb() ^ 3 / 12) - Section.Izz() - Izs() 'm^4
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Returns the steel contribution ratio: profile plus tube yield resistance divided by the full
    ''' plastic resistance, taken with no shear reduction and no confinement. For example, a steel
    ''' term of 2000 against NplRd 4000 gives 0.5. The tube yield term stays 0 unless the member is
    ''' a tube.
    ''' </summary>
    Public Function delta(ByVal MyMember As cls_Member) As Double
        'is the ratio between the design yield strength of the steel 
        '   section and that of the reinforcing bars; epsilonAs is the 
        '   ratio between the reinforcid concrete area and the total 
        '   concrete area. 
        'Areinf and Aconc are the reinforcement area and the concrete 
        '   area, respectively

        Dim SteelYieldStrength As Double
        SteelYieldStrength = Section.LimiteFy / MyMember.Gamma.GammaM0

        Dim SteeCHSlYieldStrength As Double
        If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
            SteeCHSlYieldStrength = CHS_Exterior.LimiteFy / MyMember.Gamma.GammaM0
        End If

        ' NplRd is called with Rho 0, eta_a 1 and eta_c 0, so the denominator is the plain
        ' resistance with no shear reduction and no confinement.
        Return ((Section.Area() * SteelYieldStrength) + (AireCHS() * SteeCHSlYieldStrength)) / NplRd(MyMember, MyMember.Gamma.GammaM0, 0, 1, 0)

    End Function

    'Retourne la coordonnées YI des centres des armtatures
    Public Function y(ByVal I As Integer) As Double
        ' Moves a bar's y from the nominal b frame into the capped Trueb frame by shifting half
        ' the width difference. For example, with b 0.4, Trueb 0.36 and y0 0.05, the result is
        ' 0.03.
        Return y0(I) + Trueb() / 2 - b() / 2
    End Function

    'Retourne la coordonnées ZI des centres des armtatures
    Public Function z(ByVal I As Integer) As Double
        ' The same shift applies in z between h and Trueh. Iys subtracts Trueh/2 from this value
        ' to get the lever arm.
        Return z0(I) + Trueh() / 2 - h() / 2
    End Function

    ''' <summary>
    ''' Reinforcement ratio using nominal bar area over the capped concrete area. TrueLongDiameter
    ''' compares this against 0.06.
    ''' </summary>
    Public Function As_Ac() As Double
        Return Areas() / TrueAc()
    End Function

#End Region

    ''' <summary>
    ''' Characteristic bar yield strength in kPa. A grade other than B420 or B500 falls through to
    ''' 0.
    ''' </summary>
    Public Function fsk() As Double

        Select Case BarsSteelGrade
            Case Enum_BarsSteelGrade.B420
                Return 420 * 1000 ' kPa
            Case Enum_BarsSteelGrade.B500
                Return 500 * 1000 ' kPa
        End Select

    End Function

    ''' <summary>
    ''' Sums the nominal bar area layer by layer using Nz. For example, with 3 layers and 4 bars
    ''' that is 4 + 2 + 4 = 10 bars. With a 0.02 bar, the total is 10 × 3.1416e-4 = 3.14e-3. Tube
    ''' sections return 0.
    ''' </summary>
    Public Function Areas() As Double
        'Surface de toutes les armatures verticales

        Dim S As Double

        S = 0

        Select Case ElementType

            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased

                For i = 1 To Me.nbLayers
                    S = S + Nz(i - 1) * PI * LongDiameters(ind_dLongBars) ^ 2 / 4
                Next

            Case Enum_ElementTypes.Circular_I

                S = nbBarsCirculaire * PI * LongDiameters(ind_dLongBars) ^ 2 / 4

        End Select

        Return S

    End Function

    ''' <summary>
    ''' Same bar count as Areas but with the diameter from TrueLongDiameter, so it is smaller once
    ''' the 0.06 ratio is exceeded. NplRd and density use this value.
    ''' </summary>
    Public Function TrueAs() As Double
        'Surface de toutes les armatures verticales réelles

        Dim S As Double

        S = 0

        Select Case ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                For i = 1 To Me.nbLayers
                    S = S + Me.Nz(i - 1) * PI * TrueLongDiameter() ^ 2 / 4
                Next
            Case Enum_ElementTypes.Circular_I
                S = nbBarsCirculaire * PI * TrueLongDiameter() ^ 2 / 4
        End Select

        Return S

    End Function

    ''' <summary>
    ''' Bar inertia about y. For rectangular types this is each layer's area times the square of its
    ''' distance from mid-depth of the capped frame. The bars' own inertia is left out there but
    ''' included for circular sections.
    ''' </summary>
    Public Function Iys() As Double
        'Inertia momentum of reinforcing steel bars of a concrete section (y)

        Dim Inertia As Double

        Inertia = 0

        Select Case ElementType

            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                For i = 1 To Me.nbLayers
                    ' z(i) is measured from the face of the Trueh frame (from the inner flange
                    ' face for partially encased sections, hence the added Tf), so subtracting
                    ' Trueh/2 gives the signed lever arm. Squaring removes the sign.
                    Inertia = Inertia + Me.Nz(i - 1) * PI * TrueLongDiameter() ^ 2 / 4 * (Me.z(i - 1) + If(ElementType = Enum_ElementTypes.PartiallyEncased, Me.Section.Tf, 0) - Trueh() / 2) ^ 2
                Next
            Case Enum_ElementTypes.Circular_I
                ' Circular bars start with the own inertia of every bar (πd⁴/64), then add the
                ' parallel-axis term using z0, which is already measured from the centre.
                Inertia = nbBarsCirculaire * PI * TrueLongDiameter() ^ 4 / 64
                For i = 1 To nbBarsCirculaire
                    Inertia = Inertia + PI * TrueLongDiameter() ^ 2 / 4 * z0(i - 1) ^ 2
                Next

        End Select

        Return Inertia

    End Function

    ''' <summary>
    ''' Bar inertia about z: same method as Iys, with bar columns weighted by Ny and y lever arms in
    ''' the Trueb frame.
    ''' </summary>
    Public Function Izs() As Double
        'Inertia momentum of reinforcing steel bars of a concrete section (Z)

        Dim Inertia As Double

        Inertia = 0

        Select Case ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased

                For i = 1 To Me.nbBars
                    Inertia = Inertia + Me.Ny(i - 1) * PI * TrueLongDiameter() ^ 2 / 4 * (Me.y(i - 1) - Trueb() / 2) ^ 2
                Next
            Case Enum_ElementTypes.Circular_I
                Inertia = nbBarsCirculaire * PI * TrueLongDiameter() ^ 4 / 64

                For i = 1 To nbBarsCirculaire
                    Inertia = Inertia + PI * TrueLongDiameter() ^ 2 / 4 * y0(i - 1) ^ 2
                Next

        End Select

        Return Inertia

    End Function

    ''' <summary>
    ''' Returns the exposed concrete perimeter that RayonMoyen uses. Partially encased sections
    ''' count only the two exposed concrete faces between the flanges. Tubes return 0 and unknown
    ''' types −1.
    ''' </summary>
    Public Function u() As Double
        'Périmètre extérieur calculé en mètres (m)

        Select Case Me.ElementType
            Case Enum_ElementTypes.FullyEncased
                Return 2 * (Trueh() + Me.Trueb())
            Case Enum_ElementTypes.PartiallyEncased
                Return 2 * (Me.Section.Ht - 2 * Me.Section.Tf)
            Case Enum_ElementTypes.Circular_I
                Return PI * Dext_BetonCirculaire()
            Case Enum_ElementTypes.CHS_I
                Return 0
            Case Else
                Return -1
        End Select

    End Function

    ''' <summary>
    ''' Concrete area net of the profile and nominal bars, using capped dimensions for rectangular
    ''' types. Tubes have no bar term. Unknown types show an error and return 0.
    ''' </summary>
    Public Function TrueAc() As Double
        'Aire de la section du béton calculée en mètres carrés (m^2)

        Select Case ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                Return (Me.Trueh() * Me.Trueb()) - Me.Section.Area() - Me.Areas
            Case Enum_ElementTypes.CHS_I
                Return PI * Dext_BetonCirculaire() ^ 2 / 4 - Section.Area()
            Case Enum_ElementTypes.Circular_I
                Return PI * Dext_BetonCirculaire() ^ 2 / 4 - Section.Area() - Areas()
            Case Else
                MsgBox("Error : cls_CompositeSection/TrueAc", MsgBoxStyle.Critical)
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Same as TrueAc, but with the uncapped h × b for rectangular types. The circular and tube
    ''' results are identical to TrueAc.
    ''' </summary>
    Public Function Ac() As Double
        'Aire de la section du béton calculée en mètres carrés (m^2)

        Select Case ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                Return (Me.h() * Me.b()) - Me.Section.Area() - Me.Areas
            Case Enum_ElementTypes.CHS_I
                Return PI * Dext_BetonCirculaire() ^ 2 / 4 - Section.Area()
            Case Enum_ElementTypes.Circular_I
                Return PI * Dext_BetonCirculaire() ^ 2 / 4 - Section.Area() - Areas()
            Case Else
                MsgBox("Error : cls_CompositeSection/TrueAc", MsgBoxStyle.Critical)
                Return 0
        End Select

    End Function

    'rayon moyen selon l’EC4 énoncé par le professeur
    Public Function RayonMoyen() As Double
        'Rayon moyen calculé en mm
        '(Average Section Radius)
        'the average radius of the concrete
        'The expression rm = 2Ac/uis uttilised to determine an average radius for tubular steel sections.
        'For fully concrete-encased sections and concrete-filled tubes, this expression wrongly implies that the average radius increases above the actual section radius with increasing concrete or reinforcement amount.
        'Developed guidelines for numerical and analytical calculation of concrete-filled tubular sections
        If ElementType = Enum_ElementTypes.CHS_I Then
            ' u() returns 0 for tubes, so 2Ac/u cannot be used. A fixed 1600 mm is returned
            ' instead, which puts the tube in the largest-size range of the creep formulas.
            Return 1600
        Else
            ' 2Ac/u comes out in metres and the creep formulas take it in millimetres, hence
            ' ×1000. For example, Ac 0.08 and u 0.8 give 200 mm.
            Return 2 * TrueAc() / u() * 1000
        End If

    End Function

    'les coefficents alphax sont considérés égaux à 1.
    'ces coefficients dépendent de la nature de béton utilisé et nous n'avons pas 
    'l'information du coutractant
    'ces coefficients ont pour but de modifier le retrait (Ri modifié selon la note du Professeur p423)
    'se basant sur l'annexe B (pour le béton) la valeur par défaut pour chaque alphax est 1
    Public Function alpha1() As Double
        ' All three alpha factors scale with 35 over fcm in MPa. For C30_37, 35/38 = 0.921 gives
        ' alpha1 0.944, alpha2 0.984 and alpha3 0.960. Below 35 MPa they exceed 1, but phiRH and
        ' betaH use them only above 35.
        Return ((35 / (fcm() / 1000)) ^ 0.7)
    End Function

    Public Function alpha2() As Double
        Return ((35 / (fcm() / 1000)) ^ 0.2)
    End Function

    Public Function alpha3() As Double
        Return ((35 / (fcm() / 1000)) ^ 0.5)
    End Function

    Public Function phiRH() As Double
        'Coefficient tenant compte de l'influence de l'humidité relative sur le coefficient de fluage
        '(formule 3.3 doit être multipliée par alpha1 et alpha2
        'toutes les valeurs de fckj sont considérées égales à fck
        'fck en kPa donc pas besoin de multiplier par 1000 dans la formule
        'page 423 Professeur

        If (fcm() / 1000) <= 35 Then
            ' For example, with RH 50 and a mean radius of 200 mm, 200^(1/3) is 5.848, so the term
            ' is 0.5 / 0.5848 = 0.855 and phiRH is 1.855.
            Return (1 + (1 - (RH / 100)) / (0.1 * RayonMoyen() ^ (1 / 3)))
        Else 'fck >35
            ' Above 35 MPa the humidity term is weighted by alpha1 and the whole by alpha2. For
            ' the same inputs with C30_37: (1 + 0.855 × 0.944) × 0.984 = 1.778.
            Return ((1 + (1 - (RH / 100)) / (0.1 * RayonMoyen() ^ (1 / 3)) * alpha1()) * alpha2())
        End If

    End Function

    ''' <summary>
    ''' For example, with fcm 38 MPa the result is 16.8 / 6.164 = 2.725.
    ''' </summary>
    Public Function beta_fcm() As Double
        'Facteur tenant compte de la résistance du béton à la compression à t0=28j (in kPa), formule 3.4
        Return (16.8 / Sqrt(fcm() / 1000))
    End Function

    ''' <summary>
    ''' For example, at t0 = 28 days, 28^0.2 is 1.947, so the result is 1 / 2.047 = 0.488. Loading
    ''' earlier raises the factor and hence the creep.
    ''' </summary>
    Public Function beta_t0() As Double
        '(Factor tenant compte de l’âge du béton t0 au moment du chargement)
        'formule 3.5
        Return (1 / (0.1 + (t0 ^ 0.2)))
    End Function

    ''' <summary>
    ''' The notional creep coefficient is the product of the three factors. With the example values
    ''' it is 1.778 × 2.725 × 0.488 = 2.37.
    ''' </summary>
    Public Function phi0() As Double
        'Coefficient de fluage, formule 3.1 mais doit être multiplié par alpha1 et alpha2 soit alphaphiRH= 1
        Return (phiRH() * beta_fcm() * beta_t0())
    End Function

    Public Function betaH() As Double
        '(coefficient dépendant de l’humidité relative H et de la dimension réduite de l’élément, formule 3.9
        'annexe B est ce que ca joue ou non? car le coefficient n'est pas precisé dans le RPA 99 donc nous allons le prendre = 1
        'fcm en kPa donc pas besoin de multiplier par 1000 dans la formule

        If (fcm() / 1000) <= 35 Then
            ' The humidity power (0.012 RH)^18 is negligible at moderate RH; at RH 50 it is about
            ' 1e-4. For a 200 mm radius this gives 300 + 250 = 550, capped at 1500.
            Return (Min(((1.5 * (1 + ((0.012 * RH) ^ 18)) * RayonMoyen()) + 250), 1500))
        Else 'fck>35
            ' Above 35 MPa the constant and the cap scale with alpha3. For C30_37 at 200 mm this
            ' gives 300 + 240 = 540, and the cap becomes 1440.
            Return (Min(((1.5 * (1 + ((0.012 * RH) ^ 18)) * RayonMoyen()) + (250 * alpha3())), 1500 * alpha3()))
        End If

    End Function

    ''' <summary>
    ''' Time development of creep between loading at t0 and day t. For example, with betaH 540 and t
    ''' 10000, (9972 / 10512)^0.3 = 0.984. A t equal to t0 gives 0.
    ''' </summary>
    Public Function betac(ByVal t As Integer) As Double
        'Ccoefficient décrivant l’évolutio nde fluage ((t-t0) et t0 en jours , formule 3.7

        Return (((t - t0) / (betaH() + t - t0)) ^ 0.3)

    End Function

    ''' <summary>
    ''' Returns phi0 alone. betac is not applied here, so the value is the final notional
    ''' coefficient.
    ''' </summary>
    Public Function phi() As Double
        'coefficient de fluage

        Return phi0()

    End Function

    ''' <summary>
    ''' The effective modulus reduces Ecm by 1 + c × (N of load case 0 / N of the ULS combination) ×
    ''' phi, where c comes from Coefelu. For example, if that product of c and the ratio is 0.6 and
    ''' phi is 2.37, Ecm 33e6 becomes 33e6 / 2.42 = 13.6e6.
    ''' </summary>
    Public Function Eceff(ByVal MyMember As cls_Member, ByVal iCombELU As Integer) As Double
        'Module d’Young effectif à l’ELU

        Return (Ecm() / (1 + Coefelu(MyMember, MyMember.CombinaisonsELU(iCombELU), 0) * MyMember.LoadCases(0).AxialForce / MyMember.CombinaisonsELU(iCombELU).LoadCase.AxialForce * phi()))
    End Function

    ''' <summary>
    ''' Same reduction for the serviceability combination, with its coefficient from Coefelf.
    ''' </summary>
    Public Function Ecefff(ByVal MyMember As cls_Member, ByVal iCombELF As Integer) As Double
        'Module d’Young effectif à l’ELS

        Return (Ecm() / (1 + Coefelf(MyMember, MyMember.CombinaisonsELF(iCombELF), 0) * MyMember.LoadCases(0).AxialForce / MyMember.CombinaisonsELF(iCombELF).LoadCase.AxialForce * phi()))

    End Function

    ''' <summary>
    ''' Effective stiffness is K0 × (Ea Ia + Ea Is + Ke Eceff Ic), with the steel modulus fixed at
    ''' 2.1e8 kPa. For tubes, the tube's inertia takes the place of the bar inertia.
    ''' </summary>
    Public Function EIyeff(ByVal K0 As Double, ByVal Ke As Double, ByVal MyEceff As Double) As Double
        'K0 est un facteur de correction et Ke est un coefficent sans unité introduit par l’EC4

        Select Case ElementType
            Case Enum_ElementTypes.CHS_I
                Return K0 * (2.1 * 10 ^ 8 * CHS_Exterior.Iyy() + 2.1 * 10 ^ 8 * Section.Iyy() + Ke * MyEceff * Iyc())

            Case Else
                Return K0 * (2.1 * 10 ^ 8 * Section.Iyy() + 2.1 * 10 ^ 8 * Iys() + Ke * MyEceff * Iyc()) 'facteur de correction *(2N/mm-> 2E8kPA)*m^4*kPa
        End Select

    End Function

    ''' <summary>
    ''' Same sum about z, using the z inertias of the profile, bars or tube, and concrete.
    ''' </summary>
    Public Function EIzeff(ByVal K0 As Double, ByVal Ke As Double, ByVal MyEceff As Double) As Double
        Select Case ElementType
            Case Enum_ElementTypes.CHS_I
                Return K0 * (2.1 * 10 ^ 8 * CHS_Exterior.Izz() + 2.1 * 10 ^ 8 * Section.Izz() + Ke * MyEceff * Izc())

            Case Else
                Return K0 * (2.1 * 10 ^ 8 * Section.Izz() + 2.1 * 10 ^ 8 * Izs() + Ke * MyEceff * Izc())  'facteur de correction E(kPa)*m^4*kPa
        End Select

    End Function

    ''' <summary>
    ''' The design plastic resistance sums the profile, bars, concrete and tube. Rho removes that
    ''' fraction of the web area (the area outside the two flanges) at profile yield strength. For
    ''' example, Rho 0.25 with web area 0.002 and fyk 355000 removes 177.5. For tubes, eta_a scales
    ''' the steel and eta_c raises the concrete strength.
    ''' </summary>
    Public Function NplRd(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal Rho As Double, Optional ByVal eta_a As Double = 1, Optional ByVal eta_c As Double = 0) As Double
        'ELU : Valeur de calcul de la résistance plastique totale de la section mixte

        Dim fyk As Double
        Dim fsd As Double
        Dim fCHSd As Double
        Dim fCHSk As Double
        Dim fck As Double
        Dim fcd As Double

        'Résistance de calcul de la section métallique
        fyk = Me.Section.LimiteFy / GammaM
        ' The steel strength reduction eta_a is applied to the profile only in tube sections.
        If ElementType = Enum_ElementTypes.CHS_I Then
            fyk *= eta_a
        End If

        'Résistance de calcul des armatures 
        fsd = 0
        ' Tubes carry no bars, so fsd stays 0 and the TrueAs term contributes nothing.
        If ElementType <> Enum_ElementTypes.CHS_I Then
            fsd = Me.fsk / MyMember.Gamma.Gammas
        End If

        'Résistance de calcul de la section CHS
        fCHSk = 0
        fCHSd = 0
        If ElementType = Enum_ElementTypes.CHS_I Then
            fCHSk = CHS_Exterior.LimiteFy()       'in kPa
            fCHSd = eta_a * fCHSk / GammaM   'in kPa
        End If

        'Résistance de calcul du Béton
        fck = Me.fck
        fcd = fck / MyMember.Gamma.Gammac
        If ElementType <> Enum_ElementTypes.CHS_I Then
            ' Encased and circular concrete is taken at 0.85 fcd.
            fcd *= 0.85
        Else
            ' Tube concrete gains 1 + eta_c × t/D × fy/fck instead of the 0.85 factor. For
            ' example, with eta_c 2, t/D = 8/406.4 and fy/fck = 355000/30000, the factor is 1.466.
            ' With eta_c 0 it is exactly 1.
            fcd *= (1 + eta_c * CHS_Exterior.t / Dext() * fCHSk / fck)
        End If

        Return (Me.Section.Area() * fyk) - ((Me.Section.Area() - (2 * Me.Section.Bf * Me.Section.Tf)) * Rho * fyk) + (TrueAs() * fsd) + (TrueAc() * fcd) + (AireCHS() * fCHSd)

    End Function
    ''' <summary>
    ''' Same sum as NplRd, but Rho reduces the two flanges (2 Bf Tf), the shear area for the weak
    ''' axis. Unlike NplRd, eta_a is not applied to the profile here, only to the tube.
    ''' </summary>
    Public Function NplRd_z(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal Rho As Double, Optional ByVal eta_a As Double = 1, Optional ByVal eta_c As Double = 0) As Double
        'ELU : Valeur de calcul de la résistance plastique totale de la section mixte suivant z

        'Variables
        Dim fyk As Double
        Dim fsd As Double
        Dim fCHSd As Double
        Dim fCHSk As Double
        Dim fck As Double
        Dim fcd As Double


        'Résistance de calcul de la section métallique
        'GammaM0 = 1.0 (Article 3.3 ENV1994_1_1 :1992)
        fyk = Me.Section.LimiteFy / GammaM

        'Résistance de calcul des armatures (déjà selon y et z) 
        fsd = 0
        If ElementType <> Enum_ElementTypes.CHS_I Then
            fsd = Me.fsk / MyMember.Gamma.Gammas
        End If

        'Résistance de calcul de la section CHS
        fCHSk = 0
        fCHSd = 0
        If ElementType = Enum_ElementTypes.CHS_I Then
            fCHSk = CHS_Exterior.LimiteFy      'in kPa
            fCHSd = eta_a * fCHSk / GammaM   'in kPa
        End If

        'Résistance de calcul du Béton
        fck = Me.fck
        fcd = fck / MyMember.Gamma.Gammac
        If ElementType <> Enum_ElementTypes.CHS_I Then
            fcd *= 0.85
        Else
            fcd *= (1 + eta_c * CHS_Exterior.t / Dext() * fCHSk / fck)
        End If

        'Résistance de calcul de toute la section mixte 
        Return (Me.Section.Area() * fyk) - ((2 * Me.Section.Bf * Me.Section.Tf) * Rho * fyk) + (TrueAs() * fsd) + (TrueAc() * fcd) + (AireCHS() * fCHSd)

    End Function

    ''' <summary>
    ''' Characteristic resistance: the profile and tube enter at their nominal yield strengths, and
    ''' the bars at Me.fsk in the returned sum. Concrete keeps the same 0.85 or confinement factor
    ''' as the design value, without any material factor.
    ''' </summary>
    Public Function NplRk(ByVal MyMember As cls_Member, ByVal Rho As Double, Optional ByVal eta_a As Double = 1, Optional ByVal eta_c As Double = 0) As Double
        'ELS : résistance caractéristique de la section mixte
        'GammaM0 = 1.0 (Article 3.3 ENV1994_1_1 :1992)

        Dim fyk As Double
        Dim fsk As Double
        Dim fck As Double
        Dim fCHSk As Double

        'Résistance carac de la section métallique
        fyk = Me.Section.LimiteFy

        'Résistance carac des armatures
        fsk = 0
        If ElementType <> Enum_ElementTypes.CHS_I Then
            fsk = Me.fsk / MyMember.Gamma.Gammas
        End If

        fCHSk = 0
        If ElementType = Enum_ElementTypes.CHS_I Then
            fCHSk = eta_a * CHS_Exterior.LimiteFy
        End If

        'Résistance carac du beton
        fck = Me.fck
        If ElementType <> Enum_ElementTypes.CHS_I Then
            fck *= 0.85
        Else
            ' The confinement factor reads fck on both sides of the assignment, so it uses the
            ' value before scaling.
            fck *= (1 + eta_c * CHS_Exterior.t / Dext() * fCHSk / fck)
        End If

        'résistance caractéristique de la section mixte
        Return (Me.Section.Area() * fyk) - ((Me.Section.Area() - (2 * Me.Section.Bf * Me.Section.Tf)) * Rho * fyk) + (TrueAs() * Me.fsk) + (TrueAc() * fck) + (AireCHS() * fCHSk)

    End Function

    'Coeffieicnt de réduction suivant y de la résistance au cisaillement de la section métallique due à la pression d'expnasion des CHS
    Public Sub CalculerCoefConfinement_y(ByVal MyEd As Double, ByVal VzEd As Double, ByVal NEd As Double, ByVal Ncry As Double, ByRef eta_ay As Double, ByRef eta_cy As Double)

        'Initialisation
        eta_ay = 1
        ' These defaults mean no confinement. Every early exit below returns them unchanged.
        eta_cy = 0

        'Vérifications pour la prise en compte du confinement
        If ElementType <> Enum_ElementTypes.CHS_I Then : Exit Sub
        End If
        ' Confinement applies only to tubes with the switch on, under compression, and with a
        ' moment no larger than 0.1 × NEd × D.
        If Not lConfinementCHS Then : Exit Sub
        End If
        If Not IsGreater(NEd, 0) Then : Exit Sub
        End If
        ' For example, with NEd 1000 and D 0.4, the moment limit is 40.
        If IsGreater(Abs(MyEd), 0.1 * NEd * CHS_Exterior.Dext) Then : Exit Sub
        End If

        'Variables
        Dim prop_ened As Double
        Dim prop_reinf As Double

        'Limite élastique en N/mm²
        Dim fy As Double = Section.LimiteFy
        Dim fck As Double = Me.fck

        'data concerning concrete cir profile
        Dim LimiteFyReinf As Double = CHS_Exterior.LimiteFy

        'calcul du coefficient de confinement
        prop_ened = 1 - 10 * Abs(MyEd) / NEd / CHS_Exterior.Dext
        ' prop_ened falls linearly from 1 at zero moment to 0 at the limit. For example, a moment
        ' of 20 with the numbers above gives 0.5. prop_reinf is the tube's mechanical ratio, t/D ×
        ' fy,tube / fck.
        prop_reinf = CHS_Exterior.t / CHS_Exterior.Dext * LimiteFyReinf / fck

        'Figure 6.13 page 131
        Dim MyTempNIN As Double
        Dim MyTempNcs As Double
        Dim MyTempNbeton As Double
        MyTempNbeton = TrueAc * fck
        MyTempNcs = CHS_Exterior.Area() * LimiteFyReinf
        Dim MyVplm As Double
        Dim MyqV As Double
        ' Shear resistance of the web area, the area outside the two flanges, at fy / √3.
        MyVplm = (Section.Area - 2 * Section.Bf * Section.Tf) * fy / Sqrt(3)
        ' The shear reduction qV is 0 up to half of Vplm, then ((2V / Vplm) − 1)², reaching 1 at
        ' Vplm and staying there. For example, V = 0.75 Vplm gives 0.25.
        If Abs(VzEd) <= 0.5 * MyVplm Then
            MyqV = 0
        ElseIf Abs(VzEd) <= MyVplm Then
            MyqV = ((2 * Abs(VzEd) / MyVplm) - 1) ^ 2
        Else
            MyqV = 1
        End If
        ' The profile's squash load with the shear-reduced web area.
        MyTempNIN = Section.Area() * fy - (Section.Area - 2 * Section.Bf * Section.Tf) * MyqV * fy
        'end of the figure 6.13

        Dim eta As Double
        ' The same constant appears in the z routine. Its square times Ncry sets the first branch
        ' threshold.
        eta = 0.45563759437358065
        ' Three cases follow. The first solves the full quadratic with the confinement terms. If
        ' that fails, the second solves a simpler quadratic when the total squash load is within a
        ' quarter of Ncry. Otherwise no confinement is applied.
        If MyTempNIN + MyTempNcs + MyTempNbeton + (eta / 2 - 0.25) * prop_ened * MyTempNcs <= eta ^ 2 * Ncry Then
            '''''figure 6.14
            Dim aa As Double 'this is for equation only
            Dim bb As Double 'this is for equation only
            Dim cc As Double 'this is for equation only
            Dim a As Double 'this is for equation only
            Dim b As Double 'this is for equation only

            ' The coefficients form aa·o² + bb·o + cc = 0 for the unknown o, mixing the tube,
            ' concrete and profile loads with Ncry.
            aa = 17 * prop_ened * prop_reinf * MyTempNbeton - Ncry
            bb = 0.5 * prop_ened * MyTempNcs - 18.5 * prop_ened * prop_reinf * MyTempNbeton
            cc = (1 - 0.25 * prop_ened) * MyTempNcs + (1 + 4.9 * prop_ened * prop_reinf) * MyTempNbeton + MyTempNIN

            Dim o As Double
            ' Only the root −(bb + √(bb² − 4 aa cc)) / (2 aa) of the quadratic is used.
            o = -(bb + (bb ^ 2 - 4 * aa * cc) ^ 0.5) / 2 / aa
            ' a rises with o from 0.75 and is capped at 1. b is a parabola in o floored at 0, so
            ' the concrete gain never goes negative.
            a = Min(0.25 * (3 + 2 * o), 1)
            b = Max(4.9 - 18.5 * o + 17 * o ^ 2, 0)

            '''''grouping all
            eta_ay = a * prop_ened + (1 - prop_ened)
            ' The results are blended by prop_ened. At prop_ened 0 they return exactly eta_a 1 and
            ' eta_c 0. At 1 they equal a and b.
            eta_cy = b * prop_ened

        ElseIf MyTempNIN + MyTempNcs + MyTempNbeton <= 0.25 * Ncry Then
            '''figure 6.15
            Dim EqA As Double 'this is for equation only
            Dim EqB As Double 'this is for equation only
            Dim EqC As Double 'this is for equation only
            Dim a1 As Double 'this is for equation only
            Dim b1 As Double 'this is for equation only

            ' The reduced quadratic drops the prop_reinf terms, leaving −Ncry as the squared
            ' coefficient.
            EqA = -Ncry
            EqB = 0.5 * prop_ened * MyTempNcs
            EqC = -0.25 * prop_ened * MyTempNcs + (MyTempNcs + MyTempNbeton + MyTempNIN)

            Dim A51 As Double
            A51 = -(EqB + (EqB ^ 2 - 4 * EqA * EqC) ^ 0.5) / 2 / EqA
            a1 = Min(0.25 * (3 + 2 * A51), 1)
            b1 = Max(4.9 - 18.5 * A51 + 17 * A51 ^ 2, 0)


            '''''grouping all
            eta_ay = a1 * prop_ened + (1 - prop_ened)
            eta_cy = b1 * prop_ened

        Else
            ' Both results are reset to the no-confinement values, as at the start.
            eta_ay = 1
            eta_cy = 0

        End If

    End Sub

    'Coeffieicnt de réduction suivant z de la résistance au cisaillement de la section métallique due à la pression d'expnasion des CHS
    Public Sub CalculerCoefConfinement_z(ByVal MzEd As Double, ByVal VyEd As Double, ByVal NEd As Double, ByVal Ncrz As Double, ByRef eta_az As Double, ByRef eta_cz As Double)

        'Initialisation
        eta_az = 1
        ' Same procedure as the y routine, driven by the moment about z and shear along y.
        eta_cz = 0

        'Vérifications pour la prise en compte du confinement
        If ElementType <> Enum_ElementTypes.CHS_I Then : Exit Sub
        End If
        If Not lConfinementCHS Then : Exit Sub
        End If
        If Not IsGreater(NEd, 0) Then : Exit Sub
        End If
        If IsGreater(Abs(MzEd), 0.1 * NEd * CHS_Exterior.Dext) Then : Exit Sub
        End If


        '''''''''calcul du coefficient de confinement
        Dim prop_ened As Double
        Dim prop_reinf As Double
        Dim fy As Double = Section.LimiteFy
        Dim fck As Double = Me.fck

        'data concerning concrete cir profile
        Dim LimiteFyReinf As Double = CHS_Exterior.LimiteFy

        prop_ened = 1 - 10 * Abs(MzEd) / NEd / CHS_Exterior.Dext
        prop_reinf = CHS_Exterior.t / CHS_Exterior.Dext * LimiteFyReinf / fck

        'Figure 6.13 page 131
        Dim EtatempNIN As Double
        Dim MyTempNcs As Double
        Dim MyTempNbeton As Double
        MyTempNbeton = TrueAc() * fck
        MyTempNcs = CHS_Exterior.Area() * LimiteFyReinf
        Dim MyVplm As Double
        Dim MyqV As Double
        ' For this axis the shear area is the two flanges, 2 Bf Tf, instead of the web.
        MyVplm = 2 * Section.Bf * Section.Tf * fy / Sqrt(3)
        If Abs(VyEd) <= 0.5 * MyVplm Then
            MyqV = 0
        ElseIf Abs(VyEd) <= MyVplm Then
            MyqV = ((2 * Abs(VyEd) / MyVplm) - 1) ^ 2
        Else
            MyqV = 1
        End If
        ' The squash load loses the shear-reduced flange area instead of the web area.
        EtatempNIN = Section.Area() * fy - 2 * Section.Bf * Section.Tf * MyqV * fy
        'end of the figure 6.13


        '''Figure 6.11
        'It's for EC4 (mixed formula for I section) & For RPA99 I has taken the formula 8.4 (the same result as EC)
        'figure 6.13
        Dim Eta As Double
        Eta = 0.45563759437358065
        If EtatempNIN + MyTempNcs + MyTempNbeton + (Eta / 2 - 0.25) * prop_ened * MyTempNcs <= Eta ^ 2 * Ncrz Then
            '''figure 6.14
            Dim MyA As Double 'this is for equation only
            Dim MyB As Double 'this is for equation only
            Dim MyC As Double 'this is for equation only
            Dim MyAkc As Double 'this is for equation only
            Dim MyBkc As Double 'this is for equation only

            MyA = 17 * prop_ened * prop_reinf * MyTempNbeton - Ncrz
            MyB = 0.5 * prop_ened * MyTempNcs - 18.5 * prop_ened * prop_reinf * MyTempNbeton
            MyC = (1 - 0.25 * prop_ened) * MyTempNcs + (1 + 4.9 * prop_ened * prop_reinf) * MyTempNbeton + EtatempNIN

            Dim SolA As Double
            SolA = -(MyB + (MyB ^ 2 - 4 * MyA * MyC) ^ 0.5) / 2 / MyA
            MyAkc = Min(0.25 * (3 + 2 * SolA), 1)
            MyBkc = Max(4.9 - 18.5 * SolA + 17 * SolA ^ 2, 0)
            eta_az = MyAkc * prop_ened + (1 - prop_ened)
            eta_cz = MyBkc * prop_ened

        ElseIf EtatempNIN + MyTempNcs + MyTempNbeton <= 0.25 * Ncrz Then
            '''figure 6.15
            Dim MyD As Double 'this is for equation only
            Dim MyE As Double 'this is for equation only
            Dim MyF As Double 'this is for equation only
            Dim MyAkc1 As Double 'this is for equation only
            Dim MyBkc1 As Double 'this is for equation only

            MyD = -Ncrz
            MyE = 0.5 * prop_ened * MyTempNcs
            MyF = -0.25 * prop_ened * MyTempNcs + (MyTempNcs + MyTempNbeton + EtatempNIN)

            Dim SolB As Double
            SolB = -(MyE + (MyE ^ 2 - 4 * MyD * MyF) ^ 0.5) / 2 / MyD
            MyAkc1 = Min(0.25 * (3 + 2 * SolB), 1)
            MyBkc1 = Max(4.9 - 18.5 * SolB + 17 * SolB ^ 2, 0)
            eta_az = MyAkc1 * prop_ened + (1 - prop_ened)
            eta_cz = MyBkc1 * prop_ened

        Else
            eta_az = 1
            eta_cz = 0

        End If

    End Sub

#Region "Tools section circulaire"

    'retourne le diamètre du béton de la section circulaire
    Public Function Dext_BetonCirculaire() As Double

        ' Circular columns return the column diameter. Tubes return the inner diameter, D − 2t.
        ' Other types fall through to 0.
        Select Case Me.ElementType
            Case Enum_ElementTypes.Circular_I
                Return DextPoteauCirculaire
            Case Enum_ElementTypes.CHS_I

                Return CHS_Exterior.Dext - 2 * CHS_Exterior.t

            Case Else
        End Select

    End Function

    'vérifie si la section métallique entre bien dans le poteau circulaire
    Public Function CheckSecCirMixte() As Boolean

        ' First test: the profile's diagonal must fit within the clear circle inside the bars,
        ' Dext − 2csc − 2øt − 2øs. Second test: the chord between neighbouring bar centres, given
        ' by the ring diameter times sin(PI/n), must be at least the minimum gap plus one
        ' diameter. For example, with a 0.408 ring and 8 bars, the chord is 0.156.
        If IsSmallerOrEqual(Sqrt(Section.Ht ^ 2 + Section.Bf ^ 2), [Dext]() - 2 * csc - 2 * TransDiameters(ind_dTransBars) - 2 * LongDiameters(ind_dLongBars)) Then
            '2*csc,circ=2*csy (formule ELNEVIK) on différencie bien s et c pour csc (c comme circulaire)
            If IsSmallerOrEqual(DistanceMin2Bars() + LongDiameters(ind_dLongBars), (Sin((PI / nbBarsCirculaire)) * ([Dext]() - 2 * csc - 2 * TransDiameters(ind_dTransBars) - LongDiameters(ind_dLongBars)))) Then
            Else : Return False
            End If
        Else : Return False
        End If

        Return True

    End Function

    Public Function CheckCHSMixte() As Boolean

        ' The profile's diagonal must be strictly smaller than the tube's inner diameter.
        If IsSmaller(Sqrt(Section.Ht ^ 2 + Section.Bf ^ 2), (CHS_Exterior.Dext - 2 * CHS_Exterior.t)) Then
        Else : Return False
        End If

        Return True

    End Function

    'calcule l'enrobage béton de la section circulaire
    Public Function cac() As Double
        ' Concrete thickness from a profile corner (half the diagonal) to the outer concrete face.
        Return (Dext_BetonCirculaire() - Sqrt(Section.Ht ^ 2 + Section.Bf ^ 2)) / 2
    End Function

    'retourne les coordonnées des armatures en commencant de y = 0+; z = bas; tourne ensuite dans le sens anti-trigo (clic gauche sur une barre= modifier position)
    Public Sub MAJ_PositionBarresCirculaire()
        ' Rebuilds y0 and z0 as coordinates about the centre for nbBarsCirculaire bars on one
        ' ring. This replaces whatever the lists held. With 8 bars on the axes, bar 0 is at (r,
        ' 0), bar 2 at (0, r) and bar 6 at (0, −r).
        Dim rInit As Double
        Dim rBarre As Double
        Dim i As Integer

        y0.Clear()
        z0.Clear()
        rInit = 0
        If Not lBarsOnAxis Then
            rInit = PI / nbBarsCirculaire '1er lit d'armatures longitudinales non placés sur la verticale
        End If
        ' The ring radius puts each bar centre inside the cover, the stirrup and half the bar
        ' diameter.
        rBarre = Dext_BetonCirculaire() / 2 - csc - TransDiameters(ind_dTransBars) - LongDiameters(ind_dLongBars) / 2

        For i = 1 To nbBarsCirculaire
            ' The angle grows by 2PI/n from rInit, so bars are numbered in the direction of
            ' increasing angle.
            y0.Add(rBarre * Cos(rInit + (i - 1) * 2 * PI / nbBarsCirculaire))
            z0.Add(rBarre * Sin(rInit + (i - 1) * 2 * PI / nbBarsCirculaire))
        Next

    End Sub

    'retourne le diamètre extérieur de la section mixte cirLC et CHS
    Public Function Dext() As Double

        ' Other types show an error box and return Nothing, which converts to 0.
        Select Case ElementType
            Case Enum_ElementTypes.Circular_I
                Return Me.DextPoteauCirculaire
            Case Enum_ElementTypes.CHS_I
                Return CHS_Exterior.Dext
            Case Else
                MsgBox("Error cls_CompositeSection/Dext", MsgBoxStyle.Critical)
                Return Nothing

        End Select

    End Function

    'retourne le nombre max. d'armatures longitudinales
    Public Function nbBarresCirMax() As Integer
        ' The same bound as the circular case of nbBarsMax, written with the full angle: Theta is
        ' twice the half-angle, so 2PI/Theta gives the same count, rounded down to a multiple of 4
        ' and capped.
        Dim DCer As Double 'rayon du cercle sur lequel sont placés les armatures (mm)
        Dim DA2 As Double 'distance min. entre axes d'armatures longitudinales (mm)
        Dim Theta As Double 'angle entre 2 armatures (rad)

        DCer = Dext_BetonCirculaire() / 2 - csc - TransDiameters(ind_dTransBars) - LongDiameters(ind_dLongBars) / 2
        DA2 = DistanceMin2Bars() + LongDiameters(ind_dLongBars)
        Theta = 2 * Asin(DA2 / 2 / DCer)

        Return (Min(Floor((2 * PI / Theta) / 4) * 4, Limits.NBBARCIRMAX))

    End Function

    ''' <summary>
    ''' Non-tube types return 0, so sums that add AireCHS unconditionally drop the tube term.
    ''' </summary>
    Public Function AireCHS()
        If ElementType = Enum_ElementTypes.CHS_I Then
            Return (CHS_Exterior.Area())
        Else
            Return 0
        End If

    End Function

    'Renvoie la liste de position des arms dans zz, des + basses au + hautes (du - au + haut, derrière à devant)
    Public Sub zBasEnHaut(ByRef zBH As Generic.List(Of Integer))
        ' Fills zBH with bar indices in ascending z0 order by repeated selection of the lowest
        ' unplaced bar. On equal z0 the lower index comes first, because the comparison is strict.
        ' With no bars the list stays empty.
        zBH.Clear()
        Dim ymin As Double
        Dim ia As Integer

        'boucle trouver toutes les ordonnees des arms
        ia = 0
        ' Each pass adds one index. A pass that finds nothing leaves ia at −1 and ends the loop.
        While ia >= 0
            'boucle trouver la prochaine arm à mettre dans la liste
            ia = -1
            For i = 0 To nbBarsCirculaire - 1

                If Not zBH.Contains(i) Then 'on n'a pas encore placé cette arm

                    ' The ia = −1 test takes the first candidate before ymin is compared, so ymin
                    ' starts from a real coordinate.
                    If ia = -1 OrElse IsSmaller(z0(i), ymin) Then 'c'est la + basse de la prochaine proposée
                        ymin = z0(i)
                        ia = i
                    End If
                End If
            Next

            'rentrer l'arm la + à gauche non encore placé
            If ia >= 0 Then
                zBH.Add(ia)
            End If
        End While

    End Sub

    ''' <summary>
    ''' Same selection order as zBasEnHaut, on y0.
    ''' </summary>
    Public Sub yBasEnHaut(ByRef yBH As Generic.List(Of Integer))
        yBH.Clear()
        Dim ymin As Double
        Dim ia As Integer

        'boucle trouver toutes les ordonnees des arms
        ia = 0
        While ia >= 0
            'boucle trouver la prochaine arm à mettre dans la liste
            ia = -1
            For i = 0 To nbBarsCirculaire - 1

                If Not yBH.Contains(i) Then 'on n'a pas encore placé cette arm

                    If ia = -1 OrElse IsSmaller(y0(i), ymin) Then 'c'est la + basse de la prochaine proposée
                        ymin = y0(i)
                        ia = i
                    End If
                End If
            Next

            'rentrer l'arm la + à gauche non encore placé
            If ia >= 0 Then
                yBH.Add(ia)
            End If
        End While

    End Sub

    'Calcule aten et Ssern par rapport à l'horizontale inf de l'enrobag et bas selon z (zpos)
    Public Sub Calculer_AsTen_z(ByVal z As Double, ByVal indArm As Generic.List(Of Integer), ByRef asten As Double, ByRef Ssten_inf As Double, ByRef Ssten_axe As Double)
        ' Sums the bar area below the cut line z and its first moments about the bottom of the
        ' section (Ssten_inf) and about the centre (Ssten_axe). Each bar is treated as a square of
        ' side dtr with the same area. indArm must hold nbBarsCirculaire indices, such as the
        ' output of zBasEnHaut.
        Dim S As Double 'section d'une arm
        Dim dtr As Double 'diamètre influence des arms suivant z1
        ' dtr² = π d²/4, so the square has exactly the area of the bar. For example, a 0.02 bar
        ' gives 0.0177.
        dtr = Sqrt(PI) * TrueLongDiameter() / 2

        Dim dz1 As Double 'coordonnée du début de la zone de cisaillement longitudinal
        Dim dhs As Double 'hauteur de l'arm
        Dim indArmCouche As Generic.List(Of Integer) 'liste des arms couchées traitées
        Dim armi As New Generic.List(Of Integer)

        asten = 0
        Ssten_inf = 0
        Ssten_axe = 0

        indArmCouche = New Generic.List(Of Integer)
        For ib As Integer = 0 To nbBarsCirculaire - 1
            ' A bar already grouped with a partner at the same level is skipped. Only bars whose
            ' square starts below z count.
            If Not indArmCouche.Contains(indArm(ib)) Then 'vérifier que ce n'est pas déjà traité
                'Vérifie que le point de cisaillement est dans la zone
                If z0(indArm(ib)) - dtr / 2 < z Then

                    armi.Clear()

                    armi.Add(indArm(ib))
                    ' At most one partner at the same z0 is grouped with the bar, so the pair is
                    ' counted once with doubled area.
                    For jj As Integer = 0 To nbBarsCirculaire - 1 'chercher une 2eme arm sur la même ligne
                        If (Not indArmCouche.Contains(indArm(jj))) AndAlso indArm(ib) <> indArm(jj) AndAlso IsEqual(z0(indArm(ib)), z0(indArm(jj))) Then
                            armi.Add(indArm(jj))
                            Exit For
                        End If
                    Next
                    indArmCouche.AddRange(armi) 'marquer comme faite
                    'Section d'acier
                    dz1 = z0(indArm(ib)) - dtr / 2
                    ' If the square crosses the cut, only the strip of height z − dz1 below it
                    ' counts. For example, a bar at −0.15 with cut −0.15 keeps a strip of 0.00886.
                    If dz1 + dtr > z Then
                        dhs = z - dz1
                        S = armi.Count * dtr * dhs
                        Ssten_inf += S * (Dext() / 2 + dhs / 2 + dz1)
                        Ssten_axe += S * (-dhs / 2 - dz1)
                    Else
                        ' A bar lying wholly below the cut counts its full circular area. Its
                        ' lever arm to the bottom is Dext/2 + z0.
                        S = armi.Count * PI * TrueLongDiameter() ^ 2 / 4
                        Ssten_inf += (Dext() / 2 + z0(indArm(ib))) * S
                        Ssten_axe += Abs(z0(indArm(ib))) * S
                    End If
                    asten += S

                End If
            End If
        Next

    End Sub

    'Calcule aten et Ssern par rapport à l'horizontale inf de l'enrobag et bas selon y (My)
    Public Sub Calculer_AsTen_y(ByVal y As Double, ByVal indArm As Generic.List(Of Integer), ByRef asten As Double, ByRef Ssten_inf As Double, ByRef Ssten_axe As Double)
        ' Same procedure as Calculer_AsTen_z, using y0 and the cut position y, with indArm as
        ' ordered by yBasEnHaut.
        Dim S As Double 'section d'une arm
        Dim dtr As Double 'diamètre influence des arms suivant z1
        dtr = Sqrt(PI) * TrueLongDiameter() / 2

        Dim dz1 As Double 'coordonnée du début de la zone de cisaillement longitudinal
        Dim dhs As Double 'hauteur de l'arm
        Dim indArmCouche As Generic.List(Of Integer) 'liste des arms couchées traitées
        Dim armi As New Generic.List(Of Integer)

        asten = 0
        Ssten_inf = 0
        Ssten_axe = 0

        indArmCouche = New Generic.List(Of Integer)
        For ib As Integer = 0 To nbBarsCirculaire - 1
            If Not indArmCouche.Contains(indArm(ib)) Then 'vérifier que ce n'est pas déjà traité
                'Vérifie que le point de cisaillement est dans la zone
                If y0(indArm(ib)) - dtr / 2 < y Then

                    armi.Clear()

                    armi.Add(indArm(ib))
                    For jj As Integer = 0 To nbBarsCirculaire - 1 'chercher une 2eme arm sur la même ligne
                        If (Not indArmCouche.Contains(indArm(jj))) AndAlso indArm(ib) <> indArm(jj) AndAlso IsEqual(y0(indArm(ib)), y0(indArm(jj))) Then
                            armi.Add(indArm(jj))
                            Exit For
                        End If
                    Next
                    indArmCouche.AddRange(armi) 'marquer comme faite
                    'Section d'acier
                    dz1 = y0(indArm(ib)) - dtr / 2
                    ' If the square crosses the cut at y, only the strip of width y − dz1 counts,
                    ' as in the z version.
                    If dz1 + dtr > y Then
                        dhs = y - dz1
                        S = armi.Count * dtr * dhs
                        Ssten_inf += S * (Dext() / 2 + dhs / 2 + dz1)
                        Ssten_axe += S * (-dhs / 2 - dz1)
                    Else
                        S = armi.Count * PI * TrueLongDiameter() ^ 2 / 4
                        Ssten_inf += (Dext() / 2 + y0(indArm(ib))) * S
                        Ssten_axe += Abs(y0(indArm(ib))) * S
                    End If
                    asten += S

                End If
            End If
        Next

    End Sub


#End Region

End Class
