#Region "Enumérés"
''' <summary>
''' This enumerated describes the Types of elements available into the program
''' </summary>
Public Enum Enum_ElementTypes As Integer
    ''' <summary>
    ''' Steel member
    ''' </summary>
    Steel = 0
    ''' <summary>
    ''' Partially encased steel element
    ''' </summary>
    PartiallyEncased = 1
    ''' <summary>
    ''' Fully encased steel element
    ''' </summary>
    FullyEncased = 2
    CHS_I = 3
    Circular_I = 4
End Enum

''' <summary>
''' Members here have explicit integers, so reordering the lines leaves the values unchanged. A
''' value is a list position, not a measured quantity.
''' </summary>
Public Enum enu_TypeOfProfile As Integer
    Rolled = 0
    Welded_Catalogue = 1
    Welded_Dimensions = 2
    Rolled_Catalogue = 0
    CHS_Catalogue = 3
    CHS_Dimensions = 4
    SHS_Catalogue = 5
    SHS_Dimensions = 6
    RHS_Catalogue = 7
    RHS_Dimensions = 8
End Enum

''' <summary>
''' Permet de connaître la position d'une poutre
''' </summary>
Public Enum Enum_ElementPosition As Integer

    ''' <summary>
    ''' No longer managed into A3C
    ''' </summary>
    ColumnTopStorey = 0

    ''' <summary>
    ''' No longer managed into A3C
    ''' </summary>
    ColumnIntermediateStorey = 1

    ''' <summary>
    ''' Beam in the upper floor of a building
    ''' </summary>
    Other = 2
End Enum

''' <summary>
''' Values run one below the class number: S4 is 3.
''' </summary>
Public Enum Enum_StructuralClass As Integer
    S1 = 0
    S2 = 1
    S3 = 2
    S4 = 3
    S5 = 4
    S6 = 5
End Enum

Public Enum Enum_ExposureClass As Integer
    X0 = 0
    XC1 = 1
    XC2 = 2
    XC3 = 3
    XC4 = 4
    XD1 = 5
    XD2 = 6
    XD3 = 7
    XS1 = 8
    XS2 = 9
    XS3 = 10
End Enum

''' <summary>
''' The value is a list position, not a strength: C30_37 is 2.
''' </summary>
Public Enum Enum_ConcreteClass As Integer
    C20_25 = 0
    C25_30 = 1
    C30_37 = 2
    C35_45 = 3
    C40_50 = 4
    C45_55 = 5
    C50_60 = 6
End Enum

Public Enum Enum_RecommendesValues As Integer
    Eurocodes = 0
    NationalAnnexe = 1
End Enum

''' <summary>
''' Used to define the orientation of the barres into the concrete
''' </summary>
Public Enum Enum_Orientation As Integer

    ''' <summary>
    ''' Verticale - No longer managed in A3C
    ''' </summary>
    Vertical
    ''' <summary>
    ''' Horizontale
    ''' </summary>
    Horizontal
End Enum

''' <summary>
''' Used to define the longitudinal diameters of the rebars used into a element
''' </summary>
Public Enum Enum_LongDiameters As Integer

    ''' <summary>
    ''' The value is not the diameter. d8 is 0 here but 1 in Enum_TransDiameters, so a value
    ''' cannot be carried from one of these enums to the other.
    ''' </summary>
    d8 = 0
    d10 = 1
    d12 = 2
    d14 = 3
    d16 = 4
    d20 = 5
    d25 = 6
    d28 = 7
    d32 = 8
    d40 = 9
End Enum

''' <summary>
''' Used to define the diameters of the transversal rebars
''' </summary>
Public Enum Enum_TransDiameters As Integer
    ''' <summary>
    ''' d8 is 1 here; in Enum_LongDiameters it is 0.
    ''' </summary>
    d6 = 0
    d8 = 1
    d10 = 2
    d12 = 3
End Enum

''' <summary>
''' Defines the different types of steel grades for the rebars
''' </summary>
Public Enum Enum_BarsSteelGrade As Integer

    ''' <summary>
    ''' Classe B500A - B500B - B500C
    ''' </summary>
    B420 = 0
    ''' <summary>
    ''' Classe A500HA - A500HB - A500HC
    ''' </summary>
    B500 = 1
End Enum

''' <summary>
''' Used for the buckling reinforcement, the M
''' </summary>
Public Enum Enum_BucklingM As Integer

    ''' <summary>
    ''' Clause 6.3.2.2(Eurocode 1994-1-1)
    ''' </summary>
    Clause6322 = 0
    ''' <summary>
    ''' Clause 6.3.2.3(Eurocode 1994-1-1)
    ''' </summary>
    Clause6323 = 1
End Enum

''' <summary>
''' Used for the buckling reinforcement, the MN
''' </summary>
Public Enum Enum_BucklingMN As Integer

    ''' <summary>
    ''' Annexe A(Eurocode 1994-1-1)
    ''' </summary>
    AnnexeA = 0
    ''' <summary>
    ''' Annexe B(Eurocode 1994-1-1)
    ''' </summary>
    AnnexeB = 1
End Enum

Public Enum Enum_BendingAxis As Integer
    yy = 0
    zz = 1
    BiAxial = 2
End Enum

Public Enum Enum_TypeOfSupport As Integer
    SimplySupported = 0
    Cantilever = 1
End Enum

Public Enum Enum_TypeOfG As Integer

    Ginf = 0
    GSup = 1
    G = 2
End Enum


''' <summary>
''' Exact is 0 in both Enum_SecondOrder and Enum_PlasticMoment, so an unset field of either type
''' means Exact.
''' </summary>
Public Enum Enum_SecondOrder As Integer
    Exact = 0
    Approached = 1
End Enum

Public Enum Enum_PlasticMoment As Integer
    Exact = 0
    Simplified = 1
End Enum


''' <summary>
''' Temperature developed during a fire has the ability to reduce or increase characteristics of the materials and, of fact, the resistance of a structure.
''' </summary>
Public Enum Enum_FireCalculationMethod


    ''' <summary>
    ''' Verifies if the structure suits through a table depending on the structure's santiness
    ''' </summary>
    Tablulated

    ''' <summary>
    ''' Evaluate and club to approach the structure's change of state due to a fire exposure 
    ''' </summary>
    Simplified
End Enum

''' <summary>
''' Members count from 0 in declaration order, so an unset field means Resistance.
''' </summary>
Public Enum Enum_FireDesignOptions


    ''' <summary>
    ''' The sollicitations (to clarifiy) are known so the resistance factor will be verified
    ''' </summary>
    Resistance

    ''' <summary>
    ''' The resistance required by the  structure is known so, the new dimensions, the new load combinason or protection factor will determined by A3C
    ''' </summary>
    Thickness_Dimensions_Load
End Enum

''' <summary>
''' Members count from 0 in declaration order, so Psi11 is 1 and Psi21 is 2.
''' </summary>
Public Enum Enum_FirePsi
    '"None" added to avoid problems with the default 0 value of Enums
    None
    Psi11
    Psi21
End Enum

''' <summary>
''' ThreeSides is 0, so an unset exposure means three sides.
''' </summary>
Public Enum Enum_FireExposure
    ThreeSides
    FourSides
End Enum

''' <summary>
''' Used to evbaluate protection variable (isolation material)
''' </summary>
Public Enum Enum_FireProtection

    ''' <summary>
    ''' Direct means
    ''' </summary>
    Contour

    ''' <summary>
    ''' the protection is included into the section of the element 
    ''' </summary>
    Hollow

    ''' <summary>
    ''' Paint
    ''' </summary>
    Paint
End Enum

''' <summary>
''' Values count from 0: R90 is 3, not 90. A rating inserted in the middle shifts every later
''' value.
''' </summary>
Public Enum Enum_FireResistance
    R15
    R30
    R60
    R90
    R120
    R180
    R240
End Enum

''' <summary>
''' Defines the verification state of the element
''' </summary>
Public Enum Enum_VerifiedState As Integer
    ''' <summary>
    ''' NoVerified is 0, so an unset state reads as not verified.
    ''' </summary>
    NoVerified = 0
    Satisfied = 1
    NoSatisfied = 2
End Enum

''' <summary>
''' S355 is 2, not its yield value.
''' </summary>
Public Enum enu_SteelGrade As Integer
    S235 = 0
    S275 = 1
    S355 = 2
    S460 = 3
End Enum

Public Enum enu_SteelStandard As Integer
    EN10025_2 = 0
    EN1993_1_1 = 1
End Enum

''' <summary>
'''     0 - 1.0.0.0
'''     1 - 1.0.1.0
'''     2 - 1.0.2.0
'''     3 - 1.0.3.0
'''     4 - 1.0.4.0
'''     5 - 1.0.5.0
'''     6 - 2.0.0.0
''' </summary>
Public Enum Enum_VERSIONS
    ''' <summary>
    ''' Values 0 to 6 must keep the order listed in the summary. A version added anywhere but
    ''' the end shifts the later values.
    ''' </summary>
    v100
    v101
    v102
    v103
    v104
    v105
    v200
End Enum

#Region "Selon Sections"
''' <summary>
''' Connu par la fenêtre appelante afin de gérer du bon positionnement suivant le contrôle sélectionnée dans la fenêtre
''' </summary>
Public Enum Enum_Windows As Integer
    Main = 0
    Restraints = 1
    Loads = 2
End Enum
#End Region

''' <summary>
''' Flag giving the sens of an internal force (if the InternalVerification is SLS, the signs can not be negative)
''' </summary>
Public Enum Enum_DeflectionSign
    ''' <summary>
    ''' The internal force is a positive one
    ''' </summary>
    Positive = 0
    ''' <summary>
    ''' The internal force is a negative one
    ''' </summary>
    Negative = 1
    ''' <summary>
    ''' Not important sign
    ''' </summary>
    All = 2
End Enum
#End Region

#Region "Structures"
''' <summary>
''' Tableau contenant les paramètres d'afffichage à mettre en place pour que le schéma de la poutre apparaisse correctement
''' </summary>
Public Structure strucAffichage
    ''' <summary>
    ''' Structures are value types. Every field starts at 0, and assignment copies the whole
    ''' structure, so changing a copy leaves the original alone.
    ''' </summary>
    Public uOri As Double
    Public vOri As Double
    Public CRed As Double
    Public XpMin As Double
    Public YpMin As Double
End Structure

#Region "Class UserDefined"

''' <summary>
''' Used to manage the coefficients LoadSup, LoadInf, Q, M0, M1, Mfis
''' </summary>
Public Structure strucCoefficientsPartiels
    ''' <summary>
    ''' Coefficient Gamma in the unfavouable direction 
    ''' </summary>
    Public GammaGSup As Double

    ''' <summary>
    ''' Coefficient Gamma in the favourable direction
    ''' </summary>
    Public GammaGInf As Double

    ''' <summary>
    ''' Gamma Q = 1.5
    ''' </summary>
    Public GammaQ As Double

    ''' <summary>
    ''' Gamma M0 depending on the clauses - DEFAULT to 1 (NA)
    ''' </summary>
    Public GammaM0 As Double

    ''' <summary>
    ''' Gamma M1 depending on the clauses - default to 1 (NA)
    ''' </summary>
    Public GammaM1 As Double

    ''' <summary>
    ''' Gamma M for fire for concrete
    ''' </summary>
    Public GammaMfi_concrete As Double

    ''' <summary>
    ''' Gamma M for fire for structural steel
    ''' </summary>
    Public GammaMfi_steel As Double

    ''' <summary>
    ''' Gamma M for fire fo reinforcingbars
    ''' </summary>
    Public GammaMfi_reinforcingbars As Double
    ''' <summary>
    ''' Like every factor here, these read 0 in a new structure until set, not the 1.5 or 1
    ''' named in the summaries above.
    ''' </summary>
    Public Gammac As Double
    Public Gammas As Double
End Structure

''' <summary>
''' Used to keep the selectionned recommandations clauses from Eurocodes, ENV, NBN and NAD for a run.
''' </summary>
Public Structure strucEurocodesFactors
    ''' <summary>
    ''' eta for the creep dformation of the concrete
    ''' </summary>
    Public Eta As Double

    ''' <summary>
    ''' A new structure holds the 0 member of each enum: Clause6322, AnnexeA, Eurocodes,
    ''' EN10025_2, and Exact for both methods. Both check flags start False.
    ''' </summary>
    Public BucklingM As Enum_BucklingM

    Public BucklingMN As Enum_BucklingMN

    Public RecommendedValues As Enum_RecommendesValues

    Public DeflectionsCheck As Boolean

    Public VibrationsCheck As Boolean

    Public WmaxLim As Double

    Public W3Lim As Double

    Public FLim As Double

    ''' <summary>
    ''' Steel Grade
    ''' </summary>
    Public SteelStandard As enu_SteelStandard

    Public LiveLoadsPercent As Integer

    Public CorrectionFactor As Boolean

    Public PlasticMoment As Enum_PlasticMoment

    Public SecondOrder As Enum_SecondOrder

    Public lMax2Variables As Boolean 'Combinaisons avec deux actions variables au plus

    Public LTBAnslysis As Enum_LTBAnalysis 'Analyse du déversement : LTBeamN ou EN1993

End Structure


#End Region

#End Region
