<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_date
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_date))
        Me.Label9 = New System.Windows.Forms.Label
        Me.exUnix = New System.Windows.Forms.TextBox
        Me.B_ok = New System.Windows.Forms.ToolStripButton
        Me.B_A = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbAnno = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cb_giorno = New System.Windows.Forms.ComboBox
        Me.cb_mesi = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbLabel = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cb_secondo = New System.Windows.Forms.ComboBox
        Me.cb_minuto = New System.Windows.Forms.ComboBox
        Me.cb_ora = New System.Windows.Forms.ComboBox
        Me.B_data = New System.Windows.Forms.Button
        Me.B_ora = New System.Windows.Forms.Button
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 13)
        Me.Label9.TabIndex = 81
        Me.Label9.Text = "Tempo exUnix"
        '
        'exUnix
        '
        Me.exUnix.Enabled = False
        Me.exUnix.Location = New System.Drawing.Point(25, 139)
        Me.exUnix.Name = "exUnix"
        Me.exUnix.Size = New System.Drawing.Size(311, 20)
        Me.exUnix.TabIndex = 71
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
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_ok, Me.B_A})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(356, 25)
        Me.ToolStrip.TabIndex = 57
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(217, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Anno"
        '
        'tbAnno
        '
        Me.tbAnno.Location = New System.Drawing.Point(217, 41)
        Me.tbAnno.Name = "tbAnno"
        Me.tbAnno.Size = New System.Drawing.Size(86, 20)
        Me.tbAnno.TabIndex = 83
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 170)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Ore"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Giorno"
        '
        'cb_giorno
        '
        Me.cb_giorno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_giorno.FormattingEnabled = True
        Me.cb_giorno.Location = New System.Drawing.Point(25, 41)
        Me.cb_giorno.Name = "cb_giorno"
        Me.cb_giorno.Size = New System.Drawing.Size(69, 21)
        Me.cb_giorno.TabIndex = 89
        '
        'cb_mesi
        '
        Me.cb_mesi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_mesi.FormattingEnabled = True
        Me.cb_mesi.Location = New System.Drawing.Point(100, 41)
        Me.cb_mesi.Name = "cb_mesi"
        Me.cb_mesi.Size = New System.Drawing.Size(111, 21)
        Me.cb_mesi.TabIndex = 90
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(97, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Mese"
        '
        'tbLabel
        '
        Me.tbLabel.Enabled = False
        Me.tbLabel.Location = New System.Drawing.Point(25, 89)
        Me.tbLabel.Name = "tbLabel"
        Me.tbLabel.Size = New System.Drawing.Size(311, 20)
        Me.tbLabel.TabIndex = 96
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 97
        Me.Label5.Text = "Label"
        '
        'cb_secondo
        '
        Me.cb_secondo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_secondo.FormattingEnabled = True
        Me.cb_secondo.Location = New System.Drawing.Point(159, 170)
        Me.cb_secondo.Name = "cb_secondo"
        Me.cb_secondo.Size = New System.Drawing.Size(50, 21)
        Me.cb_secondo.TabIndex = 98
        Me.cb_secondo.Visible = False
        '
        'cb_minuto
        '
        Me.cb_minuto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_minuto.FormattingEnabled = True
        Me.cb_minuto.Location = New System.Drawing.Point(107, 170)
        Me.cb_minuto.Name = "cb_minuto"
        Me.cb_minuto.Size = New System.Drawing.Size(50, 21)
        Me.cb_minuto.TabIndex = 99
        Me.cb_minuto.Visible = False
        '
        'cb_ora
        '
        Me.cb_ora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_ora.FormattingEnabled = True
        Me.cb_ora.Location = New System.Drawing.Point(55, 170)
        Me.cb_ora.Name = "cb_ora"
        Me.cb_ora.Size = New System.Drawing.Size(50, 21)
        Me.cb_ora.TabIndex = 100
        Me.cb_ora.Visible = False
        '
        'B_data
        '
        Me.B_data.Location = New System.Drawing.Point(310, 40)
        Me.B_data.Name = "B_data"
        Me.B_data.Size = New System.Drawing.Size(26, 21)
        Me.B_data.TabIndex = 102
        Me.B_data.Text = "X"
        Me.B_data.UseVisualStyleBackColor = True
        '
        'B_ora
        '
        Me.B_ora.Location = New System.Drawing.Point(215, 170)
        Me.B_ora.Name = "B_ora"
        Me.B_ora.Size = New System.Drawing.Size(26, 21)
        Me.B_ora.TabIndex = 103
        Me.B_ora.Text = "X"
        Me.B_ora.UseVisualStyleBackColor = True
        Me.B_ora.Visible = False
        '
        'Form_date
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 179)
        Me.Controls.Add(Me.B_ora)
        Me.Controls.Add(Me.B_data)
        Me.Controls.Add(Me.cb_ora)
        Me.Controls.Add(Me.cb_minuto)
        Me.Controls.Add(Me.cb_secondo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cb_mesi)
        Me.Controls.Add(Me.cb_giorno)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbAnno)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.exUnix)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_date"
        Me.Text = "Form_date"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents exUnix As System.Windows.Forms.TextBox
    Friend WithEvents B_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_A As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbAnno As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cb_giorno As System.Windows.Forms.ComboBox
    Friend WithEvents cb_mesi As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbLabel As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cb_secondo As System.Windows.Forms.ComboBox
    Friend WithEvents cb_minuto As System.Windows.Forms.ComboBox
    Friend WithEvents cb_ora As System.Windows.Forms.ComboBox
    Friend WithEvents B_data As System.Windows.Forms.Button
    Friend WithEvents B_ora As System.Windows.Forms.Button
End Class
