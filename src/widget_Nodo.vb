' Models one rectangular diagram node that holds a title, a body text and an optional picture, and
' draws, edits, hit-tests, moves, reads aloud, exports and serializes that node. The methods g,
' tts_select, tts_wort and PDFout each repeat the same vertical layout pass: it splits the box
' into stacked zones for title, text and picture, writes them to Titolo_z, Text_z and img_z, and
' leaves the zoomed fonts in font_tmp1 and font_tmp2 for drawing later in the same call.
' tts_select stores which part was hit in box1 and box2, so tts_text and tts_wort give meaningful
' results only after it has run. salva and salva_srt write a record of tagged fields that apri
' parses back, and any fields apri does not recognise are kept in buff and written out again
' unchanged.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Public Class widget_Nodo
    Public ver As Long
    Public Const t_obj As String = "N1"
    ''' <summary>
    ''' These four references are shared with clones and with the Form_Nodo dialogs, not owned by
    ''' the node; file_Images must be set before apri meets an "ih" field or before any layout with
    ''' a picture runs.
    ''' </summary>
    Public conf As class_conf
    Public tts As SintesiVocale
    Public tmp_Font As class_fonts
    Public file_Images As Class_Images
    ''' <summary>
    ''' The clone constructor does not copy ID, so every instance, copies included, gets its own
    ''' value from this initializer.
    ''' </summary>
    Public ID As String = RandomMD5()
    ''' <summary>
    ''' When True, g also draws the dashed frame and the four corner handles that mouse reports as
    ''' codes 2 to 5.
    ''' </summary>
    Public setSelect As Boolean = False
    ''' <summary>
    ''' Corner coordinates in model units; every screen position is derived as off + loca * zoom, so
    ''' these do not change when the view pans or zooms.
    ''' </summary>
    Public loca_x1 As Long
    Public loca_y1 As Long
    Public loca_x2 As Long
    Public loca_y2 As Long

    ''' <summary>
    ''' Scratch rectangle reused by every drawing method; it holds the outer box and is then shrunk
    ''' to the inner area that the layout splits.
    ''' </summary>
    Private zoma_text As Rectangle
    Private SelectPen As Pen

    ''' <summary>
    ''' An empty img_h means no picture; every layout pass and both save methods test it before
    ''' touching img.
    ''' </summary>
    Public img_h As String
    ''' <summary>
    ''' Picture height divided by width, recomputed each time img is loaded; the fit step uses it to
    ''' keep the aspect ratio.
    ''' </summary>
    Public img_r As Decimal
    Public img As Image
    ''' <summary>
    ''' img_z, Titolo_z and Text_z are recomputed by every layout pass, so values loaded by apri
    ''' last only until the next draw.
    ''' </summary>
    Public img_z As Rectangle

    Public Box_b As Color
    Public Box_s As Color
    ''' <summary>
    ''' Border width in model units; g multiplies it by zoom, and salva writes it with two digits,
    ''' so only 0 to 99 round-trips.
    ''' </summary>
    Public Box_z As Long

    Public Titolo_t As String
    Public Titolo_f As Font
    Public Titolo_c As Color
    Public Titolo_z As Rectangle
    Public Titolo_s As FontStyle
    Public Titolo_a As StringFormat

    Public Text_t As String
    Public Text_f As Font
    Public Text_c As Color
    Public Text_z As Rectangle
    Public Text_s As FontStyle
    Public Text_a As StringFormat

    ''' <summary>
    ''' Scratch fields shared by all drawing methods; each method resets the counters it uses before
    ''' reading them, because values from an earlier call stay in them.
    ''' </summary>
    Private fx1 As Long
    Private fy1 As Long
    Private fx2 As Long
    Private fy2 As Long
    Private tmp_n As Long
    Private font_tmp1 As Font
    Private font_tmp2 As Font
    Private textArea1 As SizeF
    Private textArea2 As SizeF
    Private textArea3 As SizeF
    Private tmp_y As Long
    Private tmp_x As Long
    Private tmp_x2 As Short
    Private tmp_y2 As Short
    Private tmp_xoff As Short
    Private tmp_yoff As Short
    Private rxy As Decimal
    Private tmp_div As Long
    Private tmp_sca As Long
    Private tmp_q As Long
    ''' <summary>
    ''' Holds every field apri could not recognise, separators included, so salva can append them
    ''' again and unknown data survives a save.
    ''' </summary>
    Private buff As String
    Private tmp_file As String
    Private tmp_text As String
    Private tmp_char As Char
    Private t As String
    Private t1 As Short
    Private t2 As Short

    ''' <summary>
    ''' Copy constructor: the copy keeps the clone's size but is shifted by the running placement
    ''' counters, not by a fixed amount.
    ''' </summary>
    Public Sub New(ByVal clone As widget_Nodo)
        SelectPen = New Pen(Color.Black, 1)
        SelectPen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
        ' pp_x and pp_y keep their values between calls, so each copy moves 50 further; for
        ' example, with pp_x at 100 the counter becomes 150 and a clone at x1 = 20 lands at 170.
        pp_x += 50
        pp_y += 50

        loca_x1 = clone.loca_x1 + pp_x
        loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x
        loca_y2 = clone.loca_y2 + pp_y


        ' Fonts and StringFormats are rebuilt as new objects, so later changes to the copy's
        ' alignment or font do not reach the original; the colours and strings are copied as
        ' values.
        Text_t = clone.Text_t
        Text_a = New StringFormat
        Text_a.LineAlignment = clone.Text_a.LineAlignment
        Text_a.Alignment = clone.Text_a.Alignment
        Text_f = New Font(clone.Text_f.Name, clone.Text_f.Size, clone.Text_f.Style, GraphicsUnit.Pixel)
        Text_c = clone.Text_c
        Text_s = clone.Text_s

        Titolo_t = clone.Titolo_t
        Titolo_a = New StringFormat
        Titolo_a.LineAlignment = clone.Titolo_a.LineAlignment
        Titolo_a.Alignment = clone.Titolo_a.Alignment
        Titolo_f = New Font(clone.Titolo_f.Name, clone.Titolo_f.Size, clone.Titolo_f.Style, GraphicsUnit.Pixel)
        Titolo_c = clone.Titolo_c
        Titolo_s = clone.Titolo_s

        ' The picture is fetched again from file_Images by its key, and rxy must be set here
        ' because the layout divides by it.
        img_h = clone.img_h
        file_Images = clone.file_Images
        If img_h <> "" Then
            img = file_Images.get_img(img_h)
            rxy = img.Height / img.Width
        End If
        Box_b = clone.Box_b
        Box_s = clone.Box_s
        Box_z = clone.Box_z

        ' These services are shared references; the copy and the original use the same instances.
        tts = clone.tts
        conf = clone.conf
        tmp_Font = clone.tmp_Font
        file_Images = clone.file_Images
    End Sub

    ''' <summary>
    ''' Places a new 100 by 100 node on a cascading grid: each call steps 50 right and 50 down, and
    ''' once pp_x reaches 450 a new row starts 170 lower at x = 50.
    ''' </summary>
    Public Function Nuovo(ByVal s As String) As Boolean
        pp_x += 50
        pp_y += 50
        ' Example: with pp_x at 400 the step gives 450, so pp_y_off grows by 170, pp_x resets to
        ' 50 and pp_y jumps to the new row offset.
        If pp_x >= 450 Then
            pp_y_off += 170
            pp_x = 50
            pp_y = pp_y_off
        End If
        loca_x1 = pp_x
        loca_y1 = pp_y
        loca_x2 = 100 + pp_x
        loca_y2 = 100 + pp_y
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)

        Titolo_t = s

        Return True
    End Function

    ''' <summary>
    ''' Parameterless constructor that sets the default look: centred alignment, bold 15-pixel Arial
    ''' title, regular 12-pixel Arial text, a dark grey border 2 wide and a light blue fill.
    ''' </summary>
    Public Sub New()
        SelectPen = New Pen(Color.Black, 1)
        SelectPen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
        Text_a = New StringFormat
        Text_a.LineAlignment = StringAlignment.Center
        Text_a.Alignment = StringAlignment.Center

        Titolo_a = New StringFormat
        Titolo_a.LineAlignment = StringAlignment.Center
        Titolo_a.Alignment = StringAlignment.Center
        ' Fonts use GraphicsUnit.Pixel so that Size can be multiplied by zoom directly when
        ' drawing.
        Titolo_f = New Font("Arial", 15, FontStyle.Bold, GraphicsUnit.Pixel)
        Titolo_c = Color.Black
        Titolo_s = FontStyle.Bold

        Text_f = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Text_c = Color.Black
        Text_s = FontStyle.Regular

        Box_b = Color.FromArgb(60, 60, 60)
        Box_s = Color.FromArgb(206, 231, 255)
        Box_z = 2
    End Sub

    ''' <summary>
    ''' Creates the node from a dragged rectangle, then opens the edit dialog; the result is the
    ''' dialog's flag_ok, so the caller can drop the node when the dialog is not confirmed.
    ''' </summary>
    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        loca_x1 = x
        loca_y1 = y
        loca_x2 = s_x
        loca_y2 = s_y
        ' ordine runs before the size checks, so the widths and heights below are measured from
        ' the corners it leaves.
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        ' These locals hide the tmp_x and tmp_y fields of the same name inside this method.
        Dim tmp_x, tmp_y As Long
        tmp_x = loca_x2 - loca_x1
        tmp_y = loca_y2 - loca_y1
        ' A side shorter than 5 is lengthened by 5, not set to 5; for example, a drag from x 10 to
        ' 12 gives width 2, x2 becomes 17 and the width becomes 7.
        If tmp_y < 5 Then
            loca_y2 += 5
            tmp_y = loca_y2 - loca_y1
        End If
        If tmp_x < 5 Then
            loca_x2 += 5
            tmp_x = loca_x2 - loca_x1
        End If
        ' The dialog gets this node itself as tmp_Node together with the shared services; after
        ' ShowDialog returns the picture is reloaded from img_h.
        Dim tmp_Form As New Form_Nodo
        tmp_Form.tts = tts
        tmp_Form.conf = conf
        tmp_Form.tmp_Font = tmp_Font
        tmp_Form.tmp_Nodo = Me
        tmp_Form.tmp_img = file_Images
        tmp_Form.ShowDialog()
        If img_h <> "" Then
            img = file_Images.get_img(img_h)
            rxy = img.Height / img.Width
        End If
        Nuovo = tmp_Form.flag_ok
        tmp_Form.Dispose()
    End Function

    ''' <summary>
    ''' Draws without selection decorations: it clears setSelect for the duration of one g call and
    ''' then restores the caller's value.
    ''' </summary>
    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        Dim tmp_sel As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = tmp_sel
    End Sub

    ''' <summary>
    ''' Paints the node at screen offset (off_x, off_y) and scale zoom: first the optional handles,
    ''' then the filled box, then the layout pass, the picture and the two texts.
    ''' </summary>
    Public Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        ' Handles sit outside the box: the dashed frame is 4 pixels out, and each 8 by 8 square
        ' touches a corner from outside, matching the zones that mouse tests.
        If setSelect = True Then
            fx1 = off_x + (loca_x1 * zoom)
            fy1 = off_y + (loca_y1 * zoom)
            fx2 = off_x + (loca_x2 * zoom)
            fy2 = off_y + (loca_y2 * zoom)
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


        'differenzio gli spazi da utilizzare
        tmp_q = 0
        ' tmp_n counts the parts present (title, text, picture) and decides how many equal slots
        ' the inner height is split into.
        tmp_n = 0
        ' Model corners are mapped to screen: for example, loca_x1 = 40 at zoom 1.5 and off_x = 10
        ' gives 70.
        zoma_text = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom))
        g.FillRectangle(New SolidBrush(Box_s), zoma_text)
        ' The border scales with zoom: Box_z 2 at zoom 1.5 gives a pen 3 pixels wide.
        g.DrawRectangle(New Pen(Box_b, Box_z * zoom), zoma_text)


        'sposto tutto di 2 per evitare le linee
        zoma_text.X += 2
        zoma_text.Y += 2
        zoma_text.Height -= 4
        zoma_text.Width -= 4
        'conto quali parti sono occupate
        If Titolo_t <> "" Then
            ' The zoomed font is kept in font_tmp1 because the final DrawString reuses it; the
            ' measured size decides whether the title fits its slot.
            font_tmp1 = New Font(Titolo_f.Name, Titolo_f.Size * CSng(zoom), Titolo_f.Style, GraphicsUnit.Pixel)
            textArea1 = g.MeasureString(Titolo_t, font_tmp1)
            tmp_n += 1
        End If
        If Text_t <> "" Then
            font_tmp2 = New Font(Text_f.Name, Text_f.Size * CSng(zoom), Text_f.Style, GraphicsUnit.Pixel)
            textArea2 = g.MeasureString(Text_t, font_tmp2)
            tmp_n += 1
        End If
        ' A picture counts as one part, and its pixel size plays the role of the measured text
        ' size.
        If img_h <> "" Then
            textArea3 = img.Size
            tmp_n += 1
        End If

        'per scrolling
        If tmp_n <> 0 Then
            ' Each part first gets an equal slot; VB "/" gives a Double that is rounded into the
            ' Long, so 97 / 2 = 48.5 becomes 48.
            tmp_div = (zoma_text.Height / tmp_n)
            Dim tb1, tb2, tb3 As Long
            tmp_sca = 0
            tmp_q = 0
            ' Each part that fits adds its spare height (slot minus content minus 4) to tmp_q and
            ' is marked with a value other than -1; each part that does not fit is counted in
            ' tmp_sca and marked -1.
            If Titolo_t <> "" Then
                'è corto?
                If tmp_div > textArea1.Height Then
                    tb1 = CLng(tmp_div - textArea1.Height - 4)
                    tmp_q += tb1
                Else
                    tmp_sca += 1
                    tb1 = -1
                End If
            End If
            If Text_t <> "" Then
                'è corto?
                If tmp_div > textArea2.Height Then
                    tb2 = CLng(tmp_div - textArea2.Height - 4)
                    tmp_q += tb2
                Else
                    tmp_sca += 1
                    tb2 = -1
                End If
            End If
            If img_h <> "" Then
                'è corto?
                If tmp_div > textArea3.Height Then
                    tb3 = CLng(tmp_div - textArea3.Height - 4)
                    tmp_q += tb3
                Else
                    tmp_sca += 1
                    tb3 = -1
                End If
            End If

            'creo la piazzola finale
            Titolo_z = zoma_text
            ' All three zones start as the whole inner area; with a single part they stay that
            ' way, and the StringFormat alignment centres the content.
            Text_z = zoma_text
            img_z = zoma_text

            'posiziono il punto di partenza che si sposterà
            tmp_y = zoma_text.Y

            'posiziono le caselle
            If tmp_sca = 0 Then
                tmp_q = 0
            Else
                tmp_q = CLng(tmp_q / tmp_sca)
            End If
            ' tmp_q now holds the total spare height divided by the number of parts that overflow,
            ' or 0 when none overflow; zones are then stacked from the top of the inner area in
            ' the order title, text, picture.
            If tmp_n <> 1 Then
                If Titolo_t <> "" Then
                    'è corto?
                    If tb1 <> -1 And tmp_q <> 0 Then
                        ' A fitting part shrinks to its content height + 4 and gives up its space,
                        ' while an overflowing part gets the slot plus tmp_q; when nothing
                        ' overflows every part keeps the equal slot. Example: inner height 96,
                        ' title 20 high, text 60 high: slot 48, title spare 24, so the title gets
                        ' 24 and the text 48 + 24 = 72, which fill the 96 exactly.
                        Titolo_z.Height = CInt(textArea1.Height + 4)
                    Else
                        Titolo_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                    End If
                    Titolo_z.Y = CInt(tmp_y)
                    tmp_y = tmp_y + Titolo_z.Height
                End If

                If Text_t <> "" Then
                    'è corto?
                    If tb2 <> -1 And tmp_q <> 0 Then
                        Text_z.Height = CInt(textArea2.Height + 4)
                    Else
                        Text_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                    End If
                    Text_z.Y = CInt(tmp_y)
                    tmp_y = tmp_y + Text_z.Height
                End If

                If img_h <> "" Then
                    'è corto?
                    If tb3 <> -1 And tmp_q <> 0 Then
                        img_z.Height = CInt(textArea3.Height + 4)
                    Else
                        img_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                    End If
                    img_z.Y = CInt(tmp_y)
                    tmp_y = tmp_y + img_z.Height
                End If
            End If


            If img_h <> "" Then
                'immagine
                tmp_x = img_z.Width
                tmp_y = img_z.Height

                ' The zone size is saved before the fit so the offset can centre the picture in
                ' the unused space.
                tmp_x2 = tmp_x
                tmp_y2 = tmp_y
                tmp_xoff = img_z.X
                tmp_yoff = img_z.Y

                ' Fits the picture inside img_z while keeping rxy. Example: zone 200 by 200 and
                ' picture 100 by 50 (rxy 0.5): 200 / 0.5 = 400 > 200, so the height becomes 100
                ' and the picture moves down by (200 - 100) / 2 = 50; the second test, 200 * 0.5 >
                ' 100, is false.
                If tmp_y / rxy > tmp_x Then
                    tmp_y = CLng(tmp_x * rxy)
                    tmp_yoff += ((tmp_y2 - tmp_y) / 2)
                End If
                If tmp_x * rxy > tmp_y Then
                    tmp_x = CLng(tmp_y / rxy)
                    tmp_xoff += ((tmp_x2 - tmp_x) / 2)
                End If
                g.DrawImage(img, tmp_xoff, tmp_yoff, tmp_x, tmp_y)
            End If

            ' Texts are drawn after the picture with the fonts measured earlier, so text can
            ' appear on top of the picture where zones overlap.
            If Titolo_t <> "" Then
                g.DrawString(Titolo_t, font_tmp1, New SolidBrush(Titolo_c), Titolo_z, Titolo_a)
            End If
            If Text_t <> "" Then
                g.DrawString(Text_t, font_tmp2, New SolidBrush(Text_c), Text_z, Text_a)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Outlines r with corners rounded by arcs of diameter d, traced clockwise from the top-left;
    ''' GraphicsPath joins consecutive arcs with straight lines, so only the left edge needs an
    ''' explicit line.
    ''' </summary>
    Public Shared Sub DrawRoundedRectangle(ByRef g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal p As Pen)
        Dim tmp As New GraphicsPath()
        tmp.AddArc(r.X, r.Y, d, d, 180, 90)
        tmp.AddArc(r.X + r.Width - d, r.Y, d, d, 270, 90)
        tmp.AddArc(r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
        tmp.AddArc(r.X, r.Y + r.Height - d, d, d, 90, 90)
        ' d \ 2 is integer division, so for an odd d the left edge stops half a pixel short of
        ' where the top-left arc begins.
        tmp.AddLine(r.X, r.Y + r.Height - d, r.X, r.Y + d \ 2)
        g.DrawPath(p, tmp)
    End Sub

    ''' <summary>
    ''' Draws the dashed preview of a drag in screen coordinates; tag uses the same codes mouse
    ''' returns, and dif is subtracted only from the corners that code moves.
    ''' </summary>
    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        ' Code 1 shifts the whole box; 2 moves the top-left corner, 3 the top and right edges, 4
        ' the left and bottom edges, 5 the bottom-right corner. Example: tag 2 with dif (10, 5)
        ' draws the left edge 10 pixels and the top 5 pixels further toward the origin.
        If tag = 1 Then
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

    ''' <summary>
    ''' Draws the gray rubber band used while a new node is being dragged out; the corners are used
    ''' as given, with no offset or zoom applied.
    ''' </summary>
    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub

    ''' <summary>
    ''' Hit test in model coordinates: 1 strictly inside the box, 2 to 5 for the 8-unit handle
    ''' squares (top-left, top-right, bottom-left, bottom-right), 0 otherwise. All bounds are
    ''' strict, so a point exactly on an edge returns 0.
    ''' </summary>
    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
        If loca_x1 < x And x < loca_x2 And loca_y1 < y And y < loca_y2 Then Return 1
        ' The handle bands lie just outside the box, matching the squares g draws at zoom 1; the
        ' band width stays 8 model units at any zoom.
        If loca_x1 - 8 < x And x < loca_x1 Then
            If loca_y1 - 8 < y And y < loca_y1 Then Return 2
            If loca_y2 < y And y < loca_y2 + 8 Then Return 4
        End If
        If loca_x2 < x And x < loca_x2 + 8 Then
            If loca_y1 - 8 < y And y < loca_y1 Then Return 3
            If loca_y2 < y And y < loca_y2 + 8 Then Return 5
        End If
        Return 0
    End Function

    Public Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        Return 0
    End Function

    ''' <summary>
    ''' Applies a finished drag to the model corners with the same tag codes as g_move; dif is
    ''' multiplied by zoom and added here, whereas g_move subtracts it in screen units, so the
    ''' caller's dif must suit both conventions.
    ''' </summary>
    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
        If tag = 1 Then
            loca_x1 += (dif_x * (zoom))
            loca_y1 += (dif_y * (zoom))
            loca_x2 += (dif_x * (zoom))
            loca_y2 += (dif_y * (zoom))
        ElseIf tag = 2 Then
            loca_x1 += (dif_x * (zoom))
            loca_y1 += (dif_y * (zoom))
        ElseIf tag = 3 Then
            loca_y1 += (dif_y * (zoom))
            loca_x2 += (dif_x * (zoom))
        ElseIf tag = 4 Then
            loca_x1 += (dif_x * (zoom))
            loca_y2 += (dif_y * (zoom))
        ElseIf tag = 5 Then
            loca_x2 += (dif_x * (zoom))
            loca_y2 += (dif_y * (zoom))
        End If
        ' ordine runs after every change, so a resize dragged past the opposite edge goes through
        ' the same step as creation.
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
    End Sub

    ''' <summary>
    ''' Opens the edit dialog on this node in open mode (flag_open True); afterwards the picture and
    ''' rxy are reloaded, since img_h may differ after the dialog.
    ''' </summary>
    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)
        Dim tmp_Form As New Form_Nodo
        tmp_Form.tmp_Font = tmp_Font
        tmp_Form.flag_open = True
        tmp_Form.tmp_Nodo = Me
        tmp_Form.tmp_img = file_Images
        tmp_Form.tts = tts
        tmp_Form.conf = conf
        tmp_Form.ShowDialog()
        If img_h <> "" Then
            img = file_Images.get_img(img_h)
            rxy = img.Height / img.Width
        End If
        tmp_Form.Dispose()
    End Sub

#Region "tts"
    ''' <summary>
    ''' Returns the part found by the last tts_select: the title takes priority, then the text, and
    ''' an empty string when neither was hit.
    ''' </summary>
    Public Function tts_text(ByRef flag As Long) As String
        If box1 = True Then
            Return Titolo_t
        ElseIf box2 = True Then
            Return Text_t
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Set by tts_select and read by tts_text and tts_wort; they tell which part the last selection
    ''' matched.
    ''' </summary>
    Dim box1, box2 As Boolean
    ''' <summary>
    ''' Lays the node out at zoom 1 in model coordinates, paints the box onto g, and passes the
    ''' selection rectangle to SelectTxt for the title and then the text; on a match, o and l
    ''' receive the two values SelectTxt wrote for the part chosen, with the title taking priority.
    ''' </summary>
    Public Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef o As Long, ByRef l As Long, ByVal flag As Long) As Boolean
        ' This early return also ensures at least one part is counted, so the slot division below
        ' never divides by zero.
        If Titolo_t = "" And Text_t = "" Then Return False

        'differenzio gli spazi da utilizzare
        tmp_q = 0
        tmp_n = 0
        ' Unlike g, no offset or zoom is applied here, so x1..y2 are compared against the unzoomed
        ' layout.
        zoma_text = cartRec(loca_x1, loca_y1, loca_x2, loca_y2)
        g.FillRectangle(New SolidBrush(Box_s), zoma_text)
        g.DrawRectangle(New Pen(Box_b, Box_z), zoma_text)

        'sposto tutto di 2 per evitare le linee
        zoma_text.X += 2
        zoma_text.Y += 2
        zoma_text.Height -= 4
        zoma_text.Width -= 4
        'conto quali parti sono occupate
        If Titolo_t <> "" Then
            font_tmp1 = New Font(Titolo_f.Name, Titolo_f.Size, Titolo_f.Style, GraphicsUnit.Pixel)
            textArea1 = g.MeasureString(Titolo_t, font_tmp1)
            tmp_n += 1
        End If
        If Text_t <> "" Then
            font_tmp2 = New Font(Text_f.Name, Text_f.Size, Text_f.Style, GraphicsUnit.Pixel)
            textArea2 = g.MeasureString(Text_t, font_tmp2)
            tmp_n += 1
        End If
        If img_h <> "" Then
            textArea3 = img.Size
            tmp_n += 1
        End If
        'per scrolling
        tmp_div = (zoma_text.Height / tmp_n)
        Dim tb1, tb2, tb3 As Long
        Dim tmp_s, tmp_p, tmp_s2, tmp_p2 As Long
        tmp_sca = 0
        tmp_q = 0
        If Titolo_t <> "" Then
            'è corto?
            If tmp_div > textArea1.Height Then
                tb1 = CLng(tmp_div - textArea1.Height - 4)
                tmp_q += tb1
            Else
                tmp_sca += 1
                tb1 = -1
            End If
        End If
        If Text_t <> "" Then
            'è corto?
            If tmp_div > textArea2.Height Then
                tb2 = CLng(tmp_div - textArea2.Height - 4)
                tmp_q += tb2
            Else
                tmp_sca += 1
                tb2 = -1
            End If
        End If
        If img_h <> "" Then
            'è corto?
            If tmp_div > textArea3.Height Then
                tb3 = CLng(tmp_div - textArea3.Height - 4)
                tmp_q += tb3
            Else
                tmp_sca += 1
                tb3 = -1
            End If
        End If

        'creo la piazzola finale
        Titolo_z = zoma_text
        Text_z = zoma_text
        img_z = zoma_text

        'posiziono il punto di partenza che si sposterà
        tmp_y = zoma_text.Y

        'posiziono le caselle
        If tmp_sca = 0 Then
            tmp_q = 0
        Else
            tmp_q = CLng(tmp_q / tmp_sca)
        End If
        If tmp_n <> 1 Then
            If Titolo_t <> "" Then
                'è corto?
                If tb1 <> -1 And tmp_q <> 0 Then
                    Titolo_z.Height = CInt(textArea1.Height + 4)
                Else
                    Titolo_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                End If
                Titolo_z.Y = CInt(tmp_y)
                tmp_y = tmp_y + Titolo_z.Height
            End If

            If Text_t <> "" Then
                'è corto?
                If tb2 <> -1 And tmp_q <> 0 Then
                    Text_z.Height = CInt(textArea2.Height + 4)
                Else
                    Text_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                End If
                Text_z.Y = CInt(tmp_y)
                tmp_y = tmp_y + Text_z.Height
            End If
        End If

        ' A part left empty is not hit, whatever an earlier selection found in it.
        box1 = False : box2 = False
        If Titolo_t <> "" Then
            font_tmp1 = New Font(Titolo_f.Name, Titolo_f.Size, Titolo_f.Style, GraphicsUnit.Pixel)
            ' The font is rebuilt at unzoomed size so SelectTxt measures the same layout that
            ' tts_select just computed.
            box1 = SelectTxt(x1, y1, x2, y2, tmp_s, tmp_p, Titolo_t, font_tmp1, Titolo_a, Titolo_z, g)
        End If
        If Text_t <> "" Then
            font_tmp2 = New Font(Text_f.Name, Text_f.Size, Text_f.Style, GraphicsUnit.Pixel)
            box2 = SelectTxt(x1, y1, x2, y2, tmp_s2, tmp_p2, Text_t, font_tmp2, Text_a, Text_z, g)
        End If
        If box1 = True Then
            o = tmp_s
            l = tmp_p
            Return True
        ElseIf box2 = True Then
            o = tmp_s2
            l = tmp_p2
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Redraws the node at the given offset and zoom and highlights l characters starting at index
    ''' p in the part that tts_select marked; the highlight is filled before the text is drawn so
    ''' the glyphs stay visible on top.
    ''' </summary>
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        Dim i As Long
        ' One CharacterRange per measurement: each character is measured separately and gets its
        ' own rectangle, so highlighting across line breaks follows the wrapped text.
        Dim char_ranges As New List(Of CharacterRange)

        'differenzio gli spazi da utilizzare
        tmp_q = 0
        tmp_n = 0
        ' This repeats the same layout pass as g, so the highlight rectangles line up with what g
        ' draws at the same zoom.
        zoma_text = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom))
        g.FillRectangle(New SolidBrush(Box_s), zoma_text)
        g.DrawRectangle(New Pen(Box_b, Box_z * zoom), zoma_text)

        'sposto tutto di 2 per evitare le linee
        zoma_text.X += 2
        zoma_text.Y += 2
        zoma_text.Height -= 4
        zoma_text.Width -= 4
        'conto quali parti sono occupate
        If Titolo_t <> "" Then
            font_tmp1 = New Font(Titolo_f.Name, Titolo_f.Size * CSng(zoom), Titolo_f.Style, GraphicsUnit.Pixel)
            textArea1 = g.MeasureString(Titolo_t, font_tmp1)
            tmp_n += 1
        End If
        If Text_t <> "" Then
            font_tmp2 = New Font(Text_f.Name, Text_f.Size * CSng(zoom), Text_f.Style, GraphicsUnit.Pixel)
            textArea2 = g.MeasureString(Text_t, font_tmp2)
            tmp_n += 1
        End If
        If img_h <> "" Then
            textArea3 = img.Size
            tmp_n += 1
        End If
        'per scrolling
        tmp_div = (zoma_text.Height / tmp_n)
        Dim tb1, tb2, tb3 As Long
        tmp_sca = 0
        tmp_q = 0
        If Titolo_t <> "" Then
            'è corto?
            If tmp_div > textArea1.Height Then
                tb1 = CLng(tmp_div - textArea1.Height - 4)
                tmp_q += tb1
            Else
                tmp_sca += 1
                tb1 = -1
            End If
        End If
        If Text_t <> "" Then
            'è corto?
            If tmp_div > textArea2.Height Then
                tb2 = CLng(tmp_div - textArea2.Height - 4)
                tmp_q += tb2
            Else
                tmp_sca += 1
                tb2 = -1
            End If
        End If
        If img_h <> "" Then
            'è corto?
            If tmp_div > textArea3.Height Then
                tb3 = CLng(tmp_div - textArea3.Height - 4)
                tmp_q += tb3
            Else
                tmp_sca += 1
                tb3 = -1
            End If
        End If

        'creo la piazzola finale
        Titolo_z = zoma_text
        Text_z = zoma_text
        img_z = zoma_text

        'posiziono il punto di partenza che si sposterà
        tmp_y = zoma_text.Y

        'posiziono le caselle
        If tmp_sca = 0 Then
            tmp_q = 0
        Else
            tmp_q = CLng(tmp_q / tmp_sca)
        End If
        If tmp_n <> 1 Then
            If Titolo_t <> "" Then
                'è corto?
                If tb1 <> -1 And tmp_q <> 0 Then
                    Titolo_z.Height = CInt(textArea1.Height + 4)
                Else
                    Titolo_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                End If
                Titolo_z.Y = CInt(tmp_y)
                tmp_y = tmp_y + Titolo_z.Height
            End If

            If Text_t <> "" Then
                'è corto?
                If tb2 <> -1 And tmp_q <> 0 Then
                    Text_z.Height = CInt(textArea2.Height + 4)
                Else
                    Text_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                End If
                Text_z.Y = CInt(tmp_y)
                tmp_y = tmp_y + Text_z.Height
            End If

            If img_h <> "" Then
                'è corto?
                If tb3 <> -1 And tmp_q <> 0 Then
                    img_z.Height = CInt(textArea3.Height + 4)
                Else
                    img_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                End If
                img_z.Y = CInt(tmp_y)
                tmp_y = tmp_y + img_z.Height
            End If
        End If


        If img_h <> "" Then
            'immagine
            tmp_x = img_z.Width
            tmp_y = img_z.Height

            tmp_x2 = tmp_x
            tmp_y2 = tmp_y
            tmp_xoff = img_z.X
            tmp_yoff = img_z.Y

            If tmp_y / rxy > tmp_x Then
                tmp_y = CLng(tmp_x * rxy)
                tmp_yoff += ((tmp_y2 - tmp_y) / 2)
            End If
            If tmp_x * rxy > tmp_y Then
                tmp_x = CLng(tmp_y / rxy)
                tmp_xoff += ((tmp_x2 - tmp_x) / 2)
            End If
            g.DrawImage(img, tmp_xoff, tmp_yoff, tmp_x, tmp_y)
        End If
        If Titolo_t <> "" Then
            If box1 = True Then
                Dim tmp_rect As Rectangle
                Dim rangeLocal As Region()
                ' sf refers to the same StringFormat object as Titolo_a, not a copy, so the
                ' measurable range set in the loop remains on Titolo_a afterwards.
                Dim sf As StringFormat = Titolo_a
                ' Indexes are zero-based: with p = 3 and l = 2 the ranges (3, 1) and (4, 1) cover
                ' the fourth and fifth characters.
                For i = 0 To l - 1
                    char_ranges.Clear()
                    char_ranges.Add(New CharacterRange(i + p, 1))
                    sf.SetMeasurableCharacterRanges(char_ranges.ToArray)
                    rangeLocal = g.MeasureCharacterRanges(Titolo_t, font_tmp1, Titolo_z, sf)
                    tmp_rect = Rectangle.Round(rangeLocal(0).GetBounds(g))
                    g.FillRectangle(New SolidBrush(Color_Select), tmp_rect)
                Next
            End If
            g.DrawString(Titolo_t, font_tmp1, New SolidBrush(Titolo_c), Titolo_z, Titolo_a)
        End If
        If Text_t <> "" Then
            If box2 = True Then
                Dim tmp_rect As Rectangle
                Dim rangeLocal As Region()
                Dim sf As StringFormat = Text_a
                For i = 0 To l - 1
                    char_ranges.Clear()
                    char_ranges.Add(New CharacterRange(i + p, 1))
                    sf.SetMeasurableCharacterRanges(char_ranges.ToArray)
                    rangeLocal = g.MeasureCharacterRanges(Text_t, font_tmp2, Text_z, sf)
                    tmp_rect = Rectangle.Round(rangeLocal(0).GetBounds(g))
                    g.FillRectangle(New SolidBrush(Color_Select), tmp_rect)
                Next
            End If
            g.DrawString(Text_t, font_tmp2, New SolidBrush(Text_c), Text_z, Text_a)
        End If
    End Sub

    Public Sub tts_end()
    End Sub
#End Region

    ''' <summary>
    ''' Writes the node to the PDF with the same layout pass at zoom 1, converting each y coordinate
    ''' as pag_y minus y, so the y axis is flipped relative to the screen layout.
    ''' </summary>
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        ' MeasureString needs a Graphics, and a 1 by 1 bitmap provides one without drawing to the
        ' screen.
        Dim g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        ' Corners are passed as pairs with flipped y; for example, with pag_y 842, loca_y1 = 100
        ' becomes 742.
        pdf.AddRettangolo(loca_x1, p.pag_y - loca_y1, loca_x2, p.pag_y - loca_y2, Box_s, Box_b, Box_z)

        'differenzio gli spazi da utilizzare
        tmp_q = 0
        tmp_n = 0
        zoma_text = cartRec(loca_x1, loca_y1, loca_x2, loca_y2)

        'sposto tutto di 2 per evitare le linee
        zoma_text.X += 2
        zoma_text.Y += 2
        zoma_text.Height -= 4
        zoma_text.Width -= 4
        'conto quali parti sono occupate
        If Titolo_t <> "" Then
            font_tmp1 = New Font(Titolo_f.Name, Titolo_f.Size, Titolo_f.Style, GraphicsUnit.Pixel)
            textArea1 = g.MeasureString(Titolo_t, font_tmp1)
            tmp_n += 1
        End If
        If Text_t <> "" Then
            font_tmp2 = New Font(Text_f.Name, Text_f.Size, Text_f.Style, GraphicsUnit.Pixel)
            textArea2 = g.MeasureString(Text_t, font_tmp2)
            tmp_n += 1
        End If
        If img_h <> "" Then
            textArea3 = img.Size
            tmp_n += 1
        End If

        'per scrolling
        If tmp_n <> 0 Then
            tmp_div = (zoma_text.Height / tmp_n)
            Dim tb1, tb2, tb3 As Long
            tmp_sca = 0
            tmp_q = 0
            If Titolo_t <> "" Then
                'è corto?
                If tmp_div > textArea1.Height Then
                    tb1 = CLng(tmp_div - textArea1.Height - 4)
                    tmp_q += tb1
                Else
                    tmp_sca += 1
                    tb1 = -1
                End If
            End If
            If Text_t <> "" Then
                'è corto?
                If tmp_div > textArea2.Height Then
                    tb2 = CLng(tmp_div - textArea2.Height - 4)
                    tmp_q += tb2
                Else
                    tmp_sca += 1
                    tb2 = -1
                End If
            End If
            If img_h <> "" Then
                'è corto?
                If tmp_div > textArea3.Height Then
                    tb3 = CLng(tmp_div - textArea3.Height - 4)
                    tmp_q += tb3
                Else
                    tmp_sca += 1
                    tb3 = -1
                End If
            End If

            'creo la piazzola finale
            Titolo_z = zoma_text
            Text_z = zoma_text
            img_z = zoma_text

            'posiziono il punto di partenza che si sposterà
            tmp_y = zoma_text.Y

            'posiziono le caselle
            If tmp_sca = 0 Then
                tmp_q = 0
            Else
                tmp_q = CLng(tmp_q / tmp_sca)
            End If
            If tmp_n <> 1 Then
                If Titolo_t <> "" Then
                    'è corto?
                    If tb1 <> -1 And tmp_q <> 0 Then
                        Titolo_z.Height = CInt(textArea1.Height + 4)
                    Else
                        Titolo_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                    End If
                    Titolo_z.Y = CInt(tmp_y)
                    tmp_y = tmp_y + Titolo_z.Height
                End If

                If Text_t <> "" Then
                    'è corto?
                    If tb2 <> -1 And tmp_q <> 0 Then
                        Text_z.Height = CInt(textArea2.Height + 4)
                    Else
                        Text_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                    End If
                    Text_z.Y = CInt(tmp_y)
                    tmp_y = tmp_y + Text_z.Height
                End If

                If img_h <> "" Then
                    'è corto?
                    If tb3 <> -1 And tmp_q <> 0 Then
                        img_z.Height = CInt(textArea3.Height + 4)
                    Else
                        img_z.Height = CInt((zoma_text.Height / tmp_n) + tmp_q)
                    End If
                    img_z.Y = CInt(tmp_y)
                    tmp_y = tmp_y + img_z.Height
                End If
            End If

            If img_h <> "" Then
                'immagine
                tmp_x = img_z.Width
                tmp_y = img_z.Height

                tmp_x2 = tmp_x
                tmp_y2 = tmp_y
                tmp_xoff = img_z.X
                tmp_yoff = img_z.Y

                If tmp_y / rxy > tmp_x Then
                    tmp_y = CLng(tmp_x * rxy)
                    tmp_yoff += ((tmp_y2 - tmp_y) / 2)
                End If
                If tmp_x * rxy > tmp_y Then
                    tmp_x = CLng(tmp_y / rxy)
                    tmp_xoff += ((tmp_x2 - tmp_x) / 2)
                End If
                ' The picture is passed by file path rather than as an Image; the y passed is the
                ' flipped bottom edge: with pag_y 842, tmp_yoff 100 and a height of 50 it is 692.
                Dim tmp_path As String = file_Images.get_path(img_h)
                pdf.AddImag(tmp_path, p.pag_y - tmp_yoff - tmp_y, tmp_xoff, tmp_x, tmp_y)
            End If
            If Titolo_t <> "" Then
                ' This overwrites the stored Titolo_z.Y with the flipped value, which is what
                ' salva writes as "Tr" until the next layout pass recomputes it.
                Titolo_z.Y = CInt(p.pag_y - Titolo_z.Y)
                pdf.AddTextBox(Titolo_z, Titolo_t, font2styl(font_tmp1), font_tmp1.Size, Titolo_c, Titolo_a)
            End If
            If Text_t <> "" Then
                Text_z.Y = CInt(p.pag_y - Text_z.Y)
                pdf.AddTextBox(Text_z, Text_t, font2styl(font_tmp2), font_tmp2.Size, Text_c, Text_a)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a font to a TYPE1 value only for the exact name and style pairs listed; any other
    ''' family, or a style with extra flags such as Underline, falls through to plain Arial.
    ''' </summary>
    Public Function font2styl(ByVal f As Font) As TYPE1
        If f.Name = "Arial" And f.Style = FontStyle.Regular Then Return TYPE1.Arial
        If f.Name = "Arial" And f.Style = FontStyle.Bold Then Return TYPE1.Arial_Bold
        If f.Name = "Arial" And f.Style = FontStyle.Italic Then Return TYPE1.Arial_Italic
        If f.Name = "Arial" And f.Style = (FontStyle.Bold Or FontStyle.Italic) Then Return TYPE1.Arial_BoldItalic

        If f.Name = "Courier New" And f.Style = FontStyle.Regular Then Return TYPE1.CourierNew
        If f.Name = "Courier New" And f.Style = FontStyle.Bold Then Return TYPE1.CourierNew_Bold
        If f.Name = "Courier New" And f.Style = FontStyle.Italic Then Return TYPE1.CourierNew_Italic
        If f.Name = "Courier New" And f.Style = (FontStyle.Bold Or FontStyle.Italic) Then Return TYPE1.CourierNew_BoldItalic

        If f.Name = "Times New Roman" And f.Style = FontStyle.Regular Then Return TYPE1.TimesNewRoman
        If f.Name = "Times New Roman" And f.Style = FontStyle.Bold Then Return TYPE1.TimesNewRoman_Bold
        If f.Name = "Times New Roman" And f.Style = FontStyle.Italic Then Return TYPE1.TimesNewRoman_Italic
        If f.Name = "Times New Roman" And f.Style = (FontStyle.Bold Or FontStyle.Italic) Then Return TYPE1.TimesNewRoman_BoldItalic

        Return TYPE1.Arial
    End Function


    ''' <summary>
    ''' Parses a record built by salva: each field is ChrW(22), a two-character tag, its payload and
    ''' a ChrW(20) terminator, and the number passed with each field is its whole length.
    ''' </summary>
    Public Sub apri(ByRef d As String, ByRef l As Long)
        ' a caps the loop at the record's initial length in passes, each pass using up at least
        ' one field or one unknown character run.
        Dim a As Long = Len(d)
        Dim b As Boolean
        ' Both are cleared first so that a record without picture fields opens with no picture and
        ' buff holds only this record's unknown fields.
        buff = "" : img_h = ""
        Do
            b = False

            ' 36 = 3 for ChrW(22) and the tag, 32 for the ID, 1 for the terminator; the coordinate
            ' fields likewise count 3 + 4 + 1 = 8.
            If Left(d, 3) = ChrW(22) & "ID" Then
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                b = True
            End If
            ' Coordinates are read as exactly four characters, matching Format(..., "0000;-000")
            ' in salva. Only values from -999 to 9999 survive a save and load unchanged.
            If Left(d, 3) = ChrW(22) & "x1" Then
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 8)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                b = True
            End If
            ' The border width field counts 3 + 2 + 1 = 6; the colour fields count 3 + 12 + 1 =
            ' 16.
            If Left(d, 3) = ChrW(22) & "bs" Then
                Box_z = Mid(d, 4, 2)
                Ri(d, 6)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "bb" Then
                Box_b = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "bc" Then
                Box_s = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "Tt" Then
                ' Text fields carry a four-digit length, so a field counts 8 + t: 3 for the tag, 4
                ' for the length, t characters of text and 1 terminator; for example "Tt0005Hello"
                ' followed by ChrW(20) counts 13.
                t = Mid(d, 4, 4)
                tmp_text = Mid(d, 8, t)
                ' ChrW(21) in saved text is turned back into a line break, a bare LF when os is
                ' "Unix" and CR LF otherwise.
                If os = "Unix" Then
                    Titolo_t = Replace(tmp_text, ChrW(21), vbLf)
                Else
                    Titolo_t = Replace(tmp_text, ChrW(21), vbCrLf)
                End If
                Ri(d, 8 + t)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "Tf" Then
                t = Mid(d, 4, 4)
                tmp_text = Mid(d, 8, t)
                Titolo_f = str2font(tmp_text)
                Ri(d, 8 + t)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "Tc" Then
                Titolo_c = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "Ts" Then
                ' Two two-digit numbers, the font style and then the horizontal alignment, both
                ' cast from their numeric values.
                Titolo_s = CInt(Mid(d, 4, 2))
                Titolo_a.Alignment = CInt(Mid(d, 6, 2))
                Ri(d, 8)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "Tr" Then
                Titolo_z = str2Rect(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "xt" Then
                t = Mid(d, 4, 4)
                tmp_text = Mid(d, 8, t)
                If os = "Unix" Then
                    Text_t = Replace(tmp_text, ChrW(21), vbLf)
                Else
                    Text_t = Replace(tmp_text, ChrW(21), vbCrLf)
                End If
                Ri(d, 8 + t)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "xf" Then
                t = Mid(d, 4, 4)
                tmp_text = Mid(d, 8, t)
                Text_f = str2font(tmp_text)
                Ri(d, 8 + t)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "xc" Then
                Text_c = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "xs" Then
                Text_s = CInt(Mid(d, 4, 2))
                Text_a.Alignment = CInt(Mid(d, 6, 2))
                Ri(d, 8)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "xr" Then
                Text_z = str2Rect(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            ' The picture is loaded as soon as its key is read, so file_Images must already be set
            ' when apri runs.
            If Left(d, 3) = ChrW(22) & "ih" Then
                img_h = Mid(d, 4, 32)
                img = file_Images.get_img(img_h)
                rxy = img.Height / img.Width
                Ri(d, 36)
                b = True
            End If
            If Left(d, 3) = ChrW(22) & "ir" Then
                img_z = str2Rect(Mid(d, 4, 12))
                Ri(d, 16)
                b = True
            End If
            ' An unrecognised field is copied character by character into buff up to and including
            ' its ChrW(20) terminator.
            If b = False Then
                Do
                    tmp_char = Left(d, 1)
                    Ri(d, 1)
                    buff += tmp_char
                Loop Until tmp_char = ChrW(20)
                b = True
            End If
            a -= 1
        Loop Until Len(d) = 0 Or a = 0
    End Sub


    ''' <summary>
    ''' Builds the full record in a fixed field order; each field ends with ChrW(20), d receives the
    ''' record and l its length, and any unknown fields kept by apri are appended at the end.
    ''' </summary>
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        Dim tmp_f As String
        tmp_file = ""
        ' ID is written without a length, so apri reads exactly 32 characters back.
        tmp_file += ChrW(22) & "ID" & ID & ChrW(20)
        tmp_file += ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        ' "00" writes Box_z with two digits, matching the 2 characters apri reads; for example 2
        ' becomes "02".
        tmp_file += ChrW(22) & "bs" & Format(Box_z, "00") & ChrW(20)
        tmp_file += ChrW(22) & "bb" & Color2str(Box_b) & ChrW(20)
        tmp_file += ChrW(22) & "bc" & Color2str(Box_s) & ChrW(20)

        ' The length prefix counts the normalised text, so it must come from t after
        ' NormalizzazioneTS and not from Titolo_t.
        t = NormalizzazioneTS(Titolo_t)
        ' "0000" limits the length prefix to four digits, which apri reads back exactly.
        tmp_file += ChrW(22) & "Tt" & Format(Len(t), "0000") & t & ChrW(20)
        tmp_f = font2str(Titolo_f)
        tmp_file += ChrW(22) & "Tf" & Format(Len(tmp_f), "0000") & tmp_f & ChrW(20)
        tmp_file += ChrW(22) & "Tc" & Color2str(Titolo_c) & ChrW(20)
        ' t1 and t2 are Shorts filled from enum values; "00" gives the two two-digit fields apri
        ' reads from offsets 4 and 6.
        t1 = CInt(Titolo_s)
        t2 = Titolo_a.Alignment
        tmp_file += ChrW(22) & "Ts" & Format(t1, "00") & Format(t2, "00") & ChrW(20)
        tmp_file += ChrW(22) & "Tr" & Rect2str(Titolo_z) & ChrW(20)

        t = NormalizzazioneTS(Text_t)
        tmp_file += ChrW(22) & "xt" & Format(Len(t), "0000") & t & ChrW(20)
        tmp_f = font2str(Text_f)
        tmp_file += ChrW(22) & "xf" & Format(Len(tmp_f), "0000") & tmp_f & ChrW(20)
        tmp_file += ChrW(22) & "xc" & Color2str(Text_c) & ChrW(20)
        t1 = CInt(Text_s)
        t2 = Text_a.Alignment
        tmp_file += ChrW(22) & "xs" & Format(t1, "00") & Format(t2, "00") & ChrW(20)
        tmp_file += ChrW(22) & "xr" & Rect2str(Text_z) & ChrW(20)
        ' Picture fields are written only when a picture is set. apri clears img_h first, so a
        ' record without them opens with no picture.
        If img_h <> "" Then
            tmp_file += ChrW(22) & "ih" & img_h & ChrW(20)
            tmp_file += ChrW(22) & "ir" & Rect2str(img_z) & ChrW(20)
        End If
        ' Unknown fields from the last apri are placed after all known fields.
        tmp_file += buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub

    ''' <summary>
    ''' Builds the same record as salva and returns it as a string instead of through ByRef
    ''' parameters.
    ''' </summary>
    Public Function salva_srt() As String
        Dim tmp_f As String
        tmp_file = ""
        tmp_file += ChrW(22) & "ID" & ID & ChrW(20)
        tmp_file += ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        tmp_file += ChrW(22) & "bs" & Format(Box_z, "00") & ChrW(20)
        tmp_file += ChrW(22) & "bb" & Color2str(Box_b) & ChrW(20)
        tmp_file += ChrW(22) & "bc" & Color2str(Box_s) & ChrW(20)

        t = NormalizzazioneTS(Titolo_t)
        tmp_file += ChrW(22) & "Tt" & Format(Len(t), "0000") & t & ChrW(20)
        tmp_f = font2str(Titolo_f)
        tmp_file += ChrW(22) & "Tf" & Format(Len(tmp_f), "0000") & tmp_f & ChrW(20)
        tmp_file += ChrW(22) & "Tc" & Color2str(Titolo_c) & ChrW(20)
        t1 = CInt(Titolo_s)
        t2 = Titolo_a.Alignment
        tmp_file += ChrW(22) & "Ts" & Format(t1, "00") & Format(t2, "00") & ChrW(20)
        tmp_file += ChrW(22) & "Tr" & Rect2str(Titolo_z) & ChrW(20)

        t = NormalizzazioneTS(Text_t)
        tmp_file += ChrW(22) & "xt" & Format(Len(t), "0000") & t & ChrW(20)
        tmp_f = font2str(Text_f)
        tmp_file += ChrW(22) & "xf" & Format(Len(tmp_f), "0000") & tmp_f & ChrW(20)
        tmp_file += ChrW(22) & "xc" & Color2str(Text_c) & ChrW(20)
        t1 = CInt(Text_s)
        t2 = Text_a.Alignment
        tmp_file += ChrW(22) & "xs" & Format(t1, "00") & Format(t2, "00") & ChrW(20)
        tmp_file += ChrW(22) & "xr" & Rect2str(Text_z) & ChrW(20)
        If img_h <> "" Then
            tmp_file += ChrW(22) & "ih" & img_h & ChrW(20)
            tmp_file += ChrW(22) & "ir" & Rect2str(img_z) & ChrW(20)
        End If
        tmp_file += buff
        Return tmp_file
    End Function


#Region "chiamate esterne"
    Public Sub NewLocal(ByVal x As Long, ByVal y As Long)
    End Sub
    ''' <summary>
    ''' Converts from position and size to corner pairs without calling ordine, so a negative width
    ''' leaves loca_x2 left of loca_x1.
    ''' </summary>
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub
    ''' <summary>
    ''' The reverse of setRectangle: size is computed as the corner difference, so corners out of
    ''' order give a negative width or height.
    ''' </summary>
    Public Function getRectangle() As Rectangle
        Dim tmp_x, tmp_y As Long
        tmp_x = loca_x2 - loca_x1
        tmp_y = loca_y2 - loca_y1
        Dim tmp_r As Rectangle = New Rectangle(loca_x1, loca_y1, tmp_x, tmp_y)
        Return tmp_r
    End Function
#End Region
End Class
