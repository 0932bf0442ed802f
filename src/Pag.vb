''' <summary>
''' One page of a ClassPDF document: its numbers in the file, its size and the widgets drawn on it.
''' </summary>
Public Class Pag
    Public num_pag As Long
    Public obj As Long
    Public obj_data As Long
    Public MediaBox As String = ""
    Public pag_x As Long
    Public pag_y As Long
    Public widget As New ArrayList

    ''' <summary>
    ''' The page's content stream: each widget's PDF code in the order they were added.
    ''' </summary>
    Public Function writer() As String
        Dim s As String = ""
        For Each w As Object In widget
            s &= w.writer(Me)
        Next
        Return s
    End Function
End Class
