'# Classe gérant les feux
Public Class cls_Fire
    Public lCalculation As Boolean
    Public Method As Enum_FireCalculationMethod
    Public Options As Enum_FireDesignOptions
    Public ind_Resistance As Enum_FireResistance
    Public lNotThickness As Boolean
    Public Thickness As Double
    Public Protection As Enum_FireProtection
    Public Material As cls_ProtectionMaterial
    Public FireExposure As Enum_FireExposure
    Public ElementPosition As Enum_ElementPosition
    ''' <summary>
    ''' Read through BucklingLengthCoef only when ElementPosition is neither column position. It is
    ''' written there only when ElementPosition is Other.
    ''' </summary>
    Private coef_BucklingLength As Double
    Public lIntermediateRestraints As Boolean
    ''' <summary>
    ''' Thickness stays 0 and ind_Resistance keeps its enum default, because neither is set here.
    ''' </summary>
    Public Sub New()
        'initialisation des paramètres par défaut
        Me.Method = Enum_FireCalculationMethod.Tablulated
        Me.Options = Enum_FireDesignOptions.Resistance
        Me.lNotThickness = False
        Me.Protection = Enum_FireProtection.Contour
        Me.Material = New cls_ProtectionMaterial
        Me.FireExposure = Enum_FireExposure.ThreeSides
        Me.ElementPosition = Enum_ElementPosition.ColumnTopStorey
        Me.coef_BucklingLength = 1.0
        Me.lIntermediateRestraints = False
        Me.lCalculation = False
    End Sub
    ''' <summary>
    ''' Copies a source fire setting, keeping only the fields that apply to the element type. It
    ''' starts from the same defaults as the parameterless constructor. Only lCalculation,
    ''' ind_Resistance and ElementPosition are copied unconditionally. For example, copying a
    ''' calculated setting for a type that is neither Steel nor PartiallyEncased brings over
    ''' Options, but Protection stays Contour and Method stays Tablulated.
    ''' </summary>
    Public Sub New(ByVal ElementType As Enum_ElementTypes, ByVal MyFire As cls_Fire)
        'initialisation des paramètres par défaut
        Me.Method = Enum_FireCalculationMethod.Tablulated
        Me.Options = Enum_FireDesignOptions.Resistance
        Me.lNotThickness = False
        Me.Protection = Enum_FireProtection.Contour
        Me.Material = New cls_ProtectionMaterial
        Me.FireExposure = Enum_FireExposure.ThreeSides
        Me.ElementPosition = Enum_ElementPosition.ColumnTopStorey
        Me.coef_BucklingLength = 1.0
        Me.lIntermediateRestraints = False
        'réaffectation de la classe source
        With MyFire
            Me.lCalculation = .lCalculation
            Me.ind_Resistance = .ind_Resistance
            Me.ElementPosition = .ElementPosition
            If Me.lCalculation Then
                ' Only partially encased elements keep the source method; other types stay on the
                ' tabulated method.
                If ElementType = Enum_ElementTypes.PartiallyEncased Then Me.Method = .Method
                Me.Options = .Options
                If Me.Options = Enum_FireDesignOptions.Resistance Then
                    Me.ind_Resistance = .ind_Resistance
                ElseIf ElementType = Enum_ElementTypes.Steel Then
                    Me.lNotThickness = .lNotThickness
                    Me.Thickness = .Thickness
                End If
                If ElementType = Enum_ElementTypes.Steel Then
                    Me.Protection = .Protection
                    ' A new material object is built from the source's material, so the two fire
                    ' objects do not hold the same material instance.
                    Me.Material = New cls_ProtectionMaterial(.Material)
                    Me.FireExposure = .FireExposure
                End If
                If ElementType = Enum_ElementTypes.Steel OrElse _
                (ElementType = Enum_ElementTypes.PartiallyEncased AndAlso MyFire.Method = Enum_FireCalculationMethod.Simplified) Then
                    Me.ElementPosition = .ElementPosition
                    Me.coef_BucklingLength = .coef_BucklingLength
                    Me.lIntermediateRestraints = .lIntermediateRestraints
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Two objects that both have lCalculation False compare as equal whatever their other fields
    ''' hold. The element type only decides whether Method is compared. Protection, material and
    ''' position fields are compared for every type, even though the copy constructor copies them
    ''' only for some types.
    ''' </summary>
    Public Function SameFire(ByVal ElementType As Enum_ElementTypes, ByVal MyFire As cls_Fire) As Boolean
        With MyFire
            SameFire = (Me.lCalculation = .lCalculation)
            If SameFire = True AndAlso Me.lCalculation = True Then
                ' SameFire is True when this line runs, so overwriting it with the Method test
                ' loses nothing.
                If ElementType = Enum_ElementTypes.PartiallyEncased Then SameFire = (Me.Method = .Method)
                SameFire = (SameFire AndAlso Me.Options = .Options)
                If SameFire = True Then
                    If Me.Options = Enum_FireDesignOptions.Resistance Then
                        SameFire = (Me.ind_Resistance = .ind_Resistance)
                    Else
                        SameFire = (Me.lNotThickness = .lNotThickness)
                        ' Thickness matters only when the source gives one; if lNotThickness is
                        ' set on both, differing Thickness values still compare equal.
                        If SameFire = True AndAlso Not .lNotThickness Then
                            SameFire = (Me.Thickness = .Thickness)
                        End If
                    End If
                End If
                ' Materials are compared by Name only. The buckling coefficient is compared on the
                ' raw stored field with a 1e-6 tolerance, not through the property.
                SameFire = (SameFire AndAlso _
                           Me.Protection = .Protection AndAlso _
                           Me.Material.Name = .Material.Name AndAlso _
                           Me.FireExposure = .FireExposure AndAlso _
                           Me.ElementPosition = .ElementPosition AndAlso _
                           Math.Abs(Me.coef_BucklingLength - .coef_BucklingLength) <= 0.000001 AndAlso _
                           Me.lIntermediateRestraints = .lIntermediateRestraints)
            End If
        End With
    End Function
    ''' <summary>
    ''' Returns the index of Thickness in the fixed list for the current protection type, or -1 when
    ''' lNotThickness is set, the protection type has no list, or no entry matches exactly. Contour
    ''' accepts 10 to 50 in steps of 5, so 25 gives i=5 and index 3. Paint accepts 50 to 4000 in
    ''' steps of 50, so 150 gives index 2. Hollow looks the value up in Thickness_Hollow. Matching
    ''' uses exact equality, so 25.0001 gives -1.
    ''' </summary>
    Public Function ind_Thickness() As Integer
        ind_Thickness = -1
        If Me.lNotThickness Then Exit Function
        Select Case Me.Protection
            Case Enum_FireProtection.Contour
                For i As Integer = 2 To 10
                    If i * 5 = Me.Thickness Then ind_Thickness = i - 2 : Exit Function
                Next
            Case Enum_FireProtection.Paint
                For i As Integer = 1 To 80
                    If i * 50 = Me.Thickness Then ind_Thickness = i - 1 : Exit Function
                Next
            Case Enum_FireProtection.Hollow
                For i As Integer = 0 To Thickness_Hollow.GetUpperBound(0)
                    If Thickness_Hollow(i) = Me.Thickness Then ind_Thickness = i : Exit Function
                Next
        End Select
    End Function
    ''' <summary>
    ''' The getter returns fixed values for the two column positions, 0.7 for the top storey and 0.5
    ''' for an intermediate storey. For every other position it returns the stored value, which
    ''' defaults to 1.0. The setter is ignored unless ElementPosition is Other.
    ''' </summary>
    Public Property BucklingLengthCoef() As Object
        Get
            Select Case Me.ElementPosition
                Case Enum_ElementPosition.ColumnTopStorey
                    Return 0.7
                Case Enum_ElementPosition.ColumnIntermediateStorey
                    Return 0.5
                Case Else
                    Return Me.coef_BucklingLength
            End Select
        End Get
        Set(ByVal value As Object)
            If Me.ElementPosition = Enum_ElementPosition.Other Then
                Me.coef_BucklingLength = CDbl(value)
            End If
        End Set
    End Property
End Class
