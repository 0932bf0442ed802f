' Stand-in for the program's web site (Module_info.url), for trials and tests on this machine only.
' It listens on http://127.0.0.1:<port>/ and answers
'   GET  /version.php  with the newest version given at its start, one line "SoftVer_dec svn SubVer";
'   POST /error.php    (form fields os, raw, user, as Form_errore sends them) by recording the report:
'                      appended to errors.txt in the current folder and written on the console.
' Start: mono SiteStandIn.exe <port> <version> [<svn> <subver>]      e.g.  mono SiteStandIn.exe 8765 1.7
Imports System.Collections.Specialized
Imports System.Net
Imports System.Web

Public Module SiteStandIn
    Public Reports As New List(Of NameValueCollection)
    Private listener As HttpListener

    Sub Main(ByVal args As String())
        Start(CInt(args(0)), String.Join(" ", args.Skip(1).Concat({"0", "0", "0"}).Take(3)))
        Console.WriteLine("SiteStandIn on http://127.0.0.1:" & args(0) & " offering version " & args(1) & "; Enter stops it.")
        Console.ReadLine()
        listener.Stop()
    End Sub

    Public Sub Start(ByVal port As Integer, ByVal version As String)
        listener = New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim t As New Threading.Thread(Sub() Serve(version))
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve(ByVal version As String)
        Dim l As HttpListener = listener
        While l.IsListening
            Dim c As HttpListenerContext
            Try
                c = l.GetContext()
            Catch
                Return
            End Try
            Dim answer As String = "not found"
            c.Response.StatusCode = 404
            If c.Request.Url.AbsolutePath = "/version.php" Then
                answer = version
                c.Response.StatusCode = 200
            ElseIf c.Request.Url.AbsolutePath = "/error.php" AndAlso c.Request.HttpMethod = "POST" Then
                Dim body As String = New IO.StreamReader(c.Request.InputStream).ReadToEnd
                Dim f As NameValueCollection = HttpUtility.ParseQueryString(body)
                SyncLock Reports
                    Reports.Add(f)
                    Dim text As String = "--- " & Now.ToString("s") & vbLf & "os: " & f("os") & vbLf & "user: " & f("user") & vbLf & f("raw") & vbLf
                    IO.File.AppendAllText("errors.txt", text)
                    Console.Write(text)
                End SyncLock
                answer = "ok"
                c.Response.StatusCode = 200
            End If
            Dim b As Byte() = Text.Encoding.UTF8.GetBytes(answer)
            c.Response.OutputStream.Write(b, 0, b.Length)
            c.Response.Close()
        End While
    End Sub
End Module
