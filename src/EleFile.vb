Imports System.IO

''' <summary>
''' A file attached to a ClassPDF document as a bare stream.
''' </summary>
Public Class EleFile
    Public obj As Long
    Public tip As Tipo_File
    Public path As String
    Public copy As String

    Public Sub New(ByVal p As String, ByVal destinazione As String, ByVal t As Tipo_File)
        path = p
        copy = destinazione
        tip = t
    End Sub

    Public Function getFile() As String
        Return System.IO.Path.GetFileName(path)
    End Function

    ''' <summary>
    ''' Writes the object: header, the file's bytes as they are, trailer. Returns the bytes written.
    ''' </summary>
    Public Function Write(ByRef w As StreamWriter) As Long
        Dim b As Byte() = File.ReadAllBytes(path)
        Dim s As String = obj & " 0 obj" & vbCrLf & "<< /Length " & b.Length & ">>" & vbCrLf & "stream" & vbCrLf
        Dim e As String = vbCrLf & "endstream" & vbCrLf & "endobj" & vbCrLf & vbCrLf
        w.Write(s)
        w.Flush()
        w.BaseStream.Write(b, 0, b.Length)
        w.Write(e)
        w.Flush()
        Return Len(s) + b.Length + Len(e)
    End Function
End Class
