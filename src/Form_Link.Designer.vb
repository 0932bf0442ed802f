<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Link
    Inherits System.Windows.Forms.Form

    'Form sovrascrive il metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Link))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.CB_Police = New System.Windows.Forms.ToolStripComboBox
        Me.CB_Taille = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.B_colr = New System.Windows.Forms.ToolStripButton
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.f_n1 = New System.Windows.Forms.ToolStripComboBox
        Me.spe = New System.Windows.Forms.ToolStripComboBox
        Me.B_lin_c = New System.Windows.Forms.ToolStripButton
        Me.f_n2 = New System.Windows.Forms.ToolStripComboBox
        Me.TextBox = New System.Windows.Forms.TextBox
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.B_play1 = New System.Windows.Forms.ToolStripButton
        Me.B_stop1 = New System.Windows.Forms.ToolStripButton
        Me.CB_tts1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CB_Police, Me.CB_Taille, Me.ToolStripSeparator1, Me.B_colr, Me.B_ok, Me.B_A, Me.ToolStripSeparator4, Me.f_n1, Me.spe, Me.B_lin_c, Me.f_n2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(627, 25)
        Me.ToolStrip1.TabIndex = 16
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
        'B_colr
        '
        Me.B_colr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_colr.Image = CType(resources.GetObject("B_colr.Image"), System.Drawing.Image)
        Me.B_colr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_colr.Name = "B_colr"
        Me.B_colr.Size = New System.Drawing.Size(23, 22)
        Me.B_colr.Text = "ToolStripButton1"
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'f_n1
        '
        Me.f_n1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.f_n1.Name = "f_n1"
        Me.f_n1.Size = New System.Drawing.Size(75, 25)
        '
        'spe
        '
        Me.spe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spe.Name = "spe"
        Me.spe.Size = New System.Drawing.Size(75, 25)
        '
        'B_lin_c
        '
        Me.B_lin_c.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_lin_c.Image = CType(resources.GetObject("B_lin_c.Image"), System.Drawing.Image)
        Me.B_lin_c.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_lin_c.Name = "B_lin_c"
        Me.B_lin_c.Size = New System.Drawing.Size(23, 22)
        Me.B_lin_c.Text = "ToolStripButton1"
        '
        'f_n2
        '
        Me.f_n2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.f_n2.Name = "f_n2"
        Me.f_n2.Size = New System.Drawing.Size(75, 25)
        '
        'TextBox
        '
        Me.TextBox.Location = New System.Drawing.Point(0, 53)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(628, 139)
        Me.TextBox.TabIndex = 18
        Me.TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_play1, Me.B_stop1, Me.CB_tts1, Me.ToolStripSeparator3, Me.ToolStripButton2})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(627, 25)
        Me.ToolStrip2.TabIndex = 19
        Me.ToolStrip2.Text = "ToolStrip1"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripButton2.Text = "Opzione"
        '
        'Form_Link
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 191)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.TextBox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Link"
        Me.Text = "Link"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CB_Police As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CB_Taille As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_colr As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents f_n1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents spe As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents f_n2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_lin_c As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_play1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_tts1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
End Class
