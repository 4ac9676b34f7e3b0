' Declares part of a Windows form: its disposal, its grid column fields, a fixed list of section
' labels and its state fields. Disposal frees the designer's component container before the base
' form, and the constructor builds the controls through InitializeComponent.
Imports A3C.cls_CompositeSection
Imports A3C.cls_Section

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Section
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit Dispose, and only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is disposed even if freeing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents col_1st_Position As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Layer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Notation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Position As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The bound 21 gives 22 slots, index 0 to 21, one per listed label; "Geometry" sits at index 3
    ''' and "Properties" at index 9.
    ''' </summary>
    Dim tab_Contents() As String = New String(21) {"Name", "Type", "Grade", _
    "Geometry", "bf", "tf", "hw", "tw", "r", _
    "Properties", "m", "A", "Av,y", "Av,z", "Iy", "Iz", "Wel,y", "Wel,z", "Wpl,y", "Wpl,z", "It", "Iw"}

    Dim MyCompositeSection As New cls_CompositeSection
    Dim MyCataloguePRSDimensions As New Dictionary(Of String, cls_Section)
    Dim Mots() As String
    Const NBLINEMAX As Int16 = 4
    Dim ind_LayerEdit As Integer
    Dim ind_BarEdit As Integer

    Const str_phi As String = "ϕ"

    Dim lBuild As Boolean = True
    Dim lSelectedSection As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
