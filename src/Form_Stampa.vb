' Shows a print dialog for the pages of root_pag and prints or previews the checked ones. CB_SePag
' fills the checked list clb1 with all, odd, even or custom pages, and load_bool stops these two
' controls' handlers from re-triggering each other. Print() must run before each job: it copies
' the checked page numbers into Arr_pag and sets the first page's orientation.
' PrintDocument_PrintPage then draws one page per call, advancing i_arr.
Imports System.Drawing.Printing
Public Class Form_Stampa
    Public root_pag As file_pagina
    ''' <summary>
    ''' True while code, not the user, is changing clb1 or CB_SePag, so
    ''' CB_SePag_SelectedIndexChanged does not rebuild the list.
    ''' </summary>
    Dim load_bool As Boolean
    Dim Arr_pag As ArrayList
    ''' <summary>
    ''' Position in Arr_pag of the page the next PrintPage call draws.
    ''' </summary>
    Dim i_arr As Long
    Dim t As Long
    Private Sub Form_Stampa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon


        load_bool = True

        CB_SePag.Items.Add("Tutte le Pagine")
        CB_SePag.Items.Add("Pagine Dispari")
        CB_SePag.Items.Add("Pagine Pari")
        CB_SePag.Items.Add("Personalizate")
        CB_SePag.SelectedIndex = 0

        ' Every page starts checked, matching "Tutte le Pagine" at index 0.
        For i As Long = 1 To root_pag.totale_pagine
            clb1.Items.Add("pagina " & i, True)
        Next
        clb1.SelectedIndex = 0

        load_bool = False

        PrintDocument.DocumentName = SoftName & " - " & root_pag.Titolo
    End Sub
    Private Sub B_ann_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub
    Private Sub clb1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clb1.SelectedIndexChanged
        ' Items read "pagina N", so Mid$ from character 8 yields N, and N - 1 is passed on. For
        ' "pagina 3" that is 2.
        PictureBox.Image = Anteprima(CLng(CDbl(Mid$(clb1.Text(), 8)) - 1), PictureBox, root_pag)

        load_bool = True
        Dim i As Long = 0
        For Each item As Object In clb1.CheckedItems
            i += 1
        Next
        ' This runs on a selection change, not on a check change. If fewer than all pages are
        ' checked, the combo switches to the custom entry; load_bool keeps that switch from
        ' rebuilding the list.
        If i <> root_pag.totale_pagine Then
            CB_SePag.SelectedIndex = 3
        End If
        load_bool = False
    End Sub
    Private Sub CB_SePag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SePag.SelectedIndexChanged
        If load_bool = True Then Exit Sub
        ' The custom choice keeps whatever the user checked.
        If CB_SePag.SelectedIndex = 3 Then Exit Sub
        load_bool = True

        clb1.Items.Clear()
        For i As Long = 1 To root_pag.totale_pagine
            If CB_SePag.SelectedIndex = 0 Then
                clb1.Items.Add("pagina " & i, True)
            ElseIf CB_SePag.SelectedIndex = 1 Then
                ' With odd pages chosen, for five pages 1, 3 and 5 are checked and 2 and 4
                ' unchecked.
                If i Mod 2 = 0 Then
                    clb1.Items.Add("pagina " & i, False)
                Else
                    clb1.Items.Add("pagina " & i, True)
                End If
            ElseIf CB_SePag.SelectedIndex = 2 Then
                If i Mod 2 = 0 Then
                    clb1.Items.Add("pagina " & i, True)
                Else
                    clb1.Items.Add("pagina " & i, False)
                End If
            End If

        Next
        ' Mono paints each new item before its check is set, so the list is repainted.
        clb1.Invalidate()
        clb1.SelectedIndex = 0
        load_bool = False
    End Sub
    Private Sub TB_ant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_ant.Click
        If Print() = -1 Then
            Exit Sub
        End If
        ' Under Mono the preview leaves its own controller on the document, so Stampa after a
        ' preview would print nothing; the printer's controller is put back.
        Dim pc As PrintController = PrintDocument.PrintController
        PrintPreviewDialog.ShowDialog()
        PrintDocument.PrintController = pc
    End Sub
    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        PrintDialog.AllowPrintToFile = False
        PrintDialog.PrintToFile = False
        PrintDialog.AllowSelection = False

        If PrintDialog.ShowDialog = DialogResult.OK Then
            PrintDocument.PrinterSettings = PrintDialog.PrinterSettings
            If Print() = -1 Then
                Exit Sub
            End If
            PrintDocument.Print()

            Call Logger.Log("Stampa", "", Logger.Status.Stampa)
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Maps a page number to its index in root_pag.ArrPagina. An unmatched number gives 0, so the
    ''' first stored page is used.
    ''' </summary>
    Function pag2inx(ByVal p As Long) As Long

        For i As Long = 0 To root_pag.ArrPagina.Count - 1
            If root_pag.ArrPagina(i).pag = p Then
                Return i
            End If
        Next

        Return 0
    End Function
    ''' <summary>
    ''' Returns -1 when nothing is checked. Otherwise it reaches the end without a Return and yields
    ''' 0.
    ''' </summary>
    Function Print() As Short
        Arr_pag = New ArrayList
        t = 0
        Dim inx As Long
        For Each e As Object In clb1.CheckedItems
            ' Stores the page number as text. It is converted to Long when passed to pag2inx.
            Arr_pag.Add(Mid$(e.ToString(), 8))
            t += 1
        Next

        If t = 0 Then
            Call Logger.Log("Stampa Error", "", Logger.Status.Stampa)
            MsgBox("Non è stato sezionato nessuna pagina della Stampa", MsgBoxStyle.Critical, SoftVerT & " Error")
            Return -1
        End If

        i_arr = 0
        ' The first page is landscape unless its sheet's fog_ver is "v".
        PrintDocument.DefaultPageSettings.Landscape = True
        inx = pag2inx(Arr_pag(i_arr))
        If root_pag.ArrPagina(inx).obj_foglio.fog_ver = "v" Then
            PrintDocument.DefaultPageSettings.Landscape = False
        End If

        PrintPreviewDialog.Document = PrintDocument
    End Function
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage
        Dim inx As Long

        inx = pag2inx(Arr_pag(i_arr))

        ' Page units are points. Mono's printer draws text in points whatever the page unit, so
        ' the page is drawn in points for its text to stay inside its boxes.
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' Each object of the page gets the printer's Graphics, with zero offsets and a factor of
        ' 1.
        For p As Long = 0 To root_pag.ArrPagina(inx).obj.Count - 1
            root_pag.ArrPagina(inx).obj.Item(p).g(e.Graphics, 0, 0, 1)
        Next

        ' The job ends after the last checked page, and the next job (the preview's own print
        ' button runs no Print) starts again from the first.
        If i_arr = (Arr_pag.Count - 1) Then
            e.HasMorePages = False
            i_arr = 0
        Else
            i_arr += 1
            inx = pag2inx(Arr_pag(i_arr))
            ' Later pages use the reverse test: landscape only when fog_ver is "o", portrait
            ' otherwise.
            If root_pag.ArrPagina(inx).obj_foglio.fog_ver = "o" Then
                e.PageSettings.Landscape = True
            Else
                e.PageSettings.Landscape = False
            End If
            e.HasMorePages = True
        End If

    End Sub
End Class
