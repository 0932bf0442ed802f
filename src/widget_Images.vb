' Represents one picture placed on a page. It keeps the picture's corners in page units, draws it
' scaled and offset onto a Graphics, and hit-tests the mouse against its body and its four corner
' handles. It applies drags and corner resizes that keep the height-to-width ratio, writes and
' reads a tagged text record, and places the picture in a PDF. The code returned by mouse (0 miss,
' 1 body, 2 to 5 corners) is the tag that g_move previews and move applies. Bitmaps come from
' file_Images by handle, so file_Images must be set before Nuovo, apri or the clone constructor
' runs.
Imports System.Drawing.Drawing2D
Public Class widget_Images

    ''' <summary>
    ''' Edit counter: Nuovo and the parameterless constructor reset it to 0, and each applied move
    ''' raises it.
    ''' </summary>
    Public ver As Long = 0

    Public Const t_obj As String = "i0"
    Public ID As String

    Public setSelect As Boolean
    Public loca_x1 As Long
    Public loca_y1 As Long
    Public loca_x2 As Long
    Public loca_y2 As Long

    ''' <summary>
    ''' Scratch screen rectangle, rebuilt on every draw call, so its value between calls means
    ''' nothing.
    ''' </summary>
    Private zoma_text As Rectangle
    Private zoma_text2 As Rectangle

    Private SelectPen As Pen

    Public img As String
    Dim immagine As Image
    Public file_Images As Class_Images

    Public dx As Long
    Public dy As Long
    Public m1 As Long
    ''' <summary>
    ''' Height divided by width of the loaded bitmap, for example 0.75 for a 1200x900 picture. Every
    ''' aspect-locked resize depends on it, so it is recomputed whenever immagine is loaded.
    ''' </summary>
    Dim rxy As Decimal

    ''' <summary>
    ''' Screen corners of the image, computed by g only while the widget is selected, to place the
    ''' handles.
    ''' </summary>
    Private fx1 As Long
    Private fy1 As Long

    Private fx2 As Long
    Private fy2 As Long

    Private flagCtrl As Boolean

    Dim tmp_char As Char
    ''' <summary>
    ''' Raw tagged fields that apri does not recognise, kept verbatim so salva can write them back
    ''' unchanged.
    ''' </summary>
    Dim buff As String
    Dim tmp_file As String


    ' $Nuovo | widget_Images
    ' $section | widgets
    ' $description | Crea un nuovo widget immage nella posizione di inserimento.
    ' $param | img_h : handle del file immagine
    ' $return | True o False
    Public Function Nuovo(ByVal img_h As String) As Boolean
        ver = 0
        ' Places the image by handle at the insertion point, sized from the bitmap's own pixels.
        immagine = file_Images.get_img(img_h)
        img = img_h
        Dim hh As Long = immagine.Height
        Dim ww As Long = immagine.Width
        ' The ratio is taken from the full-size bitmap before any halving, so the later fit keeps
        ' the true proportions.
        rxy = hh / ww
        ' Each call advances pp_x and pp_y by 40, so images inserted one after another land
        ' staggered rather than stacked.
        pp_x += 40
        pp_y += 40
        loca_x1 = pp_x
        loca_y1 = pp_y

        ' Halves both sides while both exceed 500. For example, 1200x900 becomes 600x450 and stops
        ' because 450 is not above 500. Each halving assigns a Double to a Long, so odd sizes
        ' round.
        Do While hh > 500 And ww > 500
            hh = hh / 2
            ww = ww / 2
        Loop

        loca_x2 = loca_x1 + ww
        loca_y2 = loca_y1 + hh
        dx = loca_x2 - loca_x1
        dy = loca_y2 - loca_y1
        ' Shrinks the side that is too long for rxy. For example, a 100x100 box with rxy 0.5 gives
        ' 100/0.5 = 200 > 100, so y2 becomes y1 + 50. The second test still uses the old dy, so it
        ' does not fire.
        If dy / rxy > dx Then loca_y2 = dx * rxy + loca_y1
        If dx * rxy > dy Then loca_x2 = dy / rxy + loca_x1
        Return True
    End Function


    Public Function get_h() As String
        Return img
    End Function

    ''' <summary>
    ''' Copy constructor. It gets a fresh ID and its own dashed pen, but shares the clone's image
    ''' store and handle and reloads the bitmap from it.
    ''' </summary>
    Public Sub New(ByVal clone As widget_Images)

        setSelect = False
        Me.ID = ModuleExterne.RandomMD5
        Me.SelectPen = New Pen(Color.Black, 1.0!)
        Me.SelectPen.DashStyle = DashStyle.Dash

        ' The copy's corners are the clone's corners shifted by the updated pp_x and pp_y.
        pp_x += dx / 2 + 25
        pp_y += dy / 2 + 25
        loca_x1 = clone.loca_x1 + pp_x
        loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x
        loca_y2 = clone.loca_y2 + pp_y
        img = clone.img
        file_Images = clone.file_Images
        immagine = file_Images.get_img(img)

        dx = loca_x2 - loca_x1
        dy = loca_y2 - loca_y1
        rxy = immagine.Height / immagine.Width
    End Sub


    Public Function get_img() As Image
        'oggetto da rimuovere
        Return immagine
    End Function

    Public Sub New()
        ver = 0
        setSelect = False
        ID = ModuleExterne.RandomMD5
        Me.SelectPen = New Pen(Color.Black, 1.0!)
        Me.SelectPen.DashStyle = DashStyle.Dash
    End Sub

    ' $Nuovo | widget_Images
    ' $param | x : 1° punto ascisse
    ' $param | y : 1° punto ordinate
    ' $param | s_x : 2° punto ascisse
    ' $param | s_y : 2° punto ordinate
    ' $return | Restituisce False in caso di errore o True
    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        ' Builds the widget from a dragged rectangle. It then asks file_Images for a new picture
        ' and fits the rectangle to that picture's ratio.
        ver = 0
        loca_x1 = x
        loca_y1 = y
        loca_x2 = s_x
        loca_y2 = s_y
        'ordina punti
        ModuleGUI.ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        dx = loca_x2 - loca_x1
        dy = loca_y2 - loca_y1
        ' Forces at least 5 units on each side, so a click without a drag still gives a usable box
        ' and avoids dividing by a zero size.
        If dy < 5 Then
            loca_y2 = loca_y2 + 5
            dy = loca_y2 - loca_y1
        End If
        If dx < 5 Then
            loca_x2 = loca_x2 + 5
            dx = loca_x2 - loca_x1
        End If
        ' A handle of "-1" means no picture was obtained. The method then returns False with img
        ' left at "-1" and immagine not loaded.
        img = file_Images.nuova_img()
        If img <> "-1" Then
            immagine = file_Images.get_img(img)
            rxy = immagine.Height / immagine.Width
            If dy / rxy > dx Then loca_y2 = dx * rxy + loca_y1
            If dx * rxy > dy Then loca_x2 = dy / rxy + loca_x1
            Return True
        Else
            Return False
        End If
    End Function


    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        ' Draws only the bitmap, with no selection marks, mapping page units to screen as offset
        ' plus coordinate times zoom.
        zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)
        g.DrawImage(immagine, zoma_text)
    End Sub

    Public Sub g(ByRef g As System.Drawing.Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        If setSelect Then
            fx1 = off_x + loca_x1 * zoom
            fy1 = off_y + loca_y1 * zoom
            fx2 = off_x + loca_x2 * zoom
            fy2 = off_y + loca_y2 * zoom
            ' The dashed outline sits 4 pixels outside the image. The four 8x8 handles lie just
            ' outside each corner, matching the 8-unit bands that mouse tests.
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_text)
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)
        End If
        zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)
        g.DrawImage(immagine, zoma_text)
    End Sub

    ' $g_move | widget_Images
    ' $section | widgets
    ' $description | disegna il movimento dell'oggetto durante lo spostamento.
    ' $param | g : superficie di disegno
    ' $param | dif_x : differenza ascissa
    ' $param | dif_y : differenza ordinata
    ' $param | off_x : scostamento ascissa della pagina
    ' $param | off_y : scostamento ordinata della pagina
    ' $param | zoom : fattore di zoom attivo
    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        ' Draws only a dashed outline of where the image would end up; it changes no fields. The
        ' tag values mean the same as mouse's return codes. The dif values are subtracted, so the
        ' outline moves opposite to their sign.
        If tag = 1 Then
            zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)
        ElseIf tag = 2 Then
            ' Top-left corner: the smaller delta is enlarged to match rxy. With rxy 0.5, dif_x 10
            ' and dif_y 20, 20/0.5 = 40 > 10 sets dif_x to 40, and the second test (20 > 20)
            ' fails.
            If dif_y / rxy > dif_x Then dif_x = dif_y / rxy
            If dif_x * rxy > dif_y Then dif_y = dif_x * rxy
            zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)
        ElseIf tag = 3 Then
            zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom - dif_y, off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom)
        ElseIf tag = 4 Then
            zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom - dif_y)
        ElseIf tag = 5 Then
            ' Bottom-right corner: here the larger delta is cut down to match rxy. With rxy 0.5,
            ' dif_x 10 and dif_y 20, dif_y becomes 5.
            If dif_y / rxy > dif_x Then dif_y = dif_x * rxy
            If dif_x * rxy > dif_y Then dif_x = dif_y / rxy
            zoma_text = ModuleGUI.cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)
        End If
        g.DrawRectangle(SelectPen, zoma_text)
    End Sub


    'disegna il creazione dell'oggetto durante il disegno
    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        g.DrawRectangle(Pens.Gray, ModuleGUI.cartRec(x1, y1, x2, y2))
    End Sub

    ' $mouse | widget_Images
    ' $param | x : ascissa mouse
    ' $param | y : ordinata mouse
    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
        ' x and y are compared directly with the loca fields, so they must already be in page
        ' units. The outer test accepts an 8-unit band around the image.
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then
            ' Bounds are strict, so a point exactly on an image edge counts as the body (1), not
            ' as a handle.
            If loca_x1 - 8 < x And x < loca_x1 Then
                If loca_y1 - 8 < y And y < loca_y1 Then
                    Return 2
                ElseIf loca_y2 < y And y < loca_y2 + 8 Then
                    Return 4
                End If
            End If
            If loca_x2 < x And x < loca_x2 + 8 Then
                If loca_y1 - 8 < y And y < loca_y1 Then
                    Return 3
                ElseIf loca_y2 < y And y < loca_y2 + 8 Then
                    Return 5
                End If
            End If
            ' Inside the band but not in a corner square, which includes the side bands: treated
            ' as a move of the whole image.
            Return 1
        End If
        Return 0
    End Function

    Public Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        Return 0
    End Function

    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
        ' The deltas are multiplied by zoom before use, and the results are truncated to Long.
        dif_x = dif_x * zoom
        dif_y = dif_y * zoom
        flagCtrl = False
        ' Tag 1 translates all four corners. Tags 3 and 4 move one x and one y edge freely,
        ' without keeping the ratio.
        If tag = 1 Then
            loca_x1 = loca_x1 + dif_x
            loca_y1 = loca_y1 + dif_y
            loca_x2 = loca_x2 + dif_x
            loca_y2 = loca_y2 + dif_y
            ver += 1
        ElseIf tag = 2 And flagCtrl Then
            loca_x1 = loca_x1 + dif_x
            loca_y1 = loca_y1 + dif_y
            ver += 1
        ElseIf tag = 2 And Not flagCtrl Then
            ' The two tests exclude each other for a positive rxy, and when they are equal nothing
            ' moves. With rxy 0.5, dif_x 10 and dif_y 20, the first test fires: x1 gains 10 and y1
            ' gains 5.
            If dif_y / rxy > dif_x Then loca_x1 = loca_x1 + dif_x : loca_y1 = loca_y1 + dif_x * rxy : ver += 1
            If dif_x * rxy > dif_y Then loca_x1 = loca_x1 + dif_y / rxy : loca_y1 = loca_y1 + dif_y : ver += 1
        ElseIf tag = 3 Then
            loca_y1 = loca_y1 + dif_y
            loca_x2 = loca_x2 + dif_x
            ver += 1
        ElseIf tag = 4 Then
            loca_x1 = loca_x1 + dif_x
            loca_y2 = loca_y2 + dif_y
            ver += 1
        ElseIf tag = 5 And flagCtrl Then
            loca_x2 = loca_x2 + dif_x * zoom
            loca_y2 = loca_y2 + dif_y * zoom
            ver += 1
        ElseIf tag = 5 And Not flagCtrl Then
            ' With rxy 0.5, dif_x 10 and dif_y 20, x2 gains 40 and y2 gains 20, so the larger
            ' delta drives the resize.
            If dif_y / rxy > dif_x Then loca_x2 = loca_x2 + dif_y / rxy : loca_y2 = loca_y2 + dif_y : ver += 1
            If dif_x * rxy > dif_y Then loca_x2 = loca_x2 + dif_x : loca_y2 = loca_y2 + dif_x * rxy : ver += 1
        End If
        ' The same ordering call Nuovo applies to raw points, run after any resize that may have
        ' pushed one corner past the other.
        ModuleGUI.ordine(loca_x1, loca_y1, loca_x2, loca_y2)
    End Sub

    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)
    End Sub

    Public Function tts_text(ByRef flag As Long) As String
        Return "testo non disponibile"
    End Function

    Public Function tts_select(ByRef g As System.Drawing.Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef off As Long, ByRef l As Long, ByVal flag As Long) As Boolean
    End Function

    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As System.Drawing.Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
    End Sub

    Public Sub tts_end()
    End Sub

    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        ' Looks up the file path behind the handle, because the PDF writer takes a file rather
        ' than the loaded bitmap.
        Dim path As String = file_Images.get_path(img)
        Logger.Log("img", img & " " & path, 200)
        zoma_text2 = ModuleGUI.cartRec(loca_x1, loca_y1, loca_x2, loca_y2)

        ' The vertical position is pag_y minus the image's lower edge. For example, pag_y 1000 and
        ' loca_y2 200 give 800.
        Dim pos_y As Long = p.pag_y - loca_y2
        pdf.AddImag(path, pos_y, loca_x1, zoma_text2.Width, zoma_text2.Height)
    End Sub


    Public Sub apri(ByRef d As String, ByRef l As Long)
        ' Caps the number of passes at the starting length, so the loop ends even if no field
        ' shortens d.
        Dim ll As Long = Len(d)

        Do
            Dim flagCorre As Boolean = False

            ' Every field is Chr(22), a two-letter tag, a value and Chr(20). ID and im values are
            ' read as exactly 32 characters, so the 36 removed are 3 + 32 + 1. For coordinates it
            ' is 3 + 4 + 1 = 8.
            If Left(d, 3) = Chr(22) & "ID" Then
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                flagCorre = True
            End If

            If Left(d, 3) = Chr(22) & "x1" Then
                ' Coordinates are read as exactly four characters because salva writes them
                ' with Format "0000;-000", four characters for any value from -999 to 9999.
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 8)
                flagCorre = True
            End If
            If Left(d, 3) = Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                flagCorre = True
            End If
            If Left(d, 3) = Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                flagCorre = True
            End If
            If Left(d, 3) = Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                flagCorre = True
            End If

            ' $size | 32
            If Left(d, 3) = Chr(22) & "im" Then
                img = Mid(d, 4, 32)
                Ri(d, 36)
                flagCorre = True
            End If

            ' An unrecognised field is copied one character at a time up to and including its
            ' Chr(20) terminator. The copy is appended to buff so it survives the next save.
            If Not flagCorre Then
                Do
                    tmp_char = Left(d, 1)
                    Ri(d, 1)
                    buff += tmp_char
                Loop Until tmp_char = Chr(20)
                'oggetto sconosciuto recuperato
                flagCorre = True
            End If

            ll -= 1
        Loop Until Len(d) = 0 Or ll = 0
        ' Geometry fields and rxy are rebuilt from the loaded corners and bitmap, so later drawing
        ' and resizing work on a restored widget.
        immagine = file_Images.get_img(img)
        dx = loca_x2 - loca_x1
        dy = loca_y2 - loca_y1
        rxy = immagine.Height / immagine.Width
    End Sub

    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        ' Records the handle, prefixed "img", in the caller's list, so the image the widget points
        ' to can be saved alongside it.
        a.Add("img" & img)
        tmp_file = ""
        tmp_file &= Chr(22) & "ID" & ID & Chr(20)
        tmp_file &= Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "im" & img & Chr(20)
        ' Appends the unknown fields kept by apri, in their original form. The output length l
        ' counts them too.
        tmp_file &= buff

        d = tmp_file
        l = Len(tmp_file)
    End Sub


    ''' <summary>
    ''' Same record as salva, but without the unknown fields and without adding to any list.
    ''' </summary>
    Public Function salva_srt() As String
        tmp_file = ""
        tmp_file &= Chr(22) & "ID" & ID & Chr(20)
        tmp_file &= Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "im" & img & Chr(20)

        Return tmp_file
    End Function


    ' $setRectangle | widget_Images
    ' $section | widgets
    ' $description | IN DISUSO: Modifica il rettangolo di selezione dell'oggetto.
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''

    ' $getRectangle | widget_Images
    ' $section | widgets
    ' $intended_use | ModuleGUI.cartRec(oggetto.loca_x1,oggetto.loca_y1,oggetto.loca_x2,oggetto.loca_y2).
    ' $description | IN DISUSO: Restituisce un oggetto di classe Rectangle indicante il rettangolo di selezione dell'oggetto.
    ' $return | Oggetto di classe Rectangle.
    Public Function getRectangle() As Rectangle
        ' These locals shadow the dx and dy fields, so building the rectangle leaves the stored
        ' sizes untouched.
        Dim dx As Long = loca_x2 - loca_x1
        Dim dy As Long = loca_y2 - loca_y1
        Dim tmp_rectangle As New Rectangle(loca_x1, loca_y1, dx, dy)
        Return tmp_rectangle
    End Function
End Class
