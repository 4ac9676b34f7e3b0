#Region "Imports"
Imports System.Windows.Forms
Imports Elnevik_Analys2D_A3C
#End Region
'''<summary>
''' Description of frm_Loads.
'''</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the controls of a load-entry dialog and the state fields that its event code
    ''' shares. The controls fall into groups: a load-case table with add and remove buttons; two
    ''' bending-axis tabs whose concentrated-load, distributed-load, end-moment and surface-load
    ''' groups come in an unsuffixed set and a _zz set; an axial force box; a self-weight check box;
    ''' a toolbar and picture box; and boxes for extreme moment and shear values with their
    ''' positions. The constructor builds every control through InitializeComponent, and Dispose
    ''' frees the components container before the base form.
    ''' </summary>
    Friend WithEvents grp_LoadCases As System.Windows.Forms.GroupBox
    Friend WithEvents tpanel_LoadCases As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_LoadCases_Name As System.Windows.Forms.Label
    Friend WithEvents lbl_LoadCases_Notation As System.Windows.Forms.Label
    Friend WithEvents lbl_LoadCases_Cases As System.Windows.Forms.Label
    Friend WithEvents lbl_LoadCases_Psi2 As System.Windows.Forms.Label
    Friend WithEvents lbl_LoadCases_Psi1 As System.Windows.Forms.Label
    Friend WithEvents lbl_LoadCases_Psi0 As System.Windows.Forms.Label
    ''' <summary>
    ''' The add and remove buttons sit beside the table panel they act on, and each load group below
    ''' repeats this panel-plus-button-pair layout.
    ''' </summary>
    Friend WithEvents btn_LoadCases_Add As System.Windows.Forms.Button
    Friend WithEvents btn_LoadCases_Remove As System.Windows.Forms.Button
    ''' <summary>
    ''' The concentrated-force table has three header labels: an index, a position x and a force F.
    ''' </summary>
    Friend WithEvents grp_ConcentratedForces As System.Windows.Forms.GroupBox
    Friend WithEvents tpanel_ConcentratedLoads As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_ConcentatedForces_F As System.Windows.Forms.Label
    Friend WithEvents lbl_ConcentatedForces_x As System.Windows.Forms.Label
    Friend WithEvents lbl_ConcentatedForces_i As System.Windows.Forms.Label
    Friend WithEvents btn_ConcentratedForces_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_ConcentatedForces_Add As System.Windows.Forms.Button
    Friend WithEvents grp_DistributedForces As System.Windows.Forms.GroupBox
    Friend WithEvents btn_DistributedForces_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_DistributedForces_Add As System.Windows.Forms.Button
    ''' <summary>
    ''' The distributed-load table has an index, two positions x1 and x2, and two intensities q1 and
    ''' q2, so one row can hold a load that varies between two points.
    ''' </summary>
    Friend WithEvents tpanel_DistributedLoads As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_DistributedForces_x1 As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_i As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_q2 As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_q1 As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_x2 As System.Windows.Forms.Label
    Friend WithEvents grp_AxialForce As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_AxialForce_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_AxialForce_Force As System.Windows.Forms.TextBox
    Friend WithEvents etq_AppuiNGauche As System.Windows.Forms.Label
    Friend WithEvents grp_EndMoments As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_EndMoments_RightUnit As System.Windows.Forms.Label
    Friend WithEvents txt_EndMoments_Right As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EndMoments_Right As System.Windows.Forms.Label
    Friend WithEvents lbl_EndMoments_LeftUnit As System.Windows.Forms.Label
    Friend WithEvents txt_EndMoments_Left As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EndMoments_Left As System.Windows.Forms.Label
    Friend WithEvents grp_SurfaceLoad As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_SurfaceLoad_WidthUnit As System.Windows.Forms.Label
    Friend WithEvents txt_SurfaceLoad_Width As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SurfaceLoad_Width As System.Windows.Forms.Label
    Friend WithEvents lbl_SurfaceLoad_LoadUnit As System.Windows.Forms.Label
    Friend WithEvents txt_SurfaceLoad_Load As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SurfaceLoad_Load As System.Windows.Forms.Label
    Friend WithEvents grp_MaxMinValues As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Mmin_Position_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Mmin_position As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Mmin_position As System.Windows.Forms.Label
    Friend WithEvents lbl_Mmax_Position_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Mmax_position As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Mmax_position As System.Windows.Forms.Label
    Friend WithEvents grp_Loads_Member As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The bending-moment and shear-force entries each have two separate ToolStripButton fields,
    ''' one named Active and one named Inactive, so code that switches what the toolbar shows must
    ''' handle both fields of a pair.
    ''' </summary>
    Friend WithEvents Toolbar_Loads As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_BendingMoment_Inactive As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ShearForce_Inactive As System.Windows.Forms.ToolStripButton
    Friend WithEvents pic_Loads As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    ''' <summary>
    ''' This one ErrorProvider is named for load cases and can flag any control on the form, so
    ''' validation messages from different groups share it.
    ''' </summary>
    Friend WithEvents err_LoadCases As System.Windows.Forms.ErrorProvider
    Friend WithEvents btn_BendingMoment_Active As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ShearForce_Active As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Vmin_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Vmin As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vmin As System.Windows.Forms.Label
    Friend WithEvents lbl_Vmax_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Vmax As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vmax As System.Windows.Forms.Label
    Friend WithEvents lbl_Vmin_Position_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Vmin_position As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vmin_position As System.Windows.Forms.Label
    Friend WithEvents lbl_Vmax_Position_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Vmax_position As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vmax_position As System.Windows.Forms.Label
    Friend WithEvents lbl_Mmin_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Mmin As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Mmin As System.Windows.Forms.Label
    Friend WithEvents lbl_Mmax_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_Mmax As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Mmax As System.Windows.Forms.Label
    ''' <summary>
    ''' These boxes receive the extreme bending moments and shear forces and where they occur along
    ''' the member; each value box has a matching unit label.
    ''' </summary>
    Friend WithEvents tpanel_InternalForces As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chk_Weight As System.Windows.Forms.CheckBox
    Friend WithEvents hlp_Loads As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Two tab pages, yy and zz, separate the bending-axis inputs; the _zz controls below repeat
    ''' the unsuffixed groups so that both axes take the same kinds of load.
    ''' </summary>
    Friend WithEvents tab_BendingAxis As System.Windows.Forms.TabControl
    Friend WithEvents tab_yy As System.Windows.Forms.TabPage
    Friend WithEvents tab_zz As System.Windows.Forms.TabPage
    Friend WithEvents grp_ConcentratedForces_zz As System.Windows.Forms.GroupBox
    Friend WithEvents btn_ConcentratedForces_zz_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_ConcentatedForces_zz_Add As System.Windows.Forms.Button
    Friend WithEvents tpanel_ConcentratedLoads_zz As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_ConcentatedForces_zz_F As System.Windows.Forms.Label
    Friend WithEvents lbl_ConcentatedForces_zz_x As System.Windows.Forms.Label
    Friend WithEvents lbl_ConcentatedForces_zz_i As System.Windows.Forms.Label
    Friend WithEvents grp_DistributedForces_zz As System.Windows.Forms.GroupBox
    Friend WithEvents btn_DistributedForces_zz_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_DistributedForces_zz_Add As System.Windows.Forms.Button
    Friend WithEvents tpanel_DistributedLoads_zz As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_DistributedForces_zz_x1 As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_zz_i As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_zz_q2 As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_zz_q1 As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_zz_x2 As System.Windows.Forms.Label
    Friend WithEvents grp_EndMoments_zz As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_EndMoments_zz_RightUnit As System.Windows.Forms.Label
    Friend WithEvents txt_EndMoments_zz_Right As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EndMoments_zz_Right As System.Windows.Forms.Label
    Friend WithEvents lbl_EndMoments_zz_LeftUnit As System.Windows.Forms.Label
    Friend WithEvents txt_EndMoments_zz_Left As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EndMoments_zz_Left As System.Windows.Forms.Label
    Friend WithEvents grp_SurfaceLoad_zz As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_SurfaceLoad_zz_WidthUnit As System.Windows.Forms.Label
    Friend WithEvents txt_SurfaceLoad_zz_Width As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SurfaceLoad_zz_Width As System.Windows.Forms.Label
    Friend WithEvents lbl_SurfaceLoad_zz_LoadUnit As System.Windows.Forms.Label
    Friend WithEvents txt_SurfaceLoad_zz_Load As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SurfaceLoad_zz_Load As System.Windows.Forms.Label
    ''' <summary>
    ''' These two labels carry a _z suffix and are declared apart from the _zz tables, so they
    ''' cannot be found by searching for the _zz name pattern.
    ''' </summary>
    Friend WithEvents lbl_ConcentatedForces_z As System.Windows.Forms.Label
    Friend WithEvents lbl_DistributedForces_z As System.Windows.Forms.Label

#Region "Fields - Structures"
    ''' <summary>
    ''' Starts as Nothing, so any code that reads the member must run only after a member has been
    ''' assigned.
    ''' </summary>
    Private MyMember As cls_Member = Nothing
    Private indLoadCaseEnCours As Integer
    ''' <summary>
    ''' These public indices start at -1, outside any valid zero-based row index, so code that reads
    ''' them must treat -1 as no current row.
    ''' </summary>
    Public indConcentratedEnCours As Integer = -1
    Public indDistributedEnCours As Integer = -1
    ''' <summary>
    ''' The previous load-case index is kept next to the current one, so a change of load case can
    ''' still reach the case being left.
    ''' </summary>
    Private indLoadCaseOld As Integer
    Private nbLoadCases As Integer
    ''' <summary>
    ''' Starts False and is changed only by code in this class.
    ''' </summary>
    Private booRemove As Boolean = False
    ''' <summary>
    ''' Both strings share one declaration and start as Nothing until assigned.
    ''' </summary>
    Private txt_PermanentLoads, txt_LiveLoads As String
#End Region

#Region "Fields - Strings"
    ''' <summary>
    ''' Starts empty; it maps one string key to one string message, so adding a key that is already
    ''' present throws instead of replacing the entry.
    ''' </summary>
    Private BlocError As New Dictionary(Of String, String)
    ''' <summary>
    ''' Message text is kept in fields instead of literals at each use, so one assignment changes it
    ''' everywhere in the class.
    ''' </summary>
    Private MessageNoForce As String = "No load has been defined in the load case"
    Private msg_Continu As String = "Do you want to continu"
    Private str_Top As String = "Top", str_Bottom As String = "Bottom"
    ''' <summary>
    ''' The P-prefixed set adds "Centre G" between "Top" and "Bottom", giving three position choices
    ''' where the first pair gives two.
    ''' </summary>
    Private str_PTop As String = "Top", str_PG As String = "Centre G", str_PBottom As String = "Bottom"
#End Region

#Region "Fields - Scalars"
    ''' <summary>
    ''' Starts True; in VB, field initializers run before the constructor body, so this value
    ''' already holds while InitializeComponent runs.
    ''' </summary>
    Private lBuild As Boolean = True
#End Region

#Region "Fields - Structures"
    Private MyParAff As strucAffichage
#End Region

    ''' <summary>
    ''' Each list is created empty with the form, so code can add to it at once without a null
    ''' check.
    ''' </summary>
    Private indLoadFound As New List(Of String)
    Private indDistributedLeft As New List(Of Integer)
    Private booDistributedLeft As Boolean
    Private WidthAttract As Double
    Private MultipleSelectionTitle As String
    Private ConcentratedLoadsText As String
    Private DistributedLoadsText As String
    Private MessageRemoveText As String
    Private LoadCaseText As String
    Private MultipleSelectionDialog As Boolean = False
    ''' <summary>
    ''' Held as Single, the type System.Drawing uses for coordinates, while the force and load
    ''' maximums below are Double.
    ''' </summary>
    Private hCotation As Single
    ''' <summary>
    ''' Fmax and qmax start at 0.0 until code in this class assigns them.
    ''' </summary>
    Private Fmax As Double
    Private qmax As Double
    ''' <summary>
    ''' The bounds 0.0 and 1.0 are mutable fields, not constants, so any method in the class could
    ''' change the range that code compares against them.
    ''' </summary>
    Private PSIMIN As Double = 0.0
    Private PSIMAX As Double = 1.0
    Private MouseEvens As Enum_MouseEvens

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because until it runs every
    ''' WithEvents field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws, so
        ' the form's window handle is still released.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True) and only
            ' if it was created, which keeps the finalizer path from touching other managed
            ' objects.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
