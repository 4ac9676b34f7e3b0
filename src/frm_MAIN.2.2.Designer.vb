Partial Class frm_MAIN
    Inherits System.Windows.Forms.Form

End Class
