<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Nodo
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Nodo))
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.TB_Tie_F = New System.Windows.Forms.ToolStripComboBox()
        Me.TB_Tie_S = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TBx_G = New System.Windows.Forms.ToolStripButton()
        Me.TBx_I = New System.Windows.Forms.ToolStripButton()
        Me.TBx_s = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.B_colr = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TBx_L = New System.Windows.Forms.ToolStripButton()
        Me.TBx_C = New System.Windows.Forms.ToolStripButton()
        Me.TBx_R = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.TextBox_Tio = New System.Windows.Forms.TextBox()
        Me.TextBox_txt = New System.Windows.Forms.TextBox()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.B_silez = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.TB_img = New System.Windows.Forms.ToolStripTextBox()
        Me.Tool1 = New System.Windows.Forms.ToolStrip()
        Me.B_play1 = New System.Windows.Forms.ToolStripButton()
        Me.B_stop1 = New System.Windows.Forms.ToolStripButton()
        Me.CB_tts1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.Tool1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_Tie_F, Me.TB_Tie_S, Me.ToolStripSeparator6, Me.TBx_G, Me.TBx_I, Me.TBx_s, Me.ToolStripSeparator8, Me.B_colr, Me.ToolStripSeparator7, Me.TBx_L, Me.TBx_C, Me.TBx_R, Me.ToolStripButton11, Me.ToolStripButton12})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(800, 25)
        Me.ToolStrip2.TabIndex = 19
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'TB_Tie_F
        '
        Me.TB_Tie_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TB_Tie_F.Name = "TB_Tie_F"
        Me.TB_Tie_F.Size = New System.Drawing.Size(150, 25)
        '
        'TB_Tie_S
        '
        Me.TB_Tie_S.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TB_Tie_S.Name = "TB_Tie_S"
        Me.TB_Tie_S.Size = New System.Drawing.Size(75, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'TBx_G
        '
        Me.TBx_G.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBx_G.Image = CType(resources.GetObject("TBx_G.Image"), System.Drawing.Image)
        Me.TBx_G.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBx_G.Name = "TBx_G"
        Me.TBx_G.Size = New System.Drawing.Size(23, 22)
        Me.TBx_G.Text = "Gras"
        '
        'TBx_I
        '
        Me.TBx_I.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBx_I.Image = CType(resources.GetObject("TBx_I.Image"), System.Drawing.Image)
        Me.TBx_I.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBx_I.Name = "TBx_I"
        Me.TBx_I.Size = New System.Drawing.Size(23, 22)
        Me.TBx_I.Text = "Italique"
        '
        'TBx_s
        '
        Me.TBx_s.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBx_s.Image = CType(resources.GetObject("TBx_s.Image"), System.Drawing.Image)
        Me.TBx_s.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBx_s.Name = "TBx_s"
        Me.TBx_s.Size = New System.Drawing.Size(23, 22)
        Me.TBx_s.Text = "Soulignage"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'TBx_L
        '
        Me.TBx_L.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBx_L.Image = CType(resources.GetObject("TBx_L.Image"), System.Drawing.Image)
        Me.TBx_L.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBx_L.Name = "TBx_L"
        Me.TBx_L.Size = New System.Drawing.Size(23, 22)
        Me.TBx_L.Text = "Aligner a gauche"
        '
        'TBx_C
        '
        Me.TBx_C.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBx_C.Image = CType(resources.GetObject("TBx_C.Image"), System.Drawing.Image)
        Me.TBx_C.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBx_C.Name = "TBx_C"
        Me.TBx_C.Size = New System.Drawing.Size(23, 22)
        Me.TBx_C.Text = "Centre"
        '
        'TBx_R
        '
        Me.TBx_R.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBx_R.Image = CType(resources.GetObject("TBx_R.Image"), System.Drawing.Image)
        Me.TBx_R.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBx_R.Name = "TBx_R"
        Me.TBx_R.Size = New System.Drawing.Size(23, 22)
        Me.TBx_R.Text = "Aligner a droite"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton11.Text = "OK"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton12.Text = "Anulla"
        '
        'TextBox_Tio
        '
        Me.TextBox_Tio.Location = New System.Drawing.Point(0, 78)
        Me.TextBox_Tio.Multiline = True
        Me.TextBox_Tio.Name = "TextBox_Tio"
        Me.TextBox_Tio.Size = New System.Drawing.Size(500, 110)
        Me.TextBox_Tio.TabIndex = 20
        '
        'TextBox_txt
        '
        Me.TextBox_txt.Location = New System.Drawing.Point(0, 194)
        Me.TextBox_txt.Multiline = True
        Me.TextBox_txt.Name = "TextBox_txt"
        Me.TextBox_txt.Size = New System.Drawing.Size(500, 144)
        Me.TextBox_txt.TabIndex = 21
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.White
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox.Location = New System.Drawing.Point(500, 78)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(300, 260)
        Me.PictureBox.TabIndex = 24
        Me.PictureBox.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton6, Me.ToolStripButton3, Me.B_silez, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton7, Me.ToolStripButton1, Me.TB_img})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(800, 25)
        Me.ToolStrip1.TabIndex = 25
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton1"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'B_silez
        '
        Me.B_silez.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.B_silez.Name = "B_silez"
        Me.B_silez.Size = New System.Drawing.Size(75, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "copia imag"
        '
        'TB_img
        '
        Me.TB_img.Enabled = False
        Me.TB_img.Name = "TB_img"
        Me.TB_img.Size = New System.Drawing.Size(220, 25)
        '
        'Tool1
        '
        Me.Tool1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_play1, Me.B_stop1, Me.CB_tts1, Me.ToolStripSeparator4, Me.ToolStripButton2})
        Me.Tool1.Location = New System.Drawing.Point(0, 50)
        Me.Tool1.Name = "Tool1"
        Me.Tool1.Size = New System.Drawing.Size(800, 25)
        Me.Tool1.TabIndex = 26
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
        'CB_tts1
        '
        Me.CB_tts1.DropDownHeight = 200
        Me.CB_tts1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_tts1.IntegralHeight = False
        Me.CB_tts1.Name = "CB_tts1"
        Me.CB_tts1.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        '
        'Form_Nodo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 339)
        Me.Controls.Add(Me.Tool1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.TextBox_txt)
        Me.Controls.Add(Me.TextBox_Tio)
        Me.Controls.Add(Me.ToolStrip2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Nodo"
        Me.Text = "Editore del Nodo"
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Tool1.ResumeLayout(False)
        Me.Tool1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents TB_Tie_F As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TB_Tie_S As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TBx_G As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBx_I As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBx_s As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TBx_L As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBx_C As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBx_R As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBox_Tio As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_txt As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TB_img As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_colr As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tool1 As System.Windows.Forms.ToolStrip
    Friend WithEvents B_play1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_tts1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_silez As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
End Class
