Partial Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_CHSDimensions_t As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CHSDimensions_Dext_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_CHSDimensions_Dext As System.Windows.Forms.TextBox
    Friend WithEvents btn_CHSDimensions_Add As System.Windows.Forms.Button
    Friend WithEvents grp_SHSDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_SHSDimensions_Profile As System.Windows.Forms.Label
    Friend WithEvents lst_SHSDimensions_Profiles As System.Windows.Forms.ListBox
    Friend WithEvents btn_SHSDimensions_Remove As System.Windows.Forms.Button
    Friend WithEvents grp_SHSDimensions_Geometry As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_SHSDimensions_Rint As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_SHSDimensions_Rext As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_SHSDimensions_t As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_SHSDimensions_b As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_SHSDimensions_Rext_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_Rint As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SHSDimensions_Rint_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_Rext As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SHSDimensions_t_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_t As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SHSDimensions_b_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_SHSDimensions_b As System.Windows.Forms.TextBox
    Friend WithEvents btn_SHSDimensions_Add As System.Windows.Forms.Button
    Friend WithEvents grp_RHSDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_RHSDimensions_Profile As System.Windows.Forms.Label
    Friend WithEvents lst_RHSDimensions_Profiles As System.Windows.Forms.ListBox
    Friend WithEvents btn_RHSDimensions_Remove As System.Windows.Forms.Button
    Friend WithEvents grp_RHSDimensions_Geometry As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_RHSDimensions_Rint As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_RHSDimensions_Rext As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_RHSDimensions_h As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_RHSDimensions_b As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_RHSDimensions_Rext_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_Rint As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RHSDimensions_Rint_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_Rext As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RHSDimensions_h_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_h As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RHSDimensions_b_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RHSDimensions_b As System.Windows.Forms.TextBox
End Class
