''' <summary>
''' The start-up splash: the program's name and version; it closes itself after a moment or on a click.
''' </summary>
Public Class logo
    Inherits System.Windows.Forms.Form
    Public txt As String = ""
    Private WithEvents Timer1 As New System.Windows.Forms.Timer
    Private WithEvents L_logo As New System.Windows.Forms.Label

    Public Sub New()
        ' The splash has no title bar, so the timer or a click on the label are its only ways to
        ' close.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.BackColor = Color.White
        Me.Size = New Size(360, 140)
        L_logo.Dock = DockStyle.Fill
        L_logo.TextAlign = ContentAlignment.MiddleCenter
        L_logo.Font = New Font("Arial", 16, FontStyle.Bold)
        Me.Controls.Add(L_logo)
        ' The 1.5-second countdown starts in logo_Load, not here, so it begins when the form is
        ' shown.
        Timer1.Interval = 1500
    End Sub

    ''' <summary>
    ''' logo_math's own Load handler writes to Controls(0), so L_logo must stay the first control
    ''' added.
    ''' </summary>
    Private Sub logo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_logo.Text = SoftName & vbCrLf & SoftVer & " " & TipoVer
        Timer1.Enabled = True
    End Sub

    Private Sub Chiudi(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick, L_logo.Click
        ' Stopping the timer keeps a later tick from closing the form a second time.
        Timer1.Enabled = False
        Me.Close()
    End Sub
End Class
