<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class B_Col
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(B_Col))
        Me.Tool1 = New System.Windows.Forms.ToolStrip()
        Me.B_play1 = New System.Windows.Forms.ToolStripButton()
        Me.B_stop1 = New System.Windows.Forms.ToolStripButton()
        Me.CB_tts1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.CB_Police = New System.Windows.Forms.ToolStripComboBox()
        Me.CB_Taille = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.B_G = New System.Windows.Forms.ToolStripButton()
        Me.D_I = New System.Windows.Forms.ToolStripButton()
        Me.B_S = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.B_AG = New System.Windows.Forms.ToolStripButton()
        Me.B_C = New System.Windows.Forms.ToolStripButton()
        Me.B_AD = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.B_colr = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.B_Apri = New System.Windows.Forms.ToolStripButton()
        Me.B_ok = New System.Windows.Forms.ToolStripButton()
        Me.B_A = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.b_Indice_Gulpease = New System.Windows.Forms.ToolStripButton()
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.Tool1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tool1
        '
        Me.Tool1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_play1, Me.B_stop1, Me.CB_tts1, Me.ToolStripSeparator4, Me.ToolStripButton2})
        Me.Tool1.Location = New System.Drawing.Point(0, 25)
        Me.Tool1.Name = "Tool1"
        Me.Tool1.Size = New System.Drawing.Size(703, 25)
        Me.Tool1.TabIndex = 15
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
        Me.ToolStripButton2.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripButton2.Text = "Opzione"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CB_Police, Me.CB_Taille, Me.ToolStripSeparator1, Me.B_G, Me.D_I, Me.B_S, Me.ToolStripSeparator2, Me.B_AG, Me.B_C, Me.B_AD, Me.ToolStripSeparator5, Me.B_colr, Me.ToolStripSeparator3, Me.B_Apri, Me.B_ok, Me.B_A, Me.ToolStripSeparator6, Me.b_Indice_Gulpease})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(703, 25)
        Me.ToolStrip1.TabIndex = 14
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        'B_colr
        '
        Me.B_colr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_colr.Image = CType(resources.GetObject("B_colr.Image"), System.Drawing.Image)
        Me.B_colr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_colr.Name = "B_colr"
        Me.B_colr.Size = New System.Drawing.Size(23, 22)
        Me.B_colr.Text = "ToolStripButton1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'B_Apri
        '
        Me.B_Apri.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_Apri.Image = CType(resources.GetObject("B_Apri.Image"), System.Drawing.Image)
        Me.B_Apri.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_Apri.Name = "B_Apri"
        Me.B_Apri.Size = New System.Drawing.Size(23, 22)
        Me.B_Apri.Text = "Apri"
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
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'b_Indice_Gulpease
        '
        Me.b_Indice_Gulpease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.b_Indice_Gulpease.Image = CType(resources.GetObject("b_Indice_Gulpease.Image"), System.Drawing.Image)
        Me.b_Indice_Gulpease.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.b_Indice_Gulpease.Name = "b_Indice_Gulpease"
        Me.b_Indice_Gulpease.Size = New System.Drawing.Size(23, 22)
        Me.b_Indice_Gulpease.Text = "Indice Gulpease"
        '
        'TextBox
        '
        Me.TextBox.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox.Location = New System.Drawing.Point(64, 66)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(200, 200)
        Me.TextBox.TabIndex = 16
        '
        'B_Col
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 313)
        Me.Controls.Add(Me.TextBox)
        Me.Controls.Add(Me.Tool1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MinimizeBox = False
        Me.Name = "B_Col"
        Me.Text = "Editore del Testo"
        Me.Tool1.ResumeLayout(False)
        Me.Tool1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tool1 As System.Windows.Forms.ToolStrip
    Friend WithEvents B_play1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_tts1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CB_Police As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CB_Taille As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_G As System.Windows.Forms.ToolStripButton
    Friend WithEvents D_I As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_S As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_AG As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_C As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_AD As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_Apri As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_colr As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents b_Indice_Gulpease As System.Windows.Forms.ToolStripButton
End Class
