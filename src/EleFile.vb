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

    Public Function Write(ByRef w As StreamWriter) As Long
        Return 0
    End Function
End Class
