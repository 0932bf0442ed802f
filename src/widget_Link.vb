' Draws and edits a straight connector between two points on a zoomable canvas. Each end is either
' free, kept in loca_x1..loca_y2, or attached through n1 and n2 to another widget from the shared
' obj_widget list. Each draw, hit test or highlight works out the visible ends again: a
' widget_Nodo end starts at that node's centre and is clipped to the rectangle edge the line
' crosses, and a widget_sub_timeline end gets its point through indexget. Nuovo makes the first
' attachments and move re-attaches a dragged end; g, mouse and tts_wort share the p_x1..p_y2
' scratch fields, which move and tts_select read afterwards. g also keeps the unzoomed ends in
' n_x1..n_y2, so PDFout exports what the last g or tts_wort call computed. salva and salva_srt
' write tagged fields that apri reads back, and ase_obj turns stored widget IDs into objects once
' those widgets are in obj_widget.
Imports System.Drawing.Drawing2D

Public Class widget_Link

    Public Const t_obj = "LK"

    ''' <summary>
    ''' The cloning constructor takes both from its source, and DoubleClick hands both to the edit
    ''' dialog.
    ''' </summary>
    Public conf As class_conf
    Public tts As SintesiVocale

    Public ver As Int64
    Public ID As String
    ''' <summary>
    ''' Every widget on the same canvas. Nuovo and move scan it for targets under an end, and
    ''' ase_obj looks up stored IDs in it, so it must be assigned before any of these runs,
    ''' including apri when the text holds n1, n2, l1 or l2 fields.
    ''' </summary>
    Public obj_widget As ArrayList

    ''' <summary>
    ''' When True, g and tts_wort draw an 8 by 8 white handle at each end; g_preview clears it for
    ''' the length of one draw.
    ''' </summary>
    Public setSelect As Boolean = False


    ''' <summary>
    ''' Stored end coordinates in canvas units, before offset and zoom. A free end is drawn right
    ''' here; for an attached end g computes the point from the target instead, and these keep the
    ''' last values written by Nuovo, move or apri for salva to save.
    ''' </summary>
    Private loca_x1 As Int64
    Private loca_y1 As Int64
    Private loca_x2 As Int64
    Private loca_y2 As Int64

    ''' <summary>
    ''' Scratch values that tts_select and PDFout each overwrite before reading them.
    ''' </summary>
    Private text_x As Int64
    Private text_y As Int64


    ''' <summary>
    ''' Label drawn centred on the visible segment over a filled box; an empty string draws no label
    ''' and makes tts_select return False.
    ''' </summary>
    Public text As String
    Public text_s As Int64
    Public text_c As Color
    Public text_f As String
    ''' <summary>
    ''' A value of 1 puts an arrowhead at that end in g, tts_wort and PDFout. When Nuovo attaches
    ''' ends it sets flag_n1 to 0 and flag_n2 to 1, so a link drawn between two nodes points at the
    ''' node where the drag ended.
    ''' </summary>
    Public flag_n1 As Int32
    Public flag_n2 As Int32

    ''' <summary>
    ''' Line width in canvas units, multiplied by zoom when drawn and saved as three digits. New
    ''' gives 1, Nuovo sets 2 once an end attaches, and move sets 3 whenever obj_widget holds any
    ''' widget_Nodo.
    ''' </summary>
    Public link_s As Int64
    Public link_c As Color
    ''' <summary>
    ''' The widgets the ends are attached to, or the empty string for a free end. Code branches on
    ''' GetType.Name, so a string falls into the free-end branches; New sets "" because GetType on
    ''' Nothing would throw.
    ''' </summary>
    Private n1 As Object
    Private n2 As Object

    ''' <summary>
    ''' SelectPen is the dashed pen for the drag preview in g_move; p is replaced by a new Pen on
    ''' every g call.
    ''' </summary>
    Private SelectPen As Pen
    Private p As Pen


    ''' <summary>
    ''' Copies by round trip: Me.New sets defaults, salva_srt turns the source into text and apri
    ''' fills this object from it, so any field salva_srt does not write stays at its default here.
    ''' </summary>
    Public Sub New(ByVal clone As widget_Link)
        Me.New()
        conf = clone.conf
        tts = clone.tts
        obj_widget = clone.obj_widget
        ' As widget_tabella does: the copy is read back from the source's text, and gets its own ID.
        Dim tmp_str As String = clone.salva_srt()
        Me.apri(tmp_str, Len(tmp_str))
        ' pp_x and pp_y are raised before use, so the shift applied is their new value, which
        ' includes whatever they already held rather than a fixed 20.
        pp_x += 20
        pp_y += 20
        loca_x1 += pp_x
        loca_y1 += pp_y
        loca_x2 += pp_x
        loca_y2 += pp_y
        ' Has to follow apri, which has just set ID to the source's value.
        ID = RandomMD5()
    End Sub
    ''' <summary>
    ''' Defaults for a fresh link: free ends, width 1, a grey line, and a black 12-pixel label font.
    ''' </summary>
    Public Sub New()
        ID = RandomMD5()
        SelectPen = New Pen(Color.Black)
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
        n1 = ""
        n2 = ""
        link_s = 1
        link_c = Color.FromArgb(90, 90, 90)
        text_s = 12
        text_c = Color.Black
        text_f = "Arial"
        flag_n1 = 0
        flag_n2 = 0
    End Sub

    ''' <summary>
    ''' Sets up a link dragged from (x, y) to (s_x, s_y), both in canvas units, and attaches each
    ''' end that lands on a widget_Nodo or widget_sub_timeline. Every widget is tested and a later
    ''' match replaces an earlier one, so among overlapping widgets the last in the list wins. Each
    ''' test uses loca_x1/loca_y1 as already moved by earlier matches, that is the previous target's
    ''' centre, not the original point.
    ''' </summary>
    Public Function Nuovo(ByVal x As Int64, ByVal y As Int64, ByVal s_x As Int64, ByVal s_y As Int64) As Boolean

        loca_x1 = x
        loca_y1 = y
        loca_x2 = s_x
        loca_y2 = s_y
        Dim i As Int64
        Dim tmp_n As Object
        For i = 0 To obj_widget.Count - 1

            tmp_n = obj_widget(i)
            ' Targets are matched by exact type name, so only these two widget types can take an
            ' end here.
            If tmp_n.GetType.Name = "widget_Nodo" Then
                If tmp_n.mouse(loca_x1, loca_y1, 1) <> 0 Then
                    link_s = 2
                    ' The division yields a Double that is rounded into Int64, halves going to the
                    ' even integer: a node spanning x 10 to 15 gives 12.5, stored as 12.
                    loca_x1 = (tmp_n.loca_x1 + tmp_n.loca_x2) / 2
                    loca_y1 = (tmp_n.loca_y1 + tmp_n.loca_y2) / 2
                    n1 = tmp_n
                    flag_n1 = 0

                End If

                If tmp_n.mouse(loca_x2, loca_y2, 1) <> 0 Then
                    link_s = 2
                    loca_x2 = (tmp_n.loca_x1 + tmp_n.loca_x2) / 2
                    loca_y2 = (tmp_n.loca_y1 + tmp_n.loca_y2) / 2
                    n2 = tmp_n
                    flag_n2 = 1
                End If

            ElseIf tmp_n.GetType.Name = "widget_sub_timeline" Then
                ' A widget_sub_timeline end also snaps its stored coordinates to the widget's
                ' centre, but g draws it from the index taken below.
                If tmp_n.mouse(loca_x1, loca_y1, 1) <> 0 Then
                    link_s = 2

                    n1 = tmp_n
                    flag_n1 = 0
                    ' indexset is called before loca_x1/loca_y1 are replaced by the centre, so it
                    ' sees the point where the end was dropped; g later passes tmpindex1 back to
                    ' indexget.
                    tmpindex1 = tmp_n.indexset(loca_x1, loca_y1)
                    loca_x1 = (tmp_n.loca_x1 + tmp_n.loca_x2) / 2
                    loca_y1 = (tmp_n.loca_y1 + tmp_n.loca_y2) / 2
                End If

                If tmp_n.mouse(loca_x2, loca_y2, 1) <> 0 Then
                    link_s = 2

                    n2 = tmp_n
                    flag_n2 = 1
                    tmpindex2 = tmp_n.indexset(loca_x2, loca_y2)
                    loca_x2 = (tmp_n.loca_x1 + tmp_n.loca_x2) / 2
                    loca_y2 = (tmp_n.loca_y1 + tmp_n.loca_y2) / 2
                End If

            End If
        Next


        ' Always returns True, whether or not any end attached.
        Return True
    End Function
    ''' <summary>
    ''' Draws without selection handles by clearing setSelect for one g call and restoring it
    ''' afterwards.
    ''' </summary>
    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Int64, ByVal off_y As Int64, ByVal zoom As Decimal)
        Dim tmp_sel As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = tmp_sel
    End Sub

    ''' <summary>
    ''' Index values from indexset, kept as strings; apri reads them back as exactly four
    ''' characters, and salva writes them only for widget_sub_timeline ends.
    ''' </summary>
    Private tmpindex1 As String
    Private tmpindex2 As String

    ''' <summary>
    ''' Shared scratch for the visible end points. g and tts_wort leave them in screen coordinates,
    ''' with offset and zoom applied; mouse leaves them in canvas units; move and tts_select read
    ''' whatever the last of these calls left.
    ''' </summary>
    Private p_x1 As Int64
    Private p_y1 As Int64
    Private p_x2 As Int64
    Private p_y2 As Int64
    ''' <summary>
    ''' Unzoomed, clipped end points from the last g or tts_wort call; PDFout draws from these, so g
    ''' has to run before an export.
    ''' </summary>
    Private n_x1 As Int64
    Private n_y1 As Int64
    Private n_x2 As Int64
    Private n_y2 As Int64
    ''' <summary>
    ''' Draws the link at screen position off + coordinate * zoom: resolve pending IDs, find each
    ''' end's anchor, clip node ends to the node border, keep the unzoomed result for PDFout, scale,
    ''' draw the line with optional arrowheads, then the label and the handles.
    ''' </summary>
    Public Sub g(ByRef g As Graphics, ByVal off_x As Int64, ByVal off_y As Int64, ByVal zoom As Decimal)
        ' Resolves IDs that apri could not match yet, since the target widgets may have been
        ' loaded after this link.
        ase_obj()

        ' A widget_Nodo end starts at the node centre; a widget_sub_timeline end gets its point
        ' from indexget with the saved index; anything else, the empty string included, uses the
        ' stored loca values.
        If n1.GetType.Name = "widget_Nodo" Then
            p_x1 = (n1.loca_x1 + n1.loca_x2) / 2
            p_y1 = (n1.loca_y1 + n1.loca_y2) / 2
        ElseIf n1.GetType.Name = "widget_sub_timeline" Then
            n1.indexget(tmpindex1, p_x1, p_y1)
        Else
            p_x1 = loca_x1
            p_y1 = loca_y1
        End If


        If n2.GetType.Name = "widget_Nodo" Then
            p_x2 = (n2.loca_x1 + n2.loca_x2) / 2
            p_y2 = (n2.loca_y1 + n2.loca_y2) / 2
        ElseIf n2.GetType.Name = "widget_sub_timeline" Then
            n2.indexget(tmpindex2, p_x2, p_y2)
        Else
            p_x2 = loca_x2
            p_y2 = loca_y2
        End If

        ' Horizontal segment: each node end moves to the node side facing the other end. Node 1
        ' spanning x 0 to 100 (centre 50) and node 2 spanning x 200 to 300 (centre 250) at the
        ' same height give p_x1 = 100 and p_x2 = 200.
        If p_y2 = p_y1 Then
            If p_x2 < p_x1 Then
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_x1 = n1.loca_x1
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_x2 = n2.loca_x2
            Else
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_x1 = n1.loca_x2
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_x2 = n2.loca_x1
            End If
        ElseIf p_x2 = p_x1 Then
            If p_y2 < p_y1 Then
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_y1 = n1.loca_y1
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_y2 = n2.loca_y2
            Else
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_y1 = n1.loca_y2
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_y2 = n2.loca_y1
            End If
        Else
            ' General case: the line through both anchors is y = ma * x + mb. The branches above
            ' take equal x and equal y, so neither this division nor the later divisions by ma can
            ' be by zero.
            Dim ma, mb As Decimal
            ma = (p_y2 - p_y1) / (p_x2 - p_x1)
            mb = -p_x1 * ma + p_y1
            If n1.GetType.Name = "widget_Nodo" Then
                Dim a, b, c, d As Int64
                ' a and b are the x values where the line meets the node's loca_y2 and loca_y1
                ' rows; c and d are the y values where it meets the loca_x2 and loca_x1 columns.
                ' Node 1 from (0,0) to (100,100) with node 2's centre at (250,150) gives ma = 0.5,
                ' mb = 25, a = 150, b = -50, c = 75, d = 25.
                a = (-mb + n1.loca_y2) / ma
                b = (-mb + n1.loca_y1) / ma
                c = n1.loca_x2 * ma + mb
                d = n1.loca_x1 * ma + mb
                ' The line crosses the top or bottom edge within the node's width: the end moves
                ' to the top when the other end has the smaller y, otherwise to the bottom. The
                ' limits are strict, so a point exactly on a corner fails this test.
                If (n1.loca_x1 < a And a < n1.loca_x2) Or (n1.loca_x1 < b And b < n1.loca_x2) Then
                    If p_y2 < p_y1 Then
                        p_x1 = b : p_y1 = n1.loca_y1
                    Else
                        p_x1 = a : p_y1 = n1.loca_y2
                    End If
                End If
                ' Runs after the top/bottom test and uses p_x1 as that test left it, so when both
                ' tests hold the side edge wins. In the example above c = 75 lies between 0 and
                ' 100 and the other end is to the right, so the end becomes (100, 75).
                If (n1.loca_y1 < c And c < n1.loca_y2) Or (n1.loca_y1 < d And d < n1.loca_y2) Then
                    If p_x2 < p_x1 Then
                        p_x1 = n1.loca_x1 : p_y1 = d
                    Else
                        p_x1 = n1.loca_x2 : p_y1 = c
                    End If
                End If

            End If
            ' The same clipping for the far end against the same line; the values written to p_x2
            ' and p_y2 are the same expressions as b, a, d and c, so they come out equal to them.
            If n2.GetType.Name = "widget_Nodo" Then
                Dim a, b, c, d As Int64
                a = (-mb + n2.loca_y2) / ma
                b = (-mb + n2.loca_y1) / ma
                c = n2.loca_x2 * ma + mb
                d = n2.loca_x1 * ma + mb
                If (n2.loca_x1 < a And a < n2.loca_x2) Or (n2.loca_x1 < b And b < n2.loca_x2) Then
                    If p_y1 < p_y2 Then
                        p_x2 = (-mb + n2.loca_y1) / ma : p_y2 = n2.loca_y1
                    Else
                        p_x2 = (-mb + n2.loca_y2) / ma : p_y2 = n2.loca_y2
                    End If
                End If
                If (n2.loca_y1 < c And c < n2.loca_y2) Or (n2.loca_y1 < d And d < n2.loca_y2) Then
                    If p_x1 < p_x2 Then
                        p_x2 = n2.loca_x1 : p_y2 = n2.loca_x1 * ma + mb
                    Else
                        p_x2 = n2.loca_x2 : p_y2 = n2.loca_x2 * ma + mb
                    End If
                End If
            End If
        End If

        'testo
        Dim t_x, t_y As Int64
        ' The label centre is the midpoint of the clipped segment in canvas units, so it sits
        ' between the node borders rather than between the node centres.
        If text <> "" Then
            t_x = (p_x2 + p_x1) / 2 : t_y = (p_y2 + p_y1) / 2
        End If
        n_x1 = p_x1
        n_y1 = p_y1
        n_x2 = p_x2
        n_y2 = p_y2

        ' Canvas to screen: with off_x 20 and zoom 1.5, a canvas x of 100 lands at 170.
        p_x1 = off_x + (p_x1 * zoom)
        p_y1 = off_y + (p_y1 * zoom)
        p_x2 = off_x + (p_x2 * zoom)
        p_y2 = off_y + (p_y2 * zoom)

        ' A new pen per call, its width scaled by zoom: link_s 2 at zoom 1.5 gives 3.
        ' AdjustableArrowCap sizes are multiples of the pen width, so the arrowheads grow with
        ' both width and zoom.
        p = New Pen(link_c, link_s * zoom)
        If flag_n1 = 1 Then
            p.CustomStartCap = New Drawing2D.AdjustableArrowCap(4, 4)
        End If
        If flag_n2 = 1 Then
            p.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4)
        End If

        g.DrawLine(p, p_x1, p_y1, p_x2, p_y2)

        If text <> "" Then
            Dim t As Font
            Dim s As SizeF
            Dim t_h, t_w As Int64

            ' Font size in pixels scaled by zoom; the measured box is centred on the midpoint and
            ' filled white first so the line does not run through the text.
            t = New Font(text_f, text_s * zoom, FontStyle.Regular, GraphicsUnit.Pixel)
            s = g.MeasureString(text, t)
            t_h = s.Height
            t_w = s.Width
            t_x = off_x + (t_x * zoom) - t_w / 2
            t_y = off_y + (t_y * zoom) - t_h / 2
            g.FillRectangle(Brushes.White, t_x, t_y, t_w, t_h)
            g.DrawString(text, t, New SolidBrush(text_c), t_x, t_y)
        End If


        ' Handles are centred on the screen end points, 4 pixels each way, and do not scale with
        ' zoom.
        If setSelect Then
            g.FillRectangle(Brushes.White, p_x1 - 4, p_y1 - 4, 8, 8)
            g.DrawRectangle(Pens.Black, p_x1 - 4, p_y1 - 4, 8, 8)
            g.FillRectangle(Brushes.White, p_x2 - 4, p_y2 - 4, 8, 8)
            g.DrawRectangle(Pens.Black, p_x2 - 4, p_y2 - 4, 8, 8)

        End If

    End Sub
    ''' <summary>
    ''' Dashed preview while one end is dragged: tag 2 moves the start and tag 3 the end, the codes
    ''' mouse returns for a press on either handle. dif_x and dif_y are subtracted after scaling, so
    ''' they are screen pixels; any other tag draws nothing. The preview runs from the loca values,
    ''' not from the clipped points g draws.
    ''' </summary>
    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Int64, ByVal dif_y As Int64, ByVal off_x As Int64, ByVal off_y As Int64, ByVal zoom As Decimal, ByVal tag As Int64)

        If tag = 2 Then
            g.DrawLine(SelectPen, off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, _
                off_x + (loca_x2) * zoom, off_y + (loca_y2) * zoom)
        ElseIf tag = 3 Then
            g.DrawLine(SelectPen, off_x + (loca_x1) * zoom, off_y + (loca_y1) * zoom, _
                  off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)

        End If

    End Sub
    ''' <summary>
    ''' Rubber band for a new link, drawn straight between the given points in grey with no offset
    ''' or zoom applied.
    ''' </summary>
    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Int64, ByVal y1 As Int64, ByVal x2 As Int64, ByVal y2 As Int64, ByVal zoom As Decimal, ByVal tag As String)

        g.DrawLine(Pens.Gray, x1, y1, x2, y2)

    End Sub
    ''' <summary>
    ''' Hit test against unscaled canvas coordinates, with the visible ends found again as in g but
    ''' without ase_obj or scaling. Returns 0 for a miss, 1 for the line, 2 for the start handle and
    ''' 3 for the end handle; 2 and 3 come only from sloped lines, because the horizontal and
    ''' vertical branches below return 1.
    ''' </summary>
    Public Function mouse(ByVal x As Int64, ByVal y As Int64, ByVal zoom As Decimal) As Int64

        'vedo se è fisicamente all'interno del rettangolo
        If n1.GetType.Name = "widget_Nodo" Then
            p_x1 = (n1.loca_x1 + n1.loca_x2) / 2
            p_y1 = (n1.loca_y1 + n1.loca_y2) / 2
        ElseIf n1.GetType.Name = "widget_sub_timeline" Then
            n1.indexget(tmpindex1, p_x1, p_y1)
        Else
            p_x1 = loca_x1
            p_y1 = loca_y1
        End If
        If n2.GetType.Name = "widget_Nodo" Then
            p_x2 = (n2.loca_x1 + n2.loca_x2) / 2
            p_y2 = (n2.loca_y1 + n2.loca_y2) / 2
        ElseIf n2.GetType.Name = "widget_sub_timeline" Then
            n2.indexget(tmpindex2, p_x2, p_y2)
        Else
            p_x2 = loca_x2
            p_y2 = loca_y2
        End If

        If p_y2 = p_y1 Then
            If p_x2 < p_x1 Then
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_x1 = n1.loca_x1
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_x2 = n2.loca_x2
            Else
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_x1 = n1.loca_x2
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_x2 = n2.loca_x1
            End If
        ElseIf p_x2 = p_x1 Then
            If p_y2 < p_y1 Then
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_y1 = n1.loca_y1
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_y2 = n2.loca_y2
            Else
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_y1 = n1.loca_y2
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_y2 = n2.loca_y1
            End If
        Else
            Dim ma, mb As Decimal
            ma = (p_y2 - p_y1) / (p_x2 - p_x1)
            mb = -p_x1 * ma + p_y1
            If n1.GetType.Name = "widget_Nodo" Then
                Dim a, b, c, d As Int64
                a = (-mb + n1.loca_y2) / ma
                b = (-mb + n1.loca_y1) / ma
                c = n1.loca_x2 * ma + mb
                d = n1.loca_x1 * ma + mb
                If (n1.loca_x1 < a And a < n1.loca_x2) Or (n1.loca_x1 < b And b < n1.loca_x2) Then
                    If p_y2 < p_y1 Then
                        p_x1 = b : p_y1 = n1.loca_y1
                    Else
                        p_x1 = a : p_y1 = n1.loca_y2
                    End If
                End If
                If (n1.loca_y1 < c And c < n1.loca_y2) Or (n1.loca_y1 < d And d < n1.loca_y2) Then
                    If p_x2 < p_x1 Then
                        p_x1 = n1.loca_x1 : p_y1 = d
                    Else
                        p_x1 = n1.loca_x2 : p_y1 = c
                    End If
                End If

            End If
            If n2.GetType.Name = "widget_Nodo" Then
                Dim a, b, c, d As Int64
                a = (-mb + n2.loca_y2) / ma
                b = (-mb + n2.loca_y1) / ma
                c = n2.loca_x2 * ma + mb
                d = n2.loca_x1 * ma + mb
                If (n2.loca_x1 < a And a < n2.loca_x2) Or (n2.loca_x1 < b And b < n2.loca_x2) Then
                    If p_y1 < p_y2 Then
                        p_x2 = (-mb + n2.loca_y1) / ma : p_y2 = n2.loca_y1
                    Else
                        p_x2 = (-mb + n2.loca_y2) / ma : p_y2 = n2.loca_y2
                    End If
                End If
                If (n2.loca_y1 < c And c < n2.loca_y2) Or (n2.loca_y1 < d And d < n2.loca_y2) Then
                    If p_x1 < p_x2 Then
                        p_x2 = n2.loca_x1 : p_y2 = n2.loca_x1 * ma + mb
                    Else
                        p_x2 = n2.loca_x2 : p_y2 = n2.loca_x2 * ma + mb
                    End If
                End If
            End If
        End If

        ' First a bounding box test with 4 units of slack: with p_x1 = 100 and p_x2 = 200, x must
        ' lie strictly between 96 and 204. Assigning mouse = 1 sets the result without leaving, so
        ' later tests can still return 0.
        If Math.Min(p_x1, p_x2) = p_x1 Then
            If p_x1 - 4 < x And x < p_x2 + 4 Then
                mouse = 1
            Else
                Return 0
            End If
        Else
            If p_x1 + 4 > x And x > p_x2 - 4 Then
                mouse = 1
            Else
                Return 0
            End If
        End If

        ' The same box test on y; comparing with the minimum handles ends given in either order.
        If Math.Min(p_y1, p_y2) = p_y1 Then
            If p_y1 - 4 < y And y < p_y2 + 4 Then
                mouse = 1
            Else
                Return 0
            End If
        Else
            If p_y1 + 4 > y And y > p_y2 - 4 Then
                mouse = 1
            Else
                Return 0
            End If
        End If

        ' For a horizontal or vertical segment the box test decides, and the 1 set above is
        ' returned at End Function.
        If p_x1 = p_x2 Then
            If p_x1 - 4 < x And x < p_x2 + 4 Then
                mouse = 1
            Else
                Return 0
            End If
        ElseIf p_y1 = p_y2 Then
            If p_y1 - 4 < y And y < p_y2 + 4 Then
                mouse = 1
            Else
                Return 0
            End If
        Else

            ' Handle tests come before the line test, so a press on an end reports 2 or 3 for
            ' dragging instead of 1; each area is the open square 4 units around the end.
            If p_x1 - 4 < x And x < p_x1 + 4 And p_y1 - 4 < y And y < p_y1 + 4 Then
                Logger.Log("Link ", "n1", 200)
                Return 2

            End If
            If p_x2 - 4 < x And x < p_x2 + 4 And p_y2 - 4 < y And y < p_y2 + 4 Then
                Logger.Log("Link ", "n2", 200)
                Return 3

            End If

            ' Line test by vertical distance: the point hits when y is within 10 units of the
            ' line's y at x. Ends (100,100) and (200,150) give ma = 0.5 and mb = 50; at x = 150,
            ' ta = 125, so y from 116 to 134 hits.
            Dim ma, mb As Decimal
            ma = (p_y2 - p_y1) / (p_x2 - p_x1)
            mb = -p_x1 * ma + p_y1

            Dim ta As Int64

            ta = x * ma + mb
            If ta - 10 < y And y < ta + 10 Then
                Return 1
            Else
                Return 0
            End If
        End If
    End Function
    ''' <summary>
    ''' Rectangle variant of the hit test; it always reports 0, so no link is caught by this
    ''' overload.
    ''' </summary>
    Public Function mouse(ByVal x1 As Int64, ByVal y1 As Int64, ByVal x2 As Int64, ByVal y2 As Int64) As Int64
        Return 0
    End Function
    ''' <summary>
    ''' Applies a finished drag. tag is a string compared with the numbers 1, 2 and 3: 1 moves the
    ''' whole link, 2 the start, 3 the end. The shift added to the stored canvas coordinates is dif
    ''' * zoom.
    ''' </summary>
    Public Sub move(ByVal dif_x As Int64, ByVal dif_y As Int64, ByVal zoom As Decimal, ByVal tag As String)
        Logger.Log("Link ", dif_x & " " & dif_y, 200)
        Logger.Log("Link ", tag, 200)
        If tag = 1 Then
            ' The whole link moves only when the start is not on a widget_Nodo; an attached start
            ' keeps the link in place.
            If (n1.GetType.Name = "widget_Nodo" Or n1.GetType.Name = "widget_Nodo") <> True Then
                loca_x1 += dif_x * zoom
                loca_y1 += dif_y * zoom
                loca_x2 += dif_x * zoom
                loca_y2 += dif_y * zoom
            End If
        ElseIf tag = 2 Then
            ' The start takes the shift, then the first widget_Nodo in obj_widget that contains
            ' the new point becomes n1. Return leaves the Sub at that first match, unlike Nuovo,
            ' where the last match wins.
            loca_x1 += dif_x * zoom
            loca_y1 += dif_y * zoom

            Dim i As Int64
            Dim tmp_n As Object
            For i = 0 To obj_widget.Count - 1
                tmp_n = obj_widget(i)
                If tmp_n.GetType.Name = "widget_Nodo" Then
                    ' Set for every widget_Nodo in the list, whether or not the point lands on it.
                    link_s = 3
                    If tmp_n.mouse(loca_x1, loca_y1, 1) <> 0 Then

                        'collegare la n1
                        n1 = tmp_n
                        ' Picks the node edge that lies between the end points left by the last g
                        ' or mouse call and stores that edge's midpoint. With p_y1 = 50, p_y2 =
                        ' 300 and the node's bottom at 120, the start goes to the bottom centre.
                        ' When none of the four tests holds the dragged point stays, and drawing
                        ' uses the node anyway, since n1 is now a widget_Nodo.
                        If p_y1 < n1.loca_y2 And n1.loca_y2 < p_y2 Then
                            loca_y1 = n1.loca_y2
                            loca_x1 = (n1.loca_x1 + n1.loca_x2) / 2
                            Return
                        ElseIf p_y2 < n1.loca_y1 And n1.loca_y1 < p_y1 Then
                            loca_y1 = n1.loca_y1
                            loca_x1 = (n1.loca_x1 + n1.loca_x2) / 2
                            Return
                        ElseIf p_x1 < n1.loca_x2 And n1.loca_x2 < p_x2 Then
                            loca_x1 = n1.loca_x2
                            loca_y1 = (n1.loca_y1 + n1.loca_y2) / 2
                            Return
                        ElseIf p_x2 < n1.loca_x1 And n1.loca_x1 < p_x1 Then
                            loca_x1 = n1.loca_x1
                            loca_y1 = (n1.loca_y1 + n1.loca_y2) / 2
                            Return
                        End If
                        Return

                    End If

                End If
            Next
            ' No widget_Nodo contained the point, so the start becomes free and is drawn at the
            ' shifted loca values.
            n1 = ""
        ElseIf tag = 3 Then
            ' The end takes the shift and the same search runs for n2, also stopping at the first
            ' widget_Nodo that contains the point.
            loca_x2 += dif_x * zoom
            loca_y2 += dif_y * zoom
            Dim i As Int64
            Dim tmp_n As Object
            For i = 0 To obj_widget.Count - 1
                tmp_n = obj_widget(i)
                If tmp_n.GetType.Name = "widget_Nodo" Then
                    link_s = 3
                    If tmp_n.mouse(loca_x2, loca_y2, 1) <> 0 Then
                        'collegare la n2
                        n2 = tmp_n
                        If p_y2 < n2.loca_y2 And n2.loca_y2 < p_y1 Then
                            p_y2 = n2.loca_y2
                            p_x2 = (n2.loca_x1 + n2.loca_x2) / 2
                            Return
                        ElseIf p_y1 < n2.loca_y1 And n2.loca_y1 < p_y2 Then
                            p_y2 = n2.loca_y1
                            p_x2 = (n2.loca_x1 + n2.loca_x2) / 2
                            Return
                        ElseIf p_x2 < n2.loca_x2 And n2.loca_x2 < p_x1 Then
                            p_x2 = n2.loca_x2
                            p_y2 = (n2.loca_y1 + n2.loca_y2) / 2
                            Return
                        ElseIf p_x1 < n2.loca_x1 And n2.loca_x1 < p_x2 Then
                            p_x2 = n2.loca_x1
                            p_y2 = (n2.loca_y1 + n2.loca_y2) / 2
                            Return
                        End If
                        Return

                    End If

                End If
            Next
            ' No widget_Nodo contained the end, so it becomes free and is drawn at the shifted
            ' loca values.
            n2 = ""
        End If

    End Sub
    ''' <summary>
    ''' Opens Form_Link as a modal dialog, handing it this link as tmp_wl along with tts and conf,
    ''' and disposes the form once it closes.
    ''' </summary>
    Public Sub DoubleClick(ByVal x As Int64, ByVal y As Int64)
        Dim tmp_Form As New Form_Link
        tmp_Form.tts = tts
        tmp_Form.conf = conf
        tmp_Form.tmp_wl = Me
        tmp_Form.ShowDialog()
        tmp_Form.Dispose()
    End Sub

    Public Function tts_text(ByRef flag As Int64) As String
        Return text
    End Function

    ''' <summary>
    ''' True only when both (x1, y1) and (x2, y2) fall inside the label's box, bounds included; o
    ''' and l are set to span the whole label before the test. The box uses the unzoomed font around
    ''' the midpoint of p_x1..p_y2 as the last g, mouse or tts_wort left them. A 60 by 20 label with
    ''' midpoint (150,125) accepts x from 120 to 180 and y from 115 to 135.
    ''' </summary>
    Public Function tts_select(ByRef g As Graphics, ByVal x1 As Int64, ByVal y1 As Int64, ByVal x2 As Int64, ByVal y2 As Int64, ByRef o As Int64, ByRef l As Int64, ByVal flag As Int64) As Boolean
        Dim ft As Font
        Dim siz As SizeF
        Dim t_h, t_w As Int64
        If text = "" Then Return False
        o = 0
        l = Len(text)
        ft = New Font(text_f, text_s, FontStyle.Regular, GraphicsUnit.Pixel)

        siz = g.MeasureString(text, ft)
        t_h = siz.Height / 2
        t_w = siz.Width / 2

        text_x = (p_x2 + p_x1) / 2 : text_y = (p_y2 + p_y1) / 2
        If (text_x - t_w <= x1 And x1 <= t_w + text_x) And (text_x - t_w <= x2 And x2 <= t_w + text_x) _
            And (text_y - t_h <= y1 And y1 <= t_h + text_y) And (text_y - t_h <= y2 And y2 <= t_h + text_y) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Draws the link as g does, but fills the label's box with Color_Select instead of white and
    ''' uses a local pen instead of p.
    ''' </summary>
    Public Sub tts_wort(ByVal p As Int64, ByVal l As Int64, ByVal flag As Int64, ByRef g As Graphics, ByVal off_x As Int64, ByVal off_y As Int64, ByVal zoom As Decimal)
        ase_obj()
        If n1.GetType.Name = "widget_Nodo" Then
            p_x1 = (n1.loca_x1 + n1.loca_x2) / 2
            p_y1 = (n1.loca_y1 + n1.loca_y2) / 2
        ElseIf n1.GetType.Name = "widget_sub_timeline" Then
            n1.indexget(tmpindex1, p_x1, p_y1)
        Else
            p_x1 = loca_x1
            p_y1 = loca_y1
        End If


        If n2.GetType.Name = "widget_Nodo" Then
            p_x2 = (n2.loca_x1 + n2.loca_x2) / 2
            p_y2 = (n2.loca_y1 + n2.loca_y2) / 2
        ElseIf n2.GetType.Name = "widget_sub_timeline" Then
            n2.indexget(tmpindex2, p_x2, p_y2)
        Else
            p_x2 = loca_x2
            p_y2 = loca_y2
        End If

        If p_y2 = p_y1 Then
            If p_x2 < p_x1 Then
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_x1 = n1.loca_x1
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_x2 = n2.loca_x2
            Else
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_x1 = n1.loca_x2
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_x2 = n2.loca_x1
            End If
        ElseIf p_x2 = p_x1 Then
            If p_y2 < p_y1 Then
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_y1 = n1.loca_y1
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_y2 = n2.loca_y2
            Else
                If n1.GetType.Name = "widget_Nodo" Then _
                    p_y1 = n1.loca_y2
                If n2.GetType.Name = "widget_Nodo" Then _
                    p_y2 = n2.loca_y1
            End If
        Else
            Dim ma, mb As Decimal
            ma = (p_y2 - p_y1) / (p_x2 - p_x1)
            mb = -p_x1 * ma + p_y1
            If n1.GetType.Name = "widget_Nodo" Then
                Dim a, b, c, d As Int64
                a = (-mb + n1.loca_y2) / ma
                b = (-mb + n1.loca_y1) / ma
                c = n1.loca_x2 * ma + mb
                d = n1.loca_x1 * ma + mb
                If (n1.loca_x1 < a And a < n1.loca_x2) Or (n1.loca_x1 < b And b < n1.loca_x2) Then
                    If p_y2 < p_y1 Then
                        p_x1 = b : p_y1 = n1.loca_y1
                    Else
                        p_x1 = a : p_y1 = n1.loca_y2
                    End If
                End If
                If (n1.loca_y1 < c And c < n1.loca_y2) Or (n1.loca_y1 < d And d < n1.loca_y2) Then
                    If p_x2 < p_x1 Then
                        p_x1 = n1.loca_x1 : p_y1 = d
                    Else
                        p_x1 = n1.loca_x2 : p_y1 = c
                    End If
                End If

            End If
            If n2.GetType.Name = "widget_Nodo" Then
                Dim a, b, c, d As Int64
                a = (-mb + n2.loca_y2) / ma
                b = (-mb + n2.loca_y1) / ma
                c = n2.loca_x2 * ma + mb
                d = n2.loca_x1 * ma + mb
                If (n2.loca_x1 < a And a < n2.loca_x2) Or (n2.loca_x1 < b And b < n2.loca_x2) Then
                    If p_y1 < p_y2 Then
                        p_x2 = (-mb + n2.loca_y1) / ma : p_y2 = n2.loca_y1
                    Else
                        p_x2 = (-mb + n2.loca_y2) / ma : p_y2 = n2.loca_y2
                    End If
                End If
                If (n2.loca_y1 < c And c < n2.loca_y2) Or (n2.loca_y1 < d And d < n2.loca_y2) Then
                    If p_x1 < p_x2 Then
                        p_x2 = n2.loca_x1 : p_y2 = n2.loca_x1 * ma + mb
                    Else
                        p_x2 = n2.loca_x2 : p_y2 = n2.loca_x2 * ma + mb
                    End If
                End If
            End If
        End If

        'testo
        Dim t_x, t_y As Int64
        If text <> "" Then
            t_x = (p_x2 + p_x1) / 2 : t_y = (p_y2 + p_y1) / 2
        End If
        n_x1 = p_x1
        n_y1 = p_y1
        n_x2 = p_x2
        n_y2 = p_y2

        p_x1 = off_x + (p_x1 * zoom)
        p_y1 = off_y + (p_y1 * zoom)
        p_x2 = off_x + (p_x2 * zoom)
        p_y2 = off_y + (p_y2 * zoom)

        Dim link_p As New Pen(link_c, link_s * zoom)
        If flag_n1 = 1 Then
            link_p.CustomStartCap = New Drawing2D.AdjustableArrowCap(4, 4)
        End If
        If flag_n2 = 1 Then
            link_p.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4)
        End If

        g.DrawLine(link_p, p_x1, p_y1, p_x2, p_y2)

        If text <> "" Then
            Dim t As Font
            Dim s As SizeF
            Dim t_h, t_w As Int64

            t = New Font(text_f, text_s * zoom, FontStyle.Regular, GraphicsUnit.Pixel)
            s = g.MeasureString(text, t)
            t_h = s.Height
            t_w = s.Width
            t_x = off_x + (t_x * zoom) - t_w / 2
            t_y = off_y + (t_y * zoom) - t_h / 2

            g.FillRectangle(New SolidBrush(Color_Select), t_x, t_y, t_w, t_h)
            g.DrawString(text, t, New SolidBrush(text_c), t_x, t_y)
        End If


        If setSelect Then
            g.FillRectangle(Brushes.White, p_x1 - 4, p_y1 - 4, 8, 8)
            g.DrawRectangle(Pens.Black, p_x1 - 4, p_y1 - 4, 8, 8)
            g.FillRectangle(Brushes.White, p_x2 - 4, p_y2 - 4, 8, 8)
            g.DrawRectangle(Pens.Black, p_x2 - 4, p_y2 - 4, 8, 8)

        End If

    End Sub
    Public Sub tts_end()

    End Sub


    ''' <summary>
    ''' Adds the link to pdf from n_x1..n_y2, the result of the last g or tts_wort call. Page y is
    ''' pag_y minus canvas y, so with pag_y 800 a canvas y of 100 becomes 700. No zoom is applied;
    ''' the label uses text_s as it stands.
    ''' </summary>
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)

        pdf.AddLine(n_x1, p.pag_y - n_y1, n_x2, p.pag_y - n_y2, link_c, link_s)

        If text <> "" Then
            Dim t As Font
            Dim s As SizeF
            Dim t_h, t_w As Int64
            Dim sf As New StringFormat()
            ' A 1 by 1 bitmap supplies a Graphics for MeasureString, since none is passed in.
            Dim g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
            t = New Font(text_f, text_s, FontStyle.Regular, GraphicsUnit.Pixel)
            s = g.MeasureString(text, t)
            t_h = s.Height
            t_w = s.Width

            ' Top left of a label-sized box centred on the segment midpoint, in canvas units; the
            ' white rectangle and the text box are then placed with y flipped.
            text_x = (n_x2 + n_x1) / 2 - t_w / 2 : text_y = (n_y2 + n_y1) / 2 - t_h / 2

            pdf.AddRettangolo(text_x, p.pag_y - text_y, text_x + t_w, p.pag_y - text_y - t_h, Color.White)

            pdf.AddTextBox(New Rectangle(text_x, p.pag_y - text_y, t_w + 10, t_h), text, TYPE1.Arial, CLng(t.Size), text_c, sf)
        End If

        ' Arrowhead at the start as a filled triangle: tip p2 on the start point a, base corners
        ' p1 and p3 one triangle height back toward the other end b.
        If flag_n1 = 1 Then
            Dim p1, p2, p3 As Point

            Dim a, b As Point

            b = New Point(n_x2, p.pag_y - n_y2)
            a = New Point(n_x1, p.pag_y - n_y1)

            If a.X = b.X Then
                Dim h_t As Int64
                ' h_t = sqrt(5^2 * 3) = sqrt(75), about 8.66, stored as 9: the height of an
                ' equilateral triangle with side 10, whose base runs 5 either side of the line.
                h_t = Math.Sqrt(5 ^ 2 * 3)
                If a.Y > b.Y Then
                    p1 = New Point(a.X - 5, a.Y - h_t)
                    p3 = New Point(a.X + 5, a.Y - h_t)

                Else
                    p1 = New Point(a.X - 5, a.Y + h_t)
                    p3 = New Point(a.X + 5, a.Y + h_t)
                End If
                p2 = a
            ElseIf a.Y = b.Y Then

                Dim h_t As Int64
                h_t = Math.Sqrt(5 ^ 2 * 3)
                If a.X > b.X Then
                    p1 = New Point(a.X - h_t, a.Y - 5)
                    p3 = New Point(a.X - h_t, a.Y + 5)

                Else
                    p1 = New Point(a.X + h_t, a.Y - 5)
                    p3 = New Point(a.X + h_t, a.Y + 5)
                End If
                p2 = a
            Else
                ' Sloped case: ma is the line's angle from Atan of the slope, between -pi/2 and
                ' pi/2, so a.X > b.X decides whether a step toward b subtracts or adds the cosine
                ' and sine terms.
                Dim ma As Decimal

                Dim B1, h1, L1, x1, y1, y2 As Int64

                B1 = 5
                ma = Math.Atan((b.Y - a.Y) / (b.X - a.X))
                ' h1 = sqrt(10^2 - 5^2) = sqrt(75), rounded to 9, the same height as h_t.
                h1 = Math.Sqrt((2 * B1) ^ 2 - (B1) ^ 2)

                ' Example: a = (0,0) and b = (100,100) take the Else branch: ma = pi/4, the base
                ' centre rounds to (6,6), ma turns to -pi/4, and the corners come out at (2,10)
                ' and (10,2).
                If a.X > b.X Then
                    x1 = a.X - Math.Cos(ma) * h1
                    y1 = a.Y - Math.Sin(ma) * h1
                    ma -= Math.PI / 2
                    L1 = x1 + Math.Cos(ma) * (B1)
                    y2 = y1 + Math.Sin(ma) * (B1)
                    p1 = New Point(L1, y2)
                    L1 = x1 + Math.Cos(ma) * (-B1)
                    y2 = y1 + Math.Sin(ma) * (-B1)
                    p3 = New Point(L1, y2)
                Else
                    x1 = a.X + Math.Cos(ma) * h1
                    y1 = a.Y + Math.Sin(ma) * h1
                    ' Turning ma by -pi/2 gives the direction across the line, along which the two
                    ' base corners sit 5 units either side of the base centre.
                    ma -= Math.PI / 2
                    L1 = x1 - Math.Cos(ma) * (B1)
                    y2 = y1 - Math.Sin(ma) * (B1)
                    p1 = New Point(L1, y2)
                    L1 = x1 - Math.Cos(ma) * (-B1)
                    y2 = y1 - Math.Sin(ma) * (-B1)
                    p3 = New Point(L1, y2)
                End If
                p2 = a
            End If

            ' Points go in base, base, tip order and are passed to AddPoligono with the line
            ' colour.
            Dim arrows As New ArrayList
            arrows.Add(p1)
            arrows.Add(p3)
            arrows.Add(p2)
            pdf.AddPoligono(arrows, link_c)
        End If
        ' End arrowhead: the same construction with a and b swapped, so the tip sits on the end
        ' point and the base lies back toward the start.
        If flag_n2 = 1 Then
            Dim p1, p2, p3, a, b As Point

            b = New Point(n_x1, p.pag_y - n_y1)
            a = New Point(n_x2, p.pag_y - n_y2)

            If a.X = b.X Then
                Dim h_t As Int64
                h_t = Math.Sqrt(5 ^ 2 * 3)
                If a.Y > b.Y Then
                    p1 = New Point(a.X - 5, a.Y - h_t)
                    p3 = New Point(a.X + 5, a.Y - h_t)

                Else
                    p1 = New Point(a.X - 5, a.Y + h_t)
                    p3 = New Point(a.X + 5, a.Y + h_t)
                End If
                p2 = a
            ElseIf a.Y = b.Y Then

                Dim h_t As Int64
                h_t = Math.Sqrt(5 ^ 2 * 3)
                If a.X > b.X Then
                    p1 = New Point(a.X - h_t, a.Y - 5)
                    p3 = New Point(a.X - h_t, a.Y + 5)

                Else
                    p1 = New Point(a.X + h_t, a.Y - 5)
                    p3 = New Point(a.X + h_t, a.Y + 5)
                End If
                p2 = a
            Else
                Dim ma As Decimal

                Dim B1, h1, L1, x1, y1, y2 As Int64
                B1 = 5
                ma = Math.Atan((b.Y - a.Y) / (b.X - a.X))
                h1 = Math.Sqrt((2 * B1) ^ 2 - (B1) ^ 2)

                If a.X > b.X Then
                    x1 = a.X - Math.Cos(ma) * h1
                    y1 = a.Y - Math.Sin(ma) * h1
                    ma -= Math.PI / 2
                    L1 = x1 + Math.Cos(ma) * (B1)
                    y2 = y1 + Math.Sin(ma) * (B1)
                    p1 = New Point(L1, y2)
                    L1 = x1 + Math.Cos(ma) * (-B1)
                    y2 = y1 + Math.Sin(ma) * (-B1)
                    p3 = New Point(L1, y2)
                Else
                    x1 = a.X + Math.Cos(ma) * h1
                    y1 = a.Y + Math.Sin(ma) * h1
                    ma -= Math.PI / 2
                    L1 = x1 - Math.Cos(ma) * (B1)
                    y2 = y1 - Math.Sin(ma) * (B1)
                    p1 = New Point(L1, y2)
                    L1 = x1 - Math.Cos(ma) * (-B1)
                    y2 = y1 - Math.Sin(ma) * (-B1)
                    p3 = New Point(L1, y2)
                End If
                p2 = a
            End If

            Dim arrows As New ArrayList
            arrows.Add(p1)
            arrows.Add(p3)
            arrows.Add(p2)
            pdf.AddPoligono(arrows, link_c)
        End If


    End Sub
    ''' <summary>
    ''' t holds the length prefix of the field being parsed; buff collects fields apri does not
    ''' recognise, which salva and salva_srt write back.
    ''' </summary>
    Private t As Int64
    Private buff As String
    ''' <summary>
    ''' Parses a record written by salva or salva_srt. Each field is Chr(22), a two-character tag, a
    ''' value and Chr(20). Every pass tests all known tags in turn against the start of d, so
    ''' several consecutive fields can be taken in one pass, and an unknown field goes whole into
    ''' buff.
    ''' </summary>
    Public Sub apri(ByRef d As String, ByRef l As Int64)
        ' so caps the number of passes at the input's starting length; the loop also ends when d
        ' is empty.
        Dim so As Int64 = Len(d)

        Do
            Dim tmp_f As Boolean = False
            ' Field width 36: three characters of Chr(22) and tag, 32 of ID, and the Chr(20)
            ' terminator.
            If Left(d, 3) = Chr(22) & "ID" Then
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                tmp_f = True
            End If

            ' Coordinate fields are 8 wide: 3 + 4 + 1. The four characters are converted
            ' implicitly, so "-005" becomes -5.
            If Left(d, 3) = Chr(22) & "x1" Then
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_f = True
            End If

            ' n1 and l1, and likewise n2 and l2, both store the target's ID as pending and try to
            ' resolve it at once; a widget not yet in obj_widget stays pending until ase_obj runs
            ' again at the start of g or tts_wort.
            If Left(d, 3) = Chr(22) & "n1" Then
                tmp_md5_1 = Mid(d, 4, 32)
                Ri(d, 36)
                ase_obj()
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "n2" Then
                tmp_md5_2 = Mid(d, 4, 32)
                Ri(d, 36)
                ase_obj()
                tmp_f = True
            End If


            If Left(d, 3) = Chr(22) & "l1" Then
                tmp_md5_1 = Mid(d, 4, 32)
                Ri(d, 36)
                ase_obj()
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "l2" Then
                tmp_md5_2 = Mid(d, 4, 32)
                Ri(d, 36)
                ase_obj()
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "i1" Then
                tmpindex1 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "i2" Then
                tmpindex2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "ls" Then
                ' ls and ts fields are 7 wide: three digits between tag and terminator, matching
                ' the 000 format salva uses.
                link_s = Mid(d, 4, 3)
                Ri(d, 7)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "lc" Then
                ' Colours are read as twelve characters, which makes the field 16 wide.
                link_c = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                tmp_f = True
            End If

            ' "tt" carries a three-digit length before the text, so the field is 3 + 3 + t + 1
            ' = 7 + t characters; a 12-character label takes 19. Line breaks are kept as Chr(21),
            ' as salva writes them, so the record stays on one line of the file.
            If Left(d, 3) = Chr(22) & "tt" Then
                t = CLng(Mid(d, 4, 3))
                text = Replace(Mid(d, 7, t), Chr(21), If(os = "Unix", vbLf, vbCrLf))
                Ri(d, 7 + t)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "ts" Then
                text_s = Mid(d, 4, 3)
                Ri(d, 7)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "tc" Then
                text_c = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                tmp_f = True
            End If

            If Left(d, 3) = Chr(22) & "tf" Then
                ' Font name: a two-digit length, then the name, so "Arial" is stored after 05 and
                ' the field is 6 + 5 = 11 wide.
                t = CLng(Mid(d, 4, 2))
                text_f = Mid(d, 6, t)
                Ri(d, 6 + t)
                tmp_f = True
            End If
            ' Two one-digit arrow flags, start then end, 6 wide in all.
            If Left(d, 3) = Chr(22) & "ff" Then
                flag_n1 = CInt(Mid(d, 4, 1))
                flag_n2 = CInt(Mid(d, 5, 1))
                Ri(d, 6)
                tmp_f = True
            End If


            ' Any field whose tag is not recognised is copied character by character into
            ' buff, up to and including its Chr(20) terminator. salva and salva_srt append
            ' buff unchanged, so fields this class does not read survive a load and save.
            If tmp_f = False Then
                Do
                    tmp_char = Left(d, 1) : Ri(d, 1)
                    buff &= tmp_char
                Loop While tmp_char <> Chr(20)
                tmp_f = True
            End If
            ' Counts passes of the loop, not characters consumed.
            so -= 1
        Loop Until Len(d) = 0 Or so = 0

    End Sub
    ''' <summary>
    ''' IDs read by apri whose widget has not been found in obj_widget yet; each is cleared once
    ''' resolved.
    ''' </summary>
    Private tmp_md5_1 As String
    Private tmp_md5_2 As String
    ''' <summary>
    ''' Turns pending IDs into references by scanning obj_widget for the first widget with that ID.
    ''' An unmatched ID stays pending and the end keeps its previous object, so later calls retry it
    ''' once the target has been loaded.
    ''' </summary>
    Public Sub ase_obj()
        Dim i As Int64

        ' A string that was never set is Nothing, which VB compares equal to "", so it also counts
        ' as nothing pending.
        If "" <> tmp_md5_1 Then
            For i = 0 To obj_widget.Count - 1
                If obj_widget(i).ID = tmp_md5_1 Then
                    n1 = obj_widget(i) : tmp_md5_1 = ""
                    Exit For
                End If
            Next

        End If
        If "" <> tmp_md5_2 Then
            For i = 0 To obj_widget.Count - 1
                If obj_widget(i).ID = tmp_md5_2 Then
                    n2 = obj_widget(i) : tmp_md5_2 = ""
                    Exit For
                End If
            Next

        End If

    End Sub
    Private tmp_file As String
    Private tmp_char As Char
    ''' <summary>
    ''' Writes the record apri reads: ID, the four coordinates, attachment fields, sizes, colours,
    ''' label, font and flags, then buff. The text goes to d and its length to l.
    ''' </summary>
    Public Sub salva(ByRef d As String, ByRef l As Int64, ByRef a As ArrayList)
        tmp_file = ""

        tmp_file &= Chr(22) & "ID" & ID & Chr(20)
        ' Coordinates are written and read back as exactly four characters, so values from -999
        ' to 9999 survive a round trip ("-005" for -5). 12345 would shift every later field.
        tmp_file &= Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        ' Each end is written by what it is attached to: n1 or n2 with the ID for a widget_Nodo,
        ' l1/i1 or l2/i2 with ID and index for a widget_sub_timeline, and nothing for a free end,
        ' which apri then leaves as the empty string.
        If n1.GetType.Name = "widget_Nodo" Then _
            tmp_file &= Chr(22) & "n1" & n1.ID & Chr(20)

        If n2.GetType.Name = "widget_Nodo" Then _
            tmp_file &= Chr(22) & "n2" & n2.ID & Chr(20)

        If n1.GetType.Name = "widget_sub_timeline" Then
            tmp_file &= Chr(22) & "l1" & n1.ID & Chr(20)
            tmp_file &= Chr(22) & "i1" & tmpindex1 & Chr(20)
        End If
        If n2.GetType.Name = "widget_sub_timeline" Then
            tmp_file &= Chr(22) & "l2" & n2.ID & Chr(20)
            tmp_file &= Chr(22) & "i2" & tmpindex2 & Chr(20)

        End If
        tmp_file &= Chr(22) & "ts" & Format(text_s, "000") & Chr(20)
        tmp_file &= Chr(22) & "ls" & Format(link_s, "000") & Chr(20)
        tmp_file &= Chr(22) & "lc" & Color2str(link_c) & Chr(20)

        ' The length prefix counts the text after NormalizzazioneTS, the same text that follows
        ' it, so apri's field width of 7 + t matches what is written.
        tmp_file &= Chr(22) & "tt" & Format(Len(NormalizzazioneTS(text)), "000") & NormalizzazioneTS(text) & Chr(20)
        tmp_file &= Chr(22) & "ts" & Format(text_s, "000") & Chr(20)
        tmp_file &= Chr(22) & "tc" & Color2str(text_c) & Chr(20)
        ' The font name's length goes in two digits, read by apri before the name.
        tmp_file &= Chr(22) & "tf" & Format(Len(text_f), "00") & text_f & Chr(20)
        tmp_file &= Chr(22) & "ff" & Format(flag_n1, "0") & Format(flag_n2, "0") & Chr(20)

        ' Unrecognised fields from the last apri follow the known ones unchanged.
        tmp_file &= buff

        d = tmp_file
        l = Len(tmp_file)
    End Sub

    ''' <summary>
    ''' The same record as salva, returned as a string and used by the cloning constructor. No l1,
    ''' i1, l2 or i2 fields are written, so a copy keeps only widget_Nodo attachments and a
    ''' widget_sub_timeline end loads as a free end at its loca coordinates.
    ''' </summary>
    Public Function salva_srt() As String
        tmp_file = ""
        tmp_file &= Chr(22) & "ID" & ID & Chr(20)
        tmp_file &= Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file &= Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        If n1.GetType.Name = "widget_Nodo" Then _
            tmp_file &= Chr(22) & "n1" & n1.ID & Chr(20)

        If n2.GetType.Name = "widget_Nodo" Then _
            tmp_file &= Chr(22) & "n2" & n2.ID & Chr(20)

        tmp_file &= Chr(22) & "ls" & Format(link_s, "000") & Chr(20)
        tmp_file &= Chr(22) & "lc" & Color2str(link_c) & Chr(20)

        tmp_file &= Chr(22) & "tt" & Format(Len(NormalizzazioneTS(text)), "000") & NormalizzazioneTS(text) & Chr(20)
        tmp_file &= Chr(22) & "ts" & Format(text_s, "000") & Chr(20)
        tmp_file &= Chr(22) & "tc" & Color2str(text_c) & Chr(20)
        tmp_file &= Chr(22) & "tf" & Format(Len(text_f), "00") & text_f & Chr(20)
        tmp_file &= Chr(22) & "ff" & Format(flag_n1, "0") & Format(flag_n2, "0") & Chr(20)

        tmp_file &= buff

        Return tmp_file
    End Function
    Public Sub NewLocal(ByVal x As Int64, ByVal y As Int64)

    End Sub

    Public Sub NewSize(ByVal w As Int64, ByVal h As Int64)

    End Sub
    ''' <summary>
    ''' Puts the start at the rectangle's top left and the end at its bottom right.
    ''' </summary>
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub
    ''' <summary>
    ''' Width and height are end minus start and can be negative: ends (50,40) and (10,90) give
    ''' Rectangle(50, 40, -40, 50), which setRectangle turns back into the same two ends.
    ''' </summary>
    Public Function getRectangle() As Rectangle
        Dim a As Int64 = loca_x2 - loca_x1
        Dim b As Int64 = loca_y2 - loca_y1
        Dim rc As New Rectangle(loca_x1, loca_y1, a, b)
        Return rc
    End Function


End Class
