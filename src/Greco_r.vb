''' <summary>
''' Text drawn in the Symbol font, where Latin letters are shown as Greek glyphs.
''' </summary>
Public Class Greco_r
    Public tipo As Char = "G"
    Private fnt As Font
    ''' <summary>
    ''' Holds the Latin text that is drawn with the Symbol font; the constructor and addData fill
    ''' it, and apri replaces it.
    ''' </summary>
    Private m As String

    ''' <summary>
    ''' Holds the last measured size of m, which the highlight, the caret and the x advance all
    ''' depend on.
    ''' </summary>
    Private textArea As SizeF

    ''' <summary>
    ''' loc_x and loc_y record where the item was last placed, so that Selected can draw its caret
    ''' there later.
    ''' </summary>
    Private loc_x As Int64
    Private loc_y As Int64

    Sub New()

    End Sub

    Sub New(ByVal v As String)
        m = v
    End Sub

    ''' <summary>
    ''' Always returns False, so a Greek item never reports itself as empty.
    ''' </summary>
    Public Function Back() As Boolean

    End Function

    Public Sub addData(ByVal v As Object, ByVal flag As String)
        ' Appends v to the existing text and ignores flag, so "a" followed by "b" gives "ab".
        m = m & v
    End Sub

    ''' <summary>
    ''' Draws m at x, centred vertically on y, and then moves x past it, so that items drawn in turn
    ''' sit side by side. The parameters p and l are reset at once, so their incoming values have no
    ''' effect.
    ''' </summary>
    Public Sub tts_wort(ByVal p As Int64, ByVal l As Int64, ByVal flag As Int64, ByRef g As System.Drawing.Graphics, ByRef x As Long, ByRef y As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)

        p = 0
        l = 0

        ' The pixel size scales with zoom, so a size of 12 at zoom 1.5 gives an 18 px font.
        fnt = New Font("Symbol", d_txt.s * zoom, FontStyle.Regular, GraphicsUnit.Pixel)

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
        For k As Int64 = 0 To p - 1

            ranges.Clear()
            ranges.Add(New CharacterRange(k + p, 1))

            stringFormat.SetMeasurableCharacterRanges(ranges.ToArray())

            v_reg = g.MeasureCharacterRanges(m, fnt, rect, stringFormat)

            Dim rectToFill As Rectangle
            rectToFill = Rectangle.Round(v_reg(0).GetBounds(g))

            g.FillRectangle(Brushes.LightBlue, rectToFill)

        Next

        ' The highlight is painted before DrawString, so the text stays visible on top of it.
        If flag = -1 Then
            g.FillRectangle(New SolidBrush(Color_Select), x, (y - (textArea.Height / 2)), textArea.Width, textArea.Height)
        End If

        ' Subtracting half the height makes y the centre line: with a height of 20 and y of 100,
        ' the top sits at 90.
        g.DrawString(m, fnt, New SolidBrush(d_txt.c), x, y - textArea.Height / 2)


        ' Recorded before x advances, so Selected draws the caret at the left edge, unlike
        ' Latino_r.
        loc_x = x
        loc_y = y

        ' x is ByRef, so the caller receives the start position for the next item.
        x = x + textArea.Width

    End Sub

    Public Sub RightA(ByRef cont As Int64, ByRef selt As Object)
        ' Always reports 1 through cont and leaves selt untouched.
        cont = 1
    End Sub
    Public Sub Selected(ByRef g As System.Drawing.Graphics)

        ' This call needs fnt to have been set first by tts_wort, Area or PDFout.
        textArea = g.MeasureString(m, fnt)
        g.DrawLine(Pens.Black, loc_x, loc_y + textArea.Height / 2, loc_x, loc_y - (textArea.Height / 2))
    End Sub

    Public Sub Area(ByVal g As System.Drawing.Graphics, ByRef bx As Int64, ByRef by As Int64, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        fnt = New Font("Symbol", d_txt.s * zoom, FontStyle.Regular, GraphicsUnit.Pixel)
        ' The width and height are stored in whole-number ByRef outputs, so the measured Single
        ' values are rounded.
        bx = g.MeasureString(m, fnt).Width
        by = g.MeasureString(m, fnt).Height
    End Sub

    ''' <summary>
    ''' Maps the stored Latin letter to the spoken Greek name, ignoring case. Any other text is
    ''' spoken as its lowercase self.
    ''' </summary>
    Public Function tts() As String
        Select Case LCase(m)
            Case "a"
                Return "alpha"
            Case "b"
                Return "beta"
            Case "c"
                Return "chi"
            Case "d"
                Return "delta"
            Case "e"
                Return "epsilon"
            Case "f"
                Return "phi"
            Case "g"
                Return "gamma"
            Case "h"
                Return "eta"
            Case "i"
                Return "iota"
            Case "k"
                Return "kappa"
            Case "l"
                Return "lambda"
            Case "m"
                Return "mi"
            Case "n"
                Return "ni"
            Case "o"
                Return "omicron"
            Case "p"
                Return "pi"
            Case "q"
                Return "theta"
            Case "r"
                Return "rho"
            Case "s"
                Return "sigma"
            Case "t"
                Return "tau"
            Case "u"
                Return "ipsilon"
            Case "w"
                Return "omega"
            Case "x"
                Return "xi"
            Case "y"
                Return "psi"
            Case "z"
                Return "zeta"
            Case Else
                Return LCase(m)
        End Select

    End Function

    Public Function salva() As String
        ' The record is a Chr(5) marker, a four-digit length, then the text, so "ab" becomes
        ' Chr(5) & "0002ab".
        salva = Chr(5) & Format(Len(m), "0000") & m
    End Function

    Public Sub apri(ByVal tmp As String)
        Dim tt As String
        ' Input without the marker leaves m unchanged. Otherwise the four digits give the length
        ' to read, so Chr(5) & "0002abX" yields "ab" and ignores the trailing "X".
        If Left(tmp, 1) = Chr(5) Then
            tt = Mid(tmp, 2, 4)
            m = Mid(tmp, 6, tt)
        End If
    End Sub

    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio, ByRef x As Int64, ByRef y As Int64, ByVal d_txt As d_gui)

        ' A 1×1 bitmap provides a Graphics object only for measuring, since nothing is drawn to
        ' screen here, and the font size is not zoomed.
        Dim bitta As New Bitmap(1, 1)
        Dim g As Graphics = Graphics.FromImage(bitta)

        fnt = New Font("Symbol", d_txt.s, FontStyle.Regular, GraphicsUnit.Pixel)

        textArea = g.MeasureString(m, fnt)

        textArea = g.MeasureString(m, fnt)

        Dim rect As New Rectangle
        rect.X = x
        rect.Y = y - textArea.Height / 2
        rect.Height = textArea.Height + 100
        rect.Width = textArea.Width + 100

        ' Converts y into a position measured from the page bottom, as in Latino_r.PDFout.
        rect.Y = p.pag_y - rect.Y

        ' Subtracting half the height again puts the text at pag_y − y. With pag_y 800, y 100 and
        ' a height of 20, rect.Y is 710 and the text lands at 700.
        pdf.AddText(rect.X, rect.Y - (textArea.Height / 2), m, TYPE1.Symbol, d_txt.s, d_txt.c, FontStyle.Regular)

        x = x + textArea.Width

        ' Here the position is recorded after x advances, so it is the right edge, unlike in
        ' tts_wort.
        loc_x = x
        loc_y = y

    End Sub

End Class
