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

        f.B_paly1.PerformClick()
        Dim lefts As New List(Of Integer)
        Dim shown As Image = f.PictureBox.Image
        Dim until = DateTime.Now.AddSeconds(10)
        Dim hl As Rectangle
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            If f.PictureBox.Image IsNot shown Then
                shown = f.PictureBox.Image
                hl = Find(shown, box, Function(c) c.ToArgb = Color_Select.ToArgb)
                If hl.IsEmpty Then Exit Do
                lefts.Add(hl.Left)
            End If
        Loop While DateTime.Now < until
        ' Three words, each lit left of the next, then the page is drawn without highlight.
        Assert.Equal(3, lefts.Count)
        Assert.True(lefts(0) < lefts(1) AndAlso lefts(1) < lefts(2))
        Assert.True(hl.IsEmpty)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub WordsToolbarCollectsCopiedTextsIntoTextBoxesAndNodes()
        Dim f As New main
        f.Show()
        Application.DoEvents()
        Dim tick As New Timer With {.Interval = 300}
        AddHandler tick.Tick, Sub()
                                  tick.Stop()
                                  Dim bar = Application.OpenForms.OfType(Of toolbar).First
                                  ' An empty clipboard collects nothing.
                                  Clipboard.Clear()
                                  bar.B_Text.PerformClick()
                                  Clipboard.SetText("testo copiato")
                                  bar.B_Text.PerformClick()
                                  Clipboard.SetText("nodo copiato")
                                  bar.T_Nodo.PerformClick()
                                  bar.B_max.PerformClick()
                              End Sub
        tick.Start()
        f.TB_tts.PerformClick()

        Dim ws = CType(Field(f, "root_pag").obj_widget, ArrayList)
        Assert.Equal({"widget_text", "widget_Nodo"}, ws.Cast(Of Object).Select(Function(w) w.GetType.Name).ToArray)
        Assert.Equal("testo copiato", ws(0).get_text)
        Assert.Equal("nodo copiato", ws(1).Titolo_t)
        Assert.True(f.Visible)
        f.Dispose()
    End Sub
End Class
