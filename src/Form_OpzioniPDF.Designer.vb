<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_OpzioniPDF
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_OpzioniPDF))
        Me.numeropag = New System.Windows.Forms.CheckBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.B_ok = New System.Windows.Forms.ToolStripButton()
        Me.B_A = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'numeropag
        '
        Me.numeropag.AutoSize = True
        Me.numeropag.Location = New System.Drawing.Point(12, 43)
        Me.numeropag.Name = "numeropag"
        Me.numeropag.Size = New System.Drawing.Size(126, 17)
        Me.numeropag.TabIndex = 0
        Me.numeropag.Text = "Numero pie di pagina"
        Me.numeropag.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(327, 25)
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
        'Form_OpzioniPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 87)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.numeropag)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_OpzioniPDF"
        Me.Text = "Opzioni PDF"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents numeropag As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
End Class
