''' <summary>
''' Models a steel I-section that is fully or partially encased in reinforced concrete. It holds the
''' steel profile, the concrete outline, the covers, the bar diameters and the bar positions: z0
''' holds one entry per bar layer, measured vertically, and y0 one entry per bar line, measured
''' horizontally. From these it derives areas, inertias, concrete properties, creep factors,
''' effective stiffness and plastic resistance. The element-type constructor sets defaults and then
''' builds z0 and y0 through InitialiseLayersPosition and InitialiseBarsPosition; the getters never
''' rebuild those lists. Geometry is read through two outlines, the nominal b/h and the effective
''' Trueb/Trueh, and y/z shift bar positions from the first to the second. The Check functions
''' validate a layout, DrawSection renders it, and the resistance functions take their partial
''' factors from a cls_Member.
''' </summary>
Public Class cls_CompositeSection
    Public ElementType As Enum_ElementTypes
    Public Section As New cls_Section
    Public ind_dTransBars As Enum_TransDiameters
    Public ind_dLongBars As Enum_LongDiameters
    'Brins d'acier longitudinaux
    'Dimensions de béton
    Public hc As Double
    Public bc As Double
    ''' <summary>
    ''' Distance from the concrete face to the outer face of the stirrups, horizontally. For
    ''' partially encased elements it is also the vertical cover used by y1.
    ''' </summary>
    Public csy As Double
    ''' <summary>
    ''' Vertical counterpart of csy; only fully encased elements set or use it.
    ''' </summary>
    Public csz As Double
    ''' <summary>
    ''' Partially encased only: distance from the inner face of a flange to the stirrup. z1 then
    ''' counts layer positions from that face, not from the outer concrete edge.
    ''' </summary>
    Public ef As Double
    'Position des nappes d'acier longitudinales
    Public z0 As New List(Of Double)
    Public nbLayers As Integer
    'Position de ligne d'acier longitudinales
    Public y0 As New List(Of Double)
    Public nbBars As Integer

    'Données matériaux
    'Classe structurale
    Public StructuralClass As Enum_StructuralClass
    Public ExposureClass As Enum_ExposureClass
    Const str_phi As String = "ϕ"
    'Classe béton
    Public ConcreteClass As Enum_ConcreteClass
    'Température ambiante
    Public t0 As Integer
    Public RH As Integer
    'Classes des aciers
    Public BarsSteelGrade As Enum_BarsSteelGrade

    'Données mémorisées
    Public lCalculated As Boolean = False

    ''' <summary>
    ''' Leaves every field at its default and builds no bar positions. Callers must fill the fields
    ''' and call both Initialise methods before any geometry is read.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The order of steps matters: the profile and the diameters must exist before the covers, and
    ''' the covers and counts must exist before positions are generated, because z1/y1 and the
    ''' spacings read them.
    ''' </summary>
    Public Sub New(ByVal MyElementType As Enum_ElementTypes)


        ElementType = MyElementType

        Section.Gamme = "HE+HL"
        Section.Etiquette = "HE 180 A"
        ' Loads the profile dimensions used below (Ht, Bf, Tf, Tw, Area). Bf and Ht feed csy, hc
        ' and bc, so this must come before the Select.
        Section.TransfertFromCatalogue()

        ' The steel grade of the profile depends on a global flag outside this class.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
            Section.indNuance = enu_SteelGrade.S235
        Else
            Section.indNuance = enu_SteelGrade.S355
        End If

        'Caractéristiques barres longitudinales
        ind_dLongBars = Enum_LongDiameters.d20
        ind_dTransBars = Enum_TransDiameters.d6

        'Classe structurale
        StructuralClass = Enum_StructuralClass.S4
        ExposureClass = Enum_ExposureClass.XC1 'XC1

        Select Case MyElementType

            Case Enum_ElementTypes.FullyEncased

                ' Makes the distance from the concrete face to the outer bar face at least the
                ' largest of three values: the nominal cover plus the stirrup and bar diameters,
                ' 40 length units and Bf/6. The stirrup and bar diameters are then subtracted
                ' again so csy stays a stirrup cover. Example: nominal cover 10, stirrup 6, bar 20
                ' and Bf/6 = 30 give max(36, 40) = 40, so csy = 40 − 26 = 14.
                csy = Math.Max(Cnom(StructuralClass, ExposureClass, ind_dLongBars) + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars), Math.Max(40.0 / kLengthUnits(2), Section.Bf / 6)) - TransDiameters(ind_dTransBars) - LongDiameters(ind_dLongBars)
                csz = csy

                hc = 300 / kLengthUnits(2)
                bc = 300 / kLengthUnits(2)

            Case Enum_ElementTypes.PartiallyEncased
                ' Partially encased elements take the plain nominal cover; csz stays 0 and ef
                ' takes its role vertically.
                csy = Cnom(StructuralClass, ExposureClass, ind_dLongBars)
                ef = 20 / kLengthUnits(2)

                ' Here the concrete fills only the space between the flanges, so the outline
                ' equals the steel profile.
                hc = Section.Ht
                bc = Section.Bf
        End Select

        'Nappes d'acier longitudinales
        nbLayers = 2
        ' Must run after nbLayers and the covers are set; it overwrites z0.
        InitialiseLayersPosition()

        'Lignes d'acier longitudinales
        nbBars = 2
        ' Must run after nbBars is set. For partially encased elements nbBars is split into two
        ' halves, one on each side of the web.
        InitialiseBarsPosition()

        'Classe béton
        ConcreteClass = Enum_ConcreteClass.C30_37

        'Conditions ambiantes
        RH = 50
        t0 = 28

        'Classe Acier
        BarsSteelGrade = Enum_BarsSteelGrade.B500

        'Données mémorisées
        lCalculated = False

    End Sub
    ''' <summary>
    ''' Copy constructor. The profile and both position lists are rebuilt element by element, so the
    ''' copy shares no list with the source.
    ''' </summary>
    Public Sub New(ByVal MyCompositeSection As cls_CompositeSection)
        With MyCompositeSection
            'Type d'élément
            Me.ElementType = .ElementType
            'Profilé d'acier
            Me.Section = New cls_Section(.Section)
            'Barres armatures
            Me.ind_dTransBars = .ind_dTransBars
            'Brins d'acier longitudinaux
            Me.ind_dLongBars = .ind_dLongBars
            'Dimensions de béton
            Me.hc = .hc
            Me.bc = .bc
            Me.csy = .csy
            Me.csz = .csz
            Me.ef = .ef
            'Position des nappes d'acier longitudinales
            Me.z0.Clear()
            ' Copies the values one at a time into the list that belongs to this instance, so
            ' later edits to either section's z0 leave the other unchanged.
            For i = 0 To .z0.Count - 1
                Me.z0.Add(.z0(i))
            Next
            Me.nbLayers = .nbLayers
            'Position de ligne d'acier longitudinales
            Me.y0.Clear()
            For i = 0 To .y0.Count - 1
                Me.y0.Add(.y0(i))
            Next
            Me.nbBars = .nbBars

            'Classe structurale
            Me.StructuralClass = .StructuralClass
            Me.ExposureClass = .ExposureClass
            'Classe béton
            Me.ConcreteClass = .ConcreteClass
            'Conditions ambiantes
            Me.RH = .RH
            Me.t0 = .t0
            'Classe Acier
            Me.BarsSteelGrade = .BarsSteelGrade

            'Données mémorisées
            Me.lCalculated = .lCalculated

        End With
    End Sub
    Public Function TrueLongDiameter() As Double

        ' When the nominal bar area exceeds 6 % of the effective concrete area, the diameter is
        ' scaled so the total bar area becomes 0.06/1.06 × (Trueb·Trueh − steel area). At that
        ' value As/(gross − steel − As) = 0.06 exactly.
        If As_Ac() > 6 / 100 Then
            ' The area scales with the square of the diameter, so the square root of the area
            ' ratio is applied to the nominal diameter.
            Return Math.Sqrt(0.06 / 1.06 * (Trueb() * Trueh() - Section.Area) / Areas()) * LongDiameters(ind_dLongBars)
        Else
            Return LongDiameters(ind_dLongBars)
        End If
    End Function
    ''' <summary>
    ''' Bars in a layer. The outer layers (first and last) carry every bar line; inner layers carry
    ''' only the two side bars. Example: 3 layers and 4 lines give 4 + 2 + 4 = 10 bars.
    ''' </summary>
    Public Function Nz(ByVal iLayer As Integer) As Integer

        Select Case iLayer
            Case 0, nbLayers - 1
                Nz = nbBars
            Case Else
                Nz = 2
        End Select
    End Function
    ''' <summary>
    ''' Bars on a line, indexed by line. The two outer lines carry every layer; inner lines only the
    ''' top and bottom bars. Izs sums it over nbBars.
    ''' </summary>
    Public Function Ny(ByVal iLayer As Integer) As Integer

        Select Case iLayer
            Case 0, nbBars - 1
                Ny = nbLayers
            Case Else
                Ny = 2
        End Select
    End Function
    ''' <summary>
    ''' Effective height used for areas and inertias. When the vertical cover caz exceeds 0.3·hc,
    ''' only 0.3·hc of concrete is counted on each side of the profile. Example: hc = 600 and Ht =
    ''' 200 give caz = 200 &gt; 180, so the result is 360 + 200 = 560.
    ''' </summary>
    Public Function Trueh() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                If caz() <= 0.3 * hc Then
                    Return hc
                Else
                    Return (0.6 * hc) + Section.Ht
                End If
            Case Else
                Return Section.Ht
        End Select
    End Function
    ''' <summary>
    ''' Nominal height: the concrete height for fully encased elements, otherwise the profile
    ''' height. Positions and drawings are measured against this outline.
    ''' </summary>
    Public Function h() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return hc
            Case Else
                Return Section.Ht
        End Select
    End Function

    ''' <summary>
    ''' Horizontal counterpart of Trueh, with a limit of 0.4·bc of concrete on each side.
    ''' </summary>
    Public Function Trueb() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                If cay() <= 0.4 * bc Then
                    Return bc
                Else
                    Return 0.8 * bc + Section.Bf
                End If
            Case Else
                Return Section.Bf
        End Select
    End Function
    Public Function b() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return bc
            Case Else
                Return Section.Bf
        End Select
    End Function
    ''' <summary>
    ''' Concrete thickness on each side of the flange tips, assuming the profile is centred in the
    ''' concrete.
    ''' </summary>
    Public Function cay() As Double
        Return (bc - Section.Bf) / 2
    End Function
    ''' <summary>
    ''' Concrete thickness above and below the flanges, assuming the profile is centred in the
    ''' concrete.
    ''' </summary>
    Public Function caz() As Double
        Return (hc - Section.Ht) / 2
    End Function
    ''' <summary>
    ''' Centre of the first layer, measured from its reference face: cover + stirrup + half a bar.
    ''' Example: csz 14, stirrup 6, bar 20 give 30.
    ''' </summary>
    Public Function z1() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return csz + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars) / 2
            Case Enum_ElementTypes.PartiallyEncased
                Return ef + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars) / 2
        End Select
    End Function
    ''' <summary>
    ''' Both element types compute this the same way, from csy.
    ''' </summary>
    Public Function y1() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return csy + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars) / 2
            Case Enum_ElementTypes.PartiallyEncased
                Return csy + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars) / 2
        End Select
    End Function
    ''' <summary>
    ''' Places the first layer at z1 and the others at equal steps. Example: h = 300, z1 = 50, 3
    ''' layers give a step of 100 and z0 = 50, 150, 250.
    ''' </summary>
    Public Sub InitialiseLayersPosition()
        Dim d As Double = Distance2DefaultLayers()

        z0.Clear()

        z0.Add(z1)

        For i = 1 To nbLayers - 1
            z0.Add(z0(i - 1) + d)
        Next
    End Sub

    ''' <summary>
    ''' Count of layers whose centres fit at DistanceMin2Bars plus one bar diameter apart between
    ''' the two outer layers, capped by Limits.NBLAYERSMAX. Example: (300 − 100)/(20 + 20) = 5,
    ''' plus 1 gives 6.
    ''' </summary>
    Public Function nbLayersMax() As Integer
        ' For partially encased elements, both flange thicknesses are removed from the height
        ' because layer positions start at the inner flange face.
        Return Math.Min(Math.Floor(((h() - (2 * z1()) - If(ElementType = Enum_ElementTypes.PartiallyEncased, 2 * Section.Tf, 0)) / (DistanceMin2Bars() + LongDiameters(ind_dLongBars)))) + 1, Limits.NBLAYERSMAX)
    End Function

    ''' <summary>
    ''' Divides the free height by nbLayers − 1. With a single layer the division gives an infinite
    ''' Double, but InitialiseLayersPosition then adds no further layer and never uses it.
    ''' </summary>
    Private Function Distance2DefaultLayers() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                ' The last layer lands at h − z1, mirroring the first about the mid-height.
                Return (h() - 2 * (z1())) / (nbLayers - 1)
            Case Enum_ElementTypes.PartiallyEncased
                ' The flanges are removed from the height, matching how z0 is measured for this
                ' element type.
                Return (h() - 2 * Section.Tf - 2 * (z1())) / (nbLayers - 1)
        End Select
    End Function
    ''' <summary>
    ''' Fully encased: equal steps from y1 across the width. Partially encased: the first half is
    ''' spaced out from y1 toward the web, and the second half mirrors it as b − y in reverse order,
    ''' so the list still runs left to right. Example with nbBars = 4: y1, y1 + d, b − (y1 + d), b −
    ''' y1.
    ''' </summary>
    Public Sub InitialiseBarsPosition()
        Dim d As Double = Distance2DefaultBars()

        y0.Clear()

        y0.Add(y1)

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                For j = 1 To nbBars - 1
                    y0.Add(y0(j - 1) + d)
                Next
            Case Enum_ElementTypes.PartiallyEncased
                ' nbBars / 2 uses floating division in VB, so the half-count assumes an even
                ' nbBars.
                For j As Integer = 1 To nbBars / 2 - 1
                    y0.Add(y0(j - 1) + d)
                Next
                For j As Integer = 0 To nbBars / 2 - 1
                    ' Index nbBars/2 − 1 − j walks the first half backward, so the mirrored bars
                    ' are appended in increasing y.
                    y0.Add(b() - y0(nbBars / 2 - 1 - j))
                Next
        End Select
    End Sub
    Private Function Distance2DefaultBars() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                ' The last line lands at b − y1.
                Return (b() - 2 * y1()) / (nbBars - 1)

            Case Enum_ElementTypes.PartiallyEncased
                ' Space from the first bar centre to the last bar centre that can still fit before
                ' the web, divided among the bars in one half. With only 2 bars each half holds a
                ' single bar, so the step is 0.
                If nbBars > 2 Then Return (Section.Bf / 2 - Section.Tw / 2 - y1() - TransDiameters(ind_dTransBars) - LongDiameters(ind_dLongBars) / 2) / (nbBars / 2 - 1) Else Return 0
        End Select
    End Function

    ''' <summary>
    ''' Same fit rule as nbLayersMax, applied across the width. For partially encased elements one
    ''' side is counted and then doubled, which keeps the count even for InitialiseBarsPosition. The
    ''' cap reuses the layer limit.
    ''' </summary>
    Public Function nbBarsMax()
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return Math.Min(Math.Floor(((b() - 2 * y1()) / (DistanceMin2Bars() + LongDiameters(ind_dLongBars)))) + 1, Limits.NBLAYERSMAX)
            Case Enum_ElementTypes.PartiallyEncased
                Return Math.Min((Math.Floor(((Section.Bf / 2 - Section.Tw / 2 - y1() - TransDiameters(ind_dTransBars) - LongDiameters(ind_dLongBars) / 2) / (DistanceMin2Bars() + LongDiameters(ind_dLongBars)))) + 1) * 2, Limits.NBLAYERSMAX)
            Case Else
                Return 2
        End Select
    End Function
    ''' <summary>
    ''' Required clear gap between bars: the larger of 20 length units and one bar diameter.
    ''' </summary>
    Public Function DistanceMin2Bars() As Double
        Return Math.Max(20 / kLengthUnits(2), LongDiameters(ind_dLongBars))
    End Function
    Public Function CheckLayersPosition() As Boolean
        Dim res As Boolean = True

        ' The first layer's outer bar face must stay inside the concrete band between the concrete
        ' face and the flange.
        If ElementType = Enum_ElementTypes.FullyEncased AndAlso z0(0) + LongDiameters(ind_dLongBars) / 2 > (caz()) Then res = False

        If res Then
            For j = 1 To nbLayers - 1
                ' A spacing fails only when the clear gap is below DistanceMin2Bars by more than
                ' the small tolerance, so a spacing equal to the minimum passes despite rounding.
                ' Example: bar 20, minimum 20, centres 39.9 apart give a gap of 19.9 and fail.
                If Math.Abs((z0(j) - z0(j - 1) - LongDiameters(ind_dLongBars) - DistanceMin2Bars())) > (0.000001 / kLengthUnits(2)) AndAlso (z0(j) - z0(j - 1) - LongDiameters(ind_dLongBars) < DistanceMin2Bars) Then
                    res = False
                    Exit For
                End If
            Next
        End If

        Return res
    End Function
    ''' <summary>
    ''' Paired layers j and nbLayers − 1 − j must add up to the reference height, meaning they are
    ''' placed symmetrically about mid-height. The outer pair (j = 0) is not tested. With an odd
    ''' count the middle layer pairs with itself, which requires it to sit exactly at half height.
    ''' Example: 5 layers test pairs (1, 3) and (2, 2).
    ''' </summary>
    Public Function CheckLayersSymmetry() As Boolean
        Dim res As Boolean = True

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                If nbLayers Mod 2 = 1 Then
                    For j As Integer = 1 To (nbLayers - 1) / 2
                        res = (res AndAlso (Math.Abs((z0(j) + z0(nbLayers - j - 1) - h())) <= (0.000001 / kLengthUnits(2))))
                        If Not res Then Exit For
                    Next
                Else
                    For j As Integer = 1 To nbLayers / 2 - 1
                        res = (res AndAlso (Math.Abs((z0(j) + z0(nbLayers - j - 1) - h())) <= (0.000001 / kLengthUnits(2))))
                        If Not res Then Exit For
                    Next
                End If

            Case Enum_ElementTypes.PartiallyEncased

                If nbLayers Mod 2 = 1 Then
                    For j As Integer = 1 To (nbLayers - 1) / 2
                        ' Partially encased positions are measured inside the flanges, so the
                        ' reference height is h − 2·Tf.
                        res = (res AndAlso (Math.Abs((z0(j) + z0(nbLayers - j - 1) - (h() - 2 * Section.Tf))) <= (0.000001 / kLengthUnits(2))))
                        If Not res Then Exit For
                    Next
                Else
                    For j As Integer = 1 To nbLayers / 2 - 1
                        res = (res AndAlso (Math.Abs((z0(j) + z0(nbLayers - j - 1) - (h() - 2 * Section.Tf))) <= (0.000001 / kLengthUnits(2))))
                        If Not res Then Exit For
                    Next
                End If
        End Select
        Return res
    End Function
    ''' <summary>
    ''' Same pairing rule as CheckLayersSymmetry, applied to y0 against the width b.
    ''' </summary>
    Public Function CheckBarsSymmetry() As Boolean
        Dim res As Boolean = True
        If nbBars Mod 2 = 1 Then
            For j As Integer = 1 To (nbBars - 1) / 2
                res = (res AndAlso (Math.Abs((y0(j) + y0(nbBars - j - 1) - b())) <= (0.000001 / kLengthUnits(2))))
                If Not res Then Exit For

            Next
        Else
            For j As Integer = 1 To nbBars / 2 - 1
                res = (res AndAlso (Math.Abs((y0(j) + y0(nbBars - j - 1) - b())) <= (0.000001 / kLengthUnits(2))))
                If Not res Then Exit For
            Next
        End If
        Return res
    End Function
    Public Function CheckBarsPosition() As Boolean
        Dim res As Boolean = True

        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                ' Fully encased: the first line's outer bar face must stay within the concrete
                ' beside the flange tips (cay).
                If y0(0) + LongDiameters(ind_dLongBars) / 2 > (cay()) Then res = False
                If res Then
                    For j = 1 To nbBars - 1
                        If Math.Abs((y0(j) - y0(j - 1) - LongDiameters(ind_dLongBars) - DistanceMin2Bars())) > (0.000001 / kLengthUnits(2)) AndAlso (y0(j) - y0(j - 1) - LongDiameters(ind_dLongBars) < DistanceMin2Bars) Then
                            res = False
                            Exit For
                        End If
                    Next
                End If

            Case Enum_ElementTypes.PartiallyEncased
                ' Partially encased: the last bar of the first half must clear the web face by at
                ' least one stirrup diameter. Only the first half's spacing is then tested, since
                ' the second half mirrors it.
                If y0(nbBars / 2 - 1) + LongDiameters(ind_dLongBars) / 2 > (Section.Bf / 2 - Section.Tw / 2 - TransDiameters(ind_dTransBars)) Then res = False
                If res Then
                    For j As Integer = 1 To nbBars / 2 - 1
                        If Math.Abs((y0(j) - y0(j - 1) - LongDiameters(ind_dLongBars) - DistanceMin2Bars())) > (0.000001 / kLengthUnits(2)) AndAlso (y0(j) - y0(j - 1) - LongDiameters(ind_dLongBars) < DistanceMin2Bars) Then
                            res = False
                            Exit For
                        End If
                    Next
                End If
        End Select

        Return res
    End Function

    ''' <summary>
    ''' Combines the position, cover and diameter checks. The symmetry and dimension checks are not
    ''' part of this result.
    ''' </summary>
    Public Function CheckData() As Boolean
        Dim lLayers As Boolean

        If CheckLayersPosition() AndAlso CheckBarsPosition() Then lLayers = True Else lLayers = False

        If (Not lLayers) OrElse (Not CheckCover()) OrElse (Not CheckDiameters()) Then Return False Else Return True
    End Function
    Private Function CheckDiameters() As Boolean
        ' The stirrup diameter must be at least a quarter of the bar diameter. Example: bar 20
        ' needs a stirrup of 5 or more, so 6 passes.
        Return (0.25 * LongDiameters(ind_dLongBars) <= TransDiameters(ind_dTransBars))
    End Function
    Public Function CheckDimensions() As Boolean
        Dim lDim As Boolean = True
        ' For fully encased elements, each side's concrete band must hold the stirrup cover, the
        ' stirrup and one bar. Other element types always pass.
        If ElementType = Enum_ElementTypes.FullyEncased Then lDim = ((caz() >= csz + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars)) AndAlso (cay() >= csy + TransDiameters(ind_dTransBars) + LongDiameters(ind_dLongBars)))
        Return lDim
    End Function
    Public Function density() As Double
        ' Self-weight per length of the three materials: area × material density × GRAVITY / 1000.
        ' RHOACIER is used for both the profile and the bars, and the effective areas (TrueAc,
        ' TrueAs) are used.
        Return Section.Area * RHOACIER * GRAVITY / 1000 + TrueAc() * RHOBETON * GRAVITY / 1000 + TrueAs() * RHOACIER * GRAVITY / 1000
    End Function
    ''' <summary>
    ''' Only applies when Trueb/Trueh have cut the outline. In that case, 0.4·bc − (cay − csy) is
    ''' the distance from the effective face to the outer face of the stirrups, and likewise
    ''' vertically; each must be at least the nominal cover.
    ''' </summary>
    Public Function CheckCover()
        If ElementType = Enum_ElementTypes.FullyEncased Then
            If cay() > 0.4 * bc OrElse caz() > 0.3 * hc Then
                Dim Cnom1 As Double = Cnom(StructuralClass, ExposureClass, ind_dLongBars)
                Return ((0.3 * hc - (caz() - csz) >= Cnom1) AndAlso (0.4 * bc - (cay() - csy) >= Cnom1))
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Draws in section coordinates with the origin at the section centre. y0/z0 are converted with
    ''' x = −b/2 + y0 and y = −h/2 + z0, plus Tf for partially encased elements. Both dimension
    ''' blocks read z0(1), so at least two layers are needed when either is shown.
    ''' indSelectedLayer/indSelectedBar of −1 mean nothing is selected.
    ''' </summary>
    Public Sub DrawSection(ByRef MyGr As Graphics, ByVal sHI As Single, ByVal sWI As Single, ByVal ParAff As strucAffichage, ByVal indSelectedLayer As Integer, ByVal indSelectedBar As Integer, ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean)
        'Cette procédure permet de dessiner la section composite dans le plan Y,Z (Z Vertical et Y horizontal)
        'Dans un premier temps, on cherche à dessiner le profilé d'acier
        Dim sHeightLegend As Single = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed
        Dim MyLGrBr As Drawing2D.LinearGradientBrush
        Dim MyBrBlack As SolidBrush, MyBrRed As SolidBrush
        Dim MyPen As Pen, MyPenRed As Pen, MyPenTransverseBars As Pen
        Dim i As Integer

        Dim pM As PointF = New PointF(0, 0)
        Dim pS As PointF = New PointF(sHI, 0)
        ' Gradient across the drawing width, used to fill the steel profile.
        MyLGrBr = New Drawing2D.LinearGradientBrush(pM, pS, Color.DarkGray, ColorMember)

        MyPen = New Pen(Color.Black)
        ' The stirrup pen width is the stirrup diameter scaled by ParAff.CRed, so the drawn
        ' stirrup has its true thickness.
        MyPenTransverseBars = New Pen(System.Drawing.Color.Gray, TransDiameters(ind_dTransBars) * ParAff.CRed)

        MyBrBlack = New SolidBrush(System.Drawing.Color.Black)
        MyBrRed = New SolidBrush(System.Drawing.Color.Red)
        MyPenRed = New Pen(System.Drawing.Color.Red)
        MyPenRed.DashStyle = Drawing2D.DashStyle.Dash

        'Tracé de la section de profilé en acier
        Section.DrawSectionNue(MyGr, MyLGrBr, ParAff, True)

        'Puis on dessine la section de béton
        'D'abord le contour de béton
        Select Case ElementType
            ' The red dashed rectangle is the effective outline (Trueb × Trueh); the plain black
            ' one is the nominal outline. They coincide unless a cover exceeds its limit.
            Case Enum_ElementTypes.FullyEncased
                'Ajout du contour béton extérieur
                AddLigne(MyGr, MyPenRed, -Trueb() / 2, -Trueh() / 2, -Trueb() / 2, Trueh() / 2, ParAff)
                AddLigne(MyGr, MyPenRed, Trueb() / 2, -Trueh() / 2, Trueb() / 2, Trueh() / 2, ParAff)
                AddLigne(MyGr, MyPenRed, -Trueb() / 2, -Trueh() / 2, Trueb() / 2, -Trueh() / 2, ParAff)
                AddLigne(MyGr, MyPenRed, -Trueb() / 2, Trueh() / 2, Trueb() / 2, Trueh() / 2, ParAff)
                AddLigne(MyGr, -b() / 2, -h() / 2, -b() / 2, h() / 2, ParAff)
                AddLigne(MyGr, b() / 2, -h() / 2, b() / 2, h() / 2, ParAff)
                AddLigne(MyGr, -b() / 2, -h() / 2, b() / 2, -h() / 2, ParAff)
                AddLigne(MyGr, -b() / 2, h() / 2, b() / 2, h() / 2, ParAff)
            Case Enum_ElementTypes.PartiallyEncased
                'Ajout du contour béton extérieur
                AddLigne(MyGr, -Section.Bf / 2, -Section.Ht / 2 + Section.Tf, -Section.Bf / 2, Section.Ht / 2 - Section.Tf, ParAff)
                ' Only the two vertical edges between the flanges are drawn; the flanges
                ' themselves bound the concrete above and below.
                AddLigne(MyGr, Section.Bf / 2, -Section.Ht / 2 + Section.Tf, Section.Bf / 2, Section.Ht / 2 - Section.Tf, ParAff)
        End Select

        'Ajout des barres sur les nappes extérieures
        Dim x As Double, y As Double
        ' Draws every bar line on the bottom and top layers. The top layer is placed as the mirror
        ' of z0(0), not from the last z0 entry.
        For i = 0 To y0.Count - 1
            x = -b() / 2 + y0(i)
            y = -h() / 2 + z0(0)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then y += Section.Tf
            AddCerclePlein(MyGr, MyBrBlack, x, y, LongDiameters(ind_dLongBars), ParAff, True)
            y = h() / 2 - z0(0)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then y -= Section.Tf
            AddCerclePlein(MyGr, MyBrBlack, x, y, LongDiameters(ind_dLongBars), ParAff, True)
        Next

        'Ajout des barres sur les lignes extérieures
        For i = 1 To z0.Count - 2
            ' Inner layers get only their two side bars, at y0(0) and its mirror b − y0(0), which
            ' matches Nz.
            x = -b() / 2 + y0(0)
            y = -h() / 2 + z0(i)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then y += Section.Tf
            AddCerclePlein(MyGr, MyBrBlack, x, y, LongDiameters(ind_dLongBars), ParAff, True)
            x = b() / 2 - y0(0)
            AddCerclePlein(MyGr, MyBrBlack, x, y, LongDiameters(ind_dLongBars), ParAff, True)
        Next

        'Ajout des cadres
        DrawTransverseBars(MyGr, MyPenTransverseBars, ParAff)

        'Ajout des cotations
        If lShowCotation Then
            ' Layer selects the distance of a dimension line from the outline: an offset of
            ' (1.5·Layer − 0.5) legend heights, so 1.0 for layer 1 and 2.5 for layer 2. The sign
            ' sets the side.
            Dim Layer As Integer = 1
            AddCotation(Format(csy * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2, -b() / 2 + csy, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation(Format(csz * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2, -h() / 2 + csz, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then AddCotation(Format(ef * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2 + Section.Tf, -h() / 2 + Section.Tf + ef, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation(Format(cay() * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - cay(), b() / 2, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation(Format(caz() * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, h() / 2 - caz(), h() / 2, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If indSelectedBar > -1 Then AddCotation(Format(y0(indSelectedBar) * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - y0(indSelectedBar), b() / 2, h() / 2 + (1.5 * sHeightLegend), h() / 2 + (1.5 * sHeightLegend), (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            ' The stirrup-diameter label sits halfway between the first two layers, measured from
            ' the top.
            AddCotation(str_phi & Format(TransDiameters(ind_dTransBars) * kLengthUnits(2), "0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - csy - TransDiameters(ind_dTransBars), b() / 2 - csy, h() / 2 - (z0(0) + z0(1)) / 2, h() / 2 - (z0(0) + z0(1)) / 2, 0, False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then
                AddCotation(str_phi & Format(LongDiameters(ind_dLongBars) * kLengthUnits(2), "0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), b() / 2 - csy - TransDiameters(ind_dTransBars), h() / 2 - z0(0), h() / 2 - z0(0), 0, False, enu_DirectionCotation.Horizontal)
            ElseIf ElementType = Enum_ElementTypes.PartiallyEncased Then
                AddCotation(str_phi & Format(LongDiameters(ind_dLongBars) * kLengthUnits(2), "0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), b() / 2 - csy - TransDiameters(ind_dTransBars), h() / 2 - Section.Tf - z0(0), h() / 2 - Section.Tf - z0(0), 0, False, enu_DirectionCotation.Horizontal)
            End If
            Layer = 2
            AddCotation(Format(b() * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2, b() / 2, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            AddCotation(Format(h() * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2, h() / 2, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If indSelectedLayer > -1 Then
                If ElementType = Enum_ElementTypes.FullyEncased Then
                    AddCotation(Format(z0(indSelectedLayer) * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 + 0.5 * sHeightLegend, b() / 2 + 0.5 * sHeightLegend, h() / 2 - z0(indSelectedLayer), h() / 2, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
                ElseIf ElementType = Enum_ElementTypes.PartiallyEncased Then
                    AddCotation(Format(z0(indSelectedLayer) * kLengthUnits(2), "0.0"), MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 + 0.5 * sHeightLegend, b() / 2 + 0.5 * sHeightLegend, h() / 2 - Section.Tf - z0(indSelectedLayer), h() / 2 - Section.Tf, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
                End If
            End If
        End If


        ' Same placement as the numeric dimensions above, but with symbolic labels instead of
        ' values.
        If lShowSymbol Then
            Dim Layer As Integer = 1

            'Commence par les cotations inférieures
            AddCotation("Cs,y", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2, -b() / 2 + csy, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation("Cs,z", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2, -h() / 2 + csz, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then AddCotation("ef", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2 + Section.Tf, -h() / 2 + Section.Tf + ef, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation("Ca,y", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - cay(), b() / 2, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation("Ca,z", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, h() / 2 - caz(), h() / 2, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If indSelectedBar > -1 Then AddCotation("y" & indSelectedBar + 1, MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - y0(indSelectedBar), b() / 2, h() / 2 + (1.5 * sHeightLegend), h() / 2 + (1.5 * sHeightLegend), (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)

            AddCotation("ϕe", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - csy - TransDiameters(ind_dTransBars), b() / 2 - csy, h() / 2 - (z0(0) + z0(1)) / 2, h() / 2 - (z0(0) + z0(1)) / 2, 0, False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation("ϕs", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), b() / 2 - csy - TransDiameters(ind_dTransBars), h() / 2 - z0(0), h() / 2 - z0(0), 0, False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then AddCotation("ϕs", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 - csy - LongDiameters(ind_dLongBars) - TransDiameters(ind_dTransBars), b() / 2 - csy - TransDiameters(ind_dTransBars), h() / 2 - Section.Tf - z0(0), h() / 2 - Section.Tf - z0(0), 0, False, enu_DirectionCotation.Horizontal)
            Layer = 2
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation("bc", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2, b() / 2, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.FullyEncased Then AddCotation("hc", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2, h() / 2, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then AddCotation("b", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2, b() / 2, -h() / 2 - 0.5 * sHeightLegend, -h() / 2 - 0.5 * sHeightLegend, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Horizontal)
            If ElementType = Enum_ElementTypes.PartiallyEncased Then AddCotation("h", MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, -b() / 2 - 0.5 * sHeightLegend, -b() / 2 - 0.5 * sHeightLegend, -h() / 2, h() / 2, (sHeightLegend * (1.5 * Layer)) - (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
            If indSelectedLayer > -1 Then
                If ElementType = Enum_ElementTypes.FullyEncased Then
                    AddCotation("z" & indSelectedLayer + 1, MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 + 0.5 * sHeightLegend, b() / 2 + 0.5 * sHeightLegend, h() / 2 - z0(indSelectedLayer), h() / 2, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
                ElseIf ElementType = Enum_ElementTypes.PartiallyEncased Then
                    AddCotation("z" & indSelectedLayer + 1, MyGr, ParAff, MyPenInactiveDimension, MyPenBrushInactiveDimension, b() / 2 + 0.5 * sHeightLegend, b() / 2 + 0.5 * sHeightLegend, h() / 2 - Section.Tf - z0(indSelectedLayer), h() / 2 - Section.Tf, -(sHeightLegend * (1.5 * Layer)) + (0.5 * sHeightLegend), False, enu_DirectionCotation.Vertical)
                End If
            End If
        End If

        ' Every pen and brush created above is disposed here.
        MyPenRed.Dispose()
        MyBrBlack.Dispose()
        MyBrRed.Dispose()
        MyPenTransverseBars.Dispose()
        MyPen.Dispose()
        MyLGrBr.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the stirrup centreline as polygon points and draws it with ContourZone. Within this
    ''' method, y0 is a local Double that hides the y0 list field: x0 holds z1 and y0 holds y1.
    ''' </summary>
    Private Sub DrawTransverseBars(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal ParAff As strucAffichage)
        Dim i As Integer
        Dim x0 As Double, y0 As Double, r As Double

        Dim tabmp() As Single = New Single() {}
        Dim tabmq() As Single = New Single() {}


        y0 = y1()
        x0 = z1()

        ' Bend radius of the stirrup centreline around a bar: half a bar plus half a stirrup.
        r = (LongDiameters(ind_dLongBars) / 2) + (TransDiameters(ind_dTransBars) / 2)

        Select Case (ElementType)

            Case Enum_ElementTypes.FullyEncased

                'Comme triper de base on commence par les remplissages intermédiaires
                ReDim tabmp(31)
                ReDim tabmq(31)
                'Premier point en haut
                tabmp(0) = 0
                ' Starts at the top centre, on the stirrup centreline just above the top row of
                ' bars.
                tabmq(0) = hc / 2 - x0 + r
                ' A quarter arc around the top-right corner bar in steps of π/10 (18°), from 0 to
                ' π/2. It ends level with that bar centre on the outer side.
                For i = 1 To 6
                    tabmp(i) = (bc / 2) - y0 + (r * CSng(Math.Sin((i - 1) * Math.PI / 10)))
                    tabmq(i) = hc / 2 - x0 + r * CSng(Math.Cos((i - 1) * Math.PI / 10))

                Next i

                'Arc de 180° puis landement
                tabmp(7) = bc / 2 - y0 + r
                ' Point 7 is mid-height on the right leg, closing the first quarter of the loop.
                tabmq(7) = 0

                'Remplissage de la seconde moitié du triper sur le bord extérieur par symétrie
                For i = 8 To 15
                    ' Mirrors points 0–7 about the horizontal axis in reverse order, so the path
                    ' continues down and around the bottom-right corner without crossing.
                    tabmp(i) = tabmp(15 - i)
                    tabmq(i) = -tabmq(15 - i)
                Next i

                'Remplissage de la seconde moitié du triper par symétrie selon Y
                For i = 16 To 31
                    ' Mirrors the right half about the vertical axis in reverse order, completing
                    ' a closed 32-point loop.
                    tabmp(i) = -tabmp(31 - i)
                    tabmq(i) = tabmq(31 - i)
                Next i

                ContourZone(MyGr, MyPen, tabmp, tabmq, tabmp.GetUpperBound(0) + 1, ParAff)

            Case Enum_ElementTypes.PartiallyEncased
                ' Partially encased elements get two separate stirrups, one on each side of the
                ' web. Each is built from 28 points.
                ReDim tabmp(27)
                ReDim tabmq(27)
                'Comme terper de base on commence par les remplissages intermédiaires
                'Premier point à la position Z du bord de l'âme
                tabmp(0) = Section.Tw / 2 + TransDiameters(ind_dTransBars) / 2
                ' Starts at mid-height, just off the web face, by half a stirrup diameter.
                tabmq(0) = 0
                For i = 1 To 6

                    ' Arc near the web: p moves from the web face outward by r while q rises from
                    ' the row of bars by r, turning the leg toward the flange side.
                    tabmp(i) = (Section.Tw / 2 + TransDiameters(ind_dTransBars) / 2) + (r * (1 - CSng(Math.Cos((i - 1) * Math.PI / 10))))

                    tabmq(i) = (Section.Ht / 2 - Section.Tf - x0) + r * CSng(Math.Sin((i - 1) * Math.PI / 10))
                Next i
                For i = 7 To 12
                    ' A quarter arc around the outer bar, centred at Bf/2 − y1 from the axis, from
                    ' the top to the outer side.
                    tabmp(i) = (Section.Bf / 2 - y0) + r * CSng(Math.Sin((i - 7) * Math.PI / 10))
                    tabmq(i) = (Section.Ht / 2 - Section.Tf - x0) + r * CSng(Math.Cos((i - 7) * Math.PI / 10))
                Next i
                'Arc de 180° puis landement
                tabmp(13) = (Section.Bf / 2) - y0 + r
                ' Point 13 is mid-height on the outer leg.
                tabmq(13) = 0
                ' Mirrors points 0–13 about the horizontal axis in reverse order, closing the
                ' stirrup on the right of the web.
                For i = 14 To 27
                    tabmp(i) = tabmp(27 - i)
                    tabmq(i) = -tabmq(27 - i)
                Next i

                ' The right stirrup is drawn here; the left one is the same point list with p
                ' negated.
                ContourZone(MyGr, MyPen, tabmp, tabmq, tabmp.GetUpperBound(0) + 1, ParAff)

                For i = 0 To tabmp.GetUpperBound(0)
                    tabmp(i) = -tabmp(i)
                    tabmq(i) = tabmq(i)
                Next

                'Remplissage de la seconde moitié du triper par symétrie selon Y
                ContourZone(MyGr, MyPen, tabmp, tabmq, tabmp.GetUpperBound(0) + 1, ParAff)
        End Select
    End Sub
    ''' <summary>
    ''' Scalars are compared exactly. csz counts only for fully encased elements and ef only for
    ''' partially encased ones; for any other ElementType that term is False, so the result is
    ''' False. Bar positions are compared index by index within the length-scaled tolerance, with
    ''' this instance's list lengths driving the loops.
    ''' </summary>
    Public Function IsTheSameCompositeSection(ByVal MyCompositeSection As cls_CompositeSection) As Boolean
        Dim bRes As Boolean = True
        With MyCompositeSection
            'Type d'élément
            'Profilé d'acier
            'Barres armatures
            'Brins d'acier longitudinaux
            'Dimensions de béton

            If Not (ElementType = .ElementType AndAlso Section.IsTheSameSection(.Section) AndAlso ind_dTransBars = .ind_dTransBars AndAlso ind_dLongBars = .ind_dLongBars AndAlso hc = .hc AndAlso bc = .bc AndAlso csy = .csy AndAlso ((ElementType = Enum_ElementTypes.FullyEncased AndAlso csz = .csz) OrElse (ElementType = Enum_ElementTypes.PartiallyEncased AndAlso ef = .ef)) AndAlso nbLayers = .nbLayers AndAlso nbBars = .nbBars AndAlso StructuralClass = .StructuralClass AndAlso ExposureClass = .ExposureClass AndAlso ConcreteClass = .ConcreteClass AndAlso BarsSteelGrade = .BarsSteelGrade AndAlso t0 = .t0 AndAlso RH = .RH) Then
                bRes = False
            Else
                'Position des nappes d'acier longitudinales
                For i = 0 To z0.Count - 1
                    If Math.Abs(z0(i) - .z0(i)) > (0.000001 / kLengthUnits(2)) Then
                        bRes = False
                        Exit For
                    End If
                Next
                'Position de ligne d'acier longitudinales
                If bRes Then
                    For i = 0 To y0.Count - 1
                        If Math.Abs(y0(i) - .y0(i)) > (0.000001 / kLengthUnits(2)) Then
                            bRes = False
                            Exit For
                        End If
                    Next
                End If
            End If

        End With
        Return bRes
    End Function
    ''' <summary>
    ''' Characteristic concrete strength in kPa. Example: C30_37 gives 30000. An unlisted class
    ''' returns the Double default, 0.
    ''' </summary>
    Public Function fck() As Double
        Dim res As Double
        Select Case ConcreteClass
            Case Enum_ConcreteClass.C20_25
                fck = 20000
            Case Enum_ConcreteClass.C25_30
                fck = 25000
            Case Enum_ConcreteClass.C30_37
                fck = 30000
            Case Enum_ConcreteClass.C35_45
                fck = 35000
            Case Enum_ConcreteClass.C40_50
                fck = 40000
            Case Enum_ConcreteClass.C45_55
                fck = 45000
            Case Enum_ConcreteClass.C50_60
                fck = 50000
            Case Else
                Return res
        End Select
    End Function
    Public Function fcm() As Double
        'Exprimé en kPa
        fcm = fck() + 8000
    End Function
    Public Function Ecm() As Double
        Dim res As Double
        ' The table value times 10^6 puts the modulus on the same kPa scale as fck. Example:
        ' C30_37 gives 33·10^6. An unlisted class returns 0.
        Dim k As Integer = 1000000
        'fr x n pour exprimer le résultat en kPA
        Select Case ConcreteClass
            Case Enum_ConcreteClass.C20_25
                Ecm = 30 * k
            Case Enum_ConcreteClass.C25_30
                Ecm = 31 * k
            Case Enum_ConcreteClass.C30_37
                Ecm = 33 * k
            Case Enum_ConcreteClass.C35_45
                Ecm = 34 * k
            Case Enum_ConcreteClass.C40_50
                Ecm = 35 * k
            Case Enum_ConcreteClass.C45_55
                Ecm = 36 * k
            Case Enum_ConcreteClass.C50_60
                Ecm = 37 * k
            Case Else
                Return res
        End Select
    End Function
    Private Function Iyc() As Double
        ' Concrete inertia about the y axis: the effective rectangle minus the profile and the
        ' bars.
        Iyc = Trueb() * (Trueh() ^ 3) / 12 - Section.Iyy() - Iys()
    End Function
    Private Function Izc() As Double
        Izc = Trueh() * (Trueb() ^ 3) / 12 - Section.Izz() - Izs()
    End Function
    Public Function delta(ByVal MyMember As cls_Member) As Double
        ' Design yield strength of the profile. The thicker of flange and web is passed to
        ' LimiteFy.
        Dim fy As Double = Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(Section.Tf, Section.Tw)) / MyMember.Gamma.GammaM0
        ' Share of the design plastic resistance carried by the steel profile alone. Both
        ' numerator and denominator use GammaM0.
        delta = (Section.Area * fy) / NplRd(MyMember, MyMember.Gamma.GammaM0)
    End Function
    Public Function y(ByVal I As Integer) As Double
        ' Moves a bar line from the nominal outline to the effective one by half the width
        ' difference. Example: b = 500 and Trueb = 460 give y(I) = y0(I) − 20.
        Return y0(I) + Trueb() / 2 - b() / 2
    End Function
    Public Function z(ByVal I As Integer) As Double
        ' Vertical counterpart of y(I), using h and Trueh.
        Return z0(I) + Trueh() / 2 - h() / 2
    End Function

    Public Function As_Ac() As Double
        ' Uses the nominal bar area but the effective concrete area. This ratio drives the 6 %
        ' switch in TrueLongDiameter.
        As_Ac = Areas() / TrueAc()
    End Function
    ''' <summary>
    ''' Characteristic bar strength in kPa: 420000 or 500000. Other grades return 0.
    ''' </summary>
    Public Function fsk() As Double
        Dim res As Double
        Select Case BarsSteelGrade
            Case Enum_BarsSteelGrade.B420
                fsk = 420000
            Case Enum_BarsSteelGrade.B500
                fsk = 500000
            Case Else
                Return res
        End Select
        'Exprimé en kPa
    End Function

    Private Function Areas() As Double
        Dim s As Double = 0
        For i = 1 To nbLayers
            ' Nominal bar area: bars per layer (Nz) times the area of one bar of the chosen
            ' diameter.
            s += Nz(i - 1) * Math.PI * LongDiameters(ind_dLongBars) ^ 2 / 4
        Next i
        Areas = s
    End Function

    Public Function TrueAs() As Double
        Dim s As Double = 0
        For i = 1 To nbLayers
            ' Same sum as Areas, but with TrueLongDiameter, so it is capped at the 6 % ratio.
            s += Nz(i - 1) * Math.PI * TrueLongDiameter() ^ 2 / 4
        Next i
        TrueAs = s
    End Function
    Private Function Iys() As Double
        Dim s As Double = 0
        For i = 1 To nbLayers
            ' Parallel-axis term for each layer, measured from the mid-height of the effective
            ' outline. The bars' own inertia is neglected.
            s += Nz(i - 1) * Math.PI * TrueLongDiameter() ^ 2 / 4 * (z(i - 1) - Trueh() / 2) ^ 2
        Next i
        Iys = s
    End Function
    Private Function Izs() As Double
        Dim s As Double = 0
        For j = 1 To nbBars
            ' Same as Iys across the width: bars per line from Ny, at distance y − Trueb/2.
            s += Ny(j - 1) * Math.PI * TrueLongDiameter() ^ 2 / 4 * (y(j - 1) - Trueb() / 2) ^ 2
        Next j
        Izs = s
    End Function
    ''' <summary>
    ''' Perimeter passed to RayonMoyen. Fully encased elements use the effective outline. Partially
    ''' encased elements use twice the clear height between the flanges. Any other type returns −1.
    ''' </summary>
    Public Function u() As Double
        Select Case ElementType
            Case Enum_ElementTypes.FullyEncased
                Return 2 * (Trueh() + Trueb())
            Case Enum_ElementTypes.PartiallyEncased
                Return 2 * (Section.Ht - 2 * Section.Tf)
            Case Else
                Return -1
        End Select
    End Function

    Public Function TrueAc() As Double
        ' Effective concrete area. The nominal bar area is subtracted, not TrueAs.
        TrueAc = Trueh() * Trueb() - Section.Area - Areas()
    End Function

    Public Function Ac() As Double
        Ac = h() * b() - Section.Area - Areas()
    End Function
    Public Function RayonMoyen() As Double
        ' Notional size 2·Ac/u, scaled by 1000. Example: TrueAc = 0.05 and u = 1 give 100.
        RayonMoyen = 2 * TrueAc() / u() * 1000
    End Function

    Public Function alpha1() As Double
        ' Factors (35/fcm)^0.7, ^0.2 and ^0.5, with fcm in thousands of kPa. Example: C40_50 has
        ' fcm = 48, ratio 0.729, and alpha1 ≈ 0.80.
        alpha1 = (35 / (fcm() / 1000)) ^ 0.7
    End Function
    Public Function alpha2() As Double
        alpha2 = (35 / (fcm() / 1000)) ^ 0.2
    End Function
    Public Function alpha3() As Double
        alpha3 = (35 / (fcm() / 1000)) ^ 0.5
    End Function
    Public Function phiRH() As Double
        ' Switches formula at fcm = 35, in thousands of kPa. Example: C20_25 (fcm 28), RH 50 and
        ' RayonMoyen 100 give 1 + 0.5/(0.1·4.64) ≈ 2.08.
        If fcm() / 1000 <= 35 Then
            phiRH = 1 + (1 - RH / 100) / (0.1 * RayonMoyen() ^ (1 / 3))
        Else
            ' Above the threshold, the humidity term is scaled by alpha1 and the whole value by
            ' alpha2.
            phiRH = (1 + (1 - RH / 100) / (0.1 * RayonMoyen() ^ (1 / 3)) * alpha1()) * alpha2()
        End If
    End Function
    Public Function beta_fcm() As Double
        ' Example: C30_37 gives 16.8/√38 ≈ 2.73.
        beta_fcm = 16.8 / Math.Sqrt(fcm() / 1000)
    End Function
    Public Function beta_t0() As Double
        ' Depends only on t0. The default t0 = 28 gives 1/(0.1 + 1.948) ≈ 0.488.
        beta_t0 = 1 / (0.1 + t0 ^ 0.2)
    End Function
    Public Function phi0() As Double
        ' Product of the humidity, strength and age factors.
        phi0 = phiRH() * beta_fcm() * beta_t0()
    End Function
    Public Function betaH() As Double
        If fcm() / 1000 <= 35 Then
            ' RH^18 makes the humidity term negligible at usual RH values. The result is capped at
            ' 1500, or 1500·alpha3 above the strength threshold.
            betaH = Math.Min(1.5 * (1 + (0.012 * RH) ^ 18) * RayonMoyen() + 250, 1500)
        Else
            betaH = Math.Min(1.5 * (1 + (0.012 * RH) ^ 18) * RayonMoyen() + 250 * alpha3(), 1500 * alpha3())
        End If
    End Function
    Public Function betac(ByVal t As Integer) As Double
        ' Time factor for time t measured from t0. It is 0 at t = t0 and tends to 1 as t grows.
        betac = ((t - t0) / (betaH() + t - t0)) ^ 0.3
    End Function
    Public Function phi() As Double
        ' Returns phi0 only; the time factor betac is not applied here.
        phi = phi0()
    End Function

    ''' <summary>
    ''' Ecm / (1 + ratio·phi), where ratio = the combination's first coefficient × the axial force
    ''' of load case 0 / the combination's total axial force. Only load case 0 is treated as
    ''' long-term.
    ''' </summary>
    Public Function Eceff(ByVal MyMember As cls_Member, ByVal iCombELU As Integer) As Double
        'Ne supporte pas le calcul du module d'élasticité du béton dans le cas où des combinaisons 
        'complexes menant à plusieurs valeurs possibles ont été posées et sont effectives à l'ELU.
        Eceff = Ecm() / (1 + (MyMember.CombinaisonsELU(iCombELU).Coefficients(0) * MyMember.LoadCases(0).AxialForce / MyMember.CombinaisonsELU(iCombELU).LoadCase.AxialForce * phi()))
    End Function
    ''' <summary>
    ''' Same formula as Eceff, but it reads the ELF combinations.
    ''' </summary>
    Public Function Ecefff(ByVal MyMember As cls_Member, ByVal iCombELF As Integer) As Double
        'Ne supporte pas le calcul du module d'élasticité du béton dans le cas où des combinaisons 
        'complexes menant à plusieurs valeurs possibles ont été posées et sont effectives à l'ELU.
        Ecefff = Ecm() / (1 + (MyMember.CombinaisonsELF(iCombELF).Coefficients(0) * MyMember.LoadCases(0).AxialForce / MyMember.CombinaisonsELF(iCombELF).LoadCase.AxialForce * phi()))
    End Function
    Public Function EIyeff(ByVal K0 As Double, ByVal Ke As Double, ByVal MyEceff As Double) As Double
        ' Adds the profile and bar terms, using 2.1·10^8 as the modulus for both on the same kPa
        ' scale as Ecm, to the concrete term reduced by Ke and MyEceff. K0 then scales the whole
        ' sum.
        EIyeff = K0 * (2.1 * 10 ^ 8 * Section.Iyy() + 2.1 * 10 ^ 8 * Iys() + Ke * MyEceff * Iyc())
    End Function
    Public Function EIzeff(ByVal K0 As Double, ByVal Ke As Double, ByVal MyEceff As Double) As Double
        ' Same as EIyeff, using the z-axis inertias.
        EIzeff = K0 * (2.1 * 10 ^ 8 * Section.Izz() + 2.1 * 10 ^ 8 * Izs() + Ke * MyEceff * Izc())
    End Function

    Public Function NplRd(ByVal MyMember As cls_Member, ByVal GammaM As Double) As Double
        'Section nette
        Dim fc As Double = 0.85 * fck() / MyMember.Gamma.Gammac
        ' GammaM is passed in, so callers choose which steel partial factor applies. fck and fsk
        ' are divided by the member's Gammac and Gammas.
        Dim fy As Double = Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(Section.Tf, Section.Tw)) / GammaM
        Dim fs As Double = fsk() / MyMember.Gamma.Gammas
        ' Each material's design strength times its area. The bar and concrete areas are the
        ' effective TrueAs and TrueAc.
        NplRd = Section.Area * fy + TrueAs() * fs + TrueAc() * fc

    End Function
    Public Function NplRk(ByVal MyMember As cls_Member) As Double
        'Section nette
        NplRk = Section.Area * Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(Section.Tf, Section.Tw)) + TrueAs() * fsk() + TrueAc() * 0.85 * fck()
    End Function

End Class
