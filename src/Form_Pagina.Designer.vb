<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Pagina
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Pagina))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.B_pag_Add = New System.Windows.Forms.ToolStripButton
        Me.B_pag_add_mag = New System.Windows.Forms.ToolStripButton
        Me.B_pag_add_in = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.B_exp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.B_del_pag = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.pag_down = New System.Windows.Forms.ToolStripButton
        Me.B_Xcg = New System.Windows.Forms.ToolStripButton
        Me.pag_up = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.LB_pag = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A, Me.B_pag_Add, Me.B_pag_add_mag, Me.B_pag_add_in, Me.ToolStripSeparator3, Me.B_exp, Me.ToolStripSeparator1, Me.B_del_pag, Me.ToolStripSeparator2, Me.pag_down, Me.B_Xcg, Me.pag_up, Me.ToolStripSeparator4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(469, 25)
        Me.ToolStrip1.TabIndex = 15
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'B_pag_Add
        '
        Me.B_pag_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_Add.Image = CType(resources.GetObject("B_pag_Add.Image"), System.Drawing.Image)
        Me.B_pag_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_Add.Name = "B_pag_Add"
        Me.B_pag_Add.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_Add.Text = "Aggiungi Pagina"
        '
        'B_pag_add_mag
        '
        Me.B_pag_add_mag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_add_mag.Image = CType(resources.GetObject("B_pag_add_mag.Image"), System.Drawing.Image)
        Me.B_pag_add_mag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_add_mag.Name = "B_pag_add_mag"
        Me.B_pag_add_mag.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_add_mag.Text = "ToolStripButton2"
        '
        'B_pag_add_in
        '
        Me.B_pag_add_in.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_pag_add_in.Image = CType(resources.GetObject("B_pag_add_in.Image"), System.Drawing.Image)
        Me.B_pag_add_in.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_pag_add_in.Name = "B_pag_add_in"
        Me.B_pag_add_in.Size = New System.Drawing.Size(23, 22)
        Me.B_pag_add_in.Text = "ToolStripButton4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'B_exp
        '
        Me.B_exp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_exp.Image = CType(resources.GetObject("B_exp.Image"), System.Drawing.Image)
        Me.B_exp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_exp.Name = "B_exp"
        Me.B_exp.Size = New System.Drawing.Size(23, 22)
        Me.B_exp.Text = "ToolStripButton3"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'B_del_pag
        '
        Me.B_del_pag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_del_pag.Image = CType(resources.GetObject("B_del_pag.Image"), System.Drawing.Image)
        Me.B_del_pag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_del_pag.Name = "B_del_pag"
        Me.B_del_pag.Size = New System.Drawing.Size(23, 22)
        Me.B_del_pag.Text = "Elimina Pagina"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'pag_down
        '
        Me.pag_down.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.pag_down.Image = CType(resources.GetObject("pag_down.Image"), System.Drawing.Image)
        Me.pag_down.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pag_down.Name = "pag_down"
        Me.pag_down.Size = New System.Drawing.Size(23, 22)
        Me.pag_down.Text = "ToolStripButton6"
        '
        'B_Xcg
        '
        Me.B_Xcg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_Xcg.Image = CType(resources.GetObject("B_Xcg.Image"), System.Drawing.Image)
        Me.B_Xcg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_Xcg.Name = "B_Xcg"
        Me.B_Xcg.Size = New System.Drawing.Size(23, 22)
        Me.B_Xcg.Text = "Xchange"
        '
        'pag_up
        '
        Me.pag_up.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.pag_up.Image = CType(resources.GetObject("pag_up.Image"), System.Drawing.Image)
        Me.pag_up.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pag_up.Name = "pag_up"
        Me.pag_up.Size = New System.Drawing.Size(23, 22)
        Me.pag_up.Text = "ToolStripButton5"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'PictureBox
        '
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(201, 49)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(256, 199)
        Me.PictureBox.TabIndex = 16
        Me.PictureBox.TabStop = False
        '
        'LB_pag
        '
        Me.LB_pag.FormattingEnabled = True
        Me.LB_pag.Location = New System.Drawing.Point(12, 49)
        Me.LB_pag.Name = "LB_pag"
        Me.LB_pag.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LB_pag.Size = New System.Drawing.Size(170, 199)
        Me.LB_pag.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Anteprima"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Intervallo pagine"
        '
        'Form_Pagina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 264)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LB_pag)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Pagina"
        Me.Text = "Gestione Pagina"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LB_pag As System.Windows.Forms.ListBox
    Friend WithEvents B_pag_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_del_pag As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_pag_add_mag As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_pag_add_in As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_exp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pag_down As System.Windows.Forms.ToolStripButton
    Friend WithEvents pag_up As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_Xcg As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
