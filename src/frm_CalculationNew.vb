' Declares the state for a Windows form that works with steel sections. Fixed string arrays hold
' the labels for section contents, per-shape dimensions and section properties. Message strings,
' fonts and colours are set once at construction. A list of cls_Section and a string-keyed
' dictionary of cls_Section start empty. The constructor builds the designer controls, and Dispose
' releases the designer components before the base form.
Imports Elnevik_LTBN_A3C.L_TBN.ISection
Imports System.ComponentModel
Imports Elnevik_LTBN_A3C


Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "Fields"

    Private tab_Contents() As String = {"Name", "Type", "Grade", "Quality", "Reduction curve", "Geometry", "Properties"}
    Private tab_Dimensions_I() As String = {"bf", "tf", "hw", "tw", "r"}
    Private tab_Dimensions_CHS() As String = {"d", "t"}
    Private tab_Dimensions_SHS() As String = {"b", "t", "Rint", "Rext"}
    Private tab_Dimensions_RHS() As String = {"h", "b", "t", "Rint", "Rext"}

    Private tab_Properties() As String = {"fy", "m", "A", "Av,y", "Av,z", "Iy", "Iz", "Wel,y", "Wel,z", "Wpl,y", "Wpl,z", "It", "Iw"}

    Private str_Exist As String = "Sections already exist in the list"
    Private str_NonCompatible As String = "Incompatible sections"
    Private str_Remove As String = "Do you want to remove selected profiles ?"
    Private str_ERRVALEUR As String = "Enter a value"
    Private str_ERRVALNUM As String = "Enter a numerical value"
    Private str_ERRVALHLIM As String = "Value out of limits "
    Private str_PRS As String = "PRS profiles"
    Private str_Catalogue As String = "(Catalogue)"
    Private str_Dimensions As String = "(Dimensions)"
    Private str_Finished As String = "Calculation finished !"
    Private str_Tecom1 As String = "Rolled sections with steel grade lower than S355 lead in general to less economical design results"
    Private str_Tecom2 As String = "Free technical advice is at your disposal"
    Private str_ColdFormed As String = "Cold formed"
    Private str_HotFinished As String = "Hot finished"
    Private str_CHSClass4 As String = "Sections of class 4"
    Private MySelectedProfiles As New List(Of cls_Section)
    ''' <summary>
    ''' Dictionary keys must be unique, so adding an existing key throws rather than overwriting it.
    ''' </summary>
    Private MyCatalogueDimensions As New Dictionary(Of String, cls_Section)

    Private OldTypeOfProfiles As Integer = -1
    Private FontNormal As New Font("Microsoft Sans Serif", 8)
    Private FontBold As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    Private IsSatisfied As Boolean = True   'Satisfied or non Satisfied combination
    Private lFireOutOfRange As Boolean = False
    Private msg_NoCombination As String = "No loads combination has been defined. Do you want to generate Eurocode combinations ?"
    ''' <summary>
    ''' The index picks the text: 0 not verified, 1 satisfied, 2 not satisfied.
    ''' </summary>
    Dim VerifiedState() As String = {"Not verified", "Satisfied", "Not satisfied"}
    Private NBLIGNESTEELMAX As Short = 16 'Default value
    Private HEIGHSTEEL As Short = 14 ' Default value
    ''' <summary>
    ''' Field initializers run before the constructor body, so MeasureDecalLabel receives this form
    ''' before InitializeComponent has created its controls.
    ''' </summary>
    Private DecalLabel As Double = MeasureDecalLabel(Me)

    Dim ColorGrade As Color = Color.Crimson
    Dim ColorGridHI As Color = Color.Blue
    Dim ColorNotCompatible As Color = Color.LightGray
    Dim DrawProperty As EnuDrawProperty = EnuDrawProperty.Fy
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
