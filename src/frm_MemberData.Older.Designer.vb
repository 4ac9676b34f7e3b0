<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MemberData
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MemberData))
        Me.grp_Geometry = New System.Windows.Forms.GroupBox()
        Me.lbl_LengthUnit = New System.Windows.Forms.Label()
        Me.txt_Length = New System.Windows.Forms.TextBox()
        Me.lbl_Length = New System.Windows.Forms.Label()
        Me.grp_Support = New System.Windows.Forms.GroupBox()
        Me.rbtn_Cantilever = New System.Windows.Forms.RadioButton()
        Me.rbtn_SimplySupported = New System.Windows.Forms.RadioButton()
        Me.grp_BendingAxes = New System.Windows.Forms.GroupBox()
        Me.panel_BendingAxes = New System.Windows.Forms.Panel()
        Me.pic_BendingAxes = New System.Windows.Forms.PictureBox()
        Me.rbtn_zz = New System.Windows.Forms.RadioButton()
        Me.rbtn_yy = New System.Windows.Forms.RadioButton()
        Me.grp_SurfaceLoads = New System.Windows.Forms.GroupBox()
        Me.panel_3I = New System.Windows.Forms.Panel()
        Me.pic_Right = New System.Windows.Forms.PictureBox()
        Me.pic_Left = New System.Windows.Forms.PictureBox()
        Me.pic_Center = New System.Windows.Forms.PictureBox()
        Me.lbl_RightWidthUnit = New System.Windows.Forms.Label()
        Me.lbl_LeftWidthUnit = New System.Windows.Forms.Label()
        Me.txt_RightWidth = New System.Windows.Forms.TextBox()
        Me.lbl_Right = New System.Windows.Forms.Label()
        Me.lbl_RightWidth = New System.Windows.Forms.Label()
        Me.txt_LeftWidth = New System.Windows.Forms.TextBox()
        Me.lbl_Left = New System.Windows.Forms.Label()
        Me.lbl_LeftWidth = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.Err_MemberData = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlp_MemberData = New System.Windows.Forms.HelpProvider()
        Me.grp_Orientation = New System.Windows.Forms.GroupBox()
        Me.rbtn_Horizontal = New System.Windows.Forms.RadioButton()
        Me.rbtn_Vertical = New System.Windows.Forms.RadioButton()
        Me.grp_ElementType = New System.Windows.Forms.GroupBox()
        Me.txt_ElementType = New System.Windows.Forms.TextBox()
        Me.lbl_Note = New System.Windows.Forms.Label()
        Me.lbl_D1D2 = New System.Windows.Forms.Label()
        Me.grp_Geometry.SuspendLayout()
        Me.grp_Support.SuspendLayout()
        Me.grp_BendingAxes.SuspendLayout()
        Me.panel_BendingAxes.SuspendLayout()
        CType(Me.pic_BendingAxes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SurfaceLoads.SuspendLayout()
        Me.panel_3I.SuspendLayout()
        CType(Me.pic_Right, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_Left, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_Center, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Err_MemberData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Orientation.SuspendLayout()
        Me.grp_ElementType.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Geometry
        '
        Me.grp_Geometry.Controls.Add(Me.lbl_LengthUnit)
        Me.grp_Geometry.Controls.Add(Me.txt_Length)
        Me.grp_Geometry.Controls.Add(Me.lbl_Length)
        Me.hlp_MemberData.SetHelpKeyword(Me.grp_Geometry, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.grp_Geometry, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grp_Geometry.Location = New System.Drawing.Point(12, 70)
        Me.grp_Geometry.Name = "grp_Geometry"
        Me.hlp_MemberData.SetShowHelp(Me.grp_Geometry, True)
        Me.grp_Geometry.Size = New System.Drawing.Size(221, 52)
        Me.grp_Geometry.TabIndex = 3
        Me.grp_Geometry.TabStop = False
        Me.grp_Geometry.Text = "Member length"
        '
        'lbl_LengthUnit
        '
        Me.lbl_LengthUnit.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_LengthUnit, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_LengthUnit, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_LengthUnit.Location = New System.Drawing.Point(159, 23)
        Me.lbl_LengthUnit.Name = "lbl_LengthUnit"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_LengthUnit, True)
        Me.lbl_LengthUnit.Size = New System.Drawing.Size(15, 13)
        Me.lbl_LengthUnit.TabIndex = 6
        Me.lbl_LengthUnit.Text = "m"
        Me.lbl_LengthUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Length
        '
        Me.hlp_MemberData.SetHelpKeyword(Me.txt_Length, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.txt_Length, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txt_Length.Location = New System.Drawing.Point(76, 20)
        Me.txt_Length.Name = "txt_Length"
        Me.hlp_MemberData.SetShowHelp(Me.txt_Length, True)
        Me.txt_Length.Size = New System.Drawing.Size(77, 20)
        Me.txt_Length.TabIndex = 5
        Me.txt_Length.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Length
        '
        Me.lbl_Length.AutoSize = True
        Me.lbl_Length.ForeColor = System.Drawing.Color.Blue
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_Length, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_Length, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_Length.Location = New System.Drawing.Point(48, 23)
        Me.lbl_Length.Name = "lbl_Length"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_Length, True)
        Me.lbl_Length.Size = New System.Drawing.Size(22, 13)
        Me.lbl_Length.TabIndex = 4
        Me.lbl_Length.Text = "L ="
        Me.lbl_Length.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_Support
        '
        Me.grp_Support.Controls.Add(Me.rbtn_Cantilever)
        Me.grp_Support.Controls.Add(Me.rbtn_SimplySupported)
        Me.hlp_MemberData.SetHelpKeyword(Me.grp_Support, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.grp_Support, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grp_Support.Location = New System.Drawing.Point(240, 162)
        Me.grp_Support.Name = "grp_Support"
        Me.hlp_MemberData.SetShowHelp(Me.grp_Support, True)
        Me.grp_Support.Size = New System.Drawing.Size(248, 81)
        Me.grp_Support.TabIndex = 14
        Me.grp_Support.TabStop = False
        Me.grp_Support.Text = "Support conditions"
        '
        'rbtn_Cantilever
        '
        Me.rbtn_Cantilever.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.rbtn_Cantilever, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.rbtn_Cantilever, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rbtn_Cantilever.Location = New System.Drawing.Point(23, 51)
        Me.rbtn_Cantilever.Name = "rbtn_Cantilever"
        Me.hlp_MemberData.SetShowHelp(Me.rbtn_Cantilever, True)
        Me.rbtn_Cantilever.Size = New System.Drawing.Size(72, 17)
        Me.rbtn_Cantilever.TabIndex = 16
        Me.rbtn_Cantilever.TabStop = True
        Me.rbtn_Cantilever.Text = "Cantilever"
        Me.rbtn_Cantilever.UseVisualStyleBackColor = True
        '
        'rbtn_SimplySupported
        '
        Me.rbtn_SimplySupported.AutoSize = True
        Me.rbtn_SimplySupported.Checked = True
        Me.hlp_MemberData.SetHelpKeyword(Me.rbtn_SimplySupported, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.rbtn_SimplySupported, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rbtn_SimplySupported.Location = New System.Drawing.Point(23, 25)
        Me.rbtn_SimplySupported.Name = "rbtn_SimplySupported"
        Me.hlp_MemberData.SetShowHelp(Me.rbtn_SimplySupported, True)
        Me.rbtn_SimplySupported.Size = New System.Drawing.Size(145, 17)
        Me.rbtn_SimplySupported.TabIndex = 15
        Me.rbtn_SimplySupported.TabStop = True
        Me.rbtn_SimplySupported.Text = "Simply supported member"
        Me.rbtn_SimplySupported.UseVisualStyleBackColor = True
        '
        'grp_BendingAxes
        '
        Me.grp_BendingAxes.Controls.Add(Me.panel_BendingAxes)
        Me.grp_BendingAxes.Controls.Add(Me.rbtn_zz)
        Me.grp_BendingAxes.Controls.Add(Me.rbtn_yy)
        Me.hlp_MemberData.SetHelpKeyword(Me.grp_BendingAxes, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.grp_BendingAxes, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grp_BendingAxes.Location = New System.Drawing.Point(12, 128)
        Me.grp_BendingAxes.Name = "grp_BendingAxes"
        Me.hlp_MemberData.SetShowHelp(Me.grp_BendingAxes, True)
        Me.grp_BendingAxes.Size = New System.Drawing.Size(221, 115)
        Me.grp_BendingAxes.TabIndex = 10
        Me.grp_BendingAxes.TabStop = False
        Me.grp_BendingAxes.Text = "Bending axes"
        '
        'panel_BendingAxes
        '
        Me.panel_BendingAxes.BackColor = System.Drawing.SystemColors.Window
        Me.panel_BendingAxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_BendingAxes.Controls.Add(Me.pic_BendingAxes)
        Me.panel_BendingAxes.Location = New System.Drawing.Point(97, 19)
        Me.panel_BendingAxes.Name = "panel_BendingAxes"
        Me.panel_BendingAxes.Size = New System.Drawing.Size(100, 83)
        Me.panel_BendingAxes.TabIndex = 13
        '
        'pic_BendingAxes
        '
        Me.pic_BendingAxes.BackColor = System.Drawing.Color.Transparent
        Me.pic_BendingAxes.Location = New System.Drawing.Point(15, 6)
        Me.pic_BendingAxes.Name = "pic_BendingAxes"
        Me.pic_BendingAxes.Size = New System.Drawing.Size(70, 70)
        Me.pic_BendingAxes.TabIndex = 5
        Me.pic_BendingAxes.TabStop = False
        '
        'rbtn_zz
        '
        Me.rbtn_zz.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.rbtn_zz, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.rbtn_zz, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rbtn_zz.Location = New System.Drawing.Point(26, 67)
        Me.rbtn_zz.Name = "rbtn_zz"
        Me.hlp_MemberData.SetShowHelp(Me.rbtn_zz, True)
        Me.rbtn_zz.Size = New System.Drawing.Size(44, 17)
        Me.rbtn_zz.TabIndex = 12
        Me.rbtn_zz.TabStop = True
        Me.rbtn_zz.Text = "z - z"
        Me.rbtn_zz.UseVisualStyleBackColor = True
        '
        'rbtn_yy
        '
        Me.rbtn_yy.AutoSize = True
        Me.rbtn_yy.Checked = True
        Me.hlp_MemberData.SetHelpKeyword(Me.rbtn_yy, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.rbtn_yy, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rbtn_yy.Location = New System.Drawing.Point(26, 38)
        Me.rbtn_yy.Name = "rbtn_yy"
        Me.hlp_MemberData.SetShowHelp(Me.rbtn_yy, True)
        Me.rbtn_yy.Size = New System.Drawing.Size(44, 17)
        Me.rbtn_yy.TabIndex = 11
        Me.rbtn_yy.TabStop = True
        Me.rbtn_yy.Text = "y - y"
        Me.rbtn_yy.UseVisualStyleBackColor = True
        '
        'grp_SurfaceLoads
        '
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_D1D2)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_Note)
        Me.grp_SurfaceLoads.Controls.Add(Me.panel_3I)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_RightWidthUnit)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_LeftWidthUnit)
        Me.grp_SurfaceLoads.Controls.Add(Me.txt_RightWidth)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_Right)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_RightWidth)
        Me.grp_SurfaceLoads.Controls.Add(Me.txt_LeftWidth)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_Left)
        Me.grp_SurfaceLoads.Controls.Add(Me.lbl_LeftWidth)
        Me.hlp_MemberData.SetHelpKeyword(Me.grp_SurfaceLoads, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.grp_SurfaceLoads, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grp_SurfaceLoads.Location = New System.Drawing.Point(12, 249)
        Me.grp_SurfaceLoads.Name = "grp_SurfaceLoads"
        Me.hlp_MemberData.SetShowHelp(Me.grp_SurfaceLoads, True)
        Me.grp_SurfaceLoads.Size = New System.Drawing.Size(475, 204)
        Me.grp_SurfaceLoads.TabIndex = 17
        Me.grp_SurfaceLoads.TabStop = False
        Me.grp_SurfaceLoads.Text = "Surface load"
        '
        'panel_3I
        '
        Me.panel_3I.BackColor = System.Drawing.SystemColors.Window
        Me.panel_3I.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_3I.Controls.Add(Me.pic_Right)
        Me.panel_3I.Controls.Add(Me.pic_Left)
        Me.panel_3I.Controls.Add(Me.pic_Center)
        Me.hlp_MemberData.SetHelpKeyword(Me.panel_3I, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.panel_3I, System.Windows.Forms.HelpNavigator.TopicId)
        Me.panel_3I.Location = New System.Drawing.Point(247, 26)
        Me.panel_3I.Name = "panel_3I"
        Me.hlp_MemberData.SetShowHelp(Me.panel_3I, True)
        Me.panel_3I.Size = New System.Drawing.Size(209, 120)
        Me.panel_3I.TabIndex = 26
        '
        'pic_Right
        '
        Me.pic_Right.BackColor = System.Drawing.Color.Transparent
        Me.pic_Right.Location = New System.Drawing.Point(138, 25)
        Me.pic_Right.Name = "pic_Right"
        Me.pic_Right.Size = New System.Drawing.Size(70, 70)
        Me.pic_Right.TabIndex = 13
        Me.pic_Right.TabStop = False
        '
        'pic_Left
        '
        Me.pic_Left.BackColor = System.Drawing.Color.Transparent
        Me.pic_Left.Location = New System.Drawing.Point(0, 25)
        Me.pic_Left.Name = "pic_Left"
        Me.pic_Left.Size = New System.Drawing.Size(70, 70)
        Me.pic_Left.TabIndex = 11
        Me.pic_Left.TabStop = False
        '
        'pic_Center
        '
        Me.pic_Center.BackColor = System.Drawing.Color.Transparent
        Me.pic_Center.Location = New System.Drawing.Point(69, 25)
        Me.pic_Center.Name = "pic_Center"
        Me.pic_Center.Size = New System.Drawing.Size(70, 70)
        Me.pic_Center.TabIndex = 12
        Me.pic_Center.TabStop = False
        '
        'lbl_RightWidthUnit
        '
        Me.lbl_RightWidthUnit.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_RightWidthUnit, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_RightWidthUnit, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_RightWidthUnit.Location = New System.Drawing.Point(168, 113)
        Me.lbl_RightWidthUnit.Name = "lbl_RightWidthUnit"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_RightWidthUnit, True)
        Me.lbl_RightWidthUnit.Size = New System.Drawing.Size(15, 13)
        Me.lbl_RightWidthUnit.TabIndex = 25
        Me.lbl_RightWidthUnit.Text = "m"
        Me.lbl_RightWidthUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LeftWidthUnit
        '
        Me.lbl_LeftWidthUnit.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_LeftWidthUnit, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_LeftWidthUnit, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_LeftWidthUnit.Location = New System.Drawing.Point(168, 54)
        Me.lbl_LeftWidthUnit.Name = "lbl_LeftWidthUnit"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_LeftWidthUnit, True)
        Me.lbl_LeftWidthUnit.Size = New System.Drawing.Size(15, 13)
        Me.lbl_LeftWidthUnit.TabIndex = 21
        Me.lbl_LeftWidthUnit.Text = "m"
        Me.lbl_LeftWidthUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_RightWidth
        '
        Me.hlp_MemberData.SetHelpKeyword(Me.txt_RightWidth, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.txt_RightWidth, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txt_RightWidth.Location = New System.Drawing.Point(96, 110)
        Me.txt_RightWidth.Name = "txt_RightWidth"
        Me.hlp_MemberData.SetShowHelp(Me.txt_RightWidth, True)
        Me.txt_RightWidth.Size = New System.Drawing.Size(66, 20)
        Me.txt_RightWidth.TabIndex = 24
        Me.txt_RightWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Right
        '
        Me.lbl_Right.AutoSize = True
        Me.lbl_Right.ForeColor = System.Drawing.Color.Blue
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_Right, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_Right, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_Right.Location = New System.Drawing.Point(64, 113)
        Me.lbl_Right.Name = "lbl_Right"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_Right, True)
        Me.lbl_Right.Size = New System.Drawing.Size(33, 13)
        Me.lbl_Right.TabIndex = 23
        Me.lbl_Right.Text = "D2 = "
        '
        'lbl_RightWidth
        '
        Me.lbl_RightWidth.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_RightWidth, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_RightWidth, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_RightWidth.Location = New System.Drawing.Point(20, 85)
        Me.lbl_RightWidth.Name = "lbl_RightWidth"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_RightWidth, True)
        Me.lbl_RightWidth.Size = New System.Drawing.Size(132, 13)
        Me.lbl_RightWidth.TabIndex = 22
        Me.lbl_RightWidth.Text = "On the right of the member"
        '
        'txt_LeftWidth
        '
        Me.hlp_MemberData.SetHelpKeyword(Me.txt_LeftWidth, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.txt_LeftWidth, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txt_LeftWidth.Location = New System.Drawing.Point(96, 51)
        Me.txt_LeftWidth.Name = "txt_LeftWidth"
        Me.hlp_MemberData.SetShowHelp(Me.txt_LeftWidth, True)
        Me.txt_LeftWidth.Size = New System.Drawing.Size(66, 20)
        Me.txt_LeftWidth.TabIndex = 20
        Me.txt_LeftWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Left
        '
        Me.lbl_Left.AutoSize = True
        Me.lbl_Left.ForeColor = System.Drawing.Color.Blue
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_Left, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_Left, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_Left.Location = New System.Drawing.Point(64, 54)
        Me.lbl_Left.Name = "lbl_Left"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_Left, True)
        Me.lbl_Left.Size = New System.Drawing.Size(33, 13)
        Me.lbl_Left.TabIndex = 19
        Me.lbl_Left.Text = "D1 = "
        '
        'lbl_LeftWidth
        '
        Me.lbl_LeftWidth.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_LeftWidth, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_LeftWidth, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_LeftWidth.Location = New System.Drawing.Point(20, 26)
        Me.lbl_LeftWidth.Name = "lbl_LeftWidth"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_LeftWidth, True)
        Me.lbl_LeftWidth.Size = New System.Drawing.Size(126, 13)
        Me.lbl_LeftWidth.TabIndex = 18
        Me.lbl_LeftWidth.Text = "On the left of the member"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(413, 462)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 27
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.Location = New System.Drawing.Point(332, 462)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'Err_MemberData
        '
        Me.Err_MemberData.ContainerControl = Me
        '
        'grp_Orientation
        '
        Me.grp_Orientation.Controls.Add(Me.rbtn_Horizontal)
        Me.grp_Orientation.Controls.Add(Me.rbtn_Vertical)
        Me.hlp_MemberData.SetHelpKeyword(Me.grp_Orientation, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.grp_Orientation, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grp_Orientation.Location = New System.Drawing.Point(240, 70)
        Me.grp_Orientation.Name = "grp_Orientation"
        Me.hlp_MemberData.SetShowHelp(Me.grp_Orientation, True)
        Me.grp_Orientation.Size = New System.Drawing.Size(248, 86)
        Me.grp_Orientation.TabIndex = 7
        Me.grp_Orientation.TabStop = False
        Me.grp_Orientation.Text = "Orientation"
        '
        'rbtn_Horizontal
        '
        Me.rbtn_Horizontal.AutoSize = True
        Me.hlp_MemberData.SetHelpKeyword(Me.rbtn_Horizontal, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.rbtn_Horizontal, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rbtn_Horizontal.Location = New System.Drawing.Point(23, 51)
        Me.rbtn_Horizontal.Name = "rbtn_Horizontal"
        Me.hlp_MemberData.SetShowHelp(Me.rbtn_Horizontal, True)
        Me.rbtn_Horizontal.Size = New System.Drawing.Size(72, 17)
        Me.rbtn_Horizontal.TabIndex = 9
        Me.rbtn_Horizontal.TabStop = True
        Me.rbtn_Horizontal.Text = "Horizontal"
        Me.rbtn_Horizontal.UseVisualStyleBackColor = True
        '
        'rbtn_Vertical
        '
        Me.rbtn_Vertical.AutoSize = True
        Me.rbtn_Vertical.Checked = True
        Me.hlp_MemberData.SetHelpKeyword(Me.rbtn_Vertical, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.rbtn_Vertical, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rbtn_Vertical.Location = New System.Drawing.Point(23, 25)
        Me.rbtn_Vertical.Name = "rbtn_Vertical"
        Me.hlp_MemberData.SetShowHelp(Me.rbtn_Vertical, True)
        Me.rbtn_Vertical.Size = New System.Drawing.Size(60, 17)
        Me.rbtn_Vertical.TabIndex = 8
        Me.rbtn_Vertical.TabStop = True
        Me.rbtn_Vertical.Text = "Vertical"
        Me.rbtn_Vertical.UseVisualStyleBackColor = True
        '
        'grp_ElementType
        '
        Me.grp_ElementType.Controls.Add(Me.txt_ElementType)
        Me.hlp_MemberData.SetHelpKeyword(Me.grp_ElementType, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.grp_ElementType, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grp_ElementType.Location = New System.Drawing.Point(12, 12)
        Me.grp_ElementType.Name = "grp_ElementType"
        Me.hlp_MemberData.SetShowHelp(Me.grp_ElementType, True)
        Me.grp_ElementType.Size = New System.Drawing.Size(476, 52)
        Me.grp_ElementType.TabIndex = 1
        Me.grp_ElementType.TabStop = False
        Me.grp_ElementType.Text = "Element type"
        '
        'txt_ElementType
        '
        Me.hlp_MemberData.SetHelpKeyword(Me.txt_ElementType, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.txt_ElementType, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txt_ElementType.Location = New System.Drawing.Point(78, 20)
        Me.txt_ElementType.Name = "txt_ElementType"
        Me.txt_ElementType.ReadOnly = True
        Me.hlp_MemberData.SetShowHelp(Me.txt_ElementType, True)
        Me.txt_ElementType.Size = New System.Drawing.Size(320, 20)
        Me.txt_ElementType.TabIndex = 2
        Me.txt_ElementType.TabStop = False
        Me.txt_ElementType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Note
        '
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_Note, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_Note, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_Note.Location = New System.Drawing.Point(76, 163)
        Me.lbl_Note.Name = "lbl_Note"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_Note, True)
        Me.lbl_Note.Size = New System.Drawing.Size(380, 32)
        Me.lbl_Note.TabIndex = 27
        Me.lbl_Note.Text = "distances used to convert surface loads to linear loads applied on the member"
        '
        'lbl_D1D2
        '
        Me.lbl_D1D2.AutoSize = True
        Me.lbl_D1D2.ForeColor = System.Drawing.Color.Blue
        Me.hlp_MemberData.SetHelpKeyword(Me.lbl_D1D2, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me.lbl_D1D2, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lbl_D1D2.Location = New System.Drawing.Point(23, 163)
        Me.lbl_D1D2.Name = "lbl_D1D2"
        Me.hlp_MemberData.SetShowHelp(Me.lbl_D1D2, True)
        Me.lbl_D1D2.Size = New System.Drawing.Size(47, 13)
        Me.lbl_D1D2.TabIndex = 28
        Me.lbl_D1D2.Text = "D1, D2 :"
        '
        'frm_MemberData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(499, 497)
        Me.Controls.Add(Me.grp_ElementType)
        Me.Controls.Add(Me.grp_Orientation)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.grp_SurfaceLoads)
        Me.Controls.Add(Me.grp_BendingAxes)
        Me.Controls.Add(Me.grp_Support)
        Me.Controls.Add(Me.grp_Geometry)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.hlp_MemberData.SetHelpKeyword(Me, "0004")
        Me.hlp_MemberData.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_MemberData"
        Me.hlp_MemberData.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Main data"
        Me.grp_Geometry.ResumeLayout(False)
        Me.grp_Geometry.PerformLayout()
        Me.grp_Support.ResumeLayout(False)
        Me.grp_Support.PerformLayout()
        Me.grp_BendingAxes.ResumeLayout(False)
        Me.grp_BendingAxes.PerformLayout()
        Me.panel_BendingAxes.ResumeLayout(False)
        CType(Me.pic_BendingAxes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SurfaceLoads.ResumeLayout(False)
        Me.grp_SurfaceLoads.PerformLayout()
        Me.panel_3I.ResumeLayout(False)
        CType(Me.pic_Right, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_Left, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_Center, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Err_MemberData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Orientation.ResumeLayout(False)
        Me.grp_Orientation.PerformLayout()
        Me.grp_ElementType.ResumeLayout(False)
        Me.grp_ElementType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
