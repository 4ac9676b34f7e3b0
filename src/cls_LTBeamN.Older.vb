' Holds the solver's input blocks and its result block as public fields. Launch passes them all to
' a new LTBN_Solver's Exec, then keeps the returned code and RESULTATS.TEXTERROR.
Imports System.Windows.Forms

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
    Public Sub Launch()

        Dim LTB_Solver As New ELNEVIK.LTBN_Solver
        ' Callers fill the input fields before Launch; RESULTATS is read afterwards.
        CodErr = LTB_Solver.Exec(MATERIAU, BARRES, NOEUDS, SOLLICITATIONS, CHARGESEXCENTREES, RESOLUTION, RESULTATS)
        TextErr = RESULTATS.TEXTERROR
        LTB_Solver = Nothing
    End Sub

End Class
