<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Tabella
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Tabella))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.UD_s = New System.Windows.Forms.NumericUpDown
        Me.UD_r = New System.Windows.Forms.NumericUpDown
        Me.UD_c = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.P_cs = New System.Windows.Forms.PictureBox
        Me.B_cs = New System.Windows.Forms.Button
        Me.P_ct = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.B_ct = New System.Windows.Forms.Button
        Me.ToolStrip.SuspendLayout()
        CType(Me.UD_s, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UD_r, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UD_c, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_cs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_ct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(230, 25)
        Me.ToolStrip.TabIndex = 17
        Me.ToolStrip.Text = "ToolStrip1"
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
        'UD_s
        '
        Me.UD_s.Location = New System.Drawing.Point(95, 161)
        Me.UD_s.Name = "UD_s"
        Me.UD_s.Size = New System.Drawing.Size(109, 20)
        Me.UD_s.TabIndex = 29
        Me.UD_s.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UD_r
        '
        Me.UD_r.Location = New System.Drawing.Point(95, 63)
        Me.UD_r.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UD_r.Name = "UD_r"
        Me.UD_r.Size = New System.Drawing.Size(109, 20)
        Me.UD_r.TabIndex = 28
        Me.UD_r.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'UD_c
        '
        Me.UD_c.Location = New System.Drawing.Point(95, 37)
        Me.UD_c.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UD_c.Name = "UD_c"
        Me.UD_c.Size = New System.Drawing.Size(109, 20)
        Me.UD_c.TabIndex = 27
        Me.UD_c.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Spessore"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Colore Sfondo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Colore tratto"
        '
        'P_cs
        '
        Me.P_cs.BackColor = System.Drawing.Color.White
        Me.P_cs.Location = New System.Drawing.Point(95, 125)
        Me.P_cs.Name = "P_cs"
        Me.P_cs.Size = New System.Drawing.Size(41, 20)
        Me.P_cs.TabIndex = 23
        Me.P_cs.TabStop = False
        '
        'B_cs
        '
        Me.B_cs.Location = New System.Drawing.Point(154, 125)
        Me.B_cs.Name = "B_cs"
        Me.B_cs.Size = New System.Drawing.Size(50, 20)
        Me.B_cs.TabIndex = 22
        Me.B_cs.UseVisualStyleBackColor = True
        '
        'P_ct
        '
        Me.P_ct.BackColor = System.Drawing.Color.Black
        Me.P_ct.Location = New System.Drawing.Point(95, 99)
        Me.P_ct.Name = "P_ct"
        Me.P_ct.Size = New System.Drawing.Size(41, 20)
        Me.P_ct.TabIndex = 21
        Me.P_ct.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Righe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Colonne"
        '
        'B_ct
        '
        Me.B_ct.Location = New System.Drawing.Point(154, 99)
        Me.B_ct.Name = "B_ct"
        Me.B_ct.Size = New System.Drawing.Size(50, 20)
        Me.B_ct.TabIndex = 18
        Me.B_ct.UseVisualStyleBackColor = True
        '
        'Form_Tabella
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(230, 209)
        Me.Controls.Add(Me.UD_s)
        Me.Controls.Add(Me.UD_r)
        Me.Controls.Add(Me.UD_c)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.P_cs)
        Me.Controls.Add(Me.B_cs)
        Me.Controls.Add(Me.P_ct)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.B_ct)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Tabella"
        Me.Text = "Tabella"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        CType(Me.UD_s, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UD_r, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UD_c, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_cs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_ct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents UD_s As System.Windows.Forms.NumericUpDown
    Friend WithEvents UD_r As System.Windows.Forms.NumericUpDown
    Friend WithEvents UD_c As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents P_cs As System.Windows.Forms.PictureBox
    Friend WithEvents B_cs As System.Windows.Forms.Button
    Friend WithEvents P_ct As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents B_ct As System.Windows.Forms.Button
End Class
