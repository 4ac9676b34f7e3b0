Option Explicit On

''' <summary>
''' Données de la barre : géométrie, section, chargements, feu, coefficients et combinaisons.
''' </summary>
Partial Public Class cls_Member

    Public Title As String
    Public FileName As String
    Public IsNewFile As Boolean
    Public lIsModified As Boolean
    Public Version As String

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

    Public Section As cls_Section
    Public CompositeSection As cls_CompositeSection
    Public CataloguePRSDimensions As Dictionary(Of String, cls_Section)

    Public nbLoadCases As Integer
    Public indLoadCaseEnCours As Integer

    Public Fire As cls_Fire
    Public ECFactors As strucEurocodesFactors
    Public Gamma As strucCoefficientsPartiels
    Public NDCperso As struc_NDCperso

    Public CombinaisonsELU As List(Of cls_Combinaison)
    Public CombinaisonsELS As List(Of cls_Combinaison)
    Public CombinaisonsELF As List(Of cls_Combinaison)

    Public Sub IsModified()
        lIsModified = True
    End Sub

    Public Sub IsSaved()
        lIsModified = False
        IsNewFile = False
    End Sub

    Public Function DirectoryName() As String
        Return ""
    End Function

    Public Sub InitialiseGraphicalSection()
    End Sub

    Public Sub SaveMemberEnCoursInFile()
    End Sub

End Class
