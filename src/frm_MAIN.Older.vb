<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control field below stays Nothing until InitializeComponent runs, so any code that
    ''' reaches these fields must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects may already be gone, so the container is released only on an explicit
            ' Dispose. The container stays Nothing when no designer component needed one, hence
            ' the Nothing check.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also disposes every component that was added to it, so
                ' those components need no separate Dispose call here.
                components.Dispose()
            End If
        Finally
            ' Calling the base Dispose inside Finally means the form's own window handle and child
            ' controls are still released even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form

    Friend WithEvents AboveStatusbar_Diagram As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_Project_Section As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardToolbar_btn_Section As System.Windows.Forms.ToolStripButton

#Region "Variables and matrix"
    '**********************************************************************************************************************************
    '                                                      ********* Variables *********
    '**********************************************************************************************************************************
    Private Bloc As New Dictionary(Of String, String)
    'Variables to manage the toolbar (position and moving)
    'Variables used to get the translated language 
    'Variables used to get the translated language for error
    'Variables used to manage the toolbar (hide or show)
    'Variables used to put right text on status bar (translated)
    Dim str_Diagrams As String = "Diagrams of internal forces"
#End Region

End Class
