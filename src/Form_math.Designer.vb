<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_math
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_math))
        Me.Tool1 = New System.Windows.Forms.ToolStrip()
        Me.B_play1 = New System.Windows.Forms.ToolStripButton()
        Me.B_stop1 = New System.Windows.Forms.ToolStripButton()
        Me.CB_tts1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tb_size = New System.Windows.Forms.ToolStripComboBox()
        Me.B_ok = New System.Windows.Forms.ToolStripButton()
        Me.B_A = New System.Windows.Forms.ToolStripButton()
        Me.B_colr = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ts_zoom = New System.Windows.Forms.ToolStripComboBox()
        Me.TimerSelected = New System.Windows.Forms.Timer(Me.components)
        Me.Tool1.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tool1
        '
        Me.Tool1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_play1, Me.B_stop1, Me.CB_tts1, Me.ToolStripSeparator4, Me.ToolStripButton2})
        Me.Tool1.Location = New System.Drawing.Point(0, 25)
        Me.Tool1.Name = "Tool1"
        Me.Tool1.Size = New System.Drawing.Size(638, 25)
        Me.Tool1.TabIndex = 29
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
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.White
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox.Location = New System.Drawing.Point(0, 53)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(600, 250)
        Me.PictureBox.TabIndex = 28
        Me.PictureBox.TabStop = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_size, Me.B_ok, Me.B_A, Me.B_colr, Me.ToolStripSeparator1, Me.ts_zoom})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(638, 25)
        Me.ToolStrip.TabIndex = 27
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'tb_size
        '
        Me.tb_size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tb_size.Name = "tb_size"
        Me.tb_size.Size = New System.Drawing.Size(75, 25)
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
        'B_colr
        '
        Me.B_colr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_colr.Image = CType(resources.GetObject("B_colr.Image"), System.Drawing.Image)
        Me.B_colr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_colr.Name = "B_colr"
        Me.B_colr.Size = New System.Drawing.Size(23, 22)
        Me.B_colr.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ts_zoom
        '
        Me.ts_zoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ts_zoom.Name = "ts_zoom"
        Me.ts_zoom.Size = New System.Drawing.Size(121, 25)
        '
        'TimerSelected
        '
        Me.TimerSelected.Enabled = True
        Me.TimerSelected.Interval = 500
        '
        'Form_math
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 344)
        Me.Controls.Add(Me.Tool1)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.ToolStrip)
        Me.KeyPreview = True
        Me.Name = "Form_math"
        Me.Text = "Editor Math LaTeX"
        Me.Tool1.ResumeLayout(False)
        Me.Tool1.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tool1 As System.Windows.Forms.ToolStrip
    Friend WithEvents B_play1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_stop1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_tts1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_zoom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TimerSelected As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tb_size As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents B_colr As ToolStripButton
End Class
