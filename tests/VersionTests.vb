Imports System.Net
Imports System.Net.Sockets

' Before any test builds main (whose start asks Module_info.url for the newest version), url points
' at a closed port on this machine, so no test reaches the real site.
<Assembly: TestFramework("prirerex.Tests.LocalSiteFramework", "prirerex.Tests")>

Public Class LocalSiteFramework
    Inherits Xunit.Sdk.XunitTestFramework
    Public Sub New(ByVal sink As Xunit.Abstractions.IMessageSink)
        MyBase.New(sink)
        url = "http://127.0.0.1:9"
    End Sub
End Class

Public Class VersionTests
    Private Function StandIn(ByVal version As String) As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        SiteStandIn.Start(port, version)
        url = "http://127.0.0.1:" & port
        Return port
    End Function

    <Fact>
    Public Sub VersionCheckTellsOnlyOfNewerOnes()
        Dim v As New Class_versioning(Nothing)
        StandIn("1.7 0 0")
        Assert.Equal("1.7 (svn 0.0)", v.nuova_versione())
        SiteStandIn.Stop()
        StandIn("1.6 3 0")
        Assert.Equal("", v.nuova_versione())
        SiteStandIn.Stop()
        StandIn("1.5 9 9")
        Assert.Equal("", v.nuova_versione())
        SiteStandIn.Stop()
        Assert.Equal("", v.nuova_versione())
        url = "http://127.0.0.1:9"
    End Sub

    <Fact>
    Public Sub ErrorReportReachesTheSite()
        SiteStandIn.Reports.Clear()
        StandIn("1.6 3 0")
        Dim f As New Form_errore("boom" & vbCrLf & "at prova")
        ' The site stops only once the report's thread has read the answer.
        CType(GetType(Form_errore).GetField("thread_e", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Threading.Thread).Join(20000)
        SiteStandIn.Stop()
        url = "http://127.0.0.1:9"
        f.Dispose()
        Dim r = SiteStandIn.Reports.Single
        Assert.Equal(os & " " & SoftVerT, r("os"))
        Assert.EndsWith("boom" & vbCrLf & "at prova", r("raw"))
        Assert.Equal(My.Computer.Name, r("user"))
    End Sub
End Class
