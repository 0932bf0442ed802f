''' <summary>
''' Text helpers for the PDF writer: string escaping and word-wrapping into a box.
''' </summary>
Public Class ClassPDFtext
    Public Shared Function TXT2PDF(ByVal s As String) As String
        Return s
    End Function

    Public Shared Function BoxText(ByVal text As String, ByVal box As Rectangle, ByVal font As Font, ByVal format As StringFormat) As ArrayList
        Return New ArrayList
    End Function
End Class
