Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Public Class widget_text
    Public Const t_obj As String = "t0"
    Public ver As Long

    Public conf As class_conf
    Public tts As SintesiVocale

    Public ID As String = RandomMD5()

    'variabili per modificare la visualizzazione
    Public setSelect As Boolean = False
    'tipo di font + font

    Public font_c As class_fonts

    'localizzazione

    Public loca_x1 As Long 'non viene mai modificato dallo zoom, tiene solo della posizione (spostamento dipende dallo zoom)
    Public loca_y1 As Long 'non viene mai modificato dallo zoom, tiene solo della posizione (spostamento dipende dallo zoom)
    Public loca_x2 As Long
    Public loca_y2 As Long

    Private zoma_text As Rectangle
    Private zoma_text2 As Rectangle
    Private SelectPen As New Pen(Color.Black, 1) With {.DashStyle = DashStyle.Dash}

    'variabili di estetica
    Public text As String
    Public text_hash As String
    Public text_f As Font
    Public text_c As Color
    Public text_s As FontStyle
    Public text_a As StringFormat


    Public Function get_text() As String
        Return text
    End Function

    'funzione dei metodi

    'funzione di crezione widget (clone)
    Public Sub New(ByVal clone As widget_text)
        'main
        pp_x += 20 : pp_y += 20
        loca_x1 = clone.loca_x1 + pp_x : loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x : loca_y2 = clone.loca_y2 + pp_y

        'loca
        conf = clone.conf
        tts = clone.tts

        'variabili di estetica
        text_hash = clone.text_hash
        text = clone.text
        font_c = clone.font_c

    End Sub
    Public Sub New()

    End Sub


    'funzione di creazione widget
    Public Function Nuovo(ByVal s As String) As Boolean
        'main
        'variabili per il posizionamento
        pp_x += 50 : pp_y += 50
        If pp_x >= 450 Then
            pp_y_off += 170
            pp_x = 50
            pp_y = pp_y_off
        End If

        loca_x1 = pp_x : loca_y1 = pp_y
        ' New boxes are 100 x 100.
        loca_x2 = 100 + pp_x : loca_y2 = 100 + pp_y
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        text = s

        Return True
    End Function

    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        Dim tmp_B_col As New B_Col()
        Dim esito As Boolean

        loca_x1 = x : loca_y1 = y
        loca_x2 = s_x : loca_y2 = s_y
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)

        tmp_B_col.font_Images = font_c
        tmp_B_col.tts = tts
        tmp_B_col.conf = conf
        tmp_B_col.ShowDialog()
        ' Returns getText's result as it is.
        esito = tmp_B_col.getText(text, text_hash)
        tmp_B_col.Dispose()

        Return esito
    End Function


    'funzione di aggiornamento del widget
    'definito da to_images_array
    'cordinate: assolute
    'Rettangolo
    'effetto: disegna il widget
    Public Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        If setSelect Then
            fx1 = (off_x + loca_x1 * zoom)
            fy1 = (off_y + loca_y1 * zoom)
            fx2 = (off_x + loca_x2 * zoom)
            fy2 = (off_y + loca_y2 * zoom)
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_text)

            ' Each handle is an 8x8 square just outside a corner, in the area where mouse reports
            ' codes 2 to 5.
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)
        End If
        zoma_text = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom))

        ' Font size is scaled by zoom and given in pixels, so the text grows with the box. For
        ' example, a 12-pixel font at zoom 1.5 draws at 18 pixels.
        tmp_font = New Font(font_c.getFont(text_hash).Name, font_c.getFont(text_hash).Size * zoom, font_c.getFont(text_hash).Style, GraphicsUnit.Pixel)
        g.DrawString(text, tmp_font, New SolidBrush(font_c.getColor(text_hash)), zoma_text, font_c.getAllineamentoD(text_hash))
    End Sub

    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        'mostra il widget in uno stato temporaneo (grafico)
        'cordinate: assolute
        'Rettangilo
        'effetto: disegna il widget

        If tag = 1 Then
            ' This is a preview only: loca_x1..loca_y2 stay unchanged until move is called.
            zoma_text = cartRec(off_x + (loca_x1 * zoom) - dif_x, off_y + (loca_y1 * zoom) - dif_y, off_x + (loca_x2 * zoom) - dif_x, off_y + (loca_y2 * zoom) - dif_y)
        ElseIf tag = 2 Then
            zoma_text = cartRec(off_x + (loca_x1 * zoom) - dif_x, off_y + (loca_y1 * zoom) - dif_y, off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom))
        ElseIf tag = 3 Then
            zoma_text = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom) - dif_y, off_x + (loca_x2 * zoom) - dif_x, off_y + (loca_y2 * zoom))
        ElseIf tag = 4 Then
            zoma_text = cartRec(off_x + (loca_x1 * zoom) - dif_x, off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom) - dif_y)
        ElseIf tag = 5 Then
            zoma_text = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom) - dif_x, off_y + (loca_y2 * zoom) - dif_y)
        End If
        g.DrawRectangle(SelectPen, zoma_text)
    End Sub

    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub

    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
        'definisce la la posizione del mouse entro o intorno al contenitore
        'ritorna: flag
        'cordinate: relative
        'effetto: dipende dalla risposta
        Dim tolleranza As Long = 8

        ' Coordinates here are unzoomed page units, and the 8-unit tolerance matches the 8-pixel
        ' handles that g draws at zoom 1. Return codes are 0 outside, 1 inside or on an edge, 2
        ' top-left, 3 top-right, 4 bottom-left and 5 bottom-right. move and g_move take the same
        ' tags.
        If loca_x1 - tolleranza < x And x < loca_x2 + tolleranza And loca_y1 - tolleranza < y And y < loca_y2 + tolleranza Then
            If loca_x1 - tolleranza < x And x < loca_x1 Then 'a sinstra
                If loca_y1 - tolleranza < y And y < loca_y1 Then 'alto
                    Return 2
                ElseIf loca_y2 < y And y < loca_y2 + tolleranza Then 'basso
                    Return 4
                End If
            End If
            If loca_x2 < x And x < loca_x2 + tolleranza Then 'a destra
                If loca_y1 - tolleranza < y And y < loca_y1 Then 'alto
                    Return 3
                ElseIf loca_y2 < y And y < loca_y2 + tolleranza Then 'basso
                    Return 5
                End If
            End If

            Return 1
        End If

        Return 0
    End Function

    Public Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        'attua una selezione soprta un rettangolo
        Return 0
    End Function

    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
        'sposta il widget
        'cordinate: le gestisce
        'effetto: cambiano le cordinate
        If tag = 1 Then 'sposta
            ' dif is scaled by zoom before it is added to the unzoomed coordinates. Tag 1 moves
            ' all four values, while tags 2 to 5 move only the two edges of that corner.
            loca_x1 += (dif_x * zoom)
            loca_y1 += (dif_y * zoom)
            loca_x2 += (dif_x * zoom)
            loca_y2 += (dif_y * zoom)
        ElseIf tag = 2 Then 'alto+sinistra
            loca_x1 += (dif_x * zoom)
            loca_y1 += (dif_y * zoom)
        ElseIf tag = 3 Then 'alto+destra
            loca_y1 += (dif_y * zoom)
            loca_x2 += (dif_x * zoom)
        ElseIf tag = 4 Then 'basso+sinistra
            loca_x1 += (dif_x * zoom)
            loca_y2 += (dif_y * zoom)
        ElseIf tag = 5 Then 'basso+destra
            loca_x2 += (dif_x * zoom)
            loca_y2 += (dif_y * zoom)
        End If
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)

    End Sub
    'local declorator ******************************************************
    Dim tmp_font As Font
    Dim fx1, fx2, fy1, fy2 As Long

    'local declorator ******************************************************

    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)
        ''fa comparire una ghiera che permette di modificare l'alimento in font_c.locaimg
        ''definito da to_Box_id
        ''coordinate: generiche (pocessate dalla funzione)
        ''effetto:cambia l'immagine del widget (altrimenti viene lasciata com'è)
        Dim tmp As New B_Col
        tmp.tts = tts
        tmp.conf = conf

        tmp.font_Images = font_c
        tmp.setText(text, text_hash)
        tmp.ShowDialog()
        ' The text changes only when the dialog reports end_bool, so closing it any other way
        ' keeps the current text.
        If tmp.end_bool = True Then
            tmp.getText(text, text_hash)
        End If

        tmp.Dispose()
    End Sub


    Public Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef o As Long, ByRef l As Long, ByVal flag As Long) As Boolean
        'utilizzata per la selezione di particelle di testo ai fini dell'utilizzo per i tts
        ''parametri di scambio o e l
        ''ritorna se viene trovato qualcosa da scambiare
        ''coordinate: assolute
        ''effetto: sul o e l e sullo schermo

        If text = "" Then
            ' Empty text returns before font_c is consulted, leaving o and l unchanged.
            Return False
        End If

        Dim tt As Boolean

        Dim tmp_font As New Font(font_c.getFont(text_hash).Name, font_c.getFont(text_hash).Size, font_c.getFont(text_hash).Style, GraphicsUnit.Pixel)
        ' The selection is measured at zoom 1 against the stored rectangle, in absolute
        ' coordinates.
        tt = SelectTxt(x1, y1, x2, y2, o, l, text, tmp_font, font_c.getAllineamentoD(text_hash), cartRec(loca_x1, loca_y1, loca_x2, loca_y2), g)
        Return tt
    End Function

    Public Function tts_text(ByRef flag As Long) As String
        'definisce la lunghezza strutturalmete
        'viene chiamata prima di tts_wort (su tutto)
        Return text
    End Function

    'sub con al procedura con colgio
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        Dim itta As Long
        Dim tts_list_rec As New List(Of CharacterRange)
        Dim tts_list_res() As Region
        Dim tmp_align As StringFormat = font_c.getAllineamentoD(text_hash)
        Dim tts_l As Rectangle
        Dim tmp_tts_l As Rectangle
        Dim tmp_c_r As CharacterRange
        'definisce lo spazio bianco. Gli viene poi assegnato un colore ed un font
        'definisce una variabile tts_l con la quale viene memorizzata la locazione dello spazio
        'ida: colgio
        'coordinate: assolute
        'effetto: disegna una porzione bianca del texto
        If l > 30 Then
            ' GDI+ MeasureCharacterRanges accepts at most 32 ranges per call, so spans over 30
            ' characters are measured one character at a time and shorter spans in a single call.
            For itta = 0 To l - 1

                tts_list_rec.Clear()
                tmp_c_r = New CharacterRange(itta + p, 1)
                tts_list_rec.Add(tmp_c_r)
                tmp_align.SetMeasurableCharacterRanges(tts_list_rec.ToArray())
                ' Measuring uses tmp_font and zoma_text as left by the last call to g, so tts_wort
                ' must follow g at the same zoom and offsets. g_move overwrites zoma_text and
                ' g_preview overwrites tmp_font.
                tts_list_res = g.MeasureCharacterRanges(text, tmp_font, zoma_text, tmp_align)
                tts_l = Rectangle.Round(tts_list_res(0).GetBounds(g))

                g.FillRectangle(New SolidBrush(Color_Select), tts_l)

            Next
        Else
            For itta = 0 To l - 1
                tmp_c_r = New CharacterRange(itta + p, 1)
                tts_list_rec.Add(tmp_c_r)
            Next

            tmp_align.SetMeasurableCharacterRanges(tts_list_rec.ToArray())
            tts_list_res = g.MeasureCharacterRanges(text, tmp_font, zoma_text, tmp_align)

            For itta = 0 To tts_list_rec.Count - 1
                tmp_tts_l = Rectangle.Round(tts_list_res(itta).GetBounds(g))
                g.FillRectangle(New SolidBrush(Color_Select), tmp_tts_l)
            Next
        End If


        tmp_font = New Font(font_c.getFont(text_hash).Name, font_c.getFont(text_hash).Size * zoom, font_c.getFont(text_hash).Style, GraphicsUnit.Pixel)
        tmp_align.Alignment = font_c.getAllineamento(text_hash)
        ' The text is drawn again over the filled highlight so the characters stay visible on top
        ' of Color_Select.
        g.DrawString(text, tmp_font, New SolidBrush(font_c.getColor(text_hash)), zoma_text, tmp_align)
    End Sub

    Public Sub tts_end()
        'chiamato alla fine, annulla l'importante tts_select
    End Sub

    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        Dim kid As TYPE1

        zoma_text = cartRec(loca_x1, loca_y1, loca_x2, loca_y2)
        ' PDF puts the origin at the bottom-left, so the top edge is flipped against the page
        ' height pag_y.
        zoma_text.Y = p.pag_y - loca_y1

        'capisce quale font scegliere
        If font_c.getFont(text_hash).Name = "Arial" Then
            kid = TYPE1.Arial
        ElseIf font_c.getFont(text_hash).Name = "Courier New" Then
            kid = TYPE1.CourierNew
        ElseIf font_c.getFont(text_hash).Name = "Times New Roman" Then
            kid = TYPE1.TimesNewRoman
        End If

        pdf.AddTextBox(zoma_text, text, CInt(kid), font_c.getFont(text_hash).Size, font_c.getColor(text_hash), font_c.getFont(text_hash).Style, font_c.getAllineamentoD(text_hash))

    End Sub

    Public Sub apri(ByRef d As String, ByRef l As Long)
        'permette di leggere da una striga generica il testo 
        'e di trasformarlo nelle giuste variabili
        'ida: negativo
        'd0 la stringha output, viene passato in ref e viene tagliato della parte iniziale letta, rimane nudo il file
        '''st stringa input relativa all'oggetto

        'coordinate input: generiche (processato dalla funzione e trasformato in assoluto)
        'coordinate output: assolute
        ''effetto :passaggio di variabili
        Dim tmp As Long = Len(d)
        ' buff is cleared once per load, so only the unmatched fields of the latest apri are
        ' carried into the next save.
        buff = ""
        Dim impl As Boolean

        While True
            impl = False

            If Left(d, 3) = "" & Chr(22) & "ID" Then
                ' 3 tag characters, 32 ID characters and the separator make 36.
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                impl = True
            End If

            If Left(d, 3) = "" & Chr(22) & "x1" Then
                ' Fixed-width field of 8 characters: Chr(22), two-letter tag, four digits and the
                ' Chr(20) separator. Format(..., "0000;-000") writes exactly the four characters
                ' read here for any coordinate from -999 to 9999.
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 8)
                impl = True
            End If
            If Left(d, 3) = "" & Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                impl = True
            End If
            If Left(d, 3) = "" & Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                impl = True
            End If
            If Left(d, 3) = "" & Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                impl = True
            End If


            If Left(d, 3) = "" & Chr(22) & "TT" Then
                ' A six-digit length comes first, then the text itself. The field takes 3 + 6 + 1
                ' = 10 characters plus the text, so "hello" consumes 15.
                Dim tmp_leng As Long = CLng(Mid(d, 4, 6))
                tmp_text = Mid(d, 10, tmp_leng)
                ' Line breaks are stored as Chr(21) and turned back into vbLf or vbCrLf depending
                ' on os, mirroring salva.
                If os = "Unix" Then
                    text = Replace(tmp_text, "" & Chr(21), vbLf)
                Else
                    text = Replace(tmp_text, "" & Chr(21), vbCrLf)
                End If
                Ri(d, 10 + tmp_leng)
                impl = True
            End If

            If Left(d, 3) = "" & Chr(22) & "fh" Then
                ' text_hash is read as exactly 5 characters: 3 + 5 + 1 = 9.
                text_hash = Mid(d, 4, 5)
                Ri(d, 9)
                impl = True
            End If
            If Left(d, 3) = "" & Chr(22) & "fr" Or Left(d, 3) = "" & Chr(22) & "fb" Or Left(d, 3) = "" & Chr(22) & "fg" Or Left(d, 3) = "" & Chr(22) & "ft" Then
                ' One colour channel in three digits: 3 + 3 + 1 = 7. cf, which follows, sets the
                ' whole colour.
                Ri(d, 7)
                impl = True
            End If
            If Left(d, 3) = "" & Chr(22) & "cf" Then
                ' The Color2str output is read as exactly 12 characters: 3 + 12 + 1 = 16.
                ' text_hash must already be set, so fh has to come before cf, which is the order
                ' salva writes them.
                font_c.setColor(text_hash, str2Color(Mid(d, 4, 12)))
                Ri(d, 16)
                impl = True
            End If


            ' Any field not matched above is copied whole up to its Chr(20) separator into buff. salva
            ' and salva_srt append buff at the end of their output.
            If impl = False Then
                Do
                    tmp_char = Left(d, 1)
                    Ri(d, 1)
                    buff &= tmp_char
                Loop While tmp_char <> Chr(20)
                impl = True
            End If

            ' tmp caps the loop at the starting length of d, so the loop also ends if d never
            ' empties.
            tmp = tmp - 1
            If Len(d) = 0 Or tmp = 0 Then Exit While
        End While
    End Sub

    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        'permette di salvare in una stinga
        ''variabili in pass by reference
        'd output
        'l lunghezza di d
        'output: una stringa e una lunghezza
        'coordinate information: assolute
        'effetto: non sposta i dati inficiandoli
        If os = "Unix" Then
            tmp_text = Replace(text, vbLf, "" & Chr(21))
        Else
            tmp_text = Replace(text, vbCrLf, "" & Chr(21))
        End If
        ' Each save adds the font key, "F" followed by text_hash, to the caller's list.
        a.Add("F" & text_hash)

        tmp_file = ""
        tmp_file &= "" & Chr(22) & "ID" & ID & Chr(20)

        tmp_file &= "" & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file &= "" & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file &= "" & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file &= "" & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        ' The length counts the encoded text, after line breaks become Chr(21), because apri reads
        ' that many characters before decoding.
        tmp_file &= "" & Chr(22) & "TT" & Format(Len(tmp_text), "000000") & tmp_text & Chr(20)

        tmp_file &= "" & Chr(22) & "fh" & text_hash & Chr(20)

        tmp_file &= "" & Chr(22) & "fr" & Format(font_c.getColor(text_hash).R, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "fb" & Format(font_c.getColor(text_hash).B, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "fg" & Format(font_c.getColor(text_hash).G, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "ft" & Format(font_c.getColor(text_hash).A, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "cf" & Color2str(font_c.getColor(text_hash)) & Chr(20)
        tmp_file &= buff

        d = tmp_file
        l = Len(tmp_file)
    End Sub

    Dim tmp_text As String

    Dim tmp_file As String
    Dim buff As String
    Dim tmp_char As Char
    Public Function salva_srt() As String
        If os = "Unix" Then
            tmp_text = Replace(text, vbLf, "" & Chr(21))
        Else
            tmp_text = Replace(text, vbCrLf, "" & Chr(21))
        End If

        ' Same layout as salva, but without adding the font key to a list.
        tmp_file = ""
        tmp_file &= "" & Chr(22) & "ID" & ID & Chr(20)

        tmp_file &= "" & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file &= "" & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file &= "" & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file &= "" & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        tmp_file &= "" & Chr(22) & "TT" & Format(Len(tmp_text), "000000") & tmp_text & Chr(20)

        tmp_file &= "" & Chr(22) & "fh" & text_hash & Chr(20)

        tmp_file &= "" & Chr(22) & "fr" & Format(font_c.getColor(text_hash).R, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "fb" & Format(font_c.getColor(text_hash).B, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "fg" & Format(font_c.getColor(text_hash).G, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "ft" & Format(font_c.getColor(text_hash).A, "000") & Chr(20)
        tmp_file &= "" & Chr(22) & "cf" & Color2str(font_c.getColor(text_hash)) & Chr(20)
        tmp_file &= buff

        Return tmp_file
    End Function
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        ' Width and height give the far corner, so (10, 20, 30, 40) yields x2 = 40 and y2 = 60.
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub

    Public Function getRectangle() As Rectangle
        Dim height As Long
        Dim width As Long
        ' This is the inverse of setRectangle.
        width = loca_x2 - loca_x1
        height = loca_y2 - loca_y1
        Dim tmp_rectangle As New Rectangle(loca_x1, loca_y1, width, height)
        Return tmp_rectangle
    End Function
    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        'mostra il widget in uno stato temporaneo (grafico)
        'cordinate: assolute
        'Rettangilo
        'effetto: disegna il widget

        zoma_text2 = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom))
        ' Drawing into zoma_text2 leaves the zoma_text used by tts_wort intact, but tmp_font is
        ' replaced.
        tmp_font = New Font(font_c.getFont(text_hash).Name, font_c.getFont(text_hash).Size * zoom, font_c.getFont(text_hash).Style, GraphicsUnit.Pixel)
        g.DrawString(text, tmp_font, New SolidBrush(font_c.getColor(text_hash)), zoma_text2, font_c.getAllineamentoD(text_hash))

    End Sub
End Class
