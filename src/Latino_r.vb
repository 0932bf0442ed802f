''' <summary>
''' Holds one run of plain text that can be edited, drawn, measured, saved and exported. addData
''' appends and Back removes the last character. tts_wort paints the run on screen at a zoomed Times
''' New Roman size, and PDFout writes it to a ClassPDF page at unzoomed size. Both take the pen
''' position x by reference, centre the text vertically on y, move x past the text and record loc_x
''' and loc_y, which Selected later uses to draw a caret. salva and apri store the text behind a
''' length prefix and read it back.
''' </summary>
Public Class Latino_r
    Public tipo As Char = "L"
    Private fnt As Font
    Private m As String

    Private textArea As SizeF
    Public bx As Int64
    Public by As Int64

    Public loc_x As Int64
    Public loc_y As Int64

    Sub New()

    End Sub

    Sub New(ByVal v As String)
        m = v
    End Sub

    Public Sub addData(ByVal v As Object, ByVal flag As String)
        m = m & v
    End Sub

    ''' <summary>
    ''' Returns True once the last character is gone; otherwise it returns Nothing, which a Boolean
    ''' reads as False.
    ''' </summary>
    Public Function Back() As Boolean
        Dim tmp As String
        tmp = Mid(m, 1, Len(m) - 1)
        m = tmp
        If Len(m) = 0 Then
            Return True
        End If
        Return Nothing

    End Function

    Public Sub tts_wort(ByVal p As Int64, ByVal l As Int64, ByVal flag As Int64, ByRef g As System.Drawing.Graphics, ByRef x As Long, ByRef y As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)

        fnt = New Font("Times New Roman", d_txt.s * zoom, FontStyle.Regular, GraphicsUnit.Pixel)

        textArea = g.MeasureString(m, fnt)
        p = 0
        l = 0

        Dim ranges As New List(Of CharacterRange)
        Dim stringFormat As New StringFormat

        textArea = g.MeasureString(m, fnt)


        Dim rect As New Rectangle
        rect.X = x
        rect.Y = y - textArea.Height / 2
        rect.Height = textArea.Height + 100
        rect.Width = textArea.Width + 100
        Dim v_reg() As Region

        'Compile a list of character ranges to messure
        For k As Int64 = 0 To l - 1

            ranges.Clear()
            ranges.Add(New CharacterRange(k + p, 1))

            stringFormat.SetMeasurableCharacterRanges(ranges.ToArray())

            v_reg = g.MeasureCharacterRanges(m, fnt, rect, stringFormat)

            Dim rectToFill As Rectangle
            rectToFill = Rectangle.Round(v_reg(0).GetBounds(g))

            g.FillRectangle(Brushes.LightBlue, rectToFill)

        Next

        If flag = -1 Then
            ' A flag of -1 marks the run as selected, so its whole measured box is filled with
            ' Color_Select before the text is drawn over it.
            g.FillRectangle(New SolidBrush(Color_Select), x, (y - (textArea.Height / 2)), textArea.Width, textArea.Height)
        End If

        g.DrawString(m, fnt, New SolidBrush(d_txt.c), x, y - textArea.Height / 2)


        ' Moves the pen to the run's right edge so the next element starts there; the Single width
        ' is rounded into the Long.
        x = x + textArea.Width


        loc_x = x
        loc_y = y

    End Sub

    Public Sub RightA(ByRef cont As Int64, ByRef selt As Object)
        cont = 1
    End Sub
    Public Sub Selected(ByRef g As System.Drawing.Graphics)

        ' Reuses fnt from the last tts_wort, Area or PDFout call, so one of those must run first;
        ' the caret spans the text height centred on loc_y.
        textArea = g.MeasureString(m, fnt)

        g.DrawLine(Pens.Black, loc_x, loc_y + textArea.Height / 2, loc_x, loc_y - (textArea.Height / 2))
    End Sub

    ''' <summary>
    ''' The ByRef bx and by parameters shadow the public fields of the same names, so only the
    ''' caller's variables receive the rounded width and height.
    ''' </summary>
    Public Sub Area(ByVal g As System.Drawing.Graphics, ByRef bx As Int64, ByRef by As Int64, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        fnt = New Font("Times New Roman", d_txt.s * zoom, FontStyle.Regular, GraphicsUnit.Pixel)
        bx = g.MeasureString(m, fnt).Width
        by = g.MeasureString(m, fnt).Height
    End Sub

    Public Function tts() As String
        Return m
    End Function

    Public Function salva() As String
        ' The layout is Chr(5), then the length as four digits, then the text: "abc" becomes
        ' Chr(5) & "0003" & "abc".
        salva = Chr(5) & Format(Len(m), "0000") & m
    End Function

    Public Sub apri(ByVal tmp As String)
        Dim tt As String
        ' Input without the Chr(5) marker leaves m unchanged; otherwise characters 2 to 5 give the
        ' length, and the text starts at position 6.
        If Left(tmp, 1) = Chr(5) Then
            tt = Mid(tmp, 2, 4)
            m = Mid(tmp, 6, tt)
        End If
    End Sub

    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio, ByRef x As Int64, ByRef y As Int64, ByVal d_txt As d_gui)

        Dim bitta As New Bitmap(1, 1)
        Dim g As Graphics = Graphics.FromImage(bitta)

        fnt = New Font("Times New Roman", d_txt.s, FontStyle.Regular, GraphicsUnit.Pixel)

        textArea = g.MeasureString(m, fnt)

        textArea = g.MeasureString(m, fnt)

        Dim rect As New Rectangle
        rect.X = x
        rect.Y = y - textArea.Height / 2
        rect.Height = textArea.Height + 100
        rect.Width = textArea.Width + 100

        ' Turns the top-down y into a bottom-up page coordinate. With pag_y 800, y 100 and height
        ' 20, rect.Y goes from 90 to 710, and yt is 700.
        rect.Y = p.pag_y - rect.Y

        Dim yt As Int64

        yt = rect.Y - (textArea.Height / 2)

        'x , y , testo, pdf.?, size,colore, style
        pdf.AddText(rect.X, yt, m, TYPE1.TimesNewRoman, d_txt.s, d_txt.c, FontStyle.Regular)

        x = x + textArea.Width

        loc_x = x
        loc_y = y

    End Sub

End Class
