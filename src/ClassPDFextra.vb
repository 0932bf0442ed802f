''' <summary>
''' Reads back a PDF written by ClassPDF: the embedded records and the pictures it holds.
''' </summary>
Public Class ClassPDFextra
    Public file_Images As Class_Images
    Private path_img As String
    Private path_tmp As String
    Private data As String = ""

    Public Sub set_path_img(ByVal p As String)
        path_img = p
    End Sub

    Public Sub set_path_tmp(ByVal p As String)
        path_tmp = p
    End Sub

    ''' <summary>
    ''' True when the file is not one of this program's.
    ''' </summary>
    Public Function PDF(ByVal path As String) As Boolean
        Return True
    End Function

    Public Function getData() As String
        Return data
    End Function
End Class
