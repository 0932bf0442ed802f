Imports System.Drawing.Printing
Imports System.Reflection

Public Class ExportPrintTests
    ' A document of n A4 pages; page k holds a black-framed box at x = 100 * k.
    Private Function Documento(n As Integer) As file_pagina
        Dim doc As New file_pagina
        For k As Integer = 1 To n
            If k > 1 Then doc.add_pag()
            Dim w As New widget_objet
            w.Nuovo(100 * k, 100, 100 * k + 50, 150)
            doc.ArrPagina(k - 1).obj.Add(w)
        Next
        Return doc
    End Function

    Private Function Nero(b As Bitmap, x As Integer, y As Integer) As Boolean
        Return b.GetPixel(x, y).GetBrightness < 0.5
    End Function

    ' No dark pixel in the w x h rectangle at x, y.
    Private Function Vuoto(b As Bitmap, x As Integer, y As Integer, w As Integer, h As Integer) As Boolean
        Return Not Enumerable.Range(x, w).Any(Function(i) Enumerable.Range(y, h).Any(Function(j) Nero(b, i, j)))
    End Function

    ' Runs ext() while the timer plays the user on Form_Esportazione (its dialog is modal).
    Private Sub Esporta(esp As class_Esportazione, utente As Action(Of Form_Esportazione))
        WidgetTests.WhenShown(utente)
        esp.ext()
    End Sub

    ' The form's PrintPage handler, run on a white 1200 x 1200 bitmap as PrintDocument.Print runs it
    ' (Mono's Print itself needs an installed printer); False when no page follows.
    Private Function StampaPagina(f As Form_Stampa, pagina As Bitmap) As Boolean
        Dim g As Graphics = Graphics.FromImage(pagina)
        g.Clear(Color.White)
        Dim e As New PrintPageEventArgs(g, Rectangle.Empty, Rectangle.Empty, New PageSettings)
        f.GetType.GetMethod("PrintDocument_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.PrintDocument, e})
        Return e.HasMorePages
    End Function

    <Fact>
    Public Sub ExportWritesChosenPageAndCancelWritesNothing()
        Dim dir As String = Path.Combine(Path.GetTempPath, RandomStr(6, "exp"))
        Directory.CreateDirectory(dir)
        Dim esp As New class_Esportazione With {.root_pag = Documento(2)}
        ' What B_ok hands back after the save dialog: page 2, PNG, 100 dpi.
        Esporta(esp, Sub(f)
                         f.Arr_pag.Add("2") : f.tip_file = "png" : f.zoom = 1
                         f.tip_path = Path.Combine(dir, "p.png") : f.flag_ok = True
                         f.Close()
                     End Sub)
        Using b As New Bitmap(Path.Combine(dir, "p.png"))
            Assert.Equal(New Size(595, 841), b.Size)
            Assert.True(Nero(b, 200, 120))   ' page 2's box
            Assert.False(Nero(b, 100, 120))  ' not page 1's
        End Using
        Esporta(esp, Sub(f) f.B_A.PerformClick())
        Assert.Single(Directory.GetFiles(dir))
    End Sub

    <Fact>
    Public Sub PageChoiceSendsThosePagesToPrint()
        Dim f As New Form_Stampa With {.root_pag = Documento(3)}
        f.Show()
        For Each scelta In {(1, {1, 3}), (2, {2}), (3, {1, 2})}
            f.CB_SePag.SelectedIndex = scelta.Item1
            If scelta.Item1 = 3 Then f.clb1.SetItemChecked(0, True) ' Personalizate: tick page 1 besides 2
            f.Print()
            ' The preview's job, then its own print button's, which runs no Print first.
            For Each lavoro In {"anteprima", "stampa"}
                Dim pagine As New List(Of Bitmap)
                Do
                    pagine.Add(New Bitmap(1200, 1200))
                Loop While StampaPagina(f, pagine.Last)
                Assert.Equal(scelta.Item2.Length, pagine.Count)
                For i As Integer = 0 To pagine.Count - 1
                    ' Print draws in points, the page's unit: 4/3 pixels a unit on this 96 dpi bitmap.
                    Assert.True(Nero(pagine(i), CInt(100 * scelta.Item2(i) * 4 / 3), 170))
                Next
            Next
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub WidgetLeftSelectedOnAnotherPageIsNeitherExportedNorPrinted()
        WidgetTests.WhenShown(Of logo)(Sub(l) l.Close())
        Dim f As New main
        f.Show()
        Dim doc As file_pagina = GetType(main).GetField("root_pag", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        Dim w As New widget_objet
        w.Nuovo(100, 100, 150, 150)
        doc.obj_widget.Add(w)
        f.SelectAllToolStripMenuItem.PerformClick()
        f.B_pag_Add.PerformClick()
        Dim file As String = Path.Combine(Path.GetTempPath, RandomStr(6, "sel") & ".png")
        WidgetTests.WhenShown(Of Form_Esportazione)(Sub(d)
                                         d.Arr_pag.Add("1") : d.tip_file = "png" : d.zoom = 1
                                         d.tip_path = file : d.flag_ok = True
                                         d.Close()
                                     End Sub)
        f.EsportazioneToolStripMenuItem.PerformClick()
        Using b As New Bitmap(file)
            Assert.True(Nero(b, 100, 120))
            ' The dashed frame 4 units outside the box and the handles 8 outside.
            Assert.True(Vuoto(b, 88, 88, 10, 70))
        End Using
        Dim carta As New Bitmap(1200, 1200)
        WidgetTests.WhenShown(Of Form_Stampa)(Sub(d)
                                   d.Print()
                                   StampaPagina(d, carta)
                                   d.Close()
                               End Sub)
        f.PrintToolStripMenuItem.PerformClick()
        Assert.True(Nero(carta, 133, 160))
        Assert.True(Vuoto(carta, 117, 117, 13, 93))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ErrorReportNotSentIsToldOnTheUiThread()
        ' url points at a closed local port, so the post fails at once.
        Dim f As New Form_errore("boom")
        Dim sulUi As Boolean? = Nothing, fine As Date = Now.AddSeconds(20)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim m = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "MessageBoxForm" AndAlso x.Visible)
                                If m IsNot Nothing Then
                                    sulUi = Not m.InvokeRequired
                                    m.BeginInvoke(New MethodInvoker(AddressOf m.Close))
                                ElseIf sulUi IsNot Nothing OrElse Now > fine Then
                                    tm.Stop()
                                    f.Close()
                                End If
                            End Sub
        tm.Start()
        f.ShowDialog()
        f.Dispose()
        Assert.True(sulUi)
    End Sub

    <Fact>
    Public Sub ShellPathOpenHandsTheFolderToTheDesktopOpener()
        Dim log As String = Path.GetTempFileName
        Environment.SetEnvironmentVariable("OPENER_LOG", log)
        Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/opener")) & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim pth As New class_path
        Dim s As New shell With {.conf = New class_conf(pth), .path_file = pth}
        s.rand("path open")
        Dim fine As Date = Now.AddSeconds(10)
        While File.ReadAllText(log) = "" AndAlso Now < fine
            Threading.Thread.Sleep(100)
        End While
        Assert.Equal(pth.path_AD, File.ReadAllText(log).Trim)
    End Sub
End Class
