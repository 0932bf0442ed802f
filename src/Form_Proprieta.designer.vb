<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Proprieta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Proprieta))
        Me.TB_tit = New System.Windows.Forms.TextBox
        Me.TB_aut = New System.Windows.Forms.TextBox
        Me.TB_ogg = New System.Windows.Forms.TextBox
        Me.TB_PC = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TB_pag = New System.Windows.Forms.TextBox
        Me.TB_Cre = New System.Windows.Forms.TextBox
        Me.TB_Mod = New System.Windows.Forms.TextBox
        Me.TB_for = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TB_tit
        '
        Me.TB_tit.Location = New System.Drawing.Point(118, 43)
        Me.TB_tit.Name = "TB_tit"
        Me.TB_tit.Size = New System.Drawing.Size(302, 20)
        Me.TB_tit.TabIndex = 0
        '
        'TB_aut
        '
        Me.TB_aut.Location = New System.Drawing.Point(118, 69)
        Me.TB_aut.Name = "TB_aut"
        Me.TB_aut.Size = New System.Drawing.Size(302, 20)
        Me.TB_aut.TabIndex = 1
        '
        'TB_ogg
        '
        Me.TB_ogg.Location = New System.Drawing.Point(118, 95)
        Me.TB_ogg.Name = "TB_ogg"
        Me.TB_ogg.Size = New System.Drawing.Size(302, 20)
        Me.TB_ogg.TabIndex = 2
        '
        'TB_PC
        '
        Me.TB_PC.Location = New System.Drawing.Point(118, 121)
        Me.TB_PC.Name = "TB_PC"
        Me.TB_PC.Size = New System.Drawing.Size(302, 20)
        Me.TB_PC.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(35, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Titolo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Autore"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Oggetto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Parole chiave"
        '
        'TB_pag
        '
        Me.TB_pag.Location = New System.Drawing.Point(118, 170)
        Me.TB_pag.Name = "TB_pag"
        Me.TB_pag.Size = New System.Drawing.Size(167, 20)
        Me.TB_pag.TabIndex = 8
        '
        'TB_Cre
        '
        Me.TB_Cre.Location = New System.Drawing.Point(118, 196)
        Me.TB_Cre.Name = "TB_Cre"
        Me.TB_Cre.Size = New System.Drawing.Size(167, 20)
        Me.TB_Cre.TabIndex = 9
        '
        'TB_Mod
        '
        Me.TB_Mod.Location = New System.Drawing.Point(118, 222)
        Me.TB_Mod.Name = "TB_Mod"
        Me.TB_Mod.Size = New System.Drawing.Size(167, 20)
        Me.TB_Mod.TabIndex = 10
        '
        'TB_for
        '
        Me.TB_for.Location = New System.Drawing.Point(118, 248)
        Me.TB_for.Name = "TB_for"
        Me.TB_for.Size = New System.Drawing.Size(167, 20)
        Me.TB_for.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 173)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Pagine"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(35, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Created"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(35, 225)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Modified"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(35, 251)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Formato"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(459, 25)
        Me.ToolStrip.TabIndex = 16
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
        'Form_Proprieta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 293)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TB_for)
        Me.Controls.Add(Me.TB_Mod)
        Me.Controls.Add(Me.TB_Cre)
        Me.Controls.Add(Me.TB_pag)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_PC)
        Me.Controls.Add(Me.TB_ogg)
        Me.Controls.Add(Me.TB_aut)
        Me.Controls.Add(Me.TB_tit)
        Me.Name = "Form_Proprieta"
        Me.Text = "Proprietà"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_tit As System.Windows.Forms.TextBox
    Friend WithEvents TB_aut As System.Windows.Forms.TextBox
    Friend WithEvents TB_ogg As System.Windows.Forms.TextBox
    Friend WithEvents TB_PC As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TB_pag As System.Windows.Forms.TextBox
    Friend WithEvents TB_Cre As System.Windows.Forms.TextBox
    Friend WithEvents TB_Mod As System.Windows.Forms.TextBox
    Friend WithEvents TB_for As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton


End Class
