Imports System.Net

''' <summary>
''' Asks the program's site for the newest version and tells the user when it is newer than this one.
''' The site answers GET url/version.php with one line "SoftVer_dec svn SubVer", e.g. "1.6 3 0".
''' </summary>
Public Class Class_versioning
    Private conf As class_conf

    Public Sub New(ByVal c As class_conf)
        conf = c
    End Sub

    ''' <summary>
    ''' Asks on a background thread, so the start is not held up.
    ''' </summary>
    Public Sub run()
        Dim t As New Threading.Thread(AddressOf avvisa)
        t.IsBackground = True
        t.Start()
    End Sub

    Sub avvisa()
        Dim v As String = nuova_versione()
        If v <> "" Then MsgBox("È disponibile una nuova versione di " & SoftName & ": " & v & vbCrLf & url, MsgBoxStyle.Information, SoftName)
    End Sub

    ''' <summary>
    ''' The site's version when it is newer than this one; "" when it is not, or the site can't be reached.
    ''' </summary>
    Function nuova_versione() As String
        Try
            Dim v() As String = New WebClient().DownloadString(url & "/version.php").Trim.Split(" "c)
            Dim dec As Decimal = Decimal.Parse(v(0), Globalization.CultureInfo.InvariantCulture)
            If dec > SoftVer_dec OrElse (dec = SoftVer_dec AndAlso (CLng(v(1)) > svn OrElse (CLng(v(1)) = svn AndAlso CLng(v(2)) > SubVer))) Then
                Return v(0) & " (svn " & v(1) & "." & v(2) & ")"
            End If
        Catch
        End Try
        Return ""
    End Function
End Class
