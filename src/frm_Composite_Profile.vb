Imports A3C.Mod_Declarations

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Composite_Profile
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#Region "Translations"
    ''' <summary>
    ''' Headers and property symbols in their displayed spelling. The subscripts such as "y" in
    ''' "Av,y" and "z" in "Wpl,z" name the section axes, so they should be left as they are, not
    ''' translated.
    ''' </summary>
    Private tab_Contents() As String = {"Name", "Type", "Grade", "Quality", "Reduction curve", _
                                        "Geometry", "bf", "tf", "hw", "tw", "r", _
                                        "Properties", "fy", "m", "A", "Av,y", "Av,z", "Iy", "Iz", "Wel,y", "Wel,z", "Wpl,y", "Wpl,z", "It", "Iw"}

    ''' <summary>
    ''' These are fields rather than constants, so each message can be reassigned at run time.
    ''' </summary>
    Private str_Exist As String = "Sections already exist in the list"
    Private str_Remove As String = "Do you want to remove selected profiles ?"
    Private str_ERRVALEUR As String = "Enter a value"
    Private str_ERRVALNUM As String = "Enter a numerical value"
    ''' <summary>
    ''' The trailing space is part of the text, so anything appended to this message follows after
    ''' one space.
    ''' </summary>
    Private str_ERRVALHLIM As String = "Value out of limits "
    Private str_PRS As String = "PRS profiles"
    Private str_Catalogue As String = "(Catalogue)"
    Private str_Dimensions As String = "(Dimensions)"
    Private str_NotCompatible As String = "Section not compatible"
    Private str_Default As String = "Default profile will be used"
    ''' <summary>
    ''' Paired with str_Tecom2, this is advice about steel grade rather than an error; the S355
    ''' threshold it mentions is FYGarledor.
    ''' </summary>
    Private str_Tecom1 As String = "Rolled sections with steel grade lower than S355 lead in general to less economical design results"
    Private str_Tecom2 As String = "Free technical advice is at your disposal"

#End Region

    ' catalogue contenant la totalité des profils du PRS
    Dim MyCataloguePRSDimensions As Dictionary(Of String, cls_Section) = New Dictionary(Of String, cls_Section)

    ' font pour les entêtes Aciers et Sections
    Private FontBold As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

    ' classe caractérisant la section composite
    Dim MyCompositeSection As New cls_CompositeSection

    ' constantes pour la grille des Aciers
    Const ROWHEIGHT As Integer = 21

    ' module Garledor      
    Dim MyNewCatalogue As Mod_Declarations.strucCatalogue
    Dim ILangueDelivery As Integer
    Private NBLIGNESTEELMAX As Int16 = 16
    Private HEIGHSTEEL As Int16 = 14

    Dim StockFy As Double

    ' date d'ouverture de la fenetre OK
    Private lBuild As Boolean

#End Region

#Region "Constantes"

    ''' <summary>
    ''' Yield strength of grade S235, in the same units as the other fy values of this dialog.
    ''' </summary>
    Private Const FYCTICM As Double = 235

    ''' <summary>
    ''' Yield strength of grade S355, the threshold named in str_Tecom1 for rolled sections.
    ''' </summary>
    Private Const FYGarledor As Double = 355

    Dim MyParAff As strucAffichage

    ' utilisé pour trouver la longueur la flèche
    Private DecalLabel As Double = MeasureDecalLabel(Me)

    ' couleur pour les grades
    Private ColorGrade As Color = Color.Crimson
    ' couleur pour lignes grilles HI
    Private ColorGridHI As Color = Color.Blue
    ' couleur pour ligne du profil non compatible avec le type et le grade
    Private ColorNotCompatible As Color = Color.LightGray

    Private DrawProperty As EnuDrawProperty = EnuDrawProperty.Fy

#End Region

    ''' <summary>
    ''' Field initializers, including the text measurement for DecalLabel, run before
    ''' InitializeComponent, so no initializer may read a designer control, which is still Nothing
    ''' at that point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. components stays Nothing when the designer created no
            ' component needing a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form releases its handle even when disposing a component
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lst_Rolled_Profiles As System.Windows.Forms.ListBox
    Friend WithEvents col_Steel_Grade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Steel_Quality As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Steel_Curve As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tip_Calculation As System.Windows.Forms.ToolTip
    Friend WithEvents img_Expert As System.Windows.Forms.PictureBox
    Friend WithEvents chk_FyImposed As System.Windows.Forms.CheckBox
    Friend WithEvents rtxt_fy As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_fy_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_fy As System.Windows.Forms.TextBox
    Friend WithEvents lbl_tecom2 As System.Windows.Forms.Label
    Friend WithEvents lnk_tecom As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_tecom1 As System.Windows.Forms.Label
    Friend WithEvents lbl_VersionSteels As System.Windows.Forms.Label
    Friend WithEvents lbl_VersionProfiles As System.Windows.Forms.Label
    Friend WithEvents col_Steel_Standard As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
