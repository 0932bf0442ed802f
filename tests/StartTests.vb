<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub MainFormLoadsWithBlankPage()
        Dim f As New main
        f.Show()
        Application.DoEvents()
        Assert.Contains(SoftName, f.Text)
        ' Only visible top-level menu items count, with their & accelerator marks removed.
        Assert.Equal(New String() {"File", "Modifica", "Strumenti", "?"}, f.MenuStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Visible).Select(Function(i) i.Text.Replace("&", "")).ToArray)
        ' A fresh window lists one page.
        Assert.Equal(1, f.CB_pag.Items.Count)
        f.Dispose()
    End Sub
End Class
