Imports System.Reflection

Public Class EditTests
    Private Shared Function Pagina(f As main) As file_pagina
        Return f.GetType.GetField("root_pag", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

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
        Dim d As String = ChrW(22) & "x1" & "0100" & ChrW(20) & ChrW(22) & "y1" & "0100" & ChrW(20) & ChrW(22) & "x2" & "0300" & ChrW(20) & ChrW(22) & "y2" & "0200" & ChrW(20) & ChrW(22) & "TT" & Format(Len(s), "0000") & s & ChrW(20)
        b.apri(d, Len(d))
        Pagina(f).obj_widget.Add(b)
        f.All()
        f.CopyToolStripMenuItem.PerformClick()
        f.PasteToolStripMenuItem.PerformClick()
        Dim p = Pagina(f).obj_widget(1)
        Assert.IsType(Of widget_sub_barcode)(p)
        Assert.NotEqual(b.ID, p.ID)
        Dim tt = Function(w As Object) Mid(w.salva_srt, InStr(w.salva_srt, ChrW(22) & "TT"))
        Assert.Equal(tt(b), tt(p))

        Dim t As New widget_sub_timeline
        t.Arr_thumbtack.Add(New thumbtack With {.label1 = "Pin", .data = New String("*"c, 22)})
        Pagina(f).obj_widget.Clear()
        Pagina(f).obj_widget.Add(t)
        f.All()
        f.CopyToolStripMenuItem.PerformClick()
        f.PasteToolStripMenuItem.PerformClick()
        Assert.Equal("Pin", Pagina(f).obj_widget(1).Arr_thumbtack(0).label1)
        f.Dispose()
    End Sub
End Class
