' Handles a press on the drawing sheet of the main form and resets the sheet view. A press within
' 250 ms of the last recorded press counts as a double click: when not locked, each selected
' widget hit at the sheet point is saved to history and given the double click, then the sheet is
' redrawn. Otherwise the press time is stored, and flag_mouse decides whether to clear the
' selection or to prepare a new widget of the chosen kind in tmp_obj, with flagNuovo set. Last,
' tmp_m records whether the press hits a widget.
Imports System.Threading
Partial Public Class main
    Inherits System.Windows.Forms.Form

#Region " Dichiarazioni "
    ' oggetto text to speak
#End Region
#Region "funzioni"
    ''' <summary> ripristina il valore iniziale del foglio del mouse e riesegue il rendering </summary>
    Public Sub rendering_pag()

        ' sposato il foglio nell'angolo in alto a sinistra
        HScrollBar.Value = 0
        VScrollBar.Value = 0

        ' Selection is cleared both in ArrSelect and in each widget's setSelect flag, so the two
        ' agree before the redraw.
        ArrSelect.Clear()
        Dim i As Long
        For i = 0 To root_pag.obj_widget.Count - 1
            root_pag.obj_widget(i).setSelect = False
        Next
        rendering()
    End Sub
    ''' <summary> Evento del Mouse che mi indica che l'oggetto e stato premuto </summary>
    ''' <remarks>l'evento viene richiamto on le coodinate del foglio</remarks>
    Private Sub PictureBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox.MouseDown
        ' Right-button presses return at once, so they neither set flagMouse nor update start.
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        ' Ctrl is read from the keyboard: after a dialog opened by a Ctrl shortcut, the Ctrl release
        ' goes to the dialog and KeyUp never clears bool_Ctrl.
        bool_Ctrl = (ModifierKeys And Keys.Control) = Keys.Control
        Logger.Log("Select", " Select " & ArrSelect.Count, Logger.LogLevel.Debug)
        flagMouse = True
        sx = e.X
        sy = e.Y

        ' Screen to sheet coordinates: subtract the sheet offset, then scale by zoom1i. Example:
        ' e.X 150, off_x 50, zoom1i 2 gives x2 200.
        x2 = (e.X - root_pag.obj_foglio.off_x) * zoom1i
        y2 = (e.Y - root_pag.obj_foglio.off_y) * zoom1i
        ' start is updated only for single presses further down, so a third press within 250 ms of
        ' the first also counts as a double click.
        t = DateTime.Now - start
        Logger.Log("Mouse", " Double: " & t.TotalMilliseconds & " ms", Logger.LogLevel.Debug)
        If t.TotalMilliseconds < 250 Then
            flagMouse = False
            'verifica oggetto per oggetto se è stato premuto
            Dim i As Long
            Dim tmp
            Dim ris As Object
            ' sx and sy were just set from e, so t2x and t2y hold the same values as x2 and y2.
            t2x = (sx - root_pag.obj_foglio.off_x) * zoom1i
            t2y = (sy - root_pag.obj_foglio.off_y) * zoom1i
            ' When Lock is set, a double click only redraws.
            If Lock = False Then
                For i = 0 To ArrSelect.Count - 1
                    ris = ArrSelect.Item(i).mouse(x2, y2, zoom1i)
                    If ris <> 0 Then   'oggetto trovato
                        tmp = ArrSelect.Item(i)
                        'Lo storico lo inserisco qui perchè soltanto gli oggetti sono interessanti
                        'nella modifiche
                        storico.input(tmp.salva_srt, tmp.ver, root_pag.corrente_pagine, "M"c, tmp.t_obj)
                        ArrSelect.Item(i).DoubleClick(t2x, t2y)
                        flag_salva = True
                    End If
                Next
            End If
            rendering()
            Exit Sub
        End If
        start = DateTime.Now
        ' With no tool chosen and Ctrl not held, a press deselects every widget; with Ctrl held
        ' the selection is kept.
        If flag_mouse = "null" And bool_Ctrl = False Then
            Dim i As Long
            For i = 0 To root_pag.obj_widget.Count - 1
                root_pag.obj_widget(i).setSelect = False
            Next
            flagNuovo = False
        ElseIf flag_mouse = "text" Then
            ' Each tool branch puts a fresh widget in tmp_obj, passes it the shared resources it
            ' uses, and sets flagNuovo and flag_salva.
            tmp_obj = New widget_text()
            tmp_obj.tts = tts
            tmp_obj.conf = conf
            tmp_obj.font_c = font_Images
            flag_salva = True
            flagNuovo = True
        ElseIf flag_mouse = "img" Then
            tmp_obj = New widget_Images
            tmp_obj.file_Images = file_Images
            flag_salva = True
            flagNuovo = True
        ElseIf flag_mouse = "nodo" Then
            tmp_obj = New widget_Nodo
            tmp_obj.tts = tts
            tmp_obj.conf = conf
            tmp_obj.tmp_Font = font_Images
            tmp_obj.file_Images = file_Images
            flag_salva = True
            flagNuovo = True
        ElseIf flag_mouse = "link" Then
            tmp_obj = New widget_Link
            tmp_obj.tts = tts
            tmp_obj.conf = conf
            ' The link widget receives the page's widget collection.
            tmp_obj.obj_widget = root_pag.obj_widget
            flag_salva = True
            flagNuovo = True
        ElseIf flag_mouse = "tabel" Then
            tmp_obj = New widget_tabella
            tmp_obj.tts = tts
            tmp_obj.file_Images = file_Images
            flag_salva = True
            flagNuovo = True

        ElseIf flag_mouse = "math" Then
            tmp_obj = New widget_math()
            tmp_obj.tts = tts
            tmp_obj.conf = conf
            flag_salva = True
            flagNuovo = True
        ElseIf flag_mouse = "obj" Then
            tmp_obj = New widget_objet
            flagNuovo = True
            flag_salva = True
        ElseIf flag_mouse = "objcb" Then
            tmp_obj = New widget_sub_barcode
            flagNuovo = True
            flag_salva = True
        ElseIf flag_mouse = "objsm" Then
            tmp_obj = New widget_sub_tabella
            flagNuovo = True
            flag_salva = True
        ElseIf flag_mouse = "objtl" Then
            tmp_obj = New widget_sub_timeline
            flagNuovo = True
            flag_salva = True
        Else
            ' An unrecognised flag_mouse value prepares nothing and leaves the selection
            ' unchanged.
            flagNuovo = False
        End If
        Dim j As Short
        ' With one selected widget, tmp_m becomes the first non-zero hit result, or 0 if no widget
        ' is hit. With several selected it is forced to 1. With none, or with an empty widget
        ' list, it keeps its previous value.
        If ArrSelect.Count = 1 Then
            For j = 0 To root_pag.obj_widget.Count - 1
                tmp_m = root_pag.obj_widget.Item(j).mouse(x2, y2, zoom1i)
                If tmp_m <> 0 Then Exit For
            Next
        ElseIf ArrSelect.Count > 1 Then
            tmp_m = 1
        End If
        Logger.Log("", "Mouse : " & tmp_m, Logger.LogLevel.Debug)
    End Sub

#End Region
End Class
