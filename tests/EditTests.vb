Imports System.Reflection

''' <summary>
''' Editing tests on a shown main. Widgets are put straight into its page through the private
''' root_pag, menu items are clicked, and the resulting positions, selection and page list are
''' checked.
''' </summary>
Public Class EditTests
    Private Shared Function Pagina(f As main) As file_pagina
        Return f.GetType.GetField("root_pag", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Function Campo(f As main, nome As String) As FieldInfo
        Return f.GetType.GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ' Press at one page point and release at another, long after any earlier click.
    Private Shared Sub Mouse(f As main, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, Optional b As MouseButtons = MouseButtons.Left)
        ' Coordinates are page points. The page's off_x and off_y are added so that the PictureBox
        ' gets the spot where that point is drawn. Control's protected OnMouseDown and OnMouseUp
        ' are invoked through reflection, raising the events a real click would, and start is
        ' cleared to Date.MinValue first.
        Dim fo = Pagina(f).obj_foglio
        Campo(f, "start").SetValue(f, Date.MinValue)
        For Each m In {"OnMouseDown", "OnMouseUp"}
            Dim x = If(m = "OnMouseUp", x2, x1), y = If(m = "OnMouseUp", y2, y1)
            GetType(Control).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox, {New MouseEventArgs(b, 1, fo.off_x + x, fo.off_y + y, 0)})
        Next
    End Sub

    Private Shared Function NuovoLink(f As main) As widget_Link
        Dim l As New widget_Link
        l.obj_widget = Pagina(f).obj_widget
        l.Nuovo(300, 300, 400, 350)
        Pagina(f).obj_widget.Add(l)
        Return l
    End Function

    <Fact>
    Public Sub AlignLeftMovesALinkInTheSelection()
        Dim f As New main
        f.Show()
        Dim o As New widget_objet
        o.Nuovo(100, 100, 200, 150)
        Pagina(f).obj_widget.Add(o)
        Dim l = NuovoLink(f)
        f.All()
        f.tool_alignment_left.PerformClick()
        ' The link, from (300, 300) to (400, 350), moves to the object's left edge at x 100 and
        ' keeps its y and its 100 x 50 size.
        Assert.Equal(New Rectangle(100, 300, 100, 50), l.getRectangle)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub UndoAndRedoTheDeleteOfALink()
        Dim f As New main
        f.Show()
        Dim l = NuovoLink(f)
        f.All()
        f.Del()
        Assert.Empty(Pagina(f).obj_widget)
        f.UndoToolStripMenuItem.PerformClick()
        Dim back = Pagina(f).obj_widget.Cast(Of Object).Single
        Assert.IsType(Of widget_Link)(back)
        ' The restored widget must be a link whose salva_srt equals the deleted one's.
        Assert.Equal(l.salva_srt, back.salva_srt)
        f.RedoToolStripMenuItem.PerformClick()
        Assert.Empty(Pagina(f).obj_widget)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub PastedBarcodeAndTimelineKeepTheirContent()
        Dim f As New main
        f.Show()
        Dim b As New widget_sub_barcode
        Dim s As String = New Class_Cifrario().AES_Encrypt("EAN-134006381333931", b.keypwd)
        ' Each field is ChrW(22), a two-letter tag, a value and ChrW(20). Coordinates are four
        ' digits, and TT puts the payload length as four digits before the payload.
        Dim d As String = ChrW(22) & "x1" & "0100" & ChrW(20) & ChrW(22) & "y1" & "0100" & ChrW(20) & ChrW(22) & "x2" & "0300" & ChrW(20) & ChrW(22) & "y2" & "0200" & ChrW(20) & ChrW(22) & "TT" & Format(Len(s), "0000") & s & ChrW(20)
        b.apri(d, Len(d))
        Pagina(f).obj_widget.Add(b)
        f.All()
        f.CopyToolStripMenuItem.PerformClick()
        f.PasteToolStripMenuItem.PerformClick()
        Dim p = Pagina(f).obj_widget(1)
        Assert.IsType(Of widget_sub_barcode)(p)
        Assert.NotEqual(b.ID, p.ID)
        ' This takes the part of salva_srt from the TT tag on, so the pasted copy, which gets a
        ' new ID, must carry the same encrypted content.
        Dim tt = Function(w As Object) Mid(w.salva_srt, InStr(w.salva_srt, ChrW(22) & "TT"))
        Assert.Equal(tt(b), tt(p))

        Dim t As New widget_sub_timeline
        ' The data string is 22 asterisks, the same length as the data strings built in ConfTests.
        t.Arr_thumbtack.Add(New thumbtack With {.label1 = "Pin", .data = New String("*"c, 22)})
        Pagina(f).obj_widget.Clear()
        Pagina(f).obj_widget.Add(t)
        f.All()
        f.CopyToolStripMenuItem.PerformClick()
        f.PasteToolStripMenuItem.PerformClick()
        Assert.Equal("Pin", Pagina(f).obj_widget(1).Arr_thumbtack(0).label1)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ClickAfterADialogLockAndRightClickFollowTheSelection()
        Dim f As New main
        f.Show()
        Dim o As New widget_objet
        o.Nuovo(100, 100, 200, 150)
        Dim png = IO.Path.GetTempFileName() & ".png"
        Using b As New Bitmap(40, 20)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim imgs As Class_Images = Campo(f, "file_Images").GetValue(f)
        Dim i As New widget_Images With {.file_Images = imgs}
        i.Nuovo(imgs.nuova_img_path(png))
        i.setRectangle(New Rectangle(300, 100, 80, 40))
        Pagina(f).obj_widget.Add(o)
        Pagina(f).obj_widget.Add(i)
        Dim sel As ArrayList = Campo(f, "ArrSelect").GetValue(f)
        ' Ctrl held for a dialog's shortcut, released in the dialog: a plain click picks one widget.
        Campo(f, "bool_Ctrl").SetValue(f, True)
        ' With bool_Ctrl left True, a click on the object (inside 100..200 x 100..150) and then
        ' one on the image (300..380 x 100..140) must leave only the image selected.
        Mouse(f, 150, 120, 150, 120)
        Mouse(f, 340, 120, 340, 120)
        Assert.Equal({i}, sel.ToArray)
        ' The menu counts the selection, not the page: no image selected, none to save.
        Mouse(f, 150, 120, 150, 120)
        ' The left click selects the object alone; the right click opens MStrip, whose items are
        ' read before it is closed.
        Mouse(f, 150, 120, 150, 120, MouseButtons.Right)
        Dim voci = {f.tool_image_export.Available, f.tool_layers.Available}
        f.MStrip.Close()
        Assert.Equal({False, True}, voci)
        f.Lock_off.PerformClick()
        Assert.Empty(sel)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub RedoOfAMoveAndUndoRedoOfPages()
        Dim f As New main
        f.Show()
        Dim o As New widget_objet
        o.Nuovo(100, 100, 200, 150)
        Pagina(f).obj_widget.Add(o)
        ' A click at (150, 120) selects the object. Pressing there and releasing at (250, 220)
        ' then moves it by 100 each way, so loca_x1 goes from 100 to 200.
        Mouse(f, 150, 120, 150, 120)
        Mouse(f, 150, 120, 250, 220)
        Assert.Equal(200L, o.loca_x1)
        f.UndoToolStripMenuItem.PerformClick()
        Assert.Equal(100L, o.loca_x1)
        f.RedoToolStripMenuItem.PerformClick()
        Assert.Equal(200L, o.loca_x1)

        ' An A3 page with a widget between two others is deleted, brought back at its place and
        ' deleted again; then the added page goes and the move before is undone.
        Dim p = Pagina(f)
        f.A3PaysageToolStripMenuItem.PerformClick()
        Dim w As New widget_objet
        w.Nuovo(10, 10, 50, 50)
        p.obj_widget.Add(w)
        f.B_pag_Add.PerformClick()
        f.CB_pag.SelectedIndex = 1
        f.EliminaPaginaToolStripMenuItem.PerformClick()
        Assert.Equal(2L, p.totale_pagine)
        f.UndoToolStripMenuItem.PerformClick()
        Dim a3 As pagina = p.ArrPagina(1)
        Assert.Equal({"A3", "o"}, {a3.obj_foglio.fog_dim, a3.obj_foglio.fog_ver})
        Assert.Equal(w.salva_srt, a3.obj.Cast(Of Object).Single.salva_srt)
        Assert.Equal(3L, p.totale_pagine)
        f.RedoToolStripMenuItem.PerformClick()
        Assert.Equal(2L, p.totale_pagine)
        For n = 1 To 3
            ' The three undos take back the redone delete, the page add and the move. The A3
            ' setting is not among them, as page 1 is still A3 afterwards.
            f.UndoToolStripMenuItem.PerformClick()
        Next
        Assert.Equal(2L, p.totale_pagine)
        Assert.Equal("A3", p.ArrPagina(1).obj_foglio.fog_dim)
        Assert.Equal(100L, o.loca_x1)
        f.Dispose()
    End Sub
End Class
