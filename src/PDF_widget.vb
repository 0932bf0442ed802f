Imports System.Drawing.Drawing2D


' In questo file sono dichiarate le classi Widget, ossia gli oggetti inseribili nel PDF.
'  Queste sono molto importanti per la possibile aggiunta futura di nuovi widget ;)

''' <summary>
''' Classe Widget del testo
''' </summary>
Public Class PDF_widget_Text
    Private cor As String
    Private spe As String
    Private col As String
    Private text As String
    Private font As String
    Private font_family As String
    Private tx1 As Long
    Private ty1 As Long
    Private tx2 As Long
    Private ty2 As Long
    Private dimText As Long

    Private Rect As Rectangle
    Private st As StringFormat
    Private box_text As String
    ''' <summary>
    ''' True draws the text as one line at tx1, ty1. setBox sets it to False to wrap inside Rect,
    ''' and nothing sets it back to True.
    ''' </summary>
    Private one_line As Boolean = True


    ''' <summary>
    ''' Setta un rettangolo dove il programma va a capo se scritto troppo
    ''' </summary>
    ''' <param name="box">rettangolo del programma</param>
    Public Sub setBox(ByVal box As Rectangle)
        tx1 = box.X
        ty1 = box.Y
        Rect = box
        one_line = False
    End Sub

    ''' <summary>
    ''' Setta il vertice di partenza del testo
    ''' </summary>
    ''' <param name="x">Punto x</param>
    ''' <param name="y">Punto y</param>
    Public Sub setCordi(ByVal x As Long, ByVal y As Long)
        tx1 = x
        ty1 = y
    End Sub


    ''' <summary>
    ''' Setta il contenuto del testo
    ''' </summary>
    ''' <param name="t">String del testo</param>
    Public Sub setText(ByVal t As String)
        text = t
        ' text feeds the single-line form and box_text feeds the wrapped form. Both get the same string
        ' here.
        box_text = t
    End Sub

    Public Sub setSty(ByVal s As StringFormat)
        st = s
    End Sub

    ''' <summary>
    ''' Setta la dimensione del font come specificato nella Cfont
    ''' </summary>
    ''' <param name="s">Dimesnisone in pixel, PT *2</param>
    Public Sub setDim(ByVal s As Long)
        ' Written as is after Tf as the PDF font size, and also used as the pixel size of the Font
        ' that measures wrapped rows.
        dimText = s
    End Sub

    ''' <summary>
    ''' Setta il font del testo
    ''' </summary>
    ''' <param name="f">Classe Font contenente la stringa</param>
    Public Sub setFont(ByVal f As cFont)
        ' label is the name written after "/" in Tf. Nome is the family used to build the
        ' measuring Font.
        font = f.label
        font_family = f.Nome
    End Sub

    ''' <summary>
    ''' Funzione per settare il colore del testo
    ''' </summary>
    ''' <param name="c">colore del testo</param>
    Public Sub setColor(ByVal c As Color)
        ' Lowercase rg sets the fill colour, which PDF uses to paint text.
        Me.col = ModulePDF.Color2PDF(c) & "rg" & vbCrLf
    End Sub

    ''' <summary>
    ''' Ritorna il codice PDF da inserire nella infite pagine da pubblicare
    ''' </summary>
    ''' <param name="p">Pagina da modificare</param>
    ''' <returns>Codice PDF da aggiungere</returns>
    Public Function writer(ByVal p As Pag) As String
        Dim reg As System.Collections.ArrayList
        Dim tmp_riga As String
        Dim tmp_y As Long
        Dim letx As Long
        Dim row As String

        If one_line = True Then
            ' q and Q save and restore the graphics state, so the colour stays inside this object.
            ' Without setColor, col is Nothing and adds nothing, leaving the current fill colour.
            tmp_riga = "q" & vbCrLf

            tmp_riga += col

            tmp_riga += "BT" & vbCrLf
            tmp_riga += "/" & font _
             & " " & dimText & " Tf" & vbCrLf
            tmp_riga += _
              tx1 & " " _
             & ty1 & " Td" & vbCrLf

            tmp_riga += "(" & ClassPDFtext.TXT2PDF(text) & ") Tj" & vbCrLf



            tmp_riga += "ET" & vbCrLf

            tmp_riga += "Q" & vbCrLf
        Else

            ' Each row returned by BoxText becomes its own BT/ET block with an absolute position.
            ' An empty list yields an empty string.
            reg = ClassPDFtext.BoxText(box_text, Rect, New System.Drawing.Font(font_family, dimText, FontStyle.Regular, GraphicsUnit.Pixel), st)

            tmp_riga = ""
            tmp_y = ty1

            For letx = 0 To reg.Count - 1
                ' PDF y grows upward, so rows go down from the top at ty1. With ty1 700, height 12
                ' and off_y 24, the row sits at 666.
                tmp_y = ty1 - reg(letx).height_y - reg(letx).off_y + 2
                tmp_riga += "q" & vbCrLf
                tmp_riga += col

                tmp_riga += "BT" & vbCrLf
                tmp_riga += "/" & font _
                 & " " & dimText & " Tf" & vbCrLf
                row = reg(letx).off_x + tx1 & " " _
             & tmp_y & " Td" & vbCrLf
                tmp_riga += row
                tmp_riga += "(" & ClassPDFtext.TXT2PDF(CStr(reg(letx).text)) & ") Tj" & vbCrLf


                tmp_riga += "ET" & vbCrLf

                tmp_riga += "Q" & vbCrLf
            Next
        End If

        Return tmp_riga
    End Function

End Class


''' <summary>
''' Classe Widget della linea
''' </summary>
Public Class PDF_widget_Line
    Private cor As String
    Private spe As String
    Private col As String
    Private tx1 As Long
    Private ty1 As Long
    Private tx2 As Long
    Private ty2 As Long

    ''' <summary>
    ''' Setta un la posizione di un'oggetto
    ''' </summary>
    ''' <param name="x1">Primo punto asse x</param>
    ''' <param name="y1">Primo punto asse Y</param>
    ''' <param name="x2">Secondo punto asse x</param>
    ''' <param name="y2">Secondo punto asse Y</param>
    Public Sub setCordi(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long)
        tx1 = x1
        ty1 = y1
        tx2 = x2
        ty2 = y2
    End Sub

    Public Sub setColor(ByVal c As Color)
        ' Uppercase RG sets the stroke colour, which S uses. S strokes the path without closing
        ' it.
        Me.col = ModulePDF.Color2PDF(c) & "RG" & vbCrLf

    End Sub

    Public Sub setSpessore(ByVal s As Long)
        ' Line width in user space units.
        Me.spe = s & " w" & vbCrLf
    End Sub

    Public Function writer(ByVal p As Pag) As String
        Dim tmp As String = "q" & vbCrLf
        tmp += spe
        tmp += col
        tmp += cor
        tmp += tx1 & " " & ty1 & " m" & vbCrLf
        tmp += tx2 & " " & ty2 & " l" & vbCrLf

        tmp += "S" & vbCrLf
        tmp += "Q" & vbCrLf

        Return tmp
    End Function

End Class


''' <summary>
''' Classe Widget dell'immagine
''' </summary>
Public Class PDF_widget_Img
    Private cor As String
    Private spe As String
    Private col As String
    Private lab As String
    Private tx1 As Long
    Private ty1 As Long
    Private tx2 As Long
    Private ty2 As Long
    Private w As Long
    Private h As Long

    Public Sub setCordi(ByVal x As Long, ByVal y As Long)
        tx1 = x
        ty1 = y
    End Sub

    Public Sub setImg(ByVal i As imag)
        h = i.tmp_img.Height
        w = i.tmp_img.Width
        lab = i.label
    End Sub

    ''' <summary>
    ''' Setta lo zoom di un immagine
    ''' </summary>
    ''' <param name="z">Zoom, decimal </param>
    Public Sub setZoom(ByVal z As Decimal)
        ' Scales the current size, so it compounds with setImg, setDim or an earlier zoom. 200 ×
        ' 1.5 gives 300, stored rounded to Long.
        h = h * z
        w = w * z
    End Sub

    ''' <summary>
    ''' Setta le dimesioni di un immagine
    ''' </summary>
    ''' <param name="val_h">Altezza</param>
    ''' <param name="val_w">Larghezza</param>
    Public Sub setDim(ByVal val_h As Long, ByVal val_w As Long)
        h = val_h
        w = val_w
    End Sub

    Public Function writer(ByVal p As Pag) As String

        Dim tmp As String = "q" & vbCrLf
        ' cm scales the unit square of the image to w by h before Do paints the XObject named lab.
        ' lab must match an image resource name of the page.
        tmp &= w & " 0 0 " & h & " " & ty1 & " " & tx1 & " cm /" & lab & " Do" & vbCrLf
        tmp &= "Q" & vbCrLf
        Return tmp

    End Function

End Class

''' <summary>
''' Classe Widget Rettangolo
''' </summary>
Public Class PDF_widget_Rettangolo
    Private cor As String
    Private col2 As String
    Private spe As String
    Private col As String
    Private tx1 As Long
    Private ty1 As Long
    Private tx2 As Long
    Private ty2 As Long


    Public Sub setCordi(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long)
        tx1 = x1
        ty1 = y1
        tx2 = x2
        ty2 = y2
    End Sub

    Public Sub setColor(ByVal c As Color)
        ' Stroke and fill share one colour. Call setColorBor afterwards for a different border.
        Me.col = ModulePDF.Color2PDF(c) & "RG" & vbCrLf
        Me.col2 = ModulePDF.Color2PDF(c) & "rg" & vbCrLf
    End Sub
    Public Sub setColorBor(ByVal c As Color)
        ' Only the stroke colour changes; the fill set by setColor stays.
        Me.col = ModulePDF.Color2PDF(c) & "RG" & vbCrLf

    End Sub

    Public Sub setSpessore(ByVal s As Long)
        Me.spe = s & " w" & vbCrLf
    End Sub

    Public Function writer(ByVal p As Pag) As String
        Dim tmp As String = "q" & vbCrLf
        tmp &= spe
        tmp &= col
        tmp &= col2
        ' The corners go round starting from (tx1, ty2). b* closes the path, fills it by the
        ' even-odd rule and strokes it.
        tmp &= tx1 & " " & ty2 & " m" & vbCrLf
        tmp &= tx2 & " " & ty2 & " l" & vbCrLf
        tmp &= tx2 & " " & ty1 & " l" & vbCrLf
        tmp &= tx1 & " " & ty1 & " l" & vbCrLf
        tmp &= "b*" & vbCrLf

        tmp &= "Q" & vbCrLf
        Return tmp
    End Function

End Class



''' <summary>
''' Classe widget Ellisse
''' </summary>
Public Class PDF_widget_Ellipse
    Private cor As String
    Private col2 As String
    Private spe As String
    Private col As String
    Private tx1 As Long
    Private ty1 As Long
    Private tx2 As Long
    Private ty2 As Long

    Public Sub setCordi(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long)
        tx1 = x1
        ty1 = y1
        tx2 = x2
        ty2 = y2
    End Sub
    Public Sub setColor(ByVal c As Color)
        Me.col = ModulePDF.Color2PDF(c) & "RG" & vbCrLf
        Me.col2 = ModulePDF.Color2PDF(c) & "rg" & vbCrLf
    End Sub

    Public Sub setColorBor(ByVal c As Color)
        Me.col = ModulePDF.Color2PDF(c) & "RG" & vbCrLf
    End Sub
    Public Sub setSpessore(ByVal s As Long)
        Me.spe = s & " w" & vbCrLf
    End Sub
    Public Function writer(ByVal p As Pag) As String
        Dim x As Long
        Dim y As Long
        Dim w As Long
        Dim h As Long

        Dim bx, by As Single

        ' (tx1, ty1) is the centre, and the differences to (tx2, ty2) are the radii. With tx1 100
        ' and tx2 150 the ellipse spans x from 50 to 150.
        x = tx1
        y = ty1
        w = tx2 - tx1
        h = ty2 - ty1

        ' 0.55228 is the usual Bézier constant for a quarter circle. Control points at that
        ' fraction of each radius make four cubic curves follow the ellipse closely.
        bx = 0.55228 * w
        by = 0.55228 * h
        Dim tmp As String = "q" & vbCrLf

        tmp &= spe
        tmp &= col
        tmp &= col2

        ' Starts at the right end and runs through the bottom, left and top points back to the
        ' start.
        tmp &= (x + w) & " " & y & " m" & vbCrLf
        tmp &= (x + w) & " " & (y - by) & " " & (x + bx) & " " & (y - h) &
        " " & x & " " & (y - h) & " c" & vbCrLf
        tmp &= (x - bx) & " " & (y - h) & " " & (x - w) & " " & (y - by) &
        " " & (x - w) & " " & y & " c" & vbCrLf
        tmp &= (x - w) & " " & (y + by) & " " & (x - bx) & " " & (y + h) &
        " " & x & " " & (y + h) & " c" & vbCrLf
        tmp &= (x + bx) & " " & (y + h) & " " & (x + w) & " " & (y + by) &
        " " & (x + w) & " " & y & " c" & vbCrLf
        tmp &= "b*" & vbCrLf
        tmp &= "Q" & vbCrLf

        ' The control points follow the current culture, which can use a comma, but PDF numbers
        ' need a dot.
        Return tmp.Replace(",", ".")

    End Function

End Class
