' Represents an exponent as an ordered list of child elements, and passes editing, measuring,
' drawing, speech text, saving and loading on to those children. RightA, Selected, Back and the
' fallback branch of addData all act on the last child, so they need at least one child in the
' list. Drawing and PDF output first add up the child widths through Area. They then draw every
' child at half the incoming text size, raised by half a glyph height, and finally advance x by
' the summed width. salva and apri share one record format: Chr(5), a type character, a four-digit
' length, then the data.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Public Class Potenza_r
    Dim new_d_txt As d_gui
    Public tipo As Char = "P"
    Private fnt As Font
    ''' <summary>
    ''' Child elements; their index order is both the drawing order and the saving order.
    ''' </summary>
    Dim m1 As New ArrayList
    Private textArea As SizeF
    Dim i As Long
    Sub New()

    End Sub
    Sub New(ByVal v1)
        m1.Add(v1)
    End Sub

    Sub esponente(ByVal v1)
        m1.Add(v1)
    End Sub


    ''' <summary>
    ''' The last child reports through uscita. When it returns 0, a blank Latino_r is appended and
    ''' this element becomes the selection; otherwise the selection is cleared. cont is set to
    ''' uscita minus one, so a 0 becomes -1.
    ''' </summary>
    Sub RightA(ByRef cont As Long, ByRef selt As Object)
        Dim uscita As Long
        Dim arg2, new_one
        m1.Item(m1.Count - 1).RightA(uscita, arg2)
        If uscita = 0 Then
            new_one = New Latino_r(" ")
            m1.Add(new_one)
            selt = Me
        Else
            selt = Nothing
        End If
        cont = uscita - 1
    End Sub
    Sub Selected(ByRef g As Graphics)
        m1.Item(m1.Count - 1).Selected(g)
    End Sub
    Function Back() As Boolean
        Return m1.Item(m1.Count - 1).Back
    End Function
    ''' <summary>
    ''' The three structural flags append a new element with blank slots. "gre" also appends a blank
    ''' Latino_r after the Greek letter so there is somewhere to keep typing. Any other flag goes to
    ''' the last child.
    ''' </summary>
    Sub addData(ByVal v As Object, ByVal flag As String)
        If flag = "Frazione_r" Then
            m1.Add(New Frazione_r(New Latino_r(" "), New Latino_r(" ")))
        ElseIf flag = "Potenza_r" Then
            m1.Add(New Potenza_r(New Latino_r(" ")))
        ElseIf flag = "Radice_r" Then
            m1.Add(New Radice_r(New Latino_r(" ")))
        ElseIf flag = "gre" Then
            m1.Add(New Greco_r(v))
            m1.Add(New Latino_r(" "))
        Else
            m1.Item(m1.Count - 1).addData(v, flag)
        End If
    End Sub
    Sub setData(ByVal v1)
        m1.Add(v1)
    End Sub
    Dim tmp_x As Long
    Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, ByRef x As Long, ByRef y As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        ' The incoming p and l are discarded.
        p = 0 : l = 0
        Dim Y1 As Long
        Dim w As Long, h As Long
        Dim amax As Long, bmax As Long
        Dim b1 As Long, b2 As Long

        new_d_txt = New d_gui(d_txt)
        new_d_txt.s /= 2
        ' Children are drawn from the copy tmp_x, and the caller's x is advanced only once, by
        ' amax.
        tmp_x = x
        fnt = New Font("Times New Roman", new_d_txt.s * zoom)
        w = g.MeasureString("B", fnt).Width
        h = g.MeasureString("B", fnt).Height

        For i = 0 To m1.Count - 1
            m1.Item(i).Area(g, b1, b2, zoom, new_d_txt)
            amax += b1
            bmax = Math.Max(b2, bmax)
        Next
        Y1 = y - h / 2

        ' A flag of -1 marks the selection with a rectangle as wide as all the children together
        ' and one half-size glyph tall.
        If flag = -1 Then g.FillRectangle(New SolidBrush(Color_Select), x, Y1, amax, h)
        For i = 0 To m1.Count - 1
            m1.Item(i).tts_wort(0, 0, 0, g, tmp_x, Y1, zoom, new_d_txt)
        Next
        x += amax

    End Sub
    Sub Area(ByVal g As Graphics, ByRef bx As Long, ByRef by As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        Dim xmax As Long, ymax As Long
        by = 0 : bx = 0
        fnt = New Font("Times New Roman", d_txt.s * zoom)
        Dim w As Long = g.MeasureString("B", fnt).Width
        Dim h As Long = g.MeasureString("B", fnt).Height
        Dim b1 As Long, b2 As Long
        For i = 0 To m1.Count - 1
            m1.Item(i).Area(g, b1, b2, zoom, d_txt)
            xmax += b1
            ymax = Math.Max(b2, ymax)

        Next
        ' The children are measured at the size passed in, and the total is then halved. For
        ' example, child widths of 20 and 10 give xmax 30 and bx 15.
        bx = xmax * 0.5
        by = ymax + h / 2
    End Sub
    Function tts() As String
        Dim uscita As String
        uscita = "alla "
        For i = 0 To m1.Count - 1
            uscita += m1.Item(i).tts & " "
        Next
        Return uscita
    End Function
    Function salva() As String
        Dim tmp As String
        Dim uscita As String
        uscita = ""
        For i = 0 To m1.Count - 1
            tmp = m1.Item(i).salva
            ' A child of type t with data "ab" adds Chr(5) & t & "0002ab". The finished string is
            ' wrapped in Chr(5) plus the four-digit length of all the child records.
            uscita &= Chr(5) & m1.Item(i).tipo & Format(Len(tmp), "0000") & tmp
        Next
        Return Chr(5) & Format(Len(uscita), "0000") & uscita
    End Function

    Sub apri(ByVal tmp As String)
        Dim buff_tipo As String, buff_len As String, buff_dati As String
        Dim selt1
        ' The block's own header (Chr(5) and its four-digit length) is dropped once.
        Ri(tmp, 5)
        ' Ri drops the six header characters plus the data length. tipo2obj then builds the child,
        ' which parses its own data. Any character that is not Chr(5) is skipped one at a time,
        ' and the loop stops when tmp is empty.
        Do
            If Left(tmp, 1) = Chr(5) Then
                buff_tipo = Mid(tmp, 2, 1)
                buff_len = Mid(tmp, 3, 4)
                buff_dati = Mid(tmp, 7, buff_len)
                Ri(tmp, 6 + buff_len)
                selt1 = tipo2obj(buff_tipo)
                selt1.apri(buff_dati)
                m1.Add(selt1)
            Else
                Ri(tmp, 1)
            End If
        Loop While Len(tmp)
    End Sub

    Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio, ByRef x As Long, ByRef y As Long, ByVal d_txt As d_gui)
        ' The 1x1 bitmap only supplies a Graphics object for measuring. Zoom is fixed at 1 here,
        ' and h is measured at full size before the size is halved for the children.
        Dim g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim amax As Long, bmax As Long
        Dim b1, b2 As Long
        Dim Y1 As Long
        Dim w, h As Long

        tmp_x = x 'this salva la x, valore di partenza del programma.
        fnt = New Font("Times New Roman", d_txt.s)

        w = g.MeasureString("B", fnt).Width
        h = g.MeasureString("B", fnt).Height

        new_d_txt = New d_gui(d_txt)
        new_d_txt.s /= 2

        For i = 0 To m1.Count - 1
            m1.Item(i).Area(g, b1, b2, 1, new_d_txt)
            amax += b1
            bmax = Math.Max(b2, bmax)
        Next
        Y1 = y - h / 2

        For i = 0 To m1.Count - 1
            m1.Item(i).PDFout(pdf, p, tmp_x, Y1, new_d_txt)

        Next
        x += amax
    End Sub
End Class
