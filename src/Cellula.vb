''' <summary>
''' Models one table cell at column ac and row ar, holding text, colors, font settings and an
''' optional image referenced by the handle img_h. Nuovo and modific pass the cell to a modal
''' Form_Tabella_obj for editing, then reload the image and its height-to-width ratio rxy. apri does
''' the same reload when it rebuilds the cell from a record written by salva. The routines g, g_wort
''' and PDFout use that cached image and ratio, so one of those three methods must run before an
''' image can be drawn, and all three reuse the tmp_* fields as scratch.
''' </summary>
Public Class Cellula
	Public ac As Long
	Public ar As Long
	Public text As String
	Public BackColor As Color = Color.White
	Public TextColor As Color = Color.Black
	''' <summary>
	''' This object is shared by drawing, measuring and saving. salva writes its Alignment into the
	''' "s" field, and g_wort leaves its measurable character ranges set.
	''' </summary>
	Public string_format As New StringFormat
	Public file_Images As Class_Images
	Public img_h As String
  Public TextSize As Long = 12
  Public TextFont As String = "Arial"
  Public TextStyle As FontStyle
  Dim immagine As Image
	''' <summary>
	''' Height divided by width, so an image 200 wide and 100 high gives 0.5.
	''' </summary>
	Dim rxy As Decimal
	Dim tmp_xoff As Long
	Dim tmp_yoff As Long
	Dim tmp_x As Long
	Dim tmp_y As Long
	Dim tmp_x2 As Long
	Dim tmp_y2 As Long
  Dim post As Long
  Dim tsl As Long
  Dim tmp_file As String
  Public tts As SintesiVocale
  Public wtab As widget_tabella
  Public Sub New()
    string_format.LineAlignment = StringAlignment.Center
  End Sub
	''' <summary>
	''' Returns True only when both the column and the row match.
	''' </summary>
	Function pos(ByVal c As Long, ByVal r As Long) As Boolean
		Return ac = c And ar = r
  End Function
	''' <summary>
	''' The dialog edits this cell through tmp_Cellula. The position is assigned after the dialog
	''' closes whatever flag_ok returns, and the caller receives flag_ok.
	''' </summary>
	Function Nuovo(ByVal c As Long, ByVal r As Long) As Long
		Dim f As New Form_Tabella_obj
    f.tts = tts
		f.file_Images = file_Images
		f.tmp_Cellula = Me
    f.Tabella_s = wtab
    f.ShowDialog()
    If img_h <> "" Then
      immagine = file_Images.get_img(img_h)
      rxy = immagine.Height / immagine.Width
    End If
		ac = c
		ar = r
		Nuovo = f.flag_ok
		f.Dispose()
  End Function
  ''' <summary>
  ''' Works like Nuovo with flag_open set, and it leaves the position unchanged.
  ''' </summary>
  Function modific() As Long
    Dim f As New Form_Tabella_obj
    f.file_Images = file_Images
    f.tts = tts
    f.Tabella_s = wtab
    f.flag_open = True
    f.tmp_Cellula = Me
    f.ShowDialog()
      If img_h <> "" Then
      immagine = file_Images.get_img(img_h)
      rxy = immagine.Height / immagine.Width
    End If
    modific = f.flag_ok
    f.Dispose()
  End Function

  Sub g_preview(ByRef g As Graphics, ByVal off_x As Long, ByVal off_y As Long, ByVal zoom As Decimal)

  End Sub

  ''' <summary>
  ''' Draws in this order: background, image, then text, so the text lies over the image. A white
  ''' BackColor means no fill.
  ''' </summary>
  Sub g(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal zoom As Decimal)
    If BackColor <> Color.White Then
      g.FillRectangle(New SolidBrush(BackColor), cartRec(x1, y1, x2, y2))
    End If
    If img_h <> "" Then

      Dim r As Rectangle = cartRec(x1, y1, x2, y2)


      tmp_xoff = r.X + 2
      tmp_yoff = r.Y + 2
      tmp_y = r.Height - 4
      tmp_x = r.Width - 4
      tmp_x2 = tmp_x
      tmp_y2 = tmp_y
      ' Fits the image inside the cell minus a 2-pixel margin and centres it. For a 104x64 cell
      ' the box is 100x60. With rxy 0.5, 60/0.5=120 exceeds 100, so the height becomes 50 and the
      ' image moves down 5. With rxy 2, the width becomes 30 and the image moves right 35.
      If tmp_y / rxy > tmp_x Then
        tmp_y = tmp_x * rxy
        tmp_yoff += (tmp_y2 - tmp_y) / 2

      End If

      If tmp_x * rxy > tmp_y Then
        tmp_x = tmp_y / rxy
        tmp_xoff += (tmp_x2 - tmp_x) / 2

      End If
      g.DrawImage(immagine, tmp_xoff, tmp_yoff, tmp_x, tmp_y)
    End If
    If text <> "" Then
      ' The size is in pixels and is scaled by zoom, so TextSize 12 at zoom 1.5 gives 18 px.
      Dim f As New Font(TextFont, TextSize * zoom, TextStyle, GraphicsUnit.Pixel)

      Dim r As Rectangle = cartRec(x1, y1, x2, y2)
      g.DrawString(text, f, New SolidBrush(TextColor), r, string_format)
		End If

	End Sub
  ''' <summary>
  ''' Vertical positions are converted as p.pag_y minus y. The image offsets start at 2 relative to
  ''' the cell and are then added to bx1 and to the flipped bottom edge.
  ''' </summary>
  Sub PDFout(ByVal bx1 As Long, ByVal by1 As Long, ByVal bx2 As Long,
  ByVal by2 As Long, ByRef pdf As ClassPDF, ByVal p As foglio)
    If BackColor <> Color.White Then
      pdf.AddRettangolo(bx1, p.pag_y - by1, bx2, p.pag_y - by2, BackColor)
    End If
    Dim r As Rectangle
    If img_h <> "" Then
      r = cartRec(bx1, by1, bx2, by2)
      tmp_xoff = 2
      tmp_yoff = 2
      tmp_y = r.Height - 4
      tmp_x = r.Width - 4
      tmp_x2 = tmp_x
      tmp_y2 = tmp_y
      If tmp_y / rxy > tmp_x Then
        tmp_y = tmp_x * rxy
        tmp_yoff += (tmp_y2 - tmp_y) / 2

      End If

      If tmp_x * rxy > tmp_y Then
        tmp_x = tmp_y / rxy
        tmp_xoff += (tmp_x2 - tmp_x) / 2

      End If
      pdf.AddImag(file_Images.get_path(img_h), p.pag_y - by2 + tmp_yoff, bx1 + tmp_xoff, tmp_x, tmp_y)

    End If
    Dim pdf_font As TYPE1
    If text <> "" Then
      r = cartRec(bx1, by1, bx2, by2)
      r.Y = p.pag_y - r.Y

      ' Only these three names map to a TYPE1 font. Any other name leaves pdf_font at the enum's
      ' default value.
      If TextFont = "Arial" Then
        pdf_font = TYPE1.Arial
      ElseIf TextFont = "Courier New" Then
        pdf_font = TYPE1.CourierNew
      ElseIf TextFont = "Times New Roman" Then
        pdf_font = TYPE1.TimesNewRoman
      End If
      pdf.AddTextBox(r, text, pdf_font, TextSize, TextColor, TextStyle, string_format)
    End If
  End Sub

  ''' <summary>
  ''' Does the same as g, but first fills l characters starting at zero-based index o with
  ''' Color_Select, so the text is drawn on top of the highlight.
  ''' </summary>
  Sub g_wort(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long,
  ByVal zoom As Decimal, ByVal o As Long, ByVal l As Long)
    If BackColor <> Color.White Then
      g.FillRectangle(New SolidBrush(BackColor), cartRec(x1, y1, x2, y2))
    End If
    If img_h <> "" Then

      Dim r As Rectangle = cartRec(x1, y1, x2, y2)


      tmp_xoff = r.X + 2
      tmp_yoff = r.Y + 2
      tmp_y = r.Height - 4
      tmp_x = r.Width - 4
      tmp_x2 = tmp_x
      tmp_y2 = tmp_y
      If tmp_y / rxy > tmp_x Then
        tmp_y = tmp_x * rxy
        tmp_yoff += (tmp_y2 - tmp_y) / 2

      End If

      If tmp_x * rxy > tmp_y Then
        tmp_x = tmp_y / rxy
        tmp_xoff += (tmp_x2 - tmp_x) / 2

      End If
      g.DrawImage(immagine, tmp_xoff, tmp_yoff, tmp_x, tmp_y)
    End If
    If text <> "" Then
      Dim f As New Font(TextFont, TextSize * zoom, TextStyle, GraphicsUnit.Pixel)

      Dim r As Rectangle = cartRec(x1, y1, x2, y2)
      '------Test Bounds Characters------
      Dim rr As Rectangle
      Dim iter As Long

      Dim ranges As Long = l
      Dim data As New List(Of CharacterRange)
      Dim regions() As Region
      ' Above 30 characters, each one is measured in its own call, which stays under the GDI+
      ' limit on measurable ranges per StringFormat.
      If ranges > 30 Then

        For iter = 0 To ranges - 1
          data.Clear()
          data.Add(New CharacterRange(iter + o, 1))
          string_format.SetMeasurableCharacterRanges(data.ToArray)
          regions = g.MeasureCharacterRanges(text, f, r, string_format)

          rr = Rectangle.Round(regions(0).GetBounds(g))
          g.FillRectangle(New SolidBrush(Color_Select), rr)
        Next
      Else
        For iter = 0 To ranges - 1
          data.Add(New CharacterRange(iter + o, 1))
        Next
        string_format.SetMeasurableCharacterRanges(data.ToArray)
        regions = g.MeasureCharacterRanges(text, f, r, string_format)

        For iter = 0 To data.Count - 1
          rr = Rectangle.Round(regions(iter).GetBounds(g))
          g.FillRectangle(New SolidBrush(Color_Select), rr)

        Next

      End If

      g.DrawString(text, f, New SolidBrush(TextColor), r, string_format)
    End If

  End Sub

  ''' <summary>
  ''' Builds one record. Each field is ChrW(5) plus a tag letter followed by fixed-width digits, so
  ''' ac=3 and ar=12 give "p00030012". d receives the record and l its length.
  ''' </summary>
  Sub salva(ByRef d As String, ByRef l As Long)
    post = string_format.Alignment
    tmp_file = ""
    tmp_file += ChrW(5) & "p" & Format(ac, "0000") & Format(ar, "0000")
    Dim tmp_newln As String
    ' Newlines become ChrW(21), and the length written is that of the converted text.
    If os = "Unix" Then
      tmp_newln = Replace(text, vbLf, ChrW(21))
    Else
      tmp_newln = Replace(text, vbCrLf, ChrW(21))
    End If
    tmp_file += ChrW(5) & "t" & Format(Len(tmp_newln), "0000") & tmp_newln
    tmp_file += ChrW(5) & "f" & Color2str(TextColor)
    tmp_file += ChrW(5) & "c" & Color2str(BackColor)
    tsl = TextStyle
    tmp_file += ChrW(5) & "s" & Format(post, "00") & Format(tsl, "00") & Format(TextSize, "00")
    tmp_file += ChrW(5) & "F" & Format(Len(TextFont), "00") & TextFont
    If img_h <> "" Then tmp_file += ChrW(5) & "i" & img_h
    d = tmp_file
    l = Len(tmp_file)
  End Sub
  ''' <summary>
  ''' Each block reads the field at the front of apri and passes its full width to Ri. The blocks
  ''' follow salva's order, and the widths are tag 2 plus payload: p 10, colors 14, s 8, i 34.
  ''' </summary>
  Sub apri(ByVal apri As String)
    ' Restoring these defaults means a record without color fields does not keep earlier colors.
    BackColor = Color.White
    TextColor = Color.Black
    string_format.LineAlignment = StringAlignment.Center
    If Left(apri, 2) = ChrW(5) & "p" Then
      ac = Mid(apri, 3, 4)
      ar = Mid(apri, 7, 4)
      Ri(apri, 10)

    End If

    If Left(apri, 2) = ChrW(5) & "t" Then
      Dim l As Long = Mid(apri, 3, 4)
      text = Replace(Mid(apri, 7, l), ChrW(21), If(os = "Unix", vbLf, vbCrLf))
      Ri(apri, 6 + l)
    End If

    If Left(apri, 2) = ChrW(5) & "f" Then
      TextColor = str2Color(Mid(apri, 3, 12))
      Ri(apri, 14)
    End If

    If Left(apri, 2) = ChrW(5) & "c" Then
      BackColor = str2Color(Mid(apri, 3, 12))
      Ri(apri, 14)
    End If

    If Left(apri, 2) = ChrW(5) & "s" Then
      post = Mid(apri, 3, 2)

			string_format.Alignment = post
      TextStyle = Mid(apri, 5, 2)
      TextSize = Mid(apri, 7, 2)
      Ri(apri, 8)
    End If

    If Left(apri, 2) = ChrW(5) & "F" Then
      Dim l As Long = Mid(apri, 3, 2)
      TextFont = Mid(apri, 5, l)
      Ri(apri, 4 + l)
    End If

    If Left(apri, 2) = ChrW(5) & "i" Then
      img_h = Mid(apri, 3, 32)
      ' Loading the image here lets a restored cell draw without opening the dialog.
      immagine = file_Images.get_img(img_h)
      rxy = immagine.Height / immagine.Width

      Ri(apri, 34)
    End If

  End Sub
  ''' <summary>
  ''' Builds the font at TextSize without zoom and hands o and l ByRef to SelectTxt, returning its
  ''' result.
  ''' </summary>
  Function tts_select(ByRef g As Graphics, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long,
  ByVal bx As Rectangle, ByRef o As Long, ByRef l As Long) As Boolean
    Dim f As New Font(TextFont, TextSize,
                TextStyle, GraphicsUnit.Pixel)
    Return SelectTxt(x1, y1, x2, y2, o, l, text, f, string_format, bx, g)
  End Function

End Class
