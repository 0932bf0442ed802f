''' <summary>
''' A standard Type1 font resource. label prefixes the id with F, so l = "3" gives "F3".
''' </summary>
Public Class cFont
    Public obj As Long
    Public font As String
    Public label As String
    Public Nome As String
    Private tmp As String

    Public Sub New(ByVal s As String, ByVal l As String, ByVal n As String)
        font = s
        Nome = n
        label = "F" & l

    End Sub

    Public Sub New(ByVal s As String, ByVal l As String, ByVal n As String, ByVal path As String)
        font = s
        Nome = n
        label = "F" & l

    End Sub

    ''' <summary>
    ''' Returns only the dictionary, with no object number or obj/endobj lines. With no font
    ''' descriptor or widths, it relies on /BaseFont naming one of the PDF standard fonts. Text maps
    ''' through WinAnsiEncoding, except Symbol, which keeps its own (Latin letters as Greek).
    ''' </summary>
    Public Function out() As String

        tmp = ""
        tmp = tmp & "<<" & vbCrLf
        tmp = tmp & "    /Type /Font" & vbCrLf
        tmp = tmp & "    /BaseFont /" & font & vbCrLf
        tmp = tmp & "    /Subtype /Type1" & vbCrLf
        If font <> "Symbol" Then tmp = tmp & "    /Encoding /WinAnsiEncoding" & vbCrLf
        tmp = tmp & ">>"
        Return tmp

    End Function

End Class

''' <summary>
''' Produces exactly the same dictionary as cFont.
''' </summary>
Public Class pFont
    Public obj As Long
    Public font As String
    Public label As String
    Public Nome As String
    Private tmp As String

    Public Sub New(ByVal s As String, ByVal l As String, ByVal n As String)
        font = s
        Nome = n
        label = "F" & l

    End Sub

    Public Function out() As String

        tmp = ""
        tmp = tmp & "<<" & vbCrLf
        tmp = tmp & "    /Type /Font" & vbCrLf
        tmp = tmp & "    /BaseFont /" & font & vbCrLf
        tmp = tmp & "    /Subtype /Type1" & vbCrLf
        tmp = tmp & "    /Encoding /WinAnsiEncoding" & vbCrLf
        tmp = tmp & ">>"
        Return tmp

    End Function

End Class
