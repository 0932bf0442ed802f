<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Opzioni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Opzioni))
        Me.PDF_Autore = New System.Windows.Forms.TextBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.B_ok = New System.Windows.Forms.ToolStripButton()
        Me.B_A = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tb_l_s = New System.Windows.Forms.TextBox()
        Me.tb_l_m = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tb_a_s = New System.Windows.Forms.TextBox()
        Me.tb_a_m = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tb_l_b = New System.Windows.Forms.TextBox()
        Me.tb_a_b = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'PDF_Autore
        '
        Me.PDF_Autore.Location = New System.Drawing.Point(12, 47)
        Me.PDF_Autore.Name = "PDF_Autore"
        Me.PDF_Autore.Size = New System.Drawing.Size(250, 20)
        Me.PDF_Autore.TabIndex = 0
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(279, 25)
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Autore"
        '
        'tb_l_s
        '
        Me.tb_l_s.Location = New System.Drawing.Point(180, 114)
        Me.tb_l_s.Name = "tb_l_s"
        Me.tb_l_s.Size = New System.Drawing.Size(82, 20)
        Me.tb_l_s.TabIndex = 19
        '
        'tb_l_m
        '
        Me.tb_l_m.Location = New System.Drawing.Point(180, 156)
        Me.tb_l_m.Name = "tb_l_m"
        Me.tb_l_m.Size = New System.Drawing.Size(82, 20)
        Me.tb_l_m.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(72, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Altezza"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(177, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Larghezza "
        '
        'tb_a_s
        '
        Me.tb_a_s.Location = New System.Drawing.Point(75, 114)
        Me.tb_a_s.Name = "tb_a_s"
        Me.tb_a_s.Size = New System.Drawing.Size(82, 20)
        Me.tb_a_s.TabIndex = 23
        '
        'tb_a_m
        '
        Me.tb_a_m.Location = New System.Drawing.Point(75, 156)
        Me.tb_a_m.Name = "tb_a_m"
        Me.tb_a_m.Size = New System.Drawing.Size(82, 20)
        Me.tb_a_m.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Small"
        '
        'tb_l_b
        '
        Me.tb_l_b.Location = New System.Drawing.Point(180, 198)
        Me.tb_l_b.Name = "tb_l_b"
        Me.tb_l_b.Size = New System.Drawing.Size(82, 20)
        Me.tb_l_b.TabIndex = 26
        '
        'tb_a_b
        '
        Me.tb_a_b.Location = New System.Drawing.Point(75, 198)
        Me.tb_a_b.Name = "tb_a_b"
        Me.tb_a_b.Size = New System.Drawing.Size(82, 20)
        Me.tb_a_b.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 159)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Medium"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 201)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Big"
        '
        'Form_Opzioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(279, 246)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tb_l_b)
        Me.Controls.Add(Me.tb_a_b)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tb_a_s)
        Me.Controls.Add(Me.tb_a_m)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tb_l_m)
        Me.Controls.Add(Me.tb_l_s)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.PDF_Autore)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Opzioni"
        Me.Text = "Opzioni"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PDF_Autore As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_l_s As System.Windows.Forms.TextBox
    Friend WithEvents tb_l_m As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tb_a_s As System.Windows.Forms.TextBox
    Friend WithEvents tb_a_m As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_l_b As System.Windows.Forms.TextBox
    Friend WithEvents tb_a_b As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
