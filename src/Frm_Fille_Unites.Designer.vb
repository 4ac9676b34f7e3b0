<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Fille_Unites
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
        Me.TableLayoutPanel_Contenu = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_SteelConsts = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_SteelPoisson = New System.Windows.Forms.Label()
        Me.lbl_SteelRho = New System.Windows.Forms.Label()
        Me.txt_SteelRho = New System.Windows.Forms.TextBox()
        Me.lbl_SteelRho_Unit = New System.Windows.Forms.Label()
        Me.lbl_SteelYoung = New System.Windows.Forms.Label()
        Me.txt_SteelYoung = New System.Windows.Forms.TextBox()
        Me.lbl_EYOUNGUnit = New System.Windows.Forms.Label()
        Me.lbl_SteelShear = New System.Windows.Forms.Label()
        Me.txt_SteelShear = New System.Windows.Forms.TextBox()
        Me.lbl_GSHEARUnit = New System.Windows.Forms.Label()
        Me.txt_SteelPoisson = New System.Windows.Forms.TextBox()
        Me.grp_GeneralConsts = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Gravity = New System.Windows.Forms.Label()
        Me.txt_Gravity = New System.Windows.Forms.TextBox()
        Me.lbl_Gravity_Unit = New System.Windows.Forms.Label()
        Me.etq_Const = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Unites = New System.Windows.Forms.TableLayoutPanel()
        Me.cmb_ForcesUnit = New System.Windows.Forms.ComboBox()
        Me.cmb_DimensionUnit = New System.Windows.Forms.ComboBox()
        Me.cmb_LengthUnit = New System.Windows.Forms.ComboBox()
        Me.lbl_Forces = New System.Windows.Forms.Label()
        Me.lbl_Dimensions = New System.Windows.Forms.Label()
        Me.lbl_Length = New System.Windows.Forms.Label()
        Me.etq_Units = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Contenu.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grp_SteelConsts.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.grp_GeneralConsts.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel_Unites.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel_Contenu
        '
        Me.TableLayoutPanel_Contenu.ColumnCount = 1
        Me.TableLayoutPanel_Contenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel1, 0, 3)
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_Unites, 0, 1)
        Me.TableLayoutPanel_Contenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Contenu.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Contenu.Name = "TableLayoutPanel_Contenu"
        Me.TableLayoutPanel_Contenu.RowCount = 5
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 197.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Contenu.Size = New System.Drawing.Size(511, 351)
        Me.TableLayoutPanel_Contenu.TabIndex = 3
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.grp_SteelConsts, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.grp_GeneralConsts, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.etq_Const, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 147)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(505, 191)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'grp_SteelConsts
        '
        Me.grp_SteelConsts.BackColor = System.Drawing.Color.White
        Me.grp_SteelConsts.Controls.Add(Me.TableLayoutPanel4)
        Me.grp_SteelConsts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_SteelConsts.Location = New System.Drawing.Point(60, 72)
        Me.grp_SteelConsts.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.grp_SteelConsts.Name = "grp_SteelConsts"
        Me.grp_SteelConsts.Size = New System.Drawing.Size(385, 116)
        Me.grp_SteelConsts.TabIndex = 31
        Me.grp_SteelConsts.TabStop = False
        Me.grp_SteelConsts.Text = "Steel parameters"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.92473!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.43011!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.37634!))
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelPoisson, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelRho, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelRho, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelRho_Unit, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelYoung, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelYoung, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_EYOUNGUnit, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_SteelShear, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelShear, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_GSHEARUnit, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.txt_SteelPoisson, 1, 3)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 4
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(379, 97)
        Me.TableLayoutPanel4.TabIndex = 31
        '
        'lbl_SteelPoisson
        '
        Me.lbl_SteelPoisson.AutoSize = True
        Me.lbl_SteelPoisson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SteelPoisson.Location = New System.Drawing.Point(3, 72)
        Me.lbl_SteelPoisson.Name = "lbl_SteelPoisson"
        Me.lbl_SteelPoisson.Size = New System.Drawing.Size(179, 25)
        Me.lbl_SteelPoisson.TabIndex = 41
        Me.lbl_SteelPoisson.Text = "Poisson factor"
        Me.lbl_SteelPoisson.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SteelRho
        '
        Me.lbl_SteelRho.AutoSize = True
        Me.lbl_SteelRho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SteelRho.Location = New System.Drawing.Point(3, 0)
        Me.lbl_SteelRho.Name = "lbl_SteelRho"
        Me.lbl_SteelRho.Size = New System.Drawing.Size(179, 24)
        Me.lbl_SteelRho.TabIndex = 32
        Me.lbl_SteelRho.Text = "Density"
        Me.lbl_SteelRho.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SteelRho
        '
        Me.txt_SteelRho.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_SteelRho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_SteelRho.Location = New System.Drawing.Point(188, 3)
        Me.txt_SteelRho.Name = "txt_SteelRho"
        Me.txt_SteelRho.ReadOnly = True
        Me.txt_SteelRho.Size = New System.Drawing.Size(71, 20)
        Me.txt_SteelRho.TabIndex = 33
        Me.txt_SteelRho.Text = "7850"
        Me.txt_SteelRho.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_SteelRho_Unit
        '
        Me.lbl_SteelRho_Unit.AutoSize = True
        Me.lbl_SteelRho_Unit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SteelRho_Unit.Location = New System.Drawing.Point(265, 0)
        Me.lbl_SteelRho_Unit.Name = "lbl_SteelRho_Unit"
        Me.lbl_SteelRho_Unit.Size = New System.Drawing.Size(111, 24)
        Me.lbl_SteelRho_Unit.TabIndex = 34
        Me.lbl_SteelRho_Unit.Text = "kg/m^3"
        Me.lbl_SteelRho_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_SteelYoung
        '
        Me.lbl_SteelYoung.AutoSize = True
        Me.lbl_SteelYoung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SteelYoung.Location = New System.Drawing.Point(3, 24)
        Me.lbl_SteelYoung.Name = "lbl_SteelYoung"
        Me.lbl_SteelYoung.Size = New System.Drawing.Size(179, 24)
        Me.lbl_SteelYoung.TabIndex = 35
        Me.lbl_SteelYoung.Text = "Young's Modulus"
        Me.lbl_SteelYoung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SteelYoung
        '
        Me.txt_SteelYoung.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_SteelYoung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_SteelYoung.Location = New System.Drawing.Point(188, 27)
        Me.txt_SteelYoung.Name = "txt_SteelYoung"
        Me.txt_SteelYoung.ReadOnly = True
        Me.txt_SteelYoung.Size = New System.Drawing.Size(71, 20)
        Me.txt_SteelYoung.TabIndex = 36
        Me.txt_SteelYoung.Text = "210000"
        Me.txt_SteelYoung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_EYOUNGUnit
        '
        Me.lbl_EYOUNGUnit.AutoSize = True
        Me.lbl_EYOUNGUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_EYOUNGUnit.Location = New System.Drawing.Point(265, 24)
        Me.lbl_EYOUNGUnit.Name = "lbl_EYOUNGUnit"
        Me.lbl_EYOUNGUnit.Size = New System.Drawing.Size(111, 24)
        Me.lbl_EYOUNGUnit.TabIndex = 37
        Me.lbl_EYOUNGUnit.Text = "MPa"
        Me.lbl_EYOUNGUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_SteelShear
        '
        Me.lbl_SteelShear.AutoSize = True
        Me.lbl_SteelShear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SteelShear.Location = New System.Drawing.Point(3, 48)
        Me.lbl_SteelShear.Name = "lbl_SteelShear"
        Me.lbl_SteelShear.Size = New System.Drawing.Size(179, 24)
        Me.lbl_SteelShear.TabIndex = 38
        Me.lbl_SteelShear.Text = "Shear Modulus"
        Me.lbl_SteelShear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SteelShear
        '
        Me.txt_SteelShear.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_SteelShear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_SteelShear.Location = New System.Drawing.Point(188, 51)
        Me.txt_SteelShear.Name = "txt_SteelShear"
        Me.txt_SteelShear.ReadOnly = True
        Me.txt_SteelShear.Size = New System.Drawing.Size(71, 20)
        Me.txt_SteelShear.TabIndex = 39
        Me.txt_SteelShear.Text = "80769"
        Me.txt_SteelShear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_GSHEARUnit
        '
        Me.lbl_GSHEARUnit.AutoSize = True
        Me.lbl_GSHEARUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_GSHEARUnit.Location = New System.Drawing.Point(265, 48)
        Me.lbl_GSHEARUnit.Name = "lbl_GSHEARUnit"
        Me.lbl_GSHEARUnit.Size = New System.Drawing.Size(111, 24)
        Me.lbl_GSHEARUnit.TabIndex = 40
        Me.lbl_GSHEARUnit.Text = "MPa"
        Me.lbl_GSHEARUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SteelPoisson
        '
        Me.txt_SteelPoisson.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_SteelPoisson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_SteelPoisson.Location = New System.Drawing.Point(188, 75)
        Me.txt_SteelPoisson.Name = "txt_SteelPoisson"
        Me.txt_SteelPoisson.ReadOnly = True
        Me.txt_SteelPoisson.Size = New System.Drawing.Size(71, 20)
        Me.txt_SteelPoisson.TabIndex = 42
        Me.txt_SteelPoisson.Text = "0,30"
        Me.txt_SteelPoisson.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grp_GeneralConsts
        '
        Me.grp_GeneralConsts.BackColor = System.Drawing.Color.White
        Me.grp_GeneralConsts.Controls.Add(Me.TableLayoutPanel3)
        Me.grp_GeneralConsts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_GeneralConsts.Location = New System.Drawing.Point(60, 23)
        Me.grp_GeneralConsts.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.grp_GeneralConsts.Name = "grp_GeneralConsts"
        Me.grp_GeneralConsts.Size = New System.Drawing.Size(385, 43)
        Me.grp_GeneralConsts.TabIndex = 26
        Me.grp_GeneralConsts.TabStop = False
        Me.grp_GeneralConsts.Text = "General parameters"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.65591!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.69893!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.37634!))
        Me.TableLayoutPanel3.Controls.Add(Me.lbl_Gravity, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txt_Gravity, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lbl_Gravity_Unit, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(379, 24)
        Me.TableLayoutPanel3.TabIndex = 26
        '
        'lbl_Gravity
        '
        Me.lbl_Gravity.AutoSize = True
        Me.lbl_Gravity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Gravity.Location = New System.Drawing.Point(3, 0)
        Me.lbl_Gravity.Name = "lbl_Gravity"
        Me.lbl_Gravity.Size = New System.Drawing.Size(178, 24)
        Me.lbl_Gravity.TabIndex = 27
        Me.lbl_Gravity.Text = "Gravity"
        Me.lbl_Gravity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Gravity
        '
        Me.txt_Gravity.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_Gravity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Gravity.Location = New System.Drawing.Point(187, 3)
        Me.txt_Gravity.Name = "txt_Gravity"
        Me.txt_Gravity.ReadOnly = True
        Me.txt_Gravity.Size = New System.Drawing.Size(72, 20)
        Me.txt_Gravity.TabIndex = 28
        Me.txt_Gravity.Text = "9,81"
        Me.txt_Gravity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Gravity_Unit
        '
        Me.lbl_Gravity_Unit.AutoSize = True
        Me.lbl_Gravity_Unit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Gravity_Unit.Location = New System.Drawing.Point(265, 0)
        Me.lbl_Gravity_Unit.Name = "lbl_Gravity_Unit"
        Me.lbl_Gravity_Unit.Size = New System.Drawing.Size(111, 24)
        Me.lbl_Gravity_Unit.TabIndex = 29
        Me.lbl_Gravity_Unit.Text = "m/s^2"
        Me.lbl_Gravity_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'etq_Const
        '
        Me.etq_Const.AutoSize = True
        Me.etq_Const.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Const.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Const.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_Const.Location = New System.Drawing.Point(3, 0)
        Me.etq_Const.Name = "etq_Const"
        Me.etq_Const.Size = New System.Drawing.Size(499, 20)
        Me.etq_Const.TabIndex = 3
        Me.etq_Const.Text = "etq_Const"
        Me.etq_Const.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel_Unites
        '
        Me.TableLayoutPanel_Unites.ColumnCount = 2
        Me.TableLayoutPanel_Unites.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.0198!))
        Me.TableLayoutPanel_Unites.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.9802!))
        Me.TableLayoutPanel_Unites.Controls.Add(Me.cmb_ForcesUnit, 1, 3)
        Me.TableLayoutPanel_Unites.Controls.Add(Me.cmb_DimensionUnit, 1, 2)
        Me.TableLayoutPanel_Unites.Controls.Add(Me.cmb_LengthUnit, 1, 1)
        Me.TableLayoutPanel_Unites.Controls.Add(Me.lbl_Forces, 0, 3)
        Me.TableLayoutPanel_Unites.Controls.Add(Me.lbl_Dimensions, 0, 2)
        Me.TableLayoutPanel_Unites.Controls.Add(Me.lbl_Length, 0, 1)
        Me.TableLayoutPanel_Unites.Controls.Add(Me.etq_Units, 0, 0)
        Me.TableLayoutPanel_Unites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Unites.Location = New System.Drawing.Point(3, 23)
        Me.TableLayoutPanel_Unites.Name = "TableLayoutPanel_Unites"
        Me.TableLayoutPanel_Unites.RowCount = 4
        Me.TableLayoutPanel_Unites.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Unites.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Unites.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Unites.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Unites.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Unites.Size = New System.Drawing.Size(505, 109)
        Me.TableLayoutPanel_Unites.TabIndex = 1
        '
        'cmb_ForcesUnit
        '
        Me.cmb_ForcesUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_ForcesUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ForcesUnit.FormattingEnabled = True
        Me.cmb_ForcesUnit.Location = New System.Drawing.Point(194, 83)
        Me.cmb_ForcesUnit.Margin = New System.Windows.Forms.Padding(3, 3, 180, 3)
        Me.cmb_ForcesUnit.Name = "cmb_ForcesUnit"
        Me.cmb_ForcesUnit.Size = New System.Drawing.Size(131, 21)
        Me.cmb_ForcesUnit.TabIndex = 47
        '
        'cmb_DimensionUnit
        '
        Me.cmb_DimensionUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_DimensionUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DimensionUnit.FormattingEnabled = True
        Me.cmb_DimensionUnit.Location = New System.Drawing.Point(194, 53)
        Me.cmb_DimensionUnit.Margin = New System.Windows.Forms.Padding(3, 3, 180, 3)
        Me.cmb_DimensionUnit.Name = "cmb_DimensionUnit"
        Me.cmb_DimensionUnit.Size = New System.Drawing.Size(131, 21)
        Me.cmb_DimensionUnit.TabIndex = 45
        '
        'cmb_LengthUnit
        '
        Me.cmb_LengthUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_LengthUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LengthUnit.FormattingEnabled = True
        Me.cmb_LengthUnit.Location = New System.Drawing.Point(194, 23)
        Me.cmb_LengthUnit.Margin = New System.Windows.Forms.Padding(3, 3, 180, 3)
        Me.cmb_LengthUnit.Name = "cmb_LengthUnit"
        Me.cmb_LengthUnit.Size = New System.Drawing.Size(131, 21)
        Me.cmb_LengthUnit.TabIndex = 43
        '
        'lbl_Forces
        '
        Me.lbl_Forces.AutoSize = True
        Me.lbl_Forces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Forces.Location = New System.Drawing.Point(30, 80)
        Me.lbl_Forces.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_Forces.Name = "lbl_Forces"
        Me.lbl_Forces.Size = New System.Drawing.Size(158, 30)
        Me.lbl_Forces.TabIndex = 27
        Me.lbl_Forces.Text = "Forces"
        Me.lbl_Forces.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Dimensions
        '
        Me.lbl_Dimensions.AutoSize = True
        Me.lbl_Dimensions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Dimensions.Location = New System.Drawing.Point(30, 50)
        Me.lbl_Dimensions.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_Dimensions.Name = "lbl_Dimensions"
        Me.lbl_Dimensions.Size = New System.Drawing.Size(158, 30)
        Me.lbl_Dimensions.TabIndex = 14
        Me.lbl_Dimensions.Text = "Dimensions"
        Me.lbl_Dimensions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Length
        '
        Me.lbl_Length.AutoSize = True
        Me.lbl_Length.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Length.Location = New System.Drawing.Point(30, 20)
        Me.lbl_Length.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_Length.Name = "lbl_Length"
        Me.lbl_Length.Size = New System.Drawing.Size(158, 30)
        Me.lbl_Length.TabIndex = 4
        Me.lbl_Length.Text = "Length"
        Me.lbl_Length.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_Units
        '
        Me.etq_Units.AutoSize = True
        Me.etq_Units.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Units.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Units.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_Units.Location = New System.Drawing.Point(3, 0)
        Me.etq_Units.Name = "etq_Units"
        Me.etq_Units.Size = New System.Drawing.Size(185, 20)
        Me.etq_Units.TabIndex = 3
        Me.etq_Units.Text = "etq_Units"
        Me.etq_Units.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Fille_Unites
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 351)
        Me.Controls.Add(Me.TableLayoutPanel_Contenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_Fille_Unites"
        Me.Text = "Frm_Fille_Unites"
        Me.TableLayoutPanel_Contenu.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grp_SteelConsts.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.grp_GeneralConsts.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel_Unites.ResumeLayout(False)
        Me.TableLayoutPanel_Unites.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel_Contenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grp_SteelConsts As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_SteelPoisson As System.Windows.Forms.Label
    Friend WithEvents lbl_SteelRho As System.Windows.Forms.Label
    Friend WithEvents txt_SteelRho As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SteelRho_Unit As System.Windows.Forms.Label
    Friend WithEvents lbl_SteelYoung As System.Windows.Forms.Label
    Friend WithEvents txt_SteelYoung As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EYOUNGUnit As System.Windows.Forms.Label
    Friend WithEvents lbl_SteelShear As System.Windows.Forms.Label
    Friend WithEvents txt_SteelShear As System.Windows.Forms.TextBox
    Friend WithEvents lbl_GSHEARUnit As System.Windows.Forms.Label
    Friend WithEvents txt_SteelPoisson As System.Windows.Forms.TextBox
    Friend WithEvents grp_GeneralConsts As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Gravity As System.Windows.Forms.Label
    Friend WithEvents txt_Gravity As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Gravity_Unit As System.Windows.Forms.Label
    Friend WithEvents etq_Const As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_Unites As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmb_ForcesUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_DimensionUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_LengthUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Forces As System.Windows.Forms.Label
    Friend WithEvents lbl_Dimensions As System.Windows.Forms.Label
    Friend WithEvents lbl_Length As System.Windows.Forms.Label
    Friend WithEvents etq_Units As System.Windows.Forms.Label
End Class
