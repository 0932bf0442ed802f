<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Sfondo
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
    'Non modificarla mai nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Sfondo))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PB_s = New System.Windows.Forms.PictureBox
        Me.PB_b = New System.Windows.Forms.PictureBox
        Me.Bmod_s = New System.Windows.Forms.Button
        Me.Bmod_b = New System.Windows.Forms.Button
        Me.ToolStrip.SuspendLayout()
        CType(Me.PB_s, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_b, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(274, 25)
        Me.ToolStrip.TabIndex = 18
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Colore sfondo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Colore bordo"
        '
        'PB_s
        '
        Me.PB_s.Location = New System.Drawing.Point(119, 37)
        Me.PB_s.Name = "PB_s"
        Me.PB_s.Size = New System.Drawing.Size(51, 25)
        Me.PB_s.TabIndex = 21
        Me.PB_s.TabStop = False
        '
        'PB_b
        '
        Me.PB_b.Location = New System.Drawing.Point(119, 71)
        Me.PB_b.Name = "PB_b"
        Me.PB_b.Size = New System.Drawing.Size(51, 25)
        Me.PB_b.TabIndex = 22
        Me.PB_b.TabStop = False
        '
        'Bmod_s
        '
        Me.Bmod_s.Location = New System.Drawing.Point(204, 37)
        Me.Bmod_s.Name = "Bmod_s"
        Me.Bmod_s.Size = New System.Drawing.Size(58, 22)
        Me.Bmod_s.TabIndex = 23
        Me.Bmod_s.Text = "modifica"
        Me.Bmod_s.UseVisualStyleBackColor = True
        '
        'Bmod_b
        '
        Me.Bmod_b.Location = New System.Drawing.Point(204, 74)
        Me.Bmod_b.Name = "Bmod_b"
        Me.Bmod_b.Size = New System.Drawing.Size(58, 22)
        Me.Bmod_b.TabIndex = 24
        Me.Bmod_b.Text = "modifica"
        Me.Bmod_b.UseVisualStyleBackColor = True
        '
        'Form_Sfondo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(274, 111)
        Me.Controls.Add(Me.Bmod_b)
        Me.Controls.Add(Me.Bmod_s)
        Me.Controls.Add(Me.PB_b)
        Me.Controls.Add(Me.PB_s)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Sfondo"
        Me.Text = "Impostare colori"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        CType(Me.PB_s, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_b, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PB_s As System.Windows.Forms.PictureBox
    Friend WithEvents PB_b As System.Windows.Forms.PictureBox
    Friend WithEvents Bmod_s As System.Windows.Forms.Button
    Friend WithEvents Bmod_b As System.Windows.Forms.Button
End Class
