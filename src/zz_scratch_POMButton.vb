' TEMPORARY placeholder; delete when POMButton.vb is written.
Public Class POMButton
    Inherits System.Windows.Forms.Control
End Class
