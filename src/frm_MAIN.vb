<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent is the only step here. The WithEvents control fields below stay Nothing
    ''' until it has run, so nothing that reads them may be placed ahead of this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form.Dispose still runs even if disposing the
        ' component container throws. That way the window handle and child controls are released
        ' in every case.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be collected, so the container is touched only on an explicit
            ' Dispose. components is Nothing when no non-visual component was ever registered, and
            ' the AndAlso short-circuit skips the call in that case.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container disposes every component that was added to it. This
                ' covers non-visual parts, which are not children of the form's Controls
                ' collection and so are not reached by control disposal.
                components.Dispose()
            End If
        Finally
            ' Control disposal in the base class also disposes the form's child controls. The
            ' menus, toolbars, split containers and status strips declared below therefore need no
            ' separate Dispose call here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StandardToolbar_btn_MemberData As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_btn_LateralRestraints As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_Restraints_Separateur As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StandardToolbar_btn_Loads As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_btn_Coefficients As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_btn_Combinaisons As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_Combinaisons_Separateur As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StandardToolbar_btn_Calculation As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_Calculation_Separateur As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StandardToolbar_btn_CalculationSheet As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Two separate ImageLists. An ImageList draws every image at its single ImageSize and hands
    ''' images out by index or key.
    ''' </summary>
    Friend WithEvents ImgList_Drapeaux_Langue As System.Windows.Forms.ImageList
    Friend WithEvents ImgList_Drapeaux_LangueNDC As System.Windows.Forms.ImageList
    Friend WithEvents StandardToolbar_Grip As System.Windows.Forms.ToolStripLabel
    Friend WithEvents mnu_Project_Coefficients As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Tools_NationalFactors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_File_Duplicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_TabMembers As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnu_TabMembers_Duplicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_TabMembers_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_TabMembers_Duplicate_Separateur As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_TabMembers_CloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboveStatusbar As System.Windows.Forms.StatusStrip
    Friend WithEvents AboveStatusbas_Grip As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboveStatusbar_Dimension As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboveStatusbar_Reference As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboveStatusbar_Supports As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboveStatusbar_Restraints As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboveStatusbar_Loads As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' cmb_LoadCases and cmb_BendingAxis are ordinary ComboBox controls, not ToolStrip items. They
    ''' must sit in a container control, because a strip can only show them through a
    ''' ToolStripControlHost.
    ''' </summary>
    Friend WithEvents cmb_LoadCases As System.Windows.Forms.ComboBox
    Friend WithEvents Split_frmMAIN_h2_h As System.Windows.Forms.SplitContainer
    Friend WithEvents TabMember_btn_Close As System.Windows.Forms.Button
    Friend WithEvents img_MAIN As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Despite its name, TabPage_Member is the TabControl itself. TabPage1 on the next line is the
    ''' field of TabPage type.
    ''' </summary>
    Friend WithEvents TabPage_Member As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The form declares three separate StatusStrip controls, AboveStatusbar, status_Time and
    ''' StatusBar, each with its own ToolStripStatusLabel items.
    ''' </summary>
    Friend WithEvents status_Time As System.Windows.Forms.StatusStrip
    Friend WithEvents status_lbl_Time As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusBar_lbl_LengthsUnit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_lbl_DimensionsUnit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_lbl_ForcesUnit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_lbl_Langue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_lbl_LogoELNEVIK As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_lbl_LogoPriroNor As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A HelpProvider attaches help to controls through extender properties, such as an F1 help
    ''' string or a HelpNamespace file per control.
    ''' </summary>
    Friend WithEvents hlp_Main As System.Windows.Forms.HelpProvider
    Friend WithEvents mnu_Tools_PRSCatalogue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboveStatusbar_M As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmb_BendingAxis As System.Windows.Forms.ComboBox
    Friend WithEvents StandardToolbar_btn_Fire As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Project_Fire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Tools_ProtectionMaterials As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Tools_UserLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar_Expert As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboveStatusbar_V As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents split_imgMain As System.Windows.Forms.SplitContainer
    Friend WithEvents txt_FortranVB As System.Windows.Forms.TextBox
    Friend WithEvents txt_TagLTB As System.Windows.Forms.TextBox
    Friend WithEvents pic_StatusLine As System.Windows.Forms.PictureBox
    Friend WithEvents StandardToolbar_btn_CompositeFully As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Project_CompositeFully As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Tools_DatabaseOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_TagAnalyse2D As System.Windows.Forms.TextBox
    Friend WithEvents StandardToolbar_btn_CompositeCHS As System.Windows.Forms.ToolStripButton
    Friend WithEvents StandardToolbar_btn_CompositeCirculaire As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Project_CompositeCirculaire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Project_CompositeCHS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardToolbar_btn_CompositePartially As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Project_CompositePartially As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip_Config As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Help_Support As System.Windows.Forms.ToolStripMenuItem

#Region "Declarations"

    'Dictionary to display the information text
    Dim Bloc As Dictionary(Of String, String) = New Dictionary(Of String, String)

    'Standard Toolbar can be moved or not ...
    Dim StandardToolbarMove As Boolean = False
    'Position of the Standard toolbar
    Dim StandardToolbarPosition As Point

    'Message: "Do you want to save..."
    Dim MsgSave As String = "Do you want to save"

    'Msg Language
    'Unit
    Dim str_LengthUnit As String = "Length Unit"
    ''' <summary>
    ''' Like every text in this region, this is a mutable instance field initialised to English
    ''' rather than a Const. It can therefore be given another text at run time without recompiling.
    ''' </summary>
    Dim str_DimensionUnit As String = "Dimension Unit"
    Dim str_ForceUnit As String = "Force Unit"

    ''' <summary>
    ''' Unlike most entries here, this is a full sentence rather than a short label, so it can be
    ''' shown as a message on its own.
    ''' </summary>
    Dim str_Internet As String = "The internet access is not available"

    'Header box 
    Dim msg_NotExist As String = "doesn't exist"

    ''' <summary>
    ''' Show and Hide form a pair of opposite labels, one for each visibility state.
    ''' </summary>
    Dim str_Show As String = "Show"
    Dim str_Hide As String = "Hide"

    ''' <summary>
    ''' Three short section titles. References and Lateral Restraints use the same words as the
    ''' AboveStatusbar_Reference and AboveStatusbar_Restraints field names.
    ''' </summary>
    Dim str_References As String = "References"
    Dim str_LateralRestraints As String = "Lateral Restraints"
    Dim str_Loads As String = "Loads"

    ''' <summary>
    ''' Singular label, while the ComboBox field cmb_LoadCases carries the plural in its name.
    ''' </summary>
    Dim str_LoadCase As String = "Load case"

    'Save: Specify the user, company and job title
    Dim str_USER As String = "USER"
    ''' <summary>
    ''' str_JOBTITLE holds PROJECT, not a job title. All four of these values are upper-case words,
    ''' unlike the sentence-case labels elsewhere in this region.
    ''' </summary>
    Dim str_COMPANY As String = "COMPANY"
    Dim str_JOBTITLE As String = "PROJECT"
    Dim str_REFERENCE As String = "REFERENCE"

    ''' <summary>
    ''' Single-word label, kept apart from the save-related upper-case names just above.
    ''' </summary>
    Dim str_File As String = "File"

    ''' <summary>
    ''' These two words match the AboveStatusbar_Dimension and AboveStatusbar_Supports field names
    ''' declared among the controls.
    ''' </summary>
    Dim str_Dimensions As String = "Dimensions"
    Dim str_Supports As String = "Supports"

    ''' <summary>
    ''' Full diagram titles, whereas the AboveStatusbar_M and AboveStatusbar_V fields carry only the
    ''' letters M and V in their names.
    ''' </summary>
    Dim str_DiagramM As String = "Moment diagram"
    Dim str_DiagramV As String = "Shear force diagram"

    ''' <summary>
    ''' Plain steel label, listed apart from the two composite column kinds that follow.
    ''' </summary>
    Dim str_Steel As String = "Steel"

    ''' <summary>
    ''' Fully and Partially differ only in the encasement word. Their wording matches the
    ''' CompositeFully and CompositePartially menu and toolbar items.
    ''' </summary>
    Dim str_Fully As String = "Fully encased composite steel-concrete column"
    Dim str_Partially As String = "Partially encased composite steel-concrete column"

    ''' <summary>
    ''' Enabled and Disabled restraint form a pair, one text for each of two states.
    ''' </summary>
    Dim str_EnabledRestraint As String = "Enabled restraint"
    Dim str_DisabledRestraint As String = "Disabled restraint"

    ''' <summary>
    ''' The three hollow-section names differ only in the shape word before Hollow Section. str_I,
    ''' str_CompositeColumn and str_CirSection are shorter labels.
    ''' </summary>
    Dim str_CHS As String = "Circular Hollow Section"
    Dim str_SHS As String = "Square Hollow Section"
    Dim str_RHS As String = "Rectangular Hollow Section"
    Dim str_I As String = "I-Profile"
    Dim str_CompositeColumn As String = "Composite column"
    Dim str_CirSection As String = "Circular section"

    ''' <summary>
    ''' Generic text for an incompatible section. The message itself does not say which requirement
    ''' the section fails.
    ''' </summary>
    Dim str_IncompatibleSection As String = "Incompatible section"


#End Region

End Class
