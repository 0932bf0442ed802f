''' <summary>
''' Models a printable sheet shown in a picture box: its size in points, its zoom, and the offsets
''' at which it is drawn, from which the scrollbar maximums are derived. The constructors set the
''' size and orientation. set_size_PB, set_size_foglio and setScroll_H/V store their input and then
''' rerun calcoloH/calcoloV, which recompute off_x/off_y for g to draw with. zoom (a percentage) and
''' zoom1 (the factor) are kept in step. The zoom methods do not recompute the offsets, so
''' calcoloH/calcoloV must run after a zoom change. salva writes the page fields as Chr(22)-marked
''' records followed by buff, and apri fills buff from records it does not recognise.
''' </summary>
Public Class foglio
    Public zoom As Short
    Public zoom1 As Decimal
    Private ArrZoom As ArrayList
    Public pag_x As Long            'max x
    Public pag_y As Long            'max y
    Private box_x As Long           'box x
    Private box_y As Long           'box y
    Public off_x As Long            'scoll x
    Public off_y As Long            'scoll y
    Public fog_dim As String        'dimensioni
    Public fog_ver As String        'verso pagina


    Private div_pag As Short

    Private Scr_max_h As Long
    Private Scr_max_v As Long


    'appoggio
    Private tmp_tpag_y As Long
    Private tmp_tpag_x As Long

    Private stato_ScrH As Long
    Private stato_ScrV As Long

    'apri/salva pag
    Private buff As String
    Private tmp_file As String


    Public Sub New()
        loadZoom()
        ' Portrait A4 is 595 x 841 points, drawn 25 pixels from the top-left corner until
        ' calcoloH/calcoloV run.
        pag_x = 595 : pag_y = 841
        off_x = 25 : off_y = 25
        fog_dim = "A4" : fog_ver = "v"
        div_pag = 10
    End Sub

    Public Sub New(ByVal foglio As Boolean)
        loadZoom()
        pag_x = 841 : pag_y = 595
        off_x = 25 : off_y = 25
        fog_dim = "A4" : fog_ver = "o"
        div_pag = 10
    End Sub

    Public Sub New(ByVal foglio As String, ByVal v As Char)

        loadZoom()
        'verso
        If v = "o" Then
            pag_x = 841 : pag_y = 595 : fog_ver = "o"
        Else
            pag_x = 595 : pag_y = 841 : fog_ver = "v"
        End If

        ' Each size above A4 multiplies both sides of the A4 size. Any other string keeps the A4
        ' size and leaves fog_dim unset.
        If foglio = "A4" Then
            fog_dim = "A4"
        ElseIf foglio = "A3" Then
            pag_x *= 2 : pag_y *= 2
            fog_dim = "A3"
        ElseIf foglio = "A2" Then
            pag_x *= 4 : pag_y *= 4
            fog_dim = "A2"
        ElseIf foglio = "A1" Then
            pag_x *= 8 : pag_y *= 8
            fog_dim = "A1"
        ElseIf foglio = "A0" Then
            pag_x *= 16 : pag_y *= 16
            fog_dim = "A0"
        ElseIf foglio = "A5" Then
            ' The sides are Long, so halving rounds: 595 / 2 = 297.5 becomes 298, and 841 / 2 =
            ' 420.5 becomes 420.
            pag_x /= 2 : pag_y /= 2
            fog_dim = "A5"
        End If

        off_x = 25 : off_y = 25
        div_pag = 10
    End Sub

    Public Sub g(ByRef g As Graphics)
        ' The grey shadow is offset by 10 pixels times zoom1, for example 15 at 150%, and the
        ' white page is painted over it.
        Dim tmp_z As Short = 10 * zoom1
        g.FillRectangle(Brushes.Gray, CType(off_x + tmp_z, Single), CType(off_y + tmp_z, Single), CType(pag_x * zoom1, Single), CType(pag_y * zoom1, Single))
        g.FillRectangle(Brushes.White, CType(off_x, Single), CType(off_y, Single), CType(pag_x * zoom1, Single), CType(pag_y * zoom1, Single))
        g.DrawRectangle(Pens.Black, CType(off_x, Single), CType(off_y, Single), CType(pag_x * zoom1, Single), CType(pag_y * zoom1, Single))
    End Sub

    Public Sub set_size_foglio(ByVal x As Long, ByVal y As Long)
        pag_x = x : pag_y = y
        calcoloH()
        calcoloV()
    End Sub

    Public Sub set_size_PB(ByVal x As Long, ByVal y As Long)
        box_x = x : box_y = y
        calcoloH()
        calcoloV()
    End Sub

    Public Sub calcoloH()
        ' If the scaled page fits, it is centred and scrolling is off. Otherwise the scroll
        ' position (0 to div_pag) slides the page across the overflow, which includes a 20*zoom1
        ' margin on each side. Example: 841 wide, zoom 1, box 800 gives an overflow of 841 + 40 -
        ' 800 = 81. At position 10, off_x = -81 + 20 = -61, so the right edge sits at 780, 20
        ' pixels inside the box.
        If pag_x * zoom1 < box_x Then
            off_x = (box_x - pag_x * zoom1) / 2
            Scr_max_h = 0
        Else
            tmp_tpag_x = (pag_x * zoom1) + (40 * zoom1) - box_x
            off_x = -((tmp_tpag_x * stato_ScrH) / div_pag) + (20 * zoom1)
            Scr_max_h = div_pag
        End If
    End Sub

    Public Sub calcoloV()
        If pag_y * zoom1 < box_y Then
            off_y = (box_y - pag_y * zoom1) / 2
            Scr_max_v = 0
        Else
            tmp_tpag_y = (pag_y * zoom1) + (40 * zoom1) - box_y
            off_y = -((tmp_tpag_y * stato_ScrV) / div_pag) + 20
            Scr_max_v = div_pag
        End If
    End Sub

    Public Sub setScroll_H(ByVal val As Long)
        stato_ScrH = val
        calcoloH()
    End Sub

    Public Sub setScroll_V(ByVal val As Long)
        stato_ScrV = val
        calcoloV()
    End Sub

    ''' <summary>
    ''' The maximum is 0 when the page fits, otherwise div_pag, matching the range that setScroll_H
    ''' expects.
    ''' </summary>
    Public Sub getScroll_H(ByRef tmp_scroll As HScrollBar)
        tmp_scroll.Maximum = Scr_max_h
    End Sub

    Public Sub getScroll_V(ByRef tmp_scroll As VScrollBar)
        tmp_scroll.Maximum = Scr_max_v
    End Sub


    'ZOOM
    Public Sub loadZoom()
        ArrZoom = New ArrayList
        ArrZoom.Add(25) : ArrZoom.Add(50) : ArrZoom.Add(75) : ArrZoom.Add(100) : ArrZoom.Add(125)
        ArrZoom.Add(150) : ArrZoom.Add(200) : ArrZoom.Add(250) : ArrZoom.Add(300) : ArrZoom.Add(350)
        ArrZoom.Add(400)

        zoom = 100
        zoom1 = 1
    End Sub

    Public Sub zoom_piu()
        ' The loop stops one entry early so that a+1 stays in range. If zoom is already 400, or is
        ' a value missing from the list (for example 110 from setZoom), it falls through to 400.
        For a As Short = 0 To CType(ArrZoom.Count - 2, Short)
            If ArrZoom(a) = zoom Then
                zoom = ArrZoom(a + 1)
                zoom1 = CType(zoom / 100, Decimal)
                Exit Sub
            End If
        Next
        zoom = 400
        zoom1 = 4
    End Sub

    Public Sub zoom_100()
        zoom = 100
        zoom1 = 1
    End Sub

    Public Sub zoom_meno()
        ' Mirror of zoom_piu: it starts at index 1 so that a-1 stays valid, and it falls back to
        ' 25%.
        For a As Short = 1 To CType(ArrZoom.Count - 1, Short)
            If ArrZoom(a) = zoom Then
                zoom = ArrZoom(a - 1)
                zoom1 = CType(zoom / 100, Decimal)
                Exit Sub
            End If
        Next
        zoom = 25
        zoom1 = 0.25D
    End Sub

    Public Sub setZoom(ByVal val As Decimal)
        zoom = val
        zoom1 = val / 100
    End Sub

    ''' <summary>
    ''' pa 0 returns the percentage, pa 1 returns its reciprocal, and any other value returns the
    ''' factor.
    ''' </summary>
    Public Function getZoom(ByVal pa As Integer) As Decimal
        If pa = 0 Then
            Return zoom
        ElseIf pa = 1 Then
            Return 1 / zoom
        Else
            Return zoom / 100
        End If
    End Function

    Public Sub ComboBoxZoom(ByRef CB As Object)
        CB.Items.Clear()
        For a As Short = 0 To ArrZoom.Count - 1
            CB.Items.Add(ArrZoom(a) & " %")
            ' No entry is selected when zoom is a custom value missing from the list.
            If ArrZoom(a) = zoom Then CB.SelectedIndex = a
        Next
        CB.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub
    Public Sub apri(ByRef d As String, ByRef l As Long)
        Do
            Dim tmp_sto As Boolean = False

            ' Each record length counts the 3-character marker, the field and the Chr(20)
            ' terminator: for example 9 = 3 + 5 digits + 1.
            If Left(d, 3) = Chr(22) & "px" Then : pag_x = Mid(d, 4, 5) : Ri(d, 9) : tmp_sto = True
            End If
            If Left(d, 3) = Chr(22) & "py" Then : pag_y = Mid(d, 4, 5) : Ri(d, 9) : tmp_sto = True
            End If

            If Left(d, 3) = Chr(22) & "pd" Then : fog_dim = Mid(d, 4, 2) : Ri(d, 6) : tmp_sto = True
            End If
            If Left(d, 3) = Chr(22) & "pv" Then : fog_ver = Mid(d, 4, 1) : Ri(d, 5) : tmp_sto = True
            End If
            ' Unrecognised records are copied character by character, including their Chr(20),
            ' into buff, so that salva can write them back.
            If tmp_sto = False Then
                Dim tmp_char As Char
                Do
                    tmp_char = Left(d, 1) : Ri(d, 1) : buff &= tmp_char
                Loop Until tmp_char = Chr(20)
                tmp_sto = True
            End If

        Loop Until Len(d) = 0
    End Sub


    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)
        tmp_file = ""
        ' Sizes are padded to five digits, the fixed width that apri reads back with Mid(d, 4, 5).
        tmp_file &= Chr(22) & "px" & Format(pag_x, "00000") & Chr(20)
        tmp_file &= Chr(22) & "py" & Format(pag_y, "00000") & Chr(20)
        tmp_file &= Chr(22) & "pd" & fog_dim & Chr(20)
        tmp_file &= Chr(22) & "pv" & fog_ver & Chr(20)

        tmp_file &= buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub

End Class
