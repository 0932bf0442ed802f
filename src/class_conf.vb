''' <summary>
''' The program's settings: key=value lines in conf.txt under path_AD, written at every setConf.
''' </summary>
Public Class class_conf
    Public path_file As class_path
    Private file As String
    Private values As New Dictionary(Of String, String)

    Public Sub New(ByVal p As class_path)
        path_file = p
        file = p.path_AD & "conf.txt"
        If System.IO.File.Exists(file) Then
            For Each riga As String In System.IO.File.ReadAllLines(file)
                Dim i As Integer = riga.IndexOf("=")
                If i > 0 Then values(riga.Substring(0, i)) = riga.Substring(i + 1)
            Next
        End If
    End Sub

    Public Function getConf(ByVal key As String) As String
        Return getConf_default(key, "")
    End Function

    Public Function getConf_default(ByVal key As String, ByVal def As String) As String
        ' A key with no value yet keeps the default, so later readers (Form_Opzioni) see it.
        If Not values.ContainsKey(key) Then values(key) = def
        Return values(key)
    End Function

    Public Sub setConf(ByVal key As String, ByVal value As String)
        values(key) = value
        System.IO.File.WriteAllLines(file, ListConf.ToArray)
    End Sub

    Public Function ListConf() As List(Of String)
        Return values.Select(Function(v) v.Key & "=" & v.Value).ToList
    End Function
End Class
