''' <summary>
''' The splash shown once before the first formula; it closes itself after a moment or on a click.
''' </summary>
Public Class logo_math
    Inherits logo

    Private Sub logo_math_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Controls(0).Text = SoftName & " Math" & vbCrLf & SoftVer & " " & TipoVer
    End Sub
End Class
