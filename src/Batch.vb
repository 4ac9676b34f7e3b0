''' <summary>Type d'exécution normal, batch, tableau</summary>
Public Enum enu_ModeExecution
    ''' <summary>
    ''' Implicit values follow declaration order, so inserting a member renumbers every member
    ''' after it.
    ''' </summary>
    Normal
    BatchSynthese
    BatchDetaille
    Table
End Enum

''' <summary>Décompte des critères de non vérification</summary>
Public Enum Enu_CritereTable
    ''' <summary>
    ''' Nul is 0, the value of an unassigned variable of this type.
    ''' </summary>
    Nul
    GammaN
    ' ReSharper disable InconsistentNaming
    Gammaby
    Gammabz
End Enum

''' <summary>
''' Codes d'erreur
''' </summary>
''' <remarks></remarks>
Public Enum enu_ErrorCode
    NoError = 0
    OtherErrors = 1
    ''' <summary>
    ''' Codes from 100 upward name a specific input error, and 1 covers all others.
    ''' </summary>
    SectionNotFound = 100
    IncompatibleGrade = 101
    LimiteLambda = 102
    LayersPosition = 103
    BarsPosition = 104
    HeightFully = 105
    WidthFully = 106
End Enum
