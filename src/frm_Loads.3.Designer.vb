Partial Class frm_Loads
    Inherits System.Windows.Forms.Form

End Class
