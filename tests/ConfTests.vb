Imports System.Reflection

''' <summary>
''' Round-trip and settings tests. A document built in memory is saved to a txt file, opened into a
''' second document and compared widget by widget through each widget's salva. Other tests check
''' class_conf persistence, Class_Cifrario and the unsaved-changes flag of main, which they reach
''' through reflection on its private fields.
''' </summary>
Public Class ConfTests

    ' A document wired as main.NuovoFoglio wires it.
    Private Function Documento(ByVal p As class_path, ByVal conf As class_conf, ByVal fonts As class_fonts, ByVal imgs As Class_Images, ByVal tts As SintesiVocale) As file_pagina
        ' Both the saved document and the reopened one are built here, so they share one
        ' class_path, class_conf, Class_Images and SintesiVocale; the first test empties the
        ' shared class_fonts before reopening.
        Dim doc As New file_pagina
        doc.getConf(conf)
        doc.tts = tts
        doc.file_Images = imgs
        doc.file_font = fonts
        doc.path_file = p
        Return doc
    End Function

    <Fact>
    Public Sub TwoPageDocumentSavedAsTxtOpensBackTheSame()
        Dim p As New class_path
        Dim conf As New class_conf(p)
        Dim fonts As New class_fonts
        Dim imgs As New Class_Images(p)
        imgs.conf = conf
        Dim tts As New SintesiVocale
        Dim doc = Documento(p, conf, fonts, imgs, tts)

        Dim t As New widget_text With {.tts = tts, .conf = conf, .font_c = fonts}
        t.Nuovo("Ciao" & If(os = "Unix", vbLf, vbCrLf) & "mondo")
        ' The font comes from the shared class_fonts, which is cleared before apri, so the
        ' reopened text box must get its font back from the file alone.
        t.text_hash = fonts.NewFont("Arial", 14)
        ' Dragged past the page's left and top edges, as the image and the object below.
        t.setRectangle(New Rectangle(-15, -120, 100, 100))
        doc.obj_widget.Add(t)

        Dim png = Path.Combine(Path.GetTempPath(), "conf_test.png")
        Using b As New Bitmap(40, 20)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim i As New widget_Images With {.file_Images = imgs}
        i.Nuovo(imgs.nuova_img_path(png))
        i.setRectangle(New Rectangle(-30, 10, 40, 20))
        doc.obj_widget.Add(i)

        Dim n As New widget_Nodo With {.tts = tts, .conf = conf, .tmp_Font = fonts, .file_Images = imgs}
        n.Nuovo("Titolo")
        n.Text_t = "Corpo del nodo"
        ' The title area as last drawn with the page scrolled right and down.
        n.Titolo_z = New Rectangle(-20, -5, 100, 30)
        ' Dragged past the left edge of the page.
        n.loca_x1 = -30
        doc.obj_widget.Add(n)

        Dim tl As New widget_sub_timeline With {.tts = tts, .conf = conf, .loca_x1 = 100, .loca_y1 = 400, .loca_x2 = 500, .loca_y2 = 410}
        For Each anno In {"1815", "1915"}
            ' data is ten asterisks, the year and eight more asterisks, 22 characters in all.
            ' exUnix is computed in Long through CLng: (1815 - 2000) * 31536000 = -5834160000 and
            ' (1915 - 2000) * 31536000 = -2680560000. Both are below the Integer range, so the
            ' round trip is checked on values that need a Long.
            tl.Arr_thumbtack.Add(New thumbtack With {.data = "**********" & anno.PadRight(12, "*"c), .label1 = "1-Gennaio-" & anno, .exUnix = (CLng(anno) - 2000) * 31536000})
        Next
        tl.Arr_thumbtack(0).flag = 0
        tl.Arr_thumbtack(1).flag = 1
        doc.obj_widget.Add(tl)

        Dim lk As New widget_Link With {.tts = tts, .conf = conf, .obj_widget = doc.obj_widget}
        ' The link runs from the node's centre, found by integer division, to (500, 405), the
        ' middle of the timeline's right end, whose y runs from 400 to 410.
        lk.Nuovo((n.loca_x1 + n.loca_x2) \ 2, (n.loca_y1 + n.loca_y2) \ 2, 500, 405)
        doc.obj_widget.Add(lk)
        Dim o As New widget_objet
        o.Nuovo(-40, -5, 60, 70)
        doc.obj_widget.Add(o)

        ' add_pag makes the document two pages long; the reopened one must report totale_pagine 2
        ' and hold the same widget types on each page in the same order.
        doc.add_pag()
        Dim tb As New widget_tabella With {.tts = tts, .file_Images = imgs, .color_br = Color.Red, .color_sf = Color.White}
        tb.setRectangle(New Rectangle(40, -20, 200, 100))
        doc.obj_widget.Add(tb)
        Dim st As New widget_sub_tabella With {.tts = tts, .conf = conf}
        st.Nuovo(50, 60, 0, 0)
        doc.obj_widget.Add(st)
        Dim m As New widget_math With {.tts = tts, .conf = conf, .file_Images = imgs, .loca_x1 = 10, .loca_y1 = 10, .loca_x2 = 200, .loca_y2 = 50, .Size_m = 15}
        m.ArrMain.Add(New Latino_r("x"))
        doc.obj_widget.Add(m)

        Dim file = Path.Combine(Path.GetTempPath(), "conf_test.txt")
        doc.salva(file)

        fonts.Clear()
        Dim back = Documento(p, conf, fonts, imgs, tts)
        ' apri is expected to return False on the file salva has just written.
        Assert.False(back.apri(file))
        Assert.Equal(2L, back.totale_pagine)
        ' d1 and d2 go through the same salva calls with the shared l and a, one for each original
        ' widget and one for its reopened twin, and must match after each pair, so every field a
        ' widget writes survives the txt round trip.
        Dim d1 As String = "", d2 As String = "", l As Long, a As New ArrayList
        For pg = 0 To 1
            Dim prima As ArrayList = doc.ArrPagina(pg).obj, dopo As ArrayList = back.ArrPagina(pg).obj
            Assert.Equal(prima.Cast(Of Object).Select(Function(w) w.GetType.Name), dopo.Cast(Of Object).Select(Function(w) w.GetType.Name))
            For w = 0 To prima.Count - 1
                prima(w).salva(d1, l, a)
                dopo(w).salva(d2, l, a)
                Assert.Equal(d1, d2)
            Next
        Next
        ' Index 3 on page 0 is the timeline, the fourth widget added before add_pag; its second
        ' pin must come back with its label and its Long exUnix.
        Dim pin As thumbtack = back.ArrPagina(0).obj(3).Arr_thumbtack(1)
        Assert.Equal("1-Gennaio-1915", pin.label1)
        Assert.Equal(tl.Arr_thumbtack(1).exUnix, pin.exUnix)

        ' Saved again it gives the same file: text-box records and the fonts of the earlier document
        ' once grew it on each open and save.
        Dim file2 = Path.Combine(Path.GetTempPath(), "conf_test2.txt")
        back.salva(file2)
        ' Every ChrW(22) "dm" tag, with the digits after it, is removed from both files; the rest
        ' of the two saves must match character for character.
        Dim senzaData = Function(f As String) Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(f), ChrW(22) & "dm\d+", "")
        Assert.Equal(senzaData(file), senzaData(file2))
    End Sub

    <Fact>
    Public Sub LinkLabelWithALineBreakComesBackFromTxt()
        Dim p As New class_path
        Dim conf As New class_conf(p)
        Dim imgs As New Class_Images(p)
        imgs.conf = conf
        Dim doc = Documento(p, conf, New class_fonts, imgs, New SintesiVocale)
        Dim lk As New widget_Link With {.conf = conf, .obj_widget = doc.obj_widget}
        lk.Nuovo(100, 100, 300, 200)
        lk.text = "prima" & If(os = "Unix", vbLf, vbCrLf) & "seconda"
        lk.flag_n2 = 1
        doc.obj_widget.Add(lk)
        Dim file = Path.Combine(Path.GetTempPath(), "conf_link.txt")
        doc.salva(file)
        Dim back = Documento(p, conf, New class_fonts, imgs, New SintesiVocale)
        back.apri(file)
        ' The label's line break once split the record over two lines of the file.
        Assert.Equal(lk.text, back.obj_widget(0).text)
        Assert.Equal(1, back.obj_widget(0).flag_n2)
    End Sub

    <Fact>
    Public Sub SettingsSurviveANewClassConf()
        Dim p As New class_path
        Dim conf As New class_conf(p)
        ' setConf stores the value where a second class_conf on the same class_path reads it. A
        ' missing key reads as "", getConf_default returns the stored "77" over its default, and
        ' ListConf holds entries as key=value.
        conf.setConf("logo", "off")
        conf.setConf("mws", "77")
        Dim conf2 As New class_conf(p)
        Assert.Equal("off", conf2.getConf("logo"))
        Assert.Equal("77", conf2.getConf_default("mws", "100"))
        Assert.Equal("", conf2.getConf("nessuna"))
        Assert.Contains("logo=off", conf2.ListConf)
    End Sub

    <Fact>
    Public Sub CipherRoundTripAndBarcodePayload()
        Dim c As New Class_Cifrario
        Assert.Equal("testo à", c.AES_Decrypt(c.AES_Encrypt("testo à", "k"), "k"))
        ' Input that is not base64 comes back as an empty string rather than an exception, and Dec
        ' returns a plain line unchanged.
        Assert.Equal("", c.AES_Decrypt("non base64!", "k"))
        Assert.Equal("riga", c.Dec("riga"))

        Dim bc As New widget_sub_barcode
        Dim payload = c.AES_Encrypt("EAN-13" & "4006381333931", bc.keypwd)
        Assert.Equal(44, payload.Length)
        Dim rec = ChrW(22) & "ID" & bc.ID & ChrW(20) & ChrW(22) & "TT" & "0044" & payload & ChrW(20)
        bc.apri(rec, rec.Length)
        Dim d As String = "", l As Long
        bc.salva(d, l, New ArrayList)
        ' IndexOf finds ChrW(22), and 1 + 2 tag letters + 4 length digits = 7 characters lead to
        ' the payload. Its 44 characters must still decrypt to the joined "EAN-134006381333931".
        Dim tt = d.Substring(d.IndexOf(ChrW(22) & "TT") + 7, 44)
        Assert.Equal("EAN-134006381333931", c.AES_Decrypt(tt, bc.keypwd))
    End Sub

    Private Shared Function Campo(ByVal n As String) As FieldInfo
        Return GetType(main).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ' Runs act while a timer answers the first modal window of type T it opens with answer.
    Private Shared Function Rispondendo(Of T As Form)(ByVal answer As Action(Of T), ByVal act As Action) As Boolean
        ' A Windows Forms timer ticks on the UI thread, so it keeps running while act's modal
        ' dialog pumps messages. The first tick that finds a modal T stops the timer, records this
        ' in aperto and calls answer. If act opens no such dialog, the timer is stopped after act
        ' and False is returned.
        Dim aperto As Boolean = False
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Modal)
                                If d Is Nothing Then Return
                                tm.Stop()
                                aperto = True
                                answer(d)
                            End Sub
        tm.Start()
        act()
        tm.Stop()
        Return aperto
    End Function

    <Fact>
    Public Sub OptionsOnAFreshStartShowTheSizesInUseAndRefuseADecimal()
        Dim xdg = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        ' main is built while XDG_CONFIG_HOME points at a random folder name under the temp path,
        ' and the variable is restored right after, so settings kept by earlier runs are not
        ' found.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        Dim m As New main
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", xdg)
        Dim conf As class_conf = Campo("conf").GetValue(m)
        Dim o As New Form_Opzioni With {.conf = conf}
        o.Show()
        Assert.Equal({"100", "30", "120", "40", "160", "40"}, {o.tb_l_s.Text, o.tb_a_s.Text, o.tb_l_m.Text, o.tb_a_m.Text, o.tb_l_b.Text, o.tb_a_b.Text})
        o.PDF_Autore.Text = "Anna"
        o.B_ok.PerformClick()
        Assert.Equal("Anna", New class_conf(conf.path_file).getConf("PDF_Autore"))

        o = New Form_Opzioni With {.conf = conf}
        o.Show()
        o.tb_l_s.Text = "90" : o.tb_l_b.Text = "12.5" : o.PDF_Autore.Text = "Bruno"
        ' With 12.5 in a size box, B_ok opens a modal window, which is closed here. Neither the 90
        ' nor Bruno is kept: mws stays "100" and PDF_Autore stays "Anna".
        Assert.True(Rispondendo(Of Form)(Sub(d) d.Close(), Sub() o.B_ok.PerformClick()))
        Assert.Equal("100Anna", conf.getConf("mws") & conf.getConf("PDF_Autore"))
        o.Dispose()
        m.Dispose()
    End Sub

    ' Each change marks the document unsaved, so New and Esci ask; Yes in New saves at once and
    ' leaves a document that counts as unchanged.
    <Fact>
    Public Sub ChangesMarkTheDocumentAndNewSavesThemOnYes()
        Dim f As New main
        f.Show()
        Application.DoEvents()
        Dim pag As file_pagina = Campo("root_pag").GetValue(f)
        For Each y In {100, 300}
            Dim o As New widget_objet
            o.Nuovo(100, y, 200, y + 50)
            pag.obj_widget.Add(o)
        Next
        Dim passi As New Dictionary(Of String, Action) From {
            {"drag", Sub() WidgetTests.Drag(f, 150, 120, 170, 140)},
            {"Small", Sub() f.SmallToolStripMenuItem.PerformClick()},
            {"Copiare", Sub() f.tool_resize_horizon.PerformClick()},
            {"Allineato", Sub() f.tool_alignment_middle.PerformClick()},
            {"Incolla", Sub()
                            f.CopyToolStripMenuItem.PerformClick()
                            f.PasteToolStripMenuItem.PerformClick()
                        End Sub},
            {"Aggiungi Pagina", Sub() f.B_pag_Add.PerformClick()},
            {"Annulla", Sub() f.UndoToolStripMenuItem.PerformClick()},
            {"Ripristina", Sub() f.RedoToolStripMenuItem.PerformClick()},
            {"Proprieta", Sub() Rispondendo(Of Form_Proprieta)(Sub(d) d.B_ok.PerformClick(), Sub() f.TB_pro.PerformClick())}}
        ' Before each step all widgets are selected and flag_salva is cleared; the step must set
        ' the flag again, and the dictionary key names the failing step in the assertion.
        For Each p In passi
            f.All()
            Campo("flag_salva").SetValue(f, False)
            p.Value.Invoke()
            Assert.True(Campo("flag_salva").GetValue(f), p.Key)
        Next

        Dim file = Path.Combine(Path.GetTempPath(), "conf_nuovo.txt")
        IO.File.Delete(file)
        Dim tf = Campo("tmp_file").GetValue(f)
        ' tmp_file's private path field is pointed at a deleted temp file, so what the Yes answer
        ' saves lands there and can be read back.
        tf.GetType.GetField("path", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(tf, file)
        ' Clicks New and, in the modal window it opens, presses the button whose text equals
        ' risposta once the & accelerator marks are removed.
        Dim nuovo = Sub(risposta As String) Assert.True(Rispondendo(Of Form)(Sub(d) d.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = risposta).PerformClick(), Sub() f.NewToolStripMenuItem.PerformClick()))
        ' Answered at once, well within the second nuovo's Timer1 takes.
        nuovo("Yes")
        Assert.Contains(ChrW(22) & "W", IO.File.ReadAllText(file))
        Assert.False(Campo("flag_salva").GetValue(f))
        Campo("flag_salva").SetValue(f, True)
        ' With flag_salva set again, answering No also leaves flag_salva False.
        nuovo("No")
        Assert.False(Campo("flag_salva").GetValue(f))
        f.Dispose()
    End Sub
End Class
