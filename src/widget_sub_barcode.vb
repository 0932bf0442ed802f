''' <summary>
''' Represents one barcode element placed on a page, stored as two corner points in page units. It
''' also holds a pattern string whose "1" characters mark dark modules, an encoding name and the
''' code text shown under the bars. Nuovo and DoubleClick fill these values from the Form_barcode
''' dialog. g draws the element scaled by zoom and shifted by an offset. mouse returns a tag from 0
''' to 5, which g_move uses to preview a drag and move uses to apply it to the stored corners. salva
''' and salva_srt write the element as marker-delimited records with the encoding and text
''' AES-encrypted. apri parses those records back and rebuilds the pattern through CodeBar. PDFout
''' writes the bars to a PDF, flipping y against the page height.
''' </summary>
Public Class widget_sub_barcode

    Private tmpCodeBar As New CodeBar
    ''' <summary>
    ''' Key passed to AES_Encrypt in salva and salva_srt and to AES_Decrypt in apri, so records can
    ''' only be read back with the same value.
    ''' </summary>
    Public keypwd As String = "<AES_KEY_PLACEHOLDER>"
    Private tmpcif As New Class_Cifrario
    Private string_format As New StringFormat

    Public Const t_obj As String = "o1"
    Public ID As String
    Public setSelect As Boolean = False
    Public loca_x1 As Long
    Public loca_y1 As Long
    Public loca_x2 As Long
    Public loca_y2 As Long
    ''' <summary>
    ''' Screen rectangle last computed by g or g_move, in pixels after offset and zoom, not page
    ''' units.
    ''' </summary>
    Private zoma_text As Rectangle

    Private bar_str As String
    ''' <summary>
    ''' Bar pattern, one character per module: "1" draws a black column and any other character a
    ''' white one. It is rebuilt from tmp_enco and bar_str when loading.
    ''' </summary>
    Private tmp_gui As String
    ''' <summary>
    ''' Encoding name, six characters long, because apri splits the decrypted text at character 6.
    ''' </summary>
    Private tmp_enco As String
    Private bar_type As Long
    ''' <summary>
    ''' Screen corners of the selection frame, written by g only while setSelect is true.
    ''' </summary>
    Private fx1 As Long
    Private fy1 As Long
    Private fx2 As Long
    Private fy2 As Long
    Private buff As String

    ''' <summary>
    ''' Copy constructor for duplicating an element. The copy gets a fresh ID and the source's
    ''' pattern, encoding and text.
    ''' </summary>
    Public Sub New(ByVal clone As widget_sub_barcode)
        ID = RandomMD5()
        SelectPen = New Pen(Color.Black, 1)
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash
        ' pp_x and pp_y are declared outside this class. Each clone raises both by 20 before
        ' offsetting, so repeated clones land progressively further from their sources.
        pp_x += 20
        pp_y += 20
        loca_x1 = clone.loca_x1 + pp_x
        loca_y1 = clone.loca_y1 + pp_y
        loca_x2 = clone.loca_x2 + pp_x
        loca_y2 = clone.loca_y2 + pp_y
        file_Images = clone.file_Images
        bar_str = clone.bar_str
        tmp_gui = clone.tmp_gui
        tmp_enco = clone.tmp_enco
        string_format.Alignment = StringAlignment.Center
        string_format.LineAlignment = StringAlignment.Far
    End Sub


    Public Sub New()
        ID = MD5HashStr(RandomStr(9))
        SelectPen = New Pen(Color.Black, 1)
        SelectPen.DashStyle = Drawing2D.DashStyle.Dash

        string_format.Alignment = StringAlignment.Center
        string_format.LineAlignment = StringAlignment.Far

    End Sub

    ''' <summary>
    ''' Sets the corners from two drag points, then shows the barcode dialog primed with EAN-13 and
    ''' an empty code. The dialog's values are copied back even when it was cancelled. The return
    ''' value is the dialog's end_bool.
    ''' </summary>
    Public Overloads Function Nuovo(ByVal x As Long, ByVal y As Long, ByVal s_x As Long, ByVal s_y As Long) As Boolean

        loca_x1 = x : loca_y1 = y
        loca_x2 = s_x : loca_y2 = s_y

        Call ordine(loca_x1, loca_y1, loca_x2, loca_y2)

        Dim tl_x As Long = loca_x2 - loca_x1
        Dim tl_y As Long = loca_y2 - loca_y1
        ' Enforces a minimum size of 5 on each axis after ordine. For example, x1 = 100 and x2 =
        ' 102 give a width of 2, so x2 becomes 107.
        If tl_y < 5 Then loca_y2 += 5 : tl_y = loca_y2 - loca_y1
        If tl_x < 5 Then loca_x2 += 5 : tl_x = loca_x2 - loca_x1
        '---

        Dim tmpFBarCode As New Form_barcode

        tmpFBarCode.tmp_enco = "EAN-13"
        tmpFBarCode.tmp_codebar = ""

        tmpFBarCode.ShowDialog()

        tmp_gui = tmpFBarCode.tmp_gui
        tmp_enco = tmpFBarCode.tmp_enco
        bar_str = tmpFBarCode.tmp_codebar

        Nuovo = tmpFBarCode.end_bool
        tmpFBarCode.Dispose()

    End Function
    '-----------------------------------------------------------------
    'DISEGNA
    '-----------------------------------------------------------------

    Public Overloads Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)

        ' Hides the selection frame and handles for this one draw, then restores setSelect so the
        ' caller's selection state is unchanged.
        Dim tmp_select As Boolean = setSelect
        setSelect = False
        Me.g(g, off_x, off_y, zoom)
        setSelect = tmp_select

    End Sub
    '-----------------------------------------------------------------
    Public Overloads Sub g(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)

        If setSelect Then

            fx1 = off_x + loca_x1 * zoom
            fy1 = off_y + loca_y1 * zoom

            fx2 = off_x + loca_x2 * zoom
            fy2 = off_y + loca_y2 * zoom

            ' The dashed frame sits 4 pixels outside the element. The four 8x8 handles sit fully
            ' outside each corner, matching the 8-unit corner zones tested in mouse.
            zoma_text = cartRec(fx1 - 4, fy1 - 4, fx2 + 4, fy2 + 4)

            g.DrawRectangle(SelectPen, zoma_text)
            g.FillRectangle(Brushes.White, fx1 - 8, fy1 - 8, 8, 8) 'X1Y1
            g.DrawRectangle(Pens.Black, fx1 - 8, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx1 - 8, fy2, 8, 8) 'X1Y2
            g.DrawRectangle(Pens.Black, fx1 - 8, fy2, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy1 - 8, 8, 8) 'X2Y1
            g.DrawRectangle(Pens.Black, fx2, fy1 - 8, 8, 8)
            g.FillRectangle(Brushes.White, fx2, fy2, 8, 8) 'X2Y2
            g.DrawRectangle(Pens.Black, fx2, fy2, 8, 8)

        End If

        zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, _
                         off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)

        If Len(tmp_gui) Then

            Dim tmp_x1 As Decimal = zoma_text.X
            ' Each pattern character gets an equal slice of the width. For example, a 95-character
            ' pattern in a 190-pixel box gives steps of 2 pixels.
            Dim tmp_passo As Decimal = zoma_text.Width / Len(tmp_gui)

            For x As Long = 1 To Len(tmp_gui)

                If Mid(tmp_gui, x, 1) = "1" Then
                    ' Bars stop 20 pixels (times zoom) above the bottom edge. That band holds the code
                    ' text, which string_format aligns to the bottom.
                    g.FillRectangle(Brushes.Black, tmp_x1, zoma_text.Y, tmp_passo, zoma_text.Height - 20 * zoom)
                Else
                    g.FillRectangle(Brushes.White, tmp_x1, zoma_text.Y, tmp_passo, zoma_text.Height - 20 * zoom)
                End If
                tmp_x1 = tmp_x1 + tmp_passo

            Next

        Else

            ' With no pattern yet, only a gray outline marks the element's area.
            g.DrawRectangle(Pens.Gray, zoma_text)

        End If

        ' Font size scales with zoom, so the text keeps its proportion to the bars.
        Dim bar_font As New Font("Courier New", 12 * zoom, FontStyle.Regular)

        g.DrawString(bar_str, bar_font, Brushes.Black, zoma_text, string_format)

    End Sub
    ''' <summary>
    ''' Draws only a dashed frame for an element being dragged, without changing the stored corners.
    ''' Tag 1 shifts the whole rectangle. Tags 2 to 5 shift only the corner that mouse reported, for
    ''' example tag 5 shifts x2 and y2.
    ''' </summary>
    Public Overloads Sub g_move(ByRef g As Graphics, ByVal dif_x As Long, ByVal dif_y As Long, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal, ByVal tag As Long)

        'muove
        If tag = 1 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, _
                         off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)

        ElseIf tag = 2 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom - dif_y, _
                         off_x + loca_x2 * zoom, off_y + loca_y2 * zoom)

        ElseIf tag = 3 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom - dif_y, _
                         off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom)

        ElseIf tag = 4 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom - dif_x, off_y + loca_y1 * zoom, _
                         off_x + loca_x2 * zoom, off_y + loca_y2 * zoom - dif_y)
        ElseIf tag = 5 Then
            zoma_text = cartRec(off_x + loca_x1 * zoom, off_y + loca_y1 * zoom, _
                         off_x + loca_x2 * zoom - dif_x, off_y + loca_y2 * zoom - dif_y)

        End If

        g.DrawRectangle(SelectPen, zoma_text)

    End Sub
    '-----------------------------------------------------------------
    Public Overloads Sub g_nuovo(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal, ByVal tag As String)

        ' Rubber-band outline while the element is being created. The corners are used as given,
        ' with no zoom or offset applied.
        g.DrawRectangle(Pens.Gray, cartRec(x1, y1, x2, y2))

    End Sub
    '-----------------------------------------------------------------
    Public Overloads Function mouse(ByVal x As Long, ByVal y As Long, ByVal zoom As Decimal) As Long

        'zona dell'obbletto
        If loca_x1 - 8 < x And x < loca_x2 + 8 And loca_y1 - 8 < y And y < loca_y2 + 8 Then
            'vertici
            If loca_x1 - 8 < x And x < loca_x1 Then
                ' Corner tags: 2 is x1/y1, 3 is x2/y1, 4 is x1/y2 and 5 is x2/y2. Any other point
                ' inside the zone returns 1, meaning the whole body. A result of 0 means a miss.
                If loca_y1 - 8 < y And y < loca_y1 Then Return 2
                If loca_y2 < y And y < loca_y2 + 8 Then Return 4
            End If
            If loca_x2 < x And x < loca_x2 + 8 Then
                If loca_y1 - 8 < y And y < loca_y1 Then Return 3
                If loca_y2 < y And y < loca_y2 + 8 Then Return 5
            End If

            Return 1

        End If

        Return 0

    End Function
    '-----------------------------------------------------------------
    Public Overloads Function mouse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long) As Long
        Return 0
    End Function
    '-----------------------------------------------------------------
    Public Overloads Sub move(ByVal dif_x As Long, ByVal dif_y As Long, ByVal zoom As Decimal, ByVal tag As String)

        ' Uses the same tag meanings as mouse and g_move. The drag distance is multiplied by zoom
        ' before it is added to the stored corners.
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


        ' Called after every edit, since dragging one corner past the opposite one can swap their
        ' order.
        ordine(loca_x1, loca_y1, loca_x2, loca_y2)

    End Sub
    '-----------------------------------------------------------------
    'TESTO
    '-----------------------------------------------------------------

    Public Function tts_text(ByRef flag As Long) As String
        ' Returns the same fixed text whatever flag holds.
        Return "testo non disponibile"
    End Function

    Public Function tts_select(ByRef g As System.Drawing.Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByRef o As Long, ByRef l As Long, ByVal flag As Long) As Boolean

    End Function
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As System.Drawing.Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)
    End Sub
    '-----------------------------------------------------------------
    Public Sub tts_end()

    End Sub
    '-----------------------------------------------------------------
    'PDF
    '-----------------------------------------------------------------
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)

        If Len(tmp_gui) Then

            Dim tmp_x1 As Decimal = loca_x1
            Dim tmp_passo As Decimal = (loca_x2 - loca_x1) / Len(tmp_gui)

            For x As Long = 1 To Len(tmp_gui)

                If Mid(tmp_gui, x, 1) = "1" Then
                    ' PDF y runs upward, so each y is subtracted from the page height. The bottom
                    ' edge is raised by 20 to leave the text band, as on screen. For example,
                    ' pag_y 842, y1 100 and y2 200 give a top of 742 and a bottom of 662.
                    pdf.AddRettangolo(tmp_x1, (p.pag_y - loca_y1), tmp_x1 + tmp_passo, (p.pag_y - loca_y2) + 20, Color.Black)
                Else
                    pdf.AddRettangolo(tmp_x1, (p.pag_y - loca_y1), tmp_x1 + tmp_passo, (p.pag_y - loca_y2) + 20, Color.White)
                End If
                tmp_x1 = tmp_x1 + tmp_passo

            Next

        End If

    End Sub

    ''' <summary>
    ''' Edits the element through the dialog. Unlike Nuovo, values are copied back only when
    ''' end_bool reports a confirmed close.
    ''' </summary>
    Public Sub DoubleClick(ByVal x As Long, ByVal y As Long)

        Dim tmpFBarCode As New Form_barcode


        tmpFBarCode.tmp_gui = tmp_gui
        tmpFBarCode.tmp_enco = tmp_enco
        tmpFBarCode.tmp_codebar = bar_str

        tmpFBarCode.ShowDialog()
        If tmpFBarCode.end_bool Then

            tmp_gui = tmpFBarCode.tmp_gui
            tmp_enco = tmpFBarCode.tmp_enco
            bar_str = tmpFBarCode.tmp_codebar

        End If
        tmpFBarCode.Dispose()
    End Sub
    '-----------------------------------------------------------------
    Public Sub apri(ByRef d As String, ByRef l As Long)

        ' Caps the number of passes at the input's starting length, so the loop ends even when a
        ' record matches no known key and is never removed.
        Dim i As Long = Len(d)
        Dim tmp_t As String
        Do
            Dim tmp_flag As Boolean = False
            ' Each record starts with ChrW(22) and a two-character key, and ends with ChrW(20). An
            ' ID is read as exactly 32 characters, so 3 + 32 + 1 = 36 characters are removed.
            If Left(d, 3) = ChrW(22) & "ID" Then 'ID
                ID = Mid(d, 4, 32)
                Ri(d, 36)
                tmp_flag = True
            End If

            If Left(d, 3) = ChrW(22) & "x1" Then 'x1
                ' The four characters are converted implicitly to Long. For example, "0042" gives
                ' 42 and "-005" gives -5.
                loca_x1 = Mid(d, 4, 4)
                ' 8 = 3 for the marker and key, 4 for the digits and 1 for the terminator.
                ' This matches the "0000;-000" format written by salva.
                Ri(d, 8)
                tmp_flag = True
            End If

            If Left(d, 3) = ChrW(22) & "y1" Then 'y1
                loca_y1 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If

            If Left(d, 3) = ChrW(22) & "x2" Then 'x2
                loca_x2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If

            If Left(d, 3) = ChrW(22) & "y2" Then 'y2
                loca_y2 = Mid(d, 4, 4)
                Ri(d, 8)
                tmp_flag = True
            End If
            If Left(d, 3) = ChrW(22) & "y2" Then
                bar_type = Mid(d, 4, 2)
                Ri(d, 6)
                tmp_flag = True
            End If
            If Left(d, 3) = ChrW(22) & "ty" Then
                ' A 4-digit length precedes the data, so 8 + length characters cover the marker,
                ' key, length digits and data. The ChrW(20) terminator is removed on the next
                ' pass.
                tmp_t = Mid(d, 4, 4)
                bar_str = Mid(d, 8, tmp_t)
                Ri(d, 8 + tmp_t)
                tmp_flag = True
            End If
            If Left(d, 3) = ChrW(22) & "TT" Then
                tmp_t = Mid(d, 4, 4)
                Dim tmp_file As String
                tmp_file = Mid(d, 8, tmp_t)
                ' The decrypted text is the encoding name followed by the code. For example,
                ' "EAN-13" plus "4006381333931" splits at character 6.
                tmp_file = tmpcif.AES_Decrypt(tmp_file, keypwd)
                tmp_enco = Mid(tmp_file, 1, 6)
                bar_str = Mid(tmp_file, 7)
                ' The pattern is not stored in the record. It is regenerated here from the
                ' encoding and code, and any other encoding name leaves tmp_gui unchanged.
                If tmp_enco = "EAN-13" Then
                    tmp_gui = tmpCodeBar.EAN13_getBar(bar_str)
                End If
                If tmp_enco = "Code39" Then
                    tmpCodeBar.Code39_getBar(bar_str, tmp_gui)
                End If
                Ri(d, 8 + tmp_t)
                tmp_flag = True
            End If

            i = i - 1
        Loop Until Len(d) = 0 Or i = 0

    End Sub

    '-----------------------------------------------------------------
    'salva barcode quale file o stringa
    Private tmp_file As String
    Public ver As Long
    ''' <summary>
    ''' Writes the element as records and returns the text through d and its length through l. The
    ''' record order is ID, x1, y1, x2, y2, then TT.
    ''' </summary>
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        tmp_file = ""
        tmp_file &= ChrW(22) & "ID" & ID & ChrW(20)
        ' Coordinates are written as four-digit fields and read back as exactly 4 characters.
        ' They must stay within -999 to 9999 for the fixed widths to line up.
        tmp_file &= ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        Dim stmp As String = tmpcif.AES_Encrypt(tmp_enco & bar_str, keypwd)
        ' The length is written as four digits, so apri reads back the right span only while the
        ' encrypted text is shorter than 10000 characters.
        tmp_file &= ChrW(22) & "TT" & Format(Len(stmp), "0000") & stmp & ChrW(20)

        '----------------------------------------------------------
        tmp_file = tmp_file & buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub

    '-----------------------------------------------------------------
    'salva barcode quale stringa
    Public Overloads Function salva_srt() As String

        tmp_file = ""
        tmp_file &= ChrW(22) & "ID" & ID & ChrW(20)
        tmp_file &= ChrW(22) & "x1" & Format(loca_x1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y1" & Format(loca_y1, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "x2" & Format(loca_x2, "0000;-000") & ChrW(20)
        tmp_file &= ChrW(22) & "y2" & Format(loca_y2, "0000;-000") & ChrW(20)
        Dim stmp As String = tmpcif.AES_Encrypt(tmp_enco & bar_str, keypwd)
        tmp_file &= ChrW(22) & "TT" & Format(Len(stmp), "0000") & stmp & ChrW(20)
        '----------------------------------------------------------
        tmp_file = tmp_file & buff
        Return tmp_file

    End Function
    '-----------------------------------------------------------------
    Public Overloads Sub setRectangle(ByVal tmp_rectangle As System.Drawing.Rectangle)

        ' Converts a Rectangle to corners. For example, X 10, Y 20, Width 100 and Height 50 give
        ' x2 = 110 and y2 = 70.
        loca_x1 = tmp_rectangle.X
        loca_y1 = tmp_rectangle.Y
        loca_x2 = tmp_rectangle.Width + loca_x1
        loca_y2 = tmp_rectangle.Height + loca_y1

    End Sub
    '-----------------------------------------------------------------
    Public Overloads Function getRectangle() As Rectangle
        ' Inverse of setRectangle. The width and height are taken from the corner differences as
        ' stored, without reordering.
        Dim tl_x As Long = loca_x2 - loca_x1
        Dim tl_y As Long = loca_y2 - loca_y1

        Dim tmp_rec As New Rectangle(loca_x1, loca_y1, tl_x, tl_y)

        Return tmp_rec
    End Function
    '-----------------------------------------------------------------

    Private SelectPen As Pen
    Public file_Images As Class_Images
    Public conf As class_conf
    Public tts As SintesiVocale
    '------------------------------------------------------------------------

End Class
