Imports System.Drawing.Imaging
Imports System.Threading

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both corners are converted from screen pixels to sheet units by removing the sheet offset
    ''' and scaling by zoom1i, so sx=150, off_x=50 and zoom1i=2 give x1=200. The x1/y1 pair is the
    ''' press point and x2/y2 the release point.
    ''' </summary>
    Private Sub PictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox.MouseUp
        x1 = (sx - root_pag.obj_foglio.off_x) * zoom1i
        y1 = (sy - root_pag.obj_foglio.off_y) * zoom1i

        x2 = (e.X - root_pag.obj_foglio.off_x) * zoom1i
        y2 = (e.Y - root_pag.obj_foglio.off_y) * zoom1i

        Dim is_new As Boolean
        Dim X As Long

        ' A right click only opens the context menu. Its menu items are tailored to the current
        ' selection, so nothing is shown when no widget is selected.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ArrSelect.Count = 0 Then Exit Sub
            Dim temp_I, I_nodo, I_img As Short

            '*********************************gestione multiselect********

            I_img = 0
            I_nodo = 0
            ' These counts cover the selected widgets.
            For temp_I = 0 To ArrSelect.Count - 1
                ' GetType.Name is compared exactly, so only instances of those exact classes are
                ' counted, not subclasses.
                If ArrSelect(temp_I).GetType.Name = "widget_Nodo" Then I_nodo = I_nodo + 1
                If ArrSelect(temp_I).GetType.Name = "widget_Images" Then I_img = I_img + 1
            Next

            SmallToolStripMenuItem.Visible = True
            MediumToolStripMenuItem.Visible = True
            BigToolStripMenuItem.Visible = True

            ' The layers tool is offered only when no selected widget is an image.
            If I_img = 0 Then tool_layers.Visible = True Else tool_layers.Visible = False

            ' Resizing to match other widgets needs at least two selected widgets, so toolb1 and
            ' both resize items are hidden for a single selection.
            If ArrSelect.Count = 1 Then

                toolb1.Visible = False

                tool_resize_horizon.Visible = False
                tool_resize_vertical.Visible = False
            Else

                toolb1.Visible = True

                tool_resize_horizon.Visible = True
                tool_resize_vertical.Visible = True

            End If

            ' Alignment works relative to other selected widgets, so it follows the same
            ' one-versus-many rule as resizing.
            If ArrSelect.Count = 1 Then
                toolb2.Visible = False

                tool_alignment_center.Visible = False
                tool_alignment_middle.Visible = False
                tool_alignment_top.Visible = False
                tool_alignment_bottom.Visible = False
                tool_alignment_left.Visible = False
                tool_alignment_right.Visible = False
            Else
                toolb2.Visible = True

                tool_alignment_center.Visible = True
                tool_alignment_middle.Visible = True
                tool_alignment_top.Visible = True
                tool_alignment_bottom.Visible = True
                tool_alignment_left.Visible = True
                tool_alignment_right.Visible = True
            End If
            ' Export is offered only when every selected widget is an image.
            If ArrSelect.Count = I_img Then
                toolb3.Visible = True
                tool_image_export.Visible = True
            Else
                toolb3.Visible = False
                tool_image_export.Visible = False
            End If

            '**************************************************************

            For temp_I = 0 To root_pag.obj_widget.Count - 1
                ' The menu opens on the first widget found under the release point, and that
                ' widget is kept in tmp_obj_right. If no widget is hit, no menu appears.
                tmp_m = root_pag.obj_widget(temp_I).mouse(x2, y2, zoom1i)
                If tmp_m <> 0 Then
                    MStrip.Show(PictureBox, e.X, e.Y)
                    tmp_obj_right = root_pag.obj_widget(temp_I)
                    Exit Sub

                End If


            Next temp_I
            Exit Sub
        End If


        tmp_bool = False

        ' Clearing flagMouse makes PictureBox_MouseMove stop drawing the rubber-band preview.
        flagMouse = False
        tts_se = False

        ' A release at the exact press pixel counts as a click rather than a drag.
        If sx = e.X And sy = e.Y Then

            ' With Ctrl held, the click adds to the existing selection instead of replacing it.
            If bool_Ctrl = False Then
                Logger.Log("Select", "All Clear", Logger.LogLevel.Debug)
                SelectClear()
            End If

            If Lock = False Then
                ' Every widget whose mouse test is nonzero at the point is selected, not only the
                ' topmost. The ID check keeps ArrSelect free of duplicates.
                For X = 0 To root_pag.obj_widget.Count - 1
                    If root_pag.obj_widget(X).mouse(x2, y2, zoom1i) <> 0 Then
                        is_new = True
                        Dim i As Long
                        For i = 0 To ArrSelect.Count - 1
                            If ArrSelect(i).ID = root_pag.obj_widget(X).ID Then
                                is_new = False
                            End If
                        Next i

                        If is_new Then
                            ArrSelect.Add(root_pag.obj_widget(X))
                            root_pag.obj_widget(X).setSelect = True
                        End If

                    End If
                Next X
            End If

        ElseIf flag_mouse = "tabel" Or flag_mouse = "math" Or flag_mouse = "objcb" Or flag_mouse = "objsm" Or flag_mouse = "obj" Or flag_mouse = "text" Or flag_mouse = "img" Or flag_mouse = "link" Or flag_mouse = "nodo2" Or flag_mouse = "nodo" Or flag_mouse = "objtl" And flagNuovo = True Then

            ' And binds tighter than Or, so flagNuovo is tested only together with "objtl". The
            ' other mode strings enter this branch on any drag.
            Dim logo_funt As logo_math

            If flag_mouse = "math" Then
                ' The logo dialog appears at most once, because logoB is set before it is shown
                ' and is never cleared here.
                If conf.getConf_default("logo", "on") = "on" And logoB = False Then
                    logoB = True
                    logo_funt = New logo_math()
                    logo_funt.ShowDialog()
                End If

            End If

            ' Nuovo reports whether a widget was actually created from the dragged rectangle. Only
            ' then is an "A" entry written to storico.
            tmp_bool = tmp_obj.Nuovo(x1, y1, x2, y2)
            If tmp_bool = True Then storico.input(tmp_obj.salva_srt, tmp_obj.ver, root_pag.corrente_pagine, "A"c, tmp_obj.t_obj)
        Else

            If sx <> e.X Or sy <> e.Y Then
                Dim tmpS As String

                For X = 0 To ArrSelect.Count - 1
                    ' The saved text is captured before move, so the "M" history entry holds the
                    ' state from before the drag.
                    tmpS = ArrSelect.Item(X).salva_srt
                    ' The drag vector is passed in raw screen pixels, with zoom1i given
                    ' separately. tmp_m selects the kind of move.
                    ArrSelect.Item(X).move(e.X - sx, e.Y - sy, zoom1i, tmp_m)

                    ArrSelect.Item(X).setSelect = True

                    storico.input(tmpS, ArrSelect.Item(X).ver, root_pag.corrente_pagine, "M"c, ArrSelect.Item(X).t_obj)
                    flag_salva = True
                Next

            End If
        End If


        If tmp_bool = True Then

            ' The new widget becomes the only selection. SelectClear runs first so that
            ' setSelect=True is not undone by it.
            SelectClear()

            tmp_obj.setSelect = True

            root_pag.obj_widget.Add(tmp_obj)
            ArrSelect.Add(tmp_obj)
        End If

        ' With nothing selected, the release is treated as a text-range pick on the widget under
        ' the pointer.
        If ArrSelect.Count = 0 Then

            Dim i As Long

            For i = 0 To root_pag.obj_widget.Count - 1
                If root_pag.obj_widget(i).mouse(x2, y2, zoom1i) <> 0 Then
                    Logger.Log("tts ", "move " & x1 & " " & y1 & " " & x2 & " " & y2, 125)

                    Using graph As Graphics = Graphics.FromImage(bmpFoglio)

                        ' Each widget hit is asked in turn, and the last one that accepts wins.
                        ' The off and sez values from that widget are copied to flag_off and
                        ' flag_set.
                        If root_pag.obj_widget(i).tts_select(graph, x1, y1, x2, y2, off, sez, flag_tts) Then
                            tmp_obj_tts = root_pag.obj_widget(i)
                            flag_off = off
                            flag_set = sez
                            tts_se = True
                        End If
                    End Using

                End If

            Next i
        End If

        ' The tool mode is reset after every left release, so each tool places one widget per
        ' activation.
        flag_mouse = "null"
        flagNuovo = False
        ' A text pick is handed to tts_Word_tts instead of a normal redraw.
        If tts_se = True Then
            tts_Word_tts(off, sez, True)
        Else
            rendering()
            preview()
        End If
    End Sub

    Sub Mouse_Click()

        rendering()

    End Sub

    Private Sub PictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox.MouseMove
        ' Drawing happens only while a drag is active.
        If flagMouse = False Then Exit Sub

        start = DateTime.Now

        ' Each move starts from a fresh copy of bmpSfondo, so the previous frame's preview leaves
        ' no trace.
        bmpCorrente = New Bitmap(bmpSfondo)

        Using GC = Graphics.FromImage(bmpCorrente)

            ' These stay in screen pixels, unlike in MouseUp. The offsets and tmp_zoom are passed
            ' to g_move so that each widget does its own conversion.
            x1 = sx
            y1 = sy

            x2 = e.X
            y2 = e.Y

            If flagNuovo = True Then
                tmp_obj.g_nuovo(GC, x1, y1, x2, y2, tmp_zoom, "")
            Else
                If ArrSelect.Count <> 0 Then

                    If ArrSelect.Count = 1 Then
                        ' The delta is the press point minus the current point, i.e. the negated
                        ' drag. Dragging from x=100 to x=130 gives -30.
                        ArrSelect.Item(0).g_move(GC, x1 - x2, y1 - y2, root_pag.obj_foglio.off_x, root_pag.obj_foglio.off_y, tmp_zoom, tmp_m)

                    Else

                        For X As Long = 0 To ArrSelect.Count - 1

                            ArrSelect.Item(X).g_move(GC, x1 - x2, y1 - y2, root_pag.obj_foglio.off_x, root_pag.obj_foglio.off_y, tmp_zoom, tmp_m)

                        Next
                    End If
                End If

            End If

        End Using

        Try
            PictureBox.Image = bmpCorrente
        Catch ex As Exception
            MsgBox("")
        End Try

        ' Elapsed time per move frame is logged at debug level.
        t = DateTime.Now - start
        Logger.Log("rendering ", "move: " & t.TotalMilliseconds & " ms", Logger.LogLevel.Debug)

    End Sub

    Private Sub T_Modi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_Modi.Click
        ' Leaving the mode at "null" makes the next drag select or move instead of create.
        flag_mouse = "null"
        flag = True
    End Sub
    Private Sub B_Text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Text.Click
        ' Each tool button only stores a mode string, which PictureBox_MouseUp reads on the next
        ' left release.
        flag_mouse = "text"
    End Sub
    Private Sub T_img_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_img.Click
        flag_mouse = "img"
    End Sub

    Private Sub T_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_B.Click
        flag_mouse = "nodo"
    End Sub

    Private Sub T_Link_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_Link.Click
        flag_mouse = "link"
    End Sub

    Private Sub T_tabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_tabel.Click
        flag_mouse = "tabel"
    End Sub

    Private Sub T_fun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_fun.Click
        flag_mouse = "math"
    End Sub

    Private Sub T_IRM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_IRM.Click
        ' The modal dialog chooses an object type. Its obj_tipo string becomes the mode only when
        ' flag_s reports a choice, and otherwise the mode is reset as in T_Modi_Click.
        Dim finestradi As Form_AddOgg
        finestradi = New Form_AddOgg
        finestradi.ShowDialog()

        If finestradi.flag_s = True Then
            flag_mouse = finestradi.obj_tipo
        Else
            flag_mouse = "null"
            flag = True
        End If

    End Sub

    Private Sub main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The Ctrl state from the most recent key press is what PictureBox_MouseUp uses to decide
        ' whether a click extends the selection.
        bool_Ctrl = e.Control
    End Sub

    ''' <summary>
    ''' Every widget on every page is deselected, not only those in ArrSelect, before the list is
    ''' emptied, so nothing left selected on another page is drawn by an export or a print.
    ''' </summary>
    Sub SelectClear()

        For Each p As pagina In root_pag.ArrPagina
            For Each w As Object In p.obj
                ' setSelect is called late-bound because the widgets are held as Object.
                w.setSelect = False
            Next
        Next

        ArrSelect.Clear()
    End Sub
End Class
