''' <summary>
''' Keeps a table drawn on a page: a rectangle in document units split by column and row dividers
''' stored as fractions of its width and height, with Cellula objects placed in the cells by column
''' and row index. Nuovo creates it from a mouse drag and a settings dialog, and g, tts_wort and
''' PDFout each lay out the same cell rectangles from the dividers and hand each rectangle to its
''' cell. mouse turns a point into a tag code, g_move previews a drag for that tag and sets bool_z,
''' and move applies the drag, so for divider drags g_move must run before move. apri and salva
''' convert the whole state to and from a marked text record, carrying unknown fields through buff.
''' </summary>
Public Class widget_tabella
    Public ver As Long
    Public Const t_obj As String = "ta"
    Public file_Images As Class_Images
    Public tts As SintesiVocale

    ''' <summary>
    ''' Number of columns. apri keeps it at Arr_c.Count + 1, and Nuovo and DoubleClick rebuild Arr_c
    ''' from it as c - 1 evenly spaced dividers.
    ''' </summary>
    Public c As Long
    ''' <summary>
    ''' Number of rows, kept in step with Arr_r in the same way as c is with Arr_c.
    ''' </summary>
    Public r As Long
    ''' <summary>
    ''' Line width in document units. g scales it by zoom, PDFout uses it unscaled, and salva writes
    ''' it as two digits.
    ''' </summary>
    Public s As Long
    ''' <summary>
    ''' Background fill of the whole table, painted before the cells.
    ''' </summary>
    Public color_sf As Color
    ''' <summary>
    ''' Colour of the outer border and of the divider lines.
    ''' </summary>
    Public color_br As Color
    ''' <summary>
    ''' Column divider positions as fractions of the table width, in increasing order and one fewer
    ''' than the column count; four equal columns give 0.25, 0.5, 0.75.
    ''' </summary>
    Private Arr_c As New ArrayList()
    ''' <summary>
    ''' Row divider positions as fractions of the table height, kept by the same rules as Arr_c.
    ''' </summary>
    Private Arr_r As New ArrayList()
    ''' <summary>
    ''' Cellula objects, each placed by its ac column and ar row index; index k spans from divider k
    ''' - 1, or the left or top edge, to divider k, or the right or bottom edge.
    ''' </summary>
    Private Arr_obj As New ArrayList()
    Public ID As String
    ''' <summary>
    ''' When true, g also draws the dashed outline and the drag handles; g_preview clears it for the
    ''' length of its draw.
    ''' </summary>
    Public setSelect As Boolean = False
    ''' <summary>
    ''' Corners in document units. The width and height arithmetic throughout assumes x1 &lt;= x2
    ''' and y1 &lt;= y2, which is why ordine is called after each change.
    ''' </summary>
    Dim loca_x1, loca_y1 As Long
    Dim loca_x2, loca_y2 As Long

    'mouse
    Dim zoma_text As Rectangle
    ''' <summary>
    ''' Dashed pen used for selection outlines and for the drag previews in g_move.
    ''' </summary>
    Dim SelectPen As New Pen(Color.Black, 1) With {.DashStyle = Drawing2D.DashStyle.Dash}

    ''' <summary>
    ''' Screen corners from the last g or tts_wort call; tts_select overwrites them with document
    ''' coordinates.
    ''' </summary>
    Private fx1, fy1, fx2, fy2 As Long
    ''' <summary>
    ''' Brush and pen are rebuilt on every draw from color_sf, color_br and s * zoom.
    ''' </summary>
    Private co As Brush
    Private cp As Pen

    ''' <summary>
    ''' Copies another table by writing it with salva_srt and reading that text back with apri, so
    ''' the cells and dividers are new objects. The copy is then shifted by pp_x and pp_y after 20
    ''' is added to each, and it gets a fresh ID because apri copied the original one.
    ''' </summary>
    Public Sub New(ByVal clone As widget_tabella)
        file_Images = clone.file_Images
        tts = clone.tts
        Dim tmp_str As String = clone.salva_srt()
        Me.apri(tmp_str, Len(tmp_str))
        pp_x += 20
        pp_y += 20
        loca_x1 += pp_x
        loca_y1 += pp_y
        loca_x2 += pp_x
        loca_y2 += pp_y
        ID = RandomMD5()
    End Sub
    Public Sub New()
        ID = RandomMD5()
    End Sub
    ''' <summary>
    ''' Creates the table from a mouse drag given in document units and opens the settings dialog
    ''' modally. It then spaces the dividers evenly from the c and r that are set at that point and
    ''' returns the dialog's flag_s.
    ''' </summary>
    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        loca_x1 = x : loca_y1 = y
        loca_x2 = s_x : loca_y2 = s_y
        'controllo ordine coordinate click mouse
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        Dim w As Long = loca_x2 - loca_x1
        Dim h As Long = loca_y2 - loca_y1
        'correzzione pixel
        If h < 5 Then
            loca_y2 += 5
            h = loca_y2 - loca_y1
        End If
        If w < 5 Then
            loca_x2 += 5
            w = loca_x2 - loca_x1
        End If
        ' The dialog receives this widget, and c and r must be set by the time ShowDialog returns,
        ' since the loops below read them.
        Dim ft As New Form_Tabella
        ft.Tabella_s = Me

        ft.ShowDialog()

        ' With c = 4, Arr_c becomes 0.25, 0.5, 0.75; a c of 1 or less adds no divider. The
        ' dividers are added whatever flag_s the dialog returns.
        For i As Long = 1 To c - 1
            Arr_c.Add(1 / c * i)
        Next
        For i As Long = 1 To r - 1
            Arr_r.Add(1 / r * i)
        Next

        Nuovo = ft.flag_s
        ft.Dispose()
    End Function

    ''' <summary>
    ''' Draws without selection marks by clearing setSelect around the g call and restoring it
    ''' afterwards.
    ''' </summary>
    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        Dim tmp_select As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = tmp_select
    End Sub

    ''' <summary>
    ''' Draws the table at the screen position off + coordinate * zoom. Selection marks come first
    ''' when setSelect is set, then the background, each cell inside its rectangle, the divider
    ''' lines and finally the border, so the lines stay on top of cell content.
    ''' </summary>
    Public Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        fx1 = off_x + (loca_x1 * zoom)
        fy1 = off_y + (loca_y1 * zoom)
        fx2 = off_x + (loca_x2 * zoom)
        fy2 = off_y + (loca_y2 * zoom)

        Dim loca_y As Long
        Dim loca_x As Long
        If setSelect Then
            ' The dashed outline sits 4 pixels outside the table, and each corner handle is an 8
            ' by 8 square just outside its corner; at zoom 1 these match the 8-unit zones that
            ' mouse tests.
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_text)
            'disegno ancore
            'ang sup asx
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)
            'ang inf asx
            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)
            'ang sup dsx
            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)
            'ang inf dsx
            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)

            ' Row handles sit on the left edge and column handles on the top edge, each centred on
            ' its divider by the -4 offset.
            zoma_text = cartRec(fx1, fy1, fx2, fy2)
            'linee coordinate verticali
            For i As Long = 0 To Arr_r.Count - 1
                ' With a height of 200 and Arr_r(0) = 0.5, the handle centre is 100 pixels below
                ' the top.
                loca_y = zoma_text.Height * Arr_r(i)
                g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 4 + loca_y, 8, 8)
                g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 4 + loca_y, 8, 8)
            Next
            'linee coordinate orizontali
            For i As Long = 0 To Arr_c.Count - 1
                loca_x = zoma_text.Width * Arr_c(i)
                g.FillRectangle(Brushes.White, fx1 - 4 + loca_x, fy1 - 8, 8, 8)
                g.DrawRectangle(Pens.Black, fx1 - 4 + loca_x, fy1 - 8, 8, 8)
            Next
        End If
        co = New SolidBrush(color_sf)
        cp = New Pen(color_br, s * zoom)
        ' After this line zoma_text holds the table in screen pixels, and DoubleClick later scales
        ' its point to this size.
        zoma_text = cartRec(fx1, fy1, fx2, fy2)
        g.FillRectangle(co, zoma_text)

        'mod rett col sfondo
        Dim c1, c2 As Long
        Dim r1, r2 As Long
        Dim tts_c As Long
        Dim tts_r As Long

        ' Each cell's rectangle runs from the divider before it to the divider after it, with the
        ' table edges used at index 0 and at index Count. With Arr_c 0.25, 0.5, 0.75, a width of
        ' 200 and fx1 = 10, column 1 spans 60 to 110 and column 3 spans 160 to 210.
        For i As Long = 0 To Arr_obj.Count - 1
            tts_r = Arr_obj(i).ar
            tts_c = Arr_obj(i).ac
            ' Cells whose index lies past the last column or row stay in Arr_obj but are not
            ' drawn.
            If tts_r <= Arr_r.Count And tts_c <= Arr_c.Count Then
                If tts_c = 0 Then
                    c1 = fx1
                    If Arr_c.Count = 0 Then
                        c2 = zoma_text.Width + fx1
                    Else
                        c2 = zoma_text.Width * Arr_c(0) + fx1
                    End If
                Else
                    If tts_c = Arr_c.Count Then
                        c1 = zoma_text.Width * Arr_c(tts_c - 1) + fx1
                        c2 = zoma_text.Width + fx1
                    Else
                        c1 = zoma_text.Width * Arr_c(tts_c - 1) + fx1
                        c2 = zoma_text.Width * Arr_c(tts_c) + fx1
                    End If
                End If
                If tts_r = 0 Then
                    r1 = fy1
                    If Arr_r.Count = 0 Then
                        r2 = zoma_text.Height + fy1
                    Else
                        r2 = zoma_text.Height * Arr_r(0) + fy1
                    End If
                Else
                    If tts_r = Arr_r.Count Then
                        r1 = zoma_text.Height * Arr_r(tts_r - 1) + fy1
                        r2 = zoma_text.Height + fy1
                    Else
                        r1 = zoma_text.Height * Arr_r(tts_r - 1) + fy1
                        r2 = zoma_text.Height * Arr_r(tts_r) + fy1
                    End If
                End If

                'disegno tts sfondo
                Arr_obj(i).g(g, c1, r1, c2, r2, zoom)
            End If
        Next
        'linee Tabella
        'linee coordinate verticali
        For i As Long = 0 To Arr_r.Count - 1
            loca_y = zoma_text.Height * Arr_r(i)
            g.DrawLine(cp, fx1, fy1 + loca_y, fx2, fy1 + loca_y)
        Next
        'linee coordinate orizontali
        For i As Long = 0 To Arr_c.Count - 1
            loca_x = zoma_text.Width * Arr_c(i)
            g.DrawLine(cp, fx1 + loca_x, fy1, fx1 + loca_x, fy2)
        Next
        'Disegno Rett
        g.DrawRectangle(cp, zoma_text)
    End Sub
    ''' <summary>
    ''' Draws the preview of a drag in progress, subtracting the screen offsets dif_x and dif_y from
    ''' the moved edges. Tag 1 moves the whole rectangle, and tags 2 to 5 move a single corner: 2
    ''' top-left, 3 top-right, 4 bottom-left and 5 bottom-right.
    ''' </summary>
    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        ' tmp_x and tmp_y keep the current width and height for the divider cases. bool_z is reset
        ' so that move ignores a divider drag unless this call accepts it.
        tmp_x = (loca_x2 - loca_x1) : tmp_y = (loca_y2 - loca_y1)
        bool_z = False
        If 1 <= tag And tag <= 5 Then
            If tag = 1 Then
                zoma_text = cartRec(off_x + (loca_x1 * zoom) - dif_x, _
                                    off_y + (loca_y1 * zoom) - dif_y, _
                                    off_x + (loca_x2 * zoom) - dif_x, _
                                    off_y + (loca_y2 * zoom) - dif_y)
            ElseIf tag = 2 Then
                zoma_text = cartRec(off_x + (loca_x1 * zoom) - dif_x, _
                                    off_y + (loca_y1 * zoom) - dif_y, _
                                    off_x + (loca_x2 * zoom), _
                                    off_y + (loca_y2 * zoom))
            ElseIf tag = 3 Then
                zoma_text = cartRec(off_x + (loca_x1 * zoom), _
                                    off_y + (loca_y1 * zoom) - dif_y, _
                                    off_x + (loca_x2 * zoom) - dif_x, _
                                    off_y + (loca_y2 * zoom))
            ElseIf tag = 4 Then
                zoma_text = cartRec(off_x + (loca_x1 * zoom) - dif_x, _
                                    off_y + (loca_y1 * zoom), _
                                    off_x + (loca_x2 * zoom), _
                                    off_y + (loca_y2 * zoom) - dif_y)
            ElseIf tag = 5 Then
                zoma_text = cartRec(off_x + (loca_x1 * zoom), _
                                    off_y + (loca_y1 * zoom), _
                                    off_x + (loca_x2 * zoom) - dif_x, _
                                    off_y + (loca_y2 * zoom) - dif_y)
            End If
            g.DrawRectangle(SelectPen, zoma_text)
        ElseIf 10 <= tag And tag < 110 Then 'colonne tabella
            tmp_tag = tag - 10
            Dim lim_2, lim_1 As Long
            Dim rr1 As Long = off_x + (tmp_x * Arr_c(tmp_tag) + loca_x1) * zoom - dif_x
            'coord. cella diminuita dimensione col. precedente
            If tmp_tag = 0 Then
                lim_1 = off_x + loca_x1 * zoom
                If Arr_c.Count = 1 Then
                    lim_2 = off_x + loca_x2 * zoom
                Else
                    lim_2 = off_x + (tmp_x * Arr_c(1) + loca_x1) * zoom
                End If
            Else
                ' The lower limit of the last divider is divider Count - 2; a single divider is
                ' handled by the branch above.
                If tmp_tag + 1 = Arr_c.Count Then
                    lim_1 = off_x + (tmp_x * Arr_c(Arr_c.Count - 2) + loca_x1) * zoom
                    lim_2 = off_x + loca_x2 * zoom
                Else
                    lim_1 = off_x + (tmp_x * Arr_c(tmp_tag - 1) + loca_x1) * zoom
                    lim_2 = off_x + (tmp_x * Arr_c(tmp_tag + 1) + loca_x1) * zoom
                End If
            End If
            ' bool_z records that the new position is valid, and move reads it to decide whether
            ' to apply the drag.
            If lim_1 < rr1 And rr1 < lim_2 Then
                bool_z = True
                g.DrawLine(SelectPen, rr1, off_y + (loca_y1 * zoom), rr1, off_y + (loca_y2 * zoom))
            End If
        ElseIf 110 <= tag And tag < 210 Then 'righe tabella
            tmp_tag = tag - 110
            Dim lim_2, lim_1 As Long
            Dim rr1 As Long = off_y + (tmp_y * Arr_r(tmp_tag) + loca_y1) * zoom - dif_y
            If tmp_tag = 0 Then
                lim_1 = off_y + loca_y1 * zoom
                If Arr_r.Count = 1 Then
                    lim_2 = off_y + loca_y2 * zoom
                Else
                    lim_2 = off_y + (tmp_y * Arr_r(1) + loca_y1) * zoom
                End If
            Else
                If tmp_tag + 1 = Arr_r.Count Then
                    lim_1 = off_y + (tmp_y * Arr_r(Arr_r.Count - 2) + loca_y1) * zoom
                    lim_2 = off_y + loca_y2 * zoom
                Else
                    lim_1 = off_y + (tmp_y * Arr_r(tmp_tag - 1) + loca_y1) * zoom
                    lim_2 = off_y + (tmp_y * Arr_r(tmp_tag + 1) + loca_y1) * zoom
                End If
            End If
            If lim_1 < rr1 And rr1 < lim_2 Then
                bool_z = True
                g.DrawLine(SelectPen, off_x + (loca_x1 * zoom), rr1, off_x + (loca_x2 * zoom), rr1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the gray rectangle for the drag that creates a table, at the coordinates given.
    ''' </summary>
    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub

    ''' <summary>
    ''' Shared between g_move and move: the index of the divider being dragged, the table width and
    ''' height, and whether the last preview accepted the divider position.
    ''' </summary>
    Private tmp_tag As Long
    Private tmp_x, tmp_y As Long
    Private bool_z As Boolean

    ''' <summary>
    ''' Hit-tests a point in document units. It returns 0 outside the table plus an 8-unit margin, 2
    ''' to 5 for the corner handles, 10 + i on column divider i, 110 + i on row divider i, and 1
    ''' anywhere else inside. Corners are tested before dividers, and column dividers before row
    ''' dividers.
    ''' </summary>
    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
        Dim loc_w, loc_h As Long
        loc_w = (loca_x2 - loca_x1) : loc_h = (loca_y2 - loca_y1)
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then
            'cell agg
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
            Dim loca_x As Long
            For i As Long = 0 To Arr_c.Count - 1
                ' A divider counts as hit within 4 units either side: with x1 = 100, a width of
                ' 200 and Arr_c(0) = 0.5, any x from 197 to 203 returns 10.
                loca_x = loc_w * Arr_c(i) + loca_x1
                If loca_x - 4 < x And x < loca_x + 4 Then
                    Return 10 + i
                End If
            Next
            Dim loca_y As Long
            For i As Long = 0 To Arr_r.Count - 1
                loca_y = loc_h * Arr_r(i) + loca_y1
                If loca_y - 4 < y And y < loca_y + 4 Then
                    Return 110 + i
                End If
            Next
            Return 1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Area overload that reports no hit for any rectangle.
    ''' </summary>
    Public Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        Return 0
    End Function

    ''' <summary>
    ''' Applies a drag to the stored geometry, with the offsets scaled by zoom. Tags 1 to 5 shift
    ''' the same edges that g_move previews. A divider tag turns the divider into a length, adds the
    ''' offset and stores the result as a new fraction.
    ''' </summary>
    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, _
                    ByVal zoom As Decimal, ByVal tag As String)
        If tag = 1 Then
            loca_x1 += dif_x * zoom
            loca_y1 += dif_y * zoom
            loca_x2 += dif_x * zoom
            loca_y2 += dif_y * zoom
        ElseIf tag = 2 Then
            loca_x1 += dif_x * zoom
            loca_y1 += dif_y * zoom
        ElseIf tag = 3 Then
            loca_y1 += dif_y * zoom
            loca_x2 += dif_x * zoom
        ElseIf tag = 4 Then
            loca_x1 += dif_x * zoom
            loca_y2 += dif_y * zoom
        ElseIf tag = 5 Then
            loca_x2 += dif_x * zoom
            loca_y2 += dif_y * zoom
        ElseIf 10 <= tag And tag < 110 And bool_z Then
            tmp_tag = tag - 10
            Dim lu As Long = loca_x2 - loca_x1 'lung uni
            Dim li1 As Long = lu * Arr_c(tmp_tag)
            Dim li2 As Long = li1 + dif_x * zoom
            Arr_c(tmp_tag) = li2 / lu
        ElseIf 110 <= tag And tag < 210 And bool_z Then
            tmp_tag = tag - 110
            Dim lu As Long = loca_y2 - loca_y1 'lung uni
            Dim li1 As Long = lu * Arr_r(tmp_tag)
            Dim li2 As Long = li1 + dif_y * zoom
            Arr_r(tmp_tag) = li2 / lu
        End If
        ' ordine is called again here because a corner drag can cross the opposite edge.
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
    End Sub

    ''' <summary>
    ''' Finds the cell under a point and reads that cell's modific. If no cell object sits there, it
    ''' creates a Cellula at that position through Nuovo.
    ''' </summary>
    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)
        Dim pos_c, pos_r, ar1 As Long
        x = (x - loca_x1) * zoma_text.Width / (loca_x2 - loca_x1)
        y = (y - loca_y1) * zoma_text.Height / (loca_y2 - loca_y1)
        Logger.Log("tabelle", "Double Click " & x & " " & y, 127)
        Dim ce As Cellula
        Dim modific As Short
        Dim sc2 As Long
        Dim ac1 As Long = 0
        Dim sr2 As Long
        ' The cell search uses the size stored in zoma_text by the last draw, so the table must
        ' have been drawn first; x and y above are scaled to that size. A point on a divider or
        ' outside every cell leaves pos_c and pos_r at 0, which targets cell 0, 0.
        For i As Long = 0 To Arr_c.Count
            If i = Arr_c.Count Then
                sc2 = zoma_text.Width
            Else
                sc2 = zoma_text.Width * Arr_c(i)
            End If

            ' Only the column that contains x enters the row scan; ar1 starts at 0 and rises with
            ' each row boundary.
            If ac1 < x And x < sc2 Then
                For ii As Long = 0 To Arr_r.Count
                    If ii = Arr_r.Count Then
                        sr2 = zoma_text.Height
                    Else
                        sr2 = zoma_text.Height * Arr_r(ii)
                    End If

                    If ar1 < y And y < sr2 Then
                        pos_c = i
                        pos_r = ii
                        Exit For
                    End If
                    ar1 = sr2
                Next
            End If
            ac1 = sc2
        Next
        Logger.Log("tabelle", "Posizione " & pos_c & " " & pos_r, 127)

        ' The first cell whose pos accepts the position receives the tts object. A modific of 2
        ' spaces all dividers evenly again from c and r, which discards any dragged positions.
        For i As Long = 0 To Arr_obj.Count - 1
            If Arr_obj(i).pos(pos_c, pos_r) Then
                Arr_obj(i).tts = tts
                modific = Arr_obj(i).modific
                If modific = 2 Then
                    Arr_c.Clear()
                    Arr_r.Clear()
                    For n As Long = 1 To c - 1
                        Arr_c.Add(1 / c * n)
                    Next
                    For n As Long = 1 To r - 1
                        Arr_r.Add(1 / r * n)
                    Next
                End If
                Exit Sub
            End If
        Next

        ' Here no cell exists at the position yet, so a new Cellula gets the shared objects and
        ' this table. Nuovo returning 1 keeps the cell, 2 keeps nothing but re-spaces the
        ' dividers, and any other value discards it.
        ce = New Cellula
        ce.tts = tts
        ce.wtab = Me
        ce.file_Images = file_Images
        modific = ce.Nuovo(pos_c, pos_r)
        If modific = 1 Then
            Arr_obj.Add(ce)
        ElseIf modific = 2 Then
            Arr_c.Clear()
            Arr_r.Clear()
            For n As Long = 1 To c - 1
                Arr_c.Add(1 / c * n)
            Next
            For n As Long = 1 To r - 1
                Arr_r.Add(1 / r * n)
            Next
        End If
    End Sub

    Dim tmp_file As String
    ''' <summary>
    ''' Holds the fields apri did not recognise, each ending in Chr(20); salva appends them
    ''' unchanged so they survive a load and a save.
    ''' </summary>
    Dim buff As String 'text buffer

    ''' <summary>
    ''' Reads a record written by salva. Each field is Chr(22), a two-letter tag, a value and a
    ''' Chr(20) terminator, and every known tag has either a fixed length or a length prefix that
    ''' sets how far to advance. All lists and buff are cleared first, so loading replaces the
    ''' current content.
    ''' </summary>
    Public Sub apri(ByRef d As String, ByRef l As Long)
        Dim misd As Long = Len(d)
        Arr_c.Clear() : Arr_r.Clear() : Arr_obj.Clear() : buff = ""
        ' One pass can consume several fields, since each test looks at the text left by the one
        ' before. misd starts at the record length and drops by one per pass, which bounds the
        ' loop.
        Do
            Dim tmp_flag As Boolean = False
            If Left(d, 3) = Chr(22) & "ID" Then
                ' ID is read as exactly 32 characters. The 36 passed on covers the 3 marker and
                ' tag characters, those 32 characters and the terminator.
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "x1" Then
                ' Coordinates are fixed four-character fields written with "0000;-000", so they
                ' read back correctly only within -999 to 9999.
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If

            ' Colours are 12-character fields converted by str2Color; 3 + 12 + 1 gives 16.
            If Left(d, 3) = Chr(22) & "cb" Then
                color_br = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "sb" Then
                color_sf = str2Color(Mid(d, 4, 12))
                co = New SolidBrush(color_sf)
                Ri(d, 16)
                tmp_flag = True
            End If

            If Left(d, 3) = Chr(22) & "cs" Then
                ' The line width takes two digits, so it ranges from 0 to 99.
                s = Mid(d, 4, 2)
                Ri(d, 6)
                tmp_flag = True
            End If

            Dim lung As Long
            ' Divider lists carry a three-digit length, so 7 + lung spans the marker, tag, length,
            ' data and terminator. c is then set to the divider count plus one.
            If Left(d, 3) = Chr(22) & "vc" Then
                lung = Mid(d, 4, 3)
                tab_Str2Arr(Mid(d, 7, lung), Arr_c)
                c = Arr_c.Count + 1
                Ri(d, 7 + lung)
                tmp_flag = True
            End If
            If Left(d, 3) = Chr(22) & "vr" Then
                lung = Mid(d, 4, 3)
                tab_Str2Arr(Mid(d, 7, lung), Arr_r)
                r = Arr_r.Count + 1
                Ri(d, 7 + lung)
                tmp_flag = True
            End If

            ' Cell data has a five-digit length prefix, which gives 9 + lung.
            If Left(d, 3) = Chr(22) & "dc" Then
                lung = Mid(d, 4, 5)
                cel_Str2Arr(Mid(d, 9, lung), Arr_obj)
                Ri(d, 9 + lung)
                tmp_flag = True
            End If

            ' For an unknown field, characters up to and including the next Chr(20) go into buff
            ' so that salva can write them back.
            If Not tmp_flag Then
                Dim x As Char
                Do
                    x = Left(d, 1)
                    Ri(d, 1)
                    buff += x
                    If x = Chr(20) Then Exit Do
                Loop

                tmp_flag = True
            End If
            misd -= 1
        Loop Until Len(d) = 0 Or misd = 0
    End Sub
    ''' <summary>
    ''' Writes the table as the record apri reads, in this order: ID, the four corners, the two
    ''' colours, the line width, the column and row dividers, the cells, and then buff. d receives
    ''' the text and l its length.
    ''' </summary>
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        tmp_file = ""
        tmp_file += Chr(22) & "ID" & ID & Chr(20)

        ' The format "0000;-000" keeps negative values at four characters, so 42 becomes 0042 and
        ' -5 becomes -005; this matches apri's fixed four-character read.
        tmp_file += Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file += Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file += Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file += Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        tmp_file += Chr(22) & "cb" & Color2str(color_br) & Chr(20)
        tmp_file += Chr(22) & "sb" & Color2str(color_sf) & Chr(20)

        tmp_file += Chr(22) & "cs" & Format(s, "00") & Chr(20)

        Dim tmp_str As String
        tmp_str = tab_Arr2Str(Arr_c)
        ' The divider text length must fit in three digits and the cell text length in five,
        ' because apri reads those widths.
        tmp_file += Chr(22) & "vc" & Format(Len(tmp_str), "000") & tmp_str & Chr(20)

        tmp_str = tab_Arr2Str(Arr_r)
        tmp_file += Chr(22) & "vr" & Format(Len(tmp_str), "000") & tmp_str & Chr(20)

        tmp_str = cel_Arr2Str(Arr_obj)
        tmp_file += Chr(22) & "dc" & Format(Len(tmp_str), "00000") & tmp_str & Chr(20)

        tmp_file += buff

        d = tmp_file
        l = Len(tmp_file)
    End Sub
    ''' <summary>
    ''' Builds the same record as salva and returns it. The clone constructor uses it, so the two
    ''' must stay alike field for field.
    ''' </summary>
    Public Function salva_srt() As String
        tmp_file = ""
        tmp_file += Chr(22) & "ID" & ID & Chr(20)

        tmp_file += Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file += Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file += Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file += Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        tmp_file += Chr(22) & "cb" & Color2str(color_br) & Chr(20)
        tmp_file += Chr(22) & "sb" & Color2str(color_sf) & Chr(20)

        tmp_file += Chr(22) & "cs" & Format(s, "00") & Chr(20)

        Dim tmp_str As String
        tmp_str = tab_Arr2Str(Arr_c)
        tmp_file += Chr(22) & "vc" & Format(Len(tmp_str), "000") & tmp_str & Chr(20)

        tmp_str = tab_Arr2Str(Arr_r)
        tmp_file += Chr(22) & "vr" & Format(Len(tmp_str), "000") & tmp_str & Chr(20)

        tmp_str = cel_Arr2Str(Arr_obj)
        tmp_file += Chr(22) & "dc" & Format(Len(tmp_str), "00000") & tmp_str & Chr(20)

        tmp_file += buff

        Return tmp_file
    End Function

    ''' <summary>
    ''' Encodes the fractions as a digit-count prefix 3 followed by three digits each. 0.25 formats
    ''' as 0.250, Mid drops the first two characters and 250 is appended, so 0.25, 0.5 gives
    ''' 3250500. Values are expected below 1, because only the leading "0." is dropped.
    ''' </summary>
    Public Function tab_Arr2Str(ByVal Arr As ArrayList) As String
        '3 separatore
        Dim out As String = "3"

        For i As Long = 0 To Arr.Count - 1
            out += Mid(Format(Arr(i), "0.000"), 3)
        Next
        Return out
    End Function
    ''' <summary>
    ''' Reverses tab_Arr2Str. The first digit gives the width of each number and its power of ten
    ''' gives the scale, so 3250500 yields 250 and 500, added as 0.25 and 0.5. The values are added
    ''' to Arr, which apri clears beforehand.
    ''' </summary>
    Public Sub tab_Str2Arr(ByVal Str As String, ByRef Arr As ArrayList)
        'lung delle cifre
        Dim n_cifre As Long = Mid(Str, 1, 1)
        Dim scala As Long = 10 ^ n_cifre
        Ri(Str, 1)
        Dim s As String

        Dim provv As Long
        s = Str
        ' Text holding only the prefix, as written for a single column or row, adds nothing.
        If Len(s) = 0 Then Exit Sub
        Do
            provv = Mid(s, 1, n_cifre)
            Arr.Add(provv / scala)
            Ri(s, n_cifre)
        Loop Until Len(s) = 0
    End Sub

    ''' <summary>
    ''' Joins each cell's own salva output, each preceded by its length in five digits, so the
    ''' reader can split the cells without looking inside them.
    ''' </summary>
    Public Function cel_Arr2Str(ByVal Arr As ArrayList) As String
        Dim tmp_str As String = ""
        Dim test As String = ""
        Dim tts_lung As Long
        For i As Long = 0 To Arr.Count - 1
            test = ""
            tts_lung = 0
            'chiamo la cella func salva x vedere chè serve
            Arr(i).salva(test, tts_lung)
            tmp_str += Format(tts_lung, "00000") & test
        Next
        Return tmp_str
    End Function

    ''' <summary>
    ''' Splits that text by reading a five-digit length, giving that many characters to a new
    ''' Cellula's apri and then moving past 5 + length. For example, 00012 followed by 12 characters
    ''' is one cell.
    ''' </summary>
    Public Sub cel_Str2Arr(ByVal Str As String, ByRef Arr As ArrayList)
        If Len(Str) = 0 Then Exit Sub
        Do
            Dim tts_lung As Long
            tts_lung = Mid(Str, 1, 5)

            Dim tmp_text As String = Mid(Str, 6, tts_lung)
            Dim ce As New Cellula

            ' Loaded cells get file_Images and their table here; tts is handed to a cell when it
            ' is double-clicked.
            ce.file_Images = file_Images
            ce.wtab = Me
            ce.apri(tmp_text)
            Arr.Add(ce)
            Ri(Str, 5 + tts_lung)
        Loop Until Len(Str) = 0
    End Sub

    ''' <summary>
    ''' Width and height are added to the position to give the far corner.
    ''' </summary>
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X : loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub

    ''' <summary>
    ''' Returns the corners as a position and size in document units.
    ''' </summary>
    Public Function getRectangle() As Rectangle
        Dim loc_w, loc_h As Long
        loc_w = (loca_x2 - loca_x1) : loc_h = (loca_y2 - loca_y1)
        Dim rec As New Rectangle(loca_x1, loca_y1, loc_w, loc_h)
        Return rec
    End Function

    ''' <summary>
    ''' Returns the text of the cell addressed by flag, or an empty string when no cell has that
    ''' position. flag packs column * 10000 + row, as tts_select builds it, so 30002 gives column 3,
    ''' row 2. Because / rounds to the nearest Long, the column decodes correctly only for rows
    ''' below 5000.
    ''' </summary>
    Public Function tts_text(ByRef flag As Long) As String
        ts_r = flag Mod 10000
        ts_c = flag / 10000
        For i As Long = 0 To Arr_obj.Count - 1
            If ts_r = Arr_obj(i).ar And ts_c = Arr_obj(i).ac Then
                Return Arr_obj(i).text
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The cell position decoded from the last flag by tts_text or tts_wort.
    ''' </summary>
    Private ts_c, ts_r As Long
    ''' <summary>
    ''' Redraws the table like g, without selection marks. The cell at the flag position is drawn
    ''' with g_wort and given p and l, while every other cell uses g; the flag is decoded as in
    ''' tts_text.
    ''' </summary>
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, _
                        ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        fx1 = off_x + (loca_x1 * zoom)
        fy1 = off_y + (loca_y1 * zoom)
        fx2 = off_x + (loca_x2 * zoom)
        fy2 = off_y + (loca_y2 * zoom)

        co = New SolidBrush(color_sf)
        cp = New Pen(color_br, s * zoom)

        zoma_text = cartRec(fx1, fy1, fx2, fy2)
        g.FillRectangle(co, zoma_text)
        '1 campi quattro byte
        ts_r = flag Mod 10000
        ts_c = flag / 10000

        Dim c1, c2 As Long
        Dim r1, r2 As Long
        Dim tts_c As Long
        Dim tts_r As Long

        For i As Long = 0 To Arr_obj.Count - 1
            tts_r = Arr_obj(i).ar
            tts_c = Arr_obj(i).ac
            ' Cells outside the current grid are skipped, as in g.
            If tts_r > Arr_r.Count Or tts_c > Arr_c.Count Then Continue For
            If tts_c = 0 Then
                c1 = fx1
                c2 = zoma_text.Width * If(Arr_c.Count = 0, 1, Arr_c(0)) + fx1
            Else
                If tts_c = Arr_c.Count Then
                    c1 = zoma_text.Width * Arr_c(tts_c - 1) + fx1
                    c2 = zoma_text.Width + fx1
                Else
                    c1 = zoma_text.Width * Arr_c(tts_c - 1) + fx1
                    c2 = zoma_text.Width * Arr_c(tts_c) + fx1
                End If
            End If
            If tts_r = 0 Then
                r1 = fy1
                r2 = zoma_text.Height * If(Arr_r.Count = 0, 1, Arr_r(0)) + fy1
            Else
                If tts_r = Arr_r.Count Then
                    r1 = zoma_text.Height * Arr_r(tts_r - 1) + fy1
                    r2 = zoma_text.Height + fy1
                Else
                    r1 = zoma_text.Height * Arr_r(tts_r - 1) + fy1
                    r2 = zoma_text.Height * Arr_r(tts_r) + fy1
                End If
            End If
            If tts_c = ts_c And tts_r = ts_r Then
                Arr_obj(i).g_wort(g, c1, r1, c2, r2, zoom, p, l)
            Else
                Arr_obj(i).g(g, c1, r1, c2, r2, zoom)
            End If
        Next

        Dim loca_y As Long
        For i As Long = 0 To Arr_r.Count - 1
            loca_y = zoma_text.Height * Arr_r(i)
            g.DrawLine(cp, fx1, fy1 + loca_y, fx2, fy1 + loca_y)
        Next
        Dim loca_x As Long
        For i As Long = 0 To Arr_c.Count - 1
            loca_x = zoma_text.Width * Arr_c(i)
            g.DrawLine(cp, fx1 + loca_x, fy1, fx1 + loca_x, fy2)
        Next
        g.DrawRectangle(cp, zoma_text)
    End Sub
    ''' <summary>
    ''' Finds the cell under the point x1, y1 in document units and stores its position in flag as
    ''' column * 10000 + row. It returns that cell's own tts_select result, given the cell's
    ''' document-unit rectangle, or False when no Cellula sits at that position.
    ''' </summary>
    Public Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, _
                          ByRef o As Long, ByRef l As Long, ByRef flag As Long) As Boolean
        'definizione zone stretture
        ' x1 and y1 are in document units, so the search below measures the table in them too.
        zoma_text = cartRec(loca_x1, loca_y1, loca_x2, loca_y2)
        ' The offsets from the table corner are compared with the divider positions below; a point
        ' on a divider leaves x and y at 0.
        Dim rel_x1 As Long = x1 - loca_x1
        Dim rel_y1 As Long = y1 - loca_y1

        Dim x, y As Long 'saperlo dall'interno di me stesso
        Dim sc2 As Long
        Dim sr2 As Long
        Dim ac1 As Long = 0
        Dim ar1 As Long = 0
        For i As Long = 0 To Arr_c.Count
            If i = Arr_c.Count Then
                sc2 = zoma_text.Width
            Else
                sc2 = zoma_text.Width * Arr_c(i)
            End If

            If ac1 < rel_x1 And rel_x1 < sc2 Then
                For ii As Long = 0 To Arr_r.Count
                    If ii = Arr_r.Count Then
                        sr2 = zoma_text.Height
                    Else
                        sr2 = zoma_text.Height * Arr_r(ii)
                    End If

                    If ar1 < rel_y1 And rel_y1 < sr2 Then
                        x = i
                        y = ii
                        Exit For
                    End If
                    ar1 = sr2
                Next
            End If
            ac1 = sc2
        Next
        Logger.Log("tts ", "Posizione " & x & " " & y, 127)

        ' Until the next draw, zoma_text and fx1 to fy2 hold document values, and DoubleClick
        ' scales by whatever size zoma_text then holds.
        fx1 = loca_x1
        fy1 = loca_y1
        fx2 = loca_x2
        fy2 = loca_y2

        Dim tts_c, tts_r As Long
        Dim c1, c2 As Long
        Dim r1, r2 As Long
        For i As Long = 0 To Arr_obj.Count - 1
            tts_r = Arr_obj(i).ar
            tts_c = Arr_obj(i).ac
            ' Cells outside the current grid are skipped, as in g.
            If tts_r > Arr_r.Count Or tts_c > Arr_c.Count Then Continue For
            If tts_c = 0 Then
                c1 = fx1
                c2 = zoma_text.Width * If(Arr_c.Count = 0, 1, Arr_c(0)) + fx1
            Else
                If tts_c = Arr_c.Count Then
                    c1 = zoma_text.Width * Arr_c(tts_c - 1) + fx1
                    c2 = zoma_text.Width + fx1
                Else
                    c1 = zoma_text.Width * Arr_c(tts_c - 1) + fx1
                    c2 = zoma_text.Width * Arr_c(tts_c) + fx1
                End If
            End If
            If tts_r = 0 Then
                r1 = fy1
                r2 = zoma_text.Height * If(Arr_r.Count = 0, 1, Arr_r(0)) + fy1
            Else
                If tts_r = Arr_r.Count Then
                    r1 = zoma_text.Height * Arr_r(tts_r - 1) + fy1
                    r2 = zoma_text.Height + fy1
                Else
                    r1 = zoma_text.Height * Arr_r(tts_r - 1) + fy1
                    r2 = zoma_text.Height * Arr_r(tts_r) + fy1
                End If
            End If
            ' pos decides the match, so the rectangle passed on is the one computed for the cell
            ' that matched.
            If Arr_obj(i).pos(x, y) Then
                'precedenti
                flag = tts_c * 10000 + tts_r
                Return Arr_obj(i).tts_select(g, x1, y1, x2, y2, cartRec(c1, r1, c2, r2), o, l)
            End If
        Next
        Return False
    End Function

    Public Sub tts_end()
    End Sub
    ''' <summary>
    ''' Writes the table to the PDF in document units, with y flipped as p.pag_y - y. The background
    ''' comes first, then each cell with its top-down rectangle and the page, then the divider lines
    ''' and all four border lines in color_br at width s.
    ''' </summary>
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        zoma_text = cartRec(loca_x1, loca_y1, loca_x2, loca_y2)

        'disegno rett esterno
        pdf.AddRettangolo(loca_x1, p.pag_y - loca_y1, loca_x2, p.pag_y - loca_y2, color_sf)

        Dim c1, c2 As Long
        Dim r1, r2 As Long
        Dim tts_c As Long
        Dim tts_r As Long

        For i As Long = 0 To Arr_obj.Count - 1
            tts_r = Arr_obj(i).ar
            tts_c = Arr_obj(i).ac
            ' Cells outside the grid are skipped, and the rest use the same rectangle rules as g.
            If tts_r <= Arr_r.Count And tts_c <= Arr_c.Count Then
                If tts_c = 0 Then
                    c1 = loca_x1
                    c2 = zoma_text.Width * If(Arr_c.Count = 0, 1, Arr_c(0)) + loca_x1
                Else
                    If tts_c = Arr_c.Count Then
                        c1 = zoma_text.Width * Arr_c(tts_c - 1) + loca_x1
                        c2 = zoma_text.Width + loca_x1
                    Else
                        c1 = zoma_text.Width * Arr_c(tts_c - 1) + loca_x1
                        c2 = zoma_text.Width * Arr_c(tts_c) + loca_x1
                    End If
                End If
                If tts_r = 0 Then
                    r1 = loca_y1
                    r2 = zoma_text.Height * If(Arr_r.Count = 0, 1, Arr_r(0)) + loca_y1
                Else
                    If tts_r = Arr_r.Count Then
                        r1 = zoma_text.Height * Arr_r(tts_r - 1) + loca_y1
                        r2 = zoma_text.Height + loca_y1
                    Else
                        r1 = zoma_text.Height * Arr_r(tts_r - 1) + loca_y1
                        r2 = zoma_text.Height * Arr_r(tts_r) + loca_y1
                    End If
                End If
                Arr_obj(i).PDFout(c1, r1, c2, r2, pdf, p)
            End If
        Next

        Dim loca_y As Long
        For i As Long = 0 To Arr_r.Count - 1
            loca_y = zoma_text.Height * Arr_r(i)
            ' A divider at fraction 0.5 of a table 200 units high, with y1 = 100, on a page of
            ' height 800 is drawn at 800 - 100 - 100 = 600.
            pdf.AddLine(loca_x1, p.pag_y - loca_y1 - loca_y, loca_x2, p.pag_y - loca_y1 - loca_y, color_br, s)
        Next
        'sopra
        pdf.AddLine(loca_x1, p.pag_y - loca_y1, loca_x2, p.pag_y - loca_y1, color_br, s)

        'sotto
        pdf.AddLine(loca_x1, p.pag_y - loca_y2, loca_x2, p.pag_y - loca_y2, color_br, s)

        Dim loca_x As Long
        For i As Long = 0 To Arr_c.Count - 1
            loca_x = zoma_text.Width * Arr_c(i)
            pdf.AddLine(loca_x1 + loca_x, p.pag_y - loca_y1, loca_x1 + loca_x, p.pag_y - loca_y2, color_br, s)
        Next
        pdf.AddLine(loca_x1, p.pag_y - loca_y1, loca_x1, p.pag_y - loca_y2, color_br, s)
        pdf.AddLine(loca_x2, p.pag_y - loca_y1, loca_x2, p.pag_y - loca_y2, color_br, s)
    End Sub
End Class
