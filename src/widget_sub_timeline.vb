' Implements a canvas widget that draws a straight timeline, horizontal or vertical, with labelled
' pins along it, and handles its editing, PDF export and storage. The model rectangle
' loca_x1..loca_y2 is kept 10 units thick across the line. Each pin's flag is multiplied by the
' line length in g, indexget, indexset and PDFout alike. The hit codes from mouse (1 for the body,
' 2 to 5 for the corners) are the same tags that g_move previews and move applies. Pins and style
' are edited in Form_linea_del_tempo, from Nuovo on creation and from DoubleClick later; salva and
' salva_srt write a tagged string that apri reads back, and the clone constructor copies pins
' through that same format.
Imports prirerex.ModuleGUI

Public Class widget_sub_timeline
    Public ver As Long
    ''' <summary>
    ''' Scratch width and height set by Nuovo and move to pick the orientation; indexget and
    ''' indexset declare their own locals of the same names instead.
    ''' </summary>
    Private dx As Long      'variabili di servizio spostamento
    Private dy As Long      'variabili di servizio spostamento

    Public Const t_obj As String = "e1"
    Public ID As String
    Public setSelect As Boolean = False
    'variabili di posizione dell'oggetto
    Public loca_x1 As Long
    Public loca_y1 As Long
    Public loca_x2 As Long
    Public loca_y2 As Long
    'variabili di definizione
    Public tmp_color As Color                            'Colore effetto
    ''' <summary>
    ''' Scratch pin shared by the clone constructor, PDFout, DoubleClick, apri and the save methods;
    ''' each of them reassigns it before use.
    ''' </summary>
    Private tmp_thumbtack As thumbtack              'temporanea flag time line
    Public tmp_font As String      'caratteri dinamici
    Public tmp_size As Short         'caratteri dinamici
    ''' <summary>
    ''' Screen rectangle last computed by g or g_move; PDFout reads its shape to choose the
    ''' orientation.
    ''' </summary>
    Private zoma_print As Rectangle
    Private SelectPen As New Pen(Color.Black, 1)
    Public tts As SintesiVocale          'classe estensione speech api 5.1
    Public conf As class_conf
    Public Arr_thumbtack As ArrayList

    ''' <summary>
    ''' pp_x and pp_y are raised by 20 before use, so each successive clone lands 20 units further
    ''' right and down. Pins are copied by writing each one with salva and reading it into a new
    ''' thumbtack with apri, so editing the copy leaves the source's pins alone.
    ''' </summary>
    Public Sub New(clone As widget_sub_timeline)
        ID = RandomMD5()
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
        pp_x += 20
        pp_y += 20
        loca_x1 = clone.loca_x1 + pp_x
        loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x
        loca_y2 = clone.loca_y2 + pp_y

        tmp_font = clone.tmp_font
        tmp_size = clone.tmp_size
        tmp_color = clone.tmp_color
        Arr_thumbtack = New ArrayList
        Dim s_tmp As String
        For t As Long = 0 To clone.Arr_thumbtack.Count - 1
            tmp_thumbtack = clone.Arr_thumbtack(t)
            s_tmp = tmp_thumbtack.salva
            tmp_thumbtack = New thumbtack
            tmp_thumbtack.apri(s_tmp)
            Arr_thumbtack.Add(tmp_thumbtack)
        Next
    End Sub
    Public Sub New()
        ID = MD5HashStr(RandomStr(9))
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
        tmp_font = "Arial"
        tmp_size = 12
        tmp_color = Color.Black
        Arr_thumbtack = New ArrayList
    End Sub
    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        loca_x1 = x
        loca_y1 = y
        loca_x2 = s_x
        loca_y2 = s_y
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        dx = loca_x2 - loca_x1
        dy = loca_y2 - loca_y1

        ' Very small drags are grown by 5, then the longer side wins and the other is fixed at 10.
        ' Example: a drag from (100,100) to (200,102) gives dy 2, grown to 7, and dx 100, so y2
        ' becomes 110 and the line is horizontal.
        If dy < 5 Then
            loca_y2 = loca_y2 + 5
            dy = loca_y2 - loca_y1
        End If

        If dx < 5 Then
            loca_x2 = loca_x2 + 5
            dx = loca_x2 - loca_x1
        End If

        If dy > dx Then
            loca_x2 = 10 + loca_x1
        Else
            loca_y2 = 10 + loca_y1
        End If

        Dim A As New Form_linea_del_tempo
        A.tmp_font = tmp_font
        A.tmp_size = tmp_size
        A.tmp_color = tmp_color
        ' Arr_temp receives the widget's own list, not a copy, so whatever the dialog does to that
        ' list acts on the pins directly, whatever new_bool ends as; font, size and colour are
        ' copied back in every case.
        A.Arr_temp = Arr_thumbtack
        A.ShowDialog()
        tmp_font = A.tmp_font
        tmp_size = A.tmp_size
        tmp_color = A.tmp_color

        Nuovo = A.new_bool
        A.Dispose()
    End Function
    'zone stampe grafiche-----------------------------------------------------------------------------------------------------------
    Private fx1 As Long
    Private fy1 As Long
    Private fx2 As Long
    Private fy2 As Long
    Private buff As String

    ''' <summary>
    ''' Draws without selection handles by clearing setSelect for one call to g and restoring it
    ''' afterwards.
    ''' </summary>
    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        Dim t_setSelect As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = t_setSelect
    End Sub
    ''' <summary>
    ''' Maps the model to screen as offset plus coordinate times zoom, and draws the line through
    ''' the middle of the longer side with a dot and a label for each pin. Example: model x 100 to
    ''' 300 at zoom 1 and offset 0, with flag 0.5, puts the dot's left edge at 200.
    ''' </summary>
    Public Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        ' The dashed frame sits 4 pixels outside the rectangle, and the four 8-pixel handles lie
        ' just beyond its corners, matching the zones mouse tests: top-left 2, top-right 3,
        ' bottom-left 4, bottom-right 5.
        If setSelect = True Then
            fx1 = off_x + (loca_x1) * zoom
            fy1 = off_y + (loca_y1) * zoom
            fx2 = off_x + (loca_x2) * zoom
            fy2 = off_y + (loca_y2) * zoom
            zoma_print = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_print)
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)

            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)

            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)

            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)
        End If


        zoma_print = cartRec(off_x + (loca_x1) * zoom, off_y + (loca_y1) * zoom, off_x + (loca_x2) * zoom, off_y + (loca_y2) * zoom)
        ' The size is in pixels and scaled by zoom, so labels grow and shrink with the view.
        Dim font As New Font(tmp_font, tmp_size * zoom, FontStyle.Regular, GraphicsUnit.Pixel)

        If zoma_print.Height < zoma_print.Width Then
            Dim line_y As Long = zoma_print.Y + zoma_print.Height / 2

            g.DrawLine(New Pen(tmp_color), zoma_print.X, line_y, zoma_print.X + zoma_print.Width, line_y)


            Dim pgx As Long
            Dim pgy As Long
            Dim t_ht As thumbtack
            Dim Cb As New SolidBrush(tmp_color)
            Dim dimension As SizeF
            For t As Long = 0 To Arr_thumbtack.Count - 1

                t_ht = Arr_thumbtack(t)
                dimension = g.MeasureString(t_ht.label1, font)
                ' The label is centred on the dot's left edge and drawn 5*zoom below the line; the
                ' dot, 10*zoom wide, is centred vertically on the line.
                pgx = zoma_print.X + t_ht.flag * zoma_print.Width - dimension.Width / 2
                pgy = line_y + 5 * zoom
                g.FillEllipse(Cb, zoma_print.X + t_ht.flag * zoma_print.Width, line_y - 5 * zoom, 10 * zoom, 10 * zoom)
                g.DrawString(t_ht.label1, font, Cb, pgx, pgy)
            Next
        Else
            Dim line_x As Long = zoma_print.X + zoma_print.Width / 2

            g.DrawLine(New Pen(tmp_color), line_x, zoma_print.Y, line_x, zoma_print.Y + zoma_print.Height)


            Dim pgx As Long
            Dim pgy As Long
            Dim t_ht As thumbtack
            Dim Cb As New SolidBrush(tmp_color)
            Dim dimension As SizeF
            For t As Long = 0 To Arr_thumbtack.Count - 1

                t_ht = Arr_thumbtack(t)
                dimension = g.MeasureString(t_ht.label1, font)
                ' In the vertical case the label starts 5*zoom right of the line and is centred on
                ' the dot's top edge.
                pgx = line_x + 5 * zoom
                pgy = zoma_print.Y + t_ht.flag * zoma_print.Height - dimension.Height / 2
                g.FillEllipse(Cb, line_x - 5 * zoom, zoma_print.Y + t_ht.flag * zoma_print.Height, 10 * zoom, 10 * zoom)
                g.DrawString(t_ht.label1, font, Cb, pgx, pgy)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws the dashed outline of a drag in progress for a mouse tag: 1 shifts the whole
    ''' rectangle, while 2 to 5 move only the two edges meeting at that corner. The screen offset is
    ''' subtracted here, whereas move adds dif times zoom to the model, so both must be kept in step
    ''' if either changes.
    ''' </summary>
    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        If tag = 1 Then
            zoma_print = cartRec(off_x + (loca_x1) * zoom - dif_x, off_y + (loca_y1) * zoom - dif_y, off_x + (loca_x2) * zoom - dif_x, off_y + (loca_y2) * zoom - dif_y)
        ElseIf tag = 2 Then
            zoma_print = cartRec(off_x + (loca_x1) * zoom - dif_x, off_y + (loca_y1) * zoom - dif_y, off_x + (loca_x2) * zoom, off_y + (loca_y2) * zoom)
        ElseIf tag = 3 Then
            zoma_print = cartRec(off_x + (loca_x1) * zoom, off_y + (loca_y1) * zoom - dif_y, off_x + (loca_x2) * zoom - dif_x, off_y + (loca_y2) * zoom)
        ElseIf tag = 4 Then
            zoma_print = cartRec(off_x + (loca_x1) * zoom - dif_x, off_y + (loca_y1) * zoom, off_x + (loca_x2) * zoom, off_y + (loca_y2) * zoom - dif_y)
        ElseIf tag = 5 Then
            zoma_print = cartRec(off_x + (loca_x1) * zoom, off_y + (loca_y1) * zoom, off_x + (loca_x2) * zoom - dif_x, off_y + (loca_y2) * zoom - dif_y)
        End If
        g.DrawRectangle(SelectPen, zoma_print)
    End Sub
    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        ' Rubber-band outline for a widget being drawn, using the given screen corners as they
        ' are.
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub
    'zone screen evend--------------------------------------------------------------------------------------------------------------
    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
        ' Hit test in model coordinates against the rectangle widened by 8 on every side, with
        ' exclusive bounds: outside gives 0, the 8-unit squares beyond each corner give their
        ' handle tag, and anything else gives 1. Example with x 100 to 200 and y 100 to 110:
        ' (95,95) gives 2, (205,115) gives 5, and (100,95) gives 1 because x is not below loca_x1.
        ' The 8 is in model units while g draws 8-pixel handles, so the two coincide at zoom 1.
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then
            '8 è che il richilo va messo fuori dalla porta(xk il rettangolo singolo [visibile] è usato come pag_p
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
            Return 1
        End If
        Return 0
    End Function
    Public Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
    End Function
    ''' <summary>
    ''' Adds dif times zoom to the edges named by tag, as in g_move, then reapplies the thickness
    ''' rule, so a corner drag can switch orientation. Example: x 100 to 200, y 100 to 110, tag 5,
    ''' dif (0,150), zoom 1 makes y2 260; dy 160 beats dx 100, so x2 becomes 110 and the line turns
    ''' vertical.
    ''' </summary>
    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
        If tag = 1 Then
            loca_x1 = loca_x1 + (dif_x) * zoom
            loca_y1 = loca_y1 + (dif_y) * zoom
            loca_x2 = loca_x2 + (dif_x) * zoom
            loca_y2 = loca_y2 + (dif_y) * zoom
        ElseIf tag = 2 Then
            loca_x1 = loca_x1 + (dif_x) * zoom
            loca_y1 = loca_y1 + (dif_y) * zoom
        ElseIf tag = 3 Then
            loca_y1 = loca_y1 + (dif_y) * zoom
            loca_x2 = loca_x2 + (dif_x) * zoom
        ElseIf tag = 4 Then
            loca_x1 = loca_x1 + (dif_x) * zoom
            loca_y2 = loca_y2 + (dif_y) * zoom
        ElseIf tag = 5 Then
            loca_x2 = loca_x2 + (dif_x) * zoom
            loca_y2 = loca_y2 + (dif_y) * zoom
        End If
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        dx = loca_x2 - loca_x1
        dy = loca_y2 - loca_y1
        ' Equal sides fall to the Else branch and give a horizontal line; there is no 5-unit
        ' minimum here as there is in Nuovo.
        If dy > dx Then
            loca_x2 = 10 + loca_x1
        Else
            loca_y2 = 10 + loca_y1
        End If
    End Sub
    ''' <summary>
    ''' Returns in model units the point of the pin with the given ID: along the line at length
    ''' times flag plus 5, the middle of a 10-unit dot, and on the rectangle's top or left edge
    ''' across it. An ID that is not found leaves flag at 0, giving the start of the line. Example:
    ''' x1 100, dx 200, flag 0.25 gives x 155.
    ''' </summary>
    Public Sub indexget(ByVal index As String, ByRef x As Long, ByRef y As Long)
        Dim tmp_flag As Decimal
        Dim dx As Long = loca_x2 - loca_x1
        Dim dy As Long = loca_y2 - loca_y1
        For t As Long = 0 To Arr_thumbtack.Count - 1
            If Arr_thumbtack(t).ID = index Then
                tmp_flag = Arr_thumbtack(t).flag
                Exit For
            End If
        Next
        If dx > dy Then
            x = (dx * tmp_flag) + loca_x1 + 5
            y = loca_y1
        Else
            x = loca_x1
            y = (dy * tmp_flag) + loca_y1 + 5
        End If
    End Sub
    ''' <summary>
    ''' Returns the ID of the first pin whose 10-unit span, starting at length times flag, covers
    ''' the point along the line; the coordinate across the line is not tested. With overlapping
    ''' pins the earlier one in the list wins, and no match gives an empty string.
    ''' </summary>
    Public Function indexset(ByVal x As Long, ByVal y As Long) As String
        Dim tmp_flag As Decimal
        Dim tmp_x As Long
        Dim dx As Long = loca_x2 - loca_x1
        Dim dy As Long = loca_y2 - loca_y1

        For t As Long = 0 To Arr_thumbtack.Count - 1
            tmp_flag = Arr_thumbtack(t).flag
            If dx > dy Then
                tmp_x = loca_x1 + tmp_flag * dx
                If tmp_x <= x And x <= tmp_x + 10 Then
                    Return Arr_thumbtack(t).ID
                End If
            Else
                tmp_x = loca_y1 + tmp_flag * dy
                If tmp_x <= y And y <= tmp_x + 10 Then
                    Return Arr_thumbtack(t).ID
                End If
            End If
        Next
        Return ""
    End Function
    'zone TTS-----------------------------------------------------------------------------------------------------------------------
    Public Function tts_text(ByRef flag As Long) As String
        ' The same fixed text is returned whatever flag holds.
        Return "testo non disponibile"
    End Function
    Public Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef o As Long, ByRef l As Long, ByVal flag As Long) As Boolean
    End Function
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
    End Sub
    Public Sub tts_end()
    End Sub
    ''' <summary>
    ''' Writes in unzoomed model units, turning y into page space as pag_y minus y. The orientation
    ''' comes from zoma_print, set by the last g or g_move call, so the widget must be drawn before
    ''' export; a rectangle never set has zero width and height and takes the vertical branch.
    ''' </summary>
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        ' A 1x1 bitmap supplies a Graphics used only to measure labels with tmp_font at unzoomed
        ' size, while the PDF text itself is set in Arial at tmp_size.
        Dim canvas As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim tmp_dy As Long
        Dim font As New Font(tmp_font, tmp_size, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim size As SizeF

        If zoma_print.Height < zoma_print.Width Then
            ' tmp_dy is minus half the height, so this is the midline: y1 = 100, y2 = 110 and pag_y =
            ' 800 give tmp_dy = -5 and a line at 695.
            tmp_dy = (loca_y1 - loca_y2) / 2
            Dim L As Long = (loca_x2 - loca_x1)
            pdf.AddLine(loca_x1, p.pag_y - loca_y1 + tmp_dy, loca_x2, p.pag_y - loca_y1 + tmp_dy, tmp_color)

            Dim pgx As Long
            Dim pgy As Long
            For t As Long = 0 To Arr_thumbtack.Count - 1

                tmp_thumbtack = Arr_thumbtack(t)
                size = canvas.MeasureString(tmp_thumbtack.label1, font)
                ' Each pin sits at loca_x1 plus the line length times flag, on the midline; its
                ' label is shifted left by half its width and offset by its height from that
                ' point.
                pgx = loca_x1 + (L * tmp_thumbtack.flag)
                pgy = p.pag_y - loca_y1 + tmp_dy
                pdf.AddText(pgx - size.Width / 2, pgy - size.Height, tmp_thumbtack.label1, TYPE1.Arial, tmp_size, tmp_color)

                pdf.AddEllipse(pgx, pgy, pgx + 5, pgy + 5, tmp_color)
            Next
        Else
            ' Here tmp_dy is minus the full height, so pins move down the page as flag grows.
            tmp_dy = loca_y1 - loca_y2
            ' L is minus half the width, so loca_x1 - L is the centre column: x 100 to 110 gives L
            ' -5 and a line at 105.
            Dim L As Long = (loca_x1 - loca_x2) / 2
            pdf.AddLine(loca_x1 - L, p.pag_y - loca_y1, loca_x1 - L, p.pag_y - loca_y2, tmp_color)

            Dim pgx As Long
            Dim pgy As Long
            For t As Long = 0 To Arr_thumbtack.Count - 1
                tmp_thumbtack = Arr_thumbtack(t)
                size = canvas.MeasureString(tmp_thumbtack.label1, font)
                pgy = p.pag_y - loca_y1 + (tmp_dy * tmp_thumbtack.flag)
                pgx = loca_x1 - L
                ' The label starts 10 units right of the pin.
                pdf.AddText(pgx + 10, pgy, tmp_thumbtack.label1, TYPE1.Arial, tmp_size, tmp_color)
                pdf.AddEllipse(pgx, pgy, pgx + 5, pgy + 5, tmp_color)
            Next
        End If
    End Sub
    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)
        ' The dialog edits copies of the pins, made through salva and apri as the clone does, so
        ' Annulla leaves the pins as they were. Pins, font, size and colour are taken only on OK.
        Dim Arr_copy As New ArrayList
        For Each t As thumbtack In Arr_thumbtack
            tmp_thumbtack = New thumbtack
            tmp_thumbtack.apri(t.salva)
            Arr_copy.Add(tmp_thumbtack)
        Next
        Dim A As New Form_linea_del_tempo
        A.Arr_temp = Arr_copy
        A.tmp_font = tmp_font
        A.tmp_size = tmp_size
        A.tmp_color = tmp_color
        A.ShowDialog()
        If A.new_bool = True Then
            tmp_font = A.tmp_font
            tmp_size = A.tmp_size
            tmp_color = A.tmp_color
            Arr_thumbtack = Arr_copy
        End If
        A.Dispose()
    End Sub
    'imposta file------------------------------------------------------------------------------------------------------------------------
    Public Sub apri(ByRef d As String, ByRef l As Long)
        ' Reads the string salva writes. Each record is Chr(22), a two-letter tag and a
        ' fixed-width or length-prefixed field, and each count passed to Ri equals that record's
        ' full length with its closing Chr(20), for example 36 = 3 + 32 + 1 for ID and 8 = 3 + 4 +
        ' 1 for a coordinate. x starts at the length of d and caps the number of passes, so an
        ' unknown tag ends the loop after that many passes rather than never.
        Dim x As Long = Len(d)
        Dim dim_str As String
        ' Pins are replaced, not merged; fields whose records are absent keep their current
        ' values.
        Arr_thumbtack.Clear()
        Do
            Dim tmp_flag As Boolean = False
            ' Each If tests the current head of d, so records in salva's order are taken several
            ' per pass, but at most one pin record per pass.
            If Left(d, 3) = Chr(22) & "ID" Then
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "x1" Then
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                tmp_flag = True
            End If


            If Left(d, 3) = Chr(22) & "aa" Then
                ' Pin records carry a four-digit length and then that many characters for
                ' thumbtack.apri; 4 + 4 + length covers the tag, digits, body and terminator.
                dim_str = Mid(d, 4, 4)
                Dim s_tmp As String = Mid(d, 4 + 4, dim_str)
                Ri(d, 4 + 4 + dim_str)
                tmp_flag = True
                tmp_thumbtack = New thumbtack
                tmp_thumbtack.apri(s_tmp)
                Arr_thumbtack.Add(tmp_thumbtack)
            End If


            If Left(d, 3) = Chr(22) & "fs" Then
                tmp_size = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "ff" Then
                ' The font name has a three-digit length prefix, so its text starts at position 7.
                dim_str = Mid(d, 4, 3)
                tmp_font = Mid(d, 4 + 3, dim_str)
                Ri(d, 4 + 3 + dim_str)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "fc" Then
                ' The colour field is read as 12 characters, so Color2str must yield exactly 12
                ' for the 16-character record to line up.
                tmp_color = str2Color(Mid(d, 4, 4 + 4 + 4))
                Ri(d, 4 + 4 + 4 + 4)
                tmp_flag = True
            End If
            x -= 1
        Loop Until (Len(d) = 0 Or x = 0)
    End Sub
    ''' <summary>
    ''' Scratch buffer shared by salva and salva_srt; each clears it first.
    ''' </summary>
    Private tmp_file As String
    ''' <summary>
    ''' Builds the string apri reads: ID, the four corners, one aa record per pin, then size, font
    ''' and colour, each closed by Chr(20), followed by buff. d receives the string and l its
    ''' length. The ID has no length prefix, so apri reads it back correctly only if it is 32
    ''' characters long.
    ''' </summary>
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        tmp_file = ""
        tmp_file = tmp_file & Chr(22) & "ID" & ID & Chr(20)
        ' These widths must match apri. Coordinates need -999 to 9999 and size 0 to 9999 to fill exactly four
        ' digits, the font name needs fewer than 1000 characters, and each pin record needs fewer
        ' than 10000.
        tmp_file = tmp_file & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        For t As Long = 0 To Arr_thumbtack.Count - 1
            tmp_thumbtack = Arr_thumbtack(t)
            Dim s_tmp As String = tmp_thumbtack.salva
            tmp_file = tmp_file & Chr(22) & "aa" & Format(Len(s_tmp), "0000") & s_tmp & Chr(20)
        Next


        tmp_file = tmp_file & Chr(22) & "fs" & Format(tmp_size, "0000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "ff" & Format(Len(tmp_font), "000") & tmp_font & Chr(20)
        tmp_file = tmp_file & Chr(22) & "fc" & Color2str(tmp_color) & Chr(20)
        tmp_file = tmp_file & buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub
    ''' <summary>
    ''' Returns the same string that salva builds; a change to the format has to be made here, in
    ''' salva and in apri together.
    ''' </summary>
    Public Function salva_srt() As String
        tmp_file = ""
        tmp_file = tmp_file & Chr(22) & "ID" & ID & Chr(20)
        tmp_file = tmp_file & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        For t As Long = 0 To Arr_thumbtack.Count - 1
            tmp_thumbtack = Arr_thumbtack(t)
            Dim s_tmp As String = tmp_thumbtack.salva
            tmp_file = tmp_file & Chr(22) & "aa" & Format(Len(s_tmp), "0000") & s_tmp & Chr(20)
        Next


        tmp_file = tmp_file & Chr(22) & "fs" & Format(tmp_size, "0000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "ff" & Format(Len(tmp_font), "000") & tmp_font & Chr(20)
        tmp_file = tmp_file & Chr(22) & "fc" & Color2str(tmp_color) & Chr(20)
        tmp_file = tmp_file & buff
        Return tmp_file
    End Function
    ''' <summary>
    ''' Sets the corners from a rectangle without reapplying the 10-unit thickness rule of Nuovo and
    ''' move.
    ''' </summary>
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub
    Public Function getRectangle() As Rectangle
        ' Width and height are the corner differences, so this is the inverse of setRectangle.
        Dim a As Long = loca_x2 - loca_x1
        Dim b As Long = loca_y2 - loca_y1
        Dim rc As New Rectangle(loca_x1, loca_y1, a, b)
        Return rc
    End Function
End Class
