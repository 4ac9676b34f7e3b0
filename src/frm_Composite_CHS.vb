' Declares the designer half of a Windows Forms form: its controls, lists of dimension and
' property names, user-facing message strings, fonts, catalogue holders, layout sizes, colours,
' the constructor and Dispose. Controls declared WithEvents let any method of the class attach to
' their events with a Handles clause. Instance field initializers run when the form is
' constructed, before the body of New calls InitializeComponent, so an initializer that receives
' Me sees the form before its controls are created. Dispose releases the components container and
' then always hands over to the base Form.
Imports Quavovik_Europe_LTBN_A3C.cls_LTBN
Imports Quavovik_Europe_LTBN_A3C.Calculation
Imports Quavovik_CM_A3C.CM_Enumeration
Imports Quavovik_CM_A3C.CM_Function
Imports Quavovik_CM_A3C.cls_Section
Imports Quavovik_CM_A3C.CM_Declaration
Imports QUAVOVIK_Buckling_A3C.Buckling
Imports QUAVOVIK_Buckling_A3C.Buckling.cls_Sections
Imports QUAVOVIK_Buckling_A3C.Buckling.cls_individual_Member
Imports QUAVOVIK_Buckling_A3C.Buckling.CS_BUS
Imports Quavovik_Europe_SteelCode_A3C.cls_Steel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_tecom1 As System.Windows.Forms.Label
    Friend WithEvents lnk_tecom As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_tecom2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The inputs for b, t and Rext pair a RichTextBox with a TextBox and a unit label, while Rint
    ''' has only a TextBox and a unit label.
    ''' </summary>
    Friend WithEvents rtxt_SHSDimensions_Rext As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_SHSDimensions_t As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_SHSDimensions_b As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_SHSDimensions_Rext_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_Rint As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SHSDimensions_Rint_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_Rext As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SHSDimensions_t_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_t As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SHSDimensions_b_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_b As System.Windows.Forms.TextBox
    Friend WithEvents btn_SHSDimensions_Add As System.Windows.Forms.Button
    Friend WithEvents grp_RHSDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_RHSDimensions_Profile As System.Windows.Forms.Label
    Friend WithEvents lst_RHSDimensions_Profiles As System.Windows.Forms.ListBox
    Friend WithEvents btn_RHSDimensions_Remove As System.Windows.Forms.Button
    Friend WithEvents grp_RHSDimensions_Geometry As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Unlike the first group, every dimension here (Rint, Rext, h, b, t) has its own RichTextBox,
    ''' TextBox and unit label.
    ''' </summary>
    Friend WithEvents rtxt_RHSDimensions_Rint As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_RHSDimensions_Rext As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_RHSDimensions_h As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_RHSDimensions_b As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_RHSDimensions_Rext_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_Rint As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RHSDimensions_Rint_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_Rext As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RHSDimensions_h_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_h As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RHSDimensions_b_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_b As System.Windows.Forms.TextBox
    Friend WithEvents btn_RHSDimensions_Add As System.Windows.Forms.Button
    Friend WithEvents rtxt_RHSDimensions_t As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_RHSDimensions_t_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_t As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CHS_Class4 As System.Windows.Forms.Label
    Friend WithEvents lbl_CHSDimensions_Class4 As System.Windows.Forms.Label
    Friend WithEvents lbl_RHS_HotRolled As Label
    Friend WithEvents lbl_SHS_HotRolled As Label
    Friend WithEvents lbl_CHS_HotRolled As Label

#Region "Declarations"
    ''' <summary>
    ''' These arrays are instance fields with initializers, so each form gets its own copies and can
    ''' change them without affecting other instances.
    ''' </summary>
    Private tab_Contents() As String = New String() {"Name", "Type", "Grade", "Quality", "Reduction curve", _
                         "Geometry", "Properties"}
    ''' <summary>
    ''' The name lists differ in length (5, 2, 4 and 5 entries), so code that loops over them must
    ''' use each array's own bound rather than a shared count.
    ''' </summary>
    Private tab_Dimensions_I() As String = New String() {"bf", "tf", "hw", "tw", "r"}
    Private tab_Dimensions_CHS() As String = New String() {"d", "t"}
    Private tab_Dimensions_SHS() As String = New String() {"b", "t", "Rint", "Rext"}
    Private tab_Dimensions_RHS() As String = New String() {"h", "b", "t", "Rint", "Rext"}

    ''' <summary>
    ''' This array holds thirteen names in a fixed order, so any code that indexes it by position
    ''' depends on that order.
    ''' </summary>
    Private tab_Properties() As String = New String() {"fy", "m", "A", "Av,y", "Av,z", "Iy", "Iz", _
                        "Wel,y", "Wel,z", "Wpl,y", "Wpl,z", "It", "Iw"}
    ''' <summary>
    ''' The messages are ordinary fields rather than constants, so their text can be replaced at run
    ''' time before it is shown.
    ''' </summary>
    Private str_Exist As String = "Sections already exist in the list"
    Private str_NonCompatible As String = "Incompatible sections"
    Private str_Default As String = "Default profile will be used"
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
    ' Collection of sections
    Private MyCatalogueDimensions As New Dictionary(Of String, cls_Section)
    ' Type of profiles - Old value
    Private OldTypeOfProfiles As Integer = -1

#End Region

#Region "Declarations_General"

    ' FONTS 
    Private FontNormal As New System.Drawing.Font("Microsoft Sans Serif", 8)

    ''' <summary>
    ''' Uses the same face and size as FontNormal and differs only in style, so switching between
    ''' the two changes the weight without changing the text size.
    ''' </summary>
    Private FontBold As New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

    ''' <summary>
    ''' Holds Nothing until it is assigned, so code must assign it before reading its members.
    ''' </summary>
    Private MySection As cls_Section

    ' Profile hot rolled
    Private MyCatalogueAM As strucCatalogue
    Private ILangueDeliveryAM As Integer

    ' Profile cold formed
    Private MyCatalogueCHS As strucCatalogue
    Private MyCatalogueSHS As strucCatalogue
    Private MyCatalogueRHS As strucCatalogue
#End Region

#Region "Declarations_2011"

    ''' <summary>
    ''' Only ROWHEIGHT is a compile-time constant; NBLIGNESTEELMAX and HEIGHSTEEL are Int16 fields
    ''' that start at 16 and 14 but can be reassigned.
    ''' </summary>
    Private Const ROWHEIGHT As Integer = 21
    Private NBLIGNESTEELMAX As Int16 = 16
    Private HEIGHSTEEL As Int16 = 14
    ''' <summary>
    ''' Holds 0.0 until a value is stored in it.
    ''' </summary>
    Private StockFy As Double

#End Region

#Region "Declarations_Afficher"

    ''' <summary>
    ''' Starts as False because it has no initializer.
    ''' </summary>
    Private lBuild As Boolean
    Private MyParAff As strucAffichage
    ''' <summary>
    ''' Evaluated during construction, before InitializeComponent runs in New, so MeasureDecalLabel
    ''' is given the form before any of its controls exist.
    ''' </summary>
    Private DecalLabel As Double = MeasureDecalLabel(Me)
    ' color
    Private ColorGrade As Color = Drawing.Color.Crimson
    Private ColorGridHI As Color = Drawing.Color.Blue
    Private ColorNotCompatible As Color = Drawing.Color.LightGray
#End Region

#Region "Declarations_Properties"

    ''' <summary>
    ''' Starts at Fy until it is changed.
    ''' </summary>
    Private DrawProperty As EnuDrawProperty = EnuDrawProperty.Fy

#End Region

    ''' <summary>
    ''' InitializeComponent runs after all the field initializers above have run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left alone; AndAlso also skips the Nothing check in that case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
