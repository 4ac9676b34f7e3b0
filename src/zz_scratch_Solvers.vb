' TEMPORARY placeholder so the rest of the build can be checked; delete when stubs/ is referenced.
Namespace Global.DllNET_Analys2D
Public Class Analys2D
 Public Structure MATERIAU
 End Structure
 Public Structure STR_NOEUDS
 End Structure
 Public Structure STR_BARRES
 End Structure
 Public Structure CHRG_NOEUDS
 End Structure
 Public Structure CHRG_BARRES
 End Structure
 Public Structure RES_NOEUDS
 End Structure
 Public Structure RES_BARRES
 End Structure
 Public Structure TYPE_ANALYSE
 End Structure
End Class
End Namespace
Namespace Global.ELNEVIK
Public Class LTBN_Solver
 Public Class LTB_MATERIAU
 End Class
 Public Class LTB_NOEUDS
 End Class
 Public Class LTB_BARRES
 End Class
 Public Class LTB_SOLLICITATIONS
 End Class
 Public Class LTB_CHARGESEXCENTREES
 End Class
 Public Class LTB_RESOLUTION
 End Class
 Public Class LTB_RESULTATS
 End Class
End Class
End Namespace
