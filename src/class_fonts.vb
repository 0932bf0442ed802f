''' <summary>
''' Keeps a list of styled text entries (elementi), each holding a pixel-unit Font, an alignment
''' code and a colour under a five-character ID, and fills combo boxes with preset font names and
''' sizes. Callers create an entry with NewFont, or rebuild one from saved text with add, keep its
''' ID, and pass that ID to the set/get pairs, each of which scans Arr_fonts from the start for a
''' matching ID. Several getters fall back to fixed values (Arial, 12, Black, Near) when no entry
''' matches. elementi.salva writes the tagged string that elementi.apri later parses back.
''' </summary>
Public Class class_fonts
    ''' <summary>
    ''' Lookups differ on repeated IDs: most setters stop at the first match, getters return the
    ''' first match, getFont returns the last match, and setAllineamento and setColor update every
    ''' match.
    ''' </summary>
    Public Arr_fonts As New ArrayList
    ''' <summary>
    ''' Scratch reference to the entry most recently built by add or NewFont.
    ''' </summary>
    Private tmp As elementi
    Private font_default As Font
    Private ArrEle As New ArrayList
    Private ArrFonts As New ArrayList
    ''' <summary>
    ''' Sizes are in the order shown, so index 3 holds 12, the fallback selection used by
    ''' get_SizeComboBox.
    ''' </summary>
    Private ArrSize As New ArrayList
    Sub New()

        ArrFonts.Add("Arial")
        ArrFonts.Add("Courier New")
        ArrFonts.Add("Times New Roman")

        ArrSize.Add(8)
        ArrSize.Add(9)
        ArrSize.Add(10)
        ArrSize.Add(12)
        ArrSize.Add(15)
        ArrSize.Add(18)
        ArrSize.Add(20)
        ArrSize.Add(22)
        ArrSize.Add(24)
        ArrSize.Add(28)
        ArrSize.Add(32)
        ArrSize.Add(36)
        ArrSize.Add(40)

        font_default = New Font("Arial", 12, FontStyle.Strikeout, GraphicsUnit.Pixel)
    End Sub

    Sub get_SizeComboBox(ByRef CB As Object)
        ' Passing 12 preselects index 3.
        get_SizeComboBox(CB, 12)
    End Sub

    ''' <summary>
    ''' Items are appended and SelectedIndex is set to the ArrSize index, so CB should start empty.
    ''' For example, Size 15 selects index 4, while Size 11 is not listed and falls back to index 3
    ''' (12).
    ''' </summary>
    Sub get_SizeComboBox(ByRef CB As Object, ByVal Size As Long)
        Dim n, i As Long
        Dim essere As Boolean = False
        For i = 0 To ArrSize.Count - 1
            n = ArrSize.Item(i)
            ' CB is typed Object, so Items, SelectedIndex and DropDownStyle are resolved at run
            ' time and fail there if CB lacks them.
            CB.Items.Add(n)
            If n = Size Then
                CB.SelectedIndex = i
                essere = True
            End If
        Next
        If Not essere Then
            CB.SelectedIndex = 3
        End If
        CB.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Sub get_FontComboBox(ByRef CB As Object)
        ' With an empty name nothing matches and nothing is appended, so index 0 (Arial) is
        ' selected.
        get_FontComboBox(CB, "")
    End Sub

    ''' <summary>
    ''' A name not in the preset list is appended after the presets and selected. For example,
    ''' "Verdana" goes in at index 3 (ArrFonts.Count), while "Courier New" just selects index 1.
    ''' </summary>
    Sub get_FontComboBox(ByRef CB As Object, ByVal font As String)
        Dim str As String
        Dim essere As Boolean = False
        Dim i As Long
        For i = 0 To ArrFonts.Count - 1
            str = ArrFonts.Item(i)
            CB.Items.Add(str)
            If str = font Then
                CB.SelectedIndex = i
                essere = True
            End If
        Next
        If font <> "" And essere = False Then
            CB.Items.Add(font)
            CB.SelectedIndex = ArrFonts.Count
            essere = True
        End If
        If Not essere Then
            CB.SelectedIndex = 0
        End If
        CB.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>
    ''' The entry takes its fields, including its ID when present, from the saved string d through
    ''' apri. The result is always 1.
    ''' </summary>
    Function add(ByVal d As String, ByVal l As Long) As Short
        tmp = New elementi
        tmp.apri(d, l)
        Arr_fonts.Add(tmp)
        add = 1
    End Function

    ''' <summary>
    ''' The returned ID is the handle that every other method here expects.
    ''' </summary>
    Function NewFont(ByVal font As String, ByVal size As Long) As String
        tmp = New elementi(font, size)
        Arr_fonts.Add(tmp)
        NewFont = tmp.ID
    End Function

    ''' <summary>
    ''' The loop does not exit early, so the last matching entry wins. Its own Font object is
    ''' returned, not a copy. With no match, the result is a Regular Arial of 12 pixels.
    ''' </summary>
    Function getFont(ByVal ID As String) As Font
        getFont = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If ID = Arr_fonts(i).ID Then
                getFont = Arr_fonts(i).in_font()
            End If
        Next
    End Function

    ''' <summary>
    ''' Unlike the Function overload, the fallback here is Strikeout and gives no unit, so its 12 is
    ''' in the Font constructor's default unit (points), not pixels.
    ''' </summary>
    Sub getFont(ByVal ID As String, ByRef p_font As Font)
        p_font = New Font("Arial", 12, FontStyle.Strikeout)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If ID = Arr_fonts(i).ID Then
                p_font = Arr_fonts(i).in_font()
            End If
        Next
    End Sub

    'set font size
    Sub setSize(ByVal ID As String, ByVal size As Long)
        ' Only the first entry with this ID is resized.
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Arr_fonts(i).setSize(size)
                Exit Sub
            End If
        Next
    End Sub

    Function getSize(ByVal ID As String) As Long
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Return Arr_fonts.Item(i).getSize()
            End If
        Next
        ' An unknown ID reads as size 12.
        Return 12
    End Function

    'set font name
    Sub setPolice(ByVal ID As String, ByVal Nome As String)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Arr_fonts(i).setPolice(Nome)
                Exit Sub
            End If
        Next
    End Sub
    Function getPolice(ByVal ID As String) As String
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Return Arr_fonts.Item(i).getPolice
            End If
        Next
        ' An unknown ID reads as Arial.
        Return "Arial"
    End Function

    'set Grasseto font
    Sub setGrasseto(ByVal ID As String)
        ' This toggles bold rather than setting it, so two calls restore the original style.
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Arr_fonts(i).setGrasseto()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' An unknown ID gives False, the default of a Boolean function with no Return.
    ''' </summary>
    Function getGrasseto(ByVal ID As String) As Boolean
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Return Arr_fonts.Item(i).getGrasseto
            End If
        Next
    End Function
    'set Corsivo font
    Sub setCorsivo(ByVal ID As String)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                ' This toggles italic on the first match only.
                Arr_fonts(i).setItalique()
                Exit Sub
            End If
        Next
    End Sub

    Function getCorsivo(ByVal ID As String) As Boolean
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Return Arr_fonts.Item(i).getItalique
            End If
        Next
    End Function

    'set Underline font
    Sub setSoulignage(ByVal ID As String)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                ' This toggles underline on the first match only.
                Arr_fonts(i).setSoulignage()
                Exit Sub
            End If
        Next
    End Sub

    Function getSoulignage(ByVal ID As String) As Boolean
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Return Arr_fonts.Item(i).getSoulignage
            End If
        Next
    End Function

    'set Allineamento font
    Sub setAllineamento(ByVal ID As String, ByVal x As Char)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                ' Only "C" and "R" are read specially later; any other character, including
                ' lowercase, behaves as Left.
                Arr_fonts(i).setAllineamento(x)
            End If
        Next
    End Sub

    ''' <summary>
    ''' An unknown ID gives HorizontalAlignment.Left, since that member has value 0.
    ''' </summary>
    Function getAllineamento(ByVal ID As String) As HorizontalAlignment
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Return Arr_fonts.Item(i).getAllineamento
            End If
        Next
    End Function

    ''' <summary>
    ''' StringFormat is a reference type, so elementi changes p in place even though it is passed
    ''' ByVal. With no match, p is left untouched.
    ''' </summary>
    Sub getAllineamento(ByVal ID As String, ByVal p As StringFormat)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                Arr_fonts.Item(i).getAllineamento(p)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only horizontal alignment is set here, while elementi.getAllineamento(p) also centres
    ''' vertically. Any code other than "C" or "R", including "L", gives Near.
    ''' </summary>
    Function getAllineamentoD(ByVal ID As String) As StringFormat
        Dim p As New StringFormat
        Dim i As Long
        Dim c As Char
        For i = 0 To Arr_fonts.Count - 1
            ' A matching entry with any code other than "C" or "R" does not return, so later
            ' entries with the same ID are still checked.
            If Arr_fonts(i).ID = ID Then
                c = Arr_fonts(i).getAllineamento_char
                If CStr(c) = "C" Then
                    p.Alignment = StringAlignment.Center
                    Return p
                ElseIf CStr(c) = "R" Then
                    p.Alignment = StringAlignment.Far
                    Return p
                End If
            End If
        Next
        p.Alignment = StringAlignment.Near
        Return p
    End Function

    'Set font color
    Sub setColor(ByVal ID As String, ByVal Color_val As Color)
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            ' Like setAllineamento, this updates every style with this ID.
            If Arr_fonts(i).ID = ID Then
                Arr_fonts(i).setColor(Color_val)
            End If
        Next
    End Sub

    Function getColor(ByVal ID As String) As Color
        Dim i As Long
        For i = 0 To Arr_fonts.Count - 1
            If Arr_fonts(i).ID = ID Then
                ' This local tmp hides the class field tmp inside this block.
                Dim tmp As Object = Arr_fonts(i).getColor
                If tmp Is Nothing Then
                    Return getColor
                Else
                    Return tmp
                End If
            End If
        Next
        ' An unknown ID reads as black.
        Return Color.Black
    End Function

    Sub Clear()
        ' Once the list is cleared, earlier IDs no longer resolve, and the getters return their
        ' fallbacks.
        Arr_fonts.Clear()
    End Sub

    'classe per singolo font contenuto nel array
    Public Class elementi
        'font Id
        Public ID As String
        'font def.
        Public in_font As Font
        ''' <summary>
        ''' Scratch style rebuilt from gra, ita and str whenever one of them changes.
        ''' </summary>
        Private tmp_sty As FontStyle
        'stile def.
        Private gra As Boolean = False
        'Grasseto
        Private ita As Boolean
        'Italico
        Private str As Boolean
        'Sottolineato
        Private bar As Boolean
        'barra Verticale
        Private Allineamento As Char
        'Allineamento =  'L' = Left,  'C' = Center,  R = Rigth,
        Private Color_m As Color
        'colore Default e Nero
        Private tmp_a As HorizontalAlignment

        'set Allineamento font
        Sub setAllineamento(ByVal x As Char)
            Allineamento = x
        End Sub
        'set Allineamento font
        Function getAllineamento_char() As Char
            Return Allineamento
        End Function
        'get Allineamento
        Function getAllineamento() As HorizontalAlignment
            ' The comparison is case-sensitive, so "c" gives Left.
            If CStr(Allineamento) = "C" Then
                Return HorizontalAlignment.Center
            ElseIf CStr(Allineamento) = "R" Then
                Return HorizontalAlignment.Right
            Else
                Return HorizontalAlignment.Left
            End If
        End Function

        Sub getAllineamento(ByRef p As StringFormat)
            ' The vertical centring is set before the horizontal choice and applies for every
            ' code.
            p.LineAlignment = StringAlignment.Center
            If CStr(Allineamento) = "C" Then
                p.Alignment = StringAlignment.Center
            ElseIf CStr(Allineamento) = "R" Then
                p.Alignment = StringAlignment.Far
            Else
                p.Alignment = StringAlignment.Near
            End If
        End Sub

        'set grasseto font
        Sub setGrasseto()
            tmp_sty = FontStyle.Regular
            If gra Then
                gra = False
            Else
                gra = True
            End If
            ' CInt(True) is -1, with all bits set, so And keeps the style bit, while False (0)
            ' clears it. For example, gra and str True with ita False gives Bold(1) Or
            ' Underline(4) = 5.
            tmp_sty = (CInt(gra) And FontStyle.Bold) Or (CInt(ita) And FontStyle.Italic) Or (CInt(str) And FontStyle.Underline)
            ' The name and size are kept. The Font is always rebuilt in pixels.
            in_font = New Font(in_font.Name, in_font.Size, tmp_sty, GraphicsUnit.Pixel)
            Exit Sub
        End Sub
        'get font grasseto
        Function getGrasseto() As Boolean
            ' This reads the style of the current Font, not the gra flag.
            Return in_font.Bold()
        End Function
        'set italico font
        Sub setItalique()
            tmp_sty = FontStyle.Regular
            If ita Then
                ita = False
            Else
                ita = True
            End If
            tmp_sty = (CInt(gra) And FontStyle.Bold) Or (CInt(ita) And FontStyle.Italic) Or (CInt(str) And FontStyle.Underline)
            in_font = New Font(in_font.Name, in_font.Size, tmp_sty, GraphicsUnit.Pixel)
            Exit Sub
        End Sub
        'get italico
        Function getItalique() As Boolean
            Return in_font.Italic()
        End Function
        'set Sottolineato font
        Sub setSoulignage()
            tmp_sty = FontStyle.Regular
            If str Then
                str = False
            Else
                str = True
            End If
            tmp_sty = (CInt(gra) And FontStyle.Bold) Or (CInt(ita) And FontStyle.Italic) Or (CInt(str) And FontStyle.Underline)
            in_font = New Font(in_font.Name, in_font.Size, tmp_sty, GraphicsUnit.Pixel)
            Exit Sub
        End Sub
        'get font Sottolienato
        Function getSoulignage() As Boolean
            Return in_font.Underline()
        End Function
        'set name in font
        Sub setPolice(ByVal Nome As String)
            ' The style and size carry over to the new face.
            in_font = New Font(Nome, in_font.Size, in_font.Style, GraphicsUnit.Pixel)
            Exit Sub
        End Sub
        'get Name
        Function getPolice() As String
            Return in_font.Name()
        End Function
        'set font Color
        Sub setColor(ByVal Color_val As Color)
            Color_m = Color_val
            Exit Sub
        End Sub
        'get font Color
        Function getColor() As Color
            Return Color_m
        End Function

        Sub setSize(ByVal size As Long)
            ' The Long size becomes the em size in pixels, and the family and style are kept.
            in_font = New Font(in_font.FontFamily, size, in_font.Style, GraphicsUnit.Pixel)
        End Sub
        Function getSize() As Long
            ' Font.Size is a Single, so a fractional size is rounded to a whole number here.
            Return in_font.Size
        End Function

        Sub New()
            in_font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            ' The five-character length matches the fixed-width ID field that apri reads.
            ID = Mid(RandomMD5, 1, 5)
            Allineamento = "L"
            Color_m = Color.Black
        End Sub

        Sub New(ByVal font As String, ByVal size As Long)
            in_font = New Font(font, size, FontStyle.Regular, GraphicsUnit.Pixel)
            ID = Mid(RandomMD5, 1, 5)
            Allineamento = "L"
            tmp_sty = FontStyle.Regular
            Color_m = Color.Black
        End Sub

        ''' <summary>
        ''' Reads fields of the form Chr(22) plus a two-letter tag, in any order, calling Ri with
        ''' each field's full length including the trailing Chr(20) that salva writes. The loop ends
        ''' only when d is empty.
        ''' </summary>
        Function apri(ByRef d As String, ByRef l As Long) As Short
            Dim nomeF As String = "Arial"
            Dim dimF As Short = 12
            Dim te As Boolean
            Do
                te = False
                ' ID field: 3 tag characters, 5 ID characters and a separator make 9. For example,
                ' Chr(22) "ID" "ab12c" Chr(20).
                If Left(d, 3) = Chr(22) + "ID" Then
                    ID = Mid(d, 4, 5)
                    Ri(d, 9)
                    te = True
                End If
                If Left(d, 3) = Chr(22) + "sf" Then
                    ' The name follows a three-digit length. For "Arial", the field is Chr(22)
                    ' "sf" "005" "Arial" Chr(20), which is 12 characters, or 7 + 5.
                    Dim l_sf As Long = CLng(Mid(d, 4, 3))
                    nomeF = Mid(d, 7, l_sf)
                    Ri(d, 7 + l_sf)
                End If
                If Left(d, 3) = Chr(22) + "sn" Then
                    ' A three-digit size, as in "012", makes a 7-character field. The text is
                    ' converted implicitly to Short.
                    dimF = Mid(d, 4, 3)
                    Ri(d, 7)
                    te = True
                End If
                If Left(d, 3) = Chr(22) + "sy" Then
                    ' syf also sets gra, ita and str, so later toggles start from the loaded
                    ' style.
                    tmp_sty = syf(Mid(d, 4, 8))
                    Ri(d, 12)
                    te = True
                End If
                If Left(d, 3) = Chr(22) + "sa" Then
                    ' The alignment is a single character, making a 5-character field.
                    Allineamento = CChar(Mid(d, 4, 1))
                    Ri(d, 5)
                    te = True
                End If
            Loop Until Len(d) = 0
            ' The Font is built only after every field is read. Missing fields leave Arial, 12 and
            ' the current tmp_sty.
            in_font = New Font(nomeF, dimF, tmp_sty, GraphicsUnit.Pixel)
        End Function

        ''' <summary>
        ''' The style bits are written as an eight-digit decimal number. For example, bold plus
        ''' underline is 1 Or 4 = 5, written as "00000005".
        ''' </summary>
        Function sy() As String
            Dim x As Short = 0
            x = x Or (CInt(gra) And &H1)
            x = x Or (CInt(ita) And &H2)
            x = x Or (CInt(str) And &H4)
            Return Format(x, "00000000")
        End Function

        ''' <summary>
        ''' The eight-digit text from apri arrives converted to Short. For example, 5 sets gra and
        ''' str True and ita False (5 And 2 = 0).
        ''' </summary>
        Function syf(ByVal y As Short) As FontStyle
            gra = y And 1
            ita = y And 2
            str = y And 4
            Return (CInt(gra) And FontStyle.Bold) Or (CInt(ita) And FontStyle.Italic) Or (CInt(str) And FontStyle.Underline)
        End Function

        ''' <summary>
        ''' Builds the tagged string that apri parses: ID, face, size, style and alignment. l
        ''' receives its length, and the result is always 1.
        ''' </summary>
        Function salva(ByRef d As String, ByRef l As Long) As Short
            d = ""
            d += Chr(22) & "ID" & ID & Chr(20)
            d += Chr(22) & "sf" & Format(Len(in_font.Name), "000") & in_font.Name & Chr(20)
            ' The size is written with at least three digits, so 12 becomes "012", matching the
            ' 3-character read in apri.
            d += Chr(22) & "sn" & Format(in_font.Size, "000") & Chr(20)
            d += Chr(22) & "sy" & sy() & Chr(20)
            d += Chr(22) & "sa" & Allineamento & Chr(20)
            l = Len(d)
            Return 1
        End Function


    End Class


End Class
