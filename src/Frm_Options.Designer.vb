<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Options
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Options))
        Me.TableLayoutPanel_Principal = New System.Windows.Forms.TableLayoutPanel
        Me.Panel_Menu = New System.Windows.Forms.Panel
        Me.TableLayoutPanel_Menu = New System.Windows.Forms.TableLayoutPanel
        Me.etq_Expert = New System.Windows.Forms.Label
        Me.img_Expert = New System.Windows.Forms.PictureBox
        Me.cmd_Valider = New System.Windows.Forms.Button
        Me.cmd_Annuler = New System.Windows.Forms.Button
        Me.Panel_Contenu = New System.Windows.Forms.Panel
        Me.PomBtnExpert = New A3C.POMButton
        Me.PomBtnUnites = New A3C.POMButton
        Me.PomBtnRepertoire = New A3C.POMButton
        Me.PomBtnGeneral = New A3C.POMButton
        Me.hlp_Configuration = New System.Windows.Forms.HelpProvider
        Me.TableLayoutPanel_Principal.SuspendLayout()
        Me.Panel_Menu.SuspendLayout()
        Me.TableLayoutPanel_Menu.SuspendLayout()
        CType(Me.img_Expert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel_Principal
        '
        Me.TableLayoutPanel_Principal.ColumnCount = 2
        Me.TableLayoutPanel_Principal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel_Principal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel_Principal.Controls.Add(Me.Panel_Menu, 0, 0)
        Me.TableLayoutPanel_Principal.Controls.Add(Me.Panel_Contenu, 1, 0)
        Me.TableLayoutPanel_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Principal.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Principal.Name = "TableLayoutPanel_Principal"
        Me.TableLayoutPanel_Principal.RowCount = 1
        Me.TableLayoutPanel_Principal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Principal.Size = New System.Drawing.Size(744, 371)
        Me.TableLayoutPanel_Principal.TabIndex = 2
        '
        'Panel_Menu
        '
        Me.Panel_Menu.BackColor = System.Drawing.Color.White
        Me.Panel_Menu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Menu.Controls.Add(Me.TableLayoutPanel_Menu)
        Me.Panel_Menu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Menu.Location = New System.Drawing.Point(10, 10)
        Me.Panel_Menu.Margin = New System.Windows.Forms.Padding(10)
        Me.Panel_Menu.Name = "Panel_Menu"
        Me.Panel_Menu.Size = New System.Drawing.Size(203, 351)
        Me.Panel_Menu.TabIndex = 0
        '
        'TableLayoutPanel_Menu
        '
        Me.TableLayoutPanel_Menu.ColumnCount = 3
        Me.TableLayoutPanel_Menu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel_Menu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel_Menu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Menu.Controls.Add(Me.PomBtnExpert, 0, 3)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.PomBtnUnites, 0, 2)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.PomBtnRepertoire, 0, 1)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.etq_Expert, 1, 5)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.img_Expert, 0, 5)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.cmd_Valider, 0, 6)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.cmd_Annuler, 2, 6)
        Me.TableLayoutPanel_Menu.Controls.Add(Me.PomBtnGeneral, 0, 0)
        Me.TableLayoutPanel_Menu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Menu.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Menu.Name = "TableLayoutPanel_Menu"
        Me.TableLayoutPanel_Menu.RowCount = 7
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Menu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Menu.Size = New System.Drawing.Size(201, 349)
        Me.TableLayoutPanel_Menu.TabIndex = 10
        '
        'etq_Expert
        '
        Me.etq_Expert.AutoSize = True
        Me.TableLayoutPanel_Menu.SetColumnSpan(Me.etq_Expert, 2)
        Me.etq_Expert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_Expert.Location = New System.Drawing.Point(33, 292)
        Me.etq_Expert.Margin = New System.Windows.Forms.Padding(3)
        Me.etq_Expert.Name = "etq_Expert"
        Me.etq_Expert.Size = New System.Drawing.Size(165, 24)
        Me.etq_Expert.TabIndex = 35
        Me.etq_Expert.Text = "etq_Expert"
        Me.etq_Expert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'img_Expert
        '
        Me.img_Expert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.img_Expert.Image = CType(resources.GetObject("img_Expert.Image"), System.Drawing.Image)
        Me.img_Expert.Location = New System.Drawing.Point(3, 292)
        Me.img_Expert.Name = "img_Expert"
        Me.img_Expert.Size = New System.Drawing.Size(24, 24)
        Me.img_Expert.TabIndex = 34
        Me.img_Expert.TabStop = False
        '
        'cmd_Valider
        '
        Me.TableLayoutPanel_Menu.SetColumnSpan(Me.cmd_Valider, 2)
        Me.cmd_Valider.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Valider.Location = New System.Drawing.Point(3, 322)
        Me.cmd_Valider.Margin = New System.Windows.Forms.Padding(3, 3, 2, 3)
        Me.cmd_Valider.Name = "cmd_Valider"
        Me.cmd_Valider.Size = New System.Drawing.Size(95, 24)
        Me.cmd_Valider.TabIndex = 8
        Me.cmd_Valider.Text = "cmd_Valider"
        Me.cmd_Valider.UseVisualStyleBackColor = True
        '
        'cmd_Annuler
        '
        Me.cmd_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Annuler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Annuler.Location = New System.Drawing.Point(102, 322)
        Me.cmd_Annuler.Margin = New System.Windows.Forms.Padding(2, 3, 3, 3)
        Me.cmd_Annuler.Name = "cmd_Annuler"
        Me.cmd_Annuler.Size = New System.Drawing.Size(96, 24)
        Me.cmd_Annuler.TabIndex = 9
        Me.cmd_Annuler.Text = "cmd_Annuler"
        Me.cmd_Annuler.UseVisualStyleBackColor = True
        '
        'Panel_Contenu
        '
        Me.Panel_Contenu.BackColor = System.Drawing.Color.White
        Me.Panel_Contenu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Contenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Contenu.Location = New System.Drawing.Point(223, 10)
        Me.Panel_Contenu.Margin = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.Panel_Contenu.Name = "Panel_Contenu"
        Me.Panel_Contenu.Size = New System.Drawing.Size(511, 351)
        Me.Panel_Contenu.TabIndex = 1
        '
        'PomBtnExpert
        '
        Me.PomBtnExpert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PomBtnExpert.Caption = "PomBtnExpert"
        Me.PomBtnExpert.CaptionAlignement = System.Windows.Forms.HorizontalAlignment.Center
        Me.PomBtnExpert.Checked = False
        Me.TableLayoutPanel_Menu.SetColumnSpan(Me.PomBtnExpert, 3)
        Me.PomBtnExpert.CouleurChecked = System.Drawing.Color.Orange
        Me.PomBtnExpert.CouleurContour = System.Drawing.Color.Black
        Me.PomBtnExpert.CouleurContourChecked = System.Drawing.Color.Black
        Me.PomBtnExpert.CouleurContourMouseOn = System.Drawing.Color.Black
        Me.PomBtnExpert.CouleurFond = System.Drawing.Color.White
        Me.PomBtnExpert.CouleurForGradient = System.Drawing.Color.WhiteSmoke
        Me.PomBtnExpert.CouleurMouseOnBtn = System.Drawing.Color.Yellow
        Me.PomBtnExpert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PomBtnExpert.Enable = True
        Me.PomBtnExpert.lContourFond = True
        Me.PomBtnExpert.Location = New System.Drawing.Point(3, 123)
        Me.PomBtnExpert.Name = "PomBtnExpert"
        Me.PomBtnExpert.RatioArrondi = 0.0!
        Me.PomBtnExpert.Size = New System.Drawing.Size(195, 34)
        Me.PomBtnExpert.TabIndex = 39
        '
        'PomBtnUnites
        '
        Me.PomBtnUnites.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PomBtnUnites.Caption = "PomBtnUnites"
        Me.PomBtnUnites.CaptionAlignement = System.Windows.Forms.HorizontalAlignment.Center
        Me.PomBtnUnites.Checked = False
        Me.TableLayoutPanel_Menu.SetColumnSpan(Me.PomBtnUnites, 3)
        Me.PomBtnUnites.CouleurChecked = System.Drawing.Color.Orange
        Me.PomBtnUnites.CouleurContour = System.Drawing.Color.Black
        Me.PomBtnUnites.CouleurContourChecked = System.Drawing.Color.Black
        Me.PomBtnUnites.CouleurContourMouseOn = System.Drawing.Color.Black
        Me.PomBtnUnites.CouleurFond = System.Drawing.Color.White
        Me.PomBtnUnites.CouleurForGradient = System.Drawing.Color.WhiteSmoke
        Me.PomBtnUnites.CouleurMouseOnBtn = System.Drawing.Color.Yellow
        Me.PomBtnUnites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PomBtnUnites.Enable = True
        Me.PomBtnUnites.lContourFond = True
        Me.PomBtnUnites.Location = New System.Drawing.Point(3, 83)
        Me.PomBtnUnites.Name = "PomBtnUnites"
        Me.PomBtnUnites.RatioArrondi = 0.0!
        Me.PomBtnUnites.Size = New System.Drawing.Size(195, 34)
        Me.PomBtnUnites.TabIndex = 38
        '
        'PomBtnRepertoire
        '
        Me.PomBtnRepertoire.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PomBtnRepertoire.Caption = "PomBtnRepertoire"
        Me.PomBtnRepertoire.CaptionAlignement = System.Windows.Forms.HorizontalAlignment.Center
        Me.PomBtnRepertoire.Checked = False
        Me.TableLayoutPanel_Menu.SetColumnSpan(Me.PomBtnRepertoire, 3)
        Me.PomBtnRepertoire.CouleurChecked = System.Drawing.Color.Orange
        Me.PomBtnRepertoire.CouleurContour = System.Drawing.Color.Black
        Me.PomBtnRepertoire.CouleurContourChecked = System.Drawing.Color.Black
        Me.PomBtnRepertoire.CouleurContourMouseOn = System.Drawing.Color.Black
        Me.PomBtnRepertoire.CouleurFond = System.Drawing.Color.White
        Me.PomBtnRepertoire.CouleurForGradient = System.Drawing.Color.WhiteSmoke
        Me.PomBtnRepertoire.CouleurMouseOnBtn = System.Drawing.Color.Yellow
        Me.PomBtnRepertoire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PomBtnRepertoire.Enable = True
        Me.PomBtnRepertoire.lContourFond = True
        Me.PomBtnRepertoire.Location = New System.Drawing.Point(3, 43)
        Me.PomBtnRepertoire.Name = "PomBtnRepertoire"
        Me.PomBtnRepertoire.RatioArrondi = 0.0!
        Me.PomBtnRepertoire.Size = New System.Drawing.Size(195, 34)
        Me.PomBtnRepertoire.TabIndex = 37
        '
        'PomBtnGeneral
        '
        Me.PomBtnGeneral.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PomBtnGeneral.Caption = "PomBtnGeneral"
        Me.PomBtnGeneral.CaptionAlignement = System.Windows.Forms.HorizontalAlignment.Center
        Me.PomBtnGeneral.Checked = False
        Me.TableLayoutPanel_Menu.SetColumnSpan(Me.PomBtnGeneral, 3)
        Me.PomBtnGeneral.CouleurChecked = System.Drawing.Color.Orange
        Me.PomBtnGeneral.CouleurContour = System.Drawing.Color.Black
        Me.PomBtnGeneral.CouleurContourChecked = System.Drawing.Color.Black
        Me.PomBtnGeneral.CouleurContourMouseOn = System.Drawing.Color.Black
        Me.PomBtnGeneral.CouleurFond = System.Drawing.Color.White
        Me.PomBtnGeneral.CouleurForGradient = System.Drawing.Color.WhiteSmoke
        Me.PomBtnGeneral.CouleurMouseOnBtn = System.Drawing.Color.Yellow
        Me.PomBtnGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PomBtnGeneral.Enable = True
        Me.PomBtnGeneral.lContourFond = True
        Me.PomBtnGeneral.Location = New System.Drawing.Point(3, 3)
        Me.PomBtnGeneral.Name = "PomBtnGeneral"
        Me.PomBtnGeneral.RatioArrondi = 0.0!
        Me.PomBtnGeneral.Size = New System.Drawing.Size(195, 34)
        Me.PomBtnGeneral.TabIndex = 36
        '
        'Frm_Options
        '
        Me.AcceptButton = Me.cmd_Valider
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmd_Annuler
        Me.ClientSize = New System.Drawing.Size(744, 371)
        Me.Controls.Add(Me.TableLayoutPanel_Principal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Frm_Options"
        Me.TableLayoutPanel_Principal.ResumeLayout(False)
        Me.Panel_Menu.ResumeLayout(False)
        Me.TableLayoutPanel_Menu.ResumeLayout(False)
        Me.TableLayoutPanel_Menu.PerformLayout()
        CType(Me.img_Expert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel_Principal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel_Menu As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel_Menu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents etq_Expert As System.Windows.Forms.Label
    Friend WithEvents img_Expert As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Valider As System.Windows.Forms.Button
    Friend WithEvents cmd_Annuler As System.Windows.Forms.Button
    Friend WithEvents Panel_Contenu As System.Windows.Forms.Panel
    Friend WithEvents PomBtnExpert As A3C.POMButton
    Friend WithEvents PomBtnUnites As A3C.POMButton
    Friend WithEvents PomBtnRepertoire As A3C.POMButton
    Friend WithEvents PomBtnGeneral As A3C.POMButton
    Friend WithEvents hlp_Configuration As System.Windows.Forms.HelpProvider
End Class
