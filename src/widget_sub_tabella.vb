''' <summary>
''' Represents a resizable rectangular box on a zoomable canvas; it keeps its two corners in model
''' coordinates (loca_x1/y1 and loca_x2/y2) and serializes them to a tagged string. Hit testing in
''' mouse returns a code: 1 for the body, 2 to 5 for the four corners. g_move draws a dashed drag
''' preview from that code, and move applies the drag to the stored corners. g draws the box in red
''' and adds a dashed outline with corner handles while setSelect is set. salva writes fixed-width
''' fields that apri reads back by position, so both sides must keep the same layout.
''' </summary>
Public Class widget_sub_tabella
    Public ver As Long
    Public Const t_obj As String = "k0"
    Public ID As String
    Public setSelect As Boolean = False
    Public loca_x1 As Long
    Public loca_y1 As Long
    Public loca_x2 As Long
    Public loca_y2 As Long
    Private zoma_text As Rectangle
    Dim SelectPen As New Pen(Color.Black, 1)
    Public tts As SintesiVocale
    Public conf As class_conf
    Public file_Images As Class_Images

    Public Sub New(ByVal clone As widget_sub_tabella)
        ID = RandomMD5()
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
        ' Module_info.pp_x and pp_y are shared and grow by 20 on every clone, so the first clone
        ' sits 20 units from its source and the next sits 40 from its own source.
        Module_info.pp_x = Module_info.pp_x + 20
        Module_info.pp_y = Module_info.pp_y + 20
        loca_x1 = clone.loca_x1 + Module_info.pp_x
        loca_y1 = clone.loca_y1 + Module_info.pp_y
        loca_x2 = clone.loca_x2 + Module_info.pp_x
        loca_y2 = clone.loca_y2 + Module_info.pp_y
        ' Only the corners and file_Images are taken from the source; the clone gets a new ID, and
        ' tts and conf are not set.
        file_Images = clone.file_Images
    End Sub

    Public Sub New()
        ID = MD5HashStr(RandomStr(9))
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
    End Sub
    Public Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        loca_x1 = x
        loca_y1 = y
        ' The size is always 24 by 500 from the click point; s_x and s_y are not read.
        loca_x2 = x + 24
        loca_y2 = y + 500
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
        Dim w As Long = (loca_x2 - loca_x1)
        Dim h As Long = (loca_y2 - loca_y1)
        ' Any side shorter than 5 after ordine is widened by 5, so a zero-height box ends 5 tall.
        If h < 5 Then
            loca_y2 = loca_y2 + 5
            h = loca_y2 - loca_y1
        End If
        If w < 5 Then
            loca_x2 = loca_x2 + 5
            w = loca_x2 - loca_x1
        End If
        Return True
    End Function

    Public Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        ' Clearing setSelect suppresses the dashed outline and handles for one draw; the saved
        ' value is put back afterwards.
        Dim setSelect_tmp As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = setSelect_tmp
    End Sub

    Public Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        If setSelect Then
            ' The scaled corners are kept in the fx/fy fields. With off_x 10, loca_x1 100 and zoom
            ' 1.5, fx1 is 160.
            fx1 = off_x + loca_x1 * zoom
            fy1 = off_y + loca_y1 * zoom
            fx2 = off_x + loca_x2 * zoom
            fy2 = off_y + loca_y2 * zoom
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)
            g.DrawRectangle(SelectPen, zoma_text)
            ' Each handle is an 8 by 8 square just outside a corner, in the same 8-unit band that
            ' mouse tests at zoom 1.
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8)
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)
        End If
        ' The red outline is drawn whether or not the box is selected.
        zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)
        g.DrawRectangle(Pens.Red, zoma_text)
    End Sub

    Public Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)
        ' The tag codes match mouse's results. Tag 1 shifts the whole box by -dif, and 2 to 5
        ' shift only the two edges that meet at the dragged corner. With any other tag, zoma_text
        ' keeps the rectangle from the previous draw.
        If tag = 1 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)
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
    Public Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub
    ''' <summary>
    ''' Coordinates are compared with the unscaled loca values, and zoom is not used. Example: with
    ''' corner (100,100), the point (95,95) falls in 92..100 on both axes and returns 2. The point
    ''' (150,150) inside the box returns 1.
    ''' </summary>
    Public Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long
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
            ' A point in the margin band that is not in a corner square still counts as the body.
            Return 1
        Else
            Return 0
        End If
    End Function

    Public Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        Return 0
    End Function

    Public Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
        ' tag is a String compared with numbers, so "1" to "5" pick the branch. Example: tag 5,
        ' dif (10,20), zoom 1 moves x2 by 10 and y2 by 20.
        If tag = 1 Then
            loca_x1 = loca_x1 + dif_x * zoom
            loca_y1 = loca_y1 + dif_y * zoom
            loca_x2 = loca_x2 + dif_x * zoom
            loca_y2 = loca_y2 + dif_y * zoom
        ElseIf tag = 2 Then
            loca_x1 = loca_x1 + dif_x * zoom
            loca_y1 = loca_y1 + dif_y * zoom
        ElseIf tag = 3 Then
            loca_y1 = loca_y1 + dif_y * zoom
            loca_x2 = loca_x2 + dif_x * zoom
        ElseIf tag = 4 Then
            loca_x1 = loca_x1 + dif_x * zoom
            loca_y2 = loca_y2 + dif_y * zoom
        ElseIf tag = 5 Then
            loca_x2 = loca_x2 + dif_x * zoom
            loca_y2 = loca_y2 + dif_y * zoom
        End If
        ' ordine gets the edited corners, the same step Nuovo takes after setting them.
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)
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

    Private fx1 As Long
    Private fy1 As Long
    Private fx2 As Long
    Private fy2 As Long

    Private buff As String
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        ' The text and its position are fixed; the box's coordinates and p are not used.
        pdf.AddText(50, 50, "obg", TYPE1.Arial, 12)
    End Sub

    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)

    End Sub

    Public Sub apri(ByRef d As String, ByRef l As Long)
        ' The loop is capped at the string's starting length, so a tag that matches no branch ends
        ' the loop after that many passes instead of running forever.
        Dim elementi As Long = Len(d)
        Do
            Dim flag As Boolean = False
            ' Each field is ChrW(22), a two-letter tag, the value and then ChrW(20).
            If (Left(d, 3) = ChrW(22) & "ID") Then
                ID = Mid(d, 4, 32)
                ' The 36 characters are the 3-character tag, the 32-character ID and the
                ' separator, so a stored ID of any other length shifts every later field.
                Ri(d, 36)
                flag = True
            End If
            If (Left(d, 3) = ChrW(22) & "x1") Then
                ' Exactly four characters are read, so a save and load round trip holds for
                ' coordinates from -999 to 9999. A five-digit value widens the field and throws
                ' every later field out of step.
                loca_x1 = Mid(d, 4, 4)
                ' 4 + 4 covers the 3-character tag, the 4-character value and the separator.
                Ri(d, 4 + 4)
                flag = True
            End If
            If (Left(d, 3) = ChrW(22) & "y1") Then
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                flag = True
            End If
            If (Left(d, 3) = ChrW(22) & "x2") Then
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                flag = True
            End If
            If (Left(d, 3) = ChrW(22) & "y2") Then
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 4 + 4)
                flag = True
            End If
            elementi = elementi - 1L
        Loop While Len(d) > 0 And elementi <> 0

    End Sub

    Dim tmp_file As String
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        ' tmp_file is a shared field that salva and salva_srt both overwrite. The two build the
        ' same string, but salva also returns its length through l.
        tmp_file = ""
        tmp_file = tmp_file & ChrW(22) & "ID" & ID & ChrW(20)
        ' The "0000;-000" format writes positives as four zero-padded digits and negatives as a
        ' minus and three digits, so each value is 4 characters. For example, 7 becomes "0007" and
        ' -5 becomes "-005".
        tmp_file = tmp_file & ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub
    Public Function salva_srt() As String
        tmp_file = ""
        tmp_file = tmp_file & ChrW(22) & "ID" & ID & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        tmp_file = tmp_file & buff
        Return tmp_file
    End Function
    Public Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        ' Width and height are added to the origin here, and getRectangle subtracts them again, so
        ' the two methods are inverses.
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1
    End Sub
    Public Function getRectangle() As Rectangle
        Dim w As Long = (loca_x2 - loca_x1)
        Dim h As Long = (loca_y2 - loca_y1)
        Dim tmp_rectangle = New Rectangle(loca_x1, loca_y1, w, h)
        Return tmp_rectangle
    End Function
End Class
