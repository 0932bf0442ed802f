''' <summary>
''' The About box: name, version, kind and site of the program.
''' </summary>
Public Class Form_info
    Inherits System.Windows.Forms.Form
    Private L_info As New System.Windows.Forms.Label
    Private WithEvents B_ok As New System.Windows.Forms.Button

    Public Sub New()
        Me.Text = "Informazioni su " & SoftName
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New Size(320, 200)
        L_info.Location = New Point(12, 12)
        L_info.Size = New Size(280, 100)
        ' Three lines: the name, then "Versione" with the version and its kind, then the site.
        L_info.Text = SoftName & vbCrLf & "Versione " & SoftVer & " " & TipoVer & vbCrLf & url
        B_ok.Text = "OK"
        B_ok.Location = New Point(217, 125)
        ' Enter runs B_ok_Click, so the box closes from the keyboard too.
        Me.AcceptButton = B_ok
        Me.Controls.Add(L_info)
        Me.Controls.Add(B_ok)
    End Sub

    Private Sub B_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_ok.Click
        Me.Close()
    End Sub
End Class
