Imports System.Drawing.Printing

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

    ' Runs ext() while a timer plays the user on Form_Esportazione (its dialog is modal).
    Private Sub Esporta(esp As class_Esportazione, utente As Action(Of Form_Esportazione))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               utente(Application.OpenForms.OfType(Of Form_Esportazione).First)
                           End Sub
        t.Start()
        esp.ext()
    End Sub

    <Fact>
    Public Sub ExportWritesChosenPageAndCancelWritesNothing()
        Dim dir As String = Path.Combine(Path.GetTempPath, RandomStr(6, "exp"))
        Directory.CreateDirectory(dir)
        Dim esp As New class_Esportazione With {.root_pag = Documento(2)}
        ' What B_ok hands back after the save dialog: page 2, PNG, 100 dpi.
        Esporta(esp, Sub(f)
                         f.Arr_pag.Add("2") : f.tip_file = "png" : f.muti = 1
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
        ' The form's PrintPage handler, run as PrintDocument.Print runs it (Mono's Print itself
        ' needs an installed printer).
        Dim stampa = f.GetType.GetMethod("PrintDocument_PrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each scelta In {(1, {1, 3}), (2, {2}), (3, {1, 2})}
            f.CB_SePag.SelectedIndex = scelta.Item1
            If scelta.Item1 = 3 Then f.clb1.SetItemChecked(0, True) ' Personalizate: tick page 1 besides 2
            f.Print()
            Dim pagine As New List(Of Bitmap)
            Dim e As PrintPageEventArgs
            Do
                pagine.Add(New Bitmap(1200, 1200))
                Dim g As Graphics = Graphics.FromImage(pagine.Last)
                g.Clear(Color.White)
                e = New PrintPageEventArgs(g, Rectangle.Empty, Rectangle.Empty, New PageSettings)
                stampa.Invoke(f, {f.PrintDocument, e})
            Loop While e.HasMorePages
            Assert.Equal(scelta.Item2.Length, pagine.Count)
            For i As Integer = 0 To pagine.Count - 1
                ' Print draws at 1.39 times the page size.
                Assert.True(Nero(pagine(i), CInt(100 * scelta.Item2(i) * 1.39), 170))
            Next
        Next
        f.Close()
    End Sub
End Class
