''' <summary>
''' Holds child elements in m1, drawn at half the given zoom. Editing calls go to the last child, so
''' m1 must be non-empty, except that the addData flags Frazione_r, Potenza_r, Radice_r and gre
''' append a new element (gre adds a blank Latino_r too). When the last child's RightA yields 0, a
''' blank Latino_r is appended and selection stays here; cont gets that value minus one. Area gives
''' half the children's full-zoom width and the tallest child plus half a "B" height. salva writes
''' each child as Chr(5), tipo, four-digit length and text inside a Chr(5)-and-length wrapper, which
''' apri reads back.
''' </summary>
Public Class Pedice_r
    Public tipo As Char = "P"
    Private fnt As System.Drawing.Font
    Private m1 As New ArrayList   ''''''Argoumenst
    Private textArea As SizeF, i As Long, tmp_x As Long
    Public Sub New()
    End Sub
    Public Sub New(ByVal v1)
        m1.Add(v1)
    End Sub
    Public Sub esponente(ByVal v1)
        m1.Add(v1)
    End Sub
    Public Sub RightA(ByRef cont As Long, ByRef selt As Object)
        Dim cont_tmp As Long
        Dim ok
        ok = Nothing
        Dim tmp = m1.Item(m1.Count - 1)
        tmp.RightA(cont_tmp, ok)
        If cont_tmp = 0 Then
            Dim s1 As New Latino_r(" ")
            m1.Add(s1)
            selt = Me
        Else
            selt = Nothing
        End If
        cont = cont_tmp - 1
    End Sub
    Public Sub Selected(ByRef g As System.Drawing.Graphics)
        m1.Item(m1.Count - 1).Selected(g)
    End Sub
    Public Function Back() As Boolean
        Return m1.Item(m1.Count - 1).Back
    End Function
    Public Sub addData(ByVal v As Object, ByVal flag As String)
        If flag = "Frazione_r" Then
            Dim el As New Frazione_r(New Latino_r(" "), New Latino_r(" "))
            m1.Add(el)
        ElseIf flag = "Potenza_r" Then
            Dim el As New Potenza_r(New Latino_r(" "))
            m1.Add(el)
        ElseIf flag = "Radice_r" Then
            Dim el As New Radice_r(New Latino_r(" "))
            m1.Add(el)
        ElseIf flag = "gre" Then
            Dim el As New Greco_r(v)
            m1.Add(el)
            Dim el1 As New Latino_r(" ")
            m1.Add(el1)
        Else
            m1.Item(m1.Count - 1).addData(v, flag)
        End If
    End Sub
    Public Sub setData(ByVal v1)
        m1.Add(v1)
    End Sub
    Public Sub tts_wort(ByVal p As Long, ByVal l As Long, ByVal flag As Long, ByRef g As System.Drawing.Graphics, ByRef x As Long, ByRef y As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        p = 0
        l = 0
        tmp_x = x
        Dim tmp_x2, h_tmp, w_tmp As Long
        fnt = New Font("Times New Roman", d_txt.s * zoom)
        Dim b As SizeF = g.MeasureString("B", fnt)
        Dim w As Long = b.Width
        b = g.MeasureString("B", fnt)
        Dim h As Long = b.Height
        Dim h_c As Long
        For i = 0 To m1.Count - 1
            m1.Item(i).Area(g, tmp_x2, h_tmp, zoom * 0.5, d_txt)
            w_tmp = w_tmp + tmp_x2
            h_c = Math.Max(h_tmp, h_c)
        Next
        Dim y1 As Long = y - h / 2
        If flag = -1 Then
            g.FillRectangle(New SolidBrush(Color_Select), x, y1, w_tmp, h)
        End If
        For i = 0 To m1.Count - 1
            m1.Item(i).tts_wort(0, 0, 0, g, tmp_x, y1, zoom * 0.5, d_txt)
        Next
        x = x + w_tmp
    End Sub
    Public Sub Area(ByVal g As System.Drawing.Graphics, ByRef bx As Long, ByRef by As Long, ByVal zoom As Decimal, ByVal d_txt As d_gui)
        by = 0
        bx = 0
        fnt = New Font("Times New Roman", d_txt.s * zoom)
        Dim w As Long = g.MeasureString("B", fnt).Width
        Dim h As Long = g.MeasureString("B", fnt).Height
        Dim w_tmp, h_tmp, w_tmp_c, h_c As Long
        For i = 0 To m1.Count - 1
            m1.Item(i).Area(g, w_tmp, h_tmp, zoom, d_txt)
            w_tmp_c = w_tmp_c + w_tmp
            h_c = Math.Max(h_tmp, h_c)
        Next
        bx = w_tmp_c * 0.5
        by = h_c + h / 2
    End Sub
    Public Function tts() As String
        Dim s As String = "alla "
        For i = 0 To m1.Count - 1
            s += m1.Item(i).tts & " "
        Next
        Return s
    End Function
    Public Function salva() As String
        Dim tmp As String
        Dim s As String = ""
        For i = 0 To m1.Count - 1
            tmp = m1.Item(i).salva
            s &= Chr(5) & m1.Item(i).tipo & Format(Len(tmp), "0000") & tmp
        Next
        Return Chr(5) + Format(Len(s), "0000") + s
    End Function
    Public Sub apri(ByVal tmp As String)
        Dim item1, dim1, val As String
        Dim v1 As Object
        ' The block's own header (Chr(5) and its four-digit length) is dropped once.
        Ri(tmp, 5)
        Do
            If Left(tmp, 1) = Chr(5) Then
                item1 = Mid(tmp, 2, 1)
                dim1 = Mid(tmp, 3, 4)
                val = Mid(tmp, 7, dim1)
                Ri(tmp, 6 + dim1)
                v1 = tipo2obj(item1)
                v1.apri(val)
                m1.Add(v1)
            Else
                Ri(tmp, 1)
            End If
        Loop Until Len(tmp) = 0
    End Sub
    Public Sub PDFout(ByRef pdf As ClassPDF, ByVal p As foglio)
        pdf.AddText(50, 50, "math", TYPE1.Arial, 12)
    End Sub
End Class
