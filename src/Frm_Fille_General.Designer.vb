<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Fille_General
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
        Me.TableLayoutPanel_CalculationSheet = New System.Windows.Forms.TableLayoutPanel()
        Me.cmb_NiveauNDC = New System.Windows.Forms.ComboBox()
        Me.lbl_NiveauNDC = New System.Windows.Forms.Label()
        Me.etq_CalculationSheet = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Langue = New System.Windows.Forms.TableLayoutPanel()
        Me.cmb_HelpLanguage = New System.Windows.Forms.ComboBox()
        Me.cmb_LanguageSheet = New System.Windows.Forms.ComboBox()
        Me.lbl_LanguageInterface = New System.Windows.Forms.Label()
        Me.etq_Langues = New System.Windows.Forms.Label()
        Me.lbl_LanguageSheet = New System.Windows.Forms.Label()
        Me.lbl_LanguageHelp = New System.Windows.Forms.Label()
        Me.cmb_LanguageInterface = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel_Update = New System.Windows.Forms.TableLayoutPanel()
        Me.chk_SectionsControl = New System.Windows.Forms.CheckBox()
        Me.btn_UpdateControl = New System.Windows.Forms.Button()
        Me.chk_VersionControl = New System.Windows.Forms.CheckBox()
        Me.etq_Web = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Identification = New System.Windows.Forms.TableLayoutPanel()
        Me.etq_Identification = New System.Windows.Forms.Label()
        Me.etq_CompanyName = New System.Windows.Forms.Label()
        Me.etq_UserName = New System.Windows.Forms.Label()
        Me.txt_CompanyName = New System.Windows.Forms.TextBox()
        Me.txt_UserName = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel_Contenu.SuspendLayout()
        Me.TableLayoutPanel_CalculationSheet.SuspendLayout()
        Me.TableLayoutPanel_Langue.SuspendLayout()
        Me.TableLayoutPanel_Update.SuspendLayout()
        Me.TableLayoutPanel_Identification.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel_Contenu
        '
        Me.TableLayoutPanel_Contenu.ColumnCount = 1
        Me.TableLayoutPanel_Contenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_CalculationSheet, 0, 5)
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_Langue, 0, 1)
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_Update, 0, 7)
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_Identification, 0, 3)
        Me.TableLayoutPanel_Contenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Contenu.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Contenu.Name = "TableLayoutPanel_Contenu"
        Me.TableLayoutPanel_Contenu.RowCount = 9
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0005!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 19.9985!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0005!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0005!))
        Me.TableLayoutPanel_Contenu.Size = New System.Drawing.Size(511, 351)
        Me.TableLayoutPanel_Contenu.TabIndex = 2
        '
        'TableLayoutPanel_CalculationSheet
        '
        Me.TableLayoutPanel_CalculationSheet.ColumnCount = 2
        Me.TableLayoutPanel_CalculationSheet.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel_CalculationSheet.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel_CalculationSheet.Controls.Add(Me.cmb_NiveauNDC, 1, 1)
        Me.TableLayoutPanel_CalculationSheet.Controls.Add(Me.lbl_NiveauNDC, 0, 1)
        Me.TableLayoutPanel_CalculationSheet.Controls.Add(Me.etq_CalculationSheet, 0, 0)
        Me.TableLayoutPanel_CalculationSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_CalculationSheet.Location = New System.Drawing.Point(3, 181)
        Me.TableLayoutPanel_CalculationSheet.Name = "TableLayoutPanel_CalculationSheet"
        Me.TableLayoutPanel_CalculationSheet.RowCount = 2
        Me.TableLayoutPanel_CalculationSheet.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_CalculationSheet.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel_CalculationSheet.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_CalculationSheet.Size = New System.Drawing.Size(505, 45)
        Me.TableLayoutPanel_CalculationSheet.TabIndex = 3
        '
        'cmb_NiveauNDC
        '
        Me.cmb_NiveauNDC.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmb_NiveauNDC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_NiveauNDC.FormattingEnabled = True
        Me.cmb_NiveauNDC.Items.AddRange(New Object() {"Synthesis", "Intermediate", "Detail", "Customized"})
        Me.cmb_NiveauNDC.Location = New System.Drawing.Point(154, 23)
        Me.cmb_NiveauNDC.Name = "cmb_NiveauNDC"
        Me.cmb_NiveauNDC.Size = New System.Drawing.Size(189, 21)
        Me.cmb_NiveauNDC.TabIndex = 15
        '
        'lbl_NiveauNDC
        '
        Me.lbl_NiveauNDC.AutoSize = True
        Me.lbl_NiveauNDC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_NiveauNDC.Location = New System.Drawing.Point(3, 20)
        Me.lbl_NiveauNDC.Name = "lbl_NiveauNDC"
        Me.lbl_NiveauNDC.Size = New System.Drawing.Size(145, 26)
        Me.lbl_NiveauNDC.TabIndex = 14
        Me.lbl_NiveauNDC.Text = "Detail level"
        Me.lbl_NiveauNDC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_CalculationSheet
        '
        Me.etq_CalculationSheet.AutoSize = True
        Me.TableLayoutPanel_CalculationSheet.SetColumnSpan(Me.etq_CalculationSheet, 2)
        Me.etq_CalculationSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_CalculationSheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_CalculationSheet.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_CalculationSheet.Location = New System.Drawing.Point(3, 0)
        Me.etq_CalculationSheet.Name = "etq_CalculationSheet"
        Me.etq_CalculationSheet.Size = New System.Drawing.Size(499, 20)
        Me.etq_CalculationSheet.TabIndex = 7
        Me.etq_CalculationSheet.Text = "etq_CalculationSheet"
        Me.etq_CalculationSheet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel_Langue
        '
        Me.TableLayoutPanel_Langue.ColumnCount = 3
        Me.TableLayoutPanel_Langue.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel_Langue.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel_Langue.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel_Langue.Controls.Add(Me.cmb_HelpLanguage, 2, 2)
        Me.TableLayoutPanel_Langue.Controls.Add(Me.cmb_LanguageSheet, 1, 2)
        Me.TableLayoutPanel_Langue.Controls.Add(Me.lbl_LanguageInterface, 0, 1)
        Me.TableLayoutPanel_Langue.Controls.Add(Me.etq_Langues, 0, 0)
        Me.TableLayoutPanel_Langue.Controls.Add(Me.lbl_LanguageSheet, 1, 1)
        Me.TableLayoutPanel_Langue.Controls.Add(Me.lbl_LanguageHelp, 2, 1)
        Me.TableLayoutPanel_Langue.Controls.Add(Me.cmb_LanguageInterface, 0, 2)
        Me.TableLayoutPanel_Langue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Langue.Location = New System.Drawing.Point(3, 12)
        Me.TableLayoutPanel_Langue.Name = "TableLayoutPanel_Langue"
        Me.TableLayoutPanel_Langue.RowCount = 3
        Me.TableLayoutPanel_Langue.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Langue.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Langue.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Langue.Size = New System.Drawing.Size(505, 66)
        Me.TableLayoutPanel_Langue.TabIndex = 1
        '
        'cmb_HelpLanguage
        '
        Me.cmb_HelpLanguage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_HelpLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_HelpLanguage.FormattingEnabled = True
        Me.cmb_HelpLanguage.Items.AddRange(New Object() {"English"})
        Me.cmb_HelpLanguage.Location = New System.Drawing.Point(356, 43)
        Me.cmb_HelpLanguage.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.cmb_HelpLanguage.Name = "cmb_HelpLanguage"
        Me.cmb_HelpLanguage.Size = New System.Drawing.Size(129, 21)
        Me.cmb_HelpLanguage.TabIndex = 9
        '
        'cmb_LanguageSheet
        '
        Me.cmb_LanguageSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_LanguageSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LanguageSheet.FormattingEnabled = True
        Me.cmb_LanguageSheet.Items.AddRange(New Object() {"English"})
        Me.cmb_LanguageSheet.Location = New System.Drawing.Point(188, 43)
        Me.cmb_LanguageSheet.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.cmb_LanguageSheet.Name = "cmb_LanguageSheet"
        Me.cmb_LanguageSheet.Size = New System.Drawing.Size(128, 21)
        Me.cmb_LanguageSheet.TabIndex = 8
        '
        'lbl_LanguageInterface
        '
        Me.lbl_LanguageInterface.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LanguageInterface.Location = New System.Drawing.Point(3, 20)
        Me.lbl_LanguageInterface.Name = "lbl_LanguageInterface"
        Me.lbl_LanguageInterface.Size = New System.Drawing.Size(162, 20)
        Me.lbl_LanguageInterface.TabIndex = 4
        Me.lbl_LanguageInterface.Text = "Graphical interface"
        Me.lbl_LanguageInterface.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'etq_Langues
        '
        Me.etq_Langues.AutoSize = True
        Me.TableLayoutPanel_Langue.SetColumnSpan(Me.etq_Langues, 3)
        Me.etq_Langues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Langues.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Langues.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_Langues.Location = New System.Drawing.Point(3, 0)
        Me.etq_Langues.Name = "etq_Langues"
        Me.etq_Langues.Size = New System.Drawing.Size(499, 20)
        Me.etq_Langues.TabIndex = 3
        Me.etq_Langues.Text = "etq_Langues"
        Me.etq_Langues.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LanguageSheet
        '
        Me.lbl_LanguageSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LanguageSheet.Location = New System.Drawing.Point(171, 20)
        Me.lbl_LanguageSheet.Name = "lbl_LanguageSheet"
        Me.lbl_LanguageSheet.Size = New System.Drawing.Size(162, 20)
        Me.lbl_LanguageSheet.TabIndex = 5
        Me.lbl_LanguageSheet.Text = "Calculation sheet"
        Me.lbl_LanguageSheet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LanguageHelp
        '
        Me.lbl_LanguageHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_LanguageHelp.Location = New System.Drawing.Point(339, 20)
        Me.lbl_LanguageHelp.Name = "lbl_LanguageHelp"
        Me.lbl_LanguageHelp.Size = New System.Drawing.Size(163, 20)
        Me.lbl_LanguageHelp.TabIndex = 6
        Me.lbl_LanguageHelp.Text = "Help"
        Me.lbl_LanguageHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb_LanguageInterface
        '
        Me.cmb_LanguageInterface.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_LanguageInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LanguageInterface.FormattingEnabled = True
        Me.cmb_LanguageInterface.Items.AddRange(New Object() {"English"})
        Me.cmb_LanguageInterface.Location = New System.Drawing.Point(20, 43)
        Me.cmb_LanguageInterface.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.cmb_LanguageInterface.Name = "cmb_LanguageInterface"
        Me.cmb_LanguageInterface.Size = New System.Drawing.Size(128, 21)
        Me.cmb_LanguageInterface.TabIndex = 7
        '
        'TableLayoutPanel_Update
        '
        Me.TableLayoutPanel_Update.ColumnCount = 1
        Me.TableLayoutPanel_Update.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Update.Controls.Add(Me.chk_SectionsControl, 0, 2)
        Me.TableLayoutPanel_Update.Controls.Add(Me.btn_UpdateControl, 0, 3)
        Me.TableLayoutPanel_Update.Controls.Add(Me.chk_VersionControl, 0, 1)
        Me.TableLayoutPanel_Update.Controls.Add(Me.etq_Web, 0, 0)
        Me.TableLayoutPanel_Update.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Update.Location = New System.Drawing.Point(3, 241)
        Me.TableLayoutPanel_Update.Name = "TableLayoutPanel_Update"
        Me.TableLayoutPanel_Update.RowCount = 4
        Me.TableLayoutPanel_Update.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Update.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Update.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Update.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel_Update.Size = New System.Drawing.Size(505, 97)
        Me.TableLayoutPanel_Update.TabIndex = 4
        '
        'chk_SectionsControl
        '
        Me.chk_SectionsControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chk_SectionsControl.Location = New System.Drawing.Point(60, 47)
        Me.chk_SectionsControl.Margin = New System.Windows.Forms.Padding(60, 3, 3, 3)
        Me.chk_SectionsControl.Name = "chk_SectionsControl"
        Me.chk_SectionsControl.Size = New System.Drawing.Size(442, 18)
        Me.chk_SectionsControl.TabIndex = 2
        Me.chk_SectionsControl.Text = "New sections database checking at launch"
        Me.chk_SectionsControl.UseVisualStyleBackColor = True
        '
        'btn_UpdateControl
        '
        Me.btn_UpdateControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_UpdateControl.Location = New System.Drawing.Point(60, 71)
        Me.btn_UpdateControl.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.btn_UpdateControl.Name = "btn_UpdateControl"
        Me.btn_UpdateControl.Size = New System.Drawing.Size(385, 23)
        Me.btn_UpdateControl.TabIndex = 3
        Me.btn_UpdateControl.Text = "Check updates now"
        Me.btn_UpdateControl.UseVisualStyleBackColor = True
        '
        'chk_VersionControl
        '
        Me.chk_VersionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chk_VersionControl.Location = New System.Drawing.Point(60, 23)
        Me.chk_VersionControl.Margin = New System.Windows.Forms.Padding(60, 3, 3, 3)
        Me.chk_VersionControl.Name = "chk_VersionControl"
        Me.chk_VersionControl.Size = New System.Drawing.Size(442, 18)
        Me.chk_VersionControl.TabIndex = 1
        Me.chk_VersionControl.Text = "New version checking at launch"
        Me.chk_VersionControl.UseVisualStyleBackColor = True
        '
        'etq_Web
        '
        Me.etq_Web.AutoSize = True
        Me.etq_Web.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Web.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Web.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_Web.Location = New System.Drawing.Point(3, 0)
        Me.etq_Web.Name = "etq_Web"
        Me.etq_Web.Size = New System.Drawing.Size(499, 20)
        Me.etq_Web.TabIndex = 12
        Me.etq_Web.Text = "etq_Web"
        Me.etq_Web.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel_Identification
        '
        Me.TableLayoutPanel_Identification.ColumnCount = 2
        Me.TableLayoutPanel_Identification.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel_Identification.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel_Identification.Controls.Add(Me.etq_Identification, 0, 0)
        Me.TableLayoutPanel_Identification.Controls.Add(Me.etq_CompanyName, 0, 1)
        Me.TableLayoutPanel_Identification.Controls.Add(Me.etq_UserName, 0, 2)
        Me.TableLayoutPanel_Identification.Controls.Add(Me.txt_CompanyName, 1, 1)
        Me.TableLayoutPanel_Identification.Controls.Add(Me.txt_UserName, 1, 2)
        Me.TableLayoutPanel_Identification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Identification.Location = New System.Drawing.Point(3, 93)
        Me.TableLayoutPanel_Identification.Name = "TableLayoutPanel_Identification"
        Me.TableLayoutPanel_Identification.RowCount = 3
        Me.TableLayoutPanel_Identification.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Identification.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel_Identification.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel_Identification.Size = New System.Drawing.Size(505, 74)
        Me.TableLayoutPanel_Identification.TabIndex = 2
        '
        'etq_Identification
        '
        Me.etq_Identification.AutoSize = True
        Me.TableLayoutPanel_Identification.SetColumnSpan(Me.etq_Identification, 2)
        Me.etq_Identification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Identification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Identification.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_Identification.Location = New System.Drawing.Point(3, 0)
        Me.etq_Identification.Name = "etq_Identification"
        Me.etq_Identification.Size = New System.Drawing.Size(499, 20)
        Me.etq_Identification.TabIndex = 7
        Me.etq_Identification.Text = "etq_Identification"
        Me.etq_Identification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'etq_CompanyName
        '
        Me.etq_CompanyName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_CompanyName.Location = New System.Drawing.Point(3, 20)
        Me.etq_CompanyName.Name = "etq_CompanyName"
        Me.etq_CompanyName.Size = New System.Drawing.Size(145, 26)
        Me.etq_CompanyName.TabIndex = 9
        Me.etq_CompanyName.Text = "etq_CompanyName"
        Me.etq_CompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'etq_UserName
        '
        Me.etq_UserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_UserName.Location = New System.Drawing.Point(3, 46)
        Me.etq_UserName.Name = "etq_UserName"
        Me.etq_UserName.Size = New System.Drawing.Size(145, 28)
        Me.etq_UserName.TabIndex = 11
        Me.etq_UserName.Text = "etq_UserName"
        Me.etq_UserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_CompanyName
        '
        Me.txt_CompanyName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txt_CompanyName.Location = New System.Drawing.Point(154, 23)
        Me.txt_CompanyName.MaxLength = 50
        Me.txt_CompanyName.Name = "txt_CompanyName"
        Me.txt_CompanyName.Size = New System.Drawing.Size(189, 20)
        Me.txt_CompanyName.TabIndex = 12
        '
        'txt_UserName
        '
        Me.txt_UserName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txt_UserName.Location = New System.Drawing.Point(154, 49)
        Me.txt_UserName.MaxLength = 50
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.Size = New System.Drawing.Size(189, 20)
        Me.txt_UserName.TabIndex = 13
        '
        'Frm_Fille_General
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 351)
        Me.Controls.Add(Me.TableLayoutPanel_Contenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_Fille_General"
        Me.Text = "Frm_Fille_General"
        Me.TableLayoutPanel_Contenu.ResumeLayout(False)
        Me.TableLayoutPanel_CalculationSheet.ResumeLayout(False)
        Me.TableLayoutPanel_CalculationSheet.PerformLayout()
        Me.TableLayoutPanel_Langue.ResumeLayout(False)
        Me.TableLayoutPanel_Langue.PerformLayout()
        Me.TableLayoutPanel_Update.ResumeLayout(False)
        Me.TableLayoutPanel_Update.PerformLayout()
        Me.TableLayoutPanel_Identification.ResumeLayout(False)
        Me.TableLayoutPanel_Identification.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel_Contenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_CalculationSheet As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmb_NiveauNDC As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NiveauNDC As System.Windows.Forms.Label
    Friend WithEvents etq_CalculationSheet As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_Langue As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmb_HelpLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_LanguageSheet As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_LanguageInterface As System.Windows.Forms.Label
    Friend WithEvents etq_Langues As System.Windows.Forms.Label
    Friend WithEvents lbl_LanguageSheet As System.Windows.Forms.Label
    Friend WithEvents lbl_LanguageHelp As System.Windows.Forms.Label
    Friend WithEvents cmb_LanguageInterface As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel_Update As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chk_SectionsControl As System.Windows.Forms.CheckBox
    Friend WithEvents btn_UpdateControl As System.Windows.Forms.Button
    Friend WithEvents chk_VersionControl As System.Windows.Forms.CheckBox
    Friend WithEvents etq_Web As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_Identification As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents etq_Identification As System.Windows.Forms.Label
    Friend WithEvents etq_CompanyName As System.Windows.Forms.Label
    Friend WithEvents etq_UserName As System.Windows.Forms.Label
    Friend WithEvents txt_CompanyName As System.Windows.Forms.TextBox
    Friend WithEvents txt_UserName As System.Windows.Forms.TextBox
End Class
