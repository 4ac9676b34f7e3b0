<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NDCperso
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NDCperso))
        Me.grp_VerificationResults = New System.Windows.Forms.GroupBox()
        Me.chk_VerificationSLS = New System.Windows.Forms.CheckBox()
        Me.chk_VerificationULS = New System.Windows.Forms.CheckBox()
        Me.chk_VerificationResults = New System.Windows.Forms.CheckBox()
        Me.lbl_LoadCases = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.grp_Parameters = New System.Windows.Forms.GroupBox()
        Me.chk_Parameters_FIRE = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_SLS = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_ULS = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_Combinations = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_Section = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_LoadCases = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_Position = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_Options = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_Restraints = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters_General = New System.Windows.Forms.CheckBox()
        Me.chk_Parameters = New System.Windows.Forms.CheckBox()
        Me.grp_FIRE = New System.Windows.Forms.GroupBox()
        Me.chk_FIRE_Synthesis = New System.Windows.Forms.CheckBox()
        Me.chk_FIRE_Details = New System.Windows.Forms.CheckBox()
        Me.chk_FIRE_Heat = New System.Windows.Forms.CheckBox()
        Me.chk_FIRE = New System.Windows.Forms.CheckBox()
        Me.chk_FIRE_Options = New System.Windows.Forms.CheckBox()
        Me.hlp_NDCperso = New System.Windows.Forms.HelpProvider()
        Me.grp_InternalForces = New System.Windows.Forms.GroupBox()
        Me.chk_Displacements = New System.Windows.Forms.CheckBox()
        Me.chk_Forces_FIRE = New System.Windows.Forms.CheckBox()
        Me.chk_Forces_ULS = New System.Windows.Forms.CheckBox()
        Me.chk_InternalForces = New System.Windows.Forms.CheckBox()
        Me.btn_SelectComb = New System.Windows.Forms.Button()
        Me.grp_ULS = New System.Windows.Forms.GroupBox()
        Me.chk_ULS_Details = New System.Windows.Forms.CheckBox()
        Me.chk_ULS_Synthesis = New System.Windows.Forms.CheckBox()
        Me.chk_ULS_Notations = New System.Windows.Forms.CheckBox()
        Me.chk_ULS = New System.Windows.Forms.CheckBox()
        Me.chk_SLS_Displacements = New System.Windows.Forms.CheckBox()
        Me.chk_SLS_Vibration = New System.Windows.Forms.CheckBox()
        Me.grp_SLS = New System.Windows.Forms.GroupBox()
        Me.chk_SLS = New System.Windows.Forms.CheckBox()
        Me.grp_SelectComb = New System.Windows.Forms.GroupBox()
        Me.grp_VerificationResults.SuspendLayout()
        Me.grp_Parameters.SuspendLayout()
        Me.grp_FIRE.SuspendLayout()
        Me.grp_InternalForces.SuspendLayout()
        Me.grp_ULS.SuspendLayout()
        Me.grp_SLS.SuspendLayout()
        Me.grp_SelectComb.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_VerificationResults
        '
        Me.grp_VerificationResults.Controls.Add(Me.chk_VerificationSLS)
        Me.grp_VerificationResults.Controls.Add(Me.chk_VerificationULS)
        Me.grp_VerificationResults.Controls.Add(Me.chk_VerificationResults)
        Me.grp_VerificationResults.Location = New System.Drawing.Point(-162, 276)
        Me.grp_VerificationResults.Name = "grp_VerificationResults"
        Me.grp_VerificationResults.Size = New System.Drawing.Size(609, 110)
        Me.grp_VerificationResults.TabIndex = 12
        Me.grp_VerificationResults.TabStop = False
        Me.grp_VerificationResults.Text = "Verification results"
        '
        'chk_VerificationSLS
        '
        Me.chk_VerificationSLS.AutoSize = True
        Me.chk_VerificationSLS.Location = New System.Drawing.Point(45, 82)
        Me.chk_VerificationSLS.Name = "chk_VerificationSLS"
        Me.chk_VerificationSLS.Size = New System.Drawing.Size(46, 17)
        Me.chk_VerificationSLS.TabIndex = 3
        Me.chk_VerificationSLS.Text = "SLS"
        Me.chk_VerificationSLS.UseVisualStyleBackColor = True
        '
        'chk_VerificationULS
        '
        Me.chk_VerificationULS.AutoSize = True
        Me.chk_VerificationULS.Location = New System.Drawing.Point(46, 48)
        Me.chk_VerificationULS.Name = "chk_VerificationULS"
        Me.chk_VerificationULS.Size = New System.Drawing.Size(47, 17)
        Me.chk_VerificationULS.TabIndex = 2
        Me.chk_VerificationULS.Text = "ULS"
        Me.chk_VerificationULS.UseVisualStyleBackColor = True
        '
        'chk_VerificationResults
        '
        Me.chk_VerificationResults.AutoSize = True
        Me.chk_VerificationResults.Location = New System.Drawing.Point(24, 19)
        Me.chk_VerificationResults.Name = "chk_VerificationResults"
        Me.chk_VerificationResults.Size = New System.Drawing.Size(111, 17)
        Me.chk_VerificationResults.TabIndex = 1
        Me.chk_VerificationResults.Text = "Verification results"
        Me.chk_VerificationResults.UseVisualStyleBackColor = True
        '
        'lbl_LoadCases
        '
        Me.lbl_LoadCases.AutoSize = True
        Me.lbl_LoadCases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LoadCases.Location = New System.Drawing.Point(222, 1)
        Me.lbl_LoadCases.Name = "lbl_LoadCases"
        Me.lbl_LoadCases.Size = New System.Drawing.Size(102, 25)
        Me.lbl_LoadCases.TabIndex = 10
        Me.lbl_LoadCases.Text = "Load cases"
        Me.lbl_LoadCases.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(464, 657)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 11
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(383, 657)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 10
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'grp_Parameters
        '
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_FIRE)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_SLS)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_ULS)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_Combinations)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_Section)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_LoadCases)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_Position)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_Options)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_Restraints)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters_General)
        Me.grp_Parameters.Controls.Add(Me.chk_Parameters)
        Me.grp_Parameters.Location = New System.Drawing.Point(12, 12)
        Me.grp_Parameters.Name = "grp_Parameters"
        Me.grp_Parameters.Size = New System.Drawing.Size(526, 186)
        Me.grp_Parameters.TabIndex = 8
        Me.grp_Parameters.TabStop = False
        Me.grp_Parameters.Text = "Parameters"
        '
        'chk_Parameters_FIRE
        '
        Me.chk_Parameters_FIRE.AutoSize = True
        Me.chk_Parameters_FIRE.Location = New System.Drawing.Point(76, 158)
        Me.chk_Parameters_FIRE.Name = "chk_Parameters_FIRE"
        Me.chk_Parameters_FIRE.Size = New System.Drawing.Size(115, 17)
        Me.chk_Parameters_FIRE.TabIndex = 11
        Me.chk_Parameters_FIRE.Text = "FIRE combinations"
        Me.chk_Parameters_FIRE.UseVisualStyleBackColor = True
        '
        'chk_Parameters_SLS
        '
        Me.chk_Parameters_SLS.AutoSize = True
        Me.chk_Parameters_SLS.Location = New System.Drawing.Point(324, 135)
        Me.chk_Parameters_SLS.Name = "chk_Parameters_SLS"
        Me.chk_Parameters_SLS.Size = New System.Drawing.Size(111, 17)
        Me.chk_Parameters_SLS.TabIndex = 10
        Me.chk_Parameters_SLS.Text = "SLS combinations"
        Me.chk_Parameters_SLS.UseVisualStyleBackColor = True
        '
        'chk_Parameters_ULS
        '
        Me.chk_Parameters_ULS.AutoSize = True
        Me.chk_Parameters_ULS.Location = New System.Drawing.Point(76, 135)
        Me.chk_Parameters_ULS.Name = "chk_Parameters_ULS"
        Me.chk_Parameters_ULS.Size = New System.Drawing.Size(112, 17)
        Me.chk_Parameters_ULS.TabIndex = 9
        Me.chk_Parameters_ULS.Text = "ULS combinations"
        Me.chk_Parameters_ULS.UseVisualStyleBackColor = True
        '
        'chk_Parameters_Combinations
        '
        Me.chk_Parameters_Combinations.AutoSize = True
        Me.chk_Parameters_Combinations.Location = New System.Drawing.Point(45, 112)
        Me.chk_Parameters_Combinations.Name = "chk_Parameters_Combinations"
        Me.chk_Parameters_Combinations.Size = New System.Drawing.Size(89, 17)
        Me.chk_Parameters_Combinations.TabIndex = 8
        Me.chk_Parameters_Combinations.Text = "Combinations"
        Me.chk_Parameters_Combinations.UseVisualStyleBackColor = True
        '
        'chk_Parameters_Section
        '
        Me.chk_Parameters_Section.AutoSize = True
        Me.chk_Parameters_Section.Location = New System.Drawing.Point(45, 66)
        Me.chk_Parameters_Section.Name = "chk_Parameters_Section"
        Me.chk_Parameters_Section.Size = New System.Drawing.Size(62, 17)
        Me.chk_Parameters_Section.TabIndex = 7
        Me.chk_Parameters_Section.Text = "Section"
        Me.chk_Parameters_Section.UseVisualStyleBackColor = True
        '
        'chk_Parameters_LoadCases
        '
        Me.chk_Parameters_LoadCases.AutoSize = True
        Me.chk_Parameters_LoadCases.Location = New System.Drawing.Point(45, 89)
        Me.chk_Parameters_LoadCases.Name = "chk_Parameters_LoadCases"
        Me.chk_Parameters_LoadCases.Size = New System.Drawing.Size(81, 17)
        Me.chk_Parameters_LoadCases.TabIndex = 6
        Me.chk_Parameters_LoadCases.Text = "Load cases"
        Me.chk_Parameters_LoadCases.UseVisualStyleBackColor = True
        '
        'chk_Parameters_Position
        '
        Me.chk_Parameters_Position.AutoSize = True
        Me.chk_Parameters_Position.Location = New System.Drawing.Point(324, 43)
        Me.chk_Parameters_Position.Name = "chk_Parameters_Position"
        Me.chk_Parameters_Position.Size = New System.Drawing.Size(133, 17)
        Me.chk_Parameters_Position.TabIndex = 4
        Me.chk_Parameters_Position.Text = "Position of the element"
        Me.chk_Parameters_Position.UseVisualStyleBackColor = True
        '
        'chk_Parameters_Options
        '
        Me.chk_Parameters_Options.AutoSize = True
        Me.chk_Parameters_Options.Location = New System.Drawing.Point(324, 89)
        Me.chk_Parameters_Options.Name = "chk_Parameters_Options"
        Me.chk_Parameters_Options.Size = New System.Drawing.Size(115, 17)
        Me.chk_Parameters_Options.TabIndex = 3
        Me.chk_Parameters_Options.Text = "Calculation options"
        Me.chk_Parameters_Options.UseVisualStyleBackColor = True
        '
        'chk_Parameters_Restraints
        '
        Me.chk_Parameters_Restraints.AutoSize = True
        Me.chk_Parameters_Restraints.Location = New System.Drawing.Point(324, 66)
        Me.chk_Parameters_Restraints.Name = "chk_Parameters_Restraints"
        Me.chk_Parameters_Restraints.Size = New System.Drawing.Size(73, 17)
        Me.chk_Parameters_Restraints.TabIndex = 2
        Me.chk_Parameters_Restraints.Text = "Restraints"
        Me.chk_Parameters_Restraints.UseVisualStyleBackColor = True
        '
        'chk_Parameters_General
        '
        Me.chk_Parameters_General.AutoSize = True
        Me.chk_Parameters_General.Location = New System.Drawing.Point(45, 43)
        Me.chk_Parameters_General.Name = "chk_Parameters_General"
        Me.chk_Parameters_General.Size = New System.Drawing.Size(118, 17)
        Me.chk_Parameters_General.TabIndex = 1
        Me.chk_Parameters_General.Text = "General parameters"
        Me.chk_Parameters_General.UseVisualStyleBackColor = True
        '
        'chk_Parameters
        '
        Me.chk_Parameters.AutoSize = True
        Me.chk_Parameters.Location = New System.Drawing.Point(23, 20)
        Me.chk_Parameters.Name = "chk_Parameters"
        Me.chk_Parameters.Size = New System.Drawing.Size(79, 17)
        Me.chk_Parameters.TabIndex = 0
        Me.chk_Parameters.Text = "Parameters"
        Me.chk_Parameters.UseVisualStyleBackColor = True
        '
        'grp_FIRE
        '
        Me.grp_FIRE.Controls.Add(Me.chk_FIRE_Synthesis)
        Me.grp_FIRE.Controls.Add(Me.chk_FIRE_Details)
        Me.grp_FIRE.Controls.Add(Me.chk_FIRE_Heat)
        Me.grp_FIRE.Controls.Add(Me.chk_FIRE)
        Me.grp_FIRE.Controls.Add(Me.chk_FIRE_Options)
        Me.grp_FIRE.Location = New System.Drawing.Point(12, 559)
        Me.grp_FIRE.Name = "grp_FIRE"
        Me.grp_FIRE.Size = New System.Drawing.Size(526, 92)
        Me.grp_FIRE.TabIndex = 16
        Me.grp_FIRE.TabStop = False
        Me.grp_FIRE.Text = "FIRE verifications results"
        '
        'chk_FIRE_Synthesis
        '
        Me.chk_FIRE_Synthesis.AutoSize = True
        Me.chk_FIRE_Synthesis.Location = New System.Drawing.Point(324, 65)
        Me.chk_FIRE_Synthesis.Name = "chk_FIRE_Synthesis"
        Me.chk_FIRE_Synthesis.Size = New System.Drawing.Size(71, 17)
        Me.chk_FIRE_Synthesis.TabIndex = 18
        Me.chk_FIRE_Synthesis.Text = "Synthesis"
        Me.chk_FIRE_Synthesis.UseVisualStyleBackColor = True
        '
        'chk_FIRE_Details
        '
        Me.chk_FIRE_Details.AutoSize = True
        Me.chk_FIRE_Details.Location = New System.Drawing.Point(45, 65)
        Me.chk_FIRE_Details.Name = "chk_FIRE_Details"
        Me.chk_FIRE_Details.Size = New System.Drawing.Size(58, 17)
        Me.chk_FIRE_Details.TabIndex = 7
        Me.chk_FIRE_Details.Text = "Details"
        Me.chk_FIRE_Details.UseVisualStyleBackColor = True
        '
        'chk_FIRE_Heat
        '
        Me.chk_FIRE_Heat.AutoSize = True
        Me.chk_FIRE_Heat.Location = New System.Drawing.Point(324, 42)
        Me.chk_FIRE_Heat.Name = "chk_FIRE_Heat"
        Me.chk_FIRE_Heat.Size = New System.Drawing.Size(87, 17)
        Me.chk_FIRE_Heat.TabIndex = 6
        Me.chk_FIRE_Heat.Text = "Heat transfer"
        Me.chk_FIRE_Heat.UseVisualStyleBackColor = True
        '
        'chk_FIRE
        '
        Me.chk_FIRE.AutoSize = True
        Me.chk_FIRE.Location = New System.Drawing.Point(23, 19)
        Me.chk_FIRE.Name = "chk_FIRE"
        Me.chk_FIRE.Size = New System.Drawing.Size(109, 17)
        Me.chk_FIRE.TabIndex = 4
        Me.chk_FIRE.Text = "FIRE verifications"
        Me.chk_FIRE.UseVisualStyleBackColor = True
        '
        'chk_FIRE_Options
        '
        Me.chk_FIRE_Options.AutoSize = True
        Me.chk_FIRE_Options.Location = New System.Drawing.Point(45, 42)
        Me.chk_FIRE_Options.Name = "chk_FIRE_Options"
        Me.chk_FIRE_Options.Size = New System.Drawing.Size(115, 17)
        Me.chk_FIRE_Options.TabIndex = 5
        Me.chk_FIRE_Options.Text = "Calculation options"
        Me.chk_FIRE_Options.UseVisualStyleBackColor = True
        '
        'grp_InternalForces
        '
        Me.grp_InternalForces.Controls.Add(Me.chk_Displacements)
        Me.grp_InternalForces.Controls.Add(Me.chk_Forces_FIRE)
        Me.grp_InternalForces.Controls.Add(Me.chk_Forces_ULS)
        Me.grp_InternalForces.Controls.Add(Me.chk_InternalForces)
        Me.grp_InternalForces.Location = New System.Drawing.Point(12, 271)
        Me.grp_InternalForces.Name = "grp_InternalForces"
        Me.grp_InternalForces.Size = New System.Drawing.Size(527, 95)
        Me.grp_InternalForces.TabIndex = 13
        Me.grp_InternalForces.TabStop = False
        Me.grp_InternalForces.Text = "Internal forces - Displacements"
        '
        'chk_Displacements
        '
        Me.chk_Displacements.AutoSize = True
        Me.chk_Displacements.Location = New System.Drawing.Point(24, 65)
        Me.chk_Displacements.Name = "chk_Displacements"
        Me.chk_Displacements.Size = New System.Drawing.Size(95, 17)
        Me.chk_Displacements.TabIndex = 4
        Me.chk_Displacements.Text = "Displacements"
        Me.chk_Displacements.UseVisualStyleBackColor = True
        '
        'chk_Forces_FIRE
        '
        Me.chk_Forces_FIRE.AutoSize = True
        Me.chk_Forces_FIRE.Location = New System.Drawing.Point(324, 42)
        Me.chk_Forces_FIRE.Name = "chk_Forces_FIRE"
        Me.chk_Forces_FIRE.Size = New System.Drawing.Size(115, 17)
        Me.chk_Forces_FIRE.TabIndex = 3
        Me.chk_Forces_FIRE.Text = "FIRE combinations"
        Me.chk_Forces_FIRE.UseVisualStyleBackColor = True
        '
        'chk_Forces_ULS
        '
        Me.chk_Forces_ULS.AutoSize = True
        Me.chk_Forces_ULS.Location = New System.Drawing.Point(46, 42)
        Me.chk_Forces_ULS.Name = "chk_Forces_ULS"
        Me.chk_Forces_ULS.Size = New System.Drawing.Size(112, 17)
        Me.chk_Forces_ULS.TabIndex = 2
        Me.chk_Forces_ULS.Text = "ULS combinations"
        Me.chk_Forces_ULS.UseVisualStyleBackColor = True
        '
        'chk_InternalForces
        '
        Me.chk_InternalForces.AutoSize = True
        Me.chk_InternalForces.Location = New System.Drawing.Point(24, 19)
        Me.chk_InternalForces.Name = "chk_InternalForces"
        Me.chk_InternalForces.Size = New System.Drawing.Size(93, 17)
        Me.chk_InternalForces.TabIndex = 1
        Me.chk_InternalForces.Text = "Internal forces"
        Me.chk_InternalForces.UseVisualStyleBackColor = True
        '
        'btn_SelectComb
        '
        Me.btn_SelectComb.Location = New System.Drawing.Point(156, 19)
        Me.btn_SelectComb.Name = "btn_SelectComb"
        Me.btn_SelectComb.Size = New System.Drawing.Size(216, 23)
        Me.btn_SelectComb.TabIndex = 11
        Me.btn_SelectComb.Text = "Select combinations"
        Me.btn_SelectComb.UseVisualStyleBackColor = True
        '
        'grp_ULS
        '
        Me.grp_ULS.Controls.Add(Me.chk_ULS_Details)
        Me.grp_ULS.Controls.Add(Me.chk_ULS_Synthesis)
        Me.grp_ULS.Controls.Add(Me.chk_ULS_Notations)
        Me.grp_ULS.Controls.Add(Me.chk_ULS)
        Me.grp_ULS.Location = New System.Drawing.Point(12, 372)
        Me.grp_ULS.Name = "grp_ULS"
        Me.grp_ULS.Size = New System.Drawing.Size(526, 101)
        Me.grp_ULS.TabIndex = 14
        Me.grp_ULS.TabStop = False
        Me.grp_ULS.Text = "ULS verifications results"
        '
        'chk_ULS_Details
        '
        Me.chk_ULS_Details.AutoSize = True
        Me.chk_ULS_Details.Location = New System.Drawing.Point(45, 69)
        Me.chk_ULS_Details.Name = "chk_ULS_Details"
        Me.chk_ULS_Details.Size = New System.Drawing.Size(58, 17)
        Me.chk_ULS_Details.TabIndex = 4
        Me.chk_ULS_Details.Text = "Details"
        Me.chk_ULS_Details.UseVisualStyleBackColor = True
        '
        'chk_ULS_Synthesis
        '
        Me.chk_ULS_Synthesis.AutoSize = True
        Me.chk_ULS_Synthesis.Location = New System.Drawing.Point(45, 46)
        Me.chk_ULS_Synthesis.Name = "chk_ULS_Synthesis"
        Me.chk_ULS_Synthesis.Size = New System.Drawing.Size(71, 17)
        Me.chk_ULS_Synthesis.TabIndex = 3
        Me.chk_ULS_Synthesis.Text = "Synthesis"
        Me.chk_ULS_Synthesis.UseVisualStyleBackColor = True
        '
        'chk_ULS_Notations
        '
        Me.chk_ULS_Notations.AutoSize = True
        Me.chk_ULS_Notations.Location = New System.Drawing.Point(324, 46)
        Me.chk_ULS_Notations.Name = "chk_ULS_Notations"
        Me.chk_ULS_Notations.Size = New System.Drawing.Size(71, 17)
        Me.chk_ULS_Notations.TabIndex = 2
        Me.chk_ULS_Notations.Text = "Notations"
        Me.chk_ULS_Notations.UseVisualStyleBackColor = True
        '
        'chk_ULS
        '
        Me.chk_ULS.AutoSize = True
        Me.chk_ULS.Location = New System.Drawing.Point(23, 19)
        Me.chk_ULS.Name = "chk_ULS"
        Me.chk_ULS.Size = New System.Drawing.Size(106, 17)
        Me.chk_ULS.TabIndex = 1
        Me.chk_ULS.Text = "ULS verifications"
        Me.chk_ULS.UseVisualStyleBackColor = True
        '
        'chk_SLS_Displacements
        '
        Me.chk_SLS_Displacements.AutoSize = True
        Me.chk_SLS_Displacements.Location = New System.Drawing.Point(46, 42)
        Me.chk_SLS_Displacements.Name = "chk_SLS_Displacements"
        Me.chk_SLS_Displacements.Size = New System.Drawing.Size(95, 17)
        Me.chk_SLS_Displacements.TabIndex = 5
        Me.chk_SLS_Displacements.Text = "Displacements"
        Me.chk_SLS_Displacements.UseVisualStyleBackColor = True
        '
        'chk_SLS_Vibration
        '
        Me.chk_SLS_Vibration.AutoSize = True
        Me.chk_SLS_Vibration.Location = New System.Drawing.Point(325, 42)
        Me.chk_SLS_Vibration.Name = "chk_SLS_Vibration"
        Me.chk_SLS_Vibration.Size = New System.Drawing.Size(67, 17)
        Me.chk_SLS_Vibration.TabIndex = 6
        Me.chk_SLS_Vibration.Text = "Vibration"
        Me.chk_SLS_Vibration.UseVisualStyleBackColor = True
        '
        'grp_SLS
        '
        Me.grp_SLS.Controls.Add(Me.chk_SLS)
        Me.grp_SLS.Controls.Add(Me.chk_SLS_Vibration)
        Me.grp_SLS.Controls.Add(Me.chk_SLS_Displacements)
        Me.grp_SLS.Location = New System.Drawing.Point(11, 479)
        Me.grp_SLS.Name = "grp_SLS"
        Me.grp_SLS.Size = New System.Drawing.Size(526, 74)
        Me.grp_SLS.TabIndex = 15
        Me.grp_SLS.TabStop = False
        Me.grp_SLS.Text = "SLS verifications results"
        '
        'chk_SLS
        '
        Me.chk_SLS.AutoSize = True
        Me.chk_SLS.Location = New System.Drawing.Point(24, 19)
        Me.chk_SLS.Name = "chk_SLS"
        Me.chk_SLS.Size = New System.Drawing.Size(105, 17)
        Me.chk_SLS.TabIndex = 7
        Me.chk_SLS.Text = "SLS verifications"
        Me.chk_SLS.UseVisualStyleBackColor = True
        '
        'grp_SelectComb
        '
        Me.grp_SelectComb.Controls.Add(Me.btn_SelectComb)
        Me.grp_SelectComb.Location = New System.Drawing.Point(11, 210)
        Me.grp_SelectComb.Name = "grp_SelectComb"
        Me.grp_SelectComb.Size = New System.Drawing.Size(527, 55)
        Me.grp_SelectComb.TabIndex = 17
        Me.grp_SelectComb.TabStop = False
        Me.grp_SelectComb.Text = "Selected combinations"
        '
        'frm_NDCperso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(549, 690)
        Me.Controls.Add(Me.grp_SelectComb)
        Me.Controls.Add(Me.grp_FIRE)
        Me.Controls.Add(Me.grp_SLS)
        Me.Controls.Add(Me.grp_ULS)
        Me.Controls.Add(Me.grp_InternalForces)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Parameters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_NDCperso"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customized calculation sheet"
        Me.grp_VerificationResults.ResumeLayout(False)
        Me.grp_VerificationResults.PerformLayout()
        Me.grp_Parameters.ResumeLayout(False)
        Me.grp_Parameters.PerformLayout()
        Me.grp_FIRE.ResumeLayout(False)
        Me.grp_FIRE.PerformLayout()
        Me.grp_InternalForces.ResumeLayout(False)
        Me.grp_InternalForces.PerformLayout()
        Me.grp_ULS.ResumeLayout(False)
        Me.grp_ULS.PerformLayout()
        Me.grp_SLS.ResumeLayout(False)
        Me.grp_SLS.PerformLayout()
        Me.grp_SelectComb.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_VerificationResults As System.Windows.Forms.GroupBox
    Friend WithEvents chk_VerificationSLS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VerificationULS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VerificationResults As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_LoadCases As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents grp_Parameters As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Parameters_ULS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_Combinations As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_Section As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_LoadCases As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_Position As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_Options As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_Restraints As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_General As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters As System.Windows.Forms.CheckBox
    Friend WithEvents hlp_NDCperso As System.Windows.Forms.HelpProvider
    Friend WithEvents chk_Parameters_FIRE As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Parameters_SLS As System.Windows.Forms.CheckBox
    Friend WithEvents grp_InternalForces As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Forces_FIRE As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Forces_ULS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_InternalForces As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Displacements As System.Windows.Forms.CheckBox
    Friend WithEvents grp_ULS As System.Windows.Forms.GroupBox
    Friend WithEvents chk_ULS_Notations As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ULS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SLS_Vibration As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SLS_Displacements As System.Windows.Forms.CheckBox
    Friend WithEvents grp_SLS As System.Windows.Forms.GroupBox
    Friend WithEvents grp_FIRE As System.Windows.Forms.GroupBox
    Friend WithEvents chk_FIRE_Heat As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FIRE As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FIRE_Options As System.Windows.Forms.CheckBox
    Friend WithEvents btn_SelectComb As System.Windows.Forms.Button
    Friend WithEvents grp_SelectComb As System.Windows.Forms.GroupBox
    Friend WithEvents chk_ULS_Details As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ULS_Synthesis As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FIRE_Details As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SLS As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FIRE_Synthesis As System.Windows.Forms.CheckBox
End Class
