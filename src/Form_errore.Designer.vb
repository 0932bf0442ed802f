<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_errore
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
        Me.RtbErrore = New System.Windows.Forms.TextBox()
        Me.ChkContinua = New System.Windows.Forms.CheckBox()
        Me.B_ok = New System.Windows.Forms.Button()
        Me.invia = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'RtbErrore
        '
        Me.RtbErrore.Location = New System.Drawing.Point(0, 0)
        Me.RtbErrore.Multiline = True
        Me.RtbErrore.Name = "RtbErrore"
        Me.RtbErrore.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RtbErrore.Size = New System.Drawing.Size(800, 400)
        Me.RtbErrore.TabIndex = 0
        '
        'ChkContinua
        '
        Me.ChkContinua.AutoSize = True
        Me.ChkContinua.Checked = True
        Me.ChkContinua.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkContinua.Location = New System.Drawing.Point(12, 417)
        Me.ChkContinua.Name = "ChkContinua"
        Me.ChkContinua.Size = New System.Drawing.Size(225, 17)
        Me.ChkContinua.TabIndex = 1
        Me.ChkContinua.Text = "Continua con l'esecuzione del programma."
        Me.ChkContinua.UseVisualStyleBackColor = True
        '
        'B_ok
        '
        Me.B_ok.Location = New System.Drawing.Point(542, 410)
        Me.B_ok.Name = "B_ok"
        Me.B_ok.Size = New System.Drawing.Size(85, 29)
        Me.B_ok.TabIndex = 3
        Me.B_ok.Text = "Exit"
        Me.B_ok.UseVisualStyleBackColor = True
        '
        'invia
        '
        Me.invia.Location = New System.Drawing.Point(633, 410)
        Me.invia.Name = "invia"
        Me.invia.Size = New System.Drawing.Size(155, 29)
        Me.invia.TabIndex = 4
        Me.invia.Text = "Invia l'errore"
        Me.invia.UseVisualStyleBackColor = True
        '
        'Form_errore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 448)
        Me.Controls.Add(Me.invia)
        Me.Controls.Add(Me.B_ok)
        Me.Controls.Add(Me.ChkContinua)
        Me.Controls.Add(Me.RtbErrore)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_errore"
        Me.Text = "Errore non gestito dell'applicazione"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RtbErrore As System.Windows.Forms.TextBox
    Friend WithEvents ChkContinua As System.Windows.Forms.CheckBox
    Friend WithEvents B_ok As System.Windows.Forms.Button
    Friend WithEvents invia As System.Windows.Forms.Button
End Class
