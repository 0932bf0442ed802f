<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_SintesiVocale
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
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_SintesiVocale))
        Me.TB_vol = New System.Windows.Forms.TrackBar()
        Me.TB_vel = New System.Windows.Forms.TrackBar()
        Me.TB_ton = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.B_ok = New System.Windows.Forms.ToolStripButton()
        Me.B_A = New System.Windows.Forms.ToolStripButton()
        Me.tb_pre = New System.Windows.Forms.ToolStripButton()
        Me.LabelVol = New System.Windows.Forms.Label()
        Me.LabelVel = New System.Windows.Forms.Label()
        Me.LabelTon = New System.Windows.Forms.Label()
        CType(Me.TB_vol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_vel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_ton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TB_vol
        '
        Me.TB_vol.Location = New System.Drawing.Point(15, 58)
        Me.TB_vol.Maximum = 100
        Me.TB_vol.Name = "TB_vol"
        Me.TB_vol.Size = New System.Drawing.Size(254, 45)
        Me.TB_vol.TabIndex = 0
        Me.TB_vol.Value = 75
        '
        'TB_vel
        '
        Me.TB_vel.Location = New System.Drawing.Point(15, 114)
        Me.TB_vel.Minimum = -10
        Me.TB_vel.Name = "TB_vel"
        Me.TB_vel.Size = New System.Drawing.Size(254, 45)
        Me.TB_vel.TabIndex = 1
        '
        'TB_ton
        '
        Me.TB_ton.Location = New System.Drawing.Point(15, 178)
        Me.TB_ton.Minimum = -10
        Me.TB_ton.Name = "TB_ton"
        Me.TB_ton.Size = New System.Drawing.Size(254, 45)
        Me.TB_ton.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Volume"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Velocita"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 162)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Tono"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(15, 240)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(254, 21)
        Me.ComboBox1.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Uscita Audio"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A, Me.tb_pre})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(296, 25)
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
        'tb_pre
        '
        Me.tb_pre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tb_pre.Image = CType(resources.GetObject("tb_pre.Image"), System.Drawing.Image)
        Me.tb_pre.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_pre.Name = "tb_pre"
        Me.tb_pre.Size = New System.Drawing.Size(23, 22)
        Me.tb_pre.Text = "Predefinito"
        '
        'LabelVol
        '
        Me.LabelVol.AutoSize = True
        Me.LabelVol.Location = New System.Drawing.Point(60, 42)
        Me.LabelVol.Name = "LabelVol"
        Me.LabelVol.Size = New System.Drawing.Size(13, 13)
        Me.LabelVol.TabIndex = 20
        Me.LabelVol.Text = "0"
        '
        'LabelVel
        '
        Me.LabelVel.AutoSize = True
        Me.LabelVel.Location = New System.Drawing.Point(60, 98)
        Me.LabelVel.Name = "LabelVel"
        Me.LabelVel.Size = New System.Drawing.Size(13, 13)
        Me.LabelVel.TabIndex = 21
        Me.LabelVel.Text = "0"
        '
        'LabelTon
        '
        Me.LabelTon.AutoSize = True
        Me.LabelTon.Location = New System.Drawing.Point(60, 162)
        Me.LabelTon.Name = "LabelTon"
        Me.LabelTon.Size = New System.Drawing.Size(13, 13)
        Me.LabelTon.TabIndex = 22
        Me.LabelTon.Text = "0"
        '
        'Form_SintesiVocale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(296, 284)
        Me.Controls.Add(Me.LabelTon)
        Me.Controls.Add(Me.LabelVel)
        Me.Controls.Add(Me.LabelVol)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_ton)
        Me.Controls.Add(Me.TB_vel)
        Me.Controls.Add(Me.TB_vol)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_SintesiVocale"
        Me.Text = "Operazione Sintesi Vocale"
        CType(Me.TB_vol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_vel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_ton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_vol As System.Windows.Forms.TrackBar
    Friend WithEvents TB_vel As System.Windows.Forms.TrackBar
    Friend WithEvents TB_ton As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_pre As System.Windows.Forms.ToolStripButton
    Friend WithEvents LabelVol As System.Windows.Forms.Label
    Friend WithEvents LabelVel As System.Windows.Forms.Label
    Friend WithEvents LabelTon As System.Windows.Forms.Label
End Class
