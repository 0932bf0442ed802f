<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class toolbar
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(toolbar))
        Me.B_max = New System.Windows.Forms.Button
        Me.B_play = New System.Windows.Forms.Button
        Me.B_stop = New System.Windows.Forms.Button
        Me.B_pause = New System.Windows.Forms.Button
        Me.TimerAPI = New System.Windows.Forms.Timer(Me.components)
        Me.T_Nodo = New System.Windows.Forms.Button
        Me.B_Text = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'B_max
        '
        Me.B_max.Image = CType(resources.GetObject("B_max.Image"), System.Drawing.Image)
        Me.B_max.Location = New System.Drawing.Point(181, 1)
        Me.B_max.Name = "B_max"
        Me.B_max.Size = New System.Drawing.Size(36, 36)
        Me.B_max.TabIndex = 17
        Me.B_max.UseVisualStyleBackColor = True
        '
        'B_play
        '
        Me.B_play.Image = CType(resources.GetObject("B_play.Image"), System.Drawing.Image)
        Me.B_play.Location = New System.Drawing.Point(1, 1)
        Me.B_play.Name = "B_play"
        Me.B_play.Size = New System.Drawing.Size(36, 36)
        Me.B_play.TabIndex = 12
        Me.B_play.UseVisualStyleBackColor = True
        '
        'B_stop
        '
        Me.B_stop.Image = CType(resources.GetObject("B_stop.Image"), System.Drawing.Image)
        Me.B_stop.Location = New System.Drawing.Point(37, 1)
        Me.B_stop.Name = "B_stop"
        Me.B_stop.Size = New System.Drawing.Size(36, 36)
        Me.B_stop.TabIndex = 13
        Me.B_stop.UseVisualStyleBackColor = True
        '
        'B_pause
        '
        Me.B_pause.Image = CType(resources.GetObject("B_pause.Image"), System.Drawing.Image)
        Me.B_pause.Location = New System.Drawing.Point(73, 1)
        Me.B_pause.Name = "B_pause"
        Me.B_pause.Size = New System.Drawing.Size(36, 36)
        Me.B_pause.TabIndex = 14
        Me.B_pause.UseVisualStyleBackColor = True
        '
        'TimerAPI
        '
        Me.TimerAPI.Enabled = True
        Me.TimerAPI.Interval = 250
        '
        'T_Nodo
        '
        Me.T_Nodo.Image = CType(resources.GetObject("T_Nodo.Image"), System.Drawing.Image)
        Me.T_Nodo.Location = New System.Drawing.Point(145, 1)
        Me.T_Nodo.Name = "T_Nodo"
        Me.T_Nodo.Size = New System.Drawing.Size(36, 36)
        Me.T_Nodo.TabIndex = 16
        Me.T_Nodo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.T_Nodo.UseVisualStyleBackColor = True
        '
        'B_Text
        '
        Me.B_Text.Image = CType(resources.GetObject("B_Text.Image"), System.Drawing.Image)
        Me.B_Text.Location = New System.Drawing.Point(109, 1)
        Me.B_Text.Name = "B_Text"
        Me.B_Text.Size = New System.Drawing.Size(36, 36)
        Me.B_Text.TabIndex = 15
        Me.B_Text.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.B_Text.UseVisualStyleBackColor = True
        '
        'toolbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(218, 38)
        Me.Controls.Add(Me.B_max)
        Me.Controls.Add(Me.B_play)
        Me.Controls.Add(Me.B_stop)
        Me.Controls.Add(Me.B_pause)
        Me.Controls.Add(Me.T_Nodo)
        Me.Controls.Add(Me.B_Text)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "toolbar"
        Me.Text = "Cotton Candy ToolBar"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents B_max As System.Windows.Forms.Button
    Friend WithEvents B_play As System.Windows.Forms.Button
    Friend WithEvents B_stop As System.Windows.Forms.Button
    Friend WithEvents B_pause As System.Windows.Forms.Button
    Friend WithEvents TimerAPI As System.Windows.Forms.Timer
    Friend WithEvents T_Nodo As System.Windows.Forms.Button
    Friend WithEvents B_Text As System.Windows.Forms.Button
End Class
