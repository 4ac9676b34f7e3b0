Option Strict Off
Option Explicit On
Imports Elnevik_Analys2D_A3C '' Bibliothèque de calcul.
Imports Elnevik_LTBN_A3C

Partial Module Mod_Calculation
#Region "Constante"
    Private Const TABW2 As String = "\TW2"
    Private Const TABW3 As String = "\TW3"
    Private Const TAB01 As String = "\T60"
    Private Const TAB02 As String = "\T68"
    Private Const TAB03 As String = "\T40"
    Private Const TAB04 As String = "\T46"
    ''' <summary>
    ''' Valeur arbitraire très grande.
    ''' </summary>
    Public BIDON As Double = 1000000000000.0
    ''' <summary>
    ''' Température ambiante.
    ''' </summary>
    Public T_AMBIANTE As Double = 20
    ''' <summary>
    ''' Température en Kelvin.
    ''' </summary>
    Public T_KELVIN As Double = 273.15
    ''' <summary>
    ''' Coefficient de réduction.
    ''' </summary>
    Public REDUCTION As Double = 0.7
    ''' <summary>
    ''' Masse volumique du béton.
    ''' </summary>
    Public RHOBETON_F As Double = 2300
    ''' <summary>
    ''' Taux d'humidité  pour un intérieur.
    ''' </summary>
    Public TAUX_HUMIDITE As Double = 1.5
    ''' <summary>
    ''' Rayon.
    ''' </summary>
    Public Rayon_c As Double = 0
    ''' <summary>
    ''' Rayon.
    ''' </summary>
    Public Rayon_f As Double = 0

    Public nbr_maille As Integer = 0
    Public d_r As Double = 0

    ''' <summary>
    ''' Declared without bounds, so these arrays stay Nothing until some code allocates them, and
    ''' indexing them earlier throws.
    ''' </summary>
    Public T0() As Double
    Public T1() As Double
    Public RC() As Double
    Public Lambda() As Double
    Public Maille_r() As Double

#End Region
    ''' <summary>
    ''' Curve names in a fixed order from a0 to d, so a position in this array stands for one curve.
    ''' </summary>
    Private lst_BucklingCurves() As String = {"a0", "a", "b", "c", "d"}

#Region "Déclaration des litéraux"
    ''' <summary>
    ''' One dictionary, created when the module loads and shared by every caller, mapping string
    ''' keys to string values.
    ''' </summary>
    Private Bloc As New Dictionary(Of String, String)

#End Region

#Region "Calcul des cssum"

    ''' <summary>
    ''' Selon l'EN 1993-1-1 - $6.2.6 (paragraphe 1 et 2)
    ''' Paramètre d'entrée : $ La section efficace considérée.
    ''' Paramètre de sortie : $ La section efficante réduite pour cisaillement.
    ''' </summary>
    ''' <param name="MySection"></param>
    ''' <param name="Aeff"></param>
    Private Sub SectionEfficace_Cisaillement(ByVal MySection As cls_Section, ByRef Aeff As Double, ByRef Weffy As Double)

        ' The width is capped at the flange width Bf by Math.Min, so the subtracted term is zero
        ' or positive and Aeff is never above Area; e.g. Bf 0.3, Tf 0.01, Tw 0.006, epsilon 0.814
        ' gives width 0.250 and Aeff = Area - 0.0005.
        Dim _bEff_Cis As Double
        Dim _epsilon_Cis As Double

        ' Epsilon is the square root of 235000 over the yield limit, so LimiteFy must use the same
        ' unit as 235000; 235000 gives 1, 355000 about 0.814.
        _epsilon_Cis = Math.Sqrt(235000 / MySection.LimiteFy())

        '' Largeur efficace.
        _bEff_Cis = Math.Min(MySection.Bf, 30 * _epsilon_Cis * MySection.Tf + MySection.Tw)

        '' Aire de cisaillement.
        Aeff = MySection.Area() - MySection.Tf * (MySection.Bf - _bEff_Cis)

    End Sub


#End Region

    End Module
