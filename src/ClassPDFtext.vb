''' <summary>
''' Text helpers for the PDF writer: string escaping and word-wrapping into a box.
''' </summary>
Public Class ClassPDFtext
    ''' <summary>
    ''' One wrapped row: its text, its offset from the box's left and top edges and its height.
    ''' </summary>
    Public Class riga
        Public text As String
        Public off_x As Long
        Public off_y As Long
        Public height_y As Long
    End Class

    ''' <summary>
    ''' Escapes \ ( ) for a PDF string and writes every non-ASCII character as the octal escape of
    ''' its WinAnsi (code page 1252) byte, so the content stream stays plain ASCII.
    ''' </summary>
    Public Shared Function TXT2PDF(ByVal s As String) As String
        Dim r As New System.Text.StringBuilder
        For Each c As Char In s
            If c = "\"c Or c = "("c Or c = ")"c Then
                r.Append("\" & c)
            ElseIf AscW(c) > 126 Then
                r.Append("\" & Convert.ToString(System.Text.Encoding.GetEncoding(1252).GetBytes(c)(0), 8))
            Else
                r.Append(c)
            End If
        Next
        Return r.ToString
    End Function

    ''' <summary>
    ''' Splits text into rows no wider than the box, breaking at spaces and at line ends, and places
    ''' each row by the format's horizontal and vertical alignment.
    ''' </summary>
    Public Shared Function BoxText(ByVal text As String, ByVal box As Rectangle, ByVal font As Font, ByVal format As StringFormat) As ArrayList
        Dim rows As New ArrayList
        Dim g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim h As Long = Math.Ceiling(font.GetHeight(g))
        Dim y As Long = 0
        For Each para As String In Replace(text & "", vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim row As String = ""
            For Each word As String In para.Split(" "c)
                If row <> "" And g.MeasureString(row & " " & word, font).Width > box.Width Then
                    rows.Add(New riga With {.text = row, .off_y = y, .height_y = h})
                    y += h
                    row = word
                ElseIf row = "" Then
                    row = word
                Else
                    row &= " " & word
                End If
            Next
            rows.Add(New riga With {.text = row, .off_y = y, .height_y = h})
            y += h
        Next
        For Each r As riga In rows
            Dim w As Long = g.MeasureString(r.text, font).Width
            If format IsNot Nothing AndAlso format.Alignment = StringAlignment.Center Then r.off_x = (box.Width - w) / 2
            If format IsNot Nothing AndAlso format.Alignment = StringAlignment.Far Then r.off_x = box.Width - w
            If format IsNot Nothing AndAlso format.LineAlignment = StringAlignment.Center Then r.off_y += (box.Height - y) / 2
            If format IsNot Nothing AndAlso format.LineAlignment = StringAlignment.Far Then r.off_y += box.Height - y
        Next
        g.Dispose()
        Return rows
    End Function
End Class
