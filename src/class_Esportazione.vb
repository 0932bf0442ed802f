''' <summary>
''' File›Esportazione: draws each chosen page into a picture and saves it in the chosen format.
''' </summary>
Public Class class_Esportazione
    Public root_pag As file_pagina

    ''' <summary>
    ''' One chosen page is saved under the chosen name; with more, each name gets "_" and the page
    ''' number ("doc.png" gives "doc_1.png", "doc_3.png"). Sottocartella puts them in a new folder
    ''' named after the file, beside it.
    ''' </summary>
    Public Sub ext()
        Dim f As New Form_Esportazione
        f.pag = root_pag.totale_pagine
        f.root_pag = root_pag
        f.Arr_pag = New ArrayList
        f.ShowDialog()
        If f.flag_ok = False Then Exit Sub

        Dim formato As Imaging.ImageFormat = Imaging.ImageFormat.Jpeg
        If f.tip_file = "bmp" Then formato = Imaging.ImageFormat.Bmp
        If f.tip_file = "gif" Then formato = Imaging.ImageFormat.Gif
        If f.tip_file = "png" Then formato = Imaging.ImageFormat.Png

        Dim nome As String = IO.Path.GetFileNameWithoutExtension(f.tip_path)
        Dim cartella As String = IO.Path.GetDirectoryName(f.tip_path)
        If f.flag_ssc Then
            cartella = IO.Path.Combine(cartella, nome)
            IO.Directory.CreateDirectory(cartella)
        End If

        For Each p As String In f.Arr_pag
            ' The form lists "pagina N" for the N-th page, so page N is ArrPagina(N - 1).
            Dim pg As pagina = root_pag.ArrPagina(CLng(p) - 1)
            Dim file As String = nome & "." & f.tip_file
            If f.Arr_pag.Count > 1 Then file = nome & "_" & p & "." & f.tip_file
            Using bit As New Bitmap(CInt(pg.obj_foglio.pag_x * f.zoom), CInt(pg.obj_foglio.pag_y * f.zoom))
                Using g As Graphics = Graphics.FromImage(bit)
                    g.Clear(Color.White)
                    For i As Long = 0 To pg.obj.Count - 1
                        pg.obj.Item(i).g(g, 0, 0, f.zoom)
                    Next
                End Using
                bit.Save(IO.Path.Combine(cartella, file), formato)
            End Using
        Next
        f.Dispose()
    End Sub
End Class
