''' <summary>
''' Two integer-backed enums naming load application points and restrained flange combinations.
''' </summary>
Public Enum enu_LoadApplicationPoint
    SupFlange = 0
    CentreG = 1
    InfFlange = 2
End Enum

Public Enum enu_RestrainedFlanges
    Both = 0
    Superior = 1
    Inferior = 2
    None = 3
End Enum
