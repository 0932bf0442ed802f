''' <summary>
''' Keeps an undo and redo history of page and widget changes in a text file per running process,
''' named from path_file.path_h, "data", the process id and ".tmp". input appends one fixed-layout
''' row per change, numbered by the counter c. indietro reads row c-1 and reverses it, avanti reads
''' row c and applies it again, moving c down or up by one. After an undo or redo, reg makes the
''' next input drop every row numbered c or higher, so a new change discards the redo branch.
''' path_file must be set and start called first, since input, nuovo and close use the path that
''' start, avanti or indietro last set; conf, tts, file_Images and file_font are handed to widgets
''' that crea rebuilds.
''' </summary>
Public Class Class_Storico
    Dim objProcess As New Process
    Dim nome, path, pfix As String
    ''' <summary>
    ''' Number the next input row takes: undo reads row c-1 and redo reads row c, so rows below c
    ''' are applied and rows from c up are undone.
    ''' </summary>
    Dim c As Long 'contatore reg
    ''' <summary>
    ''' Widget last built by crea; callers read it from this field rather than from crea's return
    ''' value.
    ''' </summary>
    Dim tmp_obj_a

    Public path_file As class_path
    Public conf As class_conf
    Public file_Images As Class_Images
    Public file_font As class_fonts
    Public tts As SintesiVocale

    ''' <summary>
    ''' Set after an undo or redo so that the next input truncates the file at c before appending.
    ''' </summary>
    Dim reg As Boolean = False
    ''' <summary>
    ''' Counter, v, page and action letter of the row last found by avanti or indietro.
    ''' </summary>
    Dim c_ex As Long
    Dim p_ex As Long
    Dim v_ex As Long
    Dim ax As Char
    Public Sub New()
        ' The process id makes the history file name unique per running instance, and the process
        ' name lets start find the files of other instances.
        objProcess = Process.GetCurrentProcess
        pfix = objProcess.Id
        nome = objProcess.ProcessName

    End Sub


    ''' <summary>
    ''' Redo: finds the row numbered c, applies it once more, then advances c. A row is counter
    ''' (1-8), v (9-16), page (17-20), action letter A, M or E (21), type code or "**" for a page
    ''' (22-23) and data from 24; id_work is the 32 characters from 27, matched against widget IDs.
    ''' If no row has number c, nothing changes and reg keeps its value; any error, including a row
    ''' whose first eight characters are not a number, is swallowed.
    ''' </summary>
    Public Sub avanti(ByRef p As file_pagina)
        path = path_file.path_h + "data" + pfix + ".tmp"
        Dim trovo As Boolean = False
        Dim r As String

        Dim id_work As String
        Dim tmp_row_control As String = ""

        r = "" : id_work = ""
        Try
            Using reader As New System.IO.StreamReader(path, System.Text.Encoding.Default)
                Do While reader.Peek >= 0
                    r = reader.ReadLine
                    c_ex = CLng(Mid(r, 1, 8))
                    If c = c_ex Then
                        'trovato
                        trovo = True
                        v_ex = CLng(Mid(r, 9, 8))
                        p_ex = CLng(Mid(r, 17, 4))
                        tmp_row_control = Mid(r, 22, 2)
                        ax = CChar(Mid(r, 21, 1))
                        id_work = Mid(r, 27, 32)
                        r = Mid(r, 24)
                        Exit Do
                    End If
                Loop
                reader.Close()
            End Using
            If trovo = True Then
                ' Widget rows are replayed on their own page, so that page is shown first; page
                ' rows handle the page themselves.
                If tmp_row_control <> "**" And p_ex <> p.corrente_pagine Then
                    p.set_pag(p_ex)
                End If
                ' A page row ("**") adds or deletes its page again.
                If tmp_row_control = "**" Then
                    If ax = "A" Then p.add_pag(p_ex) Else p.del_pag(p_ex)
                    c += 1
                ElseIf ax = "A" Then
                    crea(tmp_row_control, p)
                    ' r holds the row's data from position 24 onward.
                    tmp_obj_a.apri(r, Len(r))
                    p.obj_widget.Add(tmp_obj_a)
                    c += 1

                ElseIf ax = "M" Then

                    ' Every widget with the matching ID is swapped, not just the first.
                    For t As Long = 0 To p.obj_widget.Count - 1
                        If p.obj_widget(t).ID = id_work Then
                            ' The row takes the state it replaces: undo and redo swap the two.
                            riscrivi(c, p.obj_widget(t).salva_srt)
                            p.obj_widget(t).apri(r, Len(r))

                        End If
                    Next
                    c += 1

                ElseIf ax = "E" Then

                    ' Only the first widget with the ID is removed; Exit For also stops the loop
                    ' from indexing past the shortened list.
                    For t As Long = 0 To p.obj_widget.Count - 1
                        If p.obj_widget(t).ID = id_work Then
                            p.obj_widget.RemoveAt(t)
                            Exit For
                        End If
                    Next
                    c += 1
                End If


                ' Marks that c now points inside the history, so the next input cuts off the rows
                ' from c up.
                reg = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Undo: finds row c-1, the last change applied, reverses it and moves c back by one. Each
    ''' action mirrors avanti: an added widget is removed, a removed one is rebuilt from its stored
    ''' data, and a modified one takes the stored state while its current state is written into that
    ''' row. With c at 0, no row -1 exists and nothing happens.
    ''' </summary>
    Public Sub indietro(ByRef p As file_pagina)

        path = path_file.path_h + "data" + pfix + ".tmp"

        Dim trovo As Boolean = False
        Dim r As String

        Dim id_work As String
        Dim tmp_row_control As String = ""

        r = "" : id_work = ""
        Try

            Using reader As New System.IO.StreamReader(path, System.Text.Encoding.Default)
                Do While reader.Peek >= 0
                    r = reader.ReadLine
                    c_ex = CLng(Mid(r, 1, 8))
                    If c - 1 = c_ex Then
                        'trovato
                        trovo = True
                        v_ex = CLng(Mid(r, 9, 8))
                        p_ex = CLng(Mid(r, 17, 4))
                        tmp_row_control = Mid(r, 22, 2)
                        ax = CChar(Mid(r, 21, 1))
                        id_work = Mid(r, 27, 32)
                        r = Mid(r, 24)
                        Exit Do
                    End If
                Loop
                reader.Close()
            End Using
            If trovo = True Then
                If tmp_row_control <> "**" And p_ex <> p.corrente_pagine Then
                    p.set_pag(p_ex)
                End If
                ' Undo of a page row deletes the added page, or puts the deleted one back.
                If tmp_row_control = "**" Then
                    If ax = "A" Then p.del_pag(p_ex) Else apri_pag(p, p_ex, r)
                    c -= 1
                ElseIf ax = "A" Then
                    For t As Long = 0 To p.obj_widget.Count - 1
                        If p.obj_widget(t).ID = id_work Then
                            p.obj_widget.RemoveAt(t)
                            Exit For
                        End If
                    Next
                    c -= 1
                ElseIf ax = "M" Then

                    For t As Long = 0 To p.obj_widget.Count - 1
                        If p.obj_widget(t).ID = id_work Then
                            ' The undone row is rewritten with the widget's present state, so a
                            ' later redo of the same number restores it.
                            riscrivi(c - 1, p.obj_widget(t).salva_srt)
                            p.obj_widget(t).apri(r, Len(r))
                        End If
                    Next
                    c -= 1
                ElseIf ax = "E" Then
                    ' crea sets tmp_obj_a, which is then loaded from the row's data and added
                    ' back.
                    crea(tmp_row_control, p)
                    tmp_obj_a.apri(r, Len(r))
                    p.obj_widget.Add(tmp_obj_a)
                    c -= 1
                End If


                reg = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A new widget of the kind a history row names by its two-character type code, joined to the
    ''' services it needs.
    ''' </summary>
    Private Function crea(ByVal tmp_row_control As String, ByRef p As file_pagina) As Object
        ' Each branch sets the shared field tmp_obj_a; a code matching no branch leaves it holding
        ' the previous widget, and that widget is returned.
        If tmp_row_control = "t0" Then
            tmp_obj_a = New widget_text

            tmp_obj_a.conf = Me.conf
            tmp_obj_a.tts = Me.tts
            tmp_obj_a.font_c = Me.file_font
        ElseIf tmp_row_control = "i0" Then
            tmp_obj_a = New widget_Images
            tmp_obj_a.file_Images = Me.file_Images

        ElseIf tmp_row_control = "m0" Then
            tmp_obj_a = New widget_math

            tmp_obj_a.conf = Me.conf
            tmp_obj_a.tts = Me.tts
            tmp_obj_a.file_Images = Me.file_Images

        ElseIf tmp_row_control = "ta" Then
            tmp_obj_a = New widget_tabella
            tmp_obj_a.tts = Me.tts
            tmp_obj_a.file_Images = Me.file_Images

        ElseIf tmp_row_control = "o0" Then
            tmp_obj_a = New widget_objet
            tmp_obj_a.file_Images = Me.file_Images

        ElseIf tmp_row_control = "N1" Then
            tmp_obj_a = New widget_Nodo

            tmp_obj_a.conf = Me.conf

            tmp_obj_a.tts = Me.tts
            tmp_obj_a.tmp_Font = file_font
            tmp_obj_a.file_Images = Me.file_Images
        ElseIf tmp_row_control = "LK" Then
            tmp_obj_a = New widget_Link
            tmp_obj_a.conf = Me.conf
            tmp_obj_a.tts = Me.tts
            ' The link widget gets the page's own widget list, the same list crea's callers add
            ' to.
            tmp_obj_a.obj_widget = p.obj_widget
        ElseIf tmp_row_control = "e1" Then
            tmp_obj_a = New widget_sub_timeline
            tmp_obj_a.conf = Me.conf
            tmp_obj_a.tts = Me.tts
        ElseIf tmp_row_control = "o1" Then
            tmp_obj_a = New widget_sub_barcode
            tmp_obj_a.conf = Me.conf
            tmp_obj_a.tts = Me.tts
        ElseIf tmp_row_control = "k0" Then
            tmp_obj_a = New widget_sub_tabella
            tmp_obj_a.conf = Me.conf
            tmp_obj_a.tts = Me.tts
        End If
        Return tmp_obj_a
    End Function

    ''' <summary>
    ''' Row n keeps its 23-character head and takes d as its data.
    ''' </summary>
    Private Sub riscrivi(ByVal n As Long, ByVal d As String)
        ' Rewrites the whole file, and every row numbered n is changed. Example: row "00000004" +
        ' "00000012" + "0003" + "M" + "t0" + old data keeps those first 23 characters and ends in
        ' d instead.
        Dim righe() As String = System.IO.File.ReadAllLines(path, System.Text.Encoding.Default)
        For i As Long = 0 To UBound(righe)
            If CLng(Mid(righe(i), 1, 8)) = n Then righe(i) = Mid(righe(i), 1, 23) + d
        Next
        System.IO.File.WriteAllLines(path, righe, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' Puts a deleted page back as page n from its row, which pagina.salva_srt wrote: the sheet,
    ''' then each widget as its type code and its data, each data after its length.
    ''' </summary>
    Private Sub apri_pag(ByRef p As file_pagina, ByVal n As Long, ByVal d As String)
        Dim l As Long
        ' ReadLine splits rows at line breaks, so the stored page carries Chr(7) in their place;
        ' they are turned back before parsing.
        d = Replace(d, Chr(7), vbCrLf)
        p.add_pag(n)
        ' Example: d = "00000003abc" + "t0" + "00000002xy" gives the sheet "abc"; the rest
        ' "t000000002xy" calls crea("t0"), reads l = 2 and data "xy", and leaves d = "", which
        ' ends the loop.
        l = CLng(Mid(d, 1, 8))
        p.obj_foglio.apri(Mid(d, 9, l), l)
        d = Mid(d, 9 + l)
        Do While d <> ""
            crea(Mid(d, 1, 2), p)
            l = CLng(Mid(d, 3, 8))
            tmp_obj_a.apri(Mid(d, 11, l), l)
            p.obj_widget.Add(tmp_obj_a)
            d = Mid(d, 11 + l)
        Loop
    End Sub

    Public Sub finestra(ByRef p As file_pagina)

    End Sub
    ''' <summary>
    ''' Starts an empty history: the counter goes back to 0 and the file is removed, with any delete
    ''' error ignored.
    ''' </summary>
    Public Sub nuovo()
        c = 0 ' reset del puntatore storico
        ' A later input must not copy the deleted file as after an undo or redo.
        reg = False
        Try
            System.IO.File.Delete(path)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the path for this process and deletes every file in path_file.path_h that is not the
    ''' history file of a running process with the same name, so history left by ended instances is
    ''' cleared. Every file in that folder is checked, not only .tmp files, and each one is shown in
    ''' a message box before it is deleted. Names are compared as exact strings.
    ''' </summary>
    Public Sub start()
        path = path_file.path_h + "data" + pfix + ".tmp"

        Try
            Dim arc_processi As New ArrayList
            Dim p As Process
            Dim processiAttivi() As Process = Process.GetProcesses()
            For Each p In processiAttivi
                If nome = p.ProcessName Then
                    arc_processi.Add(path_file.path_h + "data" + CStr(p.Id) + ".tmp")
                End If
            Next

            Dim tmp_file As String
            Dim tmp_trovato As Boolean
            For Each tmp_file In System.IO.Directory.GetFiles(path_file.path_h)
                tmp_trovato = True
                For i As Long = 0 To arc_processi.Count - 1
                    If arc_processi(i) = tmp_file Then
                        tmp_trovato = False
                    End If
                Next
                If tmp_trovato = True Then
                    MsgBox(tmp_file)
                    System.IO.File.Delete(tmp_file)
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes this process's history file; errors are ignored.
    ''' </summary>
    Public Sub close()

        Try
            System.IO.File.Delete(path)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Records one change as a row: d is the data, v and pag fill the 8- and 4-digit fields, r is
    ''' the action letter and t the two-character type code or "**". Example: c = 5, v = 12, pag =
    ''' 3, r = "A", t = "t0", d = "xyz" gives "00000005000000120003At0xyz". The fields keep their
    ''' positions only while c and v stay below 100000000, pag below 10000 and t at exactly two
    ''' characters.
    ''' </summary>
    Public Sub input(ByVal d As String, ByVal v As Long, ByVal pag As Long, ByVal r As Char, ByVal t As String)

        Dim ctr As Long
        Dim r_tmp, tmp_row As String

        Try

            If reg = True Then
                'copia nel file tmp
                Dim str_tmp_file As String = path_file.path_h + Mid(ModuleExterne.RandomMD5(), 1, 8) + ".tmp"

                ' The old file is copied aside and removed, so the writer below starts a fresh
                ' file that receives only the rows kept.
                System.IO.File.Copy(path, str_tmp_file)
                System.IO.File.Delete(path)

                Using writer As Object = New System.IO.StreamWriter(path, True, System.Text.Encoding.Default)
                    Using reader As New System.IO.StreamReader(str_tmp_file, System.Text.Encoding.Default)
                        Do While reader.Peek >= 0
                            r_tmp = reader.ReadLine
                            ctr = CLng(Mid(r_tmp, 1, 8))
                            ' Rows numbered c or higher belong to undone changes and are dropped;
                            ' the new row takes number c.
                            If ctr < c Then
                                'salva il tmp nel file
                                writer.WriteLine(r_tmp)
                            End If
                        Loop
                        reader.Close()
                    End Using

                    tmp_row = Format(c, "00000000") + Format(v, "00000000") + Format(pag, "0000") + CStr(r) + t + d + Chr(13) + Chr(10)
                    writer.Write(tmp_row)
                    writer.Flush()
                    writer.Close()
                End Using
                c += 1
                System.IO.File.Delete(str_tmp_file)

                reg = False
            Else
                'salva il fondo
                tmp_row = Format(c, "00000000") + Format(v, "00000000") + Format(pag, "0000") + CStr(r) + t + d + Chr(13) + Chr(10)
                ' Without a prior undo or redo, c is past the last row, so the row is simply
                ' appended; the writer creates the file if it is missing.
                Using writer As Object = New System.IO.StreamWriter(path, True, System.Text.Encoding.Default)
                    writer.Write(tmp_row)
                    writer.Flush()
                    writer.Close()
                End Using
                c += 1
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
