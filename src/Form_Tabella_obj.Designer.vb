<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Tabella_obj
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Tabella_obj))
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_colr = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.TextBox = New System.Windows.Forms.TextBox
        Me.TB_img = New System.Windows.Forms.TextBox
        Me.B_img = New System.Windows.Forms.Button
        Me.B_x = New System.Windows.Forms.Button
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CB_tts1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.Tool1 = New System.Windows.Forms.ToolStrip
        Me.B_play1 = New System.Windows.Forms.ToolStripButton
        Me.B_stop1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.CB_Police = New System.Windows.Forms.ToolStripComboBox
        Me.CB_Taille = New System.Windows.Forms.ToolStripComboBox
        Me.TB_font = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.B_G = New System.Windows.Forms.ToolStripButton
        Me.D_I = New System.Windows.Forms.ToolStripButton
        Me.B_S = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.B_AG = New System.Windows.Forms.ToolStripButton
        Me.B_C = New System.Windows.Forms.ToolStripButton
        Me.B_AD = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tb_tab = New System.Windows.Forms.ToolStripButton
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.Tool1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'B_ok
        '
        Me.B_ok.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.B_ok.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_ok.Image = CType(resources.GetObject("B_ok.Image"), System.Drawing.Image)
        Me.B_ok.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_ok.Name = "B_ok"
        Me.B_ok.Size = New System.Drawing.Size(23, 22)
        Me.B_ok.Text = "OK"
        '
        'B_colr
        '
        Me.B_colr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_colr.Image = CType(resources.GetObject("B_colr.Image"), System.Drawing.Image)
        Me.B_colr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_colr.Name = "B_colr"
        Me.B_colr.Size = New System.Drawing.Size(23, 22)
        Me.B_colr.Text = "ToolStripButton1"
        '
        'B_A
        '
        Me.B_A.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.B_A.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_A.Image = CType(resources.GetObject("B_A.Image"), System.Drawing.Image)
        Me.B_A.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_A.Name = "B_A"
        Me.B_A.Size = New System.Drawing.Size(23, 22)
        Me.B_A.Text = "Anulla"
        '
        'TextBox
        '
        Me.TextBox.Location = New System.Drawing.Point(0, 53)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(320, 302)
        Me.TextBox.TabIndex = 0
        '
        'TB_img
        '
        Me.TB_img.Enabled = False
        Me.TB_img.Location = New System.Drawing.Point(321, 53)
        Me.TB_img.Name = "TB_img"
        Me.TB_img.Size = New System.Drawing.Size(228, 20)
        Me.TB_img.TabIndex = 37
        '
        'B_img
        '
        Me.B_img.Location = New System.Drawing.Point(555, 52)
        Me.B_img.Name = "B_img"
        Me.B_img.Size = New System.Drawing.Size(40, 20)
        Me.B_img.TabIndex = 36
        Me.B_img.Text = "Add"
        Me.B_img.UseVisualStyleBackColor = True
        '
        'B_x
        '
        Me.B_x.Location = New System.Drawing.Point(601, 52)
        Me.B_x.Name = "B_x"
        Me.B_x.Size = New System.Drawing.Size(40, 20)
        Me.B_x.TabIndex = 35
        Me.B_x.Text = "X"
        Me.B_x.UseVisualStyleBackColor = True
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'CB_tts1
        '
        Me.CB_tts1.DropDownHeight = 200
        Me.CB_tts1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_tts1.IntegralHeight = False
        Me.CB_tts1.Name = "CB_tts1"
        Me.CB_tts1.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripButton2.Text = "Opzione"
        '
        'Tool1
        '
        Me.Tool1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_play1, Me.B_stop1, Me.CB_tts1, Me.ToolStripSeparator4, Me.ToolStripButton2})
        Me.Tool1.Location = New System.Drawing.Point(0, 25)
        Me.Tool1.Name = "Tool1"
        Me.Tool1.Size = New System.Drawing.Size(641, 25)
        Me.Tool1.TabIndex = 30
        Me.Tool1.Text = "ToolStrip1"
        '
        'B_play1
        '
        Me.B_play1.Image = CType(resources.GetObject("B_play1.Image"), System.Drawing.Image)
        Me.B_play1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_play1.Name = "B_play1"
        Me.B_play1.Size = New System.Drawing.Size(56, 22)
        Me.B_play1.Text = "Leggi"
        '
        'B_stop1
        '
        Me.B_stop1.Image = CType(resources.GetObject("B_stop1.Image"), System.Drawing.Image)
        Me.B_stop1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_stop1.Name = "B_stop1"
        Me.B_stop1.Size = New System.Drawing.Size(51, 22)
        Me.B_stop1.Text = "Stop"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CB_Police, Me.CB_Taille, Me.TB_font, Me.ToolStripSeparator1, Me.B_G, Me.D_I, Me.B_S, Me.ToolStripSeparator2, Me.B_colr, Me.B_ok, Me.B_A, Me.ToolStripButton1, Me.ToolStripSeparator3, Me.B_AG, Me.B_C, Me.B_AD, Me.ToolStripSeparator5, Me.tb_tab})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(641, 25)
        Me.ToolStrip1.TabIndex = 29
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'CB_Police
        '
        Me.CB_Police.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Police.Name = "CB_Police"
        Me.CB_Police.Size = New System.Drawing.Size(150, 25)
        '
        'CB_Taille
        '
        Me.CB_Taille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Taille.Name = "CB_Taille"
        Me.CB_Taille.Size = New System.Drawing.Size(75, 25)
        '
        'TB_font
        '
        Me.TB_font.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_font.Image = CType(resources.GetObject("TB_font.Image"), System.Drawing.Image)
        Me.TB_font.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_font.Name = "TB_font"
        Me.TB_font.Size = New System.Drawing.Size(23, 22)
        Me.TB_font.Text = "Font Alternativi"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'B_G
        '
        Me.B_G.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_G.Image = CType(resources.GetObject("B_G.Image"), System.Drawing.Image)
        Me.B_G.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_G.Name = "B_G"
        Me.B_G.Size = New System.Drawing.Size(23, 22)
        Me.B_G.Text = "Gras"
        '
        'D_I
        '
        Me.D_I.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.D_I.Image = CType(resources.GetObject("D_I.Image"), System.Drawing.Image)
        Me.D_I.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.D_I.Name = "D_I"
        Me.D_I.Size = New System.Drawing.Size(23, 22)
        Me.D_I.Text = "Italique"
        '
        'B_S
        '
        Me.B_S.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_S.Image = CType(resources.GetObject("B_S.Image"), System.Drawing.Image)
        Me.B_S.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_S.Name = "B_S"
        Me.B_S.Size = New System.Drawing.Size(23, 22)
        Me.B_S.Text = "Soulignage"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'B_AG
        '
        Me.B_AG.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_AG.Image = CType(resources.GetObject("B_AG.Image"), System.Drawing.Image)
        Me.B_AG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_AG.Name = "B_AG"
        Me.B_AG.Size = New System.Drawing.Size(23, 22)
        Me.B_AG.Text = "Aligner a gauche"
        '
        'B_C
        '
        Me.B_C.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_C.Image = CType(resources.GetObject("B_C.Image"), System.Drawing.Image)
        Me.B_C.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_C.Name = "B_C"
        Me.B_C.Size = New System.Drawing.Size(23, 22)
        Me.B_C.Text = "Centre"
        '
        'B_AD
        '
        Me.B_AD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_AD.Image = CType(resources.GetObject("B_AD.Image"), System.Drawing.Image)
        Me.B_AD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_AD.Name = "B_AD"
        Me.B_AD.Size = New System.Drawing.Size(23, 22)
        Me.B_AD.Text = "Aligner a droite"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tb_tab
        '
        Me.tb_tab.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tb_tab.Image = CType(resources.GetObject("tb_tab.Image"), System.Drawing.Image)
        Me.tb_tab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_tab.Name = "tb_tab"
        Me.tb_tab.Size = New System.Drawing.Size(23, 22)
        Me.tb_tab.Text = "ToolStripButton3"
        '
        'PictureBox
        '
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox.Location = New System.Drawing.Point(321, 78)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(320, 277)
        Me.PictureBox.TabIndex = 39
        Me.PictureBox.TabStop = False
        '
        'Form_Tabella_obj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 357)
        Me.Controls.Add(Me.TextBox)
        Me.Controls.Add(Me.TB_img)
        Me.Controls.Add(Me.B_img)
        Me.Controls.Add(Me.B_x)
        Me.Controls.Add(Me.Tool1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Tabella_obj"
        Me.Text = "Editor del testo - Tabella"
        Me.Tool1.ResumeLayout(False)
        Me.Tool1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_colr As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents TB_img As System.Windows.Forms.TextBox
    Friend WithEvents B_img As System.Windows.Forms.Button
    Friend WithEvents B_x As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_tts1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tool1 As System.Windows.Forms.ToolStrip
    Friend WithEvents B_play1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CB_Police As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CB_Taille As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TB_font As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_G As System.Windows.Forms.ToolStripButton
    Friend WithEvents D_I As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_S As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_AD As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_C As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_AG As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tb_tab As System.Windows.Forms.ToolStripButton
End Class
