''' <summary>
''' Tests the page list of file_pagina, the Form_Pagina dialog, the main window's zoom, page and
''' thumbnail controls, the properties dialog with a save-and-open round trip, and the shell's
''' answers to commands. Each test builds its own document and forms, presses their buttons with
''' PerformClick, and reads the results back from the file_pagina they share. ConMessaggio wraps any
''' call that may open a modal box, and its Boolean result is how a test checks that a refusal
''' message did or did not appear. Numeri reduces a document to the pag numbers of its pages in list
''' order, so renumbering can be compared as one array.
''' </summary>
Public Class PagesTests

    ' Runs act while a timer closes any modal box it opens; tells whether one was opened.
    Private Shared Function ConMessaggio(ByVal act As Action) As Boolean
        Dim aperto As Boolean = False
        ' A Forms timer ticks through the message loop, and a modal box runs a loop of its own, so
        ' ticks still arrive while act is blocked inside it.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList copies OpenForms first, because Close takes the form out
                               ' of that collection while the loop is still walking it.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   ' Both statements after Then belong to the If, so only modal
                                   ' forms are flagged and closed, and the test's own non-modal
                                   ' dialogs stay open.
                                   If f.Modal Then aperto = True : f.Close()
                               Next
                           End Sub
        t.Start()
        act()
        ' Stopped as soon as act returns, so later boxes in the same test are not closed by this
        ' call.
        t.Stop()
        Return aperto
    End Function

    Private Shared Function Numeri(ByVal p As file_pagina) As Long()
        ' Projects each page to its pag field in ArrPagina order, so renumbering after an insert
        ' shows up as {1, 2, 3, 4}.
        Return p.ArrPagina.Cast(Of pagina).Select(Function(x) x.pag).ToArray
    End Function

#Region "Pagine (file_pagina)"
    <Fact>
    Public Sub AggiungiInserisciEliminaRinumerano()
        Dim p As New file_pagina
        ' A new file_pagina already holds one page, so two adds bring corrente_pagine to 3.
        p.add_pag()
        p.add_pag("A3", "o"c)
        Assert.Equal(3L, p.corrente_pagine)
        ' obj_foglio follows the page added last, so pag_x is the A3 page's 1682.
        Assert.Equal(1682L, p.obj_foglio.pag_x)
        Dim a3 As pagina = p.ArrPagina(2)

        ' add_preview(1) inserts a page at index 1, and that page becomes the current sheet, as
        ' the Same check shows.
        p.add_preview(1)
        Dim nuova As pagina = p.ArrPagina(1)
        Assert.Same(nuova.obj_foglio, p.obj_foglio)
        ' Pages after the insert are renumbered: the old pages 2 and 3 become 3 and 4.
        Assert.Equal(New Long() {1, 2, 3, 4}, Numeri(p))

        ' Deleting page 4 removes the A3 page, the one shown fourth.
        p.del_pag(4)
        Assert.DoesNotContain(a3, p.ArrPagina.Cast(Of pagina))
        Assert.Equal(3L, p.corrente_pagine)
        ' Page 2 is the inserted page; the pages left are renumbered 1 and 2.
        p.del_pag(2)
        Assert.DoesNotContain(nuova, p.ArrPagina.Cast(Of pagina))
        Assert.Equal(New Long() {1, 2}, Numeri(p))
        Assert.Equal(2L, p.corrente_pagine)
    End Sub

    <Fact>
    Public Sub PaginaInesistenteEUnicaPaginaRifiutate()
        Dim p As New file_pagina
        p.add_pag()
        ' On a two-page document, asking for page 3 raises a message and leaves the current page
        ' at 2.
        Assert.True(ConMessaggio(Sub() p.set_pag(3)))
        Assert.Equal(2L, p.corrente_pagine)
        ' set_piu on the last page does not go past it.
        p.set_piu()
        Assert.Equal(2L, p.corrente_pagine)
        p.del_pag(2)
        ' Deleting the only page left is refused with a message, and the list keeps its one page.
        Assert.True(ConMessaggio(Sub() p.del_pag(1)))
        Assert.Equal(1, p.ArrPagina.Count)
    End Sub

    <Fact>
    Public Sub GestionePagineScambiaEliminaAggiunge()
        Dim p As New file_pagina
        ' The list is the starting page a, the A3 landscape page b, then the default page c.
        p.add_pag("A3", "o"c)
        p.add_pag()
        Dim a As Object = p.ArrPagina(0), b As Object = p.ArrPagina(1), c As Object = p.ArrPagina(2)
        Dim fp As New Form_Pagina With {.root_pag = p}
        fp.Show()
        ' With entries 0 and 2 selected, B_Xcg swaps a and c.
        fp.LB_pag.SelectedIndices.Add(0) : fp.LB_pag.SelectedIndices.Add(2)
        fp.B_Xcg.PerformClick()
        fp.LB_pag.SelectedIndex = 1
        fp.B_del_pag.PerformClick()
        fp.LB_pag.SelectedIndex = 0
        ' Adding with entry 0 selected puts the new page after c, so a ends third.
        fp.B_pag_Add.PerformClick()
        ' Every entry keeps its own label after a deletion followed by an addition.
        Assert.Equal(3, fp.LB_pag.Items.Cast(Of String).Distinct.Count)
        ' B_ok writes the dialog's list back to root_pag: c, the new page, then a, renumbered 1 to
        ' 3.
        fp.B_ok.PerformClick()
        Assert.Equal(3L, p.totale_pagine)
        Assert.Same(c, p.ArrPagina(0))
        Assert.Same(a, p.ArrPagina(2))
        Assert.DoesNotContain(b, p.ArrPagina.Cast(Of Object))
        Assert.Equal(New Long() {1, 2, 3}, Numeri(p))
    End Sub

    <Fact>
    Public Sub GestionePagineLaMagliettaSegueScambioESpostamenti()
        ' A shirt page (landscape), added after page 1, is swapped with page 2 or moved one place
        ' either way; OK makes it where it went, without an empty message box.
        For Each caso As String In {"Xcg vvo", "down ovv", "up vvo"}
            Dim p As New file_pagina
            p.add_pag()
            Dim fp As New Form_Pagina With {.root_pag = p}
            fp.Show()
            fp.LB_pag.SelectedIndex = 0
            ' With entry 0 selected, the shirt page goes in at index 1, between the two portrait
            ' pages: v, o, v.
            fp.B_pag_add_mag.PerformClick()
            fp.LB_pag.SelectedIndex = 1
            ' Both statements after Then run only in the Xcg case; selecting index 2 along with 1
            ' swaps the shirt page with the last page.
            If caso.StartsWith("Xcg") Then fp.LB_pag.SelectedIndices.Add(2) : fp.B_Xcg.PerformClick()
            ' The expected strings show that pag_down takes the entry toward the start of the list
            ' and pag_up toward its end.
            If caso.StartsWith("down") Then fp.pag_down.PerformClick()
            If caso.StartsWith("up") Then fp.pag_up.PerformClick()
            Assert.False(ConMessaggio(Sub() fp.B_ok.PerformClick()))
            ' The second word of caso is each page's fog_ver in order; for example, "Xcg vvo"
            ' means portrait, portrait, landscape.
            Assert.Equal(caso.Split(" "c)(1), String.Concat(p.ArrPagina.Cast(Of pagina).Select(Function(x) x.obj_foglio.fog_ver)))
            ' Disposed inside the loop, so the next case's dialog is the only one open.
            fp.Dispose()
        Next
    End Sub
#End Region

#Region "Vista (main)"
    <Fact>
    Public Sub ZoomPagineMiniatureEBarreNellaFinestra()
        Dim f As New main
        f.Show()
        Application.DoEvents()
        ' Re-evaluated after the resize: both scroll bars must lie inside the client area.
        Dim barreDentro = Function() f.VScrollBar.Right <= f.ClientSize.Width AndAlso f.HScrollBar.Top < f.ClientSize.Height
        Assert.True(barreDentro())
        f.Size = New Size(900, 700)
        ' DoEvents lets the layout run before the bars are measured.
        Application.DoEvents()
        Assert.True(barreDentro())

        f.Tzoom_piu.PerformClick()
        Assert.Equal("125 %", f.CB_zoom.Text)
        ' One step up from 100 gives 125 and two steps down give 75, so each step here is 25
        ' points.
        f.Tzoom_meno.PerformClick() : f.Tzoom_meno.PerformClick()
        Assert.Equal("75 %", f.CB_zoom.Text)
        ' Entry 6 of CB_zoom is 200 %, and at that zoom the vertical bar's Maximum is 10.
        f.CB_zoom.SelectedIndex = 6
        Assert.Equal("200 %", f.CB_zoom.Text)
        Assert.Equal(10, f.VScrollBar.Maximum)
        f.Tzoom_100.PerformClick()
        Assert.Equal("100 %", f.CB_zoom.Text)

        f.B_pag_Add.PerformClick()
        ' B_pag_Add adds page 2 and the A3 landscape item adds page 3, which CB_pag then shows.
        f.A3PaysageToolStripMenuItem.PerformClick()
        Assert.Equal("3", f.CB_pag.Text)
        f.B_pag_meno.PerformClick()
        Assert.Equal("2", f.CB_pag.Text)
        f.CB_pag.SelectedIndex = 0
        ' Deleting the first page leaves two entries in CB_pag.
        f.EliminaPaginaToolStripMenuItem.PerformClick()
        Assert.Equal(2, f.CB_pag.Items.Count)

        ' The thumbnail panel takes its place beside the page instead of past the window's edge.
        f.tb_toolbar.PerformClick()
        Assert.True(f.tool_preview.Visible)
        Assert.True(f.VScrollBar.Right <= f.tool_preview.Left AndAlso f.tool_preview.Right <= f.ClientSize.Width)
        f.tb_toolbar.PerformClick()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub MargineSopraLeMiniatureNonOffreElimina()
        Dim f As New main
        f.Show()
        f.B_pag_Add.PerformClick()
        f.tb_toolbar.PerformClick()
        ' OnMouseUp is protected, so reflection raises a right click at (50, 5), at the top margin
        ' of the thumbnail panel.
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tool_preview, {New MouseEventArgs(MouseButtons.Right, 1, 50, 5, 0)})
        ' Read before the context menu is closed: adding is offered there, deleting is not.
        Dim offerte = {f.add_tool_preview.Available, f.del_tool_preview.Available}
        f.previewStrip.Close()
        f.tb_toolbar.PerformClick()
        f.Dispose()
        ' Asserted only after Dispose, so the form is cleaned up even when the check fails.
        Assert.Equal({True, False}, offerte)
    End Sub
#End Region

#Region "Proprietà del documento"
    <Fact>
    Public Sub ProprietaEFormatiRestanoDopoSalvaEApri()
        Dim p As New file_pagina With {.file_font = New class_fonts}
        ' The A3 page is appended after the first page, then add_preview puts a page at index 1,
        ' giving A4v, A4v, A3o.
        p.add_pag("A3", "o"c)
        p.add_preview(1)
        Dim pro As New Form_Proprieta With {.root_pag = p}
        pro.Show()
        pro.TB_tit.Text = "Titolo" : pro.TB_aut.Text = "Mario Rossi" : pro.TB_ogg.Text = "Prova" : pro.TB_PC.Text = "uno, due"
        pro.B_ok.PerformClick()
        ' GetTempFileName creates an empty file; the ".txt" suffix gives a separate new path,
        ' which salva then writes.
        Dim file As String = IO.Path.GetTempFileName() & ".txt"
        p.salva(file)

        Dim q As New file_pagina With {.file_font = New class_fonts}
        ' apri returns False when the file loads; the refused foreign file in PdfTests gets True.
        Assert.False(q.apri(file))
        Assert.Equal(New String() {"Titolo", "Mario Rossi", "Prova", "uno, due"}, {q.Titolo, q.Autore, q.Oggetto, q.ParoleChiave})
        Assert.Equal(p.data_c, q.data_c)
        Assert.Equal(3L, q.totale_pagine)
        Assert.Equal(New String() {"A4v", "A4v", "A3o"}, q.ArrPagina.Cast(Of pagina).Select(Function(x) x.obj_foglio.fog_dim & x.obj_foglio.fog_ver).ToArray)
        Assert.Equal(1682L, q.ArrPagina(2).obj_foglio.pag_x)
        ' A new dialog on q fills its boxes from the properties q has just loaded.
        pro = New Form_Proprieta With {.root_pag = q}
        pro.Show()
        Assert.Equal("Titolo", pro.TB_tit.Text)
        pro.Dispose()
    End Sub
#End Region

#Region "Shell"
    <Fact>
    Public Sub ShellRispondeAiComandi()
        Dim pth As New class_path
        Dim s As New shell With {.conf = New class_conf(pth), .path_file = pth}
        ' help lists the commands, each followed by a space and a CRLF.
        Assert.Equal("info " & vbCrLf & "path " & vbCrLf, s.rand("help"))
        Assert.Contains("Versione : " & SoftVer, s.rand("info"))
        Assert.Contains("ID : " & Process.GetCurrentProcess.Id, s.rand("ProID"))
        Assert.Contains("path img: " & pth.path_i, s.rand("path"))
        ' Settings changed by command are read back through "conf." and "conf.lista", where
        ' Statistiche on shows as cact=1.
        s.rand("logo off") : s.rand("Statistiche on")
        Assert.Contains("logo=off", s.rand("conf."))
        Assert.Contains("cact=1", s.rand("conf.lista"))
        s.rand("logo on") : s.rand("Statistiche off")
        Assert.Equal("on0", s.conf.getConf("logo") & s.conf.getConf("cact"))
        ' Commands are case-sensitive: "Info" gets an empty answer.
        Assert.Equal("", s.rand("Info"))

        ' A command typed after the prompt is answered, followed by a new prompt.
        s.Show()
        ' The appended line end, matched to the platform in os, makes the shell answer the typed
        ' line.
        s.TextBox.AppendText("info" & If(os = "Unix", vbLf, vbCrLf))
        Assert.Contains(SoftName, s.TextBox.Text)
        Assert.EndsWith("> ", s.TextBox.Text)
        ' exit hides the shell window rather than leaving it shown.
        s.rand("exit")
        Assert.False(s.Visible)
    End Sub
#End Region

End Class
