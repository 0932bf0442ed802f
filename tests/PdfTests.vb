Imports System.Text.RegularExpressions

Public Class PdfTests
    ''' <summary>
    ''' Wires images, fonts and file paths to one class_path and loads a class_conf, which later
    ''' calls such as setConf and Form_OpzioniPDF read from d.conf.
    ''' </summary>
    Private Shared Function NewDoc() As file_pagina
        Dim p As New class_path
        Dim d As New file_pagina With {.path_file = p, .file_Images = New Class_Images(p), .file_font = New class_fonts}
        d.getConf(New class_conf(p))
        Return d
    End Function

    Private Shared Function Latin1(ByVal path As String) As String
        ' Code page 28591 is ISO-8859-1, one character per byte, so a string index equals a byte
        ' offset in the file, which the xref checks depend on.
        Return System.Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path))
    End Function

    <Fact>
    Public Sub PdfSaveAndOpenKeepsPagesWidgetsAndPicture()
        Dim d = NewDoc()
        Dim png = Path.Combine(Path.GetTempPath, "pdftest.PNG") ' an extension in capitals, too
        Using b As New Bitmap(40, 30)
            Graphics.FromImage(b).Clear(Color.Red)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim im As New widget_Images With {.file_Images = d.file_Images}
        ' nuova_img_path registers the file in the image catalogue; im.img is later mapped back to
        ' a file by get_path.
        im.Nuovo(d.file_Images.nuova_img_path(png))
        d.obj_widget.Add(im)
        ' A camera's JPEG starts with an Exif block (APP1) where others have JFIF's APP0.
        Dim jpg = Path.Combine(Path.GetTempPath, "pdftest.jpg")
        Using b As New Bitmap(40, 30), ms As New MemoryStream
            b.Save(ms, Imaging.ImageFormat.Jpeg)
            ' The encoder's own first two bytes are dropped, and the fixed prefix is written in
            ' their place.
            File.WriteAllBytes(jpg, New Byte() {&HFF, &HD8, &HFF, &HE1, 0, 8, &H45, &H78, &H69, &H66, 0, 0}.Concat(ms.ToArray.Skip(2)).ToArray)
        End Using
        Dim ex As New widget_Images With {.file_Images = d.file_Images}
        ex.Nuovo(d.file_Images.nuova_img_path(jpg))
        d.obj_widget.Add(ex)
        ' Widgets added before add_pag belong to page 1 and those added after it to page 2, as the
        ' checks on ArrPagina(0) and ArrPagina(1) show.
        d.add_pag()
        Dim t As New widget_text With {.font_c = d.file_font, .text_hash = d.file_font.NewFont("Arial", 12)}
        ' An accented letter, parentheses and a backslash all need escaping in a PDF string.
        t.Nuovo("è (1) \")
        d.obj_widget.Add(t)
        Dim m As New widget_math With {.loca_x1 = 100, .loca_y1 = 300, .loca_x2 = 200, .loca_y2 = 340}
        m.ArrMain.Add(New Greco_r("a"))
        d.obj_widget.Add(m)
        Dim tl As New widget_sub_timeline With {.loca_x1 = 100, .loca_y1 = 400, .loca_x2 = 500, .loca_y2 = 410}
        tl.Arr_thumbtack.Add(New thumbtack With {.data = "**********1815********", .label1 = "1-Gennaio-1815", .exUnix = -5679360000})
        d.obj_widget.Add(tl)
        Dim pdf = Path.Combine(Path.GetTempPath, "pdftest.pdf")
        ' Saved in Italy, where numbers take a decimal comma, with an accented author.
        d.conf.setConf("PDF_Autore", "Niccolò")
        Dim cu = Threading.Thread.CurrentThread.CurrentCulture
        ' it-IT formats decimals with a comma; the curve pattern checked below still requires
        ' points.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        d.salva(pdf)
        Threading.Thread.CurrentThread.CurrentCulture = cu

        ' startxref points at the xref table, each entry at its object, and /Size counts entry 0.
        Dim s = Latin1(pdf)
        ' The number after startxref is a byte offset, and with Latin-1 it is also an index into
        ' s.
        Dim x = CInt(Regex.Match(s, "startxref\r\n(\d+)").Groups(1).Value)
        Assert.StartsWith("xref", s.Substring(x))
        Dim entries = Regex.Matches(s.Substring(x), "(\d{10}) 00000 n")
        ' /Size counts entry 0, the free entry, which the "n" pattern does not match; hence the +
        ' 1.
        Assert.Equal(CInt(Regex.Match(s, "/Size (\d+)").Groups(1).Value), entries.Count + 1)
        For i = 0 To entries.Count - 1
            ' Entry i must point at the text of object i + 1.
            Assert.StartsWith(i + 1 & " 0 obj", s.Substring(CInt(entries(i).Groups(1).Value)))
        Next
        ' Text is escaped in WinAnsi; the Symbol font keeps its own encoding for the Greek letter.
        Assert.Contains("(\350 \(1\) \\) Tj", s)
        Assert.Matches("/BaseFont /Symbol\s+/Subtype /Type1\s+>>", s)
        Assert.Equal(2, Regex.Matches(s, "/Filter \[/DCTDecode \]").Count)
        Assert.Matches("\r\n(\d+(\.\d+)? ){6}c\r\n", s) ' the timeline pin's curves

        ' A catalogue without the picture gets it back from the file.
        File.Delete(d.file_Images.get_path(im.img))
        Dim e = NewDoc()
        Assert.Equal("", e.file_Images.get_path(im.img))
        Assert.False(e.apri(pdf))
        Assert.Equal(2, e.totale_pagine)
        Assert.Equal(im.img, e.ArrPagina(0).obj(0).img)
        ' Opening the PDF writes the picture back to its catalogue path.
        Assert.True(File.Exists(e.file_Images.get_path(im.img)))
        Assert.Equal("è (1) \", e.ArrPagina(1).obj(0).text)
        Assert.Equal("G", e.ArrPagina(1).obj(1).ArrMain(0).tipo)
    End Sub

    <Fact>
    Public Sub ForeignPdfIsRefusedAndLoadsNothing()
        Dim pdf = Path.Combine(Path.GetTempPath, "foreign.pdf")
        ' A minimal PDF that this program did not write.
        File.WriteAllText(pdf, "%PDF-1.4" & vbLf & "1 0 obj << /Length 5 >>" & vbLf & "stream" & vbCrLf & "hello" & vbLf & "endstream endobj" & vbLf & "%%EOF")
        Dim d = NewDoc()
        ' The refusal message box is closed as soon as it shows.
        Dim tm As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler tm.Tick, Sub()
                                For Each fo In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Modal).ToArray
                                    fo.Close()
                                Next
                            End Sub
        ' True marks the refusal: the document keeps one empty page and no widgets.
        Assert.True(d.apri(pdf))
        tm.Dispose()
        Assert.Equal(1, d.totale_pagine)
        Assert.Empty(d.obj_widget)
    End Sub

    <Fact>
    Public Sub PdfOptionsPageNumberReachesThePdf()
        Dim d = NewDoc()
        Dim pdf = Path.Combine(Path.GetTempPath, "pdfnum.pdf")
        For Each acceso In {True, False}
            Dim f As New Form_OpzioniPDF With {.conf = d.conf}
            f.Show()
            ' Each pass the dialog shows the choice saved by the pass before: unchecked at first,
            ' then checked.
            Assert.Equal(Not acceso, f.numeropag.Checked)
            f.numeropag.Checked = acceso
            f.B_ok.PerformClick()
            d.salva(pdf)
            ' The "1" drawn with 15 15 Td is page 1's number, and it is present only when the
            ' option is on.
            Assert.Equal(acceso, Latin1(pdf).Contains("15 15 Td" & vbCrLf & "(1) Tj"))
        Next
    End Sub
End Class
