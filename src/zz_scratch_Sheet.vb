' TEMPORARY placeholder; delete when cls_CalculationSheet.vb is written.
Public Class cls_CalculationSheet
End Class
