Partial Class frm_Section
    Inherits System.Windows.Forms.Form

    Friend WithEvents grid_LayersPosition As System.Windows.Forms.DataGridView
    Friend WithEvents grp_SectionDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_hc_mm As System.Windows.Forms.Label
    Friend WithEvents txt_hc As System.Windows.Forms.TextBox
    Friend WithEvents rtxt_bc As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_hc As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_bc_mm As System.Windows.Forms.Label
    Friend WithEvents txt_bc As System.Windows.Forms.TextBox
    Friend WithEvents grp_ConcreteCover As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_csz As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_csy As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_csz_mm As System.Windows.Forms.Label
    Friend WithEvents txt_csz As System.Windows.Forms.TextBox
    Friend WithEvents lbl_csy_mm As System.Windows.Forms.Label
    Friend WithEvents txt_csy As System.Windows.Forms.TextBox
    Friend WithEvents grp_1stLayer As System.Windows.Forms.GroupBox
    Friend WithEvents grid_BarsPosition As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_nbBars As System.Windows.Forms.Label
    Friend WithEvents lbl_nbLayers As System.Windows.Forms.Label
    Friend WithEvents grp_SectionDrawing As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_NotAvailableSection As System.Windows.Forms.Label
    Friend WithEvents lbl_NotAvailableDrawing As System.Windows.Forms.Label
    Friend WithEvents btn_UniformiseBars As System.Windows.Forms.Button
    Friend WithEvents btn_UniformiseLayers As System.Windows.Forms.Button
    Friend WithEvents cmb_ExposureClass As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ExposureClass As System.Windows.Forms.Label
    Friend WithEvents cmb_StructuralClass As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_StructuralClass As System.Windows.Forms.Label
    Friend WithEvents nud_nbBars As System.Windows.Forms.NumericUpDown
    Friend WithEvents nud_nbLayers As System.Windows.Forms.NumericUpDown
    Friend WithEvents rtxt_cnom As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_cnom_mm As System.Windows.Forms.Label
    Friend WithEvents txt_cnom As System.Windows.Forms.TextBox
    Friend WithEvents rtxt_caz As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_cay As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_caz_mm As System.Windows.Forms.Label
    Friend WithEvents txt_caz As System.Windows.Forms.TextBox
    Friend WithEvents lbl_cay_mm As System.Windows.Forms.Label
    Friend WithEvents txt_cay As System.Windows.Forms.TextBox
    Friend WithEvents cmb_BarsSteelGrade As System.Windows.Forms.ComboBox
    Friend WithEvents grp_Concrete As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_ConcreteClass As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_RelativeHumidity As System.Windows.Forms.Label
    Friend WithEvents lbl_AgeLoading As System.Windows.Forms.Label
    Friend WithEvents lbl_AgeLoading_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_AgeLoading As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RelativeHumidity_Unit As System.Windows.Forms.Label
    Friend WithEvents txt_RH As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ConcreteClass As System.Windows.Forms.Label
    Friend WithEvents lbl_SteelGrade As System.Windows.Forms.Label
    Friend WithEvents rtxt_TransverseBars As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_LongitudinalBars As System.Windows.Forms.RichTextBox
    Friend WithEvents col_List As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_HiStar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_1st_Layer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_1st_Notation As System.Windows.Forms.DataGridViewTextBoxColumn


End Class
