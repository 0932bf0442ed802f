<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_linea_del_tempo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_linea_del_tempo))
        Me.ListBox = New System.Windows.Forms.ListBox()
        Me.BAdd = New System.Windows.Forms.Button()
        Me.BMod = New System.Windows.Forms.Button()
        Me.Bdel = New System.Windows.Forms.Button()
        Me.B_ok = New System.Windows.Forms.ToolStripButton()
        Me.B_A = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.CB_Police = New System.Windows.Forms.ToolStripComboBox()
        Me.CB_Taille = New System.Windows.Forms.ToolStripComboBox()
        Me.B_colr = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox
        '
        Me.ListBox.FormattingEnabled = True
        Me.ListBox.Location = New System.Drawing.Point(12, 28)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.Size = New System.Drawing.Size(238, 160)
        Me.ListBox.TabIndex = 23
        '
        'BAdd
        '
        Me.BAdd.Location = New System.Drawing.Point(256, 28)
        Me.BAdd.Name = "BAdd"
        Me.BAdd.Size = New System.Drawing.Size(63, 26)
        Me.BAdd.TabIndex = 24
        Me.BAdd.Text = "Aggiungi"
        Me.BAdd.UseVisualStyleBackColor = True
        '
        'BMod
        '
        Me.BMod.Location = New System.Drawing.Point(256, 60)
        Me.BMod.Name = "BMod"
        Me.BMod.Size = New System.Drawing.Size(63, 26)
        Me.BMod.TabIndex = 25
        Me.BMod.Text = "Modifica"
        Me.BMod.UseVisualStyleBackColor = True
        '
        'Bdel
        '
        Me.Bdel.Location = New System.Drawing.Point(256, 92)
        Me.Bdel.Name = "Bdel"
        Me.Bdel.Size = New System.Drawing.Size(63, 26)
        Me.Bdel.TabIndex = 26
        Me.Bdel.Text = "Elimina"
        Me.Bdel.UseVisualStyleBackColor = True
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
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A, Me.CB_Police, Me.CB_Taille, Me.B_colr})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(340, 25)
        Me.ToolStrip.TabIndex = 17
        Me.ToolStrip.Text = "ToolStrip1"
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
        'B_colr
        '
        Me.B_colr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_colr.Image = CType(resources.GetObject("B_colr.Image"), System.Drawing.Image)
        Me.B_colr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_colr.Name = "B_colr"
        Me.B_colr.Size = New System.Drawing.Size(23, 22)
        Me.B_colr.Text = "ToolStripButton1"
        '
        'Form_linea_del_tempo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 204)
        Me.Controls.Add(Me.Bdel)
        Me.Controls.Add(Me.BMod)
        Me.Controls.Add(Me.BAdd)
        Me.Controls.Add(Me.ListBox)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_linea_del_tempo"
        Me.Text = "Linea del Tempo"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox As System.Windows.Forms.ListBox
    Friend WithEvents BAdd As System.Windows.Forms.Button
    Friend WithEvents BMod As System.Windows.Forms.Button
    Friend WithEvents Bdel As System.Windows.Forms.Button
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CB_Police As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CB_Taille As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents B_colr As System.Windows.Forms.ToolStripButton
End Class
