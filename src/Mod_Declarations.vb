Imports System.Drawing
Imports System.Math
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports A3C.ELNEVIK_Analys2D
Imports A3C.Math.ELNEVIK_Analys2D
Imports A3C.Data.ELNEVIK_Analys2D
Imports A3C.ELNEVIK_Sections

''' <summary>
''' Holds the program-wide state and settings that other code reads and writes directly. These
''' include the open members, the unit and language selections, material constants, file and folder
''' names, steel and section catalogues, partial factors, and the drawing colours, fonts and pens.
''' There is no logic beyond field initialisers, so derived values such as GSHEAR, the pens and
''' brushes, and the decimal separator are fixed when they are first initialised. The unit arrays
''' are parallel and share positions with the unit enums. Structures hold grouped settings by value,
''' while the dictionaries and lists inside them are shared references.
''' </summary>
Module Mod_Declarations

#Region " Parameters "

#Region " Input Data "
    ''' <summary>
    ''' The version numbers are in strictly ascending order and end at 3.02, so a new entry belongs
    ''' at the end.
    ''' </summary>
    Public VERSIONS() As Double = {1, 1.01, 1.02, 1.03, 1.04, 1.05, 2.0, 2.1, 2.11, 2.2, 2.21, 2.3, 2.31, 2.32, 2.33, 2.34, 2.35, 2.4, 2.5, 2.6, 2.61, 2.62, 2.63, 2.64, 2.7, 2.8, 2.81, 2.82, 2.83, 2.84, 2.85, 2.86, 2.87, 2.88, 2.89, 2.9, 2.91, 2.92, 2.93, 2.94, 2.95, 2.96, 2.97, 2.98, 2.99, 3.0, 3.01, 3.02}
    ''' <summary>
    ''' Read in metres, the base unit of kLengthUnits, these run from 0.008 = 8 mm to 0.04 = 40 mm
    ''' in ascending order.
    ''' </summary>
    Public LongDiameters() As Double = {0.008, 0.01, 0.012, 0.014, 0.016, 0.02, 0.025, 0.028, 0.032, 0.04}
    Public TransDiameters() As Double = {0.006, 0.008, 0.01, 0.012}
    Public str_StructuralClass() As String = {"S1", "S2", "S3", "S4", "S5", "S6"}
    Public str_ExposureClass() As String = {"X0", "XC1", "XC2", "XC3", "XC4", "XD1", "XD2", "XD3", "XS1", "XS2", "XS3"}
    Public str_ConcreteClass() As String = {"C20/25", "C25/30", "C30/37", "C35/45", "C40/50", "C45/55", "C50/60"}
    Public str_BarsSteelGrade() As String = {"B420", "B500"}

    ''' <summary>
    ''' Assigning Nothing to an enum gives its default value 0, so this starts as Nulle.
    ''' </summary>
    Public indComandWindow As Enu_Fenetre = Nothing

    Public nbNewFiles As Integer = 0
    Public strSelectFolder As String

    ''' <summary>
    ''' The list is created empty, so indMemberEnCours = 0 points at a real member only after one
    ''' has been added, and the index must stay below tabMembers.Count.
    ''' </summary>
    Public tabMembers As New List(Of cls_Member)
    Public indMemberEnCours As Integer = 0

#End Region

#Region " OPTIONS "
    Public lWebVersionControl As Boolean = True
    Public lWebSectionsControl As Boolean = True

    ''' <summary>
    ''' Four decimals are shown, so 1.23456 displays as 1.2346.
    ''' </summary>
    Public formatRealNumber As String = "0.0000"

    ''' <summary>
    ''' The members take implicit values 0 to 4, so reordering them changes the number each name
    ''' maps to.
    ''' </summary>
    Public Enum Enum_NiveauDetailNDC
        Synthese
        Intermediaire
        Detaillee
        Perso
        None
    End Enum

    Public lstRecentFiles As New List(Of String)

#End Region

#Region " UNITS "
    ''' <summary>
    ''' tabLengthUnits, kLengthUnits and formatLengthUnits are parallel arrays in the same order as
    ''' Enum_LengthUnits. A value in metres times kLengthUnits(i) gives unit i: 0.25 m × 100 = 25
    ''' cm, shown with "0.00" as 25.00. Adding a unit means extending all three arrays and the enum
    ''' together.
    ''' </summary>
    Public tabLengthUnits As String() = {"m", "cm", "mm"}
    Public kLengthUnits() As Double = {1.0, 100, 1000}
    Public formatLengthUnits() As String = {"0.000", "0.00", "0.0"}
    ''' <summary>
    ''' Lengths start at index 0 (m) and cross-section dimensions at index 2 (mm), both indexing the
    ''' arrays above.
    ''' </summary>
    Public indLengthUnit As Short = 0
    Public indDimensionUnit As Short = 2

    ''' <summary>
    ''' These follow the same parallel layout as the length arrays, in Enum_ForceUnits order: 1 kN ×
    ''' 100 = 100 daN and 1 kN × 1000 = 1000 N.
    ''' </summary>
    Public tabForceUnits As String() = {"kN", "daN", "N"}
    Public kForceUnits() As Double = {1.0, 100, 1000}
    Public formatForceUnits As String() = {"0.000", "0.00", "0.0"}
    Public indForceUnit As Short = 0

    Public Enum Enum_LengthUnits
        m
        cm
        mm
    End Enum

    Public Enum Enum_ForceUnits
        kN
        daN
        N
    End Enum

    Public Enum Enum_TypeOfVariable
        Length
        Dimension
        Surface
        Force
        LineForce
        SurfaceForce
        Moment
        InertiaCM4
        InertiaCM6
        InertiaModulusCM3
        None
    End Enum
#End Region

#Region " LANGUAGES "

    ''' <summary>
    ''' The language lists are not created here and stay Nothing until assigned. Their indices start
    ''' at -1, which is no valid list position and so marks that nothing is selected yet.
    ''' indLangueWarning instead starts at 0.
    ''' </summary>
    Public tabLangue As List(Of String)
    Public indLangue As Integer = -1
    Public tabLangueNDC As List(Of String)
    Public indLangueNDC As Integer = -1
    Public tabLangueHelp As List(Of String)
    Public indLangueHelp As Integer = -1
    Public indLangueWarning As Integer = 0
#End Region

#Region " MATERIAL PROPERTIES "
    Public Const NBSEGMENT As Integer = 50

    Public Const LELEM_LIMINF As Double = 0.01 'limite inférieure pour le calcul de Lcr; l'élément minimum devrait avoir une longueur >= au rayon de giration

    ''' <summary>
    ''' ZERO holds 0.00001 rather than exact zero.
    ''' </summary>
    Public Const ZERO As Double = 0.00001
    Public Const NBITERSOMAX As Integer = 100

    Public Const NBRESTMAX As Short = 11 ' Nombre total de ressorts

    ''' <summary>
    ''' The densities and gravity are fields, not constants, so they can be changed at run time.
    ''' </summary>
    Public RHOBETON As Double = 2500 'kg/m3
    Public RHOACIER As Double = 7850 'kg/m3
    Public GRAVITY As Double = 9.81 'm/s2

    Public Const EYOUNG As Double = 210000000
    Public Const NUPOISSON As Double = 0.3
    ''' <summary>
    ''' This is computed once from the two constants at initialisation: 210000000 / (2 × 1.3) ≈
    ''' 80769231. Because it is a field, it keeps whatever value it is later given.
    ''' </summary>
    Public GSHEAR As Double = EYOUNG / (2 * (1 + NUPOISSON))

#Region "PARAMETRES D'ACIER"
    Public ListeNuance() As String = {"S235", "S275", "S355", "S460"}
    Public ListeNorme() As String = {"EN 10025-2", "EN 1993-1-1"}
#End Region
#End Region

#Region " NOTE DECLARATION "
    Public MyNote As cls_CalculationSheet
#End Region

#Region " STRUCTURES DE DONNEES "

    ''' <summary>
    ''' These four are structures, so copying one into a local gives an independent copy, and
    ''' changes must be written back to the module field to take effect.
    ''' </summary>
    Public FileMEMBER As strucFiles
    Public DirectoryMEMBER As strucDirectories
    Public InformationMEMBER As strucInformation
    Public VersionMEMBER As strucVersion

    Public Structure strucDirectories
        Dim DirectoryName As String
        Dim Config As String
        Dim Installation As String
        Dim Working As String
        Dim UserDatabase As String
        Dim lWorkDefault As Boolean
    End Structure
    Public Structure strucFiles
        Dim Extension As String
        Dim CommonName As String
        Dim PRS As String
        Dim ProtectionMaterial As String
        Dim Langue As String
        Dim LangueUser As String
        Dim LangueNDC As String
        Dim LangueNDCUser As String
        Dim INI As String
        Dim Help As String
        Dim ExpertMode As String
        Dim SectionsNew As String
        Dim SteelsNew As String
        Dim CommercialFireProduct As String
        Dim INITable As String
        Dim Logo As String
        Dim CHSections As String
        Dim SHSections As String
        Dim RHSections As String
        Dim HollowSteels As String
    End Structure
    ''' <summary>
    ''' An unassigned NiveauNDC holds 0, which is Synthese.
    ''' </summary>
    Public Structure strucInformation
        Dim SoftwareName As String
        Dim Langue As String
        Dim LangueNDC As String
        Dim LangueHelp As String
        Dim NiveauNDC As Enum_NiveauDetailNDC
        Dim UserName As String
        Dim Company As String
        Dim JobTitle As String
        Dim Reference As String
        Dim lExpertMode As Boolean
    End Structure
    Public Structure strucVersion
        Dim Principal As Integer
        Dim Secondaire As Integer
        Dim Revision As Integer
        Dim Beta As Integer
        Dim DataSection As Integer
        Dim NewDtBFormat As Short
    End Structure
    Public Enum Enu_Fenetre
        Nulle
        CoefficientsPartiels
        CoefficientsPartielsParDefaut
        Duplicate
    End Enum
    Public Enum EnuChoiceAcier
        BaseSteelOnly
        StandardSteelOnly
        BaseAndStandardSteels
        BaseIfNoStandardSteel
        AllSteel
    End Enum
    Public Enum Enum_Version_ELNEVIK_PriroNor
        ELNEVIK
        PriroNor
    End Enum
    Public Enum Enum_Support
        Cantilever
        FixedSupport
        MobileSupport
    End Enum
    Public Enum enu_DirectionCotation
        Vertical
        Horizontal
        Oblique
    End Enum
    Public Enum enu_FrequencePropre
        CasParticulier1
        CasParticulier2
        CasParticulier3
        CasParticulier4
        AutreCas
    End Enum
    Public Enum enu_McrAnalytique
        CasParticulier1
        CasParticulier2
        AutreCas
        Non
    End Enum
#End Region

#Region " Databases "
    ''' <summary>
    ''' The ROOT names carry no extension, and EXTENSIONDATABASE, leading dot included, is kept
    ''' separately.
    ''' </summary>
    Public Const ROOTFILEPROFILES As String = "AM_HRProfiles"
    Public Const EXTENSIONDATABASE As String = ".bdb"
    ''' <summary>
    ''' The structure holds only strings, booleans, an enum and nested structures. So
    ''' OptionsDataBase = OptionsDataBaseDefault copies every field, and later edits to either leave
    ''' the other unchanged.
    ''' </summary>
    Public OptionsDataBase As strucOptionsDataBase
    Public OptionsDataBaseDefault As strucOptionsDataBase
    Public OptionsDataBaseExpert As strucOptionsDataBase
    Public Const ROOTCHPROFILES As String = "CHSProfiles"
    Public Const ROOTSHPROFILES As String = "SHSProfiles"
    Public Const ROOTRHPROFILES As String = "RHSProfiles"
    Public Const ROOTFILESTEELS_AM As String = "AM_HRSteels"
    Public Const ROOTHSTEELS As String = "HSSteels"
    Public Const SITEGARLEDOR As String = "https://sections.example"
    Public Const MAILTOGARLEDOR As String = "engineering@sections.example"
    ''' <summary>
    ''' strucBaseAciers holds its Dictionary and List fields by reference, so copying the structure
    ''' shares those collections. They start as Nothing until created.
    ''' </summary>
    Public NewSteelBase As strucBaseAciers
    Public HSSteelBase As strucBaseAciers

    ''' <summary>
    ''' The lookup has two levels: an outer string key, then an inner string key, leading to a
    ''' cls_Section. The three dictionaries are created empty here, so lookups find no entry rather
    ''' than meeting Nothing until they are filled.
    ''' </summary>
    Public Catalogue As New Dictionary(Of String, Dictionary(Of String, cls_Section))
    Public CataloguePRS As New Dictionary(Of String, SeriePRS)
    Public ProtectionMaterials As New Dictionary(Of Enum_FireProtection, List(Of cls_GenericMaterial))

    Public Structure strucVersionDtB
        Dim Year As Integer
        Dim Indice As Integer
        Dim Format As Short
    End Structure

    Public Structure strucOptionsDataBase
        Dim FiltreSoft As String
        Dim lSoftLimited As Boolean
        Dim ChoiceSteel As EnuChoiceAcier
        Dim lNoSteelLowThick As Boolean
        Dim lSaveConfig As Boolean
        Dim VersionBaseProfiles As strucVersionDtB
        Dim VersionBaseAciers As strucVersionDtB
        Dim VersionBaseCHS As strucVersionDtB
        Dim VersionBaseSHS As strucVersionDtB
        Dim VersionBaseRHS As strucVersionDtB
        Dim VersionBaseAciersHS As strucVersionDtB
    End Structure

    Public Structure strucBaseAciers
        Dim Grades As Dictionary(Of String, strucGrade)
        Dim nbAciersBase As Integer
        Dim nbSteels As Integer
        Dim nbAciersStandard As Dictionary(Of Short, Integer)
        Dim nbStds As Integer
        Dim IndexStd As List(Of Integer)
        Dim NormeStd As List(Of String)
    End Structure

    ''' <summary>
    ''' Grades nests through strucGrade.Qualites, strucQualite.Normes and strucNorme.ReductionCurv
    ''' down to a strucReduction. Each level is a string-keyed dictionary, so reaching a reduction
    ''' takes four keys in that order.
    ''' </summary>
    Public Structure strucGrade
        Dim Qualites As Dictionary(Of String, strucQualite)
    End Structure

    Public Structure strucQualite
        Dim Normes As Dictionary(Of String, strucNorme)
    End Structure

    Public Structure strucNorme
        Dim ReductionCurv As Dictionary(Of String, strucReduction)
    End Structure

    Public Structure strucReduction
        Dim Plages As List(Of strucPlage)
        Dim EpMax As Double
        Dim StIndex As Short
        Dim iBase As Short
        Dim iExpert As Short
    End Structure

    Public Structure strucGamme
        Dim nbProfiles As Integer
        Dim Profiles As Dictionary(Of String, cls_Section)
    End Structure

    ''' <summary>
    ''' The array fields start as Nothing and must be sized before use. The nb counts are plain
    ''' fields that nothing here ties to those array lengths.
    ''' </summary>
    Public Structure strucCatalogue
        Dim nbGammes As Integer
        Dim nbSoft As Integer
        Dim nbDelivery As Integer
        Dim nbStandard As Integer
        Dim IndexStand() As Short
        Dim NormStd() As String
        Dim SoftLab() As String
        Dim IndSoft As Integer
        Dim Series As Dictionary(Of String, strucGamme)
        Dim CorIndStd As Dictionary(Of Short, Short)
        Dim Langues As List(Of String)
        Dim Delivery() As List(Of String)
    End Structure

    ''' <summary>
    ''' This has the same layout as strucCatalogue without nbDelivery, Delivery and Langues.
    ''' </summary>
    Public Structure strucCatalogueHS
        Dim nbGammes As Integer
        Dim nbSoft As Integer
        Dim nbStandard As Integer
        Dim IndexStand() As Short
        Dim NormStd() As String
        Dim SoftLab() As String
        Dim IndSoft As Integer
        Dim Series As Dictionary(Of String, strucGamme)
        Dim CorIndStd As Dictionary(Of Short, Short)
    End Structure

#End Region

#Region " Coefficients partiels Gamma "
    ''' <summary>
    ''' Factors are shown with two decimals, so 1.1 displays as 1.10.
    ''' </summary>
    Public formatFactors As String = "0.00"
    Public GammaFactors As strucCoefficientsPartiels
    Public GammaFactorsDefaut As strucCoefficientsPartiels
#End Region

#Region " Coefficients partiels Eurocodes "
    Public EurocodesFactors As strucEurocodesFactors
    Public EurocodesFactorsDefaut As strucEurocodesFactors
#End Region

#Region " COULEURS "
    Public ColorError As Color = Color.Red
    Public ColorOK As Color = Color.Black

    ''' <summary>
    ''' ColorMember and BlueAM share the same colour, RGB 92, 127, 146.
    ''' </summary>
    Public ColorMember As Color = Color.FromArgb(92, 127, 146)
    Public ColorSupport As Color = Color.FromArgb(200, 143, 66)
    Public ColorActiveDimension As Color = Color.DarkRed
    Public ColorInactiveDimension As Color = Color.DarkBlue
    Public ColorActivedCell As Color = Color.DarkOrange

    Public ColorDiagramMoment As Color = Color.DarkRed
    Public ColorDiagramShear As Color = Color.DarkGreen
    Public ColorDisplacement As Color = Color.Red
    Public ColorDiagramNormal As Color = Color.DarkMagenta

    Public PurpleAM As Color = Color.FromArgb(134, 95, 127)
    Public BlueAM As Color = Color.FromArgb(92, 127, 146)
#End Region

#Region " POLICESECRANS "
    Private Const TAILLEPOLICEECRAN As Integer = 8
    Private Const POLICEECRAN As String = "Arial"
    ''' <summary>
    ''' All three fonts are 8-point Arial, and MyFontCotation is a separate instance with the same
    ''' settings as MyFontNormal.
    ''' </summary>
    Public MyFontNormal As New Font(POLICEECRAN, TAILLEPOLICEECRAN)
    Public MyFontBold As New Font(POLICEECRAN, TAILLEPOLICEECRAN, FontStyle.Bold)
    Public MyFontCotation As New Font(POLICEECRAN, TAILLEPOLICEECRAN)

    ''' <summary>
    ''' The brushes and pens are built once from the colour fields, so reassigning
    ''' ColorActiveDimension later leaves them in the old colour. The active pen is 2 wide, while
    ''' the inactive one keeps the default width of 1. These GDI objects are shared, so disposing
    ''' one breaks every later drawing that uses it.
    ''' </summary>
    Public MyPenBrushActiveDimension As SolidBrush = New SolidBrush(ColorActiveDimension)
    Public MyPenActiveDimension As Pen = New Pen(ColorActiveDimension, 2)
    Public MyPenBrushInactiveDimension As SolidBrush = New SolidBrush(ColorInactiveDimension)
    Public MyPenInactiveDimension As Pen = New Pen(ColorInactiveDimension)
#End Region

#Region " Classes "
    Public Const BUCKLINGBETA As Double = 1.0
    Public Const PSIVEC As Double = 0.8

#End Region

#Region " Moment Resistance "
    Public Thickness_Hollow As Double() = {12.5, 15.0, 18.0, 25.0, 30.0, 36.0, 37.5, 45.0, 54.0}
#End Region

#Region " Fire Amplification Factor DEBUT "
    Public Structure struc_Parameter
        Dim ParamName As String
        Dim Description As String
    End Structure

    Public Enum enu_DefinitionType
        Type1 = 0
    End Enum

    Public Enum enu_ProductType_Type1
        IntumescentPaint1
        Spray1
    End Enum

    Public Enum enu_Bytes
        vInteger = 2
        vLong = 4
        VDouble = 8
    End Enum

    ''' <summary>
    ''' The array fields start as Nothing, and the count fields are separate integers that must be
    ''' kept in step with them by whoever fills the structure.
    ''' </summary>
    Public Structure struc_CommercialProduct
        Dim DefinitionType As Integer
        Dim ProductType As Integer
        Dim Nm As Integer
        Dim Parameters() As struc_Parameter
        Dim Nt As Integer
        Dim Temperatures() As Integer
        Dim Nv As Integer
        Dim ValuesParam1() As Double
        Dim Values() As Double
    End Structure

    Public Structure struc_VersionFireDatabase
        Dim N1 As Short
        Dim N2 As Short
    End Structure

    Public Const kSpray As Integer = 5
    Public Const kPaint As Integer = 50

    Public Structure struc_InfoFireDatabase
        Dim tmin As Double
        Dim tmax As Double
    End Structure

    ''' <summary>
    ''' The lookup goes from product type to a string key to a tmin/tmax pair. The outer dictionary
    ''' starts empty, and each inner dictionary has to be created before entries are added to it.
    ''' </summary>
    Public dic_InfoFireDatabase_Type1 As New Dictionary(Of enu_ProductType_Type1, Dictionary(Of String, struc_InfoFireDatabase))

    ''' <summary>
    ''' There are 1000 µm in 1 mm, so dividing micrometres by this gives millimetres: 500 / 1000 =
    ''' 0.5 mm.
    ''' </summary>
    Public Const kConv_microm_mm As Integer = 1000

    ''' <summary>
    ''' CataloguePRS maps a series key to this description plus its own string-keyed dictionary of
    ''' sections.
    ''' </summary>
    Public Structure SeriePRS
        Dim Description As String
        Dim PRS As Dictionary(Of String, cls_Section)
    End Structure

    ''' <summary>
    ''' The value starts as PriroNor, the enum's second member (value 1).
    ''' </summary>
    Public GarledorOuELNEVIK As Enum_Version_ELNEVIK_PriroNor = Enum_Version_ELNEVIK_PriroNor.PriroNor
    Public Const FYCTICM As Double = 235
    Public Const FYGarledor As Double = 355

#End Region

#End Region

#Region "MY CONSTANTES"
    Public Class MyConst

        Public Const NFACCES As Integer = 11
        ''' <summary>
        ''' Both separators are Char arrays in the form String.Split takes: SEPARATEURS holds
        ''' Chr(61), the "=" sign, and SEPARATEURS_NDC holds Chr(32), a space.
        ''' </summary>
        Public Shared SEPARATEURS() As Char = {Chr(61)}
        ''' <summary>
        ''' This formats 1.1 with one decimal under the current culture and takes its second
        ''' character, so "1.1" gives "." and "1,1" gives ",". It is read once when the class
        ''' initialises, so a later culture change is not seen.
        ''' </summary>
        Public Shared SEPARATEURDECIMAL As String = Mid(Format(1.1, "0.0"), 2, 1)
        Public Shared SEPARATEURS_NDC() As Char = {Chr(32)}

        Public Shared HLINEGRID As Integer = 21

    End Class

#End Region

#Region "MyConstantesDessin3D"
    Public Class ConstantesDessin3D
        Public Shared RAPPORTCADRE As Single = 0.9
    End Class

#End Region

#Region " MY LIMITS "
    ''' <summary>
    ''' These are Shared fields, not constants, so they can be changed at run time. The sizes are in
    ''' metres according to their comments, and FYMIN and FYMAX bound the range 100 to 1000.
    ''' </summary>
    Public Class Limits

        Public Shared MINTF As Double = 0.004 'epaisseur mini semelle m
        Public Shared MAXTF As Double = 0.15 'épaisseur max semelle
        Public Shared MINTW As Double = 0.004 'epaisseur mini ame m
        Public Shared MAXTW As Double = 0.15 'epaisseur maxi ame m
        Public Shared MAXBF As Double = 2.0 'largeur max semelle m
        Public Shared MAXHT As Double = 6.0 ' Hauteur max de poutres m

        Public Shared NBLAYERSMAX As Integer = 8
        Public Shared FYMAX As Double = 1000.0
        Public Shared FYMIN As Double = 100.0

        Public Shared MAXD_CHS As Double = 2.5
        Public Shared MAXB_SHS As Double = 0.8
        Public Shared MAXH_RHS As Double = 0.75
        Public Shared MAXB_RHS As Double = 0.5
        Public Shared MAXT As Double = 0.2
        Public Shared MAXR As Double = 0.2
        Public Shared NBBARCIRMAX As Integer = 32

    End Class
#End Region

#Region " MY FIRE COSTANTES "
    ''' <summary>
    ''' These are Shared fields rather than constants, so reassigning one at run time changes the
    ''' value seen by every reader.
    ''' </summary>
    Public Class FireConstants

        Public Shared ALPHAC As Integer = 25
        Public Shared EPSILONM As Double = 0.7
        Public Shared EPSILONF As Double = 1.0
        Public Shared CONSTSB As Double = 0.000000056700 '5.67E-08
        Public Shared AMPLILAMBDA As Integer = 1000

    End Class
#End Region

End Module
