''' <summary>
''' Bundles independent Boolean flags, grouped by name prefix into parameter, force, displacement,
''' ULS, SLS and FIRE sets; being a structure, each copy is independent and a default instance has
''' every flag False.
''' </summary>
Public Structure struc_NDCperso
    ''' <summary>
    ''' The structure enforces no relation between this flag and the lParam_ flags below it.
    ''' </summary>
    Public lParameters As Boolean

    Public lParam_General As Boolean
    Public lParam_Position As Boolean
    Public lParam_Section As Boolean
    Public lParam_Restraints As Boolean
    Public lParam_LoadCases As Boolean
    Public lParam_Options As Boolean
    Public lParam_Combinations As Boolean
    Public lParam_Combinations_ULS As Boolean
    Public lParam_Combinations_SLS As Boolean
    Public lParam_Combinations_FIRE As Boolean
    Public lForces As Boolean
    Public lForces_ULS As Boolean
    Public lForces_FIRE As Boolean
    Public lDisplacements As Boolean

    Public lULS As Boolean
    Public lULS_Notations As Boolean
    Public lULS_Synthesis As Boolean
    Public lULS_Details As Boolean

    Public lSLS As Boolean
    Public lSLS_Displacements As Boolean
    Public lSLS_Frequencies As Boolean

    Public lFIRE As Boolean
    Public lFIRE_Options As Boolean
    Public lFIRE_HeatTransfert As Boolean
    Public lFIRE_Synthesis As Boolean
    Public lFIRE_Details As Boolean

End Structure
