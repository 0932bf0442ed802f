' Keeps a rectangular box of child elements on a page, with its corners stored in document
' coordinates in loca_x1..loca_y2, and draws, speaks and exports those children starting from the
' box's left edge and vertical middle. Nuovo enforces a minimum size and opens Form_math to edit
' the children, and DoubleClick reopens that form later. Dragging pairs mouse, which returns a
' region code, with g_move for the live outline and move for committing the change, and all three
' use the same codes 1 to 5. The box is saved as a record string by salva or salva_srt and read
' back by the two-argument apri, and the child list is nested inside that string in its own format
' read by the one-argument apri.
Imports prirerex.ModuleGUI
Public Class widget_math
    Public ver As Long
    ''' <summary>
    ''' Same text as the key of the record that holds the nested child list in salva and apri.
    ''' </summary>
    Public Const t_obj As String = "m0"
    Public tts As SintesiVocale
    Public conf As class_conf
    Public ID As String
    Public setSelect As Boolean = False
    Public Size_m As Long
    Public loca_x1 As Long
    Public loca_y1 As Long
    Public loca_x2 As Long
    Public loca_y2 As Long

    ''' <summary>
    ''' Scratch screen rectangle that every draw and export method overwrites before using it.
    ''' </summary>
    Dim zoma_text As Rectangle
    Dim SelectPen As New Pen(Color.Black, 1)

    Private d_txt As New d_gui
    ''' <summary>
    ''' Child elements, called late-bound for drawing, speech text, PDF output and saving; the
    ''' one-argument apri replaces the whole list.
    ''' </summary>
    Public ArrMain As New ArrayList
    Public file_Images As Class_Images


    ''' <summary>
    ''' Screen positions of the corners, filled only while the selection frame is drawn.
    ''' </summary>
    Private fx1 As Long
    Private fy1 As Long
    Private fx2 As Long
    Private fy2 As Long

    ''' <summary>
    ''' Collects records that apri does not recognise, which salva and salva_srt then append
    ''' unchanged so they survive a load/save cycle.
    ''' </summary>
    Private buff As String
    Private tmp_file As String
    Private tmp_char As Char



    ''' <summary>
    ''' Copies another box by serialising its children with salva_math and parsing them back, so the
    ''' copy gets fresh child objects and a new ID rather than sharing the clone's list.
    ''' </summary>
    Sub New(ByVal clone As widget_math)
        ID = RandomMD5()
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash

        Me.tts = clone.tts
        Me.conf = clone.conf

        ' pp_x and pp_y are not fields of this class; the code adds 20 to them and then shifts all
        ' four corners by their current values, so the copy does not sit exactly on top of the
        ' original.
        pp_x += 20
        pp_y += 20

        loca_x1 = clone.loca_x1 + pp_x
        loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x
        loca_y2 = clone.loca_y2 + pp_y

        d_txt.c = clone.d_txt.c
        d_txt.s = clone.d_txt.s

        apri(clone.salva_math)
    End Sub


    Sub New()
        ID = MD5HashStr(CStr(RandomStr(9)))
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
    End Sub

    ''' <summary>
    ''' Returns the dialog's flag_s, so the caller learns whether the new box was confirmed in
    ''' Form_math.
    ''' </summary>
    Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean
        loca_x1 = x
        loca_y1 = y
        loca_x2 = s_x
        loca_y2 = s_y
        Size_m = 15

        ordine(loca_x1, loca_y1, loca_x2, loca_y2)

        Dim dx As Long = loca_x2 - loca_x1
        Dim dy As Long = loca_y2 - loca_y1

        ' Adds 5 rather than setting the side to 5: a drag from (10,10) to (12,30) gives dx = 2,
        ' so x2 becomes 17 and the width becomes 7.
        If dy < 5 Then loca_y2 += 5 : dy = loca_y2 - loca_y1
        If dx < 5 Then loca_x2 += 5 : dx = loca_x2 - loca_x1


        Dim o As New Form_math
        o.conf = conf
        o.tts_local = tts

        ' The form receives this box and the d_txt object itself, so its edits land directly in
        ' this instance.
        o.d_txt = d_txt
        o.math_s = Me

        o.ShowDialog()

        Nuovo = o.flag_s
        o.Dispose()

    End Function

    ''' <summary>
    ''' Clears setSelect for the duration of the call so the preview has no handles, then restores
    ''' the caller's selection state.
    ''' </summary>
    Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)

        Dim tmp_bool As Boolean = Me.setSelect
        Me.setSelect = False
        Me.g(g, off_x, off_y, zoom)
        Me.setSelect = tmp_bool
    End Sub

    Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
        If setSelect Then
            fx1 = off_x + loca_x1 * zoom
            fy1 = off_y + loca_y1 * zoom
            fx2 = off_x + loca_x2 * zoom
            fy2 = off_y + loca_y2 * zoom

            ' Dashed frame 4 pixels outside the box, with an 8x8 handle just outside each corner;
            ' these are the same 8-pixel zones that mouse tests.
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

        zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)

        Dim loc_x As Long = zoma_text.X
        ' Children start at the left edge and the vertical centre: with offset 0, zoom 1 and y
        ' from 100 to 140, loc_y is 120.
        Dim loc_y As Long = zoma_text.Y + zoma_text.Height / 2

        For a As Long = 0 To ArrMain.Count - 1
            ArrMain(a).tts_wort(0, 0, 0, g, loc_x, loc_y, zoom, d_txt)
        Next

    End Sub

    ''' <summary>
    ''' Draws the dashed outline a drag would produce, with no children; tag uses mouse's codes, 1
    ''' shifting both corners and 2 to 5 shifting only the dragged corner's two edges.
    ''' </summary>
    Sub g_move(ByRef g As Graphics, _
               ByVal dif_x As Long, _
               ByVal dif_y As Long, _
               ByVal off_x As Long, _
               ByVal off_y As Long, _
               ByVal zoom As Decimal, _
               ByVal tag As Long)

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

    Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))
    End Sub

    ''' <summary>
    ''' Hit test in document coordinates, with zoom not used: 0 outside the box plus an 8-pixel
    ''' margin, 2, 3, 4 or 5 for the top-left, top-right, bottom-left or bottom-right handle, 1
    ''' anywhere else inside.
    ''' </summary>
    Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long

        ' The bounds are strict, so a point exactly on loca_x1 counts as body (1), not as a
        ' handle; for example, x = loca_x1 - 3 with y = loca_y2 + 2 returns 4.
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then

            If loca_x1 - 8 < x And x < loca_x1 Then
                If loca_y1 - 8 < y And y < loca_y1 Then
                    'end 2
                    Return 2
                ElseIf loca_y2 < y And y < loca_y2 + 8 Then
                    'end 4
                    Return 4
                End If
            End If

            If loca_x2 < x And x < loca_x2 + 8 Then
                If loca_y1 - 8 < y And y < loca_y1 Then
                    'end 3
                    Return 3
                ElseIf loca_y2 < y And y < loca_y2 + 8 Then
                    'end 5
                    Return 5
                End If
            End If

            Return 1
        End If
        Return 0

    End Function

    Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        Return 0
    End Function

    ''' <summary>
    ''' Commits a drag using mouse's codes: tag 1 moves both corners, and tags 2 to 5 move only the
    ''' x and y of the chosen corner, scaled by zoom.
    ''' </summary>
    Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)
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

        ' Passes the corners through ordine again after any drag.
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)

    End Sub

    Sub DoubleClick(ByVal x As Long, ByVal y As Long)
        Dim s As New Form_math
        s.conf = conf
        s.flag_o = True
        s.math_s = Me

        s.tts_local = tts

        s.d_txt = d_txt

        s.ShowDialog()
        s.Dispose()
    End Sub

    ''' <summary>
    ''' Joins each child's tts text with spaces and then spells out the operators in Italian, so
    ''' children "3", "+", "4" give "3  più  4 ".
    ''' </summary>
    Function tts_text(ByRef flag As Long) As String
        Dim buff_text As String = ""


        For a As Long = 0 To ArrMain.Count - 1
            buff_text += ArrMain(a).tts & " "
        Next

        buff_text = Replace(buff_text, "+", " più ")
        buff_text = Replace(buff_text, "*", " per ")
        buff_text = Replace(buff_text, "/", " diviso ")
        buff_text = Replace(buff_text, "-", " meno ")
        buff_text = Replace(buff_text, "(", " aperta parentesi ")
        buff_text = Replace(buff_text, ")", " chiusa parentesi ")



        tts_text = buff_text

    End Function

    ''' <summary>
    ''' Always selects the whole spoken text: offset 0, length of tts_text, flag -1.
    ''' </summary>
    Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, _
                        ByRef o As Long, ByRef l As Long, ByRef flag As Long) As Boolean
        flag = -1
        o = 0
        l = Len(tts_text(0))
        Return True
    End Function


    ''' <summary>
    ''' Same layout as g, with the highlight arguments p, l and flag forwarded to each child.
    ''' </summary>
    Sub tts_wort(ByVal p As Long, _
                 ByVal l As Long, _
                 ByVal flag As Long, _
                 ByRef g As Graphics, _
                 ByVal off_x As Long, _
                 ByVal off_y As Long, _
                 ByVal zoom As Decimal)


        zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)

        Dim loc_x As Long = zoma_text.X
        Dim loc_y As Long = zoma_text.Y + zoma_text.Height / 2

        For a As Long = 0 To ArrMain.Count - 1
            ArrMain(a).tts_wort(p, l, flag, g, loc_x, loc_y, zoom, d_txt)
        Next
    End Sub

    Sub tts_end()

    End Sub


    ''' <summary>
    ''' Uses the stored document coordinates directly, with no offset or zoom, so PDF placement is
    ''' independent of the screen view.
    ''' </summary>
    Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        zoma_text = cartRec(loca_x1, loca_y1, loca_x2, loca_y2)

        Dim loc_x As Long = zoma_text.X
        Dim loc_y As Long = zoma_text.Y + zoma_text.Height / 2

        For a As Long = 0 To ArrMain.Count - 1
            ArrMain(a).PDFout(pdf, p, loc_x, loc_y, d_txt)
        Next

    End Sub

    ''' <summary>
    ''' Reads records made of a Chr(22) marker, a two-letter key and a fixed-width value closed by
    ''' Chr(20); each Ri count is 3 for marker and key, plus the value width, plus 1 for the
    ''' terminator, for example 3 + 32 + 1 = 36 for ID.
    ''' </summary>
    Sub apri(ByRef d As String, ByRef l As Long)
        Dim mx As Long = Len(d)
        Dim fl As Boolean

        Do

            fl = False
            ' The checks run in sequence within one pass, so several known records can be consumed
            ' in one iteration.
            If Left(d, 3) = Chr(22) & "ID" Then
                ID = Mid(d, 4, 32) : Ri(d, 36) : fl = True
            End If

            If Left(d, 3) = Chr(22) & "x1" Then
                loca_x1 = Mid(d, 4, 4) : Ri(d, 8) : fl = True
            End If

            If Left(d, 3) = Chr(22) & "y1" Then
                loca_y1 = Mid(d, 4, 4) : Ri(d, 8) : fl = True
            End If

            If Left(d, 3) = Chr(22) & "x2" Then
                loca_x2 = Mid(d, 4, 4) : Ri(d, 8) : fl = True
            End If

            If Left(d, 3) = Chr(22) & "y2" Then
                loca_y2 = Mid(d, 4, 4) : Ri(d, 8) : fl = True
            End If

            If Left(d, 3) = Chr(22) & "sf" Then
                Size_m = Mid(d, 4, 2) : Ri(d, 6) : fl = True
            End If


            If Left(d, 3) = Chr(22) & "m0" Then
                ' A six-digit length precedes the nested child data, so Ri takes 3 + 6 + t_size +
                ' 1 = 10 + t_size characters.
                Dim t_size As Long = Mid(d, 4, 6)
                Dim dati_t0 As String = Mid(d, 10, t_size)
                apri(dati_t0)

                Ri(d, 10 + t_size)
                fl = True
            End If

            If Left(d, 3) = Chr(22) & "tc" Then
                d_txt.c = str2Color(Mid(d, 4, 12))
                Ri(d, 16)
                fl = True
            End If

            If Left(d, 3) = Chr(22) & "ts" Then
                d_txt.s = Mid(d, 4, 3)
                Ri(d, 7)
                fl = True
            End If



            ' Any other record is copied character by character into buff up to and including its
            ' Chr(20) terminator.
            If fl = False Then
                Do
                    tmp_char = Left(d, 1) : Ri(d, 1) : buff += tmp_char
                Loop Until tmp_char = Chr(20)
                fl = True

            End If

            ' mx starts at the input length, which bounds the number of passes.
            mx -= 1


        Loop Until Len(d) = 0 Or mx = 0
    End Sub

    ''' <summary>
    ''' Parses the child list built by salva_math: Chr(5), a one-character type, a four-digit size
    ''' and the payload; "t0003abc" after Chr(5) yields type "t" and data "abc", and Ri takes 6 + 3
    ''' characters.
    ''' </summary>
    Sub apri(ByVal tmp As String)
        ArrMain.Clear()

        Do
            If Left(tmp, 1) = Chr(5) Then
                Dim t_tipo As String = Mid(tmp, 2, 1)
                Dim t_size As String = Mid(tmp, 3, 4)
                Dim t_dati As String = Mid(tmp, 7, t_size)
                Ri(tmp, 6 + t_size)

                ' tipo2obj builds the element for the type code and the element parses its own
                ' payload; characters outside an element header are passed to Ri one at a time.
                Dim o_e As Object = tipo2obj(t_tipo)
                o_e.apri(t_dati)
                ArrMain.Add(o_e)

            Else

                Ri(tmp, 1)
            End If

        Loop Until Len(tmp) = 0


    End Sub



    Function salva_math() As String
        salva_math = ""

        For a As Long = 0 To ArrMain.Count - 1
            Dim t_salva As String = ArrMain(a).salva
            Dim t_tipo As String = ArrMain(a).tipo
            ' The size field is four digits to match what apri reads, so a child's saved text must
            ' stay at or below 9999 characters.
            salva_math = salva_math & Chr(5) & t_tipo & Format(Len(t_salva), "0000") & t_salva
        Next
    End Function

    ''' <summary>
    ''' Builds the same record string that salva_srt returns, in the layout that the two-argument
    ''' apri reads, and hands it back through d along with its length in l.
    ''' </summary>
    Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)


        tmp_file = ""

        tmp_file = tmp_file & Chr(22) & "ID" & ID & Chr(20)

        ' The reader takes exactly four characters, so coordinates must stay between -999 and 9999
        ' to round-trip.
        tmp_file = tmp_file & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        ' Two digits for Size_m and three for d_txt.s match the widths that apri reads.
        tmp_file = tmp_file & Chr(22) & "sf" & Format(Size_m, "00") & Chr(20)


        Dim t As String = salva_math()
        tmp_file = tmp_file & Chr(22) & "m0" & Format(Len(t), "000000") & t & Chr(20)

        tmp_file = tmp_file & Chr(22) & "tc" & Color2str(d_txt.c) & Chr(20)
        tmp_file = tmp_file & Chr(22) & "ts" & Format(d_txt.s, "000") & Chr(20)

        tmp_file = tmp_file & buff

        d = tmp_file
        l = Len(tmp_file)
    End Sub

    ''' <summary>
    ''' Produces the same string as salva, but as a return value.
    ''' </summary>
    Function salva_srt() As String
        tmp_file = ""

        tmp_file = tmp_file & Chr(22) & "ID" & ID & Chr(20)

        tmp_file = tmp_file & Chr(22) & "x1" & Format(loca_x1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y1" & Format(loca_y1, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "x2" & Format(loca_x2, "0000;-000") & Chr(20)
        tmp_file = tmp_file & Chr(22) & "y2" & Format(loca_y2, "0000;-000") & Chr(20)

        tmp_file = tmp_file & Chr(22) & "sf" & Format(Size_m, "00") & Chr(20)


        Dim t As String = salva_math()
        tmp_file = tmp_file & Chr(22) & "m0" & Format(Len(t), "000000") & t & Chr(20)

        tmp_file = tmp_file & Chr(22) & "tc" & Color2str(d_txt.c) & Chr(20)
        tmp_file = tmp_file & Chr(22) & "ts" & Format(d_txt.s, "000") & Chr(20)

        tmp_file = tmp_file & buff
        salva_srt = tmp_file
    End Function

    ''' <summary>
    ''' Converts X/Y/width/height into corners: Rectangle(10, 20, 30, 40) gives x2 = 40 and y2 = 60;
    ''' getRectangle reverses this.
    ''' </summary>
    Sub setRectangle(ByVal tmp_rectangle As Rectangle)
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1

    End Sub

    Function getRectangle() As Rectangle
        Dim dx As Long = loca_x2 - loca_x1
        Dim dy As Long = loca_y2 - loca_y1

        getRectangle = New Rectangle(loca_x1, loca_y1, dx, dy)
    End Function

End Class
