' Builds a PDF 1.4 file from calls made in order. NewPDF starts a document and AddPage adds a
' page. The Add drawing methods append widget objects to the page added most recently, while fonts
' and images are pooled in shared lists so each one is written once. OutPDF numbers every object
' and writes them in a fixed order, keeping a running byte offset of where each object starts, and
' finishes with the cross-reference table and trailer built from those offsets. A leading stream
' carries a line-based index of images, attached files and caller data, and a final stream holds
' an AES-encrypted block of random digits.
Imports System.IO
Imports System.Drawing.Imaging

Public Class ClassPDF
    Public path_file As class_path
    Public conf As class_conf

#Region "_Private"
    ''' <summary>
    ''' Object numbers set by Write_root, Write_info, Write_pags and Write_reso during OutPDF.
    ''' Objects written later and the trailer read them back.
    ''' </summary>
    Private obj_root As Long
    Private obj_info As Long
    Private obj_pages As Long
    Private obj_reso As Long
    ''' <summary>
    ''' Running byte offset of the next write. After the last object it is the offset of the xref
    ''' keyword, which is written after startxref.
    ''' </summary>
    Private CROSS_TABLE As Long
    ''' <summary>
    ''' Count of pages added, also used as each new page's key in PAGE. Keys therefore run from 1 to
    ''' num_pag without gaps, which the 1-based loops in OutPDF rely on.
    ''' </summary>
    Private num_pag As Long
    Private str_Tit As String
    Private str_Aut As String
    Private str_Cre As String
    Private tmp_imag As String
    Private str_data As String
    ''' <summary>
    ''' Last object number handed out. OutPDF increments it before each use, so numbering starts at
    ''' 1 after NewPDF has reset it to 0.
    ''' </summary>
    Private n_obj As Long

    ''' <summary>
    ''' Both lists are created only by NewPDF, so NewPDF must run before AddFont, AddImag or OutPDF.
    ''' </summary>
    Private ArrFont As ArrayList
    Private ArrImag As ArrayList
    Private tmp_crt As New Class_Cifrario
    ''' <summary>
    ''' Widget list of the most recently added page. Every drawing method appends here, so AddPage
    ''' must come before the first drawing call.
    ''' </summary>
    Private tmp_widget As ArrayList

    ''' <summary>
    ''' The "width height" box of the page tree. Pages added without their own size inherit it.
    ''' </summary>
    Private def_o As String
    Private def_s As Size
    ''' <summary>
    ''' Maps an object number to the byte offset of its "n 0 obj" line. The xref loop looks up every
    ''' key from 1 to Count, so each number handed out must be added exactly once.
    ''' </summary>
    Private CROSS As New Dictionary(Of Long, Long)
    Private PAGE As New Dictionary(Of Long, Pag)
    ''' <summary>
    ''' Portrait width and height of each sheet size, in PDF user units of 1/72 inch.
    ''' </summary>
    Private formati As New Dictionary(Of String, Size)
    Private ArrFile As New ArrayList
    ''' <summary>
    ''' ArrStr, tmp_font and tmp_imag accumulate the /Kids, /Font and /XObject text during OutPDF,
    ''' which clears them at its start.
    ''' </summary>
    Private ArrStr As String
    Private tmp_font As String
#End Region
#Region "_Init"
    ''' <summary>
    ''' Only the size table is filled here, so NewPDF is still needed before use.
    ''' </summary>
    Sub New()
        formati.Add("A3", New Size(841, 1190))
        formati.Add("A4", New Size(595, 841))
        formati.Add("A5", New Size(420, 595))
    End Sub

    Public Sub NewPDF()
        NewPDF("p"c, "A4")
    End Sub

    Public Sub NewPDF(ByVal o As Char, ByVal s As String)
        ' Only counters, the cross-reference map, pages, images and fonts are reset. ArrFile,
        ' metadata and str_data carry into the next document. o and s give the page tree's box.
        def_o = str_for(o, s, 0, 0)
        CROSS_TABLE = 0
        num_pag = 0
        CROSS.Clear()
        PAGE.Clear()
        ArrImag = New ArrayList
        ArrFont = New ArrayList
        n_obj = 0
    End Sub

#End Region

#Region "_Page"
    ''' <summary>
    ''' Passes Nothing as the Char, which is Chr(0), so the first branch below is taken.
    ''' </summary>
    Sub AddPage()
        AddPage(Nothing, "")
    End Sub

    Sub AddPage(ByVal o As Char, ByVal s As String)
        num_pag = num_pag + 1
        Dim num_p As New Pag
        num_p.num_pag = num_pag
        ' A page with no size of its own keeps an empty MediaBox, so OutPDF writes no boxes for it
        ' and the page inherits the tree's /MediaBox from def_o. pag_x and pag_y are still set to
        ' portrait A4, 595 and 841.
        If o = Nothing Then
            num_p.MediaBox = ""
            str_for("v"c, "A4", num_p.pag_x, num_p.pag_y)
        Else
            ' Example: AddPage("o"c, "A4") gives MediaBox "841 595", pag_x 841 and pag_y 595.
            num_p.MediaBox = str_for(o, s, num_p.pag_x, num_p.pag_y)
        End If
        tmp_widget = num_p.widget
        PAGE.Add(num_pag, num_p)
    End Sub

    ''' <summary>
    ''' Returns "width height" for a MediaBox and writes the same two numbers to x and y. Only the
    ''' exact names A3, A4 and A5 match; any other name is reported through Err and falls back to
    ''' A4. "v" keeps the portrait size, "o" swaps width and height for landscape, and any other
    ''' character gives portrait after calling Err.
    ''' </summary>
    Function str_for(ByVal o As Char, ByVal s As String, ByRef x As Long, ByRef y As Long) As String
        Dim tmp_S As String
        Dim f As Size
        If s = "A5" Or s = "A4" Or s = "A3" Then
            f = formati(s)
        Else
            Err("Formato Foglio", "C"c)
            f = formati("A4")
        End If
        If o = "v" Then
            tmp_S = f.Width & " " & f.Height
            x = f.Width
            y = f.Height
        ElseIf o = "o" Then
            tmp_S = f.Height & " " & f.Width
            y = f.Width
            x = f.Height
        Else
            tmp_S = f.Width & " " & f.Height
            x = f.Width
            y = f.Height
            Err("Orientazione Foglio", "C"c)
        End If
        Return tmp_S
    End Function

    Public Sub Err(ByVal s As String, ByVal tag As Char)
    End Sub

#End Region

#Region "_Test_"
    ''' <summary>
    ''' Each drawing method builds one widget, sets only what its overload receives, and appends the
    ''' widget to the current page. Coordinates, colours and thickness are passed through unchanged.
    ''' </summary>
    Public Sub AddEllipse(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal c As Color)
        Dim tmp_e As New PDF_widget_Ellipse
        tmp_e.setColor(c)
        tmp_e.setCordi(x1, y1, x2, y2)
        tmp_widget.Add(tmp_e)
    End Sub

    Public Sub AddLine(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long)
        Dim p As New PDF_widget_Line
        p.setCordi(x1, y1, x2, y2)
        tmp_widget.Add(p)
    End Sub

    Public Sub AddLine(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal c As Color)
        Dim p As New PDF_widget_Line
        p.setCordi(x1, y1, x2, y2)
        p.setColor(c)
        tmp_widget.Add(p)
    End Sub

    Public Sub AddLine(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal s As Long)
        Dim p As New PDF_widget_Line
        p.setCordi(x1, y1, x2, y2)
        p.setSpessore(s)
        tmp_widget.Add(p)
    End Sub

    Public Sub AddLine(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal c As Color, ByVal s As Long)
        Dim p As New PDF_widget_Line
        p.setCordi(x1, y1, x2, y2)
        p.setSpessore(s)
        p.setColor(c)
        tmp_widget.Add(p)
    End Sub

    ''' <summary>
    ''' The point list is handed to the widget as given, without being copied or checked here.
    ''' </summary>
    Public Sub AddPoligono(ByVal ArrPoint As ArrayList, ByVal c As Color)
        Dim p As New PDF_widget_Poligono
        p.setColor(c)
        p.setCordi(ArrPoint)
        tmp_widget.Add(p)
    End Sub

    Public Sub AddPoligono(ByVal ArrPoint As ArrayList, ByVal c As Color, ByVal b As Color, ByVal s As Long)
        Dim p As New PDF_widget_Poligono
        p.setColor(c)
        p.setColorBor(b)
        p.setSpessore(s)
        p.setCordi(ArrPoint)
        tmp_widget.Add(p)
    End Sub

    Public Sub AddRettangolo(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal c As Color)
        Dim r As New PDF_widget_Rettangolo
        r.setColor(c)
        r.setCordi(x1, y1, x2, y2)
        tmp_widget.Add(r)
    End Sub

    Public Sub AddRettangolo(ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal c As Color, ByVal b As Color, ByVal s As Long)
        Dim r As New PDF_widget_Rettangolo
        r.setColor(c)
        r.setColorBor(b)
        r.setSpessore(s)
        r.setCordi(x1, y1, x2, y2)
        tmp_widget.Add(r)
    End Sub

    ''' <summary>
    ''' Files are only queued here. OutPDF gives each one an object number and writes it. NewPDF
    ''' does not clear this list, so files carry over into the next document.
    ''' </summary>
    Public Sub AddFile(ByVal path As String, ByVal destinazione As String, ByVal sec As Tipo_File)
        ArrFile.Add(New EleFile(path, destinazione, sec))
    End Sub

    ''' <summary>
    ''' The font goes through AddFont, so text boxes and text using the same font share one font
    ''' object.
    ''' </summary>
    Public Sub AddTextBox(ByVal box As Rectangle, ByVal text As String, ByVal font As TYPE1, ByVal size As Long, ByVal all As StringFormat)
        Dim dt As New PDF_widget_Text
        dt.setBox(box)
        dt.setSty(all)
        dt.setText(text)
        dt.setDim(size)
        dt.setFont(AddFont(font))
        tmp_widget.Add(dt)
    End Sub
    Public Sub AddTextBox(ByVal box As Rectangle, ByVal text As String, ByVal font As TYPE1, ByVal size As Long, ByVal s As FontStyle, ByVal all As StringFormat)
        Dim dt As New PDF_widget_Text
        dt.setBox(box)
        dt.setSty(all)
        dt.setText(text)
        dt.setDim(size)
        dt.setFont(AddFont(font, s))
        tmp_widget.Add(dt)
    End Sub

    Public Sub AddTextBox(ByVal box As Rectangle, ByVal text As String, ByVal font As TYPE1, ByVal size As Long, ByVal c As Color, ByVal all As StringFormat)
        Dim dt As New PDF_widget_Text
        dt.setBox(box)
        dt.setSty(all)
        dt.setText(text)
        dt.setDim(size)
        dt.setColor(c)
        dt.setFont(AddFont(font))
        tmp_widget.Add(dt)
    End Sub
    ''' <summary>
    ''' Spaces are removed before the name is parsed. For example, "Times New Roman" becomes
    ''' "TimesNewRoman", which parses to TYPE1.TimesNewRoman. Enum.Parse is case-sensitive here and
    ''' throws ArgumentException for any name that is not in TYPE1.
    ''' </summary>
    Public Sub AddTextBox(ByVal box As Rectangle, ByVal text As String, ByVal font As String, ByVal size As Long, ByVal c As Color, ByVal s As FontStyle, ByVal all As StringFormat)
        Dim dt As New PDF_widget_Text
        dt.setBox(box)
        dt.setSty(all)
        dt.setText(text)
        dt.setDim(size)
        dt.setColor(c)
        dt.setFont(AddFont([Enum].Parse(GetType(TYPE1), Replace(font, " ", "")), s))
        tmp_widget.Add(dt)
    End Sub
    ''' <summary>
    ''' Text placed at a point rather than in a box. y is a Short, so it is limited to -32768
    ''' through 32767.
    ''' </summary>
    Public Sub AddText(ByVal x As Long, ByVal y As Short, ByVal text As String, ByVal font As TYPE1, ByVal size As Long)
        Dim dt As New PDF_widget_Text
        dt.setCordi(x, y)
        dt.setText(text)
        dt.setDim(size)
        dt.setFont(AddFont(font))
        tmp_widget.Add(dt)
    End Sub
    Public Sub AddText(ByVal x As Long, ByVal y As Short, ByVal text As String, ByVal font As TYPE1, ByVal size As Long, ByVal s As FontStyle)
        Dim dt As New PDF_widget_Text
        dt.setCordi(x, y)
        dt.setText(text)
        dt.setDim(size)
        dt.setFont(AddFont(font, s))
        tmp_widget.Add(dt)
    End Sub
    Public Sub AddText(ByVal x As Long, ByVal y As Short, ByVal text As String, ByVal font As TYPE1, ByVal size As Long, ByVal c As Color, ByVal s As FontStyle)
        Dim dt As New PDF_widget_Text
        dt.setCordi(x, y)
        dt.setText(text)
        dt.setDim(size)
        dt.setColor(c)
        dt.setFont(AddFont(font, s))
        tmp_widget.Add(dt)
    End Sub
    Public Sub AddText(ByVal x As Long, ByVal y As Short, ByVal text As String, ByVal font As TYPE1, ByVal size As Long, ByVal c As Color)
        Dim dt As New PDF_widget_Text
        dt.setCordi(x, y)
        dt.setText(text)
        dt.setColor(c)
        dt.setDim(size)
        dt.setFont(AddFont(font))
        tmp_widget.Add(dt)
    End Sub
#End Region

#Region "_Font"
    ''' <summary>
    ''' For the Arial, Courier New and Times New Roman families, the style is folded into the
    ''' matching variant. Only exactly Bold, Italic or Bold Or Italic change the value; any other
    ''' style, including Underline or Strikeout bits, keeps the base face. Example: Arial with Bold
    ''' Or Italic becomes Arial_BoldItalic, which is "Helvetica-BoldOblique". Symbol, ZapfDingbats
    ''' and values that already carry a style pass through unchanged.
    ''' </summary>
    Public Function AddFont(ByVal f As TYPE1, ByVal s As FontStyle) As cFont
        Dim tmp_t As TYPE1 = f
        If f = TYPE1.Arial Then
            If s = FontStyle.Bold Then
                tmp_t = TYPE1.Arial_Bold
            ElseIf s = FontStyle.Italic Then
                tmp_t = TYPE1.Arial_Italic
            ElseIf s = (FontStyle.Bold Or FontStyle.Italic) Then
                tmp_t = TYPE1.Arial_BoldItalic
            End If
        ElseIf f = TYPE1.CourierNew Then
            If s = FontStyle.Bold Then
                tmp_t = TYPE1.CourierNew_Bold
            ElseIf s = FontStyle.Italic Then
                tmp_t = TYPE1.CourierNew_Italic
            ElseIf s = (FontStyle.Bold Or FontStyle.Italic) Then
                tmp_t = TYPE1.CourierNew_BoldItalic
            End If
        ElseIf f = TYPE1.TimesNewRoman Then
            If s = FontStyle.Bold Then
                tmp_t = TYPE1.TimesNewRoman_Bold
            ElseIf s = FontStyle.Italic Then
                tmp_t = TYPE1.TimesNewRoman_Italic
            ElseIf s = (FontStyle.Bold Or FontStyle.Italic) Then
                tmp_t = TYPE1.TimesNewRoman_BoldItalic
            End If
        End If
        Return AddFont(tmp_t)
    End Function

    ''' <summary>
    ''' Maps each TYPE1 value to a PDF standard base font name (p_font) and a system font name
    ''' (n_font). ZapfDingbats is paired with Arial as its system name.
    ''' </summary>
    Public Function AddFont(ByVal f As TYPE1) As cFont
        Dim p_font As String = ""
        Dim n_font As String = ""
        If f = TYPE1.Arial Then
            p_font = "Helvetica"
            n_font = "Arial"
        ElseIf f = TYPE1.Arial_Bold Then
            p_font = "Helvetica-Bold"
            n_font = "Arial"
        ElseIf f = TYPE1.Arial_BoldItalic Then
            p_font = "Helvetica-BoldOblique"
            n_font = "Arial"
        ElseIf f = TYPE1.Arial_Italic Then
            p_font = "Helvetica-Oblique"
            n_font = "Arial"
        ElseIf f = TYPE1.CourierNew Then
            p_font = "Courier"
            n_font = "Courier New"
        ElseIf f = TYPE1.CourierNew_Bold Then
            p_font = "Courier-Bold"
            n_font = "Courier New"
        ElseIf f = TYPE1.CourierNew_Italic Then
            p_font = "Courier-Oblique"
            n_font = "Courier New"
        ElseIf f = TYPE1.CourierNew_BoldItalic Then
            p_font = "Courier-BoldOblique"
            n_font = "Courier New"
        ElseIf f = TYPE1.Symbol Then
            p_font = "Symbol"
            n_font = "Symbol"
        ElseIf f = TYPE1.TimesNewRoman Then
            p_font = "Times-Roman"
            n_font = "Times New Roman"
        ElseIf f = TYPE1.TimesNewRoman_Bold Then
            p_font = "Times-Bold"
            n_font = "Times New Roman"
        ElseIf f = TYPE1.TimesNewRoman_BoldItalic Then
            p_font = "Times-BoldItalic"
            n_font = "Times New Roman"
        ElseIf f = TYPE1.TimesNewRoman_Italic Then
            p_font = "Times-Italic"
            n_font = "Times New Roman"
        ElseIf f = TYPE1.ZapfDingbats Then
            p_font = "ZapfDingbats"
            n_font = "Arial"
        End If

        ' Fonts are reused by PDF name, so repeated requests return the same cFont. A new font is
        ' numbered Count + 1, which makes the numbers 1-based in the order fonts are first
        ' requested.
        For i As Long = 0 To ArrFont.Count - 1
            If ArrFont(i).font = p_font Then
                Return CType(ArrFont(i), cFont)
            End If
        Next
        Dim tmp_F As New cFont(p_font, ArrFont.Count + 1, n_font)
        ArrFont.Add(tmp_F)
        Return tmp_F
    End Function

#End Region

#Region "_Img_"
    ''' <summary>
    ''' A PNG is handled in two ways. The original is attached as a file object. It is also drawn
    ''' onto a white bitmap of the same size, so transparent pixels become white, and saved as a
    ''' JPEG in path_tmp under its own base name. That JPEG is the image placed on the page.
    ''' </summary>
    Public Sub AddImag(ByVal path_i As String, ByVal x As Long, ByVal y As Short)
        Dim new_x As String
        Dim p As PDF_widget_Img
        ' Only ".png", in any case, is converted; any other path is passed on unchanged.
        If LCase(Path.GetExtension(path_i)) = ".png" Then
            AddFile(path_i, "", Tipo_File.file_img)
            Dim tmp_source As Image = Image.FromFile(path_i)
            Dim tmp_temp As New Bitmap(tmp_source.Width, tmp_source.Height)
            Dim tmp_newGraph As Graphics = Graphics.FromImage(tmp_temp)
            tmp_newGraph.Clear(Color.White)
            tmp_newGraph.DrawImage(tmp_source, 0, 0, tmp_source.Width, tmp_source.Height)

            ' Two PNGs with the same base name from different folders share this temp path. The
            ' later save overwrites the earlier one, and AddArrImag returns the existing entry
            ' because the paths match.
            new_x = path_file.path_tmp & System.IO.Path.GetFileNameWithoutExtension(path_i) & ".jpg"
            tmp_temp.Save(new_x, Imaging.ImageFormat.Jpeg)
            path_i = new_x
        Else
            new_x = path_i
        End If
        p = New PDF_widget_Img
        p.setCordi(x, y)
        p.setImg(AddArrImag(new_x))
        tmp_widget.Add(p)
    End Sub

    ''' <summary>
    ''' Performs the same conversion as the first overload. It registers path_i, which equals new_x
    ''' in both branches.
    ''' </summary>
    Public Sub AddImag(ByVal path_i As String, ByVal x As Long, ByVal y As Short, ByVal zoom As Decimal)
        Dim new_x As String
        Dim p As PDF_widget_Img
        If LCase(Path.GetExtension(path_i)) = ".png" Then
            AddFile(path_i, "", Tipo_File.file_img)
            Dim tmp_source As Image = Image.FromFile(path_i)
            Dim tmp_temp As New Bitmap(tmp_source.Width, tmp_source.Height)
            Dim tmp_newGraph As Graphics = Graphics.FromImage(tmp_temp)
            tmp_newGraph.Clear(Color.White)
            tmp_newGraph.DrawImage(tmp_source, 0, 0, tmp_source.Width, tmp_source.Height)

            new_x = path_file.path_tmp & System.IO.Path.GetFileNameWithoutExtension(path_i) & ".jpg"
            tmp_temp.Save(new_x, Imaging.ImageFormat.Jpeg)
            path_i = new_x
        Else
            new_x = path_i
        End If
        p = New PDF_widget_Img
        p.setCordi(x, y)
        p.setImg(AddArrImag(path_i))
        p.setZoom(zoom)
        tmp_widget.Add(p)
    End Sub

    ''' <summary>
    ''' The bitmap and graphics are released by the Using blocks. RandomStr(6) makes each call write
    ''' a distinct JPEG, so even the same PNG added twice becomes two separate image objects.
    ''' </summary>
    Public Sub AddImag(ByVal path_i As String, ByVal x As Long, ByVal y As Short, ByVal w As Long, ByVal h As Short)
        Dim new_x As String
        Dim p As PDF_widget_Img
        If LCase(Path.GetExtension(path_i)) = ".png" Then
            AddFile(path_i, "", Tipo_File.file_img)
            Dim tmp_source As Image = Image.FromFile(path_i)

            Using tmp_temp As New Bitmap(tmp_source.Width, tmp_source.Height)
                Using tmp_newGraph As Graphics = Graphics.FromImage(tmp_temp)
                    tmp_newGraph.Clear(Color.White)
                    tmp_newGraph.DrawImage(tmp_source, 0, 0, tmp_source.Width, tmp_source.Height)
                    new_x = path_file.path_tmp & System.IO.Path.GetFileNameWithoutExtension(path_i) & RandomStr(6) & ".jpg"
                    tmp_temp.Save(new_x, Imaging.ImageFormat.Jpeg)
                End Using
            End Using
            path_i = new_x
        Else
            new_x = path_i
        End If
        p = New PDF_widget_Img
        p.setCordi(x, y)
        p.setImg(AddArrImag(path_i))
        ' setDim receives the height before the width.
        p.setDim(h, w)
        tmp_widget.Add(p)
    End Sub

    ''' <summary>
    ''' Images are deduplicated by their exact path string. The label is "img" &amp; (Count + 1),
    ''' because + binds tighter than &amp;, so the first image is "img1". That label becomes the
    ''' image's resource name under /XObject.
    ''' </summary>
    Public Function AddArrImag(ByVal p As String) As imag
        For i As Long = 0 To ArrImag.Count - 1
            If ArrImag(i).path = p Then
                Return CType(ArrImag(i), imag)
            End If
        Next
        Dim n_i As New imag(p, "img" & ArrImag.Count + 1)
        ArrImag.Add(n_i)
        Return n_i
    End Function

#End Region

#Region "_Data"
    ''' <summary>
    ''' These values are kept until OutPDF and are not reset by NewPDF. Title, author and creator go
    ''' into the info dictionary only when they are not empty.
    ''' </summary>
    Public Sub setTitle(ByVal s As String)
        str_Tit = s
    End Sub
    Public Sub setAuthor(ByVal s As String)
        str_Aut = s
    End Sub
    Public Sub setCreator(ByVal s As String)
        str_Cre = s
    End Sub
    Public Sub setData(ByVal s As String)
        str_data = s
    End Sub
#End Region

#Region "_Out"
    ''' <summary>
    ''' Each value is prefixed with its length as four digits; for example, a 7-character value
    ''' becomes "0007" followed by the value. Lengths above 9999 widen the prefix, because Format
    ''' pads but never truncates.
    ''' </summary>
    Public Function info() As String
        Dim tmp_info As String = ""
        tmp_info += Format(Len(SoftFile), "0000") & SoftFile
        tmp_info += Format(Len(SoftName), "0000") & SoftName
        tmp_info += Format(Len(SoftVer), "0000") & SoftVer
        Return tmp_info
    End Function


    ''' <summary>
    ''' Builds the text of the leading stream: an info line, then IMG, FILE and DATA sections, each
    ''' closed by its END marker. It reads the object numbers of images and files, so it must run
    ''' after OutPDF has numbered them, which OutPDF does just before calling it.
    ''' </summary>
    Public Function data_add() As String
        Dim tmp_str As String = "info " & info() & ControlChars.CrLf

        tmp_str += "IMG" & ControlChars.CrLf
        Dim tmp_s As String
        For i As Long = 0 To ArrImag.Count - 1
            tmp_str &= ArrImag(i).md5
            ' Each image line holds the md5 value, a 12-digit length, a 4-digit object number and
            ' a file name prefixed by its 3-digit length. These stay fixed width only while each
            ' value fits its digits.
            tmp_str += Format(ArrImag(i).Length, "000000000000")
            tmp_str += Format(ArrImag(i).obj, "0000")
            tmp_str += Format(Len(ArrImag(i).file), "000")
            tmp_str &= ArrImag(i).file
            tmp_str += ControlChars.CrLf
        Next
        tmp_str += "IMGEND" & ControlChars.CrLf
        tmp_str += "FILE" & ControlChars.CrLf
        For i As Long = 0 To ArrFile.Count - 1
            ' Each file line holds tip, a 4-digit object number, then getFile and copy, each
            ' prefixed by its 3-digit length.
            tmp_str &= ArrFile(i).tip
            tmp_str += Format(ArrFile(i).obj, "0000")
            tmp_s = ArrFile(i).getFile
            tmp_str += Format(Len(tmp_s), "000")
            tmp_str += tmp_s
            tmp_s = ArrFile(i).copy
            tmp_str += Format(Len(tmp_s), "000")
            tmp_str += tmp_s

            tmp_str += ControlChars.CrLf
        Next
        tmp_str += "FILEEND" & ControlChars.CrLf
        tmp_str += "DATA" & ControlChars.CrLf
        ' str_data goes in unframed, so it must not contain a line reading DATAEND.
        tmp_str += str_data & ControlChars.CrLf
        tmp_str += "DATAEND" & ControlChars.CrLf
        Return tmp_str
    End Function

    ''' <summary>
    ''' Returns 1 after the trailer is written. Any exception inside the Try shows the message box
    ''' and returns -1, whatever its cause. Because CROSS and n_obj are reset only by NewPDF, a
    ''' second OutPDF without a NewPDF in between adds duplicate keys and ends in the Catch.
    ''' </summary>
    Public Function OutPDF(ByVal path As String) As Long
        Try
            ' Latin-1 writes one byte a character, so the character counts below are the offsets.
            Dim tmp_file As New StreamWriter(path, False, System.Text.Encoding.GetEncoding(28591))
            Dim tmp_s As String
            Dim Tmp_Write As Long

            ' Cleared because the loops below append to them.
            tmp_imag = ""
            ArrStr = ""
            tmp_font = ""

            ' "%PDF-1.4" is 8 characters, and the CrLf added by Write makes 10, so the next object
            ' starts at offset 10.
            CROSS_TABLE = Write("%PDF-1.4" & ControlChars.CrLf, tmp_file)

            ' Images, then files, are numbered first so data_add can list their numbers, and the
            ' index stream takes the next number after them.
            For i As Long = 0 To ArrImag.Count - 1
                n_obj += 1
                ArrImag(i).obj = n_obj
            Next

            For i As Long = 0 To ArrFile.Count - 1
                n_obj += 1
                ArrFile(i).obj = n_obj
            Next

            n_obj = n_obj + 1
            ' The offset is recorded before the write, so the entry points at the first byte of
            ' the object.
            CROSS.Add(n_obj, CROSS_TABLE)
            Tmp_Write = Write_data(n_obj, tmp_file, data_add())
            CROSS_TABLE = CROSS_TABLE + Tmp_Write

            For i As Long = 0 To ArrImag.Count - 1
                CROSS.Add(ArrImag(i).obj, CROSS_TABLE)
                ' Each image's Write returns the number of bytes it wrote, which advances the
                ' running offset.
                Tmp_Write = ArrImag(i).Write(tmp_file)
                CROSS_TABLE = CROSS_TABLE + Tmp_Write
                ' For example, the first image adds "/img1 1 0 R" to the /XObject resource
                ' entries.
                tmp_imag &= "       /" & ArrImag(i).label & " " & ArrImag(i).obj & " 0 R" & ControlChars.CrLf
            Next
            For i As Long = 0 To ArrFile.Count - 1
                CROSS.Add(ArrFile(i).obj, CROSS_TABLE)
                Tmp_Write = ArrFile(i).Write(tmp_file)
                CROSS_TABLE = CROSS_TABLE + Tmp_Write
            Next
            ' Fonts are numbered and written in list order. Write_obj adds its own CROSS entry and
            ' advances CROSS_TABLE.
            For i As Long = 0 To ArrFont.Count - 1
                n_obj += 1
                ArrFont(i).obj = n_obj
                Write_obj(n_obj, tmp_file, ArrFont(i).out)
                tmp_font &= "       /" & ArrFont(i).label & " " & n_obj & " 0 R" & ControlChars.CrLf
            Next
            ' Page object numbers are reserved before any page is written, so the /Kids list in
            ' the page tree can name them.
            For i As Long = 1 To PAGE.Count
                n_obj += 1
                PAGE.Item(i).obj = n_obj
                ArrStr += n_obj & " 0 R "
            Next

            ' Write_reso must follow the font and image loops because it reads tmp_font and
            ' tmp_imag. Write_pags must follow the numbering loop because it reads ArrStr. The two
            ' set obj_reso and obj_pages, which the page dictionaries below read.
            n_obj = n_obj + 1
            Write_reso(n_obj, tmp_file)

            n_obj = n_obj + 1
            Write_pags(n_obj, tmp_file)
            ' Content stream numbers are assigned in this loop, so page i refers to the next free
            ' number. Example with 1 image, no files, 1 font and 2 pages: image 1, index stream 2,
            ' font 3, pages 4 and 5, resources 6, page tree 7, contents 8 and 9, catalog 10, info
            ' 11, random stream 12, and the xref header reads "0 13".
            For i As Long = 1 To PAGE.Count
                n_obj += 1
                PAGE.Item(i).obj_data = n_obj
                tmp_s = PAGE.Item(i).obj & " 0 obj" & ControlChars.CrLf
                tmp_s = tmp_s & "<<" & ControlChars.CrLf
                tmp_s = tmp_s & "    /Type /Page" & ControlChars.CrLf
                tmp_s = tmp_s & "    /Parent " & obj_pages & " 0 R" & ControlChars.CrLf

                ' In a VB string comparison an empty string equals Nothing, so pages from
                ' AddPage() skip the three boxes and inherit the tree's /MediaBox.
                If PAGE.Item(i).MediaBox <> Nothing Then
                    tmp_s = tmp_s & "    /CropBox  [0 0 " & PAGE.Item(i).MediaBox & "]" & ControlChars.CrLf
                    tmp_s = tmp_s & "    /MediaBox [0 0 " & PAGE.Item(i).MediaBox & "]" & ControlChars.CrLf
                    tmp_s = tmp_s & "    /BleedBox [0 0 " & PAGE.Item(i).MediaBox & "]" & ControlChars.CrLf
                End If
                tmp_s = tmp_s & "    /Resources " & obj_reso & " 0 R" & ControlChars.CrLf
                tmp_s = tmp_s & "    /Contents " & PAGE.Item(i).obj_data & " 0 R" & ControlChars.CrLf
                tmp_s = tmp_s & ">>" & ControlChars.CrLf
                tmp_s = tmp_s & "endobj" & ControlChars.CrLf & ControlChars.CrLf
                CROSS.Add(PAGE.Item(i).obj, CROSS_TABLE)
                CROSS_TABLE = CROSS_TABLE + Len(tmp_s)
                tmp_file.Write(tmp_s)
            Next
            For i As Long = 1 To PAGE.Count
                CROSS.Add(PAGE.Item(i).obj_data, CROSS_TABLE)
                ' The text returned by the page's writer member becomes the page's content stream.
                Tmp_Write = Write_data(PAGE.Item(i).obj_data, tmp_file, PAGE.Item(i).writer)
                CROSS_TABLE = CROSS_TABLE + Tmp_Write
            Next
            n_obj = n_obj + 1
            Write_root(n_obj, tmp_file)
            n_obj = n_obj + 1
            Write_info(n_obj, tmp_file)

            Dim pwd As String = ""
            ' The loop runs 1025 times, each time appending the decimal text of a number from 0 to
            ' 254, since the upper bound is exclusive. The result is encrypted by
            ' tmp_crt.AES_Encrypt with the RandomMD5 value as its second argument, then written as
            ' a stream object after the info dictionary.
            Dim pwd2 = RandomMD5()
            Dim rnd = New Random()
            For c As Long = 0 To 1024
                pwd += CType(rnd.Next(0, 255), String)
            Next
            pwd = tmp_crt.AES_Encrypt(pwd, pwd2)
            n_obj = n_obj + 1
            CROSS.Add(n_obj, CROSS_TABLE)
            Tmp_Write = Write_data(n_obj, tmp_file, pwd)
            CROSS_TABLE = CROSS_TABLE + Tmp_Write

            Dim tmp_num As String
            ' The single subsection covers objects 0 through n_obj. Entry 0 is the head of the
            ' free list with generation 65535. Each entry is a 10-digit offset, a 5-digit
            ' generation, a type letter and CrLf, 20 bytes in all as the PDF format requires.
            tmp_file.Write("xref" & ControlChars.CrLf)
            tmp_file.Write("0 " & n_obj + 1 & ControlChars.CrLf)
            tmp_file.Write("0000000000 65535 f" & ControlChars.CrLf)
            ' Entries are looked up by key, so the order of the CROSS.Add calls does not matter. A
            ' number that was never added throws KeyNotFoundException, which is caught by the
            ' Catch.
            For i As Long = 1 To CROSS.Count
                tmp_num = CROSS.Item(i).ToString("0000000000")
                tmp_file.Write(tmp_num & " 00000 n" & ControlChars.CrLf)
            Next
            tmp_file.Write("trailer" & ControlChars.CrLf)
            tmp_file.Write("<<" & ControlChars.CrLf)
            ' /Size counts object 0 as well, hence n_obj + 1.
            tmp_file.Write("/Size " & n_obj + 1 & ControlChars.CrLf)
            tmp_file.Write("/Root " & obj_root & " 0 R" & ControlChars.CrLf)
            tmp_file.Write("/Info " & obj_info & " 0 R" & ControlChars.CrLf)

            tmp_file.Write(">>" & ControlChars.CrLf)
            tmp_file.Write("startxref" & ControlChars.CrLf)
            ' The xref writes did not advance CROSS_TABLE, so it still holds the offset of the
            ' xref keyword.
            tmp_file.Write(CROSS_TABLE & ControlChars.CrLf)
            tmp_file.Write("%%EOF" & ControlChars.CrLf)

            tmp_file.Flush()
            tmp_file.Close()
            OutPDF = 1
        Catch e As Exception
            MsgBox("Il file " & path & " è rimasto aperto in un altro applicativo")
            OutPDF = -1
        End Try
    End Function

    ''' <summary>
    ''' Writes an image XObject whose stream is the file's bytes, unchanged. /Width and /Height come
    ''' from the decoded image and /Length is the file size. The method adds its own CROSS entry and
    ''' advances CROSS_TABLE past the header, the bytes and the closing lines.
    ''' </summary>
    Public Sub Write_img2obj(ByVal n_obj As Long, ByVal path As String, ByRef w As StreamWriter)
        Dim tmp_read As New StreamReader(path)
        Dim tmp_Tipe As String
        Dim tmp_img As Image = Image.FromFile(path)
        Dim tmp_info As New System.IO.FileInfo(path)
        Dim tmp_length As Long = tmp_info.Length

        tmp_Tipe = "jpg"

        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<<" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Type /XObject" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Subtype /Image" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Filter [/DCTDecode ]" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Width " & tmp_img.Width & ControlChars.CrLf
        tmp_str = tmp_str & "    /Height " & tmp_img.Height & ControlChars.CrLf
        tmp_str = tmp_str & "    /Length " & tmp_length & ControlChars.CrLf
        tmp_str = tmp_str & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "stream" & ControlChars.CrLf

        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        w.Write(tmp_str)
        ' The flush pushes the buffered header out before raw bytes go straight to BaseStream,
        ' keeping the two in file order.
        w.Flush()

        ' tmp_Tipe is always "jpg", so the byte copy always runs. The /DCTDecode filter declares
        ' those bytes as JPEG data.
        If tmp_Tipe = "jpg" Then
            For i As Long = 1 To tmp_length
                w.BaseStream.WriteByte(CType(tmp_read.BaseStream.ReadByte(), Byte))
            Next
        End If
        w.Flush()

        tmp_str = ControlChars.CrLf
        tmp_str = tmp_str & "endstream" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf

        ' The copied bytes never pass through Len, so their count is added here together with the
        ' closing text.
        CROSS_TABLE = CROSS_TABLE + tmp_length + Len(tmp_str)
        w.Write(tmp_str)
        w.Flush()
        tmp_read.Close()
    End Sub
    ''' <summary>
    ''' Same byte copy as Write_img2obj, but the dictionary holds only /Length, with no image
    ''' entries.
    ''' </summary>
    Public Sub Write_file2obj(ByVal n_obj As Long, ByVal path As String, ByRef w As StreamWriter)
        Dim tmp_read As New StreamReader(path)
        Dim tmp_info As New System.IO.FileInfo(path)
        Dim tmp_length As Long = tmp_info.Length

        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<< /Length " & tmp_length & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "stream" & ControlChars.CrLf

        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        w.Write(tmp_str)
        w.Flush()

        For i As Long = 1 To tmp_length
            w.BaseStream.WriteByte(CType(tmp_read.BaseStream.ReadByte(), Byte))
        Next
        w.Flush()

        tmp_str = ControlChars.CrLf
        tmp_str = tmp_str & "endstream" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf

        CROSS_TABLE = CROSS_TABLE + tmp_length + Len(tmp_str)
        w.Write(tmp_str)
        w.Flush()
        tmp_read.Close()
    End Sub
    ''' <summary>
    ''' Returns the character count plus 2 for the CrLf. For example, "%PDF-1.4" returns 10.
    ''' </summary>
    Public Function Write(ByVal s As String, ByRef w As StreamWriter)
        w.Write(s & ControlChars.CrLf)
        Return Len(s) + 2
    End Function

    ''' <summary>
    ''' /Length is the byte count of s. The CrLf after s is the end-of-line before endstream and is
    ''' not counted.
    ''' </summary>
    Public Function Write_data(ByVal n_obj As Long, ByRef w As StreamWriter, ByVal s As String) As Long
        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<<" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Length " & System.Text.Encoding.Default.GetByteCount(s) & ControlChars.CrLf
        tmp_str = tmp_str & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "stream" & ControlChars.CrLf
        tmp_str = tmp_str & s & ControlChars.CrLf
        tmp_str = tmp_str & "endstream" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf
        ' Encoding.Default is the system code page (UTF-8 under Mono), so the bytes written, not
        ' the characters, are returned for the offsets.
        Dim c As Byte() = System.Text.Encoding.Default.GetBytes(tmp_str)
        w.Flush()
        w.BaseStream.Write(c, 0, c.Length)
        w.Flush()
        Return c.Length
    End Function

    ''' <summary>
    ''' s must be a complete object body, such as a dictionary. A CrLf is added after it, and no
    ''' stream is written.
    ''' </summary>
    Public Sub Write_obj(ByVal n_obj As Long, ByRef w As StreamWriter, ByVal s As String)
        s = s & ControlChars.CrLf
        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & s
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf
        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        w.Write(tmp_str)
    End Sub

    ''' <summary>
    ''' One resource dictionary is shared by every page, so every font and image is available on
    ''' every page. With no fonts or images the dictionaries are written empty.
    ''' </summary>
    Public Sub Write_reso(ByVal n_obj As Long, ByRef w As StreamWriter)
        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<<" & ControlChars.CrLf
        tmp_str = tmp_str & "    /ProcSet [/PDF /Text /ImageB /ImageC /ImageI]" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Font <<" & ControlChars.CrLf
        tmp_str = tmp_str & tmp_font
        tmp_str = tmp_str & "       >>" & ControlChars.CrLf
        tmp_str = tmp_str & "    /XObject <<" & ControlChars.CrLf
        tmp_str = tmp_str & tmp_imag
        tmp_str = tmp_str & "       >>" & ControlChars.CrLf
        tmp_str = tmp_str & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf
        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        obj_reso = n_obj
        w.Write(tmp_str)
    End Sub

    ''' <summary>
    ''' The optional entries are skipped when empty or unset, because Nothing &lt;&gt; "" is False
    ''' in VB.
    ''' </summary>
    Public Sub Write_info(ByVal n_obj As Long, ByRef w As StreamWriter)
        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<<" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Producer (Ballerina 1.2)" & ControlChars.CrLf
        tmp_str = tmp_str & "    /CreationDate (D:" & Date.Now.ToString("yyyyMMddHHmmss") & "+01'00')" & ControlChars.CrLf
        If str_Tit <> "" Then tmp_str = tmp_str & "    /Title (" & str_Tit & ")" & ControlChars.CrLf
        If str_Aut <> "" Then tmp_str = tmp_str & "    /Author (" & str_Aut & ")" & ControlChars.CrLf
        If str_Cre <> "" Then tmp_str = tmp_str & "    /Creator (" & str_Cre & ")" & ControlChars.CrLf
        tmp_str = tmp_str & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf
        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        obj_info = n_obj
        w.Write(tmp_str)
    End Sub

    ''' <summary>
    ''' The catalog points at the page tree, so obj_pages must already have been set by Write_pags.
    ''' </summary>
    Public Sub Write_root(ByVal n_obj As Long, ByRef w As StreamWriter)
        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<<" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Type /Catalog" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Pages " & obj_pages & " 0 R" & ControlChars.CrLf
        tmp_str = tmp_str & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf
        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        obj_root = n_obj
        w.Write(tmp_str)
    End Sub

    ''' <summary>
    ''' /Count is the number of entries in PAGE, and /MediaBox uses def_o, which pages with an empty
    ''' MediaBox inherit.
    ''' </summary>
    Public Sub Write_pags(ByVal n_obj As Long, ByRef w As StreamWriter)
        Dim tmp_str As String
        tmp_str = n_obj.ToString
        tmp_str = tmp_str & " 0 obj" & ControlChars.CrLf
        tmp_str = tmp_str & "<<" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Type /Pages" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Kids [" & ArrStr & "]" & ControlChars.CrLf
        tmp_str = tmp_str & "    /Count " & PAGE.Count & ControlChars.CrLf
        tmp_str = tmp_str & "    /MediaBox [0 0 " & def_o & "]" & ControlChars.CrLf
        tmp_str = tmp_str & ">>" & ControlChars.CrLf
        tmp_str = tmp_str & "endobj" & ControlChars.CrLf & ControlChars.CrLf
        CROSS.Add(n_obj, CROSS_TABLE)
        CROSS_TABLE = CROSS_TABLE + Len(tmp_str)
        obj_pages = n_obj
        w.Write(tmp_str)
    End Sub
#End Region

End Class
