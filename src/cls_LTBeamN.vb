Imports ELNEVIK.LTBN_Solver

''' <summary>
''' Collects the beam's input objects in public fields, each created with the instance, for callers
''' to fill before calling Launch. Launch passes them to a new solver, members before nodes, then
''' stores its return code in CodErr and RESULTATS.TEXTERROR in TextErr.
''' </summary>
Public Class cls_LTBeamN

    Public MATERIAU As New ELNEVIK.LTBN_Solver.LTB_MATERIAU
    Public NOEUDS As New ELNEVIK.LTBN_Solver.LTB_NOEUDS
    Public BARRES As New ELNEVIK.LTBN_Solver.LTB_BARRES
    Public SOLLICITATIONS As New ELNEVIK.LTBN_Solver.LTB_SOLLICITATIONS
    Public CHARGESEXCENTREES As New ELNEVIK.LTBN_Solver.LTB_CHARGESEXCENTREES
    Public RESOLUTION As New ELNEVIK.LTBN_Solver.LTB_RESOLUTION
    Public RESULTATS As New ELNEVIK.LTBN_Solver.LTB_RESULTATS

    Public CodErr As Integer
    Public TextErr As String

    Sub Launch()
        Dim LTBN As New ELNEVIK.LTBN_Solver
        CodErr = LTBN.Exec(MATERIAU, BARRES, NOEUDS, SOLLICITATIONS, CHARGESEXCENTREES, RESOLUTION, RESULTATS)
        TextErr = RESULTATS.TEXTERROR

        LTBN = Nothing

    End Sub

End Class
