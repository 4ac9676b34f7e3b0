''' <summary>
''' Type de produit coupe feu pour le calcul à incendie
''' </summary>
''' <remarks></remarks>
Public Enum Enum_TypeFireProduct
    ''' <summary>
    ''' With no explicit values, Generic is 0 and Commercial is 1 by declaration order.
    ''' </summary>
    Generic
    Commercial
End Enum
