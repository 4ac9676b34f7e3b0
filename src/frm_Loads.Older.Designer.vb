Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : La procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Loads))
        Me.grp_LoadCases = New System.Windows.Forms.GroupBox
        Me.chk_Weight = New System.Windows.Forms.CheckBox
        Me.btn_LoadCases_Add = New System.Windows.Forms.Button
        Me.btn_LoadCases_Remove = New System.Windows.Forms.Button
        Me.tpanel_LoadCases = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_LoadCases_Psi2 = New System.Windows.Forms.Label
        Me.lbl_LoadCases_Psi1 = New System.Windows.Forms.Label
        Me.lbl_LoadCases_Psi0 = New System.Windows.Forms.Label
        Me.lbl_LoadCases_Name = New System.Windows.Forms.Label
        Me.lbl_LoadCases_Notation = New System.Windows.Forms.Label
        Me.lbl_LoadCases_Cases = New System.Windows.Forms.Label
        Me.grp_ConcentratedForces = New System.Windows.Forms.GroupBox
        Me.btn_ConcentratedForces_Remove = New System.Windows.Forms.Button
        Me.btn_ConcentatedForces_Add = New System.Windows.Forms.Button
        Me.tpanel_ConcentratedLoads = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_ConcentatedForces_F = New System.Windows.Forms.Label
        Me.lbl_ConcentatedForces_x = New System.Windows.Forms.Label
        Me.lbl_ConcentatedForces_i = New System.Windows.Forms.Label
        Me.grp_DistributedForces = New System.Windows.Forms.GroupBox
        Me.btn_DistributedForces_Remove = New System.Windows.Forms.Button
        Me.btn_DistributedForces_Add = New System.Windows.Forms.Button
        Me.tpanel_DistributedLoads = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_DistributedForces_x1 = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_i = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_q2 = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_q1 = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_x2 = New System.Windows.Forms.Label
        Me.grp_AxialForce = New System.Windows.Forms.GroupBox
        Me.lbl_AxialForce_Unit = New System.Windows.Forms.Label
        Me.txt_AxialForce_Force = New System.Windows.Forms.TextBox
        Me.etq_AppuiNGauche = New System.Windows.Forms.Label
        Me.grp_EndMoments = New System.Windows.Forms.GroupBox
        Me.lbl_EndMoments_RightUnit = New System.Windows.Forms.Label
        Me.txt_EndMoments_Right = New System.Windows.Forms.TextBox
        Me.lbl_EndMoments_Right = New System.Windows.Forms.Label
        Me.lbl_EndMoments_LeftUnit = New System.Windows.Forms.Label
        Me.txt_EndMoments_Left = New System.Windows.Forms.TextBox
        Me.lbl_EndMoments_Left = New System.Windows.Forms.Label
        Me.grp_SurfaceLoad = New System.Windows.Forms.GroupBox
        Me.lbl_SurfaceLoad_WidthUnit = New System.Windows.Forms.Label
        Me.txt_SurfaceLoad_Width = New System.Windows.Forms.TextBox
        Me.lbl_SurfaceLoad_Width = New System.Windows.Forms.Label
        Me.lbl_SurfaceLoad_LoadUnit = New System.Windows.Forms.Label
        Me.txt_SurfaceLoad_Load = New System.Windows.Forms.TextBox
        Me.lbl_SurfaceLoad_Load = New System.Windows.Forms.Label
        Me.grp_MaxMinValues = New System.Windows.Forms.GroupBox
        Me.tpanel_InternalForces = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_Vmin_Unit = New System.Windows.Forms.Label
        Me.lbl_Mmax = New System.Windows.Forms.Label
        Me.txt_Vmin = New System.Windows.Forms.TextBox
        Me.txt_Mmax = New System.Windows.Forms.TextBox
        Me.lbl_Vmin = New System.Windows.Forms.Label
        Me.lbl_Mmax_Unit = New System.Windows.Forms.Label
        Me.lbl_Vmax = New System.Windows.Forms.Label
        Me.txt_Vmax = New System.Windows.Forms.TextBox
        Me.lbl_Vmax_Unit = New System.Windows.Forms.Label
        Me.lbl_Mmax_position = New System.Windows.Forms.Label
        Me.txt_Mmax_position = New System.Windows.Forms.TextBox
        Me.lbl_Mmax_Position_Unit = New System.Windows.Forms.Label
        Me.lbl_Vmin_position = New System.Windows.Forms.Label
        Me.txt_Vmin_position = New System.Windows.Forms.TextBox
        Me.lbl_Vmax_position = New System.Windows.Forms.Label
        Me.lbl_Vmin_Position_Unit = New System.Windows.Forms.Label
        Me.lbl_Mmin = New System.Windows.Forms.Label
        Me.txt_Vmax_position = New System.Windows.Forms.TextBox
        Me.txt_Mmin = New System.Windows.Forms.TextBox
        Me.lbl_Mmin_Unit = New System.Windows.Forms.Label
        Me.lbl_Vmax_Position_Unit = New System.Windows.Forms.Label
        Me.lbl_Mmin_position = New System.Windows.Forms.Label
        Me.txt_Mmin_position = New System.Windows.Forms.TextBox
        Me.lbl_Mmin_Position_Unit = New System.Windows.Forms.Label
        Me.grp_Loads_Member = New System.Windows.Forms.GroupBox
        Me.Toolbar_Loads = New System.Windows.Forms.ToolStrip
        Me.btn_BendingMoment_Inactive = New System.Windows.Forms.ToolStripButton
        Me.btn_BendingMoment_Active = New System.Windows.Forms.ToolStripButton
        Me.btn_ShearForce_Inactive = New System.Windows.Forms.ToolStripButton
        Me.btn_ShearForce_Active = New System.Windows.Forms.ToolStripButton
        Me.pic_Loads = New System.Windows.Forms.PictureBox
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.err_LoadCases = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_Loads = New System.Windows.Forms.HelpProvider
        Me.tab_BendingAxis = New System.Windows.Forms.TabControl
        Me.tab_yy = New System.Windows.Forms.TabPage
        Me.tab_zz = New System.Windows.Forms.TabPage
        Me.grp_ConcentratedForces_zz = New System.Windows.Forms.GroupBox
        Me.btn_ConcentratedForces_zz_Remove = New System.Windows.Forms.Button
        Me.btn_ConcentatedForces_zz_Add = New System.Windows.Forms.Button
        Me.tpanel_ConcentratedLoads_zz = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_ConcentatedForces_zz_F = New System.Windows.Forms.Label
        Me.lbl_ConcentatedForces_zz_x = New System.Windows.Forms.Label
        Me.lbl_ConcentatedForces_zz_i = New System.Windows.Forms.Label
        Me.grp_DistributedForces_zz = New System.Windows.Forms.GroupBox
        Me.btn_DistributedForces_zz_Remove = New System.Windows.Forms.Button
        Me.btn_DistributedForces_zz_Add = New System.Windows.Forms.Button
        Me.tpanel_DistributedLoads_zz = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_DistributedForces_zz_x1 = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_zz_i = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_zz_q2 = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_zz_q1 = New System.Windows.Forms.Label
        Me.lbl_DistributedForces_zz_x2 = New System.Windows.Forms.Label
        Me.grp_EndMoments_zz = New System.Windows.Forms.GroupBox
        Me.lbl_EndMoments_zz_RightUnit = New System.Windows.Forms.Label
        Me.txt_EndMoments_zz_Right = New System.Windows.Forms.TextBox
        Me.lbl_EndMoments_zz_Right = New System.Windows.Forms.Label
        Me.lbl_EndMoments_zz_LeftUnit = New System.Windows.Forms.Label
        Me.txt_EndMoments_zz_Left = New System.Windows.Forms.TextBox
        Me.lbl_EndMoments_zz_Left = New System.Windows.Forms.Label
        Me.grp_SurfaceLoad_zz = New System.Windows.Forms.GroupBox
        Me.lbl_SurfaceLoad_zz_WidthUnit = New System.Windows.Forms.Label
        Me.txt_SurfaceLoad_zz_Width = New System.Windows.Forms.TextBox
        Me.lbl_SurfaceLoad_zz_Width = New System.Windows.Forms.Label
        Me.lbl_SurfaceLoad_zz_LoadUnit = New System.Windows.Forms.Label
        Me.txt_SurfaceLoad_zz_Load = New System.Windows.Forms.TextBox
        Me.lbl_SurfaceLoad_zz_Load = New System.Windows.Forms.Label
        Me.grp_LoadCases.SuspendLayout()
        Me.tpanel_LoadCases.SuspendLayout()
        Me.grp_ConcentratedForces.SuspendLayout()
        Me.tpanel_ConcentratedLoads.SuspendLayout()
        Me.grp_DistributedForces.SuspendLayout()
        Me.tpanel_DistributedLoads.SuspendLayout()
        Me.grp_AxialForce.SuspendLayout()
        Me.grp_EndMoments.SuspendLayout()
        Me.grp_SurfaceLoad.SuspendLayout()
        Me.grp_MaxMinValues.SuspendLayout()
        Me.tpanel_InternalForces.SuspendLayout()
        Me.grp_Loads_Member.SuspendLayout()
        Me.Toolbar_Loads.SuspendLayout()
        CType(Me.pic_Loads, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err_LoadCases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_BendingAxis.SuspendLayout()
        Me.tab_yy.SuspendLayout()
        Me.tab_zz.SuspendLayout()
        Me.grp_ConcentratedForces_zz.SuspendLayout()
        Me.tpanel_ConcentratedLoads_zz.SuspendLayout()
        Me.grp_DistributedForces_zz.SuspendLayout()
        Me.tpanel_DistributedLoads_zz.SuspendLayout()
        Me.grp_EndMoments_zz.SuspendLayout()
        Me.grp_SurfaceLoad_zz.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_LoadCases
        '
        Me.grp_LoadCases.Controls.Add(Me.chk_Weight)
        Me.grp_LoadCases.Controls.Add(Me.btn_LoadCases_Add)
        Me.grp_LoadCases.Controls.Add(Me.btn_LoadCases_Remove)
        Me.grp_LoadCases.Controls.Add(Me.tpanel_LoadCases)
        Me.grp_LoadCases.Location = New System.Drawing.Point(13, 13)
        Me.grp_LoadCases.Name = "grp_LoadCases"
        Me.grp_LoadCases.Size = New System.Drawing.Size(484, 179)
        Me.grp_LoadCases.TabIndex = 1
        Me.grp_LoadCases.TabStop = False
        Me.grp_LoadCases.Text = "Load cases"
        '
        'chk_Weight
        '
        Me.chk_Weight.AutoSize = True
        Me.chk_Weight.Checked = True
        Me.chk_Weight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Weight.Location = New System.Drawing.Point(15, 19)
        Me.chk_Weight.Name = "chk_Weight"
        Me.chk_Weight.Size = New System.Drawing.Size(190, 17)
        Me.chk_Weight.TabIndex = 2
        Me.chk_Weight.Text = "Member weight taken into account"
        Me.chk_Weight.UseVisualStyleBackColor = True
        '
        'btn_LoadCases_Add
        '
        Me.btn_LoadCases_Add.Location = New System.Drawing.Point(313, 148)
        Me.btn_LoadCases_Add.Name = "btn_LoadCases_Add"
        Me.btn_LoadCases_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_LoadCases_Add.TabIndex = 10
        Me.btn_LoadCases_Add.Text = "&Add"
        Me.btn_LoadCases_Add.UseVisualStyleBackColor = True
        '
        'btn_LoadCases_Remove
        '
        Me.btn_LoadCases_Remove.Location = New System.Drawing.Point(394, 148)
        Me.btn_LoadCases_Remove.Name = "btn_LoadCases_Remove"
        Me.btn_LoadCases_Remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_LoadCases_Remove.TabIndex = 11
        Me.btn_LoadCases_Remove.Text = "&Remove"
        Me.btn_LoadCases_Remove.UseVisualStyleBackColor = True
        '
        'tpanel_LoadCases
        '
        Me.tpanel_LoadCases.ColumnCount = 6
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.tpanel_LoadCases.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tpanel_LoadCases.Controls.Add(Me.lbl_LoadCases_Psi2, 5, 0)
        Me.tpanel_LoadCases.Controls.Add(Me.lbl_LoadCases_Psi1, 4, 0)
        Me.tpanel_LoadCases.Controls.Add(Me.lbl_LoadCases_Psi0, 3, 0)
        Me.tpanel_LoadCases.Controls.Add(Me.lbl_LoadCases_Name, 2, 0)
        Me.tpanel_LoadCases.Controls.Add(Me.lbl_LoadCases_Notation, 1, 0)
        Me.tpanel_LoadCases.Controls.Add(Me.lbl_LoadCases_Cases, 0, 0)
        Me.tpanel_LoadCases.Location = New System.Drawing.Point(15, 42)
        Me.tpanel_LoadCases.Name = "tpanel_LoadCases"
        Me.tpanel_LoadCases.RowCount = 5
        Me.tpanel_LoadCases.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tpanel_LoadCases.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tpanel_LoadCases.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tpanel_LoadCases.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tpanel_LoadCases.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tpanel_LoadCases.Size = New System.Drawing.Size(454, 100)
        Me.tpanel_LoadCases.TabIndex = 3
        '
        'lbl_LoadCases_Psi2
        '
        Me.lbl_LoadCases_Psi2.AutoSize = True
        Me.lbl_LoadCases_Psi2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_LoadCases_Psi2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_LoadCases_Psi2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases_Psi2.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_LoadCases_Psi2.Location = New System.Drawing.Point(396, 0)
        Me.lbl_LoadCases_Psi2.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_LoadCases_Psi2.Name = "lbl_LoadCases_Psi2"
        Me.lbl_LoadCases_Psi2.Size = New System.Drawing.Size(58, 20)
        Me.lbl_LoadCases_Psi2.TabIndex = 9
        Me.lbl_LoadCases_Psi2.Text = "Y2"
        Me.lbl_LoadCases_Psi2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LoadCases_Psi1
        '
        Me.lbl_LoadCases_Psi1.AutoSize = True
        Me.lbl_LoadCases_Psi1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_LoadCases_Psi1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_LoadCases_Psi1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases_Psi1.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_LoadCases_Psi1.Location = New System.Drawing.Point(338, 0)
        Me.lbl_LoadCases_Psi1.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_LoadCases_Psi1.Name = "lbl_LoadCases_Psi1"
        Me.lbl_LoadCases_Psi1.Size = New System.Drawing.Size(58, 20)
        Me.lbl_LoadCases_Psi1.TabIndex = 8
        Me.lbl_LoadCases_Psi1.Text = "Y1"
        Me.lbl_LoadCases_Psi1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LoadCases_Psi0
        '
        Me.lbl_LoadCases_Psi0.AutoSize = True
        Me.lbl_LoadCases_Psi0.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_LoadCases_Psi0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_LoadCases_Psi0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases_Psi0.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_LoadCases_Psi0.Location = New System.Drawing.Point(280, 0)
        Me.lbl_LoadCases_Psi0.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_LoadCases_Psi0.Name = "lbl_LoadCases_Psi0"
        Me.lbl_LoadCases_Psi0.Size = New System.Drawing.Size(58, 20)
        Me.lbl_LoadCases_Psi0.TabIndex = 7
        Me.lbl_LoadCases_Psi0.Text = "Y0"
        Me.lbl_LoadCases_Psi0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LoadCases_Name
        '
        Me.lbl_LoadCases_Name.AutoSize = True
        Me.lbl_LoadCases_Name.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_LoadCases_Name.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_LoadCases_Name.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases_Name.Location = New System.Drawing.Point(100, 0)
        Me.lbl_LoadCases_Name.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_LoadCases_Name.Name = "lbl_LoadCases_Name"
        Me.lbl_LoadCases_Name.Size = New System.Drawing.Size(180, 20)
        Me.lbl_LoadCases_Name.TabIndex = 6
        Me.lbl_LoadCases_Name.Text = "Name"
        Me.lbl_LoadCases_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LoadCases_Notation
        '
        Me.lbl_LoadCases_Notation.AutoSize = True
        Me.lbl_LoadCases_Notation.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_LoadCases_Notation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_LoadCases_Notation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases_Notation.Location = New System.Drawing.Point(49, 0)
        Me.lbl_LoadCases_Notation.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_LoadCases_Notation.Name = "lbl_LoadCases_Notation"
        Me.lbl_LoadCases_Notation.Size = New System.Drawing.Size(51, 20)
        Me.lbl_LoadCases_Notation.TabIndex = 5
        Me.lbl_LoadCases_Notation.Text = "Notation"
        Me.lbl_LoadCases_Notation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LoadCases_Cases
        '
        Me.lbl_LoadCases_Cases.AutoSize = True
        Me.lbl_LoadCases_Cases.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_LoadCases_Cases.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_LoadCases_Cases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases_Cases.Location = New System.Drawing.Point(0, 0)
        Me.lbl_LoadCases_Cases.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_LoadCases_Cases.Name = "lbl_LoadCases_Cases"
        Me.lbl_LoadCases_Cases.Size = New System.Drawing.Size(49, 20)
        Me.lbl_LoadCases_Cases.TabIndex = 4
        Me.lbl_LoadCases_Cases.Text = "Cases"
        Me.lbl_LoadCases_Cases.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_ConcentratedForces
        '
        Me.grp_ConcentratedForces.Controls.Add(Me.btn_ConcentratedForces_Remove)
        Me.grp_ConcentratedForces.Controls.Add(Me.btn_ConcentatedForces_Add)
        Me.grp_ConcentratedForces.Controls.Add(Me.tpanel_ConcentratedLoads)
        Me.grp_ConcentratedForces.Location = New System.Drawing.Point(6, 6)
        Me.grp_ConcentratedForces.Name = "grp_ConcentratedForces"
        Me.grp_ConcentratedForces.Size = New System.Drawing.Size(201, 196)
        Me.grp_ConcentratedForces.TabIndex = 14
        Me.grp_ConcentratedForces.TabStop = False
        Me.grp_ConcentratedForces.Text = "Concentrated loads"
        '
        'btn_ConcentratedForces_Remove
        '
        Me.btn_ConcentratedForces_Remove.Location = New System.Drawing.Point(110, 166)
        Me.btn_ConcentratedForces_Remove.Name = "btn_ConcentratedForces_Remove"
        Me.btn_ConcentratedForces_Remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_ConcentratedForces_Remove.TabIndex = 20
        Me.btn_ConcentratedForces_Remove.Text = "&Remove"
        Me.btn_ConcentratedForces_Remove.UseVisualStyleBackColor = True
        '
        'btn_ConcentatedForces_Add
        '
        Me.btn_ConcentatedForces_Add.Location = New System.Drawing.Point(29, 166)
        Me.btn_ConcentatedForces_Add.Name = "btn_ConcentatedForces_Add"
        Me.btn_ConcentatedForces_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_ConcentatedForces_Add.TabIndex = 19
        Me.btn_ConcentatedForces_Add.Text = "&Add"
        Me.btn_ConcentatedForces_Add.UseVisualStyleBackColor = True
        '
        'tpanel_ConcentratedLoads
        '
        Me.tpanel_ConcentratedLoads.ColumnCount = 3
        Me.tpanel_ConcentratedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.89349!))
        Me.tpanel_ConcentratedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.46154!))
        Me.tpanel_ConcentratedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 39.64497!))
        Me.tpanel_ConcentratedLoads.Controls.Add(Me.lbl_ConcentatedForces_F, 2, 0)
        Me.tpanel_ConcentratedLoads.Controls.Add(Me.lbl_ConcentatedForces_x, 1, 0)
        Me.tpanel_ConcentratedLoads.Controls.Add(Me.lbl_ConcentatedForces_i, 0, 0)
        Me.tpanel_ConcentratedLoads.Location = New System.Drawing.Point(16, 19)
        Me.tpanel_ConcentratedLoads.Name = "tpanel_ConcentratedLoads"
        Me.tpanel_ConcentratedLoads.RowCount = 7
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads.Size = New System.Drawing.Size(169, 141)
        Me.tpanel_ConcentratedLoads.TabIndex = 15
        '
        'lbl_ConcentatedForces_F
        '
        Me.lbl_ConcentatedForces_F.AutoSize = True
        Me.lbl_ConcentatedForces_F.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_ConcentatedForces_F.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ConcentatedForces_F.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConcentatedForces_F.Location = New System.Drawing.Point(101, 0)
        Me.lbl_ConcentatedForces_F.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_ConcentatedForces_F.Name = "lbl_ConcentatedForces_F"
        Me.lbl_ConcentatedForces_F.Size = New System.Drawing.Size(68, 20)
        Me.lbl_ConcentatedForces_F.TabIndex = 18
        Me.lbl_ConcentatedForces_F.Text = "F (kN)"
        Me.lbl_ConcentatedForces_F.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_ConcentatedForces_x
        '
        Me.lbl_ConcentatedForces_x.AutoSize = True
        Me.lbl_ConcentatedForces_x.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_ConcentatedForces_x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ConcentatedForces_x.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConcentatedForces_x.Location = New System.Drawing.Point(36, 0)
        Me.lbl_ConcentatedForces_x.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_ConcentatedForces_x.Name = "lbl_ConcentatedForces_x"
        Me.lbl_ConcentatedForces_x.Size = New System.Drawing.Size(65, 20)
        Me.lbl_ConcentatedForces_x.TabIndex = 17
        Me.lbl_ConcentatedForces_x.Text = "x (cm)"
        Me.lbl_ConcentatedForces_x.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_ConcentatedForces_i
        '
        Me.lbl_ConcentatedForces_i.AutoSize = True
        Me.lbl_ConcentatedForces_i.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_ConcentatedForces_i.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ConcentatedForces_i.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConcentatedForces_i.Location = New System.Drawing.Point(0, 0)
        Me.lbl_ConcentatedForces_i.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_ConcentatedForces_i.Name = "lbl_ConcentatedForces_i"
        Me.lbl_ConcentatedForces_i.Size = New System.Drawing.Size(36, 20)
        Me.lbl_ConcentatedForces_i.TabIndex = 16
        Me.lbl_ConcentatedForces_i.Text = "i"
        Me.lbl_ConcentatedForces_i.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_DistributedForces
        '
        Me.grp_DistributedForces.Controls.Add(Me.btn_DistributedForces_Remove)
        Me.grp_DistributedForces.Controls.Add(Me.btn_DistributedForces_Add)
        Me.grp_DistributedForces.Controls.Add(Me.tpanel_DistributedLoads)
        Me.grp_DistributedForces.Location = New System.Drawing.Point(213, 6)
        Me.grp_DistributedForces.Name = "grp_DistributedForces"
        Me.grp_DistributedForces.Size = New System.Drawing.Size(398, 196)
        Me.grp_DistributedForces.TabIndex = 39
        Me.grp_DistributedForces.TabStop = False
        Me.grp_DistributedForces.Text = "Distributed loads"
        '
        'btn_DistributedForces_Remove
        '
        Me.btn_DistributedForces_Remove.Location = New System.Drawing.Point(307, 140)
        Me.btn_DistributedForces_Remove.Name = "btn_DistributedForces_Remove"
        Me.btn_DistributedForces_Remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_DistributedForces_Remove.TabIndex = 47
        Me.btn_DistributedForces_Remove.Text = "&Remove"
        Me.btn_DistributedForces_Remove.UseVisualStyleBackColor = True
        '
        'btn_DistributedForces_Add
        '
        Me.btn_DistributedForces_Add.Location = New System.Drawing.Point(226, 140)
        Me.btn_DistributedForces_Add.Name = "btn_DistributedForces_Add"
        Me.btn_DistributedForces_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_DistributedForces_Add.TabIndex = 46
        Me.btn_DistributedForces_Add.Text = "&Add"
        Me.btn_DistributedForces_Add.UseVisualStyleBackColor = True
        '
        'tpanel_DistributedLoads
        '
        Me.tpanel_DistributedLoads.ColumnCount = 5
        Me.tpanel_DistributedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tpanel_DistributedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tpanel_DistributedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tpanel_DistributedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tpanel_DistributedLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 94.0!))
        Me.tpanel_DistributedLoads.Controls.Add(Me.lbl_DistributedForces_x1, 1, 0)
        Me.tpanel_DistributedLoads.Controls.Add(Me.lbl_DistributedForces_i, 0, 0)
        Me.tpanel_DistributedLoads.Controls.Add(Me.lbl_DistributedForces_q2, 4, 0)
        Me.tpanel_DistributedLoads.Controls.Add(Me.lbl_DistributedForces_q1, 2, 0)
        Me.tpanel_DistributedLoads.Controls.Add(Me.lbl_DistributedForces_x2, 3, 0)
        Me.tpanel_DistributedLoads.Location = New System.Drawing.Point(15, 53)
        Me.tpanel_DistributedLoads.Name = "tpanel_DistributedLoads"
        Me.tpanel_DistributedLoads.RowCount = 4
        Me.tpanel_DistributedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads.Size = New System.Drawing.Size(367, 81)
        Me.tpanel_DistributedLoads.TabIndex = 40
        '
        'lbl_DistributedForces_x1
        '
        Me.lbl_DistributedForces_x1.AutoSize = True
        Me.lbl_DistributedForces_x1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_x1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_x1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_x1.Location = New System.Drawing.Point(40, 0)
        Me.lbl_DistributedForces_x1.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_x1.Name = "lbl_DistributedForces_x1"
        Me.lbl_DistributedForces_x1.Size = New System.Drawing.Size(80, 20)
        Me.lbl_DistributedForces_x1.TabIndex = 42
        Me.lbl_DistributedForces_x1.Text = "x1 (cm)"
        Me.lbl_DistributedForces_x1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_i
        '
        Me.lbl_DistributedForces_i.AutoSize = True
        Me.lbl_DistributedForces_i.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_i.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_i.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_i.Location = New System.Drawing.Point(0, 0)
        Me.lbl_DistributedForces_i.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_i.Name = "lbl_DistributedForces_i"
        Me.lbl_DistributedForces_i.Size = New System.Drawing.Size(40, 20)
        Me.lbl_DistributedForces_i.TabIndex = 41
        Me.lbl_DistributedForces_i.Text = "i"
        Me.lbl_DistributedForces_i.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_q2
        '
        Me.lbl_DistributedForces_q2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_q2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_q2.Location = New System.Drawing.Point(280, 0)
        Me.lbl_DistributedForces_q2.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_q2.Name = "lbl_DistributedForces_q2"
        Me.lbl_DistributedForces_q2.Size = New System.Drawing.Size(87, 20)
        Me.lbl_DistributedForces_q2.TabIndex = 45
        Me.lbl_DistributedForces_q2.Text = "q2 (kN/m)"
        Me.lbl_DistributedForces_q2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_q1
        '
        Me.lbl_DistributedForces_q1.AutoSize = True
        Me.lbl_DistributedForces_q1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_q1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_q1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_q1.Location = New System.Drawing.Point(120, 0)
        Me.lbl_DistributedForces_q1.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_q1.Name = "lbl_DistributedForces_q1"
        Me.lbl_DistributedForces_q1.Size = New System.Drawing.Size(80, 20)
        Me.lbl_DistributedForces_q1.TabIndex = 43
        Me.lbl_DistributedForces_q1.Text = "q1 (kN/m)"
        Me.lbl_DistributedForces_q1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_x2
        '
        Me.lbl_DistributedForces_x2.AutoSize = True
        Me.lbl_DistributedForces_x2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_x2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_x2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_x2.Location = New System.Drawing.Point(200, 0)
        Me.lbl_DistributedForces_x2.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_x2.Name = "lbl_DistributedForces_x2"
        Me.lbl_DistributedForces_x2.Size = New System.Drawing.Size(80, 20)
        Me.lbl_DistributedForces_x2.TabIndex = 44
        Me.lbl_DistributedForces_x2.Text = "x2 (cm)"
        Me.lbl_DistributedForces_x2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_AxialForce
        '
        Me.grp_AxialForce.Controls.Add(Me.lbl_AxialForce_Unit)
        Me.grp_AxialForce.Controls.Add(Me.txt_AxialForce_Force)
        Me.grp_AxialForce.Controls.Add(Me.etq_AppuiNGauche)
        Me.grp_AxialForce.Location = New System.Drawing.Point(503, 140)
        Me.grp_AxialForce.Name = "grp_AxialForce"
        Me.grp_AxialForce.Size = New System.Drawing.Size(420, 52)
        Me.grp_AxialForce.TabIndex = 21
        Me.grp_AxialForce.TabStop = False
        Me.grp_AxialForce.Text = "Axial force"
        '
        'lbl_AxialForce_Unit
        '
        Me.lbl_AxialForce_Unit.Location = New System.Drawing.Point(257, 21)
        Me.lbl_AxialForce_Unit.Name = "lbl_AxialForce_Unit"
        Me.lbl_AxialForce_Unit.Size = New System.Drawing.Size(37, 15)
        Me.lbl_AxialForce_Unit.TabIndex = 24
        Me.lbl_AxialForce_Unit.Text = "kN"
        Me.lbl_AxialForce_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_AxialForce_Force
        '
        Me.txt_AxialForce_Force.Location = New System.Drawing.Point(184, 19)
        Me.txt_AxialForce_Force.MaxLength = 10
        Me.txt_AxialForce_Force.Name = "txt_AxialForce_Force"
        Me.txt_AxialForce_Force.Size = New System.Drawing.Size(67, 20)
        Me.txt_AxialForce_Force.TabIndex = 23
        Me.txt_AxialForce_Force.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'etq_AppuiNGauche
        '
        Me.etq_AppuiNGauche.Location = New System.Drawing.Point(69, 21)
        Me.etq_AppuiNGauche.Name = "etq_AppuiNGauche"
        Me.etq_AppuiNGauche.Size = New System.Drawing.Size(109, 15)
        Me.etq_AppuiNGauche.TabIndex = 22
        Me.etq_AppuiNGauche.Text = "Force"
        Me.etq_AppuiNGauche.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_EndMoments
        '
        Me.grp_EndMoments.Controls.Add(Me.lbl_EndMoments_RightUnit)
        Me.grp_EndMoments.Controls.Add(Me.txt_EndMoments_Right)
        Me.grp_EndMoments.Controls.Add(Me.lbl_EndMoments_Right)
        Me.grp_EndMoments.Controls.Add(Me.lbl_EndMoments_LeftUnit)
        Me.grp_EndMoments.Controls.Add(Me.txt_EndMoments_Left)
        Me.grp_EndMoments.Controls.Add(Me.lbl_EndMoments_Left)
        Me.grp_EndMoments.Location = New System.Drawing.Point(617, 6)
        Me.grp_EndMoments.Name = "grp_EndMoments"
        Me.grp_EndMoments.Size = New System.Drawing.Size(273, 96)
        Me.grp_EndMoments.TabIndex = 25
        Me.grp_EndMoments.TabStop = False
        Me.grp_EndMoments.Text = "End moments"
        '
        'lbl_EndMoments_RightUnit
        '
        Me.lbl_EndMoments_RightUnit.Location = New System.Drawing.Point(207, 55)
        Me.lbl_EndMoments_RightUnit.Name = "lbl_EndMoments_RightUnit"
        Me.lbl_EndMoments_RightUnit.Size = New System.Drawing.Size(44, 15)
        Me.lbl_EndMoments_RightUnit.TabIndex = 31
        Me.lbl_EndMoments_RightUnit.Text = "kN.mm"
        Me.lbl_EndMoments_RightUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_EndMoments_Right
        '
        Me.txt_EndMoments_Right.Location = New System.Drawing.Point(134, 53)
        Me.txt_EndMoments_Right.MaxLength = 10
        Me.txt_EndMoments_Right.Name = "txt_EndMoments_Right"
        Me.txt_EndMoments_Right.Size = New System.Drawing.Size(67, 20)
        Me.txt_EndMoments_Right.TabIndex = 30
        Me.txt_EndMoments_Right.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_EndMoments_Right
        '
        Me.lbl_EndMoments_Right.Location = New System.Drawing.Point(19, 55)
        Me.lbl_EndMoments_Right.Name = "lbl_EndMoments_Right"
        Me.lbl_EndMoments_Right.Size = New System.Drawing.Size(109, 15)
        Me.lbl_EndMoments_Right.TabIndex = 29
        Me.lbl_EndMoments_Right.Text = "Right end"
        Me.lbl_EndMoments_Right.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_EndMoments_LeftUnit
        '
        Me.lbl_EndMoments_LeftUnit.Location = New System.Drawing.Point(207, 29)
        Me.lbl_EndMoments_LeftUnit.Name = "lbl_EndMoments_LeftUnit"
        Me.lbl_EndMoments_LeftUnit.Size = New System.Drawing.Size(44, 15)
        Me.lbl_EndMoments_LeftUnit.TabIndex = 28
        Me.lbl_EndMoments_LeftUnit.Text = "kN.mm"
        Me.lbl_EndMoments_LeftUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_EndMoments_Left
        '
        Me.txt_EndMoments_Left.Location = New System.Drawing.Point(134, 27)
        Me.txt_EndMoments_Left.MaxLength = 10
        Me.txt_EndMoments_Left.Name = "txt_EndMoments_Left"
        Me.txt_EndMoments_Left.Size = New System.Drawing.Size(67, 20)
        Me.txt_EndMoments_Left.TabIndex = 27
        Me.txt_EndMoments_Left.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_EndMoments_Left
        '
        Me.lbl_EndMoments_Left.Location = New System.Drawing.Point(19, 29)
        Me.lbl_EndMoments_Left.Name = "lbl_EndMoments_Left"
        Me.lbl_EndMoments_Left.Size = New System.Drawing.Size(109, 15)
        Me.lbl_EndMoments_Left.TabIndex = 26
        Me.lbl_EndMoments_Left.Text = "Left end"
        Me.lbl_EndMoments_Left.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_SurfaceLoad
        '
        Me.grp_SurfaceLoad.Controls.Add(Me.lbl_SurfaceLoad_WidthUnit)
        Me.grp_SurfaceLoad.Controls.Add(Me.txt_SurfaceLoad_Width)
        Me.grp_SurfaceLoad.Controls.Add(Me.lbl_SurfaceLoad_Width)
        Me.grp_SurfaceLoad.Controls.Add(Me.lbl_SurfaceLoad_LoadUnit)
        Me.grp_SurfaceLoad.Controls.Add(Me.txt_SurfaceLoad_Load)
        Me.grp_SurfaceLoad.Controls.Add(Me.lbl_SurfaceLoad_Load)
        Me.grp_SurfaceLoad.Location = New System.Drawing.Point(617, 108)
        Me.grp_SurfaceLoad.Name = "grp_SurfaceLoad"
        Me.grp_SurfaceLoad.Size = New System.Drawing.Size(273, 94)
        Me.grp_SurfaceLoad.TabIndex = 32
        Me.grp_SurfaceLoad.TabStop = False
        Me.grp_SurfaceLoad.Text = "Surface load"
        '
        'lbl_SurfaceLoad_WidthUnit
        '
        Me.lbl_SurfaceLoad_WidthUnit.Location = New System.Drawing.Point(207, 30)
        Me.lbl_SurfaceLoad_WidthUnit.Name = "lbl_SurfaceLoad_WidthUnit"
        Me.lbl_SurfaceLoad_WidthUnit.Size = New System.Drawing.Size(53, 14)
        Me.lbl_SurfaceLoad_WidthUnit.TabIndex = 35
        Me.lbl_SurfaceLoad_WidthUnit.Text = "cm"
        Me.lbl_SurfaceLoad_WidthUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SurfaceLoad_Width
        '
        Me.txt_SurfaceLoad_Width.Location = New System.Drawing.Point(134, 28)
        Me.txt_SurfaceLoad_Width.Name = "txt_SurfaceLoad_Width"
        Me.txt_SurfaceLoad_Width.ReadOnly = True
        Me.txt_SurfaceLoad_Width.Size = New System.Drawing.Size(67, 20)
        Me.txt_SurfaceLoad_Width.TabIndex = 34
        Me.txt_SurfaceLoad_Width.TabStop = False
        Me.txt_SurfaceLoad_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SurfaceLoad_Width
        '
        Me.lbl_SurfaceLoad_Width.Location = New System.Drawing.Point(19, 28)
        Me.lbl_SurfaceLoad_Width.Name = "lbl_SurfaceLoad_Width"
        Me.lbl_SurfaceLoad_Width.Size = New System.Drawing.Size(109, 19)
        Me.lbl_SurfaceLoad_Width.TabIndex = 33
        Me.lbl_SurfaceLoad_Width.Text = "Width of application"
        Me.lbl_SurfaceLoad_Width.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SurfaceLoad_LoadUnit
        '
        Me.lbl_SurfaceLoad_LoadUnit.Location = New System.Drawing.Point(207, 53)
        Me.lbl_SurfaceLoad_LoadUnit.Name = "lbl_SurfaceLoad_LoadUnit"
        Me.lbl_SurfaceLoad_LoadUnit.Size = New System.Drawing.Size(53, 18)
        Me.lbl_SurfaceLoad_LoadUnit.TabIndex = 38
        Me.lbl_SurfaceLoad_LoadUnit.Text = "kN/mm2"
        Me.lbl_SurfaceLoad_LoadUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SurfaceLoad_Load
        '
        Me.txt_SurfaceLoad_Load.Location = New System.Drawing.Point(134, 54)
        Me.txt_SurfaceLoad_Load.MaxLength = 10
        Me.txt_SurfaceLoad_Load.Name = "txt_SurfaceLoad_Load"
        Me.txt_SurfaceLoad_Load.Size = New System.Drawing.Size(67, 20)
        Me.txt_SurfaceLoad_Load.TabIndex = 37
        Me.txt_SurfaceLoad_Load.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SurfaceLoad_Load
        '
        Me.lbl_SurfaceLoad_Load.Location = New System.Drawing.Point(22, 56)
        Me.lbl_SurfaceLoad_Load.Name = "lbl_SurfaceLoad_Load"
        Me.lbl_SurfaceLoad_Load.Size = New System.Drawing.Size(106, 15)
        Me.lbl_SurfaceLoad_Load.TabIndex = 36
        Me.lbl_SurfaceLoad_Load.Text = "Uniform load"
        Me.lbl_SurfaceLoad_Load.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_MaxMinValues
        '
        Me.grp_MaxMinValues.Controls.Add(Me.tpanel_InternalForces)
        Me.grp_MaxMinValues.Location = New System.Drawing.Point(503, 13)
        Me.grp_MaxMinValues.Name = "grp_MaxMinValues"
        Me.grp_MaxMinValues.Size = New System.Drawing.Size(420, 121)
        Me.grp_MaxMinValues.TabIndex = 48
        Me.grp_MaxMinValues.TabStop = False
        '
        'tpanel_InternalForces
        '
        Me.tpanel_InternalForces.ColumnCount = 6
        Me.tpanel_InternalForces.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.23077!))
        Me.tpanel_InternalForces.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.83333!))
        Me.tpanel_InternalForces.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.60674!))
        Me.tpanel_InternalForces.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.04494!))
        Me.tpanel_InternalForces.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.23077!))
        Me.tpanel_InternalForces.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.53846!))
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmin_Unit, 2, 3)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmax, 0, 0)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Vmin, 1, 3)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Mmax, 1, 0)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmin, 0, 3)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmax_Unit, 2, 0)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmax, 0, 2)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Vmax, 1, 2)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmax_Unit, 2, 2)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmax_position, 3, 0)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Mmax_position, 4, 0)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmax_Position_Unit, 5, 0)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmin_position, 3, 3)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Vmin_position, 4, 3)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmax_position, 3, 2)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmin_Position_Unit, 5, 3)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmin, 0, 1)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Vmax_position, 4, 2)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Mmin, 1, 1)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmin_Unit, 2, 1)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Vmax_Position_Unit, 5, 2)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmin_position, 3, 1)
        Me.tpanel_InternalForces.Controls.Add(Me.txt_Mmin_position, 4, 1)
        Me.tpanel_InternalForces.Controls.Add(Me.lbl_Mmin_Position_Unit, 5, 1)
        Me.tpanel_InternalForces.Location = New System.Drawing.Point(25, 19)
        Me.tpanel_InternalForces.Name = "tpanel_InternalForces"
        Me.tpanel_InternalForces.RowCount = 4
        Me.tpanel_InternalForces.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_InternalForces.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_InternalForces.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_InternalForces.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_InternalForces.Size = New System.Drawing.Size(365, 87)
        Me.tpanel_InternalForces.TabIndex = 49
        '
        'lbl_Vmin_Unit
        '
        Me.lbl_Vmin_Unit.AutoSize = True
        Me.lbl_Vmin_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Vmin_Unit.Location = New System.Drawing.Point(146, 63)
        Me.lbl_Vmin_Unit.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Vmin_Unit.Name = "lbl_Vmin_Unit"
        Me.lbl_Vmin_Unit.Size = New System.Drawing.Size(21, 24)
        Me.lbl_Vmin_Unit.TabIndex = 70
        Me.lbl_Vmin_Unit.Text = "kN"
        Me.lbl_Vmin_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Mmax
        '
        Me.lbl_Mmax.AutoSize = True
        Me.lbl_Mmax.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Mmax.Location = New System.Drawing.Point(23, 0)
        Me.lbl_Mmax.Name = "lbl_Mmax"
        Me.lbl_Mmax.Size = New System.Drawing.Size(44, 21)
        Me.lbl_Mmax.TabIndex = 50
        Me.lbl_Mmax.Text = "Mmax ="
        Me.lbl_Mmax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Vmin
        '
        Me.txt_Vmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Vmin.Location = New System.Drawing.Point(70, 63)
        Me.txt_Vmin.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Vmin.Name = "txt_Vmin"
        Me.txt_Vmin.ReadOnly = True
        Me.txt_Vmin.Size = New System.Drawing.Size(76, 20)
        Me.txt_Vmin.TabIndex = 69
        Me.txt_Vmin.TabStop = False
        Me.txt_Vmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Mmax
        '
        Me.txt_Mmax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Mmax.Location = New System.Drawing.Point(70, 0)
        Me.txt_Mmax.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Mmax.Name = "txt_Mmax"
        Me.txt_Mmax.ReadOnly = True
        Me.txt_Mmax.Size = New System.Drawing.Size(76, 20)
        Me.txt_Mmax.TabIndex = 51
        Me.txt_Mmax.TabStop = False
        Me.txt_Mmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vmin
        '
        Me.lbl_Vmin.AutoSize = True
        Me.lbl_Vmin.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Vmin.Location = New System.Drawing.Point(28, 63)
        Me.lbl_Vmin.Name = "lbl_Vmin"
        Me.lbl_Vmin.Size = New System.Drawing.Size(39, 24)
        Me.lbl_Vmin.TabIndex = 68
        Me.lbl_Vmin.Text = "Vmin ="
        Me.lbl_Vmin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Mmax_Unit
        '
        Me.lbl_Mmax_Unit.AutoSize = True
        Me.lbl_Mmax_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Mmax_Unit.Location = New System.Drawing.Point(146, 0)
        Me.lbl_Mmax_Unit.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Mmax_Unit.Name = "lbl_Mmax_Unit"
        Me.lbl_Mmax_Unit.Size = New System.Drawing.Size(29, 21)
        Me.lbl_Mmax_Unit.TabIndex = 52
        Me.lbl_Mmax_Unit.Text = "kNm"
        Me.lbl_Mmax_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Vmax
        '
        Me.lbl_Vmax.AutoSize = True
        Me.lbl_Vmax.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Vmax.Location = New System.Drawing.Point(25, 42)
        Me.lbl_Vmax.Name = "lbl_Vmax"
        Me.lbl_Vmax.Size = New System.Drawing.Size(42, 21)
        Me.lbl_Vmax.TabIndex = 62
        Me.lbl_Vmax.Text = "Vmax ="
        Me.lbl_Vmax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Vmax
        '
        Me.txt_Vmax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Vmax.Location = New System.Drawing.Point(70, 42)
        Me.txt_Vmax.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Vmax.Name = "txt_Vmax"
        Me.txt_Vmax.ReadOnly = True
        Me.txt_Vmax.Size = New System.Drawing.Size(76, 20)
        Me.txt_Vmax.TabIndex = 63
        Me.txt_Vmax.TabStop = False
        Me.txt_Vmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vmax_Unit
        '
        Me.lbl_Vmax_Unit.AutoSize = True
        Me.lbl_Vmax_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Vmax_Unit.Location = New System.Drawing.Point(146, 42)
        Me.lbl_Vmax_Unit.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Vmax_Unit.Name = "lbl_Vmax_Unit"
        Me.lbl_Vmax_Unit.Size = New System.Drawing.Size(21, 21)
        Me.lbl_Vmax_Unit.TabIndex = 64
        Me.lbl_Vmax_Unit.Text = "kN"
        Me.lbl_Vmax_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Mmax_position
        '
        Me.lbl_Mmax_position.AutoSize = True
        Me.lbl_Mmax_position.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Mmax_position.Location = New System.Drawing.Point(214, 0)
        Me.lbl_Mmax_position.Name = "lbl_Mmax_position"
        Me.lbl_Mmax_position.Size = New System.Drawing.Size(33, 21)
        Me.lbl_Mmax_position.TabIndex = 53
        Me.lbl_Mmax_position.Text = "at x ="
        Me.lbl_Mmax_position.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Mmax_position
        '
        Me.txt_Mmax_position.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Mmax_position.Location = New System.Drawing.Point(250, 0)
        Me.txt_Mmax_position.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Mmax_position.Name = "txt_Mmax_position"
        Me.txt_Mmax_position.ReadOnly = True
        Me.txt_Mmax_position.Size = New System.Drawing.Size(70, 20)
        Me.txt_Mmax_position.TabIndex = 54
        Me.txt_Mmax_position.TabStop = False
        Me.txt_Mmax_position.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Mmax_Position_Unit
        '
        Me.lbl_Mmax_Position_Unit.AutoSize = True
        Me.lbl_Mmax_Position_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Mmax_Position_Unit.Location = New System.Drawing.Point(323, 0)
        Me.lbl_Mmax_Position_Unit.Name = "lbl_Mmax_Position_Unit"
        Me.lbl_Mmax_Position_Unit.Size = New System.Drawing.Size(15, 21)
        Me.lbl_Mmax_Position_Unit.TabIndex = 55
        Me.lbl_Mmax_Position_Unit.Text = "m"
        Me.lbl_Mmax_Position_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Vmin_position
        '
        Me.lbl_Vmin_position.AutoSize = True
        Me.lbl_Vmin_position.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Vmin_position.Location = New System.Drawing.Point(214, 63)
        Me.lbl_Vmin_position.Name = "lbl_Vmin_position"
        Me.lbl_Vmin_position.Size = New System.Drawing.Size(33, 24)
        Me.lbl_Vmin_position.TabIndex = 71
        Me.lbl_Vmin_position.Text = "at x ="
        Me.lbl_Vmin_position.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Vmin_position
        '
        Me.txt_Vmin_position.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Vmin_position.Location = New System.Drawing.Point(250, 63)
        Me.txt_Vmin_position.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Vmin_position.Name = "txt_Vmin_position"
        Me.txt_Vmin_position.ReadOnly = True
        Me.txt_Vmin_position.Size = New System.Drawing.Size(70, 20)
        Me.txt_Vmin_position.TabIndex = 72
        Me.txt_Vmin_position.TabStop = False
        Me.txt_Vmin_position.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vmax_position
        '
        Me.lbl_Vmax_position.AutoSize = True
        Me.lbl_Vmax_position.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Vmax_position.Location = New System.Drawing.Point(214, 42)
        Me.lbl_Vmax_position.Name = "lbl_Vmax_position"
        Me.lbl_Vmax_position.Size = New System.Drawing.Size(33, 21)
        Me.lbl_Vmax_position.TabIndex = 65
        Me.lbl_Vmax_position.Text = "at x ="
        Me.lbl_Vmax_position.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Vmin_Position_Unit
        '
        Me.lbl_Vmin_Position_Unit.AutoSize = True
        Me.lbl_Vmin_Position_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Vmin_Position_Unit.Location = New System.Drawing.Point(323, 63)
        Me.lbl_Vmin_Position_Unit.Name = "lbl_Vmin_Position_Unit"
        Me.lbl_Vmin_Position_Unit.Size = New System.Drawing.Size(15, 24)
        Me.lbl_Vmin_Position_Unit.TabIndex = 73
        Me.lbl_Vmin_Position_Unit.Text = "m"
        Me.lbl_Vmin_Position_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Mmin
        '
        Me.lbl_Mmin.AutoSize = True
        Me.lbl_Mmin.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Mmin.Location = New System.Drawing.Point(26, 21)
        Me.lbl_Mmin.Name = "lbl_Mmin"
        Me.lbl_Mmin.Size = New System.Drawing.Size(41, 21)
        Me.lbl_Mmin.TabIndex = 56
        Me.lbl_Mmin.Text = "Mmin ="
        Me.lbl_Mmin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Vmax_position
        '
        Me.txt_Vmax_position.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Vmax_position.Location = New System.Drawing.Point(250, 42)
        Me.txt_Vmax_position.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Vmax_position.Name = "txt_Vmax_position"
        Me.txt_Vmax_position.ReadOnly = True
        Me.txt_Vmax_position.Size = New System.Drawing.Size(70, 20)
        Me.txt_Vmax_position.TabIndex = 66
        Me.txt_Vmax_position.TabStop = False
        Me.txt_Vmax_position.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Mmin
        '
        Me.txt_Mmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Mmin.Location = New System.Drawing.Point(70, 21)
        Me.txt_Mmin.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Mmin.Name = "txt_Mmin"
        Me.txt_Mmin.ReadOnly = True
        Me.txt_Mmin.Size = New System.Drawing.Size(76, 20)
        Me.txt_Mmin.TabIndex = 57
        Me.txt_Mmin.TabStop = False
        Me.txt_Mmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Mmin_Unit
        '
        Me.lbl_Mmin_Unit.AutoSize = True
        Me.lbl_Mmin_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Mmin_Unit.Location = New System.Drawing.Point(146, 21)
        Me.lbl_Mmin_Unit.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Mmin_Unit.Name = "lbl_Mmin_Unit"
        Me.lbl_Mmin_Unit.Size = New System.Drawing.Size(29, 21)
        Me.lbl_Mmin_Unit.TabIndex = 58
        Me.lbl_Mmin_Unit.Text = "kNm"
        Me.lbl_Mmin_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Vmax_Position_Unit
        '
        Me.lbl_Vmax_Position_Unit.AutoSize = True
        Me.lbl_Vmax_Position_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Vmax_Position_Unit.Location = New System.Drawing.Point(323, 42)
        Me.lbl_Vmax_Position_Unit.Name = "lbl_Vmax_Position_Unit"
        Me.lbl_Vmax_Position_Unit.Size = New System.Drawing.Size(15, 21)
        Me.lbl_Vmax_Position_Unit.TabIndex = 67
        Me.lbl_Vmax_Position_Unit.Text = "m"
        Me.lbl_Vmax_Position_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Mmin_position
        '
        Me.lbl_Mmin_position.AutoSize = True
        Me.lbl_Mmin_position.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Mmin_position.Location = New System.Drawing.Point(214, 21)
        Me.lbl_Mmin_position.Name = "lbl_Mmin_position"
        Me.lbl_Mmin_position.Size = New System.Drawing.Size(33, 21)
        Me.lbl_Mmin_position.TabIndex = 59
        Me.lbl_Mmin_position.Text = "at x ="
        Me.lbl_Mmin_position.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Mmin_position
        '
        Me.txt_Mmin_position.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Mmin_position.Location = New System.Drawing.Point(250, 21)
        Me.txt_Mmin_position.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Mmin_position.Name = "txt_Mmin_position"
        Me.txt_Mmin_position.ReadOnly = True
        Me.txt_Mmin_position.Size = New System.Drawing.Size(70, 20)
        Me.txt_Mmin_position.TabIndex = 60
        Me.txt_Mmin_position.TabStop = False
        Me.txt_Mmin_position.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Mmin_Position_Unit
        '
        Me.lbl_Mmin_Position_Unit.AutoSize = True
        Me.lbl_Mmin_Position_Unit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Mmin_Position_Unit.Location = New System.Drawing.Point(323, 21)
        Me.lbl_Mmin_Position_Unit.Name = "lbl_Mmin_Position_Unit"
        Me.lbl_Mmin_Position_Unit.Size = New System.Drawing.Size(15, 21)
        Me.lbl_Mmin_Position_Unit.TabIndex = 61
        Me.lbl_Mmin_Position_Unit.Text = "m"
        Me.lbl_Mmin_Position_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grp_Loads_Member
        '
        Me.grp_Loads_Member.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grp_Loads_Member.Controls.Add(Me.Toolbar_Loads)
        Me.grp_Loads_Member.Controls.Add(Me.pic_Loads)
        Me.grp_Loads_Member.Location = New System.Drawing.Point(12, 434)
        Me.grp_Loads_Member.Name = "grp_Loads_Member"
        Me.grp_Loads_Member.Size = New System.Drawing.Size(911, 268)
        Me.grp_Loads_Member.TabIndex = 74
        Me.grp_Loads_Member.TabStop = False
        '
        'Toolbar_Loads
        '
        Me.Toolbar_Loads.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Toolbar_Loads.AutoSize = False
        Me.Toolbar_Loads.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Toolbar_Loads.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar_Loads.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar_Loads.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Toolbar_Loads.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_BendingMoment_Inactive, Me.btn_BendingMoment_Active, Me.btn_ShearForce_Inactive, Me.btn_ShearForce_Active})
        Me.Toolbar_Loads.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.Toolbar_Loads.Location = New System.Drawing.Point(3, 12)
        Me.Toolbar_Loads.Name = "Toolbar_Loads"
        Me.Toolbar_Loads.Size = New System.Drawing.Size(32, 252)
        Me.Toolbar_Loads.TabIndex = 75
        Me.Toolbar_Loads.Text = "ToolStrip1"
        '
        'btn_BendingMoment_Inactive
        '
        Me.btn_BendingMoment_Inactive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_BendingMoment_Inactive.Image = CType(resources.GetObject("btn_BendingMoment_Inactive.Image"), System.Drawing.Image)
        Me.btn_BendingMoment_Inactive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_BendingMoment_Inactive.Name = "btn_BendingMoment_Inactive"
        Me.btn_BendingMoment_Inactive.Size = New System.Drawing.Size(30, 28)
        Me.btn_BendingMoment_Inactive.Text = "ToolStripButton1"
        '
        'btn_BendingMoment_Active
        '
        Me.btn_BendingMoment_Active.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_BendingMoment_Active.Image = CType(resources.GetObject("btn_BendingMoment_Active.Image"), System.Drawing.Image)
        Me.btn_BendingMoment_Active.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_BendingMoment_Active.Name = "btn_BendingMoment_Active"
        Me.btn_BendingMoment_Active.Size = New System.Drawing.Size(30, 28)
        Me.btn_BendingMoment_Active.Text = "ToolStripButton1"
        '
        'btn_ShearForce_Inactive
        '
        Me.btn_ShearForce_Inactive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ShearForce_Inactive.Image = CType(resources.GetObject("btn_ShearForce_Inactive.Image"), System.Drawing.Image)
        Me.btn_ShearForce_Inactive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ShearForce_Inactive.Name = "btn_ShearForce_Inactive"
        Me.btn_ShearForce_Inactive.Size = New System.Drawing.Size(30, 28)
        Me.btn_ShearForce_Inactive.Text = "ToolStripButton2"
        '
        'btn_ShearForce_Active
        '
        Me.btn_ShearForce_Active.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ShearForce_Active.Image = CType(resources.GetObject("btn_ShearForce_Active.Image"), System.Drawing.Image)
        Me.btn_ShearForce_Active.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ShearForce_Active.Name = "btn_ShearForce_Active"
        Me.btn_ShearForce_Active.Size = New System.Drawing.Size(30, 28)
        Me.btn_ShearForce_Active.Text = "ToolStripButton2"
        '
        'pic_Loads
        '
        Me.pic_Loads.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_Loads.BackColor = System.Drawing.SystemColors.Control
        Me.pic_Loads.Location = New System.Drawing.Point(38, 12)
        Me.pic_Loads.Name = "pic_Loads"
        Me.pic_Loads.Size = New System.Drawing.Size(867, 252)
        Me.pic_Loads.TabIndex = 0
        Me.pic_Loads.TabStop = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(848, 708)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 76
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(767, 708)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'err_LoadCases
        '
        Me.err_LoadCases.ContainerControl = Me
        '
        'hlp_Loads
        '
        '
        'tab_BendingAxis
        '
        Me.tab_BendingAxis.Controls.Add(Me.tab_yy)
        Me.tab_BendingAxis.Controls.Add(Me.tab_zz)
        Me.tab_BendingAxis.Location = New System.Drawing.Point(11, 198)
        Me.tab_BendingAxis.Name = "tab_BendingAxis"
        Me.tab_BendingAxis.SelectedIndex = 0
        Me.tab_BendingAxis.Size = New System.Drawing.Size(911, 234)
        Me.tab_BendingAxis.TabIndex = 77
        '
        'tab_yy
        '
        Me.tab_yy.BackColor = System.Drawing.SystemColors.Control
        Me.tab_yy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_yy.Controls.Add(Me.grp_ConcentratedForces)
        Me.tab_yy.Controls.Add(Me.grp_DistributedForces)
        Me.tab_yy.Controls.Add(Me.grp_EndMoments)
        Me.tab_yy.Controls.Add(Me.grp_SurfaceLoad)
        Me.tab_yy.Location = New System.Drawing.Point(4, 22)
        Me.tab_yy.Name = "tab_yy"
        Me.tab_yy.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_yy.Size = New System.Drawing.Size(903, 208)
        Me.tab_yy.TabIndex = 0
        Me.tab_yy.Text = "y-y"
        '
        'tab_zz
        '
        Me.tab_zz.BackColor = System.Drawing.SystemColors.Control
        Me.tab_zz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_zz.Controls.Add(Me.grp_ConcentratedForces_zz)
        Me.tab_zz.Controls.Add(Me.grp_DistributedForces_zz)
        Me.tab_zz.Controls.Add(Me.grp_EndMoments_zz)
        Me.tab_zz.Controls.Add(Me.grp_SurfaceLoad_zz)
        Me.tab_zz.Location = New System.Drawing.Point(4, 22)
        Me.tab_zz.Name = "tab_zz"
        Me.tab_zz.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_zz.Size = New System.Drawing.Size(903, 208)
        Me.tab_zz.TabIndex = 1
        Me.tab_zz.Text = "z-z"
        '
        'grp_ConcentratedForces_zz
        '
        Me.grp_ConcentratedForces_zz.Controls.Add(Me.btn_ConcentratedForces_zz_Remove)
        Me.grp_ConcentratedForces_zz.Controls.Add(Me.btn_ConcentatedForces_zz_Add)
        Me.grp_ConcentratedForces_zz.Controls.Add(Me.tpanel_ConcentratedLoads_zz)
        Me.grp_ConcentratedForces_zz.Location = New System.Drawing.Point(6, 6)
        Me.grp_ConcentratedForces_zz.Name = "grp_ConcentratedForces_zz"
        Me.grp_ConcentratedForces_zz.Size = New System.Drawing.Size(201, 196)
        Me.grp_ConcentratedForces_zz.TabIndex = 40
        Me.grp_ConcentratedForces_zz.TabStop = False
        Me.grp_ConcentratedForces_zz.Text = "Concentrated loads"
        '
        'btn_ConcentratedForces_zz_Remove
        '
        Me.btn_ConcentratedForces_zz_Remove.Location = New System.Drawing.Point(110, 166)
        Me.btn_ConcentratedForces_zz_Remove.Name = "btn_ConcentratedForces_zz_Remove"
        Me.btn_ConcentratedForces_zz_Remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_ConcentratedForces_zz_Remove.TabIndex = 20
        Me.btn_ConcentratedForces_zz_Remove.Text = "&Remove"
        Me.btn_ConcentratedForces_zz_Remove.UseVisualStyleBackColor = True
        '
        'btn_ConcentatedForces_zz_Add
        '
        Me.btn_ConcentatedForces_zz_Add.Location = New System.Drawing.Point(29, 166)
        Me.btn_ConcentatedForces_zz_Add.Name = "btn_ConcentatedForces_zz_Add"
        Me.btn_ConcentatedForces_zz_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_ConcentatedForces_zz_Add.TabIndex = 19
        Me.btn_ConcentatedForces_zz_Add.Text = "&Add"
        Me.btn_ConcentatedForces_zz_Add.UseVisualStyleBackColor = True
        '
        'tpanel_ConcentratedLoads_zz
        '
        Me.tpanel_ConcentratedLoads_zz.ColumnCount = 3
        Me.tpanel_ConcentratedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.89349!))
        Me.tpanel_ConcentratedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.46154!))
        Me.tpanel_ConcentratedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 39.64497!))
        Me.tpanel_ConcentratedLoads_zz.Controls.Add(Me.lbl_ConcentatedForces_zz_F, 2, 0)
        Me.tpanel_ConcentratedLoads_zz.Controls.Add(Me.lbl_ConcentatedForces_zz_x, 1, 0)
        Me.tpanel_ConcentratedLoads_zz.Controls.Add(Me.lbl_ConcentatedForces_zz_i, 0, 0)
        Me.tpanel_ConcentratedLoads_zz.Location = New System.Drawing.Point(16, 19)
        Me.tpanel_ConcentratedLoads_zz.Name = "tpanel_ConcentratedLoads_zz"
        Me.tpanel_ConcentratedLoads_zz.RowCount = 7
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tpanel_ConcentratedLoads_zz.Size = New System.Drawing.Size(169, 141)
        Me.tpanel_ConcentratedLoads_zz.TabIndex = 15
        '
        'lbl_ConcentatedForces_zz_F
        '
        Me.lbl_ConcentatedForces_zz_F.AutoSize = True
        Me.lbl_ConcentatedForces_zz_F.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_ConcentatedForces_zz_F.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ConcentatedForces_zz_F.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConcentatedForces_zz_F.Location = New System.Drawing.Point(101, 0)
        Me.lbl_ConcentatedForces_zz_F.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_ConcentatedForces_zz_F.Name = "lbl_ConcentatedForces_zz_F"
        Me.lbl_ConcentatedForces_zz_F.Size = New System.Drawing.Size(68, 20)
        Me.lbl_ConcentatedForces_zz_F.TabIndex = 18
        Me.lbl_ConcentatedForces_zz_F.Text = "F (kN)"
        Me.lbl_ConcentatedForces_zz_F.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_ConcentatedForces_zz_x
        '
        Me.lbl_ConcentatedForces_zz_x.AutoSize = True
        Me.lbl_ConcentatedForces_zz_x.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_ConcentatedForces_zz_x.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ConcentatedForces_zz_x.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConcentatedForces_zz_x.Location = New System.Drawing.Point(36, 0)
        Me.lbl_ConcentatedForces_zz_x.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_ConcentatedForces_zz_x.Name = "lbl_ConcentatedForces_zz_x"
        Me.lbl_ConcentatedForces_zz_x.Size = New System.Drawing.Size(65, 20)
        Me.lbl_ConcentatedForces_zz_x.TabIndex = 17
        Me.lbl_ConcentatedForces_zz_x.Text = "x (cm)"
        Me.lbl_ConcentatedForces_zz_x.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_ConcentatedForces_zz_i
        '
        Me.lbl_ConcentatedForces_zz_i.AutoSize = True
        Me.lbl_ConcentatedForces_zz_i.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_ConcentatedForces_zz_i.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ConcentatedForces_zz_i.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConcentatedForces_zz_i.Location = New System.Drawing.Point(0, 0)
        Me.lbl_ConcentatedForces_zz_i.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_ConcentatedForces_zz_i.Name = "lbl_ConcentatedForces_zz_i"
        Me.lbl_ConcentatedForces_zz_i.Size = New System.Drawing.Size(36, 20)
        Me.lbl_ConcentatedForces_zz_i.TabIndex = 16
        Me.lbl_ConcentatedForces_zz_i.Text = "i"
        Me.lbl_ConcentatedForces_zz_i.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_DistributedForces_zz
        '
        Me.grp_DistributedForces_zz.Controls.Add(Me.btn_DistributedForces_zz_Remove)
        Me.grp_DistributedForces_zz.Controls.Add(Me.btn_DistributedForces_zz_Add)
        Me.grp_DistributedForces_zz.Controls.Add(Me.tpanel_DistributedLoads_zz)
        Me.grp_DistributedForces_zz.Location = New System.Drawing.Point(213, 6)
        Me.grp_DistributedForces_zz.Name = "grp_DistributedForces_zz"
        Me.grp_DistributedForces_zz.Size = New System.Drawing.Size(398, 196)
        Me.grp_DistributedForces_zz.TabIndex = 43
        Me.grp_DistributedForces_zz.TabStop = False
        Me.grp_DistributedForces_zz.Text = "Distributed loads"
        '
        'btn_DistributedForces_zz_Remove
        '
        Me.btn_DistributedForces_zz_Remove.Location = New System.Drawing.Point(307, 140)
        Me.btn_DistributedForces_zz_Remove.Name = "btn_DistributedForces_zz_Remove"
        Me.btn_DistributedForces_zz_Remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_DistributedForces_zz_Remove.TabIndex = 47
        Me.btn_DistributedForces_zz_Remove.Text = "&Remove"
        Me.btn_DistributedForces_zz_Remove.UseVisualStyleBackColor = True
        '
        'btn_DistributedForces_zz_Add
        '
        Me.btn_DistributedForces_zz_Add.Location = New System.Drawing.Point(226, 140)
        Me.btn_DistributedForces_zz_Add.Name = "btn_DistributedForces_zz_Add"
        Me.btn_DistributedForces_zz_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_DistributedForces_zz_Add.TabIndex = 46
        Me.btn_DistributedForces_zz_Add.Text = "&Add"
        Me.btn_DistributedForces_zz_Add.UseVisualStyleBackColor = True
        '
        'tpanel_DistributedLoads_zz
        '
        Me.tpanel_DistributedLoads_zz.ColumnCount = 5
        Me.tpanel_DistributedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tpanel_DistributedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tpanel_DistributedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tpanel_DistributedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tpanel_DistributedLoads_zz.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 94.0!))
        Me.tpanel_DistributedLoads_zz.Controls.Add(Me.lbl_DistributedForces_zz_x1, 1, 0)
        Me.tpanel_DistributedLoads_zz.Controls.Add(Me.lbl_DistributedForces_zz_i, 0, 0)
        Me.tpanel_DistributedLoads_zz.Controls.Add(Me.lbl_DistributedForces_zz_q2, 4, 0)
        Me.tpanel_DistributedLoads_zz.Controls.Add(Me.lbl_DistributedForces_zz_q1, 2, 0)
        Me.tpanel_DistributedLoads_zz.Controls.Add(Me.lbl_DistributedForces_zz_x2, 3, 0)
        Me.tpanel_DistributedLoads_zz.Location = New System.Drawing.Point(15, 53)
        Me.tpanel_DistributedLoads_zz.Name = "tpanel_DistributedLoads_zz"
        Me.tpanel_DistributedLoads_zz.RowCount = 4
        Me.tpanel_DistributedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads_zz.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tpanel_DistributedLoads_zz.Size = New System.Drawing.Size(367, 81)
        Me.tpanel_DistributedLoads_zz.TabIndex = 40
        '
        'lbl_DistributedForces_zz_x1
        '
        Me.lbl_DistributedForces_zz_x1.AutoSize = True
        Me.lbl_DistributedForces_zz_x1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_zz_x1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_zz_x1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_zz_x1.Location = New System.Drawing.Point(40, 0)
        Me.lbl_DistributedForces_zz_x1.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_zz_x1.Name = "lbl_DistributedForces_zz_x1"
        Me.lbl_DistributedForces_zz_x1.Size = New System.Drawing.Size(80, 20)
        Me.lbl_DistributedForces_zz_x1.TabIndex = 42
        Me.lbl_DistributedForces_zz_x1.Text = "x1 (cm)"
        Me.lbl_DistributedForces_zz_x1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_zz_i
        '
        Me.lbl_DistributedForces_zz_i.AutoSize = True
        Me.lbl_DistributedForces_zz_i.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_zz_i.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_zz_i.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_zz_i.Location = New System.Drawing.Point(0, 0)
        Me.lbl_DistributedForces_zz_i.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_zz_i.Name = "lbl_DistributedForces_zz_i"
        Me.lbl_DistributedForces_zz_i.Size = New System.Drawing.Size(40, 20)
        Me.lbl_DistributedForces_zz_i.TabIndex = 41
        Me.lbl_DistributedForces_zz_i.Text = "i"
        Me.lbl_DistributedForces_zz_i.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_zz_q2
        '
        Me.lbl_DistributedForces_zz_q2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_zz_q2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_zz_q2.Location = New System.Drawing.Point(280, 0)
        Me.lbl_DistributedForces_zz_q2.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_zz_q2.Name = "lbl_DistributedForces_zz_q2"
        Me.lbl_DistributedForces_zz_q2.Size = New System.Drawing.Size(87, 20)
        Me.lbl_DistributedForces_zz_q2.TabIndex = 45
        Me.lbl_DistributedForces_zz_q2.Text = "q2 (kN/m)"
        Me.lbl_DistributedForces_zz_q2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_zz_q1
        '
        Me.lbl_DistributedForces_zz_q1.AutoSize = True
        Me.lbl_DistributedForces_zz_q1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_zz_q1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_zz_q1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_zz_q1.Location = New System.Drawing.Point(120, 0)
        Me.lbl_DistributedForces_zz_q1.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_zz_q1.Name = "lbl_DistributedForces_zz_q1"
        Me.lbl_DistributedForces_zz_q1.Size = New System.Drawing.Size(80, 20)
        Me.lbl_DistributedForces_zz_q1.TabIndex = 43
        Me.lbl_DistributedForces_zz_q1.Text = "q1 (kN/m)"
        Me.lbl_DistributedForces_zz_q1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DistributedForces_zz_x2
        '
        Me.lbl_DistributedForces_zz_x2.AutoSize = True
        Me.lbl_DistributedForces_zz_x2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl_DistributedForces_zz_x2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_DistributedForces_zz_x2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DistributedForces_zz_x2.Location = New System.Drawing.Point(200, 0)
        Me.lbl_DistributedForces_zz_x2.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_DistributedForces_zz_x2.Name = "lbl_DistributedForces_zz_x2"
        Me.lbl_DistributedForces_zz_x2.Size = New System.Drawing.Size(80, 20)
        Me.lbl_DistributedForces_zz_x2.TabIndex = 44
        Me.lbl_DistributedForces_zz_x2.Text = "x2 (cm)"
        Me.lbl_DistributedForces_zz_x2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp_EndMoments_zz
        '
        Me.grp_EndMoments_zz.Controls.Add(Me.lbl_EndMoments_zz_RightUnit)
        Me.grp_EndMoments_zz.Controls.Add(Me.txt_EndMoments_zz_Right)
        Me.grp_EndMoments_zz.Controls.Add(Me.lbl_EndMoments_zz_Right)
        Me.grp_EndMoments_zz.Controls.Add(Me.lbl_EndMoments_zz_LeftUnit)
        Me.grp_EndMoments_zz.Controls.Add(Me.txt_EndMoments_zz_Left)
        Me.grp_EndMoments_zz.Controls.Add(Me.lbl_EndMoments_zz_Left)
        Me.grp_EndMoments_zz.Location = New System.Drawing.Point(617, 6)
        Me.grp_EndMoments_zz.Name = "grp_EndMoments_zz"
        Me.grp_EndMoments_zz.Size = New System.Drawing.Size(273, 96)
        Me.grp_EndMoments_zz.TabIndex = 41
        Me.grp_EndMoments_zz.TabStop = False
        Me.grp_EndMoments_zz.Text = "End moments"
        '
        'lbl_EndMoments_zz_RightUnit
        '
        Me.lbl_EndMoments_zz_RightUnit.Location = New System.Drawing.Point(207, 55)
        Me.lbl_EndMoments_zz_RightUnit.Name = "lbl_EndMoments_zz_RightUnit"
        Me.lbl_EndMoments_zz_RightUnit.Size = New System.Drawing.Size(44, 15)
        Me.lbl_EndMoments_zz_RightUnit.TabIndex = 31
        Me.lbl_EndMoments_zz_RightUnit.Text = "kN.mm"
        Me.lbl_EndMoments_zz_RightUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_EndMoments_zz_Right
        '
        Me.txt_EndMoments_zz_Right.Location = New System.Drawing.Point(134, 53)
        Me.txt_EndMoments_zz_Right.MaxLength = 10
        Me.txt_EndMoments_zz_Right.Name = "txt_EndMoments_zz_Right"
        Me.txt_EndMoments_zz_Right.Size = New System.Drawing.Size(67, 20)
        Me.txt_EndMoments_zz_Right.TabIndex = 30
        Me.txt_EndMoments_zz_Right.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_EndMoments_zz_Right
        '
        Me.lbl_EndMoments_zz_Right.Location = New System.Drawing.Point(19, 55)
        Me.lbl_EndMoments_zz_Right.Name = "lbl_EndMoments_zz_Right"
        Me.lbl_EndMoments_zz_Right.Size = New System.Drawing.Size(109, 15)
        Me.lbl_EndMoments_zz_Right.TabIndex = 29
        Me.lbl_EndMoments_zz_Right.Text = "Right end"
        Me.lbl_EndMoments_zz_Right.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_EndMoments_zz_LeftUnit
        '
        Me.lbl_EndMoments_zz_LeftUnit.Location = New System.Drawing.Point(207, 29)
        Me.lbl_EndMoments_zz_LeftUnit.Name = "lbl_EndMoments_zz_LeftUnit"
        Me.lbl_EndMoments_zz_LeftUnit.Size = New System.Drawing.Size(44, 15)
        Me.lbl_EndMoments_zz_LeftUnit.TabIndex = 28
        Me.lbl_EndMoments_zz_LeftUnit.Text = "kN.mm"
        Me.lbl_EndMoments_zz_LeftUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_EndMoments_zz_Left
        '
        Me.txt_EndMoments_zz_Left.Location = New System.Drawing.Point(134, 27)
        Me.txt_EndMoments_zz_Left.MaxLength = 10
        Me.txt_EndMoments_zz_Left.Name = "txt_EndMoments_zz_Left"
        Me.txt_EndMoments_zz_Left.Size = New System.Drawing.Size(67, 20)
        Me.txt_EndMoments_zz_Left.TabIndex = 27
        Me.txt_EndMoments_zz_Left.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_EndMoments_zz_Left
        '
        Me.lbl_EndMoments_zz_Left.Location = New System.Drawing.Point(19, 29)
        Me.lbl_EndMoments_zz_Left.Name = "lbl_EndMoments_zz_Left"
        Me.lbl_EndMoments_zz_Left.Size = New System.Drawing.Size(109, 15)
        Me.lbl_EndMoments_zz_Left.TabIndex = 26
        Me.lbl_EndMoments_zz_Left.Text = "Left end"
        Me.lbl_EndMoments_zz_Left.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_SurfaceLoad_zz
        '
        Me.grp_SurfaceLoad_zz.Controls.Add(Me.lbl_SurfaceLoad_zz_WidthUnit)
        Me.grp_SurfaceLoad_zz.Controls.Add(Me.txt_SurfaceLoad_zz_Width)
        Me.grp_SurfaceLoad_zz.Controls.Add(Me.lbl_SurfaceLoad_zz_Width)
        Me.grp_SurfaceLoad_zz.Controls.Add(Me.lbl_SurfaceLoad_zz_LoadUnit)
        Me.grp_SurfaceLoad_zz.Controls.Add(Me.txt_SurfaceLoad_zz_Load)
        Me.grp_SurfaceLoad_zz.Controls.Add(Me.lbl_SurfaceLoad_zz_Load)
        Me.grp_SurfaceLoad_zz.Location = New System.Drawing.Point(617, 108)
        Me.grp_SurfaceLoad_zz.Name = "grp_SurfaceLoad_zz"
        Me.grp_SurfaceLoad_zz.Size = New System.Drawing.Size(273, 94)
        Me.grp_SurfaceLoad_zz.TabIndex = 42
        Me.grp_SurfaceLoad_zz.TabStop = False
        Me.grp_SurfaceLoad_zz.Text = "Surface load"
        '
        'lbl_SurfaceLoad_zz_WidthUnit
        '
        Me.lbl_SurfaceLoad_zz_WidthUnit.Location = New System.Drawing.Point(207, 30)
        Me.lbl_SurfaceLoad_zz_WidthUnit.Name = "lbl_SurfaceLoad_zz_WidthUnit"
        Me.lbl_SurfaceLoad_zz_WidthUnit.Size = New System.Drawing.Size(53, 14)
        Me.lbl_SurfaceLoad_zz_WidthUnit.TabIndex = 35
        Me.lbl_SurfaceLoad_zz_WidthUnit.Text = "cm"
        Me.lbl_SurfaceLoad_zz_WidthUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SurfaceLoad_zz_Width
        '
        Me.txt_SurfaceLoad_zz_Width.Location = New System.Drawing.Point(134, 28)
        Me.txt_SurfaceLoad_zz_Width.Name = "txt_SurfaceLoad_zz_Width"
        Me.txt_SurfaceLoad_zz_Width.ReadOnly = True
        Me.txt_SurfaceLoad_zz_Width.Size = New System.Drawing.Size(67, 20)
        Me.txt_SurfaceLoad_zz_Width.TabIndex = 34
        Me.txt_SurfaceLoad_zz_Width.TabStop = False
        Me.txt_SurfaceLoad_zz_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SurfaceLoad_zz_Width
        '
        Me.lbl_SurfaceLoad_zz_Width.Location = New System.Drawing.Point(19, 28)
        Me.lbl_SurfaceLoad_zz_Width.Name = "lbl_SurfaceLoad_zz_Width"
        Me.lbl_SurfaceLoad_zz_Width.Size = New System.Drawing.Size(109, 19)
        Me.lbl_SurfaceLoad_zz_Width.TabIndex = 33
        Me.lbl_SurfaceLoad_zz_Width.Text = "Width of application"
        Me.lbl_SurfaceLoad_zz_Width.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SurfaceLoad_zz_LoadUnit
        '
        Me.lbl_SurfaceLoad_zz_LoadUnit.Location = New System.Drawing.Point(207, 53)
        Me.lbl_SurfaceLoad_zz_LoadUnit.Name = "lbl_SurfaceLoad_zz_LoadUnit"
        Me.lbl_SurfaceLoad_zz_LoadUnit.Size = New System.Drawing.Size(53, 18)
        Me.lbl_SurfaceLoad_zz_LoadUnit.TabIndex = 38
        Me.lbl_SurfaceLoad_zz_LoadUnit.Text = "kN/mm2"
        Me.lbl_SurfaceLoad_zz_LoadUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SurfaceLoad_zz_Load
        '
        Me.txt_SurfaceLoad_zz_Load.Location = New System.Drawing.Point(134, 54)
        Me.txt_SurfaceLoad_zz_Load.MaxLength = 10
        Me.txt_SurfaceLoad_zz_Load.Name = "txt_SurfaceLoad_zz_Load"
        Me.txt_SurfaceLoad_zz_Load.Size = New System.Drawing.Size(67, 20)
        Me.txt_SurfaceLoad_zz_Load.TabIndex = 37
        Me.txt_SurfaceLoad_zz_Load.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SurfaceLoad_zz_Load
        '
        Me.lbl_SurfaceLoad_zz_Load.Location = New System.Drawing.Point(22, 56)
        Me.lbl_SurfaceLoad_zz_Load.Name = "lbl_SurfaceLoad_zz_Load"
        Me.lbl_SurfaceLoad_zz_Load.Size = New System.Drawing.Size(106, 15)
        Me.lbl_SurfaceLoad_zz_Load.TabIndex = 36
        Me.lbl_SurfaceLoad_zz_Load.Text = "Uniform load"
        Me.lbl_SurfaceLoad_zz_Load.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Loads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(934, 742)
        Me.Controls.Add(Me.tab_BendingAxis)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_AxialForce)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_Loads_Member)
        Me.Controls.Add(Me.grp_MaxMinValues)
        Me.Controls.Add(Me.grp_LoadCases)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Loads.SetHelpKeyword(Me, "0006")
        Me.hlp_Loads.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Loads"
        Me.hlp_Loads.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loads"
        Me.grp_LoadCases.ResumeLayout(False)
        Me.grp_LoadCases.PerformLayout()
        Me.tpanel_LoadCases.ResumeLayout(False)
        Me.tpanel_LoadCases.PerformLayout()
        Me.grp_ConcentratedForces.ResumeLayout(False)
        Me.tpanel_ConcentratedLoads.ResumeLayout(False)
        Me.tpanel_ConcentratedLoads.PerformLayout()
        Me.grp_DistributedForces.ResumeLayout(False)
        Me.tpanel_DistributedLoads.ResumeLayout(False)
        Me.tpanel_DistributedLoads.PerformLayout()
        Me.grp_AxialForce.ResumeLayout(False)
        Me.grp_AxialForce.PerformLayout()
        Me.grp_EndMoments.ResumeLayout(False)
        Me.grp_EndMoments.PerformLayout()
        Me.grp_SurfaceLoad.ResumeLayout(False)
        Me.grp_SurfaceLoad.PerformLayout()
        Me.grp_MaxMinValues.ResumeLayout(False)
        Me.tpanel_InternalForces.ResumeLayout(False)
        Me.tpanel_InternalForces.PerformLayout()
        Me.grp_Loads_Member.ResumeLayout(False)
        Me.Toolbar_Loads.ResumeLayout(False)
        Me.Toolbar_Loads.PerformLayout()
        CType(Me.pic_Loads, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err_LoadCases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_BendingAxis.ResumeLayout(False)
        Me.tab_yy.ResumeLayout(False)
        Me.tab_zz.ResumeLayout(False)
        Me.grp_ConcentratedForces_zz.ResumeLayout(False)
        Me.tpanel_ConcentratedLoads_zz.ResumeLayout(False)
        Me.tpanel_ConcentratedLoads_zz.PerformLayout()
        Me.grp_DistributedForces_zz.ResumeLayout(False)
        Me.tpanel_DistributedLoads_zz.ResumeLayout(False)
        Me.tpanel_DistributedLoads_zz.PerformLayout()
        Me.grp_EndMoments_zz.ResumeLayout(False)
        Me.grp_EndMoments_zz.PerformLayout()
        Me.grp_SurfaceLoad_zz.ResumeLayout(False)
        Me.grp_SurfaceLoad_zz.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
