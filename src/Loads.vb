Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

''' <summary>
''' Holds one point force F acting at abscissa x on the member, plus the level it acts at; a
''' plain data holder whose public fields can be edited after construction.
''' </summary>
Public Class cls_ConcentratedLoads

    'Force concentrée
    Public F As Double

    'Abscisse de la force concentrée
    Public x As Double

    ''' <summary>
    ''' Level at which the force acts on the section; the two-argument constructor sets it to
    ''' SupFlange, so only the three-argument form or a later assignment gives another level.
    ''' </summary>
    Public LoadApplicationPoint As enu_LoadApplicationPoint

    'Défini une force F appliquée en x
    Public Sub New(ByVal F As Double, ByVal x As Double)
        Me.F = F
        Me.x = x
        ' Callers that give no application point always get SupFlange.
        Me.LoadApplicationPoint = enu_LoadApplicationPoint.SupFlange
    End Sub

    'Défini une force F appliquée en x
    Public Sub New(ByVal F As Double, ByVal x As Double, ByVal MyLoadApplicationPoint As enu_LoadApplicationPoint)
        Me.F = F
        Me.x = x
        Me.LoadApplicationPoint = MyLoadApplicationPoint
    End Sub

    ''' <summary>
    ''' Copies the three value fields one by one, so the new load shares nothing with the source
    ''' and later edits to either do not affect the other. The argument must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal ConcentratedLoad As cls_ConcentratedLoads)
        F = ConcentratedLoad.F
        x = ConcentratedLoad.x
        LoadApplicationPoint = ConcentratedLoad.LoadApplicationPoint
    End Sub

End Class

''' <summary>
''' Holds a distributed load that runs from abscissa x1 with intensity q1 to abscissa x2 with
''' intensity q2, so the two end intensities may differ. No check is made that x1 is smaller
''' than x2.
''' </summary>
Public Class cls_DistributedLoads

    'intensité de la charge répartie au début de la barre
    Public q1 As Double

    'intensité de la charge répartie à la fin de la barre
    Public q2 As Double

    'Abscisse du début de la charge répartie
    Public x1 As Double

    'Abscisse de la fin de la charge répartie
    Public x2 As Double

    ''' <summary>
    ''' Level at which the distributed load acts; the four-argument constructor sets it to
    ''' SupFlange.
    ''' </summary>
    Public LoadApplicationPoint As enu_LoadApplicationPoint


    'Cette partie défini une charge répartie
    Public Sub New(ByVal x1 As Double, ByVal q1 As Double, ByVal x2 As Double, ByVal q2 As Double)
        Me.q1 = q1
        Me.x1 = x1
        Me.q2 = q2
        Me.x2 = x2
        ' The arguments arrive as position then intensity (x1, q1, x2, q2). Swapping them when
        ' calling gives a load with the abscissae and intensities mixed up, and no error is
        ' raised.
        Me.LoadApplicationPoint = enu_LoadApplicationPoint.SupFlange
    End Sub

    ''' <summary>
    ''' Same as the four-argument form, but the caller chooses the application level.
    ''' </summary>
    Public Sub New(ByVal x1 As Double, ByVal q1 As Double, ByVal x2 As Double, ByVal q2 As Double, ByVal MyLoadApplicationPoint As enu_LoadApplicationPoint)
        Me.q1 = q1
        Me.x1 = x1
        Me.q2 = q2
        Me.x2 = x2
        Me.LoadApplicationPoint = MyLoadApplicationPoint
    End Sub

    ''' <summary>
    ''' Field-by-field copy; all fields are value types, so the copy is independent of
    ''' MyDistributedLoad.
    ''' </summary>
    Public Sub New(ByVal MyDistributedLoad As cls_DistributedLoads)
        q1 = MyDistributedLoad.q1
        x1 = MyDistributedLoad.x1
        q2 = MyDistributedLoad.q2
        x2 = MyDistributedLoad.x2
        LoadApplicationPoint = MyDistributedLoad.LoadApplicationPoint
    End Sub

End Class

''' <summary>
''' Fire-design settings for one member. The copy constructor and SameFire both read only the
''' fields that matter for the given element type, and ind_Thickness turns the stored protection
''' thickness into a position in the list of allowed thicknesses.
''' </summary>
Public Class cls_Fire

    'Indique s'il y a un calcul incendie ou non
    Public lCalculation As Boolean

    'Type de méthode de calcul pour les PAF
    Public Method As Enum_FireCalculationMethod = Enum_FireCalculationMethod.Tablulated

    'Indique quelle donnée l'utilisateur a saisi
    'Exposure A3C le calcule
    Public Options As Enum_FireDesignOptions = Enum_FireDesignOptions.Resistance

    'Numéro de la résistance au feu
    Public ind_Resistance As Enum_FireResistance

    ''' <summary>
    ''' When True, no protection thickness is set. ind_Thickness then returns -1 and SameFire
    ''' ignores Thickness.
    ''' </summary>
    Public lNotThickness As Boolean = False

    'Epaisseur de protection
    Public Thickness As Double

    'Type de protection
    Public Protection As Enum_FireProtection = Enum_FireProtection.Contour

    'Type de materiel génériquement (Nu ou Pontelé)
    Public GenericMaterial As New cls_GenericMaterial

    'Type de materiel commercialement
    Public CommercialProduct As New cls_CommercialMaterial

    'Exposition du feu
    Public FireExposure As Enum_FireExposure = Enum_FireExposure.ThreeSides 'pour la résistance au feu

    'Position de l'élément dans la strucuture :
    'Au dessus du dernier étage
    'Entre les niveaux
    'Autre
    Public ElementPosition As Enum_ElementPosition = Enum_ElementPosition.ColumnTopStorey

    'Coef multiplicateur de la longueur de l'élément 
    'suivant la longueur d'un étage
    Private coef_BucklingLength As Double = 1

    'Indique s'il existe un maintient intermédiare suivant y en partie courante
    Public lIntermediateRestraints As Boolean = False

    ''' <summary>
    ''' Chooses between GenericMaterial and CommercialProduct. The copy constructor, SameFire
    ''' and ind_Thickness read only the object this value selects.
    ''' </summary>
    Public TypeFireProduct As Enum_TypeFireProduct = Enum_TypeFireProduct.Generic

    'Indique que la profilé est galvanisé pour le calcul de la résistance au flambement
    Public lGalvanizedSteelProfile As Boolean = False


    ''' <summary>
    ''' An empty setting has fire calculation off; every other field keeps its declared default.
    ''' </summary>
    Public Sub New()
        lCalculation = False
    End Sub


    ''' <summary>
    ''' Builds a copy that takes only the fields used by ElementType. Fields it skips keep their
    ''' declared defaults, not the source values. MyFire must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal ElementType As Enum_ElementTypes, ByVal MyFire As cls_Fire)

        ' With-block members read from MyFire; bare names are the new object's own fields.
        With MyFire

            lCalculation = .lCalculation
            ind_Resistance = .ind_Resistance
            ElementPosition = .ElementPosition


            ' When the source has no fire calculation, only the three fields above are copied
            ' and the rest stay at their defaults.
            If lCalculation Then
                ' The calculation method is taken over only for partially encased elements;
                ' other types keep Tablulated.
                If ElementType = Enum_ElementTypes.PartiallyEncased Then
                    Method = .Method
                End If
                Options = .Options
                ' Thickness data is copied only for steel elements whose option is not
                ' Resistance. In the Resistance case the resistance index is taken instead.
                If Options = Enum_FireDesignOptions.Resistance Then
                    ind_Resistance = .ind_Resistance
                ElseIf ElementType = Enum_ElementTypes.Steel Then
                    lNotThickness = .lNotThickness
                    Thickness = .Thickness
                End If
                ' The protection product is copied through its own copy constructor, so the
                ' new setting owns a separate material object; only the object chosen by
                ' TypeFireProduct is copied.
                If ElementType = Enum_ElementTypes.Steel Then
                    Protection = .Protection
                    FireExposure = .FireExposure
                    TypeFireProduct = .TypeFireProduct
                    If TypeFireProduct = Enum_TypeFireProduct.Generic Then
                        GenericMaterial = New cls_GenericMaterial(.GenericMaterial)
                    Else
                        CommercialProduct = New cls_CommercialMaterial(.CommercialProduct)
                    End If
                End If
                ' coef_BucklingLength is private, but it can still be read from MyFire because
                ' both objects are of this class.
                If ElementType <> Enum_ElementTypes.FullyEncased Then
                    ElementPosition = .ElementPosition
                    coef_BucklingLength = .coef_BucklingLength
                    lIntermediateRestraints = .lIntermediateRestraints
                End If
                ' Taken for any element type as soon as a fire calculation is set.
                lGalvanizedSteelProfile = .lGalvanizedSteelProfile
            End If

        End With


    End Sub

    ''' <summary>
    ''' Returns True when MyFire matches this setting for ElementType. It starts from the
    ''' calculation flag and checks the other fields only while every earlier test has passed.
    ''' Two settings that both have no calculation compare equal whatever their other fields
    ''' hold.
    ''' </summary>
    Public Function SameFire(ByVal ElementType As Enum_ElementTypes, ByVal MyFire As cls_Fire) As Boolean

        SameFire = False

        With MyFire
            ' VB reads the second = as a comparison, so SameFire receives the Boolean result
            ' of comparing the two flags.
            SameFire = lCalculation = .lCalculation
            ' Only when both sides run a fire calculation are the detailed fields compared.
            If SameFire AndAlso lCalculation Then
                If ElementType = Enum_ElementTypes.PartiallyEncased Then
                    SameFire = Method = .Method
                End If
                ' A difference in Method for partially encased elements already made SameFire
                ' False. This test then keeps it False even when Options match.
                If SameFire AndAlso Options = .Options Then
                    SameFire = True
                Else
                    SameFire = False
                End If
                ' The Resistance option compares only the resistance index. Any other option
                ' compares the thickness flag and, when a thickness is set, the thickness
                ' itself.
                If SameFire Then
                    If Options = Enum_FireDesignOptions.Resistance Then
                        SameFire = ind_Resistance = .ind_Resistance
                    Else
                        SameFire = lNotThickness = .lNotThickness
                        ' Thickness is compared for exact equality, so 20 and 20.0000001 count
                        ' as different.
                        If SameFire AndAlso Not .lNotThickness Then
                            SameFire = Thickness = .Thickness
                        End If
                    End If
                End If
                ' Steel elements also compare the product, by Name only. Two generic materials
                ' with the same name but different curves therefore count as the same.
                If SameFire AndAlso ElementType = Enum_ElementTypes.Steel Then
                    If TypeFireProduct = Enum_TypeFireProduct.Generic Then
                        If SameFire AndAlso GenericMaterial.Name = .GenericMaterial.Name Then
                            SameFire = True
                        Else
                            SameFire = False
                        End If
                    Else
                        If SameFire AndAlso CommercialProduct.Name = .CommercialProduct.Name Then
                            SameFire = True
                        Else
                            SameFire = False
                        End If
                    End If
                End If
                ' The buckling coefficient uses a tolerance of 0.00001 and compares the stored
                ' field, not BucklingLengthCoef. So settings whose position forces the
                ' coefficient still compare their stored values.
                If SameFire AndAlso Protection = .Protection AndAlso FireExposure = .FireExposure AndAlso ElementPosition = .ElementPosition AndAlso
                    Math.Abs(coef_BucklingLength - .coef_BucklingLength) <= 0.00001 AndAlso
                        lIntermediateRestraints = .lIntermediateRestraints AndAlso TypeFireProduct = .TypeFireProduct AndAlso
                            lGalvanizedSteelProfile = .lGalvanizedSteelProfile Then
                    SameFire = True
                Else
                    SameFire = False
                End If
            End If
        End With

    End Function

    ''' <summary>
    ''' Returns the zero-based position of Thickness in the list of thicknesses allowed for the
    ''' current protection and product, or -1 when no thickness is set or Thickness is not in
    ''' that list. The match is an exact equality test on the Double.
    ''' </summary>
    Public Function ind_Thickness() As Integer

        ind_Thickness = -1

        ' The result stays -1 when there is no thickness.
        If lNotThickness Then Exit Function

        ' Each protection type has its own thickness list.
        Select Case Protection
            Case Enum_FireProtection.Contour
                If TypeFireProduct = Enum_TypeFireProduct.Generic Then
                    ' Generic contour protection allows 10 to 50 in steps of 5, which gives
                    ' indices 0 to 8. For example, Thickness 25 matches i = 5 and returns 3.
                    For i = 2 To 10
                        If i * 5 = Thickness Then
                            ind_Thickness = i - 2
                            Exit Function
                        End If
                    Next
                Else
                    ' The commercial product's bounds are read from the Spray1 entry of
                    ' dic_InfoFireDatabase_Type1 under the product name, so the name must be
                    ' present there.
                    Dim tmin As Double = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.Spray1)(CommercialProduct.Name).tmin
                    Dim tmax As Double = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.Spray1)(CommercialProduct.Name).tmax
                    ' Allowed thicknesses are the multiples of 5 from tmin rounded up to tmax
                    ' rounded down, never below 5. For example, tmin 12 and tmax 40 give epmin
                    ' 3 and epmax 8, so thicknesses 15 to 40 map to indices 0 to 5, and 20
                    ' gives 1.
                    Dim epmin As Integer = Math.Max(Math.Ceiling(tmin / 5), 1)
                    Dim epmax As Integer = Math.Truncate(tmax / 5)
                    For i = epmin To epmax
                        If i * 5 = Thickness Then
                            ind_Thickness = i - epmin
                            Exit For
                        End If
                    Next
                End If
            Case Enum_FireProtection.Paint
                If TypeFireProduct = Enum_TypeFireProduct.Generic Then
                    ' Generic paint allows multiples of 50 from 50 to 4000, which gives
                    ' indices 0 to 79. For example, Thickness 150 returns 2.
                    For i = 1 To 80
                        If i * 50 = (Thickness) Then
                            ind_Thickness = i - 1
                            Exit Function
                        End If
                    Next
                Else
                    Dim tmin As Double = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.IntumescentPaint1)(CommercialProduct.Name).tmin
                    Dim tmax As Double = dic_InfoFireDatabase_Type1(enu_ProductType_Type1.IntumescentPaint1)(CommercialProduct.Name).tmax
                    ' The paint bounds are multiplied by 1000 before being divided into steps
                    ' of 50. For example, tmin 0.3 gives epmin 6 (thickness 300) and tmax 1.5
                    ' gives epmax 30 (thickness 1500), so Thickness 400 returns 8 - 6 = 2.
                    Dim epmin As Integer = Math.Max(Math.Ceiling(tmin / 50 * 1000), 1)
                    Dim epmax As Integer = Math.Truncate(tmax / 50 * 1000)
                    For i = epmin To epmax
                        If i * 50 = Thickness Then
                            ind_Thickness = i - epmin
                            Exit For
                        End If
                    Next
                End If
            Case Enum_FireProtection.Hollow


                ' Hollow protection looks Thickness up directly in the Thickness_Hollow array,
                ' whatever TypeFireProduct is, and returns its position there.
                For i = 0 To Thickness_Hollow.GetUpperBound(0)
                    If Thickness_Hollow(i) = Thickness Then
                        ind_Thickness = i
                        Exit For
                    End If
                Next

        End Select

    End Function

    ''' <summary>
    ''' The buckling length coefficient that is used. A column at the top storey always gets 0.7
    ''' and one at an intermediate storey always gets 0.5. Any other position returns the stored
    ''' value, which starts at 1.
    ''' </summary>
    Public Property BucklingLengthCoef
        Get
            ' The position is checked on every read, so changing ElementPosition changes the
            ' returned coefficient straight away, without losing the stored value.
            Select Case ElementPosition
                Case Enum_ElementPosition.ColumnTopStorey
                    Return 0.7
                Case Enum_ElementPosition.ColumnIntermediateStorey
                    Return 0.5
            End Select
            Return coef_BucklingLength
        End Get
        Set(ByVal Value)
            ' A write is silently ignored unless ElementPosition is already Other. Set the
            ' position first, then the coefficient.
            If ElementPosition = Enum_ElementPosition.Other Then coef_BucklingLength = Value
        End Set
    End Property

End Class


''' <summary>
''' A user-defined protection material made of three temperature curves: heat capacity,
''' conductivity and density. Each curve is stored as a 2×n array, with temperatures in row 0
''' and values in row 1. The FindMaxMin methods record each curve's largest temperature and
''' value, and the Draw methods use these to scale the plot.
''' </summary>
Public Class cls_GenericMaterial

    'Nom de la protection
    Public Name As String = String.Empty

    'Epaisseur minimale pour la protection
    Public ThicknessMin As Double

    'Nombre de points pour la définition de la courbe cp-Temp
    Public nbPointsCP As Integer

    'Définition de la courbe cp-Temp : [0;:] Temp : [1;:] cp
    Public CP(,) As Double

    'Nombre de points pour la définition de la courbe Lambda-Temp
    Public nbPointsLambda As Integer

    'Définition de la courbe Lambda-Temp : [0;:] Temp : [1;:] lambda
    Public Lambda(,) As Double

    'Nombre de points pour la définition de la courbe Rho-Temp
    Public nbPointsRho As Integer

    'Définition de la courbe Rho-Temp : [0;:] Temp : [1;:] rho
    Public Rho(,) As Double


    'max cp-Temp
    Public maxT_CP As Double
    ''' <summary>
    ''' Filled by FindMaxMinCP and read by DrawCP. It stays 0 until FindMaxMinCP runs.
    ''' </summary>
    Public maxCP As Double

    'max Lambda-Temp
    Public maxT_Lambda As Double
    ''' <summary>
    ''' Filled by FindMaxMinLambda. DrawLambda multiplies it by FireConstants.AMPLILAMBDA before
    ''' use.
    ''' </summary>
    Public maxLambda As Double

    'max Rho-Temp
    Public maxT_Rho As Double
    ''' <summary>
    ''' Filled by FindMaxMinRho and read by DrawRho.
    ''' </summary>
    Public maxRho As Double


    ''' <summary>
    ''' Leaves the curve arrays as Nothing. Call Initialise or assign the arrays before drawing,
    ''' copying or comparing.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Copies the name, the minimum thickness and all three curves. The source arrays must
    ''' already exist, because calling Clone on Nothing throws. The max fields are not copied,
    ''' so call the FindMaxMin methods on the copy before drawing it.
    ''' </summary>
    Public Sub New(ByVal MyProtectionMaterial As cls_GenericMaterial)

        With MyProtectionMaterial


            Me.Name = .Name
            Me.ThicknessMin = .ThicknessMin

            Me.nbPointsCP = .nbPointsCP
            ' Clone of a Double array duplicates the values, so editing a point in the copy
            ' leaves the source curve unchanged.
            Me.CP = CType(.CP.Clone, Double(,))

            Me.nbPointsLambda = .nbPointsLambda
            Me.Lambda = CType(.Lambda.Clone, Double(,))

            Me.nbPointsRho = .nbPointsRho
            Me.Rho = CType(.Rho.Clone, Double(,))

        End With

    End Sub

    ''' <summary>
    ''' Resets the material to a two-point default for each curve, at temperatures 20 and 1200.
    ''' ReDim discards earlier contents, so every curve value in row 1 becomes 0. The max fields
    ''' are not refreshed here.
    ''' </summary>
    Public Sub Initialise()

        ' The minimum thickness is 100 divided by the millimetre entry of kLengthUnits.
        ThicknessMin = 100 / kLengthUnits(Enum_LengthUnits.mm)

        nbPointsCP = 2
        ' Row 0 holds the temperatures and row 1 the cp values, with nbPointsCP columns.
        ReDim CP(1, nbPointsCP - 1)

        CP(0, 0) = 20
        CP(0, 1) = 1200

        nbPointsLambda = 2
        ReDim Lambda(1, nbPointsLambda - 1)

        Lambda(0, 0) = 20
        Lambda(0, 1) = 1200

        nbPointsRho = 2
        ReDim Rho(1, nbPointsRho - 1)

        Rho(0, 0) = 20
        Rho(0, 1) = 1200

    End Sub

    ''' <summary>
    ''' Plots the cp curve with both axes stretched to the same length. It then highlights point
    ''' indSelected with dashed guide lines and its raw temperature and cp values. indSelected
    ''' must lie between 0 and nbPointsCP - 1, and FindMaxMinCP must have run first.
    ''' </summary>
    Public Sub DrawCP(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal indSelected As Integer)

        ' EpsilonL is the height of one text line divided by MyParAff.CRed. It is used as the
        ' offset for markers, labels and the arrow overshoot.
        Dim EpsilonL As Single = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed

        Dim mymaxCP As Double
        Dim multiCP As Double
        Dim multiTemp As Double

        Dim cp1, cp2 As System.Drawing.Pen
        cp1 = New System.Drawing.Pen(Color.Black) : cp1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        cp2 = New System.Drawing.Pen(Color.Blue) : cp2.Width = 2

        ' Both axes run up to the larger of the two maxima. Each coordinate is scaled so that
        ' its own maximum reaches that length. For example, maxT_CP 1200 and maxCP 1000 give
        ' multiTemp 1 and multiCP 1.2, so the point (1200, 1000) is drawn at (1200, 1200).
        mymaxCP = Math.Max(maxT_CP, maxCP)

        ' A zero maximum would divide by zero, so that axis is left unscaled instead.
        If mymaxCP = 0 OrElse maxCP = 0 Then
            multiCP = 1
        Else
            multiCP = mymaxCP / maxCP
        End If

        If mymaxCP = 0 OrElse maxT_CP = 0 Then
            multiTemp = 1
        Else
            multiTemp = mymaxCP / maxT_CP
        End If

        ' The first point is filled black and each later point is filled white after its
        ' segment from the previous point.
        AddCerclePlein(MyGr, Brushes.Black, CP(0, 0) * multiTemp, CP(1, 0) * multiCP, EpsilonL / 3, MyParAff, True)
        For i = 1 To nbPointsCP - 1
            AddLigne(MyGr, cp2, CP(0, i - 1) * multiTemp, CP(1, i - 1) * multiCP, CP(0, i) * multiTemp, CP(1, i) * multiCP, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, CP(0, i) * multiTemp, CP(1, i) * multiCP, EpsilonL / 3, MyParAff, True) 'coord
        Next

        ' The selected point is drawn last so its red marker sits on top of the curve markers.
        AddCerclePlein(MyGr, Brushes.Red, CP(0, indSelected) * multiTemp, CP(1, indSelected) * multiCP, EpsilonL / 3, MyParAff, True)

        AddLigne(MyGr, cp1, CP(0, indSelected) * multiTemp, 0, CP(0, indSelected) * multiTemp, CP(1, indSelected) * multiCP, MyParAff)
        ' The labels show the raw curve values, not the scaled drawing coordinates.
        AddTexte(MyGr, Brushes.Black, CStr(CP(0, indSelected)), MyFontCotation, CP(0, indSelected) * multiTemp, -EpsilonL / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, cp1, 0, CP(1, indSelected) * multiCP, CP(0, indSelected) * multiTemp, CP(1, indSelected) * multiCP, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(CP(1, indSelected)), MyFontCotation, -EpsilonL / 2, CP(1, indSelected) * multiCP, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        ' Both axis arrows run from the origin to the common axis length plus one text height.
        AddFleche(MyGr, Pens.Black, 0, 0, mymaxCP + EpsilonL, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, mymaxCP + EpsilonL, MyParAff, False, True)

        AddTexte(MyGr, Brushes.Black, "CP", MyFontCotation, -EpsilonL / 2, mymaxCP + EpsilonL, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, mymaxCP + EpsilonL, -EpsilonL / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        cp2.Dispose() : cp1.Dispose()

    End Sub

    ''' <summary>
    ''' Same plot as DrawCP, but every conductivity value is first multiplied by
    ''' FireConstants.AMPLILAMBDA, both for scaling and for the displayed value.
    ''' FindMaxMinLambda must have run first, and indSelected must be a valid column.
    ''' </summary>
    Public Sub DrawLambda(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal indSelected As Integer)

        Dim EpsilonL As Single = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed

        Dim mymaxLambda As Double
        Dim multiLambda As Double
        Dim multiTemp As Double

        Dim cp1, cp2 As System.Drawing.Pen
        cp1 = New System.Drawing.Pen(Color.Black) : cp1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        cp2 = New System.Drawing.Pen(Color.Blue) : cp2.Width = 2

        ' The amplified maximum conductivity, not the raw one, is compared with the maximum
        ' temperature, so the vertical scale matches the values drawn.
        mymaxLambda = Math.Max(maxT_Lambda, maxLambda * FireConstants.AMPLILAMBDA)

        If mymaxLambda = 0 OrElse maxLambda * FireConstants.AMPLILAMBDA = 0 Then
            multiLambda = 1
        Else
            multiLambda = mymaxLambda / (maxLambda * FireConstants.AMPLILAMBDA)
        End If

        If mymaxLambda = 0 OrElse maxT_Lambda = 0 Then
            multiTemp = 1
        Else
            multiTemp = mymaxLambda / maxT_Lambda
        End If

        ' Each vertical coordinate is the raw value times AMPLILAMBDA times multiLambda, so
        ' the largest amplified value reaches mymaxLambda.
        AddCerclePlein(MyGr, Brushes.Black, Lambda(0, 0) * multiTemp, Lambda(1, 0) * FireConstants.AMPLILAMBDA * multiLambda, EpsilonL / 3, MyParAff, True)
        For i = 1 To nbPointsLambda - 1
            AddLigne(MyGr, cp2, Lambda(0, i - 1) * multiTemp, Lambda(1, i - 1) * FireConstants.AMPLILAMBDA * multiLambda, Lambda(0, i) * multiTemp, Lambda(1, i) * FireConstants.AMPLILAMBDA * multiLambda, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Lambda(0, i) * multiTemp, Lambda(1, i) * FireConstants.AMPLILAMBDA * multiLambda, EpsilonL / 3, MyParAff, True) 'coord
        Next

        AddCerclePlein(MyGr, Brushes.Red, Lambda(0, indSelected) * multiTemp, Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * multiLambda, EpsilonL / 3, MyParAff, True)

        AddLigne(MyGr, cp1, Lambda(0, indSelected) * multiTemp, 0, Lambda(0, indSelected) * multiTemp, Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * multiLambda, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Lambda(0, indSelected)), MyFontCotation, Lambda(0, indSelected) * multiTemp, -EpsilonL / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, cp1, 0, Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * multiLambda, Lambda(0, indSelected) * multiTemp, Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * multiLambda, MyParAff)
        ' The label shows the amplified conductivity with two decimals. The temperature label
        ' uses CStr.
        AddTexte(MyGr, Brushes.Black, Format(CDbl(Lambda(1, indSelected) * FireConstants.AMPLILAMBDA), "0.00"), MyFontCotation, -EpsilonL / 2, Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * multiLambda, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        AddFleche(MyGr, Pens.Black, 0, 0, mymaxLambda + EpsilonL, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, mymaxLambda + EpsilonL, MyParAff, False, True)

        AddTexte(MyGr, Brushes.Black, "λ", MyFontCotation, -EpsilonL / 2, mymaxLambda + EpsilonL, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, mymaxLambda + EpsilonL, -EpsilonL / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        cp2.Dispose() : cp1.Dispose()

    End Sub

    ''' <summary>
    ''' Same plot as DrawCP for density, with no amplification. It needs FindMaxMinRho to have
    ''' run first and indSelected to be a valid column.
    ''' </summary>
    Public Sub DrawRho(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal indSelected As Integer)

        Dim EpsilonL As Single = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed

        Dim mymaxRho As Double
        Dim multiRho As Double
        Dim multiTemp As Double

        Dim cp1, cp2 As System.Drawing.Pen
        cp1 = New System.Drawing.Pen(Color.Black) : cp1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        cp2 = New System.Drawing.Pen(Color.Blue) : cp2.Width = 2

        ' Both axes run up to the larger of the highest temperature and the highest density.
        ' Each axis is scaled so that its own maximum reaches that length.
        mymaxRho = Math.Max(maxT_Rho, maxRho)

        If mymaxRho = 0 OrElse maxRho = 0 Then
            multiRho = 1
        Else
            multiRho = mymaxRho / maxRho
        End If

        If mymaxRho = 0 OrElse maxT_Rho = 0 Then
            multiTemp = 1
        Else
            multiTemp = mymaxRho / maxT_Rho
        End If

        AddCerclePlein(MyGr, Brushes.Black, Rho(0, 0) * multiTemp, Rho(1, 0) * multiRho, EpsilonL / 3, MyParAff, True)
        For i = 1 To nbPointsRho - 1
            AddLigne(MyGr, cp2, Rho(0, i - 1) * multiTemp, Rho(1, i - 1) * multiRho, Rho(0, i) * multiTemp, Rho(1, i) * multiRho, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Rho(0, i) * multiTemp, Rho(1, i) * multiRho, EpsilonL / 3, MyParAff, True) 'coord
        Next

        AddCerclePlein(MyGr, Brushes.Red, Rho(0, indSelected) * multiTemp, Rho(1, indSelected) * multiRho, EpsilonL / 3, MyParAff, True)

        AddLigne(MyGr, cp1, Rho(0, indSelected) * multiTemp, 0, Rho(0, indSelected) * multiTemp, Rho(1, indSelected) * multiRho, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Rho(0, indSelected)), MyFontCotation, Rho(0, indSelected) * multiTemp, -EpsilonL / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, cp1, 0, Rho(1, indSelected) * multiRho, Rho(0, indSelected) * multiTemp, Rho(1, indSelected) * multiRho, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Rho(1, indSelected)), MyFontCotation, -EpsilonL / 2, Rho(1, indSelected) * multiRho, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        AddFleche(MyGr, Pens.Black, 0, 0, mymaxRho + EpsilonL, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, mymaxRho + EpsilonL, MyParAff, False, True)

        AddTexte(MyGr, Brushes.Black, "ρ", MyFontCotation, -EpsilonL / 2, mymaxRho + EpsilonL, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, mymaxRho + EpsilonL, -EpsilonL / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        cp2.Dispose() : cp1.Dispose()
    End Sub

    ''' <summary>
    ''' Scans all nbPointsCP columns for the largest temperature and the largest cp. Call it
    ''' after any change to CP and before DrawCP.
    ''' </summary>
    Public Sub FindMaxMinCP()

        ' The scan starts from the first column rather than from 0, so curves with only
        ' negative values still report their true maximum. The array must hold at least one
        ' column.
        maxT_CP = CP(0, 0) : maxCP = CP(1, 0)
        For i As Integer = 1 To nbPointsCP - 1
            If maxT_CP < CP(0, i) Then maxT_CP = CP(0, i)
            If maxCP < CP(1, i) Then maxCP = CP(1, i)
        Next

    End Sub

    ''' <summary>
    ''' Same scan over Lambda, storing the raw maximum without AMPLILAMBDA.
    ''' </summary>
    Public Sub FindMaxMinLambda()

        maxT_Lambda = Lambda(0, 0) : maxLambda = Lambda(1, 0)
        For i As Integer = 1 To nbPointsLambda - 1
            If maxT_Lambda < Lambda(0, i) Then maxT_Lambda = Lambda(0, i)
            If maxLambda < Lambda(1, i) Then maxLambda = Lambda(1, i)
        Next

    End Sub

    ''' <summary>
    ''' Same scan over Rho. Call it before DrawRho.
    ''' </summary>
    Public Sub FindMaxMinRho()

        maxT_Rho = Rho(0, 0) : maxRho = Rho(1, 0)
        For i As Integer = 1 To nbPointsRho - 1
            If maxT_Rho < Rho(0, i) Then maxT_Rho = Rho(0, i)
            If maxRho < Rho(1, i) Then maxRho = Rho(1, i)
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when the name, the minimum thickness, the three point counts and every
    ''' curve point match. Numbers may differ by up to 0.00001 divided by the millimetre entry
    ''' of kLengthUnits. That same tolerance is applied to temperatures and property values. The
    ''' max fields are not compared.
    ''' </summary>
    Public Function IsTheSame(ByVal MyMaterial As cls_GenericMaterial) As Boolean

        IsTheSame = False

        With MyMaterial

            ' A difference in name, minimum thickness or any point count returns False at
            ' once, before any array is read. This also keeps the loops below within the
            ' bounds of MyMaterial's arrays.
            If Me.Name = .Name AndAlso Math.Abs(Me.ThicknessMin - .ThicknessMin) <= 0.00001 / kLengthUnits(Enum_LengthUnits.mm) AndAlso
                Me.nbPointsCP = .nbPointsCP AndAlso Me.nbPointsLambda = .nbPointsLambda AndAlso Me.nbPointsRho = .nbPointsRho Then
                IsTheSame = True
            Else
                Exit Function
            End If

            ' Each loop keeps running after a mismatch, but the result stays False, and later
            ' curves are skipped once IsTheSame is False.
            If IsTheSame Then
                For i As Integer = 0 To nbPointsCP - 1
                    If Math.Abs(Me.CP(0, i) - .CP(0, i)) > 0.00001 / kLengthUnits(Enum_LengthUnits.mm) OrElse
                        Math.Abs(Me.CP(1, i) - .CP(1, i)) > 0.00001 / kLengthUnits(Enum_LengthUnits.mm) Then
                        IsTheSame = False
                    End If
                Next
            End If
            If IsTheSame Then
                For i As Integer = 0 To nbPointsLambda - 1
                    If Math.Abs(Me.Lambda(0, i) - .Lambda(0, i)) > 0.00001 / kLengthUnits(Enum_LengthUnits.mm) OrElse
                        Math.Abs(Me.Lambda(1, i) - .Lambda(1, i)) > 0.00001 / kLengthUnits(Enum_LengthUnits.mm) Then
                        IsTheSame = False
                    End If
                Next
            End If
            If IsTheSame Then
                For i As Integer = 0 To nbPointsRho - 1
                    If Math.Abs(Me.Rho(0, i) - .Rho(0, i)) > 0.00001 / kLengthUnits(Enum_LengthUnits.mm) OrElse
                        Math.Abs(Me.Rho(1, i) - .Rho(1, i)) > 0.00001 / kLengthUnits(Enum_LengthUnits.mm) Then
                        IsTheSame = False
                    End If
                Next
            End If

        End With

    End Function

End Class
