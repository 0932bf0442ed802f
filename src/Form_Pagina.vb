''' <summary>
''' Lets the user reorder, add, remove and swap the pages of root_pag in a list box before
''' committing the changes. Load builds one Pagina entry per existing page into Arr. Every edit
''' button rebuilds or changes Arr, renumbers each entry's Items to its index, and calls refrech to
''' redraw the list in Items order. Entries are found by their label text, so labels must stay
''' distinct, and tmp_max_pag keeps increasing to guarantee that. Nothing reaches root_pag until
''' B_ok maps Arr back onto root_pag.ArrPagina, and root_pag must be assigned before the form loads.
''' </summary>
Public Class Form_Pagina

    Public storico As Class_Storico
    Dim bmpFoglio As Bitmap
    Dim bmpSfondo As Bitmap
    Dim bmpCorrente As Bitmap
    ''' <summary>
    ''' Must be set by the caller before the form is shown; Load reads its page count and B_ok
    ''' writes the new page list back into it.
    ''' </summary>
    Public root_pag As file_pagina
    ''' <summary>
    ''' Working list of Pagina entries; its order is both the display order and the order B_ok
    ''' commits.
    ''' </summary>
    Dim Arr As ArrayList
    Dim tmp_int As Long
    Dim tmp_pag As Pagina
    ''' <summary>
    ''' Highest page number used in any label so far; new pages take the next value, so with 5 pages
    ''' the first insert is labelled Pagina 6 even if pages were deleted meanwhile.
    ''' </summary>
    Dim tmp_max_pag As Long

    Private Sub Form_Pagina_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        Arr = New ArrayList
        For i As Long = 1 To root_pag.totale_pagine
            tmp_pag = New Pagina(i)
            ' ListBox.Items.Add returns the zero-based index of the new row, so Items starts equal
            ' to the entry's position in Arr (page 1 gets 0).
            tmp_pag.Items = LB_pag.Items.Add(tmp_pag.label)
            If i = root_pag.corrente_pagine Then tmp_pag.pag_auto = True
            Arr.Add(tmp_pag)
        Next
        tmp_max_pag = root_pag.totale_pagine
        refrech()
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from Arr. tmp_max_pag is not reset here, so a page added after a
    ''' deletion still gets a label no other page has.
    ''' </summary>
    Public Sub refrech()
        LB_pag.Items.Clear()
        ' For each position i, the inner loop adds the entry whose Items equals i, so the list
        ' follows Items rather than raw Arr order; every edit renumbers Items to the Arr index,
        ' keeping both orders the same.
        For i As Long = 0 To Arr.Count - 1
            For ii As Long = 0 To Arr.Count - 1
                If Arr(ii).Items = i Then
                    LB_pag.Items.Add(Arr(ii).label)
                End If
            Next
        Next
    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

#Region "Classe Pagina"
    Public Class Pagina
        Public label As String
        Public pag As Long
        Public Items As Long
        Public pag_new As Boolean
        Public pag_format As String
        Public pag_auto As Boolean
        Public pag_f As Char
        Public Sub New(ByVal pag As Long)
            label = "Pagina " & pag
            Me.pag = pag
            Me.Items = Items
            pag_new = False
            pag_auto = False
            pag_format = ""
            ' pag_f stays the null character for ordinary pages; only entries created by
            ' B_pag_add_mag get "F".
            pag_f = Nothing
        End Sub
    End Class
#End Region
#Region "Togliere Pagina"
    Private Sub B_del_pag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_del_pag.Click
        For Each tmp_selezione As Object In LB_pag.SelectedItems
            Dim tmp_arr As ArrayList
            ' The last remaining page is never removed: with one entry left the handler only
            ' renumbers, redraws and stops, ignoring any other selected rows.
            If Arr.Count = 1 Then
                MsgBox("")
                For i As Long = 0 To Arr.Count - 1
                    Arr(i).Items = i
                Next
                refrech()
                Exit Sub
            End If
            ' Arr is rebuilt without the entry whose label matches the selection, then Items is
            ' renumbered so there is no gap; deleting the second of three pages leaves Items 0 and
            ' 1.
            tmp_arr = New ArrayList
            For ii As Long = 0 To Arr.Count - 1
                If Not Arr(ii).label = tmp_selezione.ToString Then
                    tmp_arr.Add(Arr(ii))
                End If
            Next
            Arr = tmp_arr
            For tmp_int As Long = 0 To Arr.Count - 1
                Arr(tmp_int).Items = tmp_int
            Next
        Next
        refrech()
    End Sub
#End Region
#Region "Aggiungi Pagina"

    Private Sub B_pag_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_pag_Add.Click
        Dim trovato As Boolean = True
        For Each tmp_selezione As Object In LB_pag.SelectedItems
            Dim tmp_arr As New ArrayList
            For ii As Long = 0 To Arr.Count - 1
                ' Each entry is copied, and right after the selected one a new Pagina flagged
                ' pag_new is inserted, so the new page lands just below the selection.
                tmp_arr.Add(Arr(ii))
                If Arr(ii).label = tmp_selezione.ToString Then
                    tmp_max_pag = tmp_max_pag + 1
                    tmp_pag = New Pagina(tmp_max_pag)
                    tmp_pag.pag_new = True
                    tmp_arr.Add(tmp_pag)
                    trovato = False
                End If
            Next
            Arr = tmp_arr
            For tmp_int As Long = 0 To Arr.Count - 1
                Arr(tmp_int).Items = tmp_int
            Next
        Next
        ' trovato stays True only when no selection matched, meaning nothing was inserted.
        If trovato Then MsgBox("per inserire un foglio necessario selezionare la posizione dove verrà inserita")
        refrech()
    End Sub

#End Region

    Private Sub B_Xcg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Xcg.Click
        ' Exactly two selected rows are required, no more and no fewer.
        If LB_pag.SelectedItems.Count <> 2 Then
            MsgBox("Devono essere selezionato almeno due elementi")
            Exit Sub
        End If
        Dim sw As Boolean = False
        Dim tmp1 As Long
        Dim tmp2 As Long
        ' The first selected row in list order goes to tmp2 and the second to tmp1; the exchange
        ' below is symmetric, so which is which does not matter.
        For Each tmp_selezione As Object In LB_pag.SelectedItems
            If sw = True Then
                For i As Long = 0 To Arr.Count - 1
                    If Arr(i).label = tmp_selezione.ToString Then
                        tmp1 = i
                        Exit For
                    End If
                Next
            Else
                For i As Long = 0 To Arr.Count - 1
                    If Arr(i).label = tmp_selezione.ToString Then
                        tmp2 = i
                        Exit For
                    End If
                Next
                sw = True
            End If
        Next
        ' Only pag, label, pag_new and pag_f are exchanged. Items is left as is, so the two
        ' positions in the list stay put and their contents trade places.
        Dim tmp_n As Long = Arr(tmp1).pag
        Dim tmp_l As String = Arr(tmp1).label
        Dim tmp_nw As Boolean = Arr(tmp1).pag_new
        Dim tmp_f As Char = Arr(tmp1).pag_f
        Arr(tmp1).pag = Arr(tmp2).pag
        Arr(tmp1).label = Arr(tmp2).label
        Arr(tmp1).pag_new = Arr(tmp2).pag_new
        Arr(tmp1).pag_f = Arr(tmp2).pag_f

        Arr(tmp2).pag = tmp_n
        Arr(tmp2).label = tmp_l
        Arr(tmp2).pag_new = tmp_nw
        Arr(tmp2).pag_f = tmp_f
        refrech()
    End Sub

#Region "Pagina Giù"
    Private Sub pag_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pag_down.Click
        Dim tmp1 As Long
        Dim tmp2 As Long
        For Each tmp_selezione As Object In LB_pag.SelectedItems
            For i As Long = 0 To Arr.Count - 1
                ' A selected entry at index i greater than 0 trades contents with index i - 1,
                ' moving it one row toward the top; the first row cannot move. After the swap its
                ' label sits at i - 1, which the loop has already passed, so it moves only once.
                If Arr(i).label = tmp_selezione.ToString And Not 0 = i Then
                    tmp1 = i
                    tmp2 = i - 1

                    Dim tmp_n As Long = Arr(tmp1).pag
                    Dim tmp_l As String = Arr(tmp1).label
                    Dim tmp_nw As Boolean = Arr(tmp1).pag_new
                    Dim tmp_f As Char = Arr(tmp1).pag_f
                    Arr(tmp1).pag = Arr(tmp2).pag
                    Arr(tmp1).label = Arr(tmp2).label
                    Arr(tmp1).pag_new = Arr(tmp2).pag_new
                    Arr(tmp1).pag_f = Arr(tmp2).pag_f

                    Arr(tmp2).pag = tmp_n
                    Arr(tmp2).label = tmp_l
                    Arr(tmp2).pag_new = tmp_nw
                    Arr(tmp2).pag_f = tmp_f
                End If
            Next
        Next
        refrech()
    End Sub
#End Region
#Region "Pagina Su"
    Private Sub pag_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pag_up.Click
        Dim tmp1 As Long
        Dim tmp2 As Long
        For Each tmp_selezione As Object In LB_pag.SelectedItems
            For i As Long = 0 To Arr.Count - 1
                ' Mirror of pag_down: the entry trades contents with index i + 1, and the last row
                ' cannot move.
                If (Arr.Count - 1) <> i AndAlso Arr(i).label = tmp_selezione.ToString Then
                    tmp1 = i
                    tmp2 = i + 1

                    Dim tmp_n As Long = Arr(tmp1).pag
                    Dim tmp_l As String = Arr(tmp1).label
                    Dim tmp_nw As Boolean = Arr(tmp1).pag_new
                    Dim tmp_f As Char = Arr(tmp1).pag_f
                    Arr(tmp1).pag = Arr(tmp2).pag
                    Arr(tmp1).label = Arr(tmp2).label
                    Arr(tmp1).pag_new = Arr(tmp2).pag_new
                    Arr(tmp1).pag_f = Arr(tmp2).pag_f

                    Arr(tmp2).pag = tmp_n
                    Arr(tmp2).label = tmp_l
                    Arr(tmp2).pag_new = tmp_nw
                    Arr(tmp2).pag_f = tmp_f
                    ' Without this exit the moved label would be found again at i + 1 and carried
                    ' on to the end of the list.
                    Exit For
                End If
            Next
        Next
        refrech()
    End Sub
#End Region

#Region "Eventi Non gestito"

    Private Sub Form_Pagina_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Restores a fixed size whenever the size changes; assigning the same size again raises no
        ' further event, so this does not loop.
        Me.Size = New Drawing.Size(485, 302)
    End Sub

#End Region
    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        Dim tmp_arr As ArrayList = New ArrayList
        ' Walks Arr in display order: new entries get a fresh page from root_pag.add_asc, passing
        ' True for those marked "F", and existing ones are looked up in root_pag.ArrPagina by
        ' their original page number.
        For i As Long = 0 To Arr.Count - 1
            If Arr(i).pag_new Then
                If Arr(i).pag_f = "F" Then
                    tmp_arr.Add(root_pag.add_asc(True))
                Else
                    tmp_arr.Add(root_pag.add_asc)
                End If
            Else
                For ii As Long = 0 To root_pag.ArrPagina.Count - 1
                    If root_pag.ArrPagina(ii).pag = Arr(i).pag Then
                        tmp_arr.Add(root_pag.ArrPagina(ii))
                    End If
                Next
            End If
        Next
        ' Page numbers are then rewritten as 1..n in the new order; for example, moving original
        ' page 3 to the top makes it page 1.
        For i As Long = 0 To tmp_arr.Count - 1
            tmp_arr(i).pag = i + 1
        Next
        root_pag.ArrPagina = tmp_arr
        root_pag.totale_pagine = tmp_arr.Count
        ' Setting DialogResult closes a modally shown form and reports OK to the caller; B_A
        ' closes without it, leaving root_pag untouched.
        Me.DialogResult = DialogResult.OK
    End Sub

#Region "aggiungi Pagina di Magliettea"

    ''' <summary>
    ''' Same insertion as B_pag_Add_Click, but the new entry is marked with pag_f "F", which B_ok
    ''' turns into add_asc(True); no message appears when nothing is selected.
    ''' </summary>
    Private Sub B_pag_add_mag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_pag_add_mag.Click
        For Each tmp_selezione As Object In LB_pag.SelectedItems
            Dim tmp_arr As New ArrayList
            For ii As Long = 0 To Arr.Count - 1
                tmp_arr.Add(Arr(ii))
                If Arr(ii).label = tmp_selezione.ToString Then
                    tmp_max_pag = tmp_max_pag + 1
                    tmp_pag = New Pagina(tmp_max_pag)
                    tmp_pag.pag_new = True
                    tmp_pag.pag_f = "F"c

                    tmp_arr.Add(tmp_pag)

                End If
            Next
            Arr = tmp_arr
            For tmp_int As Long = 0 To Arr.Count - 1
                Arr(tmp_int).Items = tmp_int
            Next
        Next
        refrech()
    End Sub

#End Region
    Private Sub LB_pag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LB_pag.SelectedIndexChanged
        Try
            If Not LB_pag.Text = "" Then
                ' Mid from character 8 skips the seven characters of "Pagina ", so "Pagina 12"
                ' yields 12, and minus 1 gives the zero-based 11 for Anteprima. The label number
                ' travels with the page when it is swapped or moved, so the preview shows the
                ' original page, not the row position. Any exception is discarded, leaving the
                ' previous image.
                PictureBox.Image = Anteprima(Mid(LB_pag.Text, 8) - 1, PictureBox, root_pag)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LB_pag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_pag.MouseClick
        Try
            If Not LB_pag.Text = "" Then
                ' Repeats the preview on every click, which also covers clicking a row that is
                ' already selected and so raises no SelectedIndexChanged.
                PictureBox.Image = Anteprima(Mid(LB_pag.Text, 8) - 1, PictureBox, root_pag)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
