<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Fille_Expert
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
        Me.TableLayoutPanel_Expert = New System.Windows.Forms.TableLayoutPanel()
        Me.cmd_Valider = New System.Windows.Forms.Button()
        Me.btn_Desactiver = New System.Windows.Forms.Button()
        Me.txt_Expert = New System.Windows.Forms.TextBox()
        Me.etq_ActiverExpert = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Contenu.SuspendLayout()
        Me.TableLayoutPanel_Expert.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel_Contenu
        '
        Me.TableLayoutPanel_Contenu.ColumnCount = 1
        Me.TableLayoutPanel_Contenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Contenu.Controls.Add(Me.TableLayoutPanel_Expert, 0, 1)
        Me.TableLayoutPanel_Contenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Contenu.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Contenu.Name = "TableLayoutPanel_Contenu"
        Me.TableLayoutPanel_Contenu.RowCount = 3
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.TableLayoutPanel_Contenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Contenu.Size = New System.Drawing.Size(511, 351)
        Me.TableLayoutPanel_Contenu.TabIndex = 3
        '
        'TableLayoutPanel_Expert
        '
        Me.TableLayoutPanel_Expert.ColumnCount = 2
        Me.TableLayoutPanel_Expert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel_Expert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel_Expert.Controls.Add(Me.cmd_Valider, 1, 1)
        Me.TableLayoutPanel_Expert.Controls.Add(Me.btn_Desactiver, 0, 2)
        Me.TableLayoutPanel_Expert.Controls.Add(Me.txt_Expert, 0, 1)
        Me.TableLayoutPanel_Expert.Controls.Add(Me.etq_ActiverExpert, 0, 0)
        Me.TableLayoutPanel_Expert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Expert.Location = New System.Drawing.Point(3, 23)
        Me.TableLayoutPanel_Expert.Name = "TableLayoutPanel_Expert"
        Me.TableLayoutPanel_Expert.RowCount = 3
        Me.TableLayoutPanel_Expert.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Expert.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel_Expert.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel_Expert.Size = New System.Drawing.Size(505, 76)
        Me.TableLayoutPanel_Expert.TabIndex = 0
        '
        'cmd_Valider
        '
        Me.cmd_Valider.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmd_Valider.Location = New System.Drawing.Point(356, 23)
        Me.cmd_Valider.Margin = New System.Windows.Forms.Padding(3, 3, 30, 3)
        Me.cmd_Valider.Name = "cmd_Valider"
        Me.cmd_Valider.Size = New System.Drawing.Size(119, 22)
        Me.cmd_Valider.TabIndex = 10
        Me.cmd_Valider.Text = "cmd_Valider"
        Me.cmd_Valider.UseVisualStyleBackColor = True
        '
        'btn_Desactiver
        '
        Me.btn_Desactiver.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_Desactiver.Location = New System.Drawing.Point(60, 51)
        Me.btn_Desactiver.Margin = New System.Windows.Forms.Padding(60, 3, 3, 3)
        Me.btn_Desactiver.Name = "btn_Desactiver"
        Me.btn_Desactiver.Size = New System.Drawing.Size(290, 22)
        Me.btn_Desactiver.TabIndex = 9
        Me.btn_Desactiver.Text = "btn_Desactiver"
        Me.btn_Desactiver.UseVisualStyleBackColor = True
        '
        'txt_Expert
        '
        Me.txt_Expert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Expert.Location = New System.Drawing.Point(60, 24)
        Me.txt_Expert.Margin = New System.Windows.Forms.Padding(60, 4, 3, 3)
        Me.txt_Expert.Name = "txt_Expert"
        Me.txt_Expert.Size = New System.Drawing.Size(290, 20)
        Me.txt_Expert.TabIndex = 7
        '
        'etq_ActiverExpert
        '
        Me.etq_ActiverExpert.AutoSize = True
        Me.TableLayoutPanel_Expert.SetColumnSpan(Me.etq_ActiverExpert, 2)
        Me.etq_ActiverExpert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.etq_ActiverExpert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.etq_ActiverExpert.ForeColor = System.Drawing.Color.DarkRed
        Me.etq_ActiverExpert.Location = New System.Drawing.Point(3, 0)
        Me.etq_ActiverExpert.Name = "etq_ActiverExpert"
        Me.etq_ActiverExpert.Size = New System.Drawing.Size(499, 20)
        Me.etq_ActiverExpert.TabIndex = 3
        Me.etq_ActiverExpert.Text = "etq_ActiverExpert"
        Me.etq_ActiverExpert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Fille_Expert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 351)
        Me.Controls.Add(Me.TableLayoutPanel_Contenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Frm_Fille_Expert"
        Me.Text = "Frm_Fille_Expert"
        Me.TableLayoutPanel_Contenu.ResumeLayout(False)
        Me.TableLayoutPanel_Expert.ResumeLayout(False)
        Me.TableLayoutPanel_Expert.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel_Contenu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Expert As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmd_Valider As System.Windows.Forms.Button
    Friend WithEvents btn_Desactiver As System.Windows.Forms.Button
    Friend WithEvents txt_Expert As System.Windows.Forms.TextBox
    Friend WithEvents etq_ActiverExpert As System.Windows.Forms.Label
End Class
