' Holds a multi-page document as a list of pagina objects, tracks which page is current, and reads
' and writes the whole document as lines of records. Each record starts with ChrW(22), a type code
' and zero-padded lengths, and ends with ChrW(20). salva writes font records, then a header
' record, then one sheet record and its widget records per page, then an end marker. apri feeds
' the lines to lettura in that same order, and the header must come before the page records
' because it creates the pages they index into. For .pdf files the same record text is stored
' inside the PDF. Every method that changes the current page also refreshes obj_foglio and
' obj_widget.
Imports System.IO

Public Class file_pagina

    ''' <summary>
    ''' Page order is list order. The insert and delete methods renumber each pagina's pag so that
    ''' it equals its list position plus one, and salva and the record loader rely on this.
    ''' </summary>
    Public ArrPagina As New ArrayList
    Private tmpPagina As New pagina
    ''' <summary>
    ''' Both counters are 1-based: corrente_pagine - 1 is the list index of the current page.
    ''' totale_pagine is kept equal to ArrPagina.Count by the methods that add or remove pages.
    ''' </summary>
    Public totale_pagine As Long
    Public corrente_pagine As Long
    Public nome_file As String

    Public Titolo As String
    Public Autore As String
    Public Oggetto As String
    Public ParoleChiave As String


    ''' <summary>
    ''' Cached references to the current page's widget list and sheet. Each method that moves the
    ''' current page reassigns both, so callers editing them edit that page directly.
    ''' </summary>
    Public obj_widget As ArrayList
    Public obj_foglio As foglio
    Public file_Images As Class_Images
    Public file_font As class_fonts
    Public conf As class_conf
    Public tts As SintesiVocale
    Public path_file As class_path
    Private t As TimeSpan
    Private start As DateTime
    ''' <summary>
    ''' Creation time, set when the object is built. Loading a header replaces it with the stored
    ''' value, and salva writes it back unchanged.
    ''' </summary>
    Public data_c As String = TimeToUnix(Now.ToString)
    Public data_m As String
    Private tmp_cif As New Class_Cifrario

    ''' <summary>
    ''' Scratch values shared by lettura and salva, overwritten for every record.
    ''' </summary>
    Private tmp_d As String
    Private tmp_w As String
    Private tmp_l As Long
    Private tmp_p As Long
    Private tmp_Read As String
    Private tmp_obj_a As Object
    Private buff_widget As String
    Private widget As String


    Public Sub getConf(ByRef p As class_conf)
        ' Keeps the configuration for later loads and saves, which hand it on to widgets and the
        ' PDF writer. The author defaults to the configured PDF_Autore value or a fixed fallback.
        conf = p
        Me.Autore = conf.getConf_default("PDF_Autore", "John Doe")

    End Sub

    Public Sub ComboBoxPag(ByRef CB As Object)
        Dim i As Int16

        ' Late-bound combo box filled with 1 to totale_pagine, with the current page selected.
        ' With 3 pages and current page 2 the items are 1, 2, 3 and SelectedIndex is 1.
        CB.Items.Clear()

        For i = 1 To totale_pagine
            CB.Items.Add(i)
            If corrente_pagine = i Then
                CB.SelectedIndex = i - 1
            End If
        Next i
        CB.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Public Sub New()
        ' A new document starts with one page, pag 1, which is also current. tmpPagina already
        ' holds that page from its field initializer.
        corrente_pagine = 1
        totale_pagine = 1
        ArrPagina.Add(tmpPagina)
        tmpPagina.pag = 1

        obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
        obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
        nome_file = ""
    End Sub

    ' aggiunge una pagina e fa in modo che sia quella corrente

    Public Sub add_pag()

        totale_pagine += 1
        corrente_pagine = totale_pagine
        tmpPagina = New pagina
        tmpPagina.pag = totale_pagine
        ArrPagina.Add(tmpPagina)

        ' The new page is appended, so its pag already equals its position and no renumbering is
        ' needed.
        obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
        obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
    End Sub


    ''' <summary>
    ''' Inserts at list index numero, so the new page comes right after page numero and becomes
    ''' current. Example: with 3 pages, add_preview(1) puts it at position 2 and its pag is 2; every
    ''' pag is renumbered to its list position, as del_pag, salva and Form_Pagina expect.
    ''' </summary>
    Public Sub add_preview(ByVal numero As Long)

        totale_pagine += 1
        corrente_pagine = numero + 1
        tmpPagina = New pagina
        tmpPagina.pag = totale_pagine
        ArrPagina.Insert(numero, tmpPagina)
        For i As Long = 0 To ArrPagina.Count - 1 : ArrPagina.Item(i).pag = i + 1 : Next

        obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
        obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
    End Sub


    ''' <summary>
    ''' Inserts so that the new page itself becomes page numero and the old page numero moves after
    ''' it. Example: with 3 pages, add_pag(2) inserts at index 1, renumbers to 1..4 and makes 2
    ''' current. numero must lie between 1 and the old page count plus one.
    ''' </summary>
    Public Sub add_pag(ByVal numero As Long)

        totale_pagine += 1
        corrente_pagine = numero
        tmpPagina = New pagina
        ' Provisional only; the renumbering loop below overwrites it with the list position.
        tmpPagina.pag = totale_pagine
        ArrPagina.Insert(numero - 1, tmpPagina)
        For i As Long = 0 To ArrPagina.Count - 1 : ArrPagina.Item(i).pag = i + 1 : Next

        obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
        obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
    End Sub

    ''' <summary>
    ''' Appends like add_pag(), but the pagina is built from the given sheet string and character.
    ''' </summary>
    Public Sub add_pag(ByVal foglio As String, ByVal v As Char)
        totale_pagine += 1
        corrente_pagine = totale_pagine
        tmpPagina = New pagina(foglio, v)
        tmpPagina.pag = totale_pagine
        ArrPagina.Add(tmpPagina)

        obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
        obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
    End Sub

    Public Sub add_pag(ByVal foglio As Boolean)
        totale_pagine += 1
        corrente_pagine = totale_pagine
        tmpPagina = New pagina(foglio)
        tmpPagina.pag = totale_pagine
        ArrPagina.Add(tmpPagina)

        obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
        obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
    End Sub

    ''' <summary>
    ''' The add_asc overloads only build a pagina with the matching constructor. Nothing is added to
    ''' the document and the counters stay unchanged.
    ''' </summary>
    Public Function add_asc() As pagina
        Dim tmp As New pagina
        Return tmp
    End Function

    Public Function add_asc(ByVal foglio As Boolean) As pagina
        Dim tmp As New pagina(foglio)
        Return tmp
    End Function

    Public Function add_asc(ByVal foglio As String, ByVal v As Char) As pagina
        Dim tmp As New pagina(foglio, v)
        Return tmp
    End Function

    ''' <summary>
    ''' Removes the page whose pag equals numero and returns that page's salva_srt text, or an empty
    ''' string when only one page exists. Pages are found by pag value rather than by list index, so
    ''' the search stays correct after RemoveAt shifts the list. The remaining pages get pag 1, 2, 3
    ''' in order.
    ''' </summary>
    Public Function del_pag(ByVal numero As Long) As String
        Dim S As String
        Dim i, j, k, p As Long
        S = ""
        If totale_pagine = 1 Then
            MsgBox("Minimo una Pagina", MsgBoxStyle.Critical)
            Return S
        End If
        p = 1
        For i = 1 To totale_pagine
            For j = 0 To ArrPagina.Count - 1
                If ArrPagina.Item(j).pag = i Then
                    k = j
                    Exit For
                End If
            Next
            If numero = i Then
                S = ArrPagina.Item(k).salva_srt
                ArrPagina.RemoveAt(k)
            Else
                ArrPagina.Item(k).pag = p
                p = p + 1
            End If
        Next i
        ' The current page keeps the deleted number, or becomes the new last page when the last
        ' one was deleted. Example: with 3 pages, del_pag(3) leaves current 2, and del_pag(2)
        ' turns old page 3 into page 2 and makes it current.
        If numero = totale_pagine Then
            numero = numero - 1
        End If
        totale_pagine = totale_pagine - 1
        corrente_pagine = numero
        obj_foglio = ArrPagina.Item(numero - 1).obj_foglio
        obj_widget = ArrPagina.Item(numero - 1).obj
        Return S
    End Function

    Public Sub set_pag(ByVal numero As Long)
        ' An out-of-range number only shows a message and leaves the current page as it was.
        If 1 <= numero And numero <= totale_pagine Then
            corrente_pagine = numero
            obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
            obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
        Else
            MsgBox("Pagina Inesistente", MsgBoxStyle.Critical)
        End If
    End Sub

    Public Sub set_piu()
        ' Moving past the last page, or before the first in set_meno, does nothing and shows no
        ' message.
        If corrente_pagine + 1 <= totale_pagine Then
            corrente_pagine = corrente_pagine + 1
            obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
            obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
        End If
    End Sub

    Public Sub set_meno()
        If corrente_pagine > 1 Then
            corrente_pagine = corrente_pagine - 1
            obj_foglio = ArrPagina.Item(corrente_pagine - 1).obj_foglio
            obj_widget = ArrPagina.Item(corrente_pagine - 1).obj
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when ClassPDFextra does not recognise a .pdf as this program's file, and
    ''' False otherwise. An extension other than .pdf or .txt loads nothing.
    ''' </summary>
    Public Function apri(ByVal path As String) As Boolean

        start = Now
        Dim ext As String
        Dim Data As String
        Dim Riga() As String
        Dim i As Long
        Dim reader As StreamReader
        Dim PDFex As ClassPDFextra

        ext = GetExt(path)

        If ext = ".pdf" Then
            PDFex = New ClassPDFextra

            PDFex.set_path_img(conf.path_file.path_i)
            PDFex.set_path_tmp(conf.path_file.path_tmp)
            PDFex.file_Images = file_Images
            If PDFex.PDF(path) Then
                MsgBox("il file non è di " & SoftName)
                Return True
            End If
            ' The PDF's record text is split into lines, which are parsed until the end record.
            Data = PDFex.getData()

            Riga = Split(Data, vbNewLine)
            For i = 0 To UBound(Riga)
                If (lettura(Riga(i)) = -1) Then
                    Exit For
                End If
            Next
        ElseIf ext = ".txt" Then
            reader = New StreamReader(path)
            Do While reader.Peek() >= 0
                ' Each text line is passed through tmp_cif.Dec before it is parsed.
                tmp_Read = tmp_cif.Dec(reader.ReadLine())
                If (lettura(tmp_Read) = -1) Then
                    Exit Do
                End If
            Loop
            reader.Close()
        End If
        t = Now - start
        Logger.Log("File", "Apri : " & t.TotalMilliseconds & " ms", 64)
        Return False
    End Function

    ''' <summary>
    ''' Parses one record line and returns -1 for the end record and 1 for anything else, including
    ''' unrecognised lines. Lengths are zero-padded digits converted implicitly to Long, and Mid
    ''' with that length drops the trailing ChrW(20).
    ''' </summary>
    Public Function lettura(ByVal s As String) As Long

        If Microsoft.VisualBasic.Left(s, 2) = ChrW(22) + "P" Then
            ' Font record: five length digits at position 3 and the payload from 8. A line
            ' beginning ChrW(22)+"P00012" hands a 12-character payload to file_font.add.
            tmp_l = Mid(s, 3, 5)
            tmp_d = Mid(s, 8, tmp_l)
            Me.file_font.add(tmp_d, tmp_l)
        End If

        ' Header record, parsed by the apri overload below. It creates the extra pages, so it must
        ' be read before any F or W record for a page above 1.
        If Microsoft.VisualBasic.Left(s, 2) = ChrW(22) + "B" Then
            tmp_l = Mid(s, 3, 5)
            tmp_d = Mid(s, 8, tmp_l)
            apri(tmp_d, tmp_l)
        End If

        If Microsoft.VisualBasic.Left(s, 2) = ChrW(22) + "F" Then
            ' Sheet record: length at 3, a four-digit page number at 8, payload at 12. Example:
            ' page field 0002 loads the sheet at list index 1 and sets its pag to 2.
            tmp_l = Mid(s, 3, 5)
            tmp_p = Mid(s, 8, 4)
            tmp_d = Mid(s, 12, tmp_l)
            ArrPagina.Item(tmp_p - 1).obj_foglio.apri(tmp_d, tmp_l)
            ArrPagina.Item(tmp_p - 1).pag = tmp_p
        End If

        If Microsoft.VisualBasic.Left(s, 2) = ChrW(22) + "W" Then
            ' Widget record: the sheet layout plus a two-character type code at 12, so the payload
            ' starts at 14. The code picks the widget class and which shared objects (conf, tts,
            ' fonts, images) it receives before its own apri parses the payload.
            tmp_l = Mid(s, 3, 5)
            tmp_p = Mid(s, 8, 4)
            tmp_w = Mid(s, 12, 2)
            tmp_d = Mid(s, 14, tmp_l)
            If tmp_w = "t0" Then
                tmp_obj_a = New widget_text
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
                tmp_obj_a.font_c = file_font
            ElseIf tmp_w = "i0" Then
                tmp_obj_a = New widget_Images
                tmp_obj_a.file_Images = file_Images
            ElseIf tmp_w = "m0" Then
                tmp_obj_a = New widget_math
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
                tmp_obj_a.file_Images = file_Images
            ElseIf tmp_w = "ta" Then
                tmp_obj_a = New widget_tabella
                tmp_obj_a.tts = tts
                tmp_obj_a.file_Images = file_Images
            ElseIf tmp_w = "o0" Then
                tmp_obj_a = New widget_objet
                tmp_obj_a.file_Images = file_Images
            ElseIf tmp_w = "LK" Then
                tmp_obj_a = New widget_Link
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
                ' A link widget gets the widget list of its own page, which at this point holds
                ' only the widgets read before it.
                tmp_obj_a.obj_widget = ArrPagina.Item(tmp_p - 1).obj
            ElseIf tmp_w = "N1" Then
                tmp_obj_a = New widget_Nodo
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
                tmp_obj_a.tmp_Font = file_font
                tmp_obj_a.file_Images = file_Images
            ElseIf tmp_w = "e1" Then
                tmp_obj_a = New widget_sub_timeline
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
            ElseIf tmp_w = "o1" Then
                tmp_obj_a = New widget_sub_barcode
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
            ElseIf tmp_w = "k0" Then
                tmp_obj_a = New widget_sub_tabella
                tmp_obj_a.conf = conf
                tmp_obj_a.tts = tts
            End If
            tmp_obj_a.apri(tmp_d, tmp_l)
            ArrPagina.Item(tmp_p - 1).obj.Add(tmp_obj_a)
        End If

        If Microsoft.VisualBasic.Left(s, 5) = ChrW(22) + "end" + ChrW(20) Then
            Return -1
        End If
        Return 1
    End Function

    Private Dim tmp_str As String
    Private Dim buff As String
    Private Dim tmp_file As String
    Private Dim tmp_pag As Long
    Private Dim tmp_a As New ArrayList
    Private Dim info_m As String
    Private Dim tmpfile As String

    ''' <summary>
    ''' Builds the whole record text in tmp_str and writes it unchanged for .txt. For .pdf it
    ''' renders every page and stores the same text in the PDF.
    ''' </summary>
    Public Sub salva(ByVal path As String)

        start = Now
        tmpfile = ""
        Dim ext As String
        Dim Data As String
        Dim i, j, p, x As Long
        Dim tmp As String
        Dim reader As StreamReader
        Dim writer As StreamWriter
        Dim tornaindietro As Boolean = False

        Dim ex As Exception
        start = Now

        ext = GetExt(path)
        tmp_str = ""

        ' Font records go first, so file_font is filled before any widget record that uses it is
        ' read back.
        For i = 0 To file_font.Arr_fonts.Count - 1
            file_font.Arr_fonts.Item(i).salva(tmp_d, tmp_l)
            tmp_str = tmp_str + ChrW(22) + "P" + Format(tmp_l, "00000") + tmp_d + ChrW(20) + vbNewLine
        Next i

        ' lettura has no handler for the sta line, so it is skipped on load.
        tmp_str = tmp_str + ChrW(22) + "sta" + ChrW(20) + vbNewLine
        salva(tmp_d, tmp_l, tmp_a)
        tmp_str = tmp_str + ChrW(22) + "B" + Format(tmp_l, "00000") + tmp_d + ChrW(20) + vbNewLine

        For i = 0 To totale_pagine - 1
            ArrPagina.Item(i).obj_foglio.salva(tmp_d, tmp_l, tmp_a)
            ' The sheet record uses the page's pag while widget records use i + 1. The two agree
            ' because pag is kept equal to list position.
            p = ArrPagina.Item(i).pag
            ' 000 num pag  pag
            tmp_str = tmp_str + ChrW(22) + "F" + Format(tmp_l, "00000") + Format(p, "0000") + tmp_d + ChrW(20) + vbNewLine
            ' poi gli  widget obj( i )

            For j = 0 To (ArrPagina.Item(i).obj.Count - 1)

                ArrPagina.Item(i).obj.Item(j).salva(tmp_d, tmp_l, tmp_a)
                Me.widget = ArrPagina.Item(i).obj.Item(j).t_obj
                tmp_str = tmp_str + ChrW(22) + "W" + Format(tmp_l, "00000") + Format(i + 1, "0000") + widget + tmp_d + ChrW(20) + vbNewLine
            Next
        Next

        ' There is no newline after the end record; lettura stops on it either way.
        tmp_str = tmp_str + ChrW(22) + "end" + ChrW(20)

        Try
            If ext = ".txt" Then
                writer = File.CreateText(path)
                writer.Write(tmp_str)
                writer.Flush()
                writer.Close()
            Else
                If (tornaindietro) Then
                    Dim percorso As String
                    If os = "Unix" Then
                        percorso = System.IO.Path.GetDirectoryName(path) + "/" + System.IO.Path.GetFileNameWithoutExtension(path)
                    Else
                        percorso = System.IO.Path.GetDirectoryName(path) + "\" + System.IO.Path.GetFileNameWithoutExtension(path)
                    End If
                    writer = File.CreateText(percorso)
                    writer.Write(tmp_str + ".txt")
                    writer.Flush()
                    writer.Close()
                End If
            End If
        Catch ex
            MsgBox("Il file " + path + " è rimasto aperto in un altro applicativo")
            Exit Sub
        End Try

        If ext = ".pdf" Then
            Dim pdf_doc As New ClassPDF
            pdf_doc.conf = conf
            pdf_doc.path_file = path_file
            pdf_doc.NewPDF()
            pdf_doc.setAuthor(conf.getConf("PDF_Autore"))
            pdf_doc.setCreator(SoftName + " " + SoftVer)
            ' A 1x1 bitmap provides the Graphics object for the off-screen paint below. Both are
            ' disposed after the last page.
            Dim bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            For i = 0 To totale_pagine - 1
                pdf_doc.AddPage(ArrPagina.Item(i).obj_foglio.fog_ver, ArrPagina.Item(i).obj_foglio.fog_dim)
                For x = 0 To ArrPagina.Item(i).obj.Count - 1
                    ' Links and timelines take their PDF geometry from their last paint, so a page not
                    ' shown since it was opened is painted once here, off screen at zoom 1.
                    ArrPagina.Item(i).obj.Item(x).g_preview(g, 0, 0, 1)
                    ArrPagina.Item(i).obj.Item(x).PDFout(pdf_doc, ArrPagina.Item(i).obj_foglio)
                Next
                ' The page number is printed at 15, 15 in Courier New size 8, and only when the
                ' numeropag setting is "0".
                If conf.getConf("numeropag") = "0" Then
                    pdf_doc.AddText(15, 15, i + 1, TYPE1.CourierNew, 8)
                End If
            Next
            g.Dispose()
            bmp.Dispose()

            ' The same record text built above is stored in the PDF; apri reads a PDF's text back
            ' through ClassPDFextra.getData.
            pdf_doc.setData(tmp_str)
            pdf_doc.OutPDF(path)
        End If

        t = Now - start
        Logger.Log("File ", "Salva : " & t.TotalMilliseconds & " ms", 64)

    End Sub

    ''' <summary>
    ''' Parses the header payload written by salva(d, l, a). The checks run in the same order salva
    ''' writes the fields, so a standard header matches every branch in one pass. Any other record
    ''' is copied into buff up to and including its ChrW(20), and it is written back after the
    ''' standard fields on the next save.
    ''' </summary>
    Public Sub apri(ByRef d As String, ByRef l As Long)
        Dim fine As Boolean
        Dim Posizione As Long
        Dim lunghezza As Long
        Dim car As Char

        Do
            fine = False
            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "pn" Then
                ' pn record: ChrW(22), pn, four page digits and ChrW(20), which is 8 characters,
                ' the count passed to Ri.
                tmp_pag = Mid(d, 4, 4)
                Ri(d, 9 - 1)
                fine = True
            End If
            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "dc" Then
                ' Dates are read as exactly 10 characters, so the stored dc and dm values must be
                ' 10 long for the 14-character record to line up.
                data_c = Mid(d, 4, 10)
                Ri(d, 15 - 1)
                fine = True
            End If
            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "dm" Then
                data_m = Mid(d, 4, 10)
                Ri(d, 15 - 1)
                fine = True
            End If

            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "st" Then
                ' Text fields carry a six-digit length: ChrW(22), two letters, six digits, the
                ' text and ChrW(20) make 10 + lunghezza characters. Example: a 5-character title
                ' takes 15 characters.
                lunghezza = Mid(d, 4, 6)
                Titolo = Mid(d, 10, lunghezza)
                Ri(d, 10 + lunghezza)
            End If

            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "sa" Then
                lunghezza = Mid(d, 4, 6)
                Autore = Mid(d, 10, lunghezza)
                Ri(d, 10 + lunghezza)
            End If


            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "so" Then
                lunghezza = Mid(d, 4, 6)
                Oggetto = Mid(d, 10, lunghezza)
                Ri(d, 10 + lunghezza)
            End If

            If Microsoft.VisualBasic.Left(d, 3) = ChrW(22) + "sp" Then
                lunghezza = Mid(d, 4, 6)
                ParoleChiave = Mid(d, 10, lunghezza)
                Ri(d, 10 + lunghezza)
            End If

            If (fine = False) Then
                Dim lettera As Char
                Do
                    lettera = Microsoft.VisualBasic.Left(d, 1)
                    Ri(d, 1)
                    buff = buff + lettera
                Loop Until (lettera = ChrW(20)) 'solo per andare avanti
                fine = True
            End If
        Loop Until Len(d) = 0
        'A questo punto d contiene il file
        For Posizione = 1 To tmp_pag - 1
            ' The document already has its first page, so tmp_pag - 1 pages are appended. With
            ' pn0003 the list grows to 3 pages, whose sheets and widgets the F and W records then
            ' fill.
            totale_pagine += 1
            tmpPagina = New pagina
            ArrPagina.Add(tmpPagina)
        Next Posizione

    End Sub

    ''' <summary>
    ''' Builds the header payload: page count, creation date, the current time as modification date,
    ''' then title, author, subject and keywords with six-digit lengths. A field that was never set
    ''' has length 0 and is written as 000000 with no text.
    ''' </summary>
    Public Sub salva(ByRef d As String, ByRef l As Long, ByRef a As ArrayList)

        tmp_file = ""
        tmp_file += ChrW(22) + "pn" + Format(totale_pagine, "0000") + ChrW(20)             'lunghezza: 9 
        tmp_file += ChrW(22) + "dc" + data_c + ChrW(20)
        tmp_file += ChrW(22) + "dm" + TimeToUnix(Now.ToString) + ChrW(20)                   'lunghezza 15 pos 24
        tmp_file += ChrW(22) + "st" + Format(Len(Titolo), "000000") + Titolo + ChrW(20)     '<22 st 10 + len(titolo)>
        tmp_file += ChrW(22) + "sa" + Format(Len(Autore), "000000") + Autore + ChrW(20)     '<22 sa 10 + len(autore)>
        tmp_file += ChrW(22) + "so" + Format(Len(Oggetto), "000000") + Oggetto + ChrW(20)   '<22 so 10 + len(oggetto)>
        tmp_file += ChrW(22) + "sp" + Format(Len(ParoleChiave), "000000") + ParoleChiave + ChrW(20)   '<22 sp 10 + len(ParoleChiave)>

        ' Header records that apri did not recognise are kept, after the standard fields.
        tmp_file += buff
        d = tmp_file
        l = Len(tmp_file)
    End Sub

    'ChrW(22)  segnala l'inizio della stringa informativa il carattere dopo è il 
    'informazione che segue
    'l 2 4 6 indica la lunghezza della frase
    'ChrW(20) segnala la fine della stringa
    Public Sub info_doc()
        ' Shows the creation date, converted back from its stored form, and the page count.
        Dim info_m As String = ""

        info_m += "Data di Creazione : " & UnixToTime(data_c) & vbNewLine
        info_m += "Numero di Pagine : " & totale_pagine & vbNewLine

        MsgBox(info_m)
    End Sub

End Class
