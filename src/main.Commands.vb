' Menu items, toolbar buttons and keys are tied here to document commands: selection (Tab cycling,
' select all, delete), the clipboard, new, open and save, adding and deleting pages, printing,
' export, undo and redo, page locking and text-to-speech. Edits work on root_pag.obj_widget, the
' widget list of the current page, and on the shared ArrSelect selection list. Deletes and pastes
' are recorded in storico, and most changes raise flag_salva, which nuovo, apri and closing check
' before offering a save. salva, salvaCon and nuovo run only while flag is True and lower it while
' they work, and each empties the temp folder first. Most commands end with rendering or
' rendering_pag to redraw.
Imports System.IO

Partial Public Class main
    Inherits System.Windows.Forms.Form

    'Documento in modifica

    'Zoom e Profondità

    'TTS


    Private Sub main_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Holding Ctrl disables every key below. The Ctrl state is kept in bool_Ctrl for other
        ' handlers to read, and the page is redrawn at the end whatever key was released.
        Logger.Log("", "key : " & e.KeyCode, Logger.LogLevel.Debug)
        bool_Ctrl = e.Control
        If bool_Ctrl Then
        Else

            If e.KeyCode = Keys.F5 Then

                MsgBox("F5")
            ElseIf e.KeyCode = Keys.F6 Then

                MsgBox("F6")
            ElseIf e.KeyCode = Keys.F7 Then
                MsgBox("F7")

            ElseIf e.KeyCode = Keys.Delete Then
                Del()
            ElseIf e.KeyCode = Keys.Tab Then 'Tab 
                ' Tab only moves on a single selection. The loop clears the mark on each widget it
                ' passes and moves the selection to the next widget, wrapping from the last to
                ' index 0. Example with 3 widgets and index 1 selected: at t=1 widget 2 is
                ' selected, t becomes 2, then 3, and the loop ends. If index 2 is selected, widget
                ' 0 is selected again after being cleared at t=0.
                If ArrSelect.Count = 1 Then
                    Dim t As Int64 = 0
                    Do While t <= root_pag.obj_widget.Count - 1
                        ' Widgets are matched by ID, not by object reference.
                        If ArrSelect(0).ID = root_pag.obj_widget(t).ID Then
                            root_pag.obj_widget(t).setSelect = False
                            ArrSelect.Clear()
                            If t = root_pag.obj_widget.Count - 1 Then
                                ArrSelect.Add(root_pag.obj_widget(0))
                                root_pag.obj_widget(0).setSelect = True
                            Else
                                ArrSelect.Add(root_pag.obj_widget(t + 1))
                                root_pag.obj_widget(t + 1).setSelect = True
                                ' This extra step skips the newly selected widget, so the Else
                                ' branch below does not clear its mark on the next pass.
                                t = t + 1
                            End If
                        Else
                            root_pag.obj_widget(t).setSelect = False
                        End If
                        t = t + 1
                    Loop
                End If
            End If
        End If
        rendering()
    End Sub


    ''' <summary>
    ''' Each selected widget is logged as an "E" history entry, with its serialized text, version,
    ''' current page and type, before it is removed from the page by reference. Both branches end
    ''' with an empty selection and a redraw.
    ''' </summary>
    Public Sub Del()
        If ArrSelect.Count > 0 Then
            Dim i As Int64 = 0
            Do While i <= ArrSelect.Count - 1
                storico.input(ArrSelect(i).salva_srt, ArrSelect(i).ver, root_pag.corrente_pagine, "E"c, ArrSelect(i).t_obj)
                root_pag.obj_widget.Remove(ArrSelect(i))
                flag_salva = True
                i = i + 1
            Loop
        Else
            ' Shown when Delete is used with nothing selected.
            MsgBox("Non chi sono oretti selzonti", MsgBoxStyle.OkOnly)
        End If
        ArrSelect.Clear()
        rendering()
    End Sub

    ''' <summary>
    ''' Clears the selection first, so no widget appears in ArrSelect twice.
    ''' </summary>
    Public Sub All()
        ArrSelect.Clear()
        Dim t As Int64 = 0
        Do While t <= root_pag.obj_widget.Count - 1
            ArrSelect.Add(root_pag.obj_widget(t))
            root_pag.obj_widget(t).setSelect = True
            t = t + 1
        Loop
        rendering()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        All()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        tmp_PressePapier.copia(ArrSelect, root_pag.obj_widget)
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        ' Del records the cut widgets in the history and clears the selection. The copy has
        ' already been taken by taglia.
        tmp_PressePapier.taglia(ArrSelect, root_pag.obj_widget)
        Del()
        rendering()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        SelectClear()
        ' incolla returns either a widget or a Boolean. A Boolean result adds nothing and leaves
        ' the document unchanged. Members are reached late-bound through Object.
        Dim tmp_obj As Object = tmp_PressePapier.incolla()
        If tmp_obj.GetType.Name <> "Boolean" Then
            root_pag.obj_widget.Add(tmp_obj)
            ' The pasted widget is logged as an "A" history entry for the current page, so undo
            ' can remove it.
            storico.input(tmp_obj.salva_srt, tmp_obj.ver, root_pag.corrente_pagine, "A"c, tmp_obj.t_obj)
            flag_salva = True
        End If
        rendering()
    End Sub
    Private Sub TB_S_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_S.Click
        salva()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        salva()
    End Sub

    Private Sub TB_N_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_N.Click
        nuovo()
    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        nuovo()
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        apri()
    End Sub
    Private Sub TB_O_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_O.Click
        apri()
    End Sub

    ''' <summary>
    ''' Empties the temp folder, then offers to save unsaved changes before another file replaces
    ''' the document.
    ''' </summary>
    Public Sub apri()

        del_tmp()
        If flag_salva = True Then
            Dim i_msg As MsgBoxResult = MsgBox("Vuoi salvare? ", MsgBoxStyle.YesNo)

            If i_msg = MsgBoxResult.Yes Then
                salva()
            End If
        End If

        ' The chosen path becomes the document's only once the file is read.
        Dim tmp_f As New Class_File With {.conf = conf}
        ' The file dialog class returns a path, or "-1", which leaves everything as it was.
        s_tmp = tmp_f.apri()

        If s_tmp <> "-1" Then
            ' The current document and a copy of its font list are kept before NuovoFoglio resets
            ' them, so a refused file can bring both back.
            Dim tmp_pag As file_pagina = root_pag
            Dim tmp_fonts As New ArrayList(font_Images.Arr_fonts)
            NuovoFoglio()
            If root_pag.apri(s_tmp) = True Then
                ' A refused file (a PDF made elsewhere) leaves the document, its fonts and its path as
                ' they were.
                root_pag = tmp_pag
                font_Images.Arr_fonts.AddRange(tmp_fonts)
                rendering()
            Else
                ' On success the document starts with no unsaved changes. The Class_File that
                ' chose the path becomes tmp_file, so later saves and the title use that file.
                flag_salva = False
                tmp_file = tmp_f
                Me.Text = SoftName & " " & SoftVer & " - " & tmp_file.getFile

                rendering()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag guard makes a call that comes in while a save is running do nothing. flag is raised
    ''' again on every path through the guarded block.
    ''' </summary>
    Public Sub salvaCon()


        If flag = True Then

            flag = False

            Timer1.Enabled = True

            del_tmp()

            s_tmp = tmp_file.salvaConNome()
            ' "-1" means nothing was written, so the title and flag_salva stay as they were.
            If s_tmp <> "-1" Then
                root_pag.salva(s_tmp)
                Me.Text = SoftName & " " & SoftVer & " - " & tmp_file.getFile
                rendering()
                flag_salva = False
            End If

            flag = True
        End If
    End Sub


    ''' <summary>
    ''' Same steps as salvaCon, except tmp_file.salva supplies the path instead of salvaConNome.
    ''' </summary>
    Public Sub salva()

        If flag = True Then
            Timer1.Enabled = True

            flag = False

            del_tmp()

            s_tmp = tmp_file.salva()
            If s_tmp <> "-1" Then
                root_pag.salva(s_tmp)

                Me.Text = SoftName & " " & SoftVer & " - " & tmp_file.getFile

                rendering()
                flag_salva = False
            End If
            flag = True
        End If

    End Sub
    ''' <summary>
    ''' Writes the document straight to p. It skips the flag guard, the temp cleanup, the title and
    ''' flag_salva, so the document still counts as unsaved.
    ''' </summary>
    Public Sub salva(ByVal p As String)
        root_pag.salva(p)
    End Sub

    ''' <summary>
    ''' Order: empty the temp folder, offer to save, replace the file object, then reset the page
    ''' through NuovoFoglio. flag stays low for the whole sequence.
    ''' </summary>
    Public Sub nuovo()
        If flag = True Then

            Timer1.Enabled = True

            flag = False

            del_tmp()

            If flag_salva = True Then
                Dim i_msg As MsgBoxResult = MsgBox("Vuoi salvare?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, SoftName)
                If i_msg = MsgBoxResult.Yes Then
                    ' salva works only while flag is True, and nuovo has just lowered it.
                    flag = True
                    salva()
                End If
            End If

            ' A fresh Class_File gets the configuration, and the title shows its file name.
            tmp_file = New Class_File()
            tmp_file.conf = conf
            Me.Text = SoftName & " " & SoftVer & " - " & tmp_file.getFile

            NuovoFoglio()
            flag_salva = False

            rendering()

            flag = True
        End If
    End Sub

    Private Sub TB_shell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_shell.Click
        Dim shell1 As New shell

        shell1.conf = conf
        shell1.path_file = path_file
        shell1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The page dialog works on the same history and document. Whatever its result, the view
    ''' returns to page 1 and the page list and preview are rebuilt.
    ''' </summary>
    Private Sub B_pag_modo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_pag_modo.Click, GestionePagineToolStripMenuItem.Click

        Dim pag_modo As New Form_Pagina

        pag_modo.storico = storico
        pag_modo.root_pag = root_pag

        ' Only OK marks the document as changed.
        If pag_modo.ShowDialog() = DialogResult.OK Then flag_salva = True

        root_pag.set_pag(1)
        rendering_pag()
        preview()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Stampa()
    End Sub


    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        Stampa()
    End Sub

    Public Sub Stampa()

        ' The selection is cleared before the document goes to the modal print form.
        SelectClear()

        Dim f_print As New Form_Stampa()

        f_print.root_pag = root_pag
        f_print.ShowDialog()
    End Sub

    Private Sub TB_pro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_pro.Click
        Dim pro As New Form_Proprieta()
        pro.root_pag = root_pag
        If pro.ShowDialog() = DialogResult.OK Then flag_salva = True
    End Sub

#Region "AddPage"
    ''' <summary>
    ''' Each page size and orientation is passed to add_pag. Added pages mark the document unsaved
    ''' but are not logged in storico. rendering_pag refreshes the page view.
    ''' </summary>
    Private Sub A4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A4ToolStripMenuItem.Click
        root_pag.add_pag()
        flag_salva = True
        rendering_pag()
    End Sub
    Private Sub A3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A3ToolStripMenuItem.Click
        root_pag.add_pag("A3", "v"c)
        flag_salva = True
        rendering_pag()
    End Sub
    Private Sub A4ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A4ToolStripMenuItem1.Click
        root_pag.add_pag("A4", "o"c)
        flag_salva = True
        rendering_pag()
    End Sub

    Private Sub A3PaysageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A3PaysageToolStripMenuItem.Click
        root_pag.add_pag("A3", "o"c)
        flag_salva = True
        rendering_pag()
    End Sub


    Private Sub AltroFormatoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltroFormatoToolStripMenuItem.Click
        root_pag.add_pag(True)
        flag_salva = True
        rendering_pag()
    End Sub
#End Region

#Region "Talk To Speak"
    Private Sub B_play1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play1.Click
        tts_play(CB_tts1.Text)
    End Sub
    Private Sub B_play2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play2.Click
        tts_play(CB_tts2.Text)
    End Sub

    ''' <summary>
    ''' Nothing is read unless tts_se is True. Mid is 1-based, so the spoken text starts flag_off
    ''' characters into tts_text(flag_tts) and runs for flag_set characters. Example: flag_off 10
    ''' and flag_set 5 read characters 11 to 15. flag_play lets tts_Word_tts mark each word.
    ''' </summary>
    Public Sub tts_play(ByVal voce As String)
        If tts_se = True Then
            tts.setVoce(voce)

            Dim s As String = Mid(tmp_obj_tts.tts_text(flag_tts), flag_off + 1, flag_set) 'Parte che deve leggere 
            tts.Leggi_tts(s)
            flag_play = True
        End If
    End Sub

    Private Sub B_stop2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop2.Click
        ' Stopping clears flag_play and redraws, which removes the word mark from the page.
        tts.Stop_tts()
        flag_play = False
        rendering()
    End Sub

    Private Sub B_stop1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop1.Click
        tts.Stop_tts()
        flag_play = False
        rendering()
    End Sub


    Private Sub b_Pausa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_Pausa.Click
        tts.Pausa_tts()
    End Sub

    ''' <summary>
    ''' When the voice finishes, the same reset runs as for the stop buttons.
    ''' </summary>
    Private Sub tts_End_tts() Handles tts.End_tts
        flag_play = False
        rendering()
    End Sub

    ''' <summary>
    ''' Here the parameter flag hides the form's flag field. The page and every widget are redrawn
    ''' into new bitmaps, except the widget being read, which draws itself last with the current
    ''' word marked.
    ''' </summary>
    Private Sub tts_Word_tts(ByVal Position As Long, ByVal Length As Long, ByVal flag As Boolean) Handles tts.Word_tts
        Logger.Log("rendering ", "TTS: " & Position & " " & Length, Logger.LogLevel.Debug)
        ' The voice is shared with B_Col, Form_math and the words bar: only the words of main's own
        ' reading (or its own call with flag True) are marked on the page.
        If Not flag And Not flag_play Then Exit Sub
        start = DateTime.Now
        ' boot_rendering stays True while drawing, so the voice combo boxes below ignore selection
        ' changes made during this time.
        boot_rendering = True

        Dim W, H As Short

        W = PictureBox.Width
        H = PictureBox.Height

        tmp_off_x = root_pag.obj_foglio.off_x
        tmp_off_y = root_pag.obj_foglio.off_y
        tmp_zoom = root_pag.obj_foglio.zoom1

        zoom1i = 1 / tmp_zoom

        Try
            ' A bitmap that cannot be built ends the handler without changing the picture.
            bmpFoglio = New Bitmap(W, H)
        Catch ex As Exception
            Exit Sub
        End Try

        Using im = Graphics.FromImage(bmpFoglio)


            root_pag.obj_foglio.g(im)
        End Using

        bmpSfondo = New Bitmap(bmpFoglio)

        Using img As Graphics = Graphics.FromImage(bmpSfondo)

            Dim i As Long = 0
            Do While i <= root_pag.obj_widget.Count - 1 '---------------- Rendering Widget--------------

                ' The widget being read is recognised by its hash code and skipped here, so it is
                ' drawn only once, through tts_wort.
                If tmp_obj_tts.GetHashCode <> root_pag.obj_widget(i).GetHashCode Then
                    root_pag.obj_widget(i).g(img, tmp_off_x, tmp_off_y, tmp_zoom)
                End If
                i += 1
            Loop

            If flag = True Then


                ' With flag True, Position already counts from the start of the text.
                tmp_obj_tts.tts_wort(Position, Length, flag_tts, img, tmp_off_x, tmp_off_y, tmp_zoom)
            Else
                ' Otherwise the voice read a substring that starts at flag_off, so the position is
                ' shifted. Example: flag_off 10 and Position 3 mark character 13 of the full text.
                tmp_obj_tts.tts_wort(flag_off + Position, Length, flag_tts, img, tmp_off_x, tmp_off_y, tmp_zoom)
            End If
        End Using

        ' The picture box shows a copy, which leaves bmpSfondo free for the next redraw.
        bmpCorrente = New Bitmap(bmpSfondo)

        PictureBox.Image = bmpCorrente

        boot_rendering = False

        t = DateTime.Now - start
        Logger.Log("rendering ", "TTS: " & t.TotalMilliseconds & " ms", Logger.LogLevel.Debug)
    End Sub

    ''' <summary>
    ''' Stores the chosen voice under "Voci1" in the configuration, except while rendering is
    ''' filling the controls.
    ''' </summary>
    Private Sub CB_tts1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_tts1.SelectedIndexChanged
        If boot_rendering = True Then
            Exit Sub
        End If

        conf.setConf("Voci1", CB_tts1.Text)
    End Sub

    ''' <summary>
    ''' Same as CB_tts1, stored under "Voci2".
    ''' </summary>
    Private Sub CB_tts2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_tts2.SelectedIndexChanged
        If boot_rendering = True Then
            Exit Sub
        End If

        conf.setConf("Voci2", CB_tts2.Text)
    End Sub

#End Region

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        Dim _info As New Form_info()

        _info.ShowDialog()
    End Sub

    Private Sub Lock_off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lock_off.Click
        ' A locked page keeps no selection, so nothing can be dragged or deleted.
        SelectClear()
        rendering()
        ' The two lock buttons swap visibility, so only the one that reverses the current state is
        ' shown.
        Lock = True
        Lock_off.Visible = False
        Lock_on.Visible = True
    End Sub

    ''' <summary>
    ''' Unlocking restores no earlier selection.
    ''' </summary>
    Private Sub Lock_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lock_on.Click
        Lock = False
        Lock_off.Visible = True
        Lock_on.Visible = False
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        salvaCon()
    End Sub
    Private Sub TBpdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBpdf.Click
        Dim tmppath As String
        ' The preview goes into the temp folder under a random 4-character name. The file is
        ' opened with the system's PDF handler (on Unix the desktop opener, xdg-open, named
        ' outright: Mono's shell execute never hands a file to it).
        tmppath = conf.path_file.path_tmp & "tmp" & RandomStr(4) & ".pdf"
        ' Uses the one-argument salva, so the preview leaves the title and the unsaved state
        ' alone. It stays on disk until del_tmp next runs.
        salva(tmppath)
        If os = "Unix" Then Process.Start("xdg-open", """" & tmppath & """") Else Process.Start(tmppath)
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim F_opzioni As New Form_Opzioni
        F_opzioni.conf = conf
        F_opzioni.ShowDialog()

    End Sub
    Private Sub OpzioniPDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniPDFToolStripMenuItem.Click
        Dim F_tpdf As New Form_OpzioniPDF
        F_tpdf.conf = conf
        F_tpdf.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes the files at the top level of path_tmp. The first file that cannot be deleted stops
    ''' the loop, so the remaining files stay.
    ''' </summary>
    Public Sub del_tmp() 'cancella temp
        Dim directoryInfo As DirectoryInfo = New DirectoryInfo(path_file.path_tmp)

        Dim filista As FileInfo() = directoryInfo.GetFiles()
        For Each fi In filista
            Try
                File.Delete(fi.FullName)
            Catch ex As Exception
                Exit For
            End Try
        Next
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        tts.Opzione()
    End Sub


    Private Sub main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is already closed at this point, so the prompt offers only Yes or No and cannot
        ' cancel the exit.
        If flag_salva = True Then
            Dim i_msg As MsgBoxResult = MsgBox("Prima di uscire, Vuoi salvare?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, SoftName)
            If i_msg = MsgBoxResult.Yes Then
                salva()
            End If
        End If

        ' The history is closed and the temp folder emptied before the process ends with End.
        storico.close()

        del_tmp()
        Me.Dispose()
        Try
            End
        Catch ex As Exception
            End
        End Try

    End Sub

#Region "export"

    Private Sub EsportazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsportazioneToolStripMenuItem.Click
        ' The selection is cleared before the document goes to the export class.
        SelectClear()

        Dim f_esp As New class_Esportazione
        f_esp.root_pag = root_pag
        f_esp.ext()
    End Sub
#End Region

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close leads to main_FormClosed, which handles saving and cleanup.
        Me.Close()
    End Sub

#Region "storico"
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        ' storico.indietro applies the undo directly to root_pag. Afterwards the document counts
        ' as changed.
        storico.indietro(root_pag)
        flag_salva = True
        rendering()
    End Sub

    Private Sub StoricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        storico.finestra(root_pag)
        rendering()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        ' storico.avanti redoes directly on root_pag, with the same unsaved mark as undo.
        storico.avanti(root_pag)
        flag_salva = True
        rendering()
    End Sub
#End Region

#Region "Delete Page Attiva"
    Private Sub EliminaPaginaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaPaginaToolStripMenuItem.Click
        ' A deleted page is recorded with version 0 and type "**", which marks it as a whole page
        ' rather than a widget. The only page is kept, del_pag then gives "" and nothing is recorded.
        Dim s As String = root_pag.del_pag(CB_pag.Text)
        If s <> "" Then storico.input(s, 0, CB_pag.Text, "E"c, "**") : flag_salva = True
        ' The page list is refreshed even when the page was kept.
        rendering_pag()
    End Sub
#End Region

#Region "The help"
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        ' Uses the same Unix split as the PDF preview: xdg-open on Unix, the shell elsewhere.
        If os = "Unix" Then Process.Start("xdg-open", "http://help.example/") Else Process.Start("http://help.example/")
    End Sub

    Private Sub TB_tts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_tts.Click
        toolbar()
    End Sub
#End Region

End Class
