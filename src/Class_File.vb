''' <summary>
''' Remembers the current document's path and asks the user for one to open or save.
''' </summary>
Public Class Class_File
    ''' <summary>
    ''' Set by the caller after construction; getFile, apri, salva and salvaConNome do not read it.
    ''' </summary>
    Public conf As class_conf
    Private path As String = ""

    Public Function getFile() As String
        ' An empty path marks a document never opened or saved.
        If path = "" Then Return "Nuovo documento"
        Return System.IO.Path.GetFileName(path)
    End Function

    Public Function apri() As String
        Dim OFD As New OpenFileDialog
        OFD.Filter = tipo_file_filter
        ' A cancelled dialog gives "-1", which callers read as no choice, and path keeps its old
        ' value.
        If OFD.ShowDialog() <> DialogResult.OK Then Return "-1"
        path = OFD.FileName
        Return path
    End Function

    Public Function salva() As String
        If path = "" Then Return salvaConNome()
        Return path
    End Function

    Public Function salvaConNome() As String
        Dim SFD As New SaveFileDialog
        SFD.Filter = tipo_file_filter
        If SFD.ShowDialog() <> DialogResult.OK Then Return "-1"
        Dim ext As String = System.IO.Path.GetExtension(SFD.FileName).ToLower
        ' Any other extension follows the filter instead: "doc.odt" with FilterIndex 2 becomes
        ' "doc.pdf", and with any other index "doc.txt".
        If ext <> ".txt" And ext <> ".pdf" Then ext = If(SFD.FilterIndex = 2, ".pdf", ".txt")
        path = System.IO.Path.ChangeExtension(SFD.FileName, ext)
        Return path
    End Function
End Class
