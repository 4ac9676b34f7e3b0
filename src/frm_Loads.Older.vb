Imports A3C.clLanguage

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Form release its own resources even if disposing the designer
        ' components throws.
        Try
            ' The disposing flag is False when this runs from the finalizer, where other managed
            ' objects may already be gone, so the components container is only released on an
            ' explicit Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form

#Region "Déclaration des variables"
    ' Page de chargements
#End Region
#Region "Variables globale"
    Private str_Top As String = "Top"
    Private str_Bottom As String = "Bottom"
    ''' <summary>
    ''' The bounds 0 and 1 are per-instance fields rather than constants, so code can change them on
    ''' one form without affecting another.
    ''' </summary>
    Private PSIMIN As Double = 0
    Private PSIMAX As Double = 1
#End Region
#Region "Gestion des formulaires"
    ''' <summary>
    ''' Field initializers have already run when InitializeComponent is called, so the defaults
    ''' above are in place while the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region
End Class
