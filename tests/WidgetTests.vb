Imports System.Reflection

Public Class WidgetTests
#Region "Helpers: drive main and its dialogs as a user does"
    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        ' Public is included along with NonPublic, so this also reads public fields such as
        ' ArrSelect or n1 if they are declared that way.
        Return o.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal what As String, ByVal e As EventArgs)
        ' The On* methods are protected on Control; invoking them raises the event as real input
        ' would, without going through the message queue.
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Function Tutti(ByVal c As Control) As IEnumerable(Of Control)
        ' Flattens the control tree depth-first, each control before its children, so controls
        ' that are not exposed as members can be found by type.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Tutti(x)))
    End Function

    ''' <summary>Runs act on the first shown form T (of the class named nome, if given), from a timer that
    ''' also ticks inside modal loops.</summary>
    Friend Shared Sub WhenShown(Of T As Form)(ByVal act As Action(Of T), Optional ByVal nome As String = Nothing)
        ' A Forms timer ticks on the UI thread, inside ShowDialog's loop too, so WhenShown must be
        ' armed before the click that opens the dialog.
        Dim tm As New Timer With {.Interval = 20}
        AddHandler tm.Tick, Sub()
                                ' Visible skips forms that exist but are not shown yet; nome lets
                                ' T be plain Form and still single out one class, such as the
                                ' message box form.
                                Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso (nome Is Nothing OrElse x.GetType.Name = nome))
                                If d Is Nothing Then Return
                                ' Stopped before act runs, so the handler fires once even when act
                                ' opens a further modal loop that keeps the timer ticking.
                                tm.Stop()
                                act(d)
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Mono's file dialog is a form: the name is typed in its name box and Open pressed, a few
    ''' ticks after it shows (pressed while it still draws its thumbnails, Mono's dialog locks up).</summary>
    Private Shared Sub PickFile(ByVal path As String, Optional ByVal tasto As String = "Open")
        Dim n = 0, tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                ' The file dialog is found only by its caption, "Open".
                                Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Text = "Open")
                                If d Is Nothing Then Return
                                n += 1
                                ' The name is typed on the fourth tick after the dialog is first
                                ' seen, about 300 ms later.
                                If n < 4 Then Return
                                tm.Stop()
                                ' The editable ComboBox is the name box; the dialog's other combos
                                ' are drop-down lists.
                                Tutti(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                ' tasto is "Open" or "Cancel"; an empty path with "Cancel"
                                ' dismisses the dialog with no choice.
                                Tutti(d).OfType(Of Button).First(Function(x) x.Text = tasto).PerformClick()
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>A fresh folder holding only the test's files, where the picture dialog opens.</summary>
    Private Shared Function Cartella(ByVal f As main) As String
        ' A random name under the temp folder gives every call a new, empty folder.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)
        IO.Directory.CreateDirectory(dir)
        ' The "img" setting is the folder that the picture dialog opens in.
        CType(Field(f, "conf"), class_conf).setConf("img", dir)
        Return dir
    End Function

    Private Shared Function Avvia() As main
        ' Armed before main is built, so a logo window shown during startup is closed as soon as
        ' it appears.
        WhenShown(Of logo)(Sub(l) l.Close())
        Dim f As New main
        f.Show()
        ' DoEvents runs pending startup messages before the test starts driving the form.
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Pag(ByVal f As main) As file_pagina
        Return Field(f, "root_pag")
    End Function

    Private Shared Function Sel(ByVal f As main) As ArrayList
        Return Field(f, "ArrSelect")
    End Function

    ''' <summary>The picture-box point of a page point at the current offset and zoom.</summary>
    Private Shared Function Pt(ByVal f As main, ByVal x As Long, ByVal y As Long) As Point
        Dim fo = Pag(f).obj_foglio
        ' With off_x 30 and zoom1 2, page x 100 maps to 30 + 100 × 2 = 230.
        Return New Point(fo.off_x + x * fo.zoom1, fo.off_y + y * fo.zoom1)
    End Function

    Private Shared Sub Mouse(ByVal f As main, ByVal what As String, ByVal p As Point)
        Raise(f.PictureBox, what, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
    End Sub

    ''' <summary>Press at one page point and release at another, long after any earlier click.</summary>
    Friend Shared Sub Drag(ByVal f As main, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long)
        ' DoubleClick relies on this: its second press comes right after a Drag, with start left
        ' as this call set it.
        GetType(main).GetField("start", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, Date.MinValue)
        Mouse(f, "OnMouseDown", Pt(f, x1, y1))
        ' A move between the press and the release, so handlers that track the pointer see the
        ' drag's end point.
        Mouse(f, "OnMouseMove", Pt(f, x2, y2))
        Mouse(f, "OnMouseUp", Pt(f, x2, y2))
    End Sub

    Private Shared Sub DoubleClick(ByVal f As main, ByVal x As Long, ByVal y As Long)
        ' The first press and release go through Drag; the second press follows at once at the
        ' same point.
        Drag(f, x, y, x, y)
        Mouse(f, "OnMouseDown", Pt(f, x, y))
        Mouse(f, "OnMouseUp", Pt(f, x, y))
    End Sub

    Private Shared Sub Tasto(ByVal c As Control, ByVal k As Keys, Optional ByVal su As Boolean = False)
        ' su chooses KeyUp; the Tab and Delete steps below send KeyUp.
        Raise(c, If(su, "OnKeyUp", "OnKeyDown"), New KeyEventArgs(k))
    End Sub

    ''' <summary>Holds or lets go Ctrl in Mono's keyboard state, where the program reads it for a click.</summary>
    Private Shared Sub Ctrl(ByVal giu As Boolean)
        ' Works only with Mono's X11 backend: elsewhere GetType returns Nothing, and the GetField
        ' call that follows fails.
        Dim kb = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' The byte for ControlKey is set to &H80 to hold the key and to 0 to release it.
        CType(Field(kb, "key_state_table"), Byte())(Keys.ControlKey) = If(giu, &H80, 0)
    End Sub

    ''' <summary>Picks a kind in the T_IRM chooser, then drags it on the page.</summary>
    Private Shared Sub Oggetto(ByVal f As main, ByVal kind As Integer, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long)
        WhenShown(Of Form_AddOgg)(Sub(d)
                                      ' kind is the chooser's list index; the type checks in these
                                      ' tests show 0 as widget_objet, 1 as barcode, 2 as sub-table
                                      ' and 3 as timeline.
                                      Tutti(d).OfType(Of ListBox).First.SelectedIndex = kind
                                      ' AcceptButton closes the chooser, and the Drag that follows
                                      ' places the chosen kind.
                                      CType(d.AcceptButton, Button).PerformClick()
                                  End Sub)
        ' T_IRM opens the chooser, which the armed timer answers; Drag runs only after the dialog
        ' has closed.
        f.T_IRM.PerformClick()
        Drag(f, x1, y1, x2, y2)
    End Sub

    Private Shared Function Inchiostro(ByVal f As main, ByVal x1 As Long, ByVal y1 As Long, ByVal x2 As Long, ByVal y2 As Long, ByVal test As Func(Of Color, Boolean)) As Integer
        ' The page rectangle is turned into picture-box pixels first, so a count grows with the
        ' square of the zoom.
        Dim img As Bitmap = f.PictureBox.Image, a = Pt(f, x1, y1), b = Pt(f, x2, y2), n = 0
        ' The right and bottom edges are left out of the count.
        For y = a.Y To b.Y - 1
            For x = a.X To b.X - 1
                If test(img.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function
#End Region

#Region "Jobs"
    <Fact>
    Public Sub SelectCtrlClickAllTabMoveResizeDeleteAndLock()
        Dim f = Avvia()
        Oggetto(f, 0, 100, 100, 200, 150)
        Oggetto(f, 0, 300, 100, 400, 150)
        Oggetto(f, 0, 100, 300, 200, 350)
        Dim w = Pag(f).obj_widget, o As widget_objet = w(2)
        ' A press and release at one point inside the first box select only that box.
        Drag(f, 150, 120, 150, 120)
        Assert.Equal({w(0)}, Sel(f).ToArray)
        ' With Ctrl held, the click adds w(1) to the selection instead of replacing it.
        Ctrl(True)
        Drag(f, 350, 120, 350, 120)
        Ctrl(False)
        Assert.Equal({w(0), w(1)}, Sel(f).ToArray)
        f.SelectAllToolStripMenuItem.PerformClick()
        Assert.Equal(3, Sel(f).Count)
        ' After clicking w(1) in the full selection, Tab leaves only the next widget, w(2),
        ' selected.
        Drag(f, 350, 120, 350, 120)
        Tasto(f, Keys.Tab, True)
        Assert.Equal({w(2)}, Sel(f).ToArray)
        ' Dragging from inside the box moves it by (30, 20): x 100–200 becomes 130–230 and y
        ' 300–350 becomes 320–370.
        Drag(f, 150, 320, 180, 340)
        Assert.Equal({130L, 320L, 230L, 370L}, {o.loca_x1, o.loca_y1, o.loca_x2, o.loca_y2})
        ' The bottom-right handle sits just outside the corner.
        Drag(f, 234, 374, 284, 394)
        ' The handle dragged by (50, 20) moves only the corner: 230 → 280 and 370 → 390, while x1
        ' and y1 stay as they were.
        Assert.Equal({280L, 390L}, {o.loca_x2, o.loca_y2})
        Tasto(f, Keys.Delete, True)
        Assert.DoesNotContain(o, w.Cast(Of Object))
        ' With Lock_off a click selects nothing; Lock_on makes the same click select again.
        f.Lock_off.PerformClick()
        Drag(f, 150, 120, 150, 120)
        Assert.Empty(Sel(f))
        f.Lock_on.PerformClick()
        Drag(f, 150, 120, 150, 120)
        Assert.Equal({w(0)}, Sel(f).ToArray)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TextBoxFromB_ColWithLoadedTextAndStyleReopensWithItsValues()
        Dim txt = IO.Path.GetTempFileName() & ".txt"
        IO.File.WriteAllText(txt, "Ciao mondo.")
        Dim f = Avvia()
        ' PickFile is armed before B_Apri so that the file dialog receives the text file; the bold
        ' and center checks below follow from B_G and B_C.
        WhenShown(Of B_Col)(Sub(d)
                                PickFile(txt)
                                d.B_Apri.PerformClick()
                                d.B_G.PerformClick()
                                d.B_C.PerformClick()
                                d.B_ok.PerformClick()
                            End Sub)
        ' The timer answers B_Col whenever the tool or the drag that follows opens it.
        f.B_Text.PerformClick()
        Drag(f, 100, 100, 300, 200)
        Dim w As widget_text = Pag(f).obj_widget(0)
        Assert.Equal("Ciao mondo.", w.text)
        Assert.True(w.font_c.getFont(w.text_hash).Bold)
        Assert.Equal(HorizontalAlignment.Center, w.font_c.getAllineamento(w.text_hash))
        ' Dark pixels in the top 30 units of the box show that the loaded text was drawn.
        Assert.True(Inchiostro(f, 100, 100, 300, 130, Function(c) c.R < 100) > 20)
        Dim visto As String = ""
        ' Reopened, the dialog shows the box's text and bold state, and B_A leaves without
        ' changing them.
        WhenShown(Of B_Col)(Sub(d)
            visto = d.TextBox.Text & d.TextBox.Font.Bold
            d.B_A.PerformClick()
        End Sub)
        ' A double click on the box reopens the dialog.
        DoubleClick(f, 200, 150)
        Assert.Equal("Ciao mondo.True", visto)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ImagesAndNodeWithPictureDrawAtHalfFullAndDoubleZoom()
        Dim f = Avvia()
        Dim dir = Cartella(f), png = IO.Path.Combine(dir, "a.png"), jpg = IO.Path.Combine(dir, "b.jpg")
        Using b As New Bitmap(40, 20)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.Red)
            End Using
            b.Save(png, Imaging.ImageFormat.Png)
            b.Save(jpg, Imaging.ImageFormat.Jpeg)
        End Using
        ' The png box covers y 20–60 and the jpg box y 80–120, both 80 units wide.
        For Each p In {png, jpg}
            PickFile(p)
            f.T_img.PerformClick()
            Drag(f, 20, If(p = png, 20, 80), 100, If(p = png, 60, 120))
        Next
        ' ToolStripButton4 opens the picture dialog that PickFile answers; ToolStripButton11
        ' closes the node editor, as in the link test.
        WhenShown(Of Form_Nodo)(Sub(d)
                                    d.TextBox_Tio.Text = "Titolo"
                                    d.TextBox_txt.Text = "Corpo"
                                    PickFile(png)
                                    d.ToolStripButton4.PerformClick()
                                    d.ToolStripButton11.PerformClick()
                                End Sub)
        f.T_B.PerformClick()
        Drag(f, 120, 20, 240, 140)
        Dim n As widget_Nodo = Pag(f).obj_widget(2)
        Assert.Equal({"Titolo", "Corpo"}, {n.Titolo_t, n.Text_t})
        ' A non-empty img_h means the node kept the chosen picture.
        Assert.NotEqual("", n.img_h)
        Dim rosso = Function(c As Color) c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60
        For Each z In {50, 100, 200}
            ' setZoom and then rendering redraw the page, and Pt reads the same zoom1 to scale the
            ' rectangles.
            Pag(f).obj_foglio.setZoom(z)
            f.rendering()
            ' Red pixels per 100 % area: the whole png box, the inside of the jpg box, some of the node.
            Assert.InRange(Inchiostro(f, 20, 20, 100, 60, rosso) * 10000 \ (z * z), 2800, 3200)
            ' A box 5 units inside the jpg: 70 × 30 = 2100 page units, with the edges of the
            ' picture left out.
            Assert.InRange(Inchiostro(f, 25, 85, 95, 115, rosso) * 10000 \ (z * z), 2000, 2200)
            Assert.True(Inchiostro(f, 120, 20, 240, 140, rosso) > 0)
        Next
        ' The title is read once, then cleared, with a picture choice cancelled: the picture stays
        ' and the body is what a later reading finds.
        Drag(f, 50, 200, 50, 200)
        Drag(f, 170, 41, 190, 41)
        ' h keeps the picture's key, so the test can show that the cancelled choice left it
        ' unchanged.
        Dim visto As String = "", h = n.img_h
        WhenShown(Of Form_Nodo)(Sub(d)
            visto = d.TextBox_Tio.Text
            d.TextBox_Tio.Text = ""
            PickFile("", "Cancel")
            d.ToolStripButton4.PerformClick()
            d.ToolStripButton11.PerformClick()
        End Sub)
        DoubleClick(f, 180, 80)
        Assert.Equal("Titolo", visto)
        Assert.Equal(h, n.img_h)
        Drag(f, 50, 200, 50, 200)
        Drag(f, 172, 51, 188, 51)
        ' With the title cleared, the first text to read is the body.
        Assert.Equal("Corpo", n.tts_text(0))
        ' A bitmap named like the stored b.jpg is turned into a JPEG of its own: b.jpg keeps its content.
        Dim bmp = IO.Path.Combine(dir, "b.bmp")
        Using b As New Bitmap(40, 20)
            b.Save(bmp, Imaging.ImageFormat.Bmp)
        End Using
        PickFile(bmp)
        f.T_img.PerformClick()
        Drag(f, 20, 150, 100, 190)
        Dim j As widget_Images = Pag(f).obj_widget(1)
        ' j.img equals the MD5 of its stored file, so the stored b.jpg still holds the content
        ' that its key names.
        Assert.Equal(j.img, GetMD5(Pag(f).file_Images.get_path(j.img)))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub LinkBetweenTwoNodesOpensForm_LinkOnDoubleClick()
        Dim f = Avvia()
        For Each x In {100, 400}
            ' ToolStripButton11 closes each node editor with its defaults.
            WhenShown(Of Form_Nodo)(Sub(d) d.ToolStripButton11.PerformClick())
            f.T_B.PerformClick()
            Drag(f, x, 100, x + 100, 160)
        Next
        f.T_Link.PerformClick()
        ' Drawn from the middle of the first node to the middle of the second, so n1 and n2 are
        ' those nodes.
        Drag(f, 150, 130, 450, 130)
        Dim l As widget_Link = Pag(f).obj_widget(2)
        Assert.Same(Pag(f).obj_widget(0), Field(l, "n1"))
        Assert.Same(Pag(f).obj_widget(1), Field(l, "n2"))
        WhenShown(Of Form_Link)(Sub(d)
            d.TextBox.Text = "causa"
            d.B_ok.PerformClick()
        End Sub)
        ' (300, 130) is the midpoint of the link.
        DoubleClick(f, 300, 130)
        Assert.Equal("causa", l.text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TableFromForm_TabellaThenCellsThroughForm_Tabella_objAtAnyZoom()
        Dim f = Avvia()
        WhenShown(Of Form_Tabella)(Sub(d)
            d.UD_c.Value = 3
            d.UD_r.Value = 2
            d.B_ok.PerformClick()
        End Sub)
        f.T_tabel.PerformClick()
        ' 300 × 100 with 3 columns and 2 rows makes cells 100 × 50, so (350, 175) falls in the
        ' third column and second row.
        Drag(f, 100, 100, 400, 200)
        Dim t As widget_tabella = Pag(f).obj_widget(0)
        Assert.Equal({3L, 2L}, {t.c, t.r})
        Dim png = IO.Path.Combine(Cartella(f), "c.png")
        Using b As New Bitmap(20, 20)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        For Each z In {100, 200}
            Pag(f).obj_foglio.setZoom(z)
            f.rendering()
            WhenShown(Of Form_Tabella_obj)(Sub(d)
                d.TextBox.Text = "z" & z & vbLf & "."
                ' A picture chosen, then a choice cancelled on the next edit.
                PickFile(If(z = 100, png, ""), If(z = 100, "Open", "Cancel"))
                d.B_img.PerformClick()
                d.B_ok.PerformClick()
            End Sub)
            ' Third column, second row: the same cell at both zooms.
            DoubleClick(f, 350, 175)
        Next
        Dim celle = CType(Field(t, "Arr_obj"), ArrayList).Cast(Of Cellula)
        ' A single cell: the second edit replaced the text and kept the picture.
        Assert.Equal({"z200" & vbLf & "."}, celle.Select(Function(c) c.text))
        ' ac and ar count from 0: third column, second row.
        Assert.Equal({2L, 1L}, {celle(0).ac, celle(0).ar})
        Assert.NotEqual("", celle(0).img_h)
        ' The last column divider, dragged at zoom 200, lands where it was dropped.
        Drag(f, 300, 130, 350, 130)
        ' The table spans x 100–400, so a divider dropped at 350 sits at (350 − 100) / 300 ≈ 0.833
        ' of its width.
        Assert.Equal(0.833, CDbl(CType(Field(t, "Arr_c"), ArrayList)(1)), 3)
        ' Moved, undone and redone, the table keeps its dividers and its cell.
        Dim prima = t.salva_srt
        ' A drag from inside the table moves it 30 units right, so salva_srt changes.
        Drag(f, 150, 120, 180, 120)
        Dim dopo = t.salva_srt
        Assert.NotEqual(prima, dopo)
        f.UndoToolStripMenuItem.PerformClick()
        Assert.Equal(prima, t.salva_srt)
        f.RedoToolStripMenuItem.PerformClick()
        Assert.Equal(dopo, t.salva_srt)
        Assert.Equal("z200" & vbLf & ".", celle(0).text)
        ' Cut to one column from the cell editor, the table leaves that cell out, takes a new cell in
        ' its second row, reads it at zoom 200 and saves as .pdf.
        WhenShown(Of Form_Tabella_obj)(Sub(d)
            WhenShown(Of Form_Tabella)(Sub(d2)
                d2.UD_c.Value = 1
                d2.B_ok.PerformClick()
            End Sub)
            ' tb_tab opens Form_Tabella from inside the cell editor, and the inner WhenShown sets
            ' one column there.
            d.tb_tab.PerformClick()
        End Sub)
        ' After the move the table spans x 130–430; this double click opens the cell editor.
        DoubleClick(f, 405, 175)
        WhenShown(Of Form_Tabella_obj)(Sub(d)
            d.TextBox.Text = "a"
            d.B_ok.PerformClick()
        End Sub)
        ' Once the table is cut to one column, this double click opens a new cell in its second
        ' row.
        DoubleClick(f, 280, 175)
        Drag(f, 50, 50, 50, 50)
        Drag(f, 272, 175, 288, 175)
        ' tmp_obj_tts and flag_tts show that the table is the object being read.
        Assert.Same(t, Field(f, "tmp_obj_tts"))
        Assert.Equal(1L, Field(f, "flag_tts"))
        ' The save to .pdf has to finish with the table holding its new cell.
        Pag(f).salva(IO.Path.Combine(Cartella(f), "t.pdf"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TimelineWithTwoPinsFromForm_date()
        Dim f = Avvia()
        WhenShown(Of Form_linea_del_tempo)(Sub(d)
                                               For Each anno In {"1969", "1492"}
                                                   ' Armed before each BAdd, so Form_date answers with
                                                   ' that year.
                                                   WhenShown(Of Form_date)(Sub(fd)
                                                       fd.tbAnno.Text = anno
                                                       fd.B_ok.PerformClick()
                                                   End Sub)
                                                   d.BAdd.PerformClick()
                                               Next
                                               ' Entry 5 of CB_Taille gives the tmp_size of 18
                                               ' checked below.
                                               d.CB_Taille.SelectedIndex = 5
                                               d.B_ok.PerformClick()
                                           End Sub)
        Oggetto(f, 3, 100, 300, 400, 320)
        Dim tl As widget_sub_timeline = Pag(f).obj_widget(0)
        Dim pins = tl.Arr_thumbtack.Cast(Of thumbtack)
        ' The pins are sorted by date, earliest first, and the two ends get flag 0 and 1.
        Assert.Equal({"1-Gennaio-1492", "1-Gennaio-1969"}, pins.Select(Function(p) p.label1))
        Assert.Equal({0D, 1D}, pins.Select(Function(p) p.flag))
        ' The timeline is 10 units tall, although the drag spanned 20.
        Assert.Equal(10L, tl.loca_y2 - tl.loca_y1)
        Assert.Equal(18S, tl.tmp_size)
        Dim visto As Integer
        ' Modifica and Elimina then Annulla leave the pins as they were; Elimina then OK keeps it.
        WhenShown(Of Form_linea_del_tempo)(Sub(d)
            visto = d.ListBox.Items.Count
            WhenShown(Of Form_date)(Sub(fd)
                fd.tbAnno.Text = "1800"
                fd.B_ok.PerformClick()
            End Sub)
            d.ListBox.SelectedIndex = 1
            d.BMod.PerformClick()
            d.ListBox.SelectedIndex = 0
            d.Bdel.PerformClick()
            d.B_A.PerformClick()
        End Sub)
        ' y 305 lies inside the timeline's band at 300–310.
        DoubleClick(f, 250, 305)
        Assert.Equal(2, visto)
        pins = tl.Arr_thumbtack.Cast(Of thumbtack)
        Assert.Equal({"1-Gennaio-1492", "1-Gennaio-1969"}, pins.Select(Function(p) p.label1))
        Assert.Equal({0D, 1D}, pins.Select(Function(p) p.flag))
        WhenShown(Of Form_linea_del_tempo)(Sub(d)
            d.ListBox.SelectedIndex = 0
            d.Bdel.PerformClick()
            d.B_ok.PerformClick()
        End Sub)
        DoubleClick(f, 250, 305)
        Assert.Equal({"1-Gennaio-1969"}, tl.Arr_thumbtack.Cast(Of thumbtack).Select(Function(p) p.label1))
        f.Dispose()
        ' A "-" typed in the year, then the date cleared and a time set: the pin keeps "**" for its date.
        Dim pin As New Form_date With {.tmp_new = True}
        pin.Show()
        pin.tbAnno.Text = "-"
        pin.B_data.PerformClick()
        pin.cb_ora.SelectedIndex = 9
        pin.B_ok.PerformClick()
        Assert.Equal("0800" & New String("*"c, 18), pin.tmp_thumbtack.data)
        ' A five-digit year comes back when the pin is edited again.
        pin = New Form_date With {.tmp_new = True}
        pin.Show()
        pin.tbAnno.Text = "40000"
        pin.B_ok.PerformClick()
        ' The new dialog reads the very thumbtack that the first one built.
        Dim again As New Form_date With {.tmp_thumbtack = pin.tmp_thumbtack}
        again.Show()
        Assert.Equal("40000", again.tbAnno.Text)
        again.Dispose()
    End Sub

    <Fact>
    Public Sub BarcodesEan13AndCode39SubTableAndPlainObject()
        Dim f = Avvia()
        Dim refused As String = ""
        ' A code Generate refuses (letters, a decimal point) is not placed by OK either; OK completes a
        ' short code as Generate does.
        For Each testo In {"12A", "12.5"}
            WhenShown(Of Form_barcode)(Sub(d)
                                           d.TB_code.Text = testo
                                           d.B_gen.PerformClick()
                                           ' tmp_gui is read after Generate; it stays empty for
                                           ' both refused codes.
                                           refused &= d.tmp_gui
                                           d.B_ok.PerformClick()
                                       End Sub)
            Oggetto(f, 1, 100, 100, 300, 180)
        Next
        Assert.Equal(0, Len(refused))
        ' Neither refused code leads to a widget being placed.
        Assert.Empty(Pag(f).obj_widget)
        WhenShown(Of Form_barcode)(Sub(d)
                                       d.TB_code.Text = "400638133393"
                                       d.B_ok.PerformClick()
                                   End Sub)
        Oggetto(f, 1, 100, 100, 300, 180)
        Dim b = Pag(f).obj_widget(0)
        ' The 12 digits get their check digit, 1, appended.
        Assert.Equal("4006381333931", Field(b, "bar_str"))
        ' An EAN-13 pattern is 95 modules, one character each in tmp_gui.
        Assert.Equal(95, Len(Field(b, "tmp_gui")))
        ' A 13-digit code with a wrong check digit is offered the right one, and Yes takes it.
        WhenShown(Of Form_barcode)(Sub(d)
                                       ' The message box is a Form whose class name is
                                       ' MessageBoxForm; its Yes button is found by text with &
                                       ' removed.
                                       WhenShown(Of Form)(Sub(m) m.Controls.OfType(Of Button).First(Function(x) x.Text.Replace("&", "") = "Yes").PerformClick(), "MessageBoxForm")
                                       d.TB_code.Text = "4006381333930"
                                       d.B_ok.PerformClick()
                                   End Sub)
        DoubleClick(f, 200, 140)
        Assert.Equal("4006381333931", Field(b, "bar_str"))
        WhenShown(Of Form_barcode)(Sub(d)
                                       ' Entry 1 is Code 39, as the read-back below shows.
                                       d.cb_code.SelectedIndex = 1
                                       d.TB_code.Text = "CIAO"
                                       d.B_gen.PerformClick()
                                       d.B_ok.PerformClick()
                                   End Sub)
        DoubleClick(f, 200, 140)
        Assert.Equal("Code39", Field(b, "tmp_enco"))
        Dim visto As String = ""
        WhenShown(Of Form_barcode)(Sub(d)
            visto = d.cb_code.Text & " " & d.TB_code.Text
            d.B_A.PerformClick()
        End Sub)
        DoubleClick(f, 200, 140)
        Assert.Equal("Code 39 CIAO", visto)

        Oggetto(f, 2, 400, 100, 450, 150)
        Oggetto(f, 0, 100, 300, 200, 400)
        Dim w = Pag(f).obj_widget, s As widget_sub_tabella = w(1)
        Assert.Equal({"widget_sub_barcode", "widget_sub_tabella", "widget_objet"}, w.Cast(Of Object).Select(Function(o) o.GetType.Name))
        ' A sub-table dragged as 50 × 50 comes out 24 wide and 500 tall.
        Assert.Equal({24L, 500L}, {s.loca_x2 - s.loca_x1, s.loca_y2 - s.loca_y1})
        Assert.True(Inchiostro(f, 100, 300, 201, 401, Function(c) c.R < 100) > 300)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FormulaTypedWithStructureKeysAndGreekLetter()
        Dim f = Avvia()
        Dim nu As String = "", largo As New List(Of Integer)
        WhenShown(Of logo_math)(Sub(l) l.Close())
        WhenShown(Of Form_math)(Sub(d)
                                    Dim scrivi = Sub(s As String)
                                                     For Each ch In s
                                                         ' Each character is a KeyDown with no key, then a
                                                         ' KeyPress that carries the character.
                                                         Tasto(d, Keys.None)
                                                         Raise(d, "OnKeyPress", New KeyPressEventArgs(ch))
                                                     Next
                                                 End Sub
                                    scrivi("2+")
                                    ' Ctrl+F starts a fraction: 1 in the numerator, Down to the
                                    ' denominator for 3, then Right to leave it.
                                    Tasto(d, Keys.F Or Keys.Control) : scrivi("1") : Tasto(d, Keys.Down) : scrivi("3") : Tasto(d, Keys.Right)
                                    ' Nu is picked inside the power, which then holds three elements.
                                    WhenShown(Of Form_AlfabetoGreco)(Sub(g)
                                                                         nu = g.BMai_V.Text & g.BMin_v.Text
                                                                         g.BMin_v.PerformClick()
                                                                     End Sub)
                                    ' Ctrl+P starts a power holding 2; Ctrl+G opens the Greek
                                    ' chooser, answered above with nu.
                                    Tasto(d, Keys.P Or Keys.Control) : scrivi("2") : Tasto(d, Keys.G Or Keys.Control) : Tasto(d, Keys.Right)
                                    Tasto(d, Keys.R Or Keys.Control) : scrivi("5") : Tasto(d, Keys.Right)
                                    ' scegli picks a letter directly, which adds the final
                                    ' Greco_r.
                                    WhenShown(Of Form_AlfabetoGreco)(Sub(g) g.scegli("p"c))
                                    Tasto(d, Keys.G Or Keys.Control)
                                    ' The 7 is typed and then removed by Backspace, so the formula
                                    ' ends with the Greek letter.
                                    scrivi("7") : Tasto(d, Keys.Back)
                                    ' The formula is drawn wider at 125% than at 100%.
                                    For Each z In {3, 4}
                                        d.ts_zoom.SelectedIndex = z
                                        Dim img As Bitmap = d.PictureBox.Image
                                        ' The index of the last column that holds a dark pixel,
                                        ' which measures the drawn width at entries 3 and 4.
                                        largo.Add(Enumerable.Range(0, img.Width).Last(Function(x) Enumerable.Range(0, img.Height).Any(Function(y) img.GetPixel(x, y).R < 100)))
                                    Next
                                    d.B_ok.PerformClick()
                                End Sub)
        f.T_fun.PerformClick()
        Drag(f, 100, 100, 400, 160)
        Dim m As widget_math = Pag(f).obj_widget(0)
        Assert.Equal({"Latino_r", "Frazione_r", "Latino_r", "Potenza_r", "Latino_r", "Radice_r", "Latino_r", "Greco_r"},
                     m.ArrMain.Cast(Of Object).Select(Function(o) o.GetType.Name))
        Assert.True(Inchiostro(f, 100, 100, 400, 160, Function(c) c.R < 100) > 50)
        Assert.Equal("Nn", nu)
        Assert.Contains(" ni ", m.ArrMain(3).tts)
        Assert.True(largo(1) > largo(0))
        Dim visto As Integer
        WhenShown(Of Form_math)(Sub(d)
            visto = CType(Field(d, "ArrMain"), ArrayList).Count
            d.B_A.PerformClick()
        End Sub)
        DoubleClick(f, 250, 130)
        ' Eight top-level elements, matching the type list checked above.
        Assert.Equal(8, visto)
        ' Dragged past the top edge, the formula and its power come back from its saved record.
        Drag(f, 250, 130, 250, 130)
        ' Dragged up by 120 units, the top moves from 100 to −20.
        Drag(f, 250, 130, 250, 10)
        Dim rec As String = "", back As New widget_math
        ' salva writes the record into rec, and apri reads it back using its length.
        m.salva(rec, 0, Nothing)
        back.apri(rec, Len(rec))
        Assert.Equal(-20L, back.loca_y1)
        Assert.Equal(m.salva_srt, back.salva_srt)
        f.Dispose()
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub Ean13CheckDigitAndPattern()
        Dim cb As New CodeBar
        ' Digits in odd places weigh 1 and those in even places 3: 20 + 3 × 23 = 89, and (10 − 9)
        ' mod 10 = 1.
        Assert.Equal("4006381333931", cb.EAN13_CalculateCheckSum("400638133393"))
        ' The only non-zero digit is in the twelfth place, weighed 3, so the check digit is 10 − 3
        ' = 7.
        Assert.Equal("0000000000017", cb.EAN13_CalculateCheckSum("000000000001"))
        Assert.Equal("10100011010100111010111101111010001001011001101010100001010000101000010111010010000101100110101",
                     cb.EAN13_getBar("4006381333931"))
        ' A code too short for the check is refused and left as it was.
        Dim corto = "12345"
        ' Refused, and corto still holds its five digits.
        Assert.False(cb.EAN13_CheckSum(corto))
        Assert.Equal("12345", corto)
    End Sub

    <Fact>
    Public Sub Code39NarrowWideTable()
        Dim cb As New CodeBar, g As String = ""
        Assert.False(cb.Code39_getBar("ar", g))
        Assert.Equal("101101011" & "011110110" & "011111001" & "101101011", g)
        Assert.True(cb.Code39_getBar("A#", g))
        Assert.Equal("101101011" & "011110110", g)
    End Sub

    <Fact>
    Public Sub ReadabilityIndex()
        Dim b As New B_Col
        Assert.Equal(184L, b.Gindex("Ciao mondo."))
        ' A second sentence lowers the index from 184 to 139.
        Assert.Equal(139L, b.Gindex("Ciao mondo. Questo e un testo."))
    End Sub

    <Fact>
    Public Sub FractionIsAsTallAsItsTallestNumeratorAndDenominatorElements()
        Dim g = Graphics.FromImage(New Bitmap(1, 1)), d As New d_gui, w, h, hf As Long
        Dim uno As New Latino_r("1"), fr As New Frazione_r(New Latino_r("1"), New Latino_r("3"))
        fr.addDenominatore(New Latino_r("4"))
        uno.Area(g, w, h, 1, d)
        fr.Area(g, w, hf, 1, d)
        ' The denominator holds "3" and "4" side by side, so the fraction is one element tall
        ' above and one below: 2 × h.
        Assert.Equal(2 * h, hf)
    End Sub

    <Fact>
    Public Sub TimelinePinsSortByDateAndSpreadEvenly()
        Dim d As New Form_linea_del_tempo With {.Arr_temp = New ArrayList}
        For Each anno In {1969, 1492, 2000}
            ' exUnix is the day count from 1 January of anno to 31 December 1999, times 86400; it
            ' is negative for years before 2000.
            d.Arr_temp.Add(New thumbtack With {.label1 = anno, .exUnix = cd(31, 12, 1999, 1, 1, anno) * 86400})
        Next
        d.bubbleSort(d.Arr_temp)
        d.cam()
        Assert.Equal({"1492", "1969", "2000"}, d.Arr_temp.Cast(Of thumbtack).Select(Function(p) p.label1))
        ' Positions are spread evenly by rank, not by date: 1969 gets 0.5, although its date lies
        ' near 2000.
        Assert.Equal({0D, 0.5D, 1D}, d.Arr_temp.Cast(Of thumbtack).Select(Function(p) p.flag))
        d.Arr_temp.RemoveRange(1, 2)
        d.cam()
        ' A single pin sits in the middle, at 0.5.
        Assert.Equal(0.5D, d.Arr_temp(0).flag)
        ' Days are counted across the 1582 calendar change: 4 and 15 October 1582 are consecutive.
        Assert.Equal(1L, cd(4, 10, 1582, 15, 10, 1582))
        ' cd counts 1 day from 31 December 1999 to 1 January 2000, which is 86400 seconds.
        Assert.Equal(86400L, cd(31, 12, 1999, 1, 1, 2000) * 86400)
    End Sub
#End Region
End Class
