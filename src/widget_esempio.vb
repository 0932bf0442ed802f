' Keeps one rectangle in document units and draws it on a Graphics at offset plus coordinate times
' zoom, adding a dashed frame and four corner handles while setSelect is True. mouse maps a point
' to a tag: 0 outside, 1 body, and 2 to 5 for one corner each. The same tag tells g_move which
' corners of the drag outline to shift and tells move which stored corners to change. salva writes
' the ID and corners as fixed-width fields, each opened by Chr(22) and a two-letter key and closed
' by Chr(20), and apri reads that layout back.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Public Class widget_esempio
    Public ver As Long
    Public ID As String
    Public setSelect As Boolean = False
    ''' <summary>
    ''' Corners in document units; zoom and offsets are applied only when drawing.
    ''' </summary>
    Private loca_x1 As Long
    Private loca_y1 As Long
    Private loca_x2 As Long
    Private loca_y2 As Long
    ''' <summary>
    ''' Last rectangle computed by a drawing method; each call overwrites it, and g_move redraws the
    ''' previous value when its tag is not 1 to 5.
    ''' </summary>
    Private zoma_text As Rectangle
    Private SelectPen As Pen
    ''' <summary>
    ''' Screen corners from the last selected draw in g.
    ''' </summary>
    Private fx1 As Long
    Private fy1 As Long
    Private fx2 As Long
    Private fy2 As Long
    Private buff As String
    Private tmp_file As String
    Public Sub New(ByVal clone As widget_esempio)
    End Sub
    Public Sub New()
        ' apri reads the ID as a fixed 32-character field, so a saved ID round-trips only at that
        ' length.
        ID = MD5HashStr(RandomStr(9))
        SelectPen = New Pen(Color.Black, 1)
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
    End Sub
    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        'viene chiamate in creare nel mouse down
        loca_x1 = x
        loca_y1 = y
        loca_x2 = s_x
        loca_y2 = s_y
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        Return True
    End Function
    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        'disegno delle preview, senza selezione, in creare
        Dim s As Boolean = setSelect
        ' setSelect is cleared only for the call to g, so the preview gets just the plain frame,
        ' and is put back so later g calls still draw the selection.
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = s
    End Sub
    Public Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        'disegno in selezione
        If setSelect = True Then
            ' Screen position is offset plus scaled coordinate, e.g. off_x 20, loca_x1 100, zoom
            ' 1.5 gives fx1 170; the Decimal result is rounded into the Long.
            fx1 = off_x + (loca_x1 * zoom)
            fy1 = off_y + (loca_y1 * zoom)
            fx2 = off_x + (loca_x2 * zoom)
            fy2 = off_y + (loca_y2 * zoom)
            'qua sono globali
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_text)
            ' Handles are 8x8 squares just outside each corner: top-left at (fx1-8, fy1-8),
            ' bottom-left at (fx1-8, fy2), top-right at (fx2, fy1-8), bottom-right at (fx2, fy2).
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)
        End If
        ' The plain frame is drawn whether or not the widget is selected.
        zoma_text = cartRec(off_x + (loca_x1 * zoom), off_y + (loca_y1 * zoom), off_x + (loca_x2 * zoom), off_y + (loca_y2 * zoom))
        g.DrawRectangle(Pens.Black, zoma_text)

    End Sub
    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        'disegno in selezione
        If tag = 1 Then
            ' dif is subtracted in screen pixels from the corners the tag names: 1 all four, 2
            ' x1/y1, 3 y1/x2, 4 x1/y2, 5 x2/y2, the same tags move uses.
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
        ' Draws straight from the given screen points; zoom and tag are not used.
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub
    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
        ' The test uses document units and ignores zoom; the box is widened by 8 on every side and
        ' every bound is strict. With corners (10,10)-(50,40), (5,5) lies in the left and top
        ' bands and gives 2, (30,20) gives 1, and (5,20) is in the left band but in no vertical
        ' band, so it also gives 1.
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then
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
        Return 0
    End Function
    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
        ' tag is a String compared to numbers, so it is converted for each test. Example: tag 5,
        ' dif (10,-4), zoom 2 adds 20 to x2 and -8 to y2. A tag outside 1 to 5 changes no corner,
        ' but ordine still runs.
        If tag = 1 Then
            loca_x1 = loca_x1 + (dif_x * zoom)
            loca_y1 = loca_y1 + (dif_y * zoom)
            loca_x2 = loca_x2 + (dif_x * zoom)
            loca_y2 = loca_y2 + (dif_y * zoom)
        ElseIf tag = 2 Then
            loca_x1 = loca_x1 + (dif_x * zoom)
            loca_y1 = loca_y1 + (dif_y * zoom)
        ElseIf tag = 3 Then
            loca_y1 = loca_y1 + (dif_y * zoom)
            loca_x2 = loca_x2 + (dif_x * zoom)
        ElseIf tag = 4 Then
            loca_x1 = loca_x1 + (dif_x * zoom)
            loca_y2 = loca_y2 + (dif_y * zoom)
        ElseIf tag = 5 Then
            loca_x2 = loca_x2 + (dif_x * zoom)
            loca_y2 = loca_y2 + (dif_y * zoom)
        End If
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
    End Sub
    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)
        MsgBox("Double Click")
    End Sub
    Public Function tts_text(ByRef flag As Long) As String
        Return "testo non disponibile"
    End Function
    Public Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef o As Long, ByRef l As Long, ByVal flag As Long) As Boolean

    End Function
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)

    End Sub
    Public Sub tts_end()

    End Sub
    Public Sub apri(ByRef d As String, ByRef l As Long)
        ' c caps the passes at the starting length of d, so the loop ends even when no key is
        ' found.
        Dim c As Long = Len(d)
        Do
            Dim flag As Boolean = False
            ' The counts passed to Ri equal one field's length as salva writes it: 36 for the ID
            ' (marker and key 3, value 32, Chr(20) 1) and 8 for a coordinate (3, four digits, 1).
            If Left(d, 3) = Chr(22) & "ID" Then
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                flag = True
            End If
            If Left(d, 3) = Chr(22) & "x1" Then
                ' The four characters are converted to a number, e.g. "-012" gives -12.
                loca_x1 = Mid(d, 4, 4)
                Ri(d, 8)
                flag = True
            End If
            If Left(d, 3) = Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                flag = True
            End If
            If Left(d, 3) = Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                flag = True
            End If
            If Left(d, 3) = Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                flag = True
            End If
            c = c - 1
        Loop Until Len(d) = 0 Or c = 0
    End Sub
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        ' The string is rebuilt on each call, buff is appended after the fields, and the result
        ' and its length go out through d and l.
        tmp_file = ""
        tmp_file = tmp_file & Chr(22) & "ID" & ID & Chr(20)
        ' Values from -999 to 9999 fit apri's fixed four-character field.
        tmp_file = tmp_file & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        ' The format pads positives to four digits and gives negatives a minus sign and three
        ' digits, e.g. 37 writes "0037" and -5 writes "-005".
        tmp_file = tmp_file & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)
        tmp_file = tmp_file & buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        ' Example: Rectangle(10,20,30,40) gives corners (10,20)-(40,60); getRectangle turns them
        ' back into width x2-x1 and height y2-y1.
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub
    Public Function getRectangle() As Rectangle
        Dim l As Long = loca_x2 - loca_x1
        Dim a As Long = loca_y2 - loca_y1
        Dim tmp_rectangle As New Rectangle(loca_x1, loca_y1, l, a)
        Return tmp_rectangle
    End Function
End Class
