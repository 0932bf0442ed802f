Imports System.Reflection

Public Class SpeechTests
    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Shared Sub Mouse(ByVal f As main, ByVal what As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>Bounds of the pixels of the picture inside r that pass test (empty when none).</summary>
    Private Shared Function Find(ByVal img As Bitmap, ByVal r As Rectangle, ByVal test As Func(Of Color, Boolean)) As Rectangle
        Dim x1 = Integer.MaxValue, y1 = Integer.MaxValue, x2 = -1, y2 = -1
        For y = r.Top To r.Bottom - 1
            For x = r.Left To r.Right - 1
                If test(img.GetPixel(x, y)) Then
                    x1 = Math.Min(x1, x) : y1 = Math.Min(y1, y) : x2 = Math.Max(x2, x) : y2 = Math.Max(y2, y)
                End If
            Next
        Next
        If x2 < 0 Then Return Rectangle.Empty
        Return Rectangle.FromLTRB(x1, y1, x2 + 1, y2 + 1)
    End Function

    <Fact>
    Public Sub ReadingATextBoxHighlightsEachWordInOrderThenEnds()
        ' The paste lands at the running paste position, which earlier tests move down the page;
        ' it starts again at the top so the box is inside the drawn picture.
        pp_x = 0 : pp_y = 0 : pp_y_off = 0
        Dim f As New main
        f.Show()
        Application.DoEvents()
        Clipboard.SetText("uno due tre")
        f.PasteToolStripMenuItem.PerformClick()
        Dim pag = Field(f, "root_pag")
        Dim w = pag.obj_widget(0)
        Dim box As New Rectangle(w.loca_x1 + pag.obj_foglio.off_x + 2, w.loca_y1 + pag.obj_foglio.off_y + 2, 96, 30)
        Dim ink = Find(f.PictureBox.Image, box, Function(c) c.R < 100 AndAlso c.G < 100 AndAlso c.B < 100)
        ' Drag across the drawn text, as a user does with nothing selected.
        Mouse(f, "OnMouseDown", ink.Left - 3, ink.Top + ink.Height \ 2)
        Mouse(f, "OnMouseUp", ink.Right + 3, ink.Top + ink.Height \ 2)

        ' A reading of B_Col or Form_math, on the same voice, marks nothing on main's page.
        Field(f, "_tts").Leggi_tts("altro testo letto")
        Assert.Empty(Lit(f, box))

        f.B_play1.PerformClick()
        Dim lefts = Lit(f, box)
        ' Three words, each lit left of the next, then the page is drawn without highlight.
        Assert.Equal(3, lefts.Count)
        Assert.True(lefts(0) < lefts(1) AndAlso lefts(1) < lefts(2))
        f.Dispose()
    End Sub

    ''' <summary>Left edge of the highlight on each redraw of the page, until one shows none.</summary>
    Private Shared Function Lit(ByVal f As main, ByVal box As Rectangle) As List(Of Integer)
        Dim lefts As New List(Of Integer)
        Dim shown As Image = f.PictureBox.Image
        Dim until = DateTime.Now.AddSeconds(10)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            If f.PictureBox.Image IsNot shown Then
                shown = f.PictureBox.Image
                Dim hl = Find(shown, box, Function(c) c.ToArgb = Color_Select.ToArgb)
                If hl.IsEmpty Then Return lefts
                lefts.Add(hl.Left)
            End If
        Loop While DateTime.Now < until
        Return Nothing
    End Function

    <Fact>
    Public Sub PausaHoldsTheReadingUntilPressedAgainOrLeggiOrStop()
        Dim tts As New SintesiVocale
        Dim words = 0
        AddHandler tts.Word_tts, Sub(p, l, fl) words += 1
        Dim wait = Sub(n As Integer)
                       Dim until = DateTime.Now.AddSeconds(3)
                       Do While words < n AndAlso DateTime.Now < until
                           Application.DoEvents()
                           Threading.Thread.Sleep(10)
                       Loop
                   End Sub
        tts.Leggi_tts("uno due tre")
        tts.Pausa_tts()
        wait(1)
        Assert.Equal(0, words)
        tts.Pausa_tts()
        wait(3)
        Assert.Equal(3, words)
        tts.Pausa_tts()
        tts.Leggi_tts("quattro")
        wait(4)
        Assert.Equal(4, words)
        tts.Pausa_tts()
        tts.Stop_tts()
        tts.Leggi_tts("cinque")
        wait(5)
        Assert.Equal(5, words)
    End Sub

    <Fact>
    Public Sub DragStartAnywhereAlongTheTextChoosesTheNearestPosition()
        ' Wide characters followed by narrow ones, where the zones once left gaps that gave 0.
        Dim text = "WiWmil Wl mmiiWW"
        Dim g = Graphics.FromImage(New Bitmap(400, 50))
        Dim fnt As New Font("Arial", 20, GraphicsUnit.Pixel)
        Dim b As New Rectangle(0, 0, 400, 50)
        Dim sf As New StringFormat
        Dim last = 0L, o, l As Long
        ' Each drag ends left of the text, so its length is the position where it starts.
        For x = 0 To CInt(g.MeasureString(text, fnt).Width) + 4
            SelectTxt(x, 12, 0, 12, o, l, text, fnt, sf, b, g)
            Assert.True(l >= last AndAlso l <= last + 1, "at x " & x & ": " & l & " after " & last)
            last = l
        Next
        Assert.Equal(Len(text), last)
        ' A table cell with no text gives no selection.
        Assert.False(SelectTxt(0, 12, 100, 12, o, l, "", fnt, sf, b, g))
    End Sub

    <Fact>
    Public Sub WordsToolbarCollectsCopiedTextsIntoTextBoxesAndNodes()
        Dim f As New main
        f.Show()
        Application.DoEvents()
        Dim tick As New Timer With {.Interval = 300}
        Dim kept As Boolean
        AddHandler tick.Tick, Sub()
                                  tick.Stop()
                                  Dim bar = Application.OpenForms.OfType(Of toolbar).First
                                  ' A clipboard without text collects nothing and is left as it was.
                                  Clipboard.SetImage(New Bitmap(4, 4))
                                  bar.B_Text.PerformClick()
                                  kept = Clipboard.ContainsImage
                                  Clipboard.SetText("testo copiato")
                                  bar.B_Text.PerformClick()
                                  Clipboard.SetText("nodo copiato")
                                  bar.T_Nodo.PerformClick()
                                  ' With a window to copy from (Windows), a copy that brings no text
                                  ' collects nothing, and the earlier text is put back.
                                  GetType(toolbar).GetField("tmp_ID", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(bar, New IntPtr(1))
                                  Clipboard.SetText("vecchio")
                                  bar.B_Text.PerformClick()
                                  kept = kept AndAlso Clipboard.GetText = "vecchio"
                                  bar.B_max.PerformClick()
                              End Sub
        tick.Start()
        f.TB_tts.PerformClick()

        Dim ws = CType(Field(f, "root_pag").obj_widget, ArrayList)
        Assert.Equal({"widget_text", "widget_Nodo"}, ws.Cast(Of Object).Select(Function(w) w.GetType.Name).ToArray)
        Assert.Equal("testo copiato", ws(0).get_text)
        Assert.Equal("nodo copiato", ws(1).Titolo_t)
        Assert.True(kept)
        Assert.True(f.Visible)
        f.Dispose()
    End Sub
End Class
