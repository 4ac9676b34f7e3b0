Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Composite_SectionCirculaire
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Composite_SectionCirculaire))
        Me.pic_Section = New System.Windows.Forms.PictureBox()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.tip_Section = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.err_Section = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Section = New System.Windows.Forms.HelpProvider()
        Me.grp_BarsDiameter = New System.Windows.Forms.GroupBox()
        Me.rtxt_LongitudinalBars = New System.Windows.Forms.RichTextBox()
        Me.rtxt_TransverseBars = New System.Windows.Forms.RichTextBox()
        Me.cmb_TransDiameter = New System.Windows.Forms.ComboBox()
        Me.lbl_LongDiameter_mm = New System.Windows.Forms.Label()
        Me.lbl_TransDiameter_mm = New System.Windows.Forms.Label()
        Me.cmb_LongDiameter = New System.Windows.Forms.ComboBox()
        Me.chk_BarsOnAxis = New System.Windows.Forms.CheckBox()
        Me.nud_nbBars = New System.Windows.Forms.NumericUpDown()
        Me.lbl_nbBars = New System.Windows.Forms.Label()
        Me.lbl_SteelGrade = New System.Windows.Forms.Label()
        Me.cmb_BarsSteelGrade = New System.Windows.Forms.ComboBox()
        Me.grp_Dext = New System.Windows.Forms.GroupBox()
        Me.txt_Dext = New System.Windows.Forms.TextBox()
        Me.rtxt_Dext = New System.Windows.Forms.RichTextBox()
        Me.lbl_Dext_mm = New System.Windows.Forms.Label()
        Me.grp_ConcreteCover = New System.Windows.Forms.GroupBox()
        Me.rtxt_cnom = New System.Windows.Forms.RichTextBox()
        Me.lbl_cnom_mm = New System.Windows.Forms.Label()
        Me.cmb_ExposureClass = New System.Windows.Forms.ComboBox()
        Me.txt_cnom = New System.Windows.Forms.TextBox()
        Me.lbl_ExposureClass = New System.Windows.Forms.Label()
        Me.rtxt_csc = New System.Windows.Forms.RichTextBox()
        Me.cmb_StructuralClass = New System.Windows.Forms.ComboBox()
        Me.lbl_StructuralClass = New System.Windows.Forms.Label()
        Me.lbl_csc_mm = New System.Windows.Forms.Label()
        Me.txt_csc = New System.Windows.Forms.TextBox()
        Me.grp_SectionDrawing = New System.Windows.Forms.GroupBox()
        Me.lbl_NotAvailableDrawing = New System.Windows.Forms.Label()
        Me.pic_Profile = New System.Windows.Forms.PictureBox()
        Me.grp_Concrete = New System.Windows.Forms.GroupBox()
        Me.lbl_RelativeHumidity = New System.Windows.Forms.Label()
        Me.lbl_AgeLoading = New System.Windows.Forms.Label()
        Me.lbl_AgeLoading_Unit = New System.Windows.Forms.Label()
        Me.txt_AgeLoading = New System.Windows.Forms.TextBox()
        Me.lbl_RelativeHumidity_Unit = New System.Windows.Forms.Label()
        Me.txt_RH = New System.Windows.Forms.TextBox()
        Me.lbl_ConcreteClass = New System.Windows.Forms.Label()
        Me.cmb_ConcreteClass = New System.Windows.Forms.ComboBox()
        Me.grp_Profile = New System.Windows.Forms.GroupBox()
        Me.btn_Profile = New System.Windows.Forms.Button()
        Me.grp_SteelBars = New System.Windows.Forms.GroupBox()
        Me.grp_Parameters = New System.Windows.Forms.GroupBox()
        Me.rtxt_AsAc = New System.Windows.Forms.RichTextBox()
        Me.txt_AsAc = New System.Windows.Forms.TextBox()
        Me.txt_delta = New System.Windows.Forms.TextBox()
        Me.lbl_AsAc = New System.Windows.Forms.Label()
        Me.lbl_delta = New System.Windows.Forms.Label()
        Me.lbl_delta_Symbol = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_Section, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_BarsDiameter.SuspendLayout()
        CType(Me.nud_nbBars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Dext.SuspendLayout()
        Me.grp_ConcreteCover.SuspendLayout()
        Me.grp_SectionDrawing.SuspendLayout()
        CType(Me.pic_Profile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Concrete.SuspendLayout()
        Me.grp_Profile.SuspendLayout()
        Me.grp_SteelBars.SuspendLayout()
        Me.grp_Parameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'pic_Section
        '
        Me.pic_Section.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Section.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Section.Location = New System.Drawing.Point(17, 17)
        Me.pic_Section.Name = "pic_Section"
        Me.pic_Section.Size = New System.Drawing.Size(336, 315)
        Me.pic_Section.TabIndex = 14
        Me.pic_Section.TabStop = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(646, 657)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 87
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(565, 657)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_Section
        '
        Me.err_Section.ContainerControl = Me
        '
        'grp_BarsDiameter
        '
        Me.grp_BarsDiameter.Controls.Add(Me.rtxt_LongitudinalBars)
        Me.grp_BarsDiameter.Controls.Add(Me.rtxt_TransverseBars)
        Me.grp_BarsDiameter.Controls.Add(Me.cmb_TransDiameter)
        Me.grp_BarsDiameter.Controls.Add(Me.lbl_LongDiameter_mm)
        Me.grp_BarsDiameter.Controls.Add(Me.lbl_TransDiameter_mm)
        Me.grp_BarsDiameter.Controls.Add(Me.cmb_LongDiameter)
        Me.grp_BarsDiameter.Location = New System.Drawing.Point(353, 12)
        Me.grp_BarsDiameter.Name = "grp_BarsDiameter"
        Me.grp_BarsDiameter.Size = New System.Drawing.Size(366, 74)
        Me.grp_BarsDiameter.TabIndex = 64
        Me.grp_BarsDiameter.TabStop = False
        Me.grp_BarsDiameter.Text = "Diameter of reinforcing bars"
        '
        'rtxt_LongitudinalBars
        '
        Me.rtxt_LongitudinalBars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_LongitudinalBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_LongitudinalBars.Location = New System.Drawing.Point(20, 47)
        Me.rtxt_LongitudinalBars.Multiline = False
        Me.rtxt_LongitudinalBars.Name = "rtxt_LongitudinalBars"
        Me.rtxt_LongitudinalBars.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_LongitudinalBars.Size = New System.Drawing.Size(147, 15)
        Me.rtxt_LongitudinalBars.TabIndex = 78
        Me.rtxt_LongitudinalBars.Text = "Longitudinal bars"
        '
        'rtxt_TransverseBars
        '
        Me.rtxt_TransverseBars.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_TransverseBars.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_TransverseBars.Location = New System.Drawing.Point(20, 21)
        Me.rtxt_TransverseBars.Multiline = False
        Me.rtxt_TransverseBars.Name = "rtxt_TransverseBars"
        Me.rtxt_TransverseBars.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_TransverseBars.Size = New System.Drawing.Size(147, 15)
        Me.rtxt_TransverseBars.TabIndex = 77
        Me.rtxt_TransverseBars.Text = "Transverse bars"
        '
        'cmb_TransDiameter
        '
        Me.cmb_TransDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransDiameter.FormattingEnabled = True
        Me.cmb_TransDiameter.Location = New System.Drawing.Point(199, 18)
        Me.cmb_TransDiameter.Name = "cmb_TransDiameter"
        Me.cmb_TransDiameter.Size = New System.Drawing.Size(64, 21)
        Me.cmb_TransDiameter.TabIndex = 66
        '
        'lbl_LongDiameter_mm
        '
        Me.lbl_LongDiameter_mm.AutoSize = True
        Me.lbl_LongDiameter_mm.Location = New System.Drawing.Point(269, 47)
        Me.lbl_LongDiameter_mm.Name = "lbl_LongDiameter_mm"
        Me.lbl_LongDiameter_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_LongDiameter_mm.TabIndex = 70
        Me.lbl_LongDiameter_mm.Text = "mm"
        '
        'lbl_TransDiameter_mm
        '
        Me.lbl_TransDiameter_mm.AutoSize = True
        Me.lbl_TransDiameter_mm.Location = New System.Drawing.Point(269, 20)
        Me.lbl_TransDiameter_mm.Name = "lbl_TransDiameter_mm"
        Me.lbl_TransDiameter_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_TransDiameter_mm.TabIndex = 67
        Me.lbl_TransDiameter_mm.Text = "mm"
        '
        'cmb_LongDiameter
        '
        Me.cmb_LongDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LongDiameter.FormattingEnabled = True
        Me.cmb_LongDiameter.Location = New System.Drawing.Point(199, 45)
        Me.cmb_LongDiameter.Name = "cmb_LongDiameter"
        Me.cmb_LongDiameter.Size = New System.Drawing.Size(64, 21)
        Me.cmb_LongDiameter.TabIndex = 69
        '
        'chk_BarsOnAxis
        '
        Me.chk_BarsOnAxis.AutoSize = True
        Me.chk_BarsOnAxis.Location = New System.Drawing.Point(20, 75)
        Me.chk_BarsOnAxis.Name = "chk_BarsOnAxis"
        Me.chk_BarsOnAxis.Size = New System.Drawing.Size(272, 17)
        Me.chk_BarsOnAxis.TabIndex = 79
        Me.chk_BarsOnAxis.Text = "Bars are located on the horizontal axis of the section"
        Me.chk_BarsOnAxis.UseVisualStyleBackColor = True
        '
        'nud_nbBars
        '
        Me.nud_nbBars.Increment = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nud_nbBars.Location = New System.Drawing.Point(199, 46)
        Me.nud_nbBars.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.nud_nbBars.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nud_nbBars.Name = "nud_nbBars"
        Me.nud_nbBars.Size = New System.Drawing.Size(64, 20)
        Me.nud_nbBars.TabIndex = 73
        Me.nud_nbBars.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_nbBars.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'lbl_nbBars
        '
        Me.lbl_nbBars.Location = New System.Drawing.Point(17, 48)
        Me.lbl_nbBars.Name = "lbl_nbBars"
        Me.lbl_nbBars.Size = New System.Drawing.Size(150, 13)
        Me.lbl_nbBars.TabIndex = 72
        Me.lbl_nbBars.Text = "Number of bars"
        Me.lbl_nbBars.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_SteelGrade
        '
        Me.lbl_SteelGrade.Location = New System.Drawing.Point(17, 22)
        Me.lbl_SteelGrade.Name = "lbl_SteelGrade"
        Me.lbl_SteelGrade.Size = New System.Drawing.Size(150, 13)
        Me.lbl_SteelGrade.TabIndex = 76
        Me.lbl_SteelGrade.Text = "Steel Grade"
        Me.lbl_SteelGrade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_BarsSteelGrade
        '
        Me.cmb_BarsSteelGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BarsSteelGrade.FormattingEnabled = True
        Me.cmb_BarsSteelGrade.Location = New System.Drawing.Point(199, 19)
        Me.cmb_BarsSteelGrade.Name = "cmb_BarsSteelGrade"
        Me.cmb_BarsSteelGrade.Size = New System.Drawing.Size(64, 21)
        Me.cmb_BarsSteelGrade.TabIndex = 72
        '
        'grp_Dext
        '
        Me.grp_Dext.Controls.Add(Me.txt_Dext)
        Me.grp_Dext.Controls.Add(Me.rtxt_Dext)
        Me.grp_Dext.Controls.Add(Me.lbl_Dext_mm)
        Me.grp_Dext.Location = New System.Drawing.Point(13, 12)
        Me.grp_Dext.Name = "grp_Dext"
        Me.grp_Dext.Size = New System.Drawing.Size(334, 50)
        Me.grp_Dext.TabIndex = 37
        Me.grp_Dext.TabStop = False
        Me.grp_Dext.Text = "Diameter of the section"
        '
        'txt_Dext
        '
        Me.txt_Dext.Location = New System.Drawing.Point(200, 18)
        Me.txt_Dext.Name = "txt_Dext"
        Me.txt_Dext.Size = New System.Drawing.Size(63, 20)
        Me.txt_Dext.TabIndex = 41
        Me.txt_Dext.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtxt_Dext
        '
        Me.rtxt_Dext.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_Dext.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Dext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_Dext.Location = New System.Drawing.Point(167, 18)
        Me.rtxt_Dext.Multiline = False
        Me.rtxt_Dext.Name = "rtxt_Dext"
        Me.rtxt_Dext.ReadOnly = True
        Me.rtxt_Dext.Size = New System.Drawing.Size(27, 21)
        Me.rtxt_Dext.TabIndex = 38
        Me.rtxt_Dext.TabStop = False
        Me.rtxt_Dext.Text = "Dext"
        '
        'lbl_Dext_mm
        '
        Me.lbl_Dext_mm.AutoSize = True
        Me.lbl_Dext_mm.Location = New System.Drawing.Point(270, 21)
        Me.lbl_Dext_mm.Name = "lbl_Dext_mm"
        Me.lbl_Dext_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_Dext_mm.TabIndex = 40
        Me.lbl_Dext_mm.Text = "mm"
        '
        'grp_ConcreteCover
        '
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_cnom)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_cnom_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.cmb_ExposureClass)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_cnom)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_ExposureClass)
        Me.grp_ConcreteCover.Controls.Add(Me.rtxt_csc)
        Me.grp_ConcreteCover.Controls.Add(Me.cmb_StructuralClass)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_StructuralClass)
        Me.grp_ConcreteCover.Controls.Add(Me.lbl_csc_mm)
        Me.grp_ConcreteCover.Controls.Add(Me.txt_csc)
        Me.grp_ConcreteCover.Location = New System.Drawing.Point(13, 68)
        Me.grp_ConcreteCover.Name = "grp_ConcreteCover"
        Me.grp_ConcreteCover.Size = New System.Drawing.Size(334, 124)
        Me.grp_ConcreteCover.TabIndex = 44
        Me.grp_ConcreteCover.TabStop = False
        Me.grp_ConcreteCover.Text = "Concrete cover"
        '
        'rtxt_cnom
        '
        Me.rtxt_cnom.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_cnom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_cnom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rtxt_cnom.Location = New System.Drawing.Point(150, 72)
        Me.rtxt_cnom.Multiline = False
        Me.rtxt_cnom.Name = "rtxt_cnom"
        Me.rtxt_cnom.ReadOnly = True
        Me.rtxt_cnom.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_cnom.Size = New System.Drawing.Size(33, 18)
        Me.rtxt_cnom.TabIndex = 49
        Me.rtxt_cnom.TabStop = False
        Me.rtxt_cnom.Text = "cnom"
        '
        'lbl_cnom_mm
        '
        Me.lbl_cnom_mm.AutoSize = True
        Me.lbl_cnom_mm.Location = New System.Drawing.Point(259, 72)
        Me.lbl_cnom_mm.Name = "lbl_cnom_mm"
        Me.lbl_cnom_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_cnom_mm.TabIndex = 51
        Me.lbl_cnom_mm.Text = "mm"
        '
        'cmb_ExposureClass
        '
        Me.cmb_ExposureClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExposureClass.FormattingEnabled = True
        Me.cmb_ExposureClass.Location = New System.Drawing.Point(189, 42)
        Me.cmb_ExposureClass.Name = "cmb_ExposureClass"
        Me.cmb_ExposureClass.Size = New System.Drawing.Size(64, 21)
        Me.cmb_ExposureClass.TabIndex = 48
        '
        'txt_cnom
        '
        Me.txt_cnom.Location = New System.Drawing.Point(189, 69)
        Me.txt_cnom.Name = "txt_cnom"
        Me.txt_cnom.ReadOnly = True
        Me.txt_cnom.Size = New System.Drawing.Size(64, 20)
        Me.txt_cnom.TabIndex = 50
        Me.txt_cnom.TabStop = False
        Me.txt_cnom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ExposureClass
        '
        Me.lbl_ExposureClass.Location = New System.Drawing.Point(72, 45)
        Me.lbl_ExposureClass.Name = "lbl_ExposureClass"
        Me.lbl_ExposureClass.Size = New System.Drawing.Size(111, 13)
        Me.lbl_ExposureClass.TabIndex = 47
        Me.lbl_ExposureClass.Text = "Exposure Class"
        Me.lbl_ExposureClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rtxt_csc
        '
        Me.rtxt_csc.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_csc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_csc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_csc.Location = New System.Drawing.Point(156, 95)
        Me.rtxt_csc.Multiline = False
        Me.rtxt_csc.Name = "rtxt_csc"
        Me.rtxt_csc.ReadOnly = True
        Me.rtxt_csc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_csc.Size = New System.Drawing.Size(27, 20)
        Me.rtxt_csc.TabIndex = 55
        Me.rtxt_csc.TabStop = False
        Me.rtxt_csc.Text = "cs"
        '
        'cmb_StructuralClass
        '
        Me.cmb_StructuralClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StructuralClass.FormattingEnabled = True
        Me.cmb_StructuralClass.Location = New System.Drawing.Point(189, 15)
        Me.cmb_StructuralClass.Name = "cmb_StructuralClass"
        Me.cmb_StructuralClass.Size = New System.Drawing.Size(64, 21)
        Me.cmb_StructuralClass.TabIndex = 46
        '
        'lbl_StructuralClass
        '
        Me.lbl_StructuralClass.Location = New System.Drawing.Point(69, 18)
        Me.lbl_StructuralClass.Name = "lbl_StructuralClass"
        Me.lbl_StructuralClass.Size = New System.Drawing.Size(114, 13)
        Me.lbl_StructuralClass.TabIndex = 45
        Me.lbl_StructuralClass.Text = "Structural Class"
        Me.lbl_StructuralClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_csc_mm
        '
        Me.lbl_csc_mm.AutoSize = True
        Me.lbl_csc_mm.Location = New System.Drawing.Point(259, 98)
        Me.lbl_csc_mm.Name = "lbl_csc_mm"
        Me.lbl_csc_mm.Size = New System.Drawing.Size(23, 13)
        Me.lbl_csc_mm.TabIndex = 57
        Me.lbl_csc_mm.Text = "mm"
        '
        'txt_csc
        '
        Me.txt_csc.Location = New System.Drawing.Point(189, 95)
        Me.txt_csc.Name = "txt_csc"
        Me.txt_csc.Size = New System.Drawing.Size(64, 20)
        Me.txt_csc.TabIndex = 56
        Me.txt_csc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_SectionDrawing
        '
        Me.grp_SectionDrawing.Controls.Add(Me.lbl_NotAvailableDrawing)
        Me.grp_SectionDrawing.Controls.Add(Me.pic_Section)
        Me.grp_SectionDrawing.Location = New System.Drawing.Point(351, 304)
        Me.grp_SectionDrawing.Name = "grp_SectionDrawing"
        Me.grp_SectionDrawing.Size = New System.Drawing.Size(368, 347)
        Me.grp_SectionDrawing.TabIndex = 85
        Me.grp_SectionDrawing.TabStop = False
        '
        'lbl_NotAvailableDrawing
        '
        Me.lbl_NotAvailableDrawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NotAvailableDrawing.Location = New System.Drawing.Point(14, 16)
        Me.lbl_NotAvailableDrawing.Name = "lbl_NotAvailableDrawing"
        Me.lbl_NotAvailableDrawing.Size = New System.Drawing.Size(339, 316)
        Me.lbl_NotAvailableDrawing.TabIndex = 86
        Me.lbl_NotAvailableDrawing.Text = "The drawing is not available"
        Me.lbl_NotAvailableDrawing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_NotAvailableDrawing.Visible = False
        '
        'pic_Profile
        '
        Me.pic_Profile.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Profile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Profile.Location = New System.Drawing.Point(14, 52)
        Me.pic_Profile.Name = "pic_Profile"
        Me.pic_Profile.Size = New System.Drawing.Size(305, 280)
        Me.pic_Profile.TabIndex = 14
        Me.pic_Profile.TabStop = False
        '
        'grp_Concrete
        '
        Me.grp_Concrete.Controls.Add(Me.lbl_RelativeHumidity)
        Me.grp_Concrete.Controls.Add(Me.lbl_AgeLoading)
        Me.grp_Concrete.Controls.Add(Me.lbl_AgeLoading_Unit)
        Me.grp_Concrete.Controls.Add(Me.txt_AgeLoading)
        Me.grp_Concrete.Controls.Add(Me.lbl_RelativeHumidity_Unit)
        Me.grp_Concrete.Controls.Add(Me.txt_RH)
        Me.grp_Concrete.Controls.Add(Me.lbl_ConcreteClass)
        Me.grp_Concrete.Controls.Add(Me.cmb_ConcreteClass)
        Me.grp_Concrete.Location = New System.Drawing.Point(12, 198)
        Me.grp_Concrete.Name = "grp_Concrete"
        Me.grp_Concrete.Size = New System.Drawing.Size(333, 100)
        Me.grp_Concrete.TabIndex = 88
        Me.grp_Concrete.TabStop = False
        Me.grp_Concrete.Text = "Concrete"
        '
        'lbl_RelativeHumidity
        '
        Me.lbl_RelativeHumidity.Location = New System.Drawing.Point(39, 76)
        Me.lbl_RelativeHumidity.Name = "lbl_RelativeHumidity"
        Me.lbl_RelativeHumidity.Size = New System.Drawing.Size(144, 13)
        Me.lbl_RelativeHumidity.TabIndex = 82
        Me.lbl_RelativeHumidity.Text = "Relative Humidity (RH)"
        Me.lbl_RelativeHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AgeLoading
        '
        Me.lbl_AgeLoading.Location = New System.Drawing.Point(36, 49)
        Me.lbl_AgeLoading.Name = "lbl_AgeLoading"
        Me.lbl_AgeLoading.Size = New System.Drawing.Size(147, 13)
        Me.lbl_AgeLoading.TabIndex = 81
        Me.lbl_AgeLoading.Text = "Age at loading (t0)"
        Me.lbl_AgeLoading.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AgeLoading_Unit
        '
        Me.lbl_AgeLoading_Unit.AutoSize = True
        Me.lbl_AgeLoading_Unit.Location = New System.Drawing.Point(259, 49)
        Me.lbl_AgeLoading_Unit.Name = "lbl_AgeLoading_Unit"
        Me.lbl_AgeLoading_Unit.Size = New System.Drawing.Size(29, 13)
        Me.lbl_AgeLoading_Unit.TabIndex = 77
        Me.lbl_AgeLoading_Unit.Text = "days"
        '
        'txt_AgeLoading
        '
        Me.txt_AgeLoading.Location = New System.Drawing.Point(189, 46)
        Me.txt_AgeLoading.Name = "txt_AgeLoading"
        Me.txt_AgeLoading.Size = New System.Drawing.Size(64, 20)
        Me.txt_AgeLoading.TabIndex = 76
        Me.txt_AgeLoading.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RelativeHumidity_Unit
        '
        Me.lbl_RelativeHumidity_Unit.AutoSize = True
        Me.lbl_RelativeHumidity_Unit.Location = New System.Drawing.Point(259, 75)
        Me.lbl_RelativeHumidity_Unit.Name = "lbl_RelativeHumidity_Unit"
        Me.lbl_RelativeHumidity_Unit.Size = New System.Drawing.Size(15, 13)
        Me.lbl_RelativeHumidity_Unit.TabIndex = 80
        Me.lbl_RelativeHumidity_Unit.Text = "%"
        '
        'txt_RH
        '
        Me.txt_RH.Location = New System.Drawing.Point(189, 72)
        Me.txt_RH.Name = "txt_RH"
        Me.txt_RH.Size = New System.Drawing.Size(64, 20)
        Me.txt_RH.TabIndex = 79
        Me.txt_RH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ConcreteClass
        '
        Me.lbl_ConcreteClass.Location = New System.Drawing.Point(69, 22)
        Me.lbl_ConcreteClass.Name = "lbl_ConcreteClass"
        Me.lbl_ConcreteClass.Size = New System.Drawing.Size(114, 13)
        Me.lbl_ConcreteClass.TabIndex = 73
        Me.lbl_ConcreteClass.Text = "Concrete Class"
        Me.lbl_ConcreteClass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_ConcreteClass
        '
        Me.cmb_ConcreteClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ConcreteClass.FormattingEnabled = True
        Me.cmb_ConcreteClass.Location = New System.Drawing.Point(189, 19)
        Me.cmb_ConcreteClass.Name = "cmb_ConcreteClass"
        Me.cmb_ConcreteClass.Size = New System.Drawing.Size(64, 21)
        Me.cmb_ConcreteClass.TabIndex = 66
        '
        'grp_Profile
        '
        Me.grp_Profile.Controls.Add(Me.btn_Profile)
        Me.grp_Profile.Controls.Add(Me.pic_Profile)
        Me.grp_Profile.Location = New System.Drawing.Point(12, 304)
        Me.grp_Profile.Name = "grp_Profile"
        Me.grp_Profile.Size = New System.Drawing.Size(332, 347)
        Me.grp_Profile.TabIndex = 89
        Me.grp_Profile.TabStop = False
        Me.grp_Profile.Text = "Profile"
        '
        'btn_Profile
        '
        Me.btn_Profile.Location = New System.Drawing.Point(14, 20)
        Me.btn_Profile.Name = "btn_Profile"
        Me.btn_Profile.Size = New System.Drawing.Size(305, 23)
        Me.btn_Profile.TabIndex = 15
        Me.btn_Profile.Text = "Choose Profile"
        Me.btn_Profile.UseVisualStyleBackColor = True
        '
        'grp_SteelBars
        '
        Me.grp_SteelBars.Controls.Add(Me.chk_BarsOnAxis)
        Me.grp_SteelBars.Controls.Add(Me.cmb_BarsSteelGrade)
        Me.grp_SteelBars.Controls.Add(Me.nud_nbBars)
        Me.grp_SteelBars.Controls.Add(Me.lbl_SteelGrade)
        Me.grp_SteelBars.Controls.Add(Me.lbl_nbBars)
        Me.grp_SteelBars.Location = New System.Drawing.Point(353, 92)
        Me.grp_SteelBars.Name = "grp_SteelBars"
        Me.grp_SteelBars.Size = New System.Drawing.Size(366, 100)
        Me.grp_SteelBars.TabIndex = 90
        Me.grp_SteelBars.TabStop = False
        Me.grp_SteelBars.Text = "Reinforcing bars"
        '
        'grp_Parameters
        '
        Me.grp_Parameters.Controls.Add(Me.Label1)
        Me.grp_Parameters.Controls.Add(Me.lbl_delta_Symbol)
        Me.grp_Parameters.Controls.Add(Me.lbl_delta)
        Me.grp_Parameters.Controls.Add(Me.lbl_AsAc)
        Me.grp_Parameters.Controls.Add(Me.txt_delta)
        Me.grp_Parameters.Controls.Add(Me.rtxt_AsAc)
        Me.grp_Parameters.Controls.Add(Me.txt_AsAc)
        Me.grp_Parameters.Location = New System.Drawing.Point(351, 198)
        Me.grp_Parameters.Name = "grp_Parameters"
        Me.grp_Parameters.Size = New System.Drawing.Size(368, 100)
        Me.grp_Parameters.TabIndex = 91
        Me.grp_Parameters.TabStop = False
        '
        'rtxt_AsAc
        '
        Me.rtxt_AsAc.BackColor = System.Drawing.SystemColors.Control
        Me.rtxt_AsAc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_AsAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxt_AsAc.Location = New System.Drawing.Point(234, 22)
        Me.rtxt_AsAc.Multiline = False
        Me.rtxt_AsAc.Name = "rtxt_AsAc"
        Me.rtxt_AsAc.ReadOnly = True
        Me.rtxt_AsAc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_AsAc.Size = New System.Drawing.Size(34, 20)
        Me.rtxt_AsAc.TabIndex = 57
        Me.rtxt_AsAc.TabStop = False
        Me.rtxt_AsAc.Text = "As/Ac"
        '
        'txt_AsAc
        '
        Me.txt_AsAc.Location = New System.Drawing.Point(274, 22)
        Me.txt_AsAc.Name = "txt_AsAc"
        Me.txt_AsAc.ReadOnly = True
        Me.txt_AsAc.Size = New System.Drawing.Size(64, 20)
        Me.txt_AsAc.TabIndex = 58
        Me.txt_AsAc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_delta
        '
        Me.txt_delta.Location = New System.Drawing.Point(274, 48)
        Me.txt_delta.Name = "txt_delta"
        Me.txt_delta.ReadOnly = True
        Me.txt_delta.Size = New System.Drawing.Size(64, 20)
        Me.txt_delta.TabIndex = 60
        Me.txt_delta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_AsAc
        '
        Me.lbl_AsAc.Location = New System.Drawing.Point(8, 24)
        Me.lbl_AsAc.Name = "lbl_AsAc"
        Me.lbl_AsAc.Size = New System.Drawing.Size(213, 13)
        Me.lbl_AsAc.TabIndex = 74
        Me.lbl_AsAc.Text = "Area of reinforcing bars / Area of concrete"
        Me.lbl_AsAc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_delta
        '
        Me.lbl_delta.Location = New System.Drawing.Point(8, 49)
        Me.lbl_delta.Name = "lbl_delta"
        Me.lbl_delta.Size = New System.Drawing.Size(213, 13)
        Me.lbl_delta.TabIndex = 75
        Me.lbl_delta.Text = "Contribution of structural steel"
        Me.lbl_delta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_delta_Symbol
        '
        Me.lbl_delta_Symbol.AutoSize = True
        Me.lbl_delta_Symbol.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_delta_Symbol.Location = New System.Drawing.Point(252, 50)
        Me.lbl_delta_Symbol.Name = "lbl_delta_Symbol"
        Me.lbl_delta_Symbol.Size = New System.Drawing.Size(12, 15)
        Me.lbl_delta_Symbol.TabIndex = 81
        Me.lbl_delta_Symbol.Text = "d"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(344, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "%"
        '
        'frm_Composite_SectionCirculaire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 692)
        Me.Controls.Add(Me.grp_Parameters)
        Me.Controls.Add(Me.grp_SteelBars)
        Me.Controls.Add(Me.grp_Profile)
        Me.Controls.Add(Me.grp_Concrete)
        Me.Controls.Add(Me.grp_ConcreteCover)
        Me.Controls.Add(Me.grp_SectionDrawing)
        Me.Controls.Add(Me.grp_Dext)
        Me.Controls.Add(Me.grp_BarsDiameter)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Section.SetHelpKeyword(Me, "0019")
        Me.hlp_Section.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Composite_SectionCirculaire"
        Me.hlp_Section.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Definition of the cross section"
        CType(Me.pic_Section, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_Section, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_BarsDiameter.ResumeLayout(False)
        Me.grp_BarsDiameter.PerformLayout()
        CType(Me.nud_nbBars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Dext.ResumeLayout(False)
        Me.grp_Dext.PerformLayout()
        Me.grp_ConcreteCover.ResumeLayout(False)
        Me.grp_ConcreteCover.PerformLayout()
        Me.grp_SectionDrawing.ResumeLayout(False)
        CType(Me.pic_Profile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Concrete.ResumeLayout(False)
        Me.grp_Concrete.PerformLayout()
        Me.grp_Profile.ResumeLayout(False)
        Me.grp_SteelBars.ResumeLayout(False)
        Me.grp_SteelBars.PerformLayout()
        Me.grp_Parameters.ResumeLayout(False)
        Me.grp_Parameters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pic_Section As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents tip_Section As System.Windows.Forms.ToolTip
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents err_Section As System.Windows.Forms.ErrorProvider
    Friend WithEvents hlp_Section As System.Windows.Forms.HelpProvider
    Friend WithEvents grp_BarsDiameter As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_TransDiameter_mm As System.Windows.Forms.Label
    Friend WithEvents lbl_LongDiameter_mm As System.Windows.Forms.Label
    Friend WithEvents cmb_TransDiameter As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_LongDiameter As System.Windows.Forms.ComboBox
    Friend WithEvents grp_Dext As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Dext_mm As System.Windows.Forms.Label
    Friend WithEvents rtxt_Dext As System.Windows.Forms.RichTextBox
    Friend WithEvents grp_ConcreteCover As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_nbBars As System.Windows.Forms.Label
    Friend WithEvents grp_SectionDrawing As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_NotAvailableDrawing As System.Windows.Forms.Label
    Friend WithEvents cmb_ExposureClass As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ExposureClass As System.Windows.Forms.Label
    Friend WithEvents cmb_StructuralClass As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_StructuralClass As System.Windows.Forms.Label
    Friend WithEvents nud_nbBars As System.Windows.Forms.NumericUpDown
    Friend WithEvents rtxt_cnom As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_cnom_mm As System.Windows.Forms.Label
    Friend WithEvents txt_cnom As System.Windows.Forms.TextBox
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
    Friend WithEvents rtxt_LongitudinalBars As System.Windows.Forms.RichTextBox
    Friend WithEvents pic_Profile As System.Windows.Forms.PictureBox
    Friend WithEvents grp_Profile As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Profile As System.Windows.Forms.Button
    Friend WithEvents rtxt_csc As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_csc_mm As System.Windows.Forms.Label
    Friend WithEvents txt_csc As System.Windows.Forms.TextBox
    Friend WithEvents chk_BarsOnAxis As System.Windows.Forms.CheckBox
    Friend WithEvents grp_SteelBars As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_TransverseBars As System.Windows.Forms.RichTextBox
    Friend WithEvents txt_Dext As System.Windows.Forms.TextBox
    Friend WithEvents grp_Parameters As System.Windows.Forms.GroupBox
    Friend WithEvents rtxt_AsAc As System.Windows.Forms.RichTextBox
    Friend WithEvents txt_AsAc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_delta_Symbol As System.Windows.Forms.Label
    Friend WithEvents lbl_delta As System.Windows.Forms.Label
    Friend WithEvents lbl_AsAc As System.Windows.Forms.Label
    Friend WithEvents txt_delta As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
