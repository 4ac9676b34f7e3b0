<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Fille_Repertoire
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
    'Ne la modifiez pas à l'aide de l'éditeur de codes.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel_Contenu = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel_Repertoire = New System.Windows.Forms.TableLayoutPanel()
        Me.etq_WorkingDirectoryOption = New System.Windows.Forms.Label()
        Me.txt_WorkDir = New System.Windows.Forms.TextBox()
        Me.lbl_WorkDir = New System.Windows.Forms.Label()
        Me.txt_Databases = New System.Windows.Forms.TextBox()
        Me.lbl_Databases = New System.Windows.Forms.Label()
        Me.txt_ConfigDir = New System.Windows.Forms.TextBox()
        Me.lbl_ConfigDir = New System.Windows.Forms.Label()
        Me.txt_InstallDir = New System.Windows.Forms.TextBox()
        Me.lbl_InstallDir = New System.Windows.Forms.Label()
        Me.etq_Repertoire = New System.Windows.Forms.Label()
        Me.RadioButton_Default = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Last = New System.Windows.Forms.RadioButton()
        Me.SelectFolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip_Repertoire = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel_Contenu.SuspendLayout()
        Me.TableLayoutPanel_Repertoire.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel_Contenu
        '
        Me.TableLayoutPanel_Contenu.ColumnCount = 1
        Me.TableLayoutPanel_Contenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_Repertoire, 0, 1)
        Me.TableLayoutPanel_Contenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Contenu.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Contenu.Name = "TableLayoutPanel_Contenu"
        Me.TableLayoutPanel_Contenu.RowCount = 3
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 297.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Contenu.Size = New System.Drawing.Size(511, 351)
        Me.TableLayoutPanel_Contenu.TabIndex = 3
        '
        'TableLayoutPanel_Repertoire
        '
        Me.TableLayoutPanel_Repertoire.ColumnCount = 1
        Me.TableLayoutPanel_Repertoire.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.etq_WorkingDirectoryOption, 0, 9)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.txt_WorkDir, 0, 8)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.lbl_WorkDir, 0, 7)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.txt_Databases, 0, 6)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.lbl_Databases, 0, 5)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.txt_ConfigDir, 0, 4)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.lbl_ConfigDir, 0, 3)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.txt_InstallDir, 0, 2)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.lbl_InstallDir, 0, 1)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.etq_Repertoire, 0, 0)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.RadioButton_Default, 0, 10)
        Me.TableLayoutPanel_Repertoire.Controls.Add(Me.RadioButton_Last, 0, 11)
        Me.TableLayoutPanel_Repertoire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Repertoire.Location = New System.Drawing.Point(3, 23)
        Me.TableLayoutPanel_Repertoire.Name = "TableLayoutPanel_Repertoire"
        Me.TableLayoutPanel_Repertoire.RowCount = 12
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel_Repertoire.Size = New System.Drawing.Size(505, 291)
        Me.TableLayoutPanel_Repertoire.TabIndex = 0
        '
        'etq_WorkingDirectoryOption
        '
        Me.etq_WorkingDirectoryOption.AutoSize = True
        Me.etq_WorkingDirectoryOption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_WorkingDirectoryOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_WorkingDirectoryOption.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_WorkingDirectoryOption.Location = New System.Drawing.Point(3, 212)
        Me.etq_WorkingDirectoryOption.Name = "etq_WorkingDirectoryOption"
        Me.etq_WorkingDirectoryOption.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.etq_WorkingDirectoryOption.Size = New System.Drawing.Size(499, 30)
        Me.etq_WorkingDirectoryOption.TabIndex = 18
        Me.etq_WorkingDirectoryOption.Text = "etq_WorkingDirectoryOption"
        Me.etq_WorkingDirectoryOption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_WorkDir
        '
        Me.txt_WorkDir.BackColor = System.Drawing.SystemColors.Window
        Me.txt_WorkDir.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_WorkDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_WorkDir.Location = New System.Drawing.Point(60, 191)
        Me.txt_WorkDir.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.txt_WorkDir.Name = "txt_WorkDir"
        Me.txt_WorkDir.ReadOnly = True
        Me.txt_WorkDir.Size = New System.Drawing.Size(385, 20)
        Me.txt_WorkDir.TabIndex = 17
        '
        'lbl_WorkDir
        '
        Me.lbl_WorkDir.AutoSize = True
        Me.lbl_WorkDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_WorkDir.Location = New System.Drawing.Point(30, 164)
        Me.lbl_WorkDir.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_WorkDir.Name = "lbl_WorkDir"
        Me.lbl_WorkDir.Size = New System.Drawing.Size(472, 24)
        Me.lbl_WorkDir.TabIndex = 16
        Me.lbl_WorkDir.Text = "Working directory"
        Me.lbl_WorkDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Databases
        '
        Me.txt_Databases.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_Databases.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_Databases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Databases.Location = New System.Drawing.Point(60, 143)
        Me.txt_Databases.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.txt_Databases.Name = "txt_Databases"
        Me.txt_Databases.ReadOnly = True
        Me.txt_Databases.Size = New System.Drawing.Size(385, 20)
        Me.txt_Databases.TabIndex = 15
        '
        'lbl_Databases
        '
        Me.lbl_Databases.AutoSize = True
        Me.lbl_Databases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Databases.Location = New System.Drawing.Point(30, 116)
        Me.lbl_Databases.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_Databases.Name = "lbl_Databases"
        Me.lbl_Databases.Size = New System.Drawing.Size(472, 24)
        Me.lbl_Databases.TabIndex = 14
        Me.lbl_Databases.Text = "Databases directory"
        Me.lbl_Databases.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_ConfigDir
        '
        Me.txt_ConfigDir.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_ConfigDir.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_ConfigDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_ConfigDir.Location = New System.Drawing.Point(60, 95)
        Me.txt_ConfigDir.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.txt_ConfigDir.Name = "txt_ConfigDir"
        Me.txt_ConfigDir.ReadOnly = True
        Me.txt_ConfigDir.Size = New System.Drawing.Size(385, 20)
        Me.txt_ConfigDir.TabIndex = 13
        '
        'lbl_ConfigDir
        '
        Me.lbl_ConfigDir.AutoSize = True
        Me.lbl_ConfigDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ConfigDir.Location = New System.Drawing.Point(30, 68)
        Me.lbl_ConfigDir.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_ConfigDir.Name = "lbl_ConfigDir"
        Me.lbl_ConfigDir.Size = New System.Drawing.Size(472, 24)
        Me.lbl_ConfigDir.TabIndex = 12
        Me.lbl_ConfigDir.Text = "Configuration directory"
        Me.lbl_ConfigDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_InstallDir
        '
        Me.txt_InstallDir.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txt_InstallDir.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_InstallDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_InstallDir.Location = New System.Drawing.Point(60, 47)
        Me.txt_InstallDir.Margin = New System.Windows.Forms.Padding(60, 3, 60, 3)
        Me.txt_InstallDir.Name = "txt_InstallDir"
        Me.txt_InstallDir.ReadOnly = True
        Me.txt_InstallDir.Size = New System.Drawing.Size(385, 20)
        Me.txt_InstallDir.TabIndex = 11
        '
        'lbl_InstallDir
        '
        Me.lbl_InstallDir.AutoSize = True
        Me.lbl_InstallDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_InstallDir.Location = New System.Drawing.Point(30, 20)
        Me.lbl_InstallDir.Margin = New System.Windows.Forms.Padding(30, 0, 3, 0)
        Me.lbl_InstallDir.Name = "lbl_InstallDir"
        Me.lbl_InstallDir.Size = New System.Drawing.Size(472, 24)
        Me.lbl_InstallDir.TabIndex = 10
        Me.lbl_InstallDir.Text = "Installation directory"
        Me.lbl_InstallDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'etq_Repertoire
        '
        Me.etq_Repertoire.AutoSize = True
        Me.etq_Repertoire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Repertoire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_Repertoire.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_Repertoire.Location = New System.Drawing.Point(3, 0)
        Me.etq_Repertoire.Name = "etq_Repertoire"
        Me.etq_Repertoire.Size = New System.Drawing.Size(499, 20)
        Me.etq_Repertoire.TabIndex = 3
        Me.etq_Repertoire.Text = "etq_Repertoire"
        Me.etq_Repertoire.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RadioButton_Default
        '
        Me.RadioButton_Default.AutoSize = True
        Me.RadioButton_Default.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButton_Default.Location = New System.Drawing.Point(30, 245)
        Me.RadioButton_Default.Margin = New System.Windows.Forms.Padding(30, 3, 3, 3)
        Me.RadioButton_Default.Name = "RadioButton_Default"
        Me.RadioButton_Default.Size = New System.Drawing.Size(472, 18)
        Me.RadioButton_Default.TabIndex = 19
        Me.RadioButton_Default.TabStop = True
        Me.RadioButton_Default.Text = "RadioButton_Default"
        Me.RadioButton_Default.UseVisualStyleBackColor = True
        '
        'RadioButton_Last
        '
        Me.RadioButton_Last.AutoSize = True
        Me.RadioButton_Last.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButton_Last.Location = New System.Drawing.Point(30, 269)
        Me.RadioButton_Last.Margin = New System.Windows.Forms.Padding(30, 3, 3, 3)
        Me.RadioButton_Last.Name = "RadioButton_Last"
        Me.RadioButton_Last.Size = New System.Drawing.Size(472, 19)
        Me.RadioButton_Last.TabIndex = 20
        Me.RadioButton_Last.TabStop = True
        Me.RadioButton_Last.Text = "RadioButton_Last"
        Me.RadioButton_Last.UseVisualStyleBackColor = True
        '
        'Frm_Fille_Repertoire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 351)
        Me.Controls.Add(Me.TableLayoutPanel_Contenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_Fille_Repertoire"
        Me.Text = "Frm_Fille_Repertoire"
        Me.TableLayoutPanel_Contenu.ResumeLayout(False)
        Me.TableLayoutPanel_Repertoire.ResumeLayout(False)
        Me.TableLayoutPanel_Repertoire.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel_Contenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Repertoire As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txt_WorkDir As System.Windows.Forms.TextBox
    Friend WithEvents lbl_WorkDir As System.Windows.Forms.Label
    Friend WithEvents txt_Databases As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Databases As System.Windows.Forms.Label
    Friend WithEvents txt_ConfigDir As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ConfigDir As System.Windows.Forms.Label
    Friend WithEvents txt_InstallDir As System.Windows.Forms.TextBox
    Friend WithEvents lbl_InstallDir As System.Windows.Forms.Label
    Friend WithEvents etq_Repertoire As System.Windows.Forms.Label
    Friend WithEvents SelectFolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip_Repertoire As System.Windows.Forms.ToolTip
    Friend WithEvents etq_WorkingDirectoryOption As System.Windows.Forms.Label
    Friend WithEvents RadioButton_Default As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Last As System.Windows.Forms.RadioButton
End Class
