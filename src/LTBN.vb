''' <summary>Structure pour transfert de données entre deux modules</summary>
''' <remarks>Utilisé dans le module de vérification Eurocode 3 - LTBeamN</remarks>
Public Structure strucPlage
    Public Ep, Fy, Fu As Double
End Structure

Public Enum Enum_LTBAnalysis
    ''' <summary>
    ''' LTBeamN is 0, so it is the value of an unset variable.
    ''' </summary>
    LTBeamN = 0
    EN1993 = 1
End Enum
