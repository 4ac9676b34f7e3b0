' Holds the program-wide state shared across modules: unit tables, material and design constants,
' section and protection-material catalogues, language and window settings, drawing colors, fonts
' and pens. It also declares the enums and structures that describe files, folders, user
' information and version numbers. All fields are initialized once when the module is first used.
' GSHEAR, the pens and brushes, and MyConst.SEPARATEURDECIMAL are computed from other values at
' that moment and are not recalculated afterwards. The display unit is chosen through parallel
' arrays that share one index.
Option Strict Off
Option Explicit On
Module Mod_Declarations
    Public VERSIONS() As Double = {1, 1.01, 1.02, 1.03, 1.04, 1.05, 2}
    Public LongDiameters() As Double = {0.008, 0.01, 0.012, 0.014, 0.016, 0.02, 0.025, 0.028, 0.032, 0.04}
    Public TransDiameters() As Double = {0.006, 0.008, 0.01, 0.012}

    Public str_StructuralClass() As String = {"S1", "S2", "S3", "S4", "S5", "S6"}
    Public str_ExposureClass() As String = {"X0", "XC1", "XC2", "XC3", "XC4", "XD1", "XD2", "XD3", "XS1", "XS2", "XS3"}

    Public str_ConcreteClass() As String = {"C20/25", "C25/30", "C30/37", "C35/45", "C40/50", "C45/55", "C50/60"}
    Public str_BarsSteelGrade() As String = {"B420", "B500"}
    Public Enum Enu_Fenetre As Integer
        Nulle
        CoefficientsPartiels
        CoefficientsPartielsParDefaut
        Duplicate
    End Enum


    Public indComandWindow As Enu_Fenetre = Enu_Fenetre.Nulle


    Public nbNewFiles As Integer = 0

    Public strSelectFolder As String

    ''' <summary>
    ''' tabMembers holds the members of the session, and indMemberEnCours is the position of the
    ''' current one in that list, starting at 0.
    ''' </summary>
    Public tabMembers As New List(Of cls_Member)
    Public indMemberEnCours As Integer = 0

    Public lWebVersionControl As Boolean = True
    Public lWebSectionsControl As Boolean = True

    Public Const NBSEGMENT As Integer = 20      'nombre de segments pour le calcul des moments du second ordre
    Public Const ZERO As Double = 1.0E-06
    Public Const NBITERSOMAX As Integer = 100    'nombre d'itérations maximum pour le calcul du facteur de moment uniforme équivalent

    Public formatRealNumber As String = "0.0000"
    Public lstRecentFiles As New List(Of String)

    ''' <summary>
    ''' The three length arrays are parallel and are indexed by indLengthUnit or indDimensionUnit,
    ''' in the order of Enum_LengthUnits. Each factor is units per metre, so 2.5 m shown in cm
    ''' (index 1) becomes 250 with format "0.00". By default, lengths are in m and dimensions in mm.
    ''' </summary>
    Public tabLengthUnits() As String = {"m", "cm", "mm"}
    Public kLengthUnits() As Double = {1, 100, 1000}
    Public formatLengthUnits() As String = {"0.000", "0.00", "0.0"}
    Public indLengthUnit As Short = 0
    Public indDimensionUnit As Short = 2

    ''' <summary>
    ''' Forces follow the same scheme relative to kN, in the order of Enum_ForceUnits: 1 kN is 100
    ''' daN or 1000 N, and each step drops one decimal from the format.
    ''' </summary>
    Public tabForceUnits() As String = {"kN", "daN", "N"}
    Public kForceUnits() As Double = {1, 100, 1000}
    Public formatForceUnits() As String = {"0.000", "0.00", "0.0"}
    Public indForceUnit As Short = 0

    ''' <summary>
    ''' The language lists are not created here and stay Nothing until assigned, unlike
    ''' lstRecentFiles. The indices start at -1, which matches no list element.
    ''' </summary>
    Public tabLangue As List(Of String)
    Public indLangue As Integer = -1
    Public tabLangueNDC As List(Of String)
    Public indLangueNDC As Integer = -1
    Public tabLangueHelp As List(Of String)
    Public indLangueHelp As Integer = -1
    Public indLangueWarning As Integer = -1


    Public RHOBETON As Double = 2500.0 'kg/m3
    Public RHOACIER As Double = 7850.0 'kg/m3
    Public GRAVITY As Double = 9.81
    Public Const EYOUNG As Double = 210000000.0
    Public Const NUPOISSON As Double = 0.3
    ''' <summary>
    ''' Evaluated once from the two constants: 210000000 / (2 × 1.3) ≈ 80769230.8, in the same units
    ''' as EYOUNG. Changing GSHEAR later does not change EYOUNG, or the reverse.
    ''' </summary>
    Public GSHEAR As Double = EYOUNG / (2 * (1 + NUPOISSON))

    Public ListeNuance() As String = {"S235", "S275", "S355", "S460"}

    Public ListeNorme() As String = {"EN 10025-2", "EN 1993-1-1"}

    Public MyNote As cls_CalculationSheet

    Public FileMEMBER As strucFiles
    Public DirectoryMEMBER As strucDirectories
    Public InformationMEMBER As strucInformation
    Public VersionMEMBER As strucVersion

    Public GarledorOuELNEVIK As Enum_Version_ELNEVIK_PriroNor = Enum_Version_ELNEVIK_PriroNor.PriroNor

    ''' <summary>
    ''' Two-level lookup: an outer string key leads to a dictionary of cls_Section keyed by string.
    ''' CataloguePRS instead wraps each series in SeriePRS to add a description.
    ''' </summary>
    Public Catalogue As New Dictionary(Of String, Dictionary(Of String, cls_Section))
    Public CataloguePRS As New Dictionary(Of String, Mod_Declarations.SeriePRS)
    Public ProtectionMaterials As New Dictionary(Of Enum_FireProtection, List(Of cls_ProtectionMaterial))

    Public formatFactors As String = "0.00"
    Public GammaFactors As strucCoefficientsPartiels
    Public GammaFactorsDefaut As strucCoefficientsPartiels
    Public EurocodesFactors As strucEurocodesFactors
    Public EurocodesFactorsDefaut As strucEurocodesFactors

    Public ColorError As Color = Color.Red
    Public ColorOK As Color = Color.Black
    Public ColorMember As Color = Color.FromArgb(92, 127, 146)
    Public ColorSupport As Color = Color.FromArgb(200, 143, 66)

    Public ColorActiveDimension As Color = Color.DarkRed
    Public ColorInactiveDimension As Color = Color.DarkBlue
    Public ColorActivedCell As Color = Color.DarkOrange

    Public ColorDiagramMoment As Color = Color.DarkRed
    Public ColorDiagramShear As Color = Color.DarkGreen
    Public ColorDiagramNormal As Color = Color.DarkMagenta

    Private Const TAILLEPOLICEECRAN As Integer = 8
    Private Const POLICEECRAN As String = "Arial"

    ''' <summary>
    ''' All three fonts use the same face and size. MyFontNormal and MyFontCotation are separate
    ''' objects with identical settings.
    ''' </summary>
    Public MyFontNormal As New Font(POLICEECRAN, TAILLEPOLICEECRAN)
    Public MyFontBold As New Font(POLICEECRAN, TAILLEPOLICEECRAN, FontStyle.Bold)
    Public MyFontCotation As New Font(POLICEECRAN, TAILLEPOLICEECRAN)

    ''' <summary>
    ''' Each pen and brush captures the color value at startup, because Color is a structure.
    ''' Assigning a new ColorActiveDimension or ColorInactiveDimension later does not recolor them.
    ''' </summary>
    Public MyPenBrushActiveDimension As New SolidBrush(Mod_Declarations.ColorActiveDimension)
    Public MyPenActiveDimension As New Pen(Mod_Declarations.ColorActiveDimension, 2)
    Public MyPenBrushInactiveDimension As New SolidBrush(ColorInactiveDimension)
    Public MyPenInactiveDimension As New Pen(ColorInactiveDimension)

    Public Enum Enum_ForceUnits As Integer
        kN = 0
        daN = 1
        N = 2
    End Enum

    Public Enum Enum_LengthUnits As Integer
        m = 0
        cm = 1
        mm = 2
    End Enum
    Public Enum Enum_TypeOfVariable As Integer
        Length = 0
        Dimension = 1
        Surface = 2
        Force = 3
        LineForce = 4
        SurfaceForce = 5
        Moment = 6
        InertiaCM4 = 7
        InertiaCM6 = 8
        InertiaModulusCM3 = 9
        None = 10
    End Enum
    Public Enum enu_DirectionCotation As Integer
        Vertical
        Horizontal
        Oblique
    End Enum

    Public Enum Enum_NiveauDetailNDC As Integer
        Synthese
        Intermediaire
        Detaillee
        None
    End Enum

    Public Enum Enum_Version_ELNEVIK_PriroNor As Integer
        ELNEVIK
        PriroNor
    End Enum

    Public Enum Enum_Support
        Cantilever = 0
        FixedSupport = 1
        MobileSupport = 2
    End Enum

    Public Const BUCKLINGBETA As Double = 1.0
    Public Const PSIVEC As Double = 0.8

    Public Thickness_Hollow() As Double = {12.5, 15, 18, 25, 30, 36, 37.5, 45, 54}

    Public Structure strucFiles
        Dim Extension As String
        Dim CommonName As String
        Dim Sections As String
        Dim PRS As String
        Dim ProtectionMaterial As String
        Dim Langue As String
        Dim LangueNDC As String
        Dim INI As String
        Dim Help As String
    End Structure
    Public Structure strucDirectories
        Dim DirectoryName As String
        Dim Config As String
        Dim Installation As String
        Dim Working As String
        Dim UserDatabase As String
    End Structure
    Public Structure strucInformation
        Dim SoftwareName As String
        Dim Langue As String
        Dim LangueNDC As String
        Dim LangueHelp As String
        Dim NiveauNDC As Short
        Dim UserName As String
        Dim Company As String
        Dim JobTitle As String
        Dim Reference As String
    End Structure
    Public Structure strucVersion
        Dim Principal As Integer
        Dim Secondaire As Integer
        Dim Revision As Integer
        Dim Beta As Integer
        Dim DataSection As Integer
    End Structure

    Public Class MyConst
        Public Const NFACCES As Integer = 11
        ''' <summary>
        ''' These are Char arrays used as split characters, "=" here and a space for the NDC
        ''' variant. The one-character string is accepted as a Char because Option Strict is Off.
        ''' </summary>
        Public Shared SEPARATEURS() As Char = {"="}
        ''' <summary>
        ''' Format(1.1, "0.0") gives "1.1" or "1,1" depending on the current culture, and Mid takes
        ''' the second character, the decimal separator. It is read once, so a later culture change
        ''' is not reflected.
        ''' </summary>
        Public Shared SEPARATEURDECIMAL As String = Mid(Format(1.1, "0.0"), 2, 1)
        Public Shared SEPARATEURS_NDC() As Char = {" "}
    End Class

    Public Class ConstantesDessin3D
        Public Shared RAPPORTCADRE As Single = 0.9
    End Class

    Public Structure SeriePRS
        Dim Description As String
        Dim PRS As Dictionary(Of String, cls_Section)
    End Structure

    ''' <summary>
    ''' The fields are Shared but not Const, so a change at run time applies to every user of the
    ''' class.
    ''' </summary>
    Public Class Limits
        Public Shared MINTF As Double = 0.004 'm
        Public Shared MAXTF As Double = 0.15 'm
        Public Shared MINTW As Double = 0.004 'm
        Public Shared MAXTW As Double = 0.15 'm
        Public Shared MAXBF As Double = 2 'm
        Public Shared MAXHT As Double = 6 'm
        Public Shared NBLAYERSMAX As Integer = 8 'nombre de couches de béton max

    End Class

    Public Class FireConstants
        Public Shared ALPHAC As Integer = 25 'W/m2
        Public Shared EPSILONM As Double = 0.7
        Public Shared EPSILONF As Double = 1
        ''' <summary>
        ''' CONSTSB is the Stefan–Boltzmann constant, 5.67 × 10⁻⁸.
        ''' </summary>
        Public Shared CONSTSB As Double = 0.0000000567 'W/(m2.K4)
        Public Shared AMPLILAMBDA As Integer = 1000
    End Class

End Module
