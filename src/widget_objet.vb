''' <summary>
''' Represents a plain rectangular element kept as two corners in unscaled units, and handles
''' creating, drawing, hit-testing, moving, resizing and saving it. Nuovo sets the corners when the
''' element is first drawn, and g and g_preview paint it at a given offset and zoom. While the user
''' drags, mouse picks the body or a corner handle, and its code 1 to 5 is passed as tag to g_move
''' to draw the dragged frame and to move to commit the change. salva and salva_srt write the ID and
''' corners as tagged fixed-width fields, which apri parses back.
''' </summary>
Public Class widget_objet
    Public ver As Long
    Public Const t_obj As String = "o0"
    Public ID As String ' ID da passare al elemento per identificarlo univocamente
    Public setSelect As Boolean = False ' True: deve essere disegnato il riquadro di selezione ( lo gestisce il singolo elemento )
    ''' <summary>
    ''' The element's corners in unscaled units. g turns them into screen positions as offset +
    ''' value * zoom, and apri, move and setRectangle overwrite them.
    ''' </summary>
    Public loca_x1, loca_y1, loca_x2, loca_y2 As Long
    ''' <summary>
    ''' Scratch rectangle reused by g and g_move. When tag is not 1 to 5, g_move draws whatever it
    ''' last held.
    ''' </summary>
    Private zoma_text As Rectangle 'Variabile per la gestione dei testi
    Private SelectPen As New Pen(Color.Black, 1)
    Public file_Images As Class_Images
    ''' <summary>
    ''' Screen corners from the last g call made with setSelect on, converted to Long.
    ''' </summary>
    Private fx1, fy1, fx2, fy2 As Long

    ''' <summary>
    ''' Copy constructor that gets a fresh ID and shares file_Images with the source. pp_x and pp_y
    ''' live outside this class and grow by 20 on every clone, so each new copy is offset further
    ''' from its source.
    ''' </summary>
    Public Sub New(clone As widget_objet)
        ID = RandomMD5()
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
        pp_x += 20
        pp_y += 20
        loca_x1 = clone.loca_x1 + pp_x
        loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x
        loca_y2 = clone.loca_y2 + pp_y
        file_Images = clone.file_Images
    End Sub

    Public Sub New()
        ID = MD5HashStr(RandomStr(9))
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
    End Sub

    'Disegna
    Public Function Nuovo(x As Long, y As Long, s_x As Long, s_y As Long) As Boolean
        loca_x1 = x : loca_y1 = y
        loca_x2 = s_x : loca_y2 = s_y
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        ' Example: with corners (10,10) and (12,30) as they stand after ordine, base is 2, so
        ' loca_x2 becomes 17 and base becomes 7. Only 5 is added, so a side reaches at least 5
        ' only when it started at 0 or more.
        Dim base As Long = loca_x2 - loca_x1
        Dim altezza As Long = loca_y2 - loca_y1
        If altezza < 5 Then
            loca_y2 += 5
            altezza = loca_y2 - loca_y1
        End If
        If base < 5 Then
            loca_x2 += 5
            base = loca_x2 - loca_x1
        End If
        Return True
    End Function

    'Stampa la preview
    Public Sub g_preview(ByRef g As Graphics, off_x As Long, off_y As Long, zoom As Decimal)
        ' Clears setSelect only for this call, so the preview draws no dashed frame or handles,
        ' then restores the caller's selection state.
        Dim setsel_tmp As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = setsel_tmp
    End Sub

    Public Sub g(ByRef g As Graphics, off_x As Long, off_y As Long, zoom As Decimal)
        If setSelect = True Then
            ' Example: off_x 100, loca_x1 50 and zoom 2 give fx1 200. The dashed frame sits 4
            ' pixels outside the scaled box, and the 8x8 handles sit just outside each corner; at
            ' zoom 1 they coincide with the corner zones that mouse tests.
            fx1 = off_x + (loca_x1 * zoom)
            fy1 = off_y + (loca_y1 * zoom)
            fx2 = off_x + (loca_x2 * zoom)
            fy2 = off_y + (loca_y2 * zoom)
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_text)

            'Ridimensionatori
            g.FillRectangle(Brushes.White, CSng(fx1 - 8), CSng(fy1 - 8), 8, 8)   'Angolo superiore sinistro
            g.DrawRectangle(Pens.Black, CSng(fx1 - 8), CSng(fy1 - 8), 8, 8)

            g.FillRectangle(Brushes.White, CSng(fx1 - 8), CSng(fy2), 8, 8)   'Angolo inferiore sinistro
            g.DrawRectangle(Pens.Black, CSng(fx1 - 8), CSng(fy2), 8, 8)

            g.FillRectangle(Brushes.White, CSng(fx2), CSng(fy1 - 8), 8, 8)
            g.DrawRectangle(Pens.Black, CSng(fx2), CSng(fy1 - 8), 8, 8)

            g.FillRectangle(Brushes.White, CSng(fx2), CSng(fy2), 8, 8)
            g.DrawRectangle(Pens.Black, CSng(fx2), CSng(fy2), 8, 8)
        End If
        ' The plain black outline is drawn whether or not the element is selected.
        zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)
        g.DrawRectangle(Pens.Black, zoma_text)
    End Sub

    'Stampa in movimento
    Public Sub g_move(ByRef g As Graphics, dif_x As Long, dif_y As Long, off_x As Long, off_y As Long, zoom As Decimal, tag As Long)
        ' Tags follow the codes from mouse: 1 shifts the whole frame, while 2 to 5 shift only the
        ' grabbed corner's pair, for example tag 3 moves y1 and x2. Unlike move, dif is subtracted
        ' here and not scaled by zoom.
        If tag = 1 Then 'Sposto
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y,
                                   off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)
        ElseIf tag = 2 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)
        ElseIf tag = 3 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom - dif_y, off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom)
        ElseIf tag = 4 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom - dif_y)
        ElseIf tag = 5 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)
        End If

        g.DrawRectangle(SelectPen, zoma_text)
    End Sub

    Public Sub g_nuovo(ByRef g As Graphics, x1 As Long, y1 As Long, x2 As Long, y2 As Long, zoom As Decimal, tag As String)
        ' Draws a gray outline straight from the given screen coordinates; zoom and tag are not
        ' used.
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub

    'return 0:fuori | 1:occupato | 2:x1_y1 | 3:x2_y1 | 4:x1_y2 | 5:x2_y2
    Public Function mouse(x As Long, y As Long, zoom As Decimal) As Long
        ' Compares x and y directly with the unscaled corners, without using zoom. Returns 0
        ' outside the box widened by 8 on every side, 2 to 5 inside an 8-unit square just outside
        ' a corner, and 1 elsewhere, including the edge strips. Example: with corners
        ' (100,100)-(200,150), point (95,95) gives 2 and (150,95) gives 1. Bounds are strict, so
        ' an x exactly on loca_x1 is never a corner hit.
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then
            If loca_x1 - 8 < x And x < loca_x1 Then
                If loca_y1 - 8 < y And y < loca_y1 Then Return 2
                If loca_y2 < y And y < loca_y2 + 8 Then Return 4
            End If
            If loca_x2 < x And x < loca_x2 + 8 Then
                If loca_y1 - 8 < y And y < loca_y1 Then Return 3
                If loca_y2 < y And y < loca_y2 + 8 Then Return 5
            End If
            Return 1
        Else
            Return 0
        End If
    End Function

    Public Function mouse(x1 As Long, y1 As Long, x2 As Long, y2 As Long) As Long
        Return 0
    End Function

    'Spostamento relativo
    Public Sub move(dif_x As Long, dif_y As Long, zoom As Decimal, tag As String)
        ' tag is a String compared with numbers, so it must hold a numeric string. dif is
        ' multiplied by zoom before it is added, and the result is stored as Long. ordine runs
        ' afterwards whatever the tag.
        If tag = 1 Then  'Sposta l'oggetto
            loca_x1 += dif_x * zoom
            loca_y1 += dif_y * zoom
            loca_x2 += dif_x * zoom
            loca_y2 += dif_y * zoom
        ElseIf tag = 2 Then 'Sposta il punto x1_y1
            loca_x1 += dif_x * zoom
            loca_y1 += dif_y * zoom
        ElseIf tag = 3 Then 'Sposta il punto x2_y1
            loca_y1 += dif_y * zoom
            loca_x2 += dif_x * zoom
        ElseIf tag = 4 Then 'Sposta il punto x1_y2
            loca_x1 += dif_x * zoom
            loca_y2 += dif_y * zoom
        ElseIf tag = 5 Then 'Sposta il punto x2_y2
            loca_x2 += dif_x * zoom
            loca_y2 += dif_y * zoom
        End If
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
    End Sub

    'Restituisce il testo che deve tradurre
    Public Function tts_text(ByRef flag As Long) As String
        Return "testo non disponibile"
    End Function

    'Inizia la selezione
    Public Function tts_select(ByRef g As Graphics, x1 As Long, y1 As Long, x2 As Long, y2 As Long, ByRef o As Long, ByRef l As Long, flag As Long) As Boolean
        Return False
    End Function

    Public Sub tts_wort(p As Long, l As Long, flag As Long, ByRef g As Graphics, off_x As Long, off_y As Long, zoom As Decimal)
    End Sub

    'Fine della selezione creazione del file audio
    Public Sub tts_end()
    End Sub

    'Aggiunge un oggetto al pdf
    Public Sub PDFout(ByRef pdf As ClassPDF, p As foglio)
        pdf.AddText(50, 50, "obg", TYPE1.Arial, 12)
    End Sub

    Public Sub DoubleClick(x As Long, y As Long)
    End Sub

    Public Sub apri(ByRef d As String, ByRef l As Long)
        Dim continua As Boolean
        Do
            continua = False
            ' apri expects the layout written by salva and loops until d is empty, or until a field
            ' starts with none of these five keys.
            If Left(d, 3) = ChrW(22) & "ID" Then
                ' 36 is 3 key characters plus 32 ID characters plus 1 ChrW(20) separator; each
                ' coordinate field is 3 + 4 + 1 = 8. A field is taken only when its key stands at
                ' the very start of d.
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                continua = True
            End If
            If Left(d, 3) = ChrW(22) & "x1" Then
                ' CLng raises an exception if the four characters do not form a number.
                loca_x1 = CLng(Mid(d, 4, 4))
                Ri(d, 8)
                continua = True
            End If
            If Left(d, 3) = ChrW(22) & "y1" Then
                loca_y1 = CLng(Mid(d, 4, 4))
                Ri(d, 8)
                continua = True
            End If
            If Left(d, 3) = ChrW(22) & "x2" Then
                loca_x2 = CLng(Mid(d, 4, 4))
                Ri(d, 8)
                continua = True
            End If
            If Left(d, 3) = ChrW(22) & "y2" Then
                loca_y2 = CLng(Mid(d, 4, 4))
                Ri(d, 8)
                continua = True
            End If
        Loop While 0 <> Len(d) And continua
    End Sub

    Private tmp_file, buff As String
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        tmp_file = ""
        ' ID is written unpadded while apri reads exactly 32 characters, so the layout holds only
        ' when ID is 32 characters long.
        tmp_file &= ChrW(22) & "ID" & ID & ChrW(20)
        ' Format "0000;-000" gives exactly four characters for values from -999 to 9999, which is
        ' the fixed width apri reads back.
        tmp_file &= ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        tmp_file &= buff
        ' l receives the length of the built string; a is not used.
        d = tmp_file
        l = Len(tmp_file)
    End Sub

    Public Function salva_srt() As String
        tmp_file = ""
        ' Builds the same text as salva but returns it instead of filling ByRef outputs.
        tmp_file &= ChrW(22) & "ID" & ID & ChrW(20)
        tmp_file &= ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        tmp_file &= buff
        Return tmp_file
    End Function


    'ver 2
    Public Sub setRectangle(tmp_rectangle As Rectangle)
        ' Example: Rectangle(10, 20, 30, 40) gives corners (10,20) and (40,60).
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub

    Public Function getRectangle() As Rectangle
        Dim x1, width, y1, height As Long
        x1 = loca_x1
        y1 = loca_y1
        ' Width or height comes out negative if x2 or y2 is below x1 or y1, and CInt raises
        ' OverflowException for values outside the Integer range.
        width = loca_x2 - loca_x1
        height = loca_y2 - loca_y1
        getRectangle = New Rectangle(CInt(x1), CInt(y1), CInt(width), CInt(height))
    End Function


End Class
