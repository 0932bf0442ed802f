''' <summary>
''' Holds a fraction as two lists of child elements, numerator m1 and denominator m2, and the flag p
''' chooses which side editing calls act on (False numerator, True denominator). Editing calls
''' (addData, RightA, Selected, Back) go to the last element of the active side, so a structure just
''' appended there receives the input that follows. tts_wort and PDFout first measure every child
''' with Area, then draw the bar and place each side's children through the shared cursor tmp_x.
''' salva and apri write and read a length-prefixed text form of both lists.
''' </summary>
Public Class Frazione_r

    Public tipo As Char = "F"
    Private fnt As New System.Drawing.Font("Times New Roman", 12)
    Dim m1 As New ArrayList
    Dim m2 As New ArrayList
    Dim i As Long
    ''' <summary>
    ''' Running x cursor passed ByRef to each child's drawing call, so each child starts where the
    ''' previous one ended.
    ''' </summary>
    Dim tmp_x As Long
    ''' <summary>
    ''' Set only by addData's Up and Down flags; it starts False, so a new fraction edits its
    ''' numerator first.
    ''' </summary>
    Dim p As Boolean
    Sub New()

    End Sub

    ''' <summary>
    ''' Seeds each side with one element. Methods that reach the last element of a side need that
    ''' list non-empty, which the parameterless constructor does not provide.
    ''' </summary>
    Sub New(ByVal v1, ByVal v2)
        m1.Add(v1)
        m2.Add(v2)
    End Sub

    ''' <summary>
    ''' Asks the active side's last element to move right. When it reports 0 in tmp, a blank
    ''' Latino_r is appended to that side and this fraction is returned in selt; otherwise selt is
    ''' Nothing. cont is always the child's value minus one, so a child reporting 0 makes this
    ''' fraction report -1 to its caller.
    ''' </summary>
    Sub RightA(ByRef cont As Long, ByRef selt As Object)
        Dim tmp As Long
        Dim selr
        Dim b
        If p Then
            selr = m2(m2.Count - 1)
            selr.RightA(tmp, b)
            If tmp = 0 Then
                b = New Latino_r(" ")
                m2.Add(b)
                selt = Me
            Else
                selt = Nothing
            End If
        Else
            selr = m1(m1.Count - 1)
            selr.RightA(tmp, b)
            If tmp = 0 Then
                b = New Latino_r(" ")
                m1.Add(b)
                selt = Me
            Else
                selt = Nothing
            End If
        End If
        cont = tmp - 1

    End Sub

    Sub Selected(ByRef g As System.Drawing.Graphics)
        If p Then
            m2(m2.Count - 1).Selected(g)
        Else
            m1(m1.Count - 1).Selected(g)
        End If
    End Sub
    Function Back() As Boolean
        If p Then
            Return m2(m2.Count - 1).Back()
        Else
            Return m1(m1.Count - 1).Back()
        End If

    End Function
    Sub addNumeratore(ByVal v1)
        m1.Add(v1)
    End Sub
    Sub addDenominatore(ByVal v1)
        m2.Add(v1)

    End Sub
    ''' <summary>
    ''' The three structure flags append a new nested element whose slots hold a blank Latino_r, and
    ''' gre appends Greco_r(v) followed by a blank Latino_r. Any other flag, Up and Down included,
    ''' goes to the last element of the active side.
    ''' </summary>
    Sub addData(ByVal v As Object, ByVal flag As String)
        If p Then
            If flag = "Frazione_r" Then
                m2.Add(New Frazione_r(New Latino_r(" "), New Latino_r(" ")))

            ElseIf flag = "Potenza_r" Then
                m2.Add(New Potenza_r(New Latino_r(" ")))
            ElseIf flag = "Radice_r" Then
                m2.Add(New Radice_r(New Latino_r(" ")))
            ElseIf flag = "gre" Then
                m2.Add(New Greco_r(v))
                m2.Add(New Latino_r(" "))

            Else
                m2(m2.Count - 1).addData(v, flag)
            End If
        Else
            If flag = "Frazione_r" Then
                m1.Add(New Frazione_r(New Latino_r(" "), New Latino_r(" ")))

            ElseIf flag = "Potenza_r" Then
                m1.Add(New Potenza_r(New Latino_r(" ")))
            ElseIf flag = "Radice_r" Then
                m1.Add(New Radice_r(New Latino_r(" ")))
            ElseIf flag = "gre" Then
                m1.Add(New Greco_r(v))
                m1.Add(New Latino_r(" "))

            Else
                m1(m1.Count - 1).addData(v, flag)
            End If

        End If
        ' Up and Down switch sides only after the flag has been passed down, so a nested child
        ' receives it before this fraction changes side.
        If flag = "Up" Then
            p = False
        ElseIf flag = "Down" Then
            p = True
        End If
    End Sub

    Sub setData(ByVal v1, ByVal v2)
        m1.Add(v1)
        m2.Add(v2)
    End Sub

    ''' <summary>
    ''' The parameters p and l hide the fields of the same name and are zeroed, so the editing-side
    ''' field is untouched here. Flag -1 paints the selection background from y - h1 down to y + h2.
    ''' </summary>
    Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As System.Drawing.Graphics, ByRef x As Long, ByRef y As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)

        p = 0
        l = 0
        tmp_x = x
        Dim x2 As Long
        Dim h1 As Long
        Dim h2 As Long
        Dim x1 As Long
        Dim b As Long
        Dim t As Long
        For i = 0 To m1.Count - 1
            t = 0
            b = 0
            m1(i).Area(g, t, b, zoom, d_txt)
            x1 = x1 + t
            h1 = Math.Max(b, h1)
        Next
        tmp_x = x
        x2 = 0
        For i = 0 To m2.Count - 1
            t = 0
            b = 0
            m2(i).Area(g, t, b, zoom, d_txt)
            x2 = x2 + t
            h2 = Math.Max(b, h2)
        Next
        ' The bar is as wide as the wider side: a numerator 40 wide over a denominator 20 wide
        ' gives a bar 40 wide.
        t = Math.Max(x1, x2)

        If flag = -1 Then
            g.FillRectangle(New System.Drawing.SolidBrush(Color_Select), _
            x, y - h1, t, (h1 + h2))
        End If

        g.DrawLine(New Pen(d_txt.c), x, y, x + t, y)
        ' When max_bool(x1, x2) is true, the numerator starts at x and the denominator is shifted
        ' by (t - x2)/2, for example (40 - 20)/2 = 10. Otherwise the numerator is shifted by (t -
        ' x1)/2 and the denominator starts at x. Numerator children sit h1/2 above the bar and
        ' denominator children h2/2 below it.
        If max_bool(x1, x2) Then
            tmp_x = x
            For i = 0 To m1.Count - 1
                m1(i).tts_wort(0, 0, 0, g, tmp_x, y - h1 * 0.5, zoom, d_txt)
            Next
            tmp_x = x + ((t - x2) / 2)
            For i = 0 To m2.Count - 1
                m2(i).tts_wort(0, 0, 0, g, tmp_x, y + (h2 * 0.5), zoom, d_txt)
            Next

        Else

            tmp_x = x + ((t - x1) / 2)
            For i = 0 To m1.Count - 1
                m1(i).tts_wort(0, 0, 0, g, tmp_x, y - h1 * 0.5, zoom, d_txt)
            Next
            tmp_x = x
            For i = 0 To m2.Count - 1
                m2(i).tts_wort(0, 0, 0, g, tmp_x, y + (h2 * 0.5), zoom, d_txt)
            Next

        End If
        ' The caller's cursor moves by the bar width alone.
        x = x + t
    End Sub

    Sub Area(ByVal g As System.Drawing.Graphics, ByRef bx As Long, ByRef by As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        Dim x1 As Long
        Dim x2 As Long
        Dim h1 As Long
        Dim h2 As Long

        Dim ix As Long
        Dim ih As Long
        For i = 0 To m1.Count - 1
            m1(i).Area(g, ix, ih, zoom, d_txt)
            x1 = x1 + ix
            h1 = Math.Max(ih, h1)
        Next
        For i = 0 To m2.Count - 1
            m2(i).Area(g, ix, ih, zoom, d_txt)
            x2 = x2 + ix
            h2 = Math.Max(ih, h2)
        Next
        by = h1 + h2

        ' The height stacks both sides. The width is the wider side plus 10*zoom, so widths 40 and
        ' 20 at zoom 1.5 give 55.
        bx = Math.Max(x1, x2) + (10 * zoom)
    End Sub

    ''' <summary>
    ''' Spoken form: each numerator item, then the word fratto, then each denominator item, with
    ''' every item followed by a space.
    ''' </summary>
    Function tts() As String
        Dim tmp As String = ""
        For i = 0 To m1.Count - 1
            tmp += m1(i).tts & " "
        Next
        tmp = tmp + "fratto "
        For i = 0 To m2.Count - 1
            tmp += m2(i).tts() & " "
        Next
        Return tmp
    End Function
    ''' <summary>
    ''' Each child becomes ChrW(5), its one-character tipo, its payload length as four digits, then
    ''' the payload; tipo L with payload ab gives 7 characters. The result is ChrW(5), the two
    ''' section lengths as four digits each, then both sections. apri reads these fields at fixed
    ''' widths, so each length must stay below 10000.
    ''' </summary>
    Function salva() As String
        Dim ris1 As String
        Dim rt As String = ""
        For i = 0 To m1.Count - 1
            ris1 = m1(i).salva
            rt &= ChrW(5) & m1(i).tipo & Format(Len(ris1), "0000") & ris1
        Next
        Dim ra As String = ""
        For i = 0 To m2.Count - 1
            ris1 = m2(i).salva
            ra &= ChrW(5) & m2(i).tipo & Format(Len(ris1), "0000") & ris1
        Next

        Return ChrW(5) + Format(Len(rt), "0000") + Format(Len(ra), "0000") + rt + ra
    End Function

    Public Sub apri(ByVal tmp As String)
        ' Text that does not begin with ChrW(5) loads nothing.
        If Left(tmp, 1) = ChrW(5) Then

            Dim len_rt As String = Mid(tmp, 2, 4)
            Dim len_ra As String = Mid(tmp, 6, 4)


            ' The header is 9 characters, so the numerator section starts at position 10 and the
            ' denominator section follows it directly; len_rt 0014 puts ra at position 24.
            Dim rt As String = Mid(tmp, 10, CInt(len_rt))
            Dim ra As String = Mid(tmp, 10 + CDbl(len_rt), CInt(len_ra))

            Dim t As Object
            Dim tip As String
            Dim len_el As String
            Dim pay As String
            Do

                ' An element header is 6 characters (marker, tipo, four-digit length), so one
                ' element spans 6 + len_el characters, the count passed to Ri. tipo2obj(tip)
                ' supplies the object, which parses its own payload and is appended in stored
                ' order.
                If Left(rt, 1) = ChrW(5) Then
                    tip = Mid(rt, 2, 1)
                    len_el = Mid(rt, 3, 4)
                    pay = Mid(rt, 7, CInt(len_el))


                    Ri(rt, 6 + CDbl(len_el))
                    t = tipo2obj(tip)
                    t.apri(pay)
                    m1.Add(t)
                Else
                    ' Characters that do not begin an element are passed to Ri one at a time.
                    Ri(rt, 1)
                End If
            Loop Until Len(rt) = 0
            Dim tr2
            Dim tip2 As String
            Dim len_el2 As String
            Dim pay2 As String
            Do
                If Left(ra, 1) = ChrW(5) Then
                    tip2 = Mid(ra, 2, 1)
                    len_el2 = Mid(ra, 3, 4)
                    pay2 = Mid(ra, 7, CInt(len_el2))

                    Ri(ra, 6 + CDbl(len_el2))
                    tr2 = tipo2obj(tip2)
                    tr2.apri(pay2)
                    m2.Add(tr2)
                Else
                    Ri(ra, 1)
                End If
            Loop Until Len(ra) = 0
        End If
    End Sub
    Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio, ByRef x As Long, ByRef y As Long, ByVal d_txt As d_gui)
        ' Sizes are measured on a 1x1 bitmap's Graphics at zoom 1, so the layout matches the
        ' on-screen layout at zoom 1. Here the parameter p is the sheet and hides the editing-side
        ' field.
        Dim tmp_g As Graphics = System.Drawing.Graphics.FromImage(New System.Drawing.Bitmap(1, 1))

        Dim x2 As Long
        Dim h1 As Long
        Dim h2 As Long
        Dim x1 As Long
        Dim b As Long
        Dim t As Long
        tmp_x = x
        For i = 0 To m1.Count - 1
            t = 0
            b = 0
            m1(i).Area(tmp_g, t, b, 1, d_txt)
            x1 = x1 + t
            h1 = Math.Max(b, h1)
        Next
        tmp_x = x
        x2 = 0
        For i = 0 To m2.Count - 1
            t = 0
            b = 0
            m2(i).Area(tmp_g, t, b, 1, d_txt)
            x2 = x2 + t
            h2 = Math.Max(b, h2)
        Next
        t = Math.Max(x1, x2)

        ' The bar's y is flipped against p.pag_y and moved by a third of d_txt.s. Children receive
        ' the unflipped y and the same x cursor placement as in tts_wort.
        pdf.AddLine(x, p.pag_y - y + d_txt.s / 3, x + t, p.pag_y - y + d_txt.s / 3, d_txt.c)

        If max_bool(x1, x2) Then
            tmp_x = x
            For i = 0 To m1.Count - 1
                m1(i).PDFout(pdf, p, tmp_x, y - h1 * 0.5, d_txt)
            Next
            tmp_x = x + ((t - x2) / 2)
            For i = 0 To m2.Count - 1
                m2(i).PDFout(pdf, p, tmp_x, y + (h2 * 0.5), d_txt)
            Next

        Else

            tmp_x = x + ((t - x1) / 2)
            For i = 0 To m1.Count - 1
                m1(i).PDFout(pdf, p, tmp_x, y - h1 * 0.5, d_txt)
            Next
            tmp_x = x
            For i = 0 To m2.Count - 1
                m2(i).PDFout(pdf, p, tmp_x, y + (h2 * 0.5), d_txt)
            Next

        End If



        x = x + t
    End Sub
End Class
