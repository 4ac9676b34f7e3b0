Partial Class frm_Calculation
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Rolled_Serie As System.Windows.Forms.Label
    Friend WithEvents lbl_Rolled_Number As System.Windows.Forms.Label
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents img_Profile As System.Windows.Forms.PictureBox
    Friend WithEvents grp_TypeOfProfile As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Profile As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents tip_Calculation As System.Windows.Forms.ToolTip
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents grid_Rolled_Profiles As System.Windows.Forms.DataGridView
    Friend WithEvents lst_Rolled_Serie As System.Windows.Forms.ListBox
    Friend WithEvents grid_Properties As System.Windows.Forms.DataGridView
    Friend WithEvents grid_SelectedProfiles As System.Windows.Forms.DataGridView
    Friend WithEvents grp_PRSDimensions_Geometry As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_PRSDimensions_Tw_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_PRSDimensions_Tw As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PRSDimensions_Tf_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_PRSDimensions_Tf As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PRSDimensions_Bf_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_PRSDimensions_Bf As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PRSDimensions_Hw_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_PRSDimensions_Hw As System.Windows.Forms.TextBox
    Friend WithEvents grp_PRSDimensions_SteelGrade As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_PRSDimensions_SteelGrade As System.Windows.Forms.ComboBox
    Friend WithEvents btn_PRSDimensions_Add As System.Windows.Forms.Button
    Friend WithEvents err_Calculation As System.Windows.Forms.ErrorProvider
    Friend WithEvents grp_Rolled_SteelGrade As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_SteelGrade As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_PRSDimensions_Rc_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_PRSDimensions_Rc As System.Windows.Forms.TextBox
    Friend WithEvents btn_Remove As System.Windows.Forms.Button
    Friend WithEvents grp_SelectedProfiles As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Verify As System.Windows.Forms.Button
    Friend WithEvents hlp_Calculation As System.Windows.Forms.HelpProvider
    Friend WithEvents rtxt_PRSDimensions_bf As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_PRSDimensions_r As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_PRSDimensions_Hw As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_PRSDimensions_tw As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_PRSDimensions_tf As System.Windows.Forms.RichTextBox
    Friend WithEvents chk_HiStar As System.Windows.Forms.CheckBox
    Friend WithEvents btn_RemoveAll As System.Windows.Forms.Button
    Friend WithEvents btn_CalculationSheet As System.Windows.Forms.Button
End Class
