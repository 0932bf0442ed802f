''' <summary>
''' Represents a root expression in a formula tree, with m1 holding the elements drawn under the
''' root sign. Editing calls are passed to the last element of m1, while the two drawing methods and
''' tts walk every element in order. tts_wort and PDFout both measure the elements, draw them left
''' to right, then add the sign strokes. salva and apri write and read m1 and m2 in the same
''' length-prefixed layout, so a change to one must be matched in the other. The fields i and tmp_x
''' are shared as loop and cursor state across methods.
''' </summary>
Public Class Radice_r
    Public tipo As Char = "R"
    Dim fnt As System.Drawing.Font
    ''' <summary>
    ''' Elements under the root sign; m2 is only filled by apri and written back by salva.
    ''' </summary>
    Private m1 As New ArrayList
    Private m2 As New ArrayList

    Dim textArea As SizeF
    Dim i As Long
    Dim tmp_x As Long

    Public Sub New()
    End Sub
    Public Sub New(ByVal v1)
        m1.Add(v1)
    End Sub
    Public Sub esponente(ByVal v1)
        m1.Add(v1)
    End Sub

#Region "dinamic"

    ''' <summary>
    ''' Asks the last element to move right; it needs m1 to be non-empty. A returned count of 0 adds
    ''' a blank Latino_r and keeps this root selected, any other count clears selt, and cont gets
    ''' the count minus one (0 becomes -1).
    ''' </summary>
    Public Sub RightA(ByRef cont As Long, ByRef selt As Object)
        Dim tmp_cont As Long
        Dim s
        Dim tmp
        m1(m1.Count - 1).RightA(tmp_cont, s)
        If tmp_cont = 0 Then
            tmp = New Latino_r(" ")
            m1.Add(tmp)
            selt = Me
        Else
            selt = Nothing
        End If
        cont = tmp_cont - 1
    End Sub
    Public Sub Selected(ByRef g As Graphics)
        m1(m1.Count - 1).Selected(g)
    End Sub
    Public Function Back() As Boolean
        Return m1(m1.Count - 1).Back()
    End Function
    ''' <summary>
    ''' The flags Frazione_r, Potenza_r and Radice_r append a new node filled with blank
    ''' placeholders. "gre" appends the Greek symbol and then a blank Latino_r so typing can
    ''' continue after it. Any other flag goes to the last element.
    ''' </summary>
    Public Sub addData(ByVal v As Object, ByVal flag As String)
        If flag = "Frazione_r" Then
            m1.Add(New Frazione_r(New Latino_r(" "), New Latino_r(" ")))
        Else
            If flag = "Potenza_r" Then
                m1.Add(New Potenza_r(New Latino_r(" ")))
            Else
                If flag = "Radice_r" Then
                    m1.Add(New Radice_r(New Latino_r(" ")))
                Else
                    If flag = "gre" Then
                        m1.Add(New Greco_r(v))
                        m1.Add(New Latino_r(" "))
                    Else
                        m1(m1.Count - 1).addData(v, flag)
                    End If
                End If
            End If
        End If
    End Sub
    Public Sub setData(ByVal v1)
        m1.Add(v1)
    End Sub

#End Region


    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As Graphics, ByRef x As Long, ByRef y As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        ' The sign width scales with zoom: zoom 1.5 gives 6.
        Dim larghezza_segno As Long = 4 * zoom
        Dim bx As Long
        Dim by As Long
        Dim ax As Long
        Dim ay As Long
        ax = 0
        For i = 0 To m1.Count - 1
            m1(i).Area(g, bx, by, zoom, d_txt)
            ax = ax + bx
            ay = Math.Max(by, ay)
        Next
        ' Content starts two sign widths right of x. Each child's tts_wort moves tmp_x, so after
        ' the loop tmp_x marks where the overline ends.
        tmp_x = x + larghezza_segno * 2
        '#############################################
        Dim tmp_y As Long
        tmp_y = y
        For i = 0 To m1.Count - 1
            m1(i).tts_wort(0, 0, 0, g, tmp_x, tmp_y, zoom, d_txt)
        Next
        ' Sets how far the strokes reach above and below y: a tallest child of 30 gives 20.
        ay = ay / 1.5
        Dim p1 As Pen
        p1 = New Pen(d_txt.c)
        ' Draws the overline over the content, then the long rising stroke, then the short tick
        ' back down to (x, y).
        g.DrawLine(p1, x + larghezza_segno * 2, y - ay, tmp_x, y - ay)
        g.DrawLine(p1, x + larghezza_segno, y + ay, x + larghezza_segno * 2, y - ay)
        g.DrawLine(p1, x + larghezza_segno, y + ay, x, y)
        x = x + (ax + larghezza_segno)
    End Sub
    Public Sub Area(ByVal g As Graphics, ByRef bx As Long, ByRef by As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        by = 0
        bx = 0
        ' This font is used only to measure the letter "B" for padding.
        fnt = New Font("Times New Roman", d_txt.s * zoom)
        Dim w As Long = g.MeasureString("B", fnt).Width
        Dim h As Long = g.MeasureString("B", fnt).Height
        Dim wt As Long
        Dim ay As Long
        wt = 0
        For i = 0 To m1.Count - 1
            bx = 0
            m1(i).Area(g, bx, by, zoom, d_txt)
            wt = wt + bx
            ay = Math.Max(by, ay)
        Next

        ' Pads by half a letter: children 20 and 30 wide with w = 10 give bx = 55.
        bx = wt + w / 2
        by = ay + h / 2
    End Sub
    Public Function tts() As String
        Dim tmp As String = "radice "
        For i = 0 To m1.Count - 1
            tmp = tmp + (m1(i).tts() & " ")
        Next
        Return tmp
    End Function

#Region "file"

    Public Function salva() As String
        Dim TMPS As String
        Dim b1 As String = ""
        For i = 0 To m1.Count - 1
            TMPS = m1(i).salva
            ' Each record is Chr(5), the one-character tipo, a four-digit data length, then the
            ' data.
            b1 = b1 & Chr(5) & m1(i).tipo & Format(Len(TMPS), "0000") & TMPS
        Next
        Dim b2 As String = ""
        For i = 0 To m2.Count - 1
            TMPS = m2(i).salva
            b2 = b2 & Chr(5) & m2(i).tipo & Format(Len(TMPS), "0000") & TMPS
        Next
        ' The header is Chr(5) and the four-digit lengths of b1 and b2, so apri reads them at
        ' positions 2 and 6 and the blocks start at 10.
        Return Chr(5) & Format(Len(b1), "0000") & Format(Len(b2), "0000") & b1 & b2
    End Function
    Public Sub apri(ByVal tmp As String)
        If Left(tmp, 1) = Chr(5) Then
            Dim len_b1 As String = Mid(tmp, 2, 4)
            Dim len_b2 As String = Mid(tmp, 6, 4)
            Dim b1 As String = Mid(tmp, 10, len_b1)
            ' b2 follows b1: len_b1 "0012" puts b2 at position 22.
            Dim b2 As String = Mid(tmp, 10 + len_b1, len_b2)
            Dim OBJ As Object
            Dim t_dati As String, t_size As String, t_tipo As String
            Dim t_dati2 As String, t_size2 As String, t_tipo2 As String

            ' Runs at least once. A record is passed to Ri with 6 plus its size, which covers the
            ' marker, tipo, four-digit length and data. Any other leading character is passed with
            ' 1.
            Do
                If Left(b1, 1) = Chr(5) Then
                    t_tipo = Mid(b1, 2, 1)
                    t_size = Mid(b1, 3, 4)
                    t_dati = Mid(b1, 7, t_size)
                    Ri(b1, 6 + t_size)
                    'create
                    OBJ = tipo2obj(t_tipo)
                    OBJ.apri(t_dati)
                    m1.Add(OBJ)
                Else
                    Ri(b1, 1)
                End If
            Loop While Len(b1) <> 0

            Do
                If Left(b2, 1) = Chr(5) Then
                    t_tipo2 = Mid(b2, 2, 1)
                    t_size2 = Mid(b2, 3, 4)
                    t_dati2 = Mid(b2, 7, t_size2)
                    Ri(b2, 6 + t_size2)
                    'create
                    OBJ = tipo2obj(t_tipo2)
                    OBJ.apri(t_dati2)
                    m2.Add(OBJ)
                Else
                    Ri(b2, 1)
                End If
            Loop While Len(b2) <> 0
        End If
    End Sub

#End Region
    ''pdf
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio, ByRef x As Long, ByRef y As Long, ByVal d_txt As d_gui)
        ' A 1x1 bitmap gives a Graphics object for measuring only; zoom is fixed at 1.
        Dim g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim larghezza_segno As Long = 4
        Dim bx As Long
        Dim by As Long
        Dim ax As Long
        Dim ay As Long
        ax = 0
        For i = 0 To m1.Count - 1
            m1(i).Area(g, bx, by, 1, d_txt)
            ax = ax + bx
            ay = Math.Max(by, ay)
        Next
        tmp_x = x + larghezza_segno * 2
        '#############################################
        Dim tmp_y As Long
        tmp_y = y
        For i = 0 To m1.Count - 1
            m1(i).PDFout(pdf, p, tmp_x, tmp_y, d_txt)
        Next
        ay = ay / 1.5
        Dim p1 As Pen
        p1 = New Pen(d_txt.c)
        ' Each y is written as p.pag_y - y, so ay is added where the screen version subtracts it,
        ' keeping the same stroke shape with the vertical axis reversed.
        pdf.AddLine(x + larghezza_segno * 2, p.pag_y - y + ay, tmp_x, p.pag_y - y + ay, d_txt.c)
        pdf.AddLine(x + larghezza_segno * 2, p.pag_y - y + ay, x + larghezza_segno, p.pag_y - y - ay, d_txt.c)
        pdf.AddLine(x + larghezza_segno, p.pag_y - y - ay, x, p.pag_y - y, d_txt.c)
        x = x + (ax + larghezza_segno)

    End Sub
End Class
