<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Combinaisons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Combinaisons))
        Me.tab_Combinaisons = New System.Windows.Forms.TabControl()
        Me.ELU = New System.Windows.Forms.TabPage()
        Me.ELS = New System.Windows.Forms.TabPage()
        Me.Feu = New System.Windows.Forms.TabPage()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.Panel_Conbinaisons = New System.Windows.Forms.Panel()
        Me.lst_Combinaisons = New System.Windows.Forms.CheckedListBox()
        Me.Panel_Description = New System.Windows.Forms.Panel()
        Me.tpanel_Combinaison = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Combinaison = New System.Windows.Forms.Label()
        Me.rtxt_Combinaison = New System.Windows.Forms.RichTextBox()
        Me.tpanel_Q3 = New System.Windows.Forms.TableLayoutPanel()
        Me.rtxt_Q3 = New System.Windows.Forms.RichTextBox()
        Me.txt_Q3 = New System.Windows.Forms.TextBox()
        Me.tpanel_Q2 = New System.Windows.Forms.TableLayoutPanel()
        Me.rtxt_Q2 = New System.Windows.Forms.RichTextBox()
        Me.txt_Q2 = New System.Windows.Forms.TextBox()
        Me.tpanel_Q1 = New System.Windows.Forms.TableLayoutPanel()
        Me.rtxt_Q1 = New System.Windows.Forms.RichTextBox()
        Me.txt_Q1 = New System.Windows.Forms.TextBox()
        Me.tpanel_G = New System.Windows.Forms.TableLayoutPanel()
        Me.rtxt_G = New System.Windows.Forms.RichTextBox()
        Me.txt_G = New System.Windows.Forms.TextBox()
        Me.tpanel_Coefficients = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Coefficients = New System.Windows.Forms.Label()
        Me.rtxt_Coefficients = New System.Windows.Forms.RichTextBox()
        Me.tpanel_Description = New System.Windows.Forms.TableLayoutPanel()
        Me.txt_Description = New System.Windows.Forms.TextBox()
        Me.lbl_Description = New System.Windows.Forms.Label()
        Me.tpanel_Name = New System.Windows.Forms.TableLayoutPanel()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.err_Combinaisons = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.btn_Remove = New System.Windows.Forms.Button()
        Me.btn_Generate = New System.Windows.Forms.Button()
        Me.tip_Combinaisons = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlp_Combinations = New System.Windows.Forms.HelpProvider()
        Me.tab_Combinaisons.SuspendLayout()
        Me.Panel_Conbinaisons.SuspendLayout()
        Me.Panel_Description.SuspendLayout()
        Me.tpanel_Combinaison.SuspendLayout()
        Me.tpanel_Q3.SuspendLayout()
        Me.tpanel_Q2.SuspendLayout()
        Me.tpanel_Q1.SuspendLayout()
        Me.tpanel_G.SuspendLayout()
        Me.tpanel_Coefficients.SuspendLayout()
        Me.tpanel_Description.SuspendLayout()
        Me.tpanel_Name.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.err_Combinaisons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tab_Combinaisons
        '
        Me.tab_Combinaisons.Controls.Add(Me.ELU)
        Me.tab_Combinaisons.Controls.Add(Me.ELS)
        Me.tab_Combinaisons.Controls.Add(Me.Feu)
        Me.tab_Combinaisons.Location = New System.Drawing.Point(12, 12)
        Me.tab_Combinaisons.Name = "tab_Combinaisons"
        Me.tab_Combinaisons.SelectedIndex = 0
        Me.tab_Combinaisons.Size = New System.Drawing.Size(492, 20)
        Me.tab_Combinaisons.TabIndex = 1
        '
        'ELU
        '
        Me.ELU.Location = New System.Drawing.Point(4, 22)
        Me.ELU.Name = "ELU"
        Me.ELU.Padding = New System.Windows.Forms.Padding(3)
        Me.ELU.Size = New System.Drawing.Size(484, 0)
        Me.ELU.TabIndex = 0
        Me.ELU.Text = "Ultimate Limit States"
        Me.ELU.UseVisualStyleBackColor = True
        '
        'ELS
        '
        Me.ELS.Location = New System.Drawing.Point(4, 22)
        Me.ELS.Name = "ELS"
        Me.ELS.Padding = New System.Windows.Forms.Padding(3)
        Me.ELS.Size = New System.Drawing.Size(484, 0)
        Me.ELS.TabIndex = 1
        Me.ELS.Text = "Serviceability Limite State"
        Me.ELS.UseVisualStyleBackColor = True
        '
        'Feu
        '
        Me.Feu.Location = New System.Drawing.Point(4, 22)
        Me.Feu.Name = "Feu"
        Me.Feu.Padding = New System.Windows.Forms.Padding(3)
        Me.Feu.Size = New System.Drawing.Size(484, 0)
        Me.Feu.TabIndex = 2
        Me.Feu.Text = "Fire Ultimate Limit States"
        Me.Feu.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(429, 339)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 31
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(348, 339)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'Panel_Conbinaisons
        '
        Me.Panel_Conbinaisons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Conbinaisons.Controls.Add(Me.lst_Combinaisons)
        Me.Panel_Conbinaisons.Controls.Add(Me.Panel_Description)
        Me.Panel_Conbinaisons.Location = New System.Drawing.Point(12, 32)
        Me.Panel_Conbinaisons.Name = "Panel_Conbinaisons"
        Me.Panel_Conbinaisons.Size = New System.Drawing.Size(492, 301)
        Me.Panel_Conbinaisons.TabIndex = 4
        '
        'lst_Combinaisons
        '
        Me.lst_Combinaisons.FormattingEnabled = True
        Me.lst_Combinaisons.Location = New System.Drawing.Point(6, 4)
        Me.lst_Combinaisons.Name = "lst_Combinaisons"
        Me.lst_Combinaisons.Size = New System.Drawing.Size(149, 289)
        Me.lst_Combinaisons.TabIndex = 5
        '
        'Panel_Description
        '
        Me.Panel_Description.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Description.Controls.Add(Me.tpanel_Combinaison)
        Me.Panel_Description.Controls.Add(Me.tpanel_Q3)
        Me.Panel_Description.Controls.Add(Me.tpanel_Q2)
        Me.Panel_Description.Controls.Add(Me.tpanel_Q1)
        Me.Panel_Description.Controls.Add(Me.tpanel_G)
        Me.Panel_Description.Controls.Add(Me.tpanel_Coefficients)
        Me.Panel_Description.Controls.Add(Me.tpanel_Description)
        Me.Panel_Description.Controls.Add(Me.tpanel_Name)
        Me.Panel_Description.Location = New System.Drawing.Point(161, 4)
        Me.Panel_Description.Name = "Panel_Description"
        Me.Panel_Description.Size = New System.Drawing.Size(322, 290)
        Me.Panel_Description.TabIndex = 6
        '
        'tpanel_Combinaison
        '
        Me.tpanel_Combinaison.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Combinaison.ColumnCount = 2
        Me.tpanel_Combinaison.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Combinaison.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Combinaison.Controls.Add(Me.lbl_Combinaison, 0, 0)
        Me.tpanel_Combinaison.Controls.Add(Me.rtxt_Combinaison, 1, 0)
        Me.tpanel_Combinaison.Location = New System.Drawing.Point(17, 147)
        Me.tpanel_Combinaison.Name = "tpanel_Combinaison"
        Me.tpanel_Combinaison.RowCount = 1
        Me.tpanel_Combinaison.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Combinaison.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Combinaison.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Combinaison.TabIndex = 28
        Me.tpanel_Combinaison.Visible = False
        '
        'lbl_Combinaison
        '
        Me.lbl_Combinaison.AutoSize = True
        Me.lbl_Combinaison.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Combinaison.Location = New System.Drawing.Point(2, 2)
        Me.lbl_Combinaison.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_Combinaison.Name = "lbl_Combinaison"
        Me.lbl_Combinaison.Size = New System.Drawing.Size(86, 16)
        Me.lbl_Combinaison.TabIndex = 29
        Me.lbl_Combinaison.Text = "Combinaison"
        Me.lbl_Combinaison.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rtxt_Combinaison
        '
        Me.rtxt_Combinaison.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_Combinaison.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Combinaison.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxt_Combinaison.Location = New System.Drawing.Point(93, 1)
        Me.rtxt_Combinaison.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rtxt_Combinaison.Name = "rtxt_Combinaison"
        Me.rtxt_Combinaison.ReadOnly = True
        Me.rtxt_Combinaison.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_Combinaison.Size = New System.Drawing.Size(192, 18)
        Me.rtxt_Combinaison.TabIndex = 30
        Me.rtxt_Combinaison.TabStop = False
        Me.rtxt_Combinaison.Text = ""
        '
        'tpanel_Q3
        '
        Me.tpanel_Q3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Q3.ColumnCount = 2
        Me.tpanel_Q3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Q3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Q3.Controls.Add(Me.rtxt_Q3, 0, 0)
        Me.tpanel_Q3.Controls.Add(Me.txt_Q3, 1, 0)
        Me.tpanel_Q3.Location = New System.Drawing.Point(17, 128)
        Me.tpanel_Q3.Name = "tpanel_Q3"
        Me.tpanel_Q3.RowCount = 1
        Me.tpanel_Q3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Q3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Q3.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Q3.TabIndex = 25
        Me.tpanel_Q3.Visible = False
        '
        'rtxt_Q3
        '
        Me.rtxt_Q3.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_Q3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Q3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxt_Q3.Location = New System.Drawing.Point(2, 2)
        Me.rtxt_Q3.Margin = New System.Windows.Forms.Padding(1)
        Me.rtxt_Q3.Name = "rtxt_Q3"
        Me.rtxt_Q3.ReadOnly = True
        Me.rtxt_Q3.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_Q3.Size = New System.Drawing.Size(86, 16)
        Me.rtxt_Q3.TabIndex = 26
        Me.rtxt_Q3.TabStop = False
        Me.rtxt_Q3.Text = ""
        '
        'txt_Q3
        '
        Me.txt_Q3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Q3.Location = New System.Drawing.Point(93, 4)
        Me.txt_Q3.Name = "txt_Q3"
        Me.txt_Q3.Size = New System.Drawing.Size(176, 13)
        Me.txt_Q3.TabIndex = 27
        '
        'tpanel_Q2
        '
        Me.tpanel_Q2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Q2.ColumnCount = 2
        Me.tpanel_Q2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Q2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Q2.Controls.Add(Me.rtxt_Q2, 0, 0)
        Me.tpanel_Q2.Controls.Add(Me.txt_Q2, 1, 0)
        Me.tpanel_Q2.Location = New System.Drawing.Point(17, 109)
        Me.tpanel_Q2.Name = "tpanel_Q2"
        Me.tpanel_Q2.RowCount = 1
        Me.tpanel_Q2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Q2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Q2.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Q2.TabIndex = 22
        Me.tpanel_Q2.Visible = False
        '
        'rtxt_Q2
        '
        Me.rtxt_Q2.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_Q2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Q2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxt_Q2.Location = New System.Drawing.Point(2, 2)
        Me.rtxt_Q2.Margin = New System.Windows.Forms.Padding(1)
        Me.rtxt_Q2.Name = "rtxt_Q2"
        Me.rtxt_Q2.ReadOnly = True
        Me.rtxt_Q2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_Q2.Size = New System.Drawing.Size(86, 16)
        Me.rtxt_Q2.TabIndex = 23
        Me.rtxt_Q2.TabStop = False
        Me.rtxt_Q2.Text = ""
        '
        'txt_Q2
        '
        Me.txt_Q2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Q2.Location = New System.Drawing.Point(93, 4)
        Me.txt_Q2.Name = "txt_Q2"
        Me.txt_Q2.Size = New System.Drawing.Size(176, 13)
        Me.txt_Q2.TabIndex = 24
        '
        'tpanel_Q1
        '
        Me.tpanel_Q1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Q1.ColumnCount = 2
        Me.tpanel_Q1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Q1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Q1.Controls.Add(Me.rtxt_Q1, 0, 0)
        Me.tpanel_Q1.Controls.Add(Me.txt_Q1, 1, 0)
        Me.tpanel_Q1.Location = New System.Drawing.Point(17, 90)
        Me.tpanel_Q1.Name = "tpanel_Q1"
        Me.tpanel_Q1.RowCount = 1
        Me.tpanel_Q1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Q1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Q1.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Q1.TabIndex = 19
        Me.tpanel_Q1.Visible = False
        '
        'rtxt_Q1
        '
        Me.rtxt_Q1.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_Q1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Q1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxt_Q1.Location = New System.Drawing.Point(2, 2)
        Me.rtxt_Q1.Margin = New System.Windows.Forms.Padding(1)
        Me.rtxt_Q1.Name = "rtxt_Q1"
        Me.rtxt_Q1.ReadOnly = True
        Me.rtxt_Q1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_Q1.Size = New System.Drawing.Size(86, 16)
        Me.rtxt_Q1.TabIndex = 20
        Me.rtxt_Q1.TabStop = False
        Me.rtxt_Q1.Text = ""
        '
        'txt_Q1
        '
        Me.txt_Q1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Q1.Location = New System.Drawing.Point(93, 4)
        Me.txt_Q1.Name = "txt_Q1"
        Me.txt_Q1.Size = New System.Drawing.Size(176, 13)
        Me.txt_Q1.TabIndex = 21
        '
        'tpanel_G
        '
        Me.tpanel_G.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_G.ColumnCount = 2
        Me.tpanel_G.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_G.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_G.Controls.Add(Me.rtxt_G, 0, 0)
        Me.tpanel_G.Controls.Add(Me.txt_G, 1, 0)
        Me.tpanel_G.Location = New System.Drawing.Point(17, 71)
        Me.tpanel_G.Name = "tpanel_G"
        Me.tpanel_G.RowCount = 1
        Me.tpanel_G.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_G.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_G.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_G.TabIndex = 16
        Me.tpanel_G.Visible = False
        '
        'rtxt_G
        '
        Me.rtxt_G.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_G.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_G.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxt_G.Location = New System.Drawing.Point(2, 2)
        Me.rtxt_G.Margin = New System.Windows.Forms.Padding(1)
        Me.rtxt_G.Name = "rtxt_G"
        Me.rtxt_G.ReadOnly = True
        Me.rtxt_G.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_G.Size = New System.Drawing.Size(86, 16)
        Me.rtxt_G.TabIndex = 17
        Me.rtxt_G.TabStop = False
        Me.rtxt_G.Text = ""
        '
        'txt_G
        '
        Me.txt_G.BackColor = System.Drawing.SystemColors.Window
        Me.txt_G.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_G.Location = New System.Drawing.Point(93, 4)
        Me.txt_G.Name = "txt_G"
        Me.txt_G.Size = New System.Drawing.Size(176, 13)
        Me.txt_G.TabIndex = 18
        '
        'tpanel_Coefficients
        '
        Me.tpanel_Coefficients.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Coefficients.ColumnCount = 2
        Me.tpanel_Coefficients.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Coefficients.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Coefficients.Controls.Add(Me.lbl_Coefficients, 0, 0)
        Me.tpanel_Coefficients.Controls.Add(Me.rtxt_Coefficients, 1, 0)
        Me.tpanel_Coefficients.Location = New System.Drawing.Point(17, 52)
        Me.tpanel_Coefficients.Name = "tpanel_Coefficients"
        Me.tpanel_Coefficients.RowCount = 1
        Me.tpanel_Coefficients.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Coefficients.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Coefficients.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Coefficients.TabIndex = 13
        Me.tpanel_Coefficients.Visible = False
        '
        'lbl_Coefficients
        '
        Me.lbl_Coefficients.AutoSize = True
        Me.lbl_Coefficients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Coefficients.Location = New System.Drawing.Point(2, 2)
        Me.lbl_Coefficients.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_Coefficients.Name = "lbl_Coefficients"
        Me.lbl_Coefficients.Size = New System.Drawing.Size(86, 16)
        Me.lbl_Coefficients.TabIndex = 14
        Me.lbl_Coefficients.Text = "Coefficients"
        Me.lbl_Coefficients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rtxt_Coefficients
        '
        Me.rtxt_Coefficients.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_Coefficients.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxt_Coefficients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxt_Coefficients.Location = New System.Drawing.Point(93, 1)
        Me.rtxt_Coefficients.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.rtxt_Coefficients.Name = "rtxt_Coefficients"
        Me.rtxt_Coefficients.ReadOnly = True
        Me.rtxt_Coefficients.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtxt_Coefficients.Size = New System.Drawing.Size(192, 18)
        Me.rtxt_Coefficients.TabIndex = 15
        Me.rtxt_Coefficients.TabStop = False
        Me.rtxt_Coefficients.Text = ""
        '
        'tpanel_Description
        '
        Me.tpanel_Description.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Description.ColumnCount = 2
        Me.tpanel_Description.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Description.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Description.Controls.Add(Me.txt_Description, 1, 0)
        Me.tpanel_Description.Controls.Add(Me.lbl_Description, 0, 0)
        Me.tpanel_Description.Location = New System.Drawing.Point(17, 33)
        Me.tpanel_Description.Name = "tpanel_Description"
        Me.tpanel_Description.RowCount = 1
        Me.tpanel_Description.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Description.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Description.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Description.TabIndex = 10
        Me.tpanel_Description.Visible = False
        '
        'txt_Description
        '
        Me.txt_Description.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Description.Dock = System.Windows.Forms.DockStyle.Left
        Me.txt_Description.Location = New System.Drawing.Point(93, 4)
        Me.txt_Description.MaxLength = 29
        Me.txt_Description.Name = "txt_Description"
        Me.txt_Description.Size = New System.Drawing.Size(176, 13)
        Me.txt_Description.TabIndex = 12
        '
        'lbl_Description
        '
        Me.lbl_Description.AutoSize = True
        Me.lbl_Description.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Description.Location = New System.Drawing.Point(2, 2)
        Me.lbl_Description.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(86, 16)
        Me.lbl_Description.TabIndex = 11
        Me.lbl_Description.Text = "Description"
        Me.lbl_Description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpanel_Name
        '
        Me.tpanel_Name.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tpanel_Name.ColumnCount = 2
        Me.tpanel_Name.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.90278!))
        Me.tpanel_Name.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.09722!))
        Me.tpanel_Name.Controls.Add(Me.txt_Name, 1, 0)
        Me.tpanel_Name.Controls.Add(Me.lbl_Name, 0, 0)
        Me.tpanel_Name.Location = New System.Drawing.Point(17, 14)
        Me.tpanel_Name.Name = "tpanel_Name"
        Me.tpanel_Name.RowCount = 1
        Me.tpanel_Name.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpanel_Name.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tpanel_Name.Size = New System.Drawing.Size(289, 20)
        Me.tpanel_Name.TabIndex = 7
        Me.tpanel_Name.Visible = False
        '
        'txt_Name
        '
        Me.txt_Name.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Name.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Name.Dock = System.Windows.Forms.DockStyle.Left
        Me.txt_Name.Location = New System.Drawing.Point(93, 4)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.ReadOnly = True
        Me.txt_Name.Size = New System.Drawing.Size(176, 13)
        Me.txt_Name.TabIndex = 9
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.BackColor = System.Drawing.SystemColors.Window
        Me.lbl_Name.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Name.Location = New System.Drawing.Point(2, 2)
        Me.lbl_Name.Margin = New System.Windows.Forms.Padding(1)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(86, 16)
        Me.lbl_Name.TabIndex = 8
        Me.lbl_Name.Text = "Name"
        Me.lbl_Name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.5!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.5!))
        Me.TableLayoutPanel2.Controls.Add(Me.TextBox2, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Location = New System.Drawing.Point(4, 4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(63, 13)
        Me.TextBox2.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(1, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'err_Combinaisons
        '
        Me.err_Combinaisons.ContainerControl = Me
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(115, 339)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_Add.TabIndex = 3
        Me.btn_Add.Text = "&Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_Remove
        '
        Me.btn_Remove.Location = New System.Drawing.Point(192, 339)
        Me.btn_Remove.Name = "btn_Remove"
        Me.btn_Remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_Remove.TabIndex = 4
        Me.btn_Remove.Text = "&Remove"
        Me.btn_Remove.UseVisualStyleBackColor = True
        '
        'btn_Generate
        '
        Me.btn_Generate.Location = New System.Drawing.Point(12, 339)
        Me.btn_Generate.Name = "btn_Generate"
        Me.btn_Generate.Size = New System.Drawing.Size(97, 23)
        Me.btn_Generate.TabIndex = 2
        Me.btn_Generate.Text = "Auto-&Generate"
        Me.btn_Generate.UseVisualStyleBackColor = True
        '
        'frm_Combinaisons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(513, 370)
        Me.Controls.Add(Me.btn_Generate)
        Me.Controls.Add(Me.btn_Remove)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.Panel_Conbinaisons)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.tab_Combinaisons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlp_Combinations.SetHelpKeyword(Me, "0008")
        Me.hlp_Combinations.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Combinaisons"
        Me.hlp_Combinations.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Load combinaisons"
        Me.tab_Combinaisons.ResumeLayout(False)
        Me.Panel_Conbinaisons.ResumeLayout(False)
        Me.Panel_Description.ResumeLayout(False)
        Me.tpanel_Combinaison.ResumeLayout(False)
        Me.tpanel_Combinaison.PerformLayout()
        Me.tpanel_Q3.ResumeLayout(False)
        Me.tpanel_Q3.PerformLayout()
        Me.tpanel_Q2.ResumeLayout(False)
        Me.tpanel_Q2.PerformLayout()
        Me.tpanel_Q1.ResumeLayout(False)
        Me.tpanel_Q1.PerformLayout()
        Me.tpanel_G.ResumeLayout(False)
        Me.tpanel_G.PerformLayout()
        Me.tpanel_Coefficients.ResumeLayout(False)
        Me.tpanel_Coefficients.PerformLayout()
        Me.tpanel_Description.ResumeLayout(False)
        Me.tpanel_Description.PerformLayout()
        Me.tpanel_Name.ResumeLayout(False)
        Me.tpanel_Name.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.err_Combinaisons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tab_Combinaisons As System.Windows.Forms.TabControl
    Friend WithEvents ELU As System.Windows.Forms.TabPage
    Friend WithEvents ELS As System.Windows.Forms.TabPage
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents Panel_Conbinaisons As System.Windows.Forms.Panel
    Friend WithEvents Panel_Description As System.Windows.Forms.Panel
    Friend WithEvents tpanel_Description As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_Description As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents tpanel_Name As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpanel_Q3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_Q3 As System.Windows.Forms.TextBox
    Friend WithEvents tpanel_Q2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_Q2 As System.Windows.Forms.TextBox
    Friend WithEvents tpanel_Q1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_Q1 As System.Windows.Forms.TextBox
    Friend WithEvents tpanel_G As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_G As System.Windows.Forms.TextBox
    Friend WithEvents tpanel_Coefficients As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Coefficients As System.Windows.Forms.Label
    Friend WithEvents err_Combinaisons As System.Windows.Forms.ErrorProvider
    Friend WithEvents btn_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents rtxt_Coefficients As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_Q3 As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_Q2 As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_Q1 As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_G As System.Windows.Forms.RichTextBox
    Friend WithEvents tpanel_Combinaison As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Combinaison As System.Windows.Forms.Label
    Friend WithEvents rtxt_Combinaison As System.Windows.Forms.RichTextBox
    Friend WithEvents lst_Combinaisons As System.Windows.Forms.CheckedListBox
    Friend WithEvents btn_Generate As System.Windows.Forms.Button
    Friend WithEvents tip_Combinaisons As System.Windows.Forms.ToolTip
    Friend WithEvents hlp_Combinations As System.Windows.Forms.HelpProvider
    Friend WithEvents Feu As System.Windows.Forms.TabPage
End Class
