#Region "Imports"
Imports System
Imports System.Enum
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridView
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C
#End Region

''' <summary>
''' This class allows the user to realise a calculation according to Eurocodes.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "Controls"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btn_RHSDimensions_Add As System.Windows.Forms.Button
    Friend WithEvents rtxt_RHSDimensions_t As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_RHSDimensions_t_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_t As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CHS_Class4 As System.Windows.Forms.Label
    Friend WithEvents lbl_CHSDimensions_Class4 As System.Windows.Forms.Label
    Friend WithEvents lbl_RHS_HotRolled As System.Windows.Forms.Label
    Friend WithEvents lbl_SHS_HotRolled As System.Windows.Forms.Label
    Friend WithEvents lbl_CHS_HotRolled As System.Windows.Forms.Label
    Friend WithEvents lbl_Avancement As System.Windows.Forms.Label
    Friend WithEvents lbl_Percent As System.Windows.Forms.Label
#End Region

#Region "Methods"
#Region "Constants"

    Private str_Galbevex1 As String
    Private str_Galbevex2 As String


#End Region

#Region "Declarations"

#End Region

#Region "Calculation parameters"


#Region "Verification coefficients of the Standard combination"
    ''' <summary>
    ''' Coefficients of the resistance of cross-sections : Tension
    ''' </summary>
    Private GammaN() As Double
    ''' <summary>
    ''' Coefficients of the resistance of cross-sections : Shear
    ''' </summary>
    Private GammaV() As Double
    ''' <summary>
    ''' Coefficients of the resistance of cross-sections : Bending
    ''' </summary>
    Private GammaM() As Double
    ''' <summary>
    ''' Coefficients of the resistance of cross-sections : Compression with bending
    ''' </summary>
    Private GammaMN() As Double
    ''' <summary>
    ''' Coefficients of the resistance of cross-sections : Bending with Shear
    ''' </summary>
    Private GammaMV() As Double
    ''' <summary>
    ''' Coefficients of the resistance of cross-sections : Compression with bending and shear
    ''' </summary>
    Private GammaMNV() As Double

#Region "Annexes"
    ''' <summary>
    ''' Same rule as the other coefficient arrays: Nothing until assigned, and every use must stay
    ''' within the bounds of whatever array is stored.
    ''' </summary>
    Private GammaVb() As Double
    Private GammaMNVb() As Double
#End Region

#End Region

    ''' <summary>
    ''' These arrays follow the same rule as the Gamma arrays above and must be assigned before any
    ''' element is read.
    ''' </summary>
    Private Gammaby() As Double
    Private Gammabz() As Double
    Private GammaLT() As Double
    Private GammabMN1() As Double
    Private GammabMN2() As Double


    ''' <summary>
    ''' Integer fields start at 0, and 0 is also a valid first index in a zero-based list, so this
    ''' value alone cannot mean that no profile is chosen.
    ''' </summary>
    Private MyindNDCProfile As Integer

    ' table that contains the indexes that changed their state
    ' AssignedValue, Note, NeutralValue
    Private indChanged() As Integer

#End Region

#Region "Variables"


    ''' <summary>
    ''' Nothing until assigned, so any member access before a section is set throws
    ''' NullReferenceException.
    ''' </summary>
    Private MySection As cls_Section
    'error message if the verification is not possible

#End Region

#Region "Header grid_Properties"

#End Region


    ''' <summary>
    ''' As a Const, this value is substituted at each use, so changing it affects every place that
    ''' reads ROWHEIGHT.
    ''' </summary>
    Private Const ROWHEIGHT As Integer = 21
    Private MyCatalogueAM As Mod_Declarations.strucCatalogue
    Private ILangueDeliveryAM As Integer

    Private MyCatalogueCHS As Mod_Declarations.strucCatalogue
    Private MyCatalogueSHS As Mod_Declarations.strucCatalogue
    Private MyCatalogueRHS As Mod_Declarations.strucCatalogue

    ''' <summary>
    ''' Double fields start at 0.0, so before assignment this reads as a yield strength of zero.
    ''' </summary>
    Private StockFy As Double
    Private lBuild As Boolean

    Private MyParAff As strucAffichage


#End Region

End Class
