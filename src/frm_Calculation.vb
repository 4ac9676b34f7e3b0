' Partial Windows Forms class for a section calculation window, holding its controls, its English
' message strings and the working state for the profiles being checked. The constructor builds the
' controls through InitializeComponent. Field initializers run before that call, so no initializer
' can rely on the controls existing. Dispose releases the designer container and then the base
' form.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Strings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Calculation
    Inherits Form

#Region "Variables"
    Dim components As IContainer
    Friend WithEvents grp_PRSDimensions As GroupBox
    Friend WithEvents grp_Rolled As GroupBox
    Friend WithEvents btn_PRSDimensions_Remove As Button
    Friend WithEvents lst_PRSDimensions_Profiles As ListBox
    Friend WithEvents lst_TypeOfProfile As ListBox
    Friend WithEvents grp_PRSCatalogue As GroupBox
    Friend WithEvents grp_PRSCatalogue_SteelGrade As GroupBox
    Friend WithEvents cmb_PRSCatalogue_SteelGrade As ComboBox
    Friend WithEvents lst_PRSCatalogue_Serie As ListBox
    Friend WithEvents lbl_PRSCatalogue_Serie As Label
    Friend WithEvents lbl_PRSCatalogue_Profile As Label
    Friend WithEvents lbl_PRSDimensions_Profile As Label
    Friend WithEvents lst_PRSCatalogue_Profile As ListBox
    Friend WithEvents col_Name As DataGridViewTextBoxColumn
    Friend WithEvents col_Grade As DataGridViewTextBoxColumn
    Friend WithEvents col_Mass As DataGridViewTextBoxColumn
    Friend WithEvents col_VerifiedState As DataGridViewTextBoxColumn
    Friend WithEvents Index As DataGridViewTextBoxColumn
    Friend WithEvents col_Property As DataGridViewTextBoxColumn
    Friend WithEvents col_Value As DataGridViewTextBoxColumn
    Friend WithEvents col_List As DataGridViewTextBoxColumn
    Friend WithEvents col_HiStar As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Twenty-two labels at indexes 0 to 21; code that pairs them with rows or values must keep
    ''' this same order.
    ''' </summary>
    Dim tab_Contents As String() = New String() {"Name", "Type", "Grade", "Geometry", "bf", "tf", "hw", "tw", "r", "Properties", _
                                                 "m", "A", "Av,y", "Av,z", "Iy", "Iz", "Wel,y", "Wel,z", "Wpl,y", "Wpl,z", _
                                                 "It", "Iw"}
    Dim str_Exist As String = "Sections already exist in the list"
    Dim str_Remove As String = "Do you want to remove selected profiles ?"
    Dim str_ERRVALEUR As String = "Enter a value"
    Dim str_ERRVALNUM As String = "Enter a numerical value"
    Dim str_ERRVALHLIM As String = "Value out of limits "
    Dim str_PRS As String = "PRS profiles"
    Dim str_Catalogue As String = "(Catalogue)"
    Dim str_Dimensions As String = "(Dimensions)"
    ''' <summary>
    ''' Starts empty and is never Nothing, so it can be added to without a prior check.
    ''' </summary>
    Dim MySelectedProfiles As New List(Of cls_Section)
    ''' <summary>
    ''' Dictionary.Add throws on a duplicate key, so any key must be checked before it is inserted.
    ''' </summary>
    Dim MyCataloguePRSDimensions As New Dictionary(Of String, cls_Section)
    ''' <summary>
    ''' Starts at -1, the index a ListBox reports when nothing is selected, so the first real index
    ''' always differs from it.
    ''' </summary>
    Dim OldTypeOfProfiles As Integer = -1

    'Font
    Dim FontNormal As Font = New Font("Microsoft Sans Serif", 8)
    Dim FontBold As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

    ''' <summary>
    ''' These arrays are Nothing until they are sized with ReDim or assigned, so indexing them
    ''' earlier throws.
    ''' </summary>
    Dim GammaN() As Double
    Dim GammaV() As Double
    Dim GammaM() As Double
    Dim GammaMN() As Double
    Dim GammaMV() As Double
    Dim GammaMNV() As Double
    Dim GammaVb() As Double
    Dim GammaMNVb() As Double

    Dim Gammaby() As Double
    Dim Gammabz() As Double

    'Ajout
    Dim GammaLT() As Double
    Dim GammabMN1() As Double
    Dim GammabMN2() As Double
    ''' <summary>
    ''' Starts True and stays so until code sets it False.
    ''' </summary>
    Dim IsSatisfied As Boolean = True

    Dim MyindNDCProfile As Integer
    Dim indChanged() As Integer

    'Current section properties
    Dim MySection As New cls_Section
    Dim msg_NoCombination As String = "No loads combination has been defined. Do you want to generate Eurocode combinations ?"
    ''' <summary>
    ''' Indexes 0, 1 and 2 map to not verified, satisfied and not satisfied.
    ''' </summary>
    Dim VerifiedState() As String = New String() {"Not verified", "Satisfied", "Not satisfied"}
    Const ROWHEIGHT As Integer = 21
    Dim MyParAff As strucAffichage
    ''' <summary>
    ''' This runs during construction before InitializeComponent, so MeasureDecalLabel receives a
    ''' form whose designer controls are not yet created.
    ''' </summary>
    Dim DecalLabel As Double = MeasureDecalLabel(Me)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
