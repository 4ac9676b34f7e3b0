<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_About))
        Me.btn_OK = New System.Windows.Forms.Button
        Me.pic_Garledor = New System.Windows.Forms.PictureBox
        Me.pic_elnevik = New System.Windows.Forms.PictureBox
        Me.panel_entete = New System.Windows.Forms.Panel
        Me.txt_Garledor = New System.Windows.Forms.TextBox
        Me.txt_elnevik = New System.Windows.Forms.TextBox
        Me.lnk_PriroNor = New System.Windows.Forms.LinkLabel
        Me.lnk_elnevik = New System.Windows.Forms.LinkLabel
        Me.lbl_Verification = New System.Windows.Forms.Label
        CType(Me.pic_Garledor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_elnevik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_OK.Location = New System.Drawing.Point(193, 384)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'pic_Garledor
        '
        Me.pic_Garledor.BackColor = System.Drawing.SystemColors.Window
        Me.pic_Garledor.BackgroundImage = CType(resources.GetObject("pic_Garledor.BackgroundImage"), System.Drawing.Image)
        Me.pic_Garledor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_Garledor.Location = New System.Drawing.Point(19, 141)
        Me.pic_Garledor.Name = "pic_Garledor"
        Me.pic_Garledor.Size = New System.Drawing.Size(189, 73)
        Me.pic_Garledor.TabIndex = 4
        Me.pic_Garledor.TabStop = False
        '
        'pic_elnevik
        '
        Me.pic_elnevik.BackgroundImage = CType(resources.GetObject("pic_elnevik.BackgroundImage"), System.Drawing.Image)
        Me.pic_elnevik.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_elnevik.Location = New System.Drawing.Point(281, 164)
        Me.pic_elnevik.Name = "pic_elnevik"
        Me.pic_elnevik.Size = New System.Drawing.Size(120, 50)
        Me.pic_elnevik.TabIndex = 9
        Me.pic_elnevik.TabStop = False
        '
        'panel_entete
        '
        Me.panel_entete.BackgroundImage = CType(resources.GetObject("panel_entete.BackgroundImage"), System.Drawing.Image)
        Me.panel_entete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panel_entete.Location = New System.Drawing.Point(7, 7)
        Me.panel_entete.Name = "panel_entete"
        Me.panel_entete.Size = New System.Drawing.Size(451, 82)
        Me.panel_entete.TabIndex = 1
        '
        'txt_Garledor
        '
        Me.txt_Garledor.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Garledor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Garledor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Garledor.Location = New System.Drawing.Point(19, 230)
        Me.txt_Garledor.Multiline = True
        Me.txt_Garledor.Name = "txt_Garledor"
        Me.txt_Garledor.ReadOnly = True
        Me.txt_Garledor.Size = New System.Drawing.Size(217, 118)
        Me.txt_Garledor.TabIndex = 2
        Me.txt_Garledor.TabStop = False
        Me.txt_Garledor.Text = "PriroNor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Commercial Sections" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Département Assistance Technique" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1, rue de l'Exemple" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "L-0000 EXEMPLEVILLE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LUXEMBOURG" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tel. +352 00 00 0000"
        '
        'txt_elnevik
        '
        Me.txt_elnevik.BackColor = System.Drawing.SystemColors.Window
        Me.txt_elnevik.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_elnevik.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_elnevik.Location = New System.Drawing.Point(281, 230)
        Me.txt_elnevik.Multiline = True
        Me.txt_elnevik.Name = "txt_elnevik"
        Me.txt_elnevik.ReadOnly = True
        Me.txt_elnevik.Size = New System.Drawing.Size(170, 118)
        Me.txt_elnevik.TabIndex = 4
        Me.txt_elnevik.TabStop = False
        Me.txt_elnevik.Text = "ELNEVIK" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Parc Technologique" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2, allée de l'Exemple" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bâtiment A" & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "00000 EXEMPLEVILLE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FRANCE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tel. +33 0 00 00 00 00" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lnk_PriroNor
        '
        Me.lnk_PriroNor.AutoSize = True
        Me.lnk_PriroNor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnk_PriroNor.Location = New System.Drawing.Point(16, 351)
        Me.lnk_PriroNor.Name = "lnk_PriroNor"
        Me.lnk_PriroNor.Size = New System.Drawing.Size(192, 16)
        Me.lnk_PriroNor.TabIndex = 3
        Me.lnk_PriroNor.TabStop = True
        Me.lnk_PriroNor.Text = "www.prironor.example/sections"
        '
        'lnk_elnevik
        '
        Me.lnk_elnevik.AutoSize = True
        Me.lnk_elnevik.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnk_elnevik.Location = New System.Drawing.Point(278, 351)
        Me.lnk_elnevik.Name = "lnk_elnevik"
        Me.lnk_elnevik.Size = New System.Drawing.Size(100, 16)
        Me.lnk_elnevik.TabIndex = 5
        Me.lnk_elnevik.TabStop = True
        Me.lnk_elnevik.Text = "www.elnevik.example"
        '
        'lbl_Verification
        '
        Me.lbl_Verification.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Verification.Font = New System.Drawing.Font("Arial Narrow", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Verification.Location = New System.Drawing.Point(24, 103)
        Me.lbl_Verification.Name = "lbl_Verification"
        Me.lbl_Verification.Size = New System.Drawing.Size(414, 22)
        Me.lbl_Verification.TabIndex = 10
        Me.lbl_Verification.Text = "Verification of members in bending and axial compression"
        Me.lbl_Verification.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frm_About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.btn_OK
        Me.ClientSize = New System.Drawing.Size(463, 413)
        Me.Controls.Add(Me.lbl_Verification)
        Me.Controls.Add(Me.lnk_elnevik)
        Me.Controls.Add(Me.lnk_PriroNor)
        Me.Controls.Add(Me.txt_elnevik)
        Me.Controls.Add(Me.txt_Garledor)
        Me.Controls.Add(Me.pic_Garledor)
        Me.Controls.Add(Me.panel_entete)
        Me.Controls.Add(Me.pic_elnevik)
        Me.Controls.Add(Me.btn_OK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_About"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About A3C"
        CType(Me.pic_Garledor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_elnevik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents pic_Garledor As System.Windows.Forms.PictureBox
    Friend WithEvents pic_elnevik As System.Windows.Forms.PictureBox
    Friend WithEvents panel_entete As System.Windows.Forms.Panel
    Friend WithEvents txt_Garledor As System.Windows.Forms.TextBox
    Friend WithEvents txt_elnevik As System.Windows.Forms.TextBox
    Friend WithEvents lnk_PriroNor As System.Windows.Forms.LinkLabel
    Friend WithEvents lnk_elnevik As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_Verification As System.Windows.Forms.Label
End Class
