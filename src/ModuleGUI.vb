''' <summary>
''' modulo contenete funzoni GUI
''' </summary>
Module ModuleGUI
    Private tmp_int As Long

    ''' <summary>
    ''' Usata nella GUI viene ristituito un testo selezinato nel TextBox a tutto schermo
    ''' </summary>
    ''' <param name="x1">punto di partone X</param>
    ''' <param name="y1">punto di partone Y</param>
    ''' <param name="x2">punto fine X</param>
    ''' <param name="y2">punto fine Y</param>
    ''' <param name="getSet">viene settato l'offeset iniziale</param>
    ''' <param name="getLen">viene settato l'offeset finite</param>
    ''' <param name="text">testo esaminato per la selezione</param>
    ''' <param name="f">font usato nella scrittura(e almeno che non venfa capito sara' sempre FONT7</param>
    ''' <param name="s">Formatazione scrittura</param>
    ''' <param name="b">rettangolo contenente il testo</param>
    ''' <param name="g">parte grafica già inizializzata</param>
    ''' <returns>Falso se non c'è selezione</returns>
    Public Function SelectTxt(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef getSet As Long, ByRef getLen As Long, ByVal text As String, ByVal f As System.Drawing.Font, ByVal s As System.Drawing.StringFormat, ByVal b As System.Drawing.Rectangle, ByVal g As System.Drawing.Graphics) As Boolean
        ' Tests every caret position from 0 to Len(text), one more than there are characters,
        ' against a hit zone built from the measured boxes of the nearby characters. Zones can
        ' overlap, and a later position overwrites p1 or p2, so the highest matching position
        ' wins.
        Dim List As New System.Collections.Generic.List(Of System.Drawing.CharacterRange)
        Dim Region() As System.Drawing.Region
        Dim initXY1 As Rectangle
        Dim initXY2 As Rectangle
        Dim x As Long
        Dim l1c1 As Boolean
        Dim l2c2 As Boolean
        Dim p1 As Long
        Dim p2 As Long

        l1c1 = False
        l2c2 = False
        p1 = 0
        p2 = 0
        ' An empty text (a table cell with only a colour or picture) has no character to measure.
        If text = "" Then Return False
        For x = 0 To Len(text)
            List.Clear()
            ' With one character, a start point over it gives position 0 and an end point gives 1,
            ' with 10 px of slack on each side, so any drag across it selects it.
            If Len(text) = 1 Then
                List.Add(New System.Drawing.CharacterRange(0, 1))

                ' The ranges are set on the caller's StringFormat s, which keeps the last ones
                ' after return.
                s.SetMeasurableCharacterRanges(List.ToArray)
                Region = g.MeasureCharacterRanges(text, f, b, s)
                initXY1 = System.Drawing.Rectangle.Round(Region(0).GetBounds(g))
                ' Vertical tests are strict, so a point exactly on a row's top or bottom edge
                ' matches nothing.
                If initXY1.X - 10 <= x1 And x1 <= (initXY1.Width + initXY1.X + 10) And initXY1.Y < y1 And y1 < initXY1.Y + initXY1.Height Then
                    p1 = 0
                    l1c1 = True
                End If
                If initXY1.X - 10 <= x2 And x2 <= (initXY1.Width + initXY1.X + 10) And initXY1.Y < y2 And y2 < initXY1.Y + initXY1.Height Then
                    p2 = 1
                    l2c2 = True
                End If

            ElseIf x = 0 Then
                ' Position 0 reaches from 10 px left of the first character to its middle.
                List.Add(New System.Drawing.CharacterRange(0, 1))
                s.SetMeasurableCharacterRanges(List.ToArray)
                Region = g.MeasureCharacterRanges(text, f, b, s)
                initXY1 = System.Drawing.Rectangle.Round(Region(0).GetBounds(g))

                If initXY1.X - 10 <= x1 And x1 <= (initXY1.Width / 2.0 + initXY1.X) And initXY1.Y < y1 And y1 < initXY1.Y + initXY1.Height Then
                    p1 = 0
                    l1c1 = True
                End If

                If initXY1.X - 10 <= x2 And x2 <= (initXY1.Width / 2.0 + initXY1.X) And initXY1.Y < y2 And y2 < initXY1.Y + initXY1.Height Then
                    p2 = 0
                    l2c2 = True
                End If

            ElseIf x = Len(text) Then
                ' Position Len, after the text, runs from the middle of the last character to 10
                ' px past its right edge.
                List.Add(New System.Drawing.CharacterRange(x - 1, 1))

                s.SetMeasurableCharacterRanges(List.ToArray)
                Region = g.MeasureCharacterRanges(text, f, b, s)
                initXY1 = System.Drawing.Rectangle.Round(Region(0).GetBounds(g))

                If (initXY1.Width / 2.0 + initXY1.X) <= x1 And x1 <= (initXY1.Width + initXY1.X + 10) And (initXY1.Y < y1) And y1 < (initXY1.Y + initXY1.Height) Then
                    p1 = x
                    l1c1 = True
                End If
                If (initXY1.Width / 2.0 + initXY1.X) <= x2 And x2 <= (+initXY1.Width + initXY1.X + 10) And (initXY1.Y < y2) And y2 < (initXY1.Y + initXY1.Height) Then
                    p2 = x
                    l2c2 = True
                End If
            Else
                ' The other positions run from the middle of the previous character to the middle
                ' of character x, so each zone meets the next. For X=40, previous width 10 and width
                ' 8, the zone is 35 to 44.
                List.Add(New System.Drawing.CharacterRange(x - 1, 1))
                List.Add(New System.Drawing.CharacterRange(x, 1))
                s.SetMeasurableCharacterRanges(List.ToArray)
                Region = g.MeasureCharacterRanges(text, f, b, s)
                initXY1 = System.Drawing.Rectangle.Round(Region(1).GetBounds(g))
                initXY2 = System.Drawing.Rectangle.Round(Region(0).GetBounds(g))

                If (initXY1.X - initXY2.Width / 2.0) <= x1 And x1 <= (initXY1.Width / 2.0 + initXY1.X) And (initXY1.Y < y1) And y1 < (initXY1.Y + initXY1.Height) Then
                    p1 = x
                    l1c1 = True
                End If

                If (initXY1.X - initXY2.Width / 2.0) <= x2 And x2 <= (initXY1.Width / 2.0 + initXY1.X) And (initXY1.Y < y2) And y2 < (initXY1.Y + initXY1.Height) Then
                    p2 = x
                    l2c2 = True
                End If

            End If
        Next
        Logger.Log("tts select p ", p1 & " " & p2, 125)
        ' Orders the two positions so drags in either direction give the same result: p1=7, p2=3
        ' gives getSet 3, getLen 4.
        If p1 = p2 Then
            getSet = p1
            getLen = 0
        ElseIf p1 < p2 Then
            getSet = p1
            getLen = p2 - p1
        ElseIf p1 > p2 Then
            getSet = p2
            getLen = p1 - p2
        End If
        Logger.Log("tts select ", " offset " & getSet & " len " & getLen, 125)
        ' A click without a drag, or points outside every zone (both stay 0), give length 0 and
        ' False.
        If getLen = 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Trasforma un color in formato stringa,
    ''' basa sulle trasp aritmetiche non delle scimie
    ''' </summary>
    ''' <param name="c">Colore da cambiare</param>
    ''' <returns>Stringa di conversione</returns>
    Public Function Color2str(ByVal c As System.Drawing.Color) As String
        ' Twelve digits: A, R, G and B, each padded to three. Opaque red gives "255255000000".
        ' str2Color reads exactly this layout.
        Dim ret As String
        ret = Format(c.A, "000")
        ret += Format(c.R, "000")
        ret += Format(c.G, "000")
        ret += Format(c.B, "000")

        Return ret
    End Function

    ''' <summary>
    ''' Trasforma una stringa in un colore formato system.drawing
    ''' </summary>
    ''' <param name="c">Stringa da cambiare</param>
    ''' <returns>Colore da ritornare</returns>
    Public Function str2Color(ByVal c As String) As System.Drawing.Color
        ' Mid is 1-based, and c must have the twelve digits written by Color2str. A part that is
        ' not a number makes CInt throw, and one above 255 makes FromArgb throw.
        Return Color.FromArgb(CInt(Mid(c, 1, 3)), CInt(Mid(c, 4, 3)), CInt(Mid(c, 7, 3)), CInt(Mid(c, 10, 3)))
    End Function

    ''' <summary>
    ''' dato in input un rettangolo con 2 punti di vertici, lo ritorna in ordine crescete ( prim'ultimo secondo' )
    ''' </summary>
    ''' <param name="x1">punto partenza 1 asse x</param>
    ''' <param name="y1">punto partenza 1 asse y</param>
    ''' <param name="x2">punto partenza 2 asse x</param>
    ''' <param name="y2">punto partenza 2 asse y</param>
    Public Sub ordine(ByRef x1 As Long, ByRef y1 As Long, ByRef x2 As Long, ByRef y2 As Long)

        ' Each axis is swapped on its own so that (x1, y1) ends top-left: (50, 10, 20, 40) becomes
        ' (20, 10, 50, 40).
        If x1 > x2 Then
            tmp_int = x1
            x1 = x2
            x2 = tmp_int
        End If

        If y1 > y2 Then
            tmp_int = y1
            y1 = y2
            y2 = tmp_int
        End If

    End Sub

    ''' <summary>
    ''' Funzione di conversione semplice dai parametri da disegno a una struttura RECT, maggiori info in GDI+
    ''' </summary>
    ''' <param name="x1">punto partenza 1 asse x</param>
    ''' <param name="y1">punto partenza 1 asse y</param>
    ''' <param name="x2">punto partenza 2 asse x</param>
    ''' <param name="y2">punto partenza 2 asse y</param>
    Public Function cartRec(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As System.Drawing.Rectangle
        ' Equal coordinates give size 1, not 0, so a click still yields a non-empty rectangle:
        ' (30, 5, 10, 5) gives X 10, width 20, Y 5, height 1.
        Dim ris As System.Drawing.Rectangle

        If x1 = x2 Then
            ris.X = x1
            ris.Width = 1
        ElseIf x1 > x2 Then
            ris.X = x2
            ris.Width = x1 - x2
        ElseIf x1 < x2 Then
            ris.X = x1
            ris.Width = x2 - x1
        End If

        If y1 = y2 Then
            ris.Y = y1
            ris.Height = 1
        ElseIf y1 > y2 Then
            ris.Y = y2
            ris.Height = y1 - y2
        ElseIf y1 < y2 Then
            ris.Y = y1
            ris.Height = y2 - y1
        End If

        Return ris
    End Function

    ''' <summary>
    ''' Creaa un'Anteprima di una pagina del PDF
    ''' </summary>
    ''' <param name="p">Pagina</param>
    ''' <param name="box">Picturebox dove ritornarla</param>
    ''' <param name="pag">classe pagina pronta per l'utilizzo, da usare "p" per convertirlo al formato dovuto</param>
    ''' <returns>Bitmap</returns>
    Public Function Anteprima(ByVal p As Long, ByVal box As PictureBox, ByVal pag As file_pagina) As Bitmap
        Dim bit As Bitmap ' bitmap dove salvare immagine da ritornare
        Dim x As Integer ' Punto x di partenza
        Dim y As Integer ' punto y di partenza
        Dim ratio As Decimal
        Dim tmp As Integer
        Dim w As Integer
        Dim h As Integer
        ' The caller owns the returned Bitmap. The page is fitted inside a 10 px margin on every
        ' side.
        bit = New Bitmap(box.Width, box.Height)

        w = box.Width - 20
        h = box.Height - 20
        tmp = w
        Dim tmp_h As Integer = h

        x = 10
        y = 10

        ' Any exception stops drawing, and the bitmap is returned as far as it got, possibly only
        ' white.
        Try
            ' Height over width of the page. Fitting keeps this ratio.
            ratio = pag.ArrPagina(p).obj_foglio.pag_y / pag.ArrPagina(p).obj_foglio.pag_x
            Using g As Graphics = Graphics.FromImage(bit)
                g.Clear(Color.White)

                ' If the width is the limit, the height shrinks to w*ratio and is centred
                ' vertically.
                If (h / ratio) > w Then
                    h = Convert.ToInt32(w * ratio)
                    y += (tmp_h - h) / 2
                End If

                ' If the height is the limit, the width shrinks and is centred. With a 200×300
                ' area and ratio 2, w*ratio = 400 > 300, so w becomes 150 and x moves to 35.
                If (w * ratio) > h Then
                    w = Convert.ToInt32(h / ratio)
                    x += (tmp - w) / 2
                End If

                ' From here ratio is the scale from page units to preview pixels. It is passed
                ' with the offset x, y to each object's g.
                ratio = w / pag.ArrPagina(p).obj_foglio.pag_x

                g.DrawRectangle(Pens.Black, x, y, w, h)

                For tmp2 As Long = 0 To pag.ArrPagina(p).obj.Count - 1
                    pag.ArrPagina(p).obj.Item(tmp2).g(g, x, y, ratio)
                Next
            End Using
        Catch ex As Exception

        End Try

        Return bit
    End Function
End Module
