' Draws the page thumbnail strip and turns clicks on it into page changes, and also provides two
' tools that act on the selection. preview stacks every page of root_pag at a fixed 125-pixel
' width with 15-pixel gaps, shifted by the scrollbar, and keeps pag_w, preview_off_y and div in
' form fields. tool_preview_MouseUp repeats that stacking to map a click to a 1-based page in
' buff_pag, which the context-menu handlers then use. For that reason preview must run before a
' click is mapped. The other handlers centre selected items vertically and copy image files out.
Imports System.Math 'per funzioni arrotondamenti
Imports System.IO
Imports System.Drawing

Partial Public Class main
    Inherits System.Windows.Forms.Form

    Private Sub tool_alignment_middle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tool_alignment_middle.Click
        Dim y_med As Int64
        Dim ts1 As Rectangle
        Dim ts2 As Rectangle

        ' Needs at least one selected item. The first item stays put and the others take its
        ' vertical centre: with ts1.Y 100 and Height 40, y_med is 120, and an item 20 high moves
        ' to Y 110.
        ts1 = ArrSelect.Item(0).getRectangle
        y_med = ts1.Y + ts1.Height / 2

        For k As Int64 = 1 To ArrSelect.Count - 1
            ts2 = ArrSelect.Item(k).getRectangle
            ts2.Y = y_med - (ts2.Height / 2)
            ArrSelect.Item(k).setRectangle(ts2)
        Next

        flag_salva = True
        Me.Visible = True
        rendering()


    End Sub

    Private Sub tool_image_export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tool_image_export.Click

        For k As Int64 = 0 To ArrSelect.Count - 1

            Dim ramo = ArrSelect.Item(k)

            ' Items are picked by their runtime type name, and each image opens its own save
            ' dialog, filtered to the source file's extension.
            If ramo.GetType().Name = "widget_Images" Then
                Dim estensione As String

                Dim pathf As String = file_Images.get_path(ramo.img)

                estensione = IO.Path.GetExtension(pathf)

                Dim SaveFileDialog As New SaveFileDialog
                SaveFileDialog.Filter = "Image (*" & estensione & ")|*" & estensione
                SaveFileDialog.RestoreDirectory = True
                SaveFileDialog.FileName = System.IO.Path.GetFileName(pathf)


                If SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    Try
                        ' Overwrites an existing target; any error from the copy is caught and
                        ' dropped without a message.
                        File.Copy(pathf, SaveFileDialog.FileName, True)
                    Catch ex As Exception
                    End Try

                End If

            End If
        Next

        Me.Visible = True
        rendering()

    End Sub

    Private Sub V_preview_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles V_preview.Scroll
        preview()
    End Sub

    Public Sub preview()

        If tool_pag_b = False Then Exit Sub

        Dim pen_black As New Pen(Brushes.Black)
        Dim pen_select As New Pen(Brushes.DarkTurquoise, 3)

        Dim font_number As New Font("Arial", 10)
        Dim white As SolidBrush
        Dim black As SolidBrush

        black = New SolidBrush(Color.Black)
        white = New SolidBrush(Color.White)


        Dim p_off As Decimal


        Dim width_t As Int16 = tool_preview.Width
        Dim height_t As Int16 = tool_preview.Height
        Dim height_t_o As Int16

        Dim bmp_preview As Bitmap


        Try
            bmp_preview = New Bitmap(width_t, height_t)

            Using g_preview As Graphics = Graphics.FromImage(bmp_preview)

                g_preview.Clear(Color.White)

                pag_w = 125

                Dim pag_v As Decimal

                Dim pag_v_off As Int16


                ' The scrollbar value times div moves the whole strip up. div is set at the end of
                ' the previous call, so a change in the total height reaches the scroll step only
                ' on the next redraw.
                pag_v_off = 10 - (div * V_preview.Value)

                preview_off_y = pag_v_off

                height_t_o = 10

                For k As Int64 = 0 To root_pag.ArrPagina.Count - 1

                    ' The thumbnail keeps the page's aspect ratio: a 210 by 297 page gives p_off
                    ' of about 1.414 and pag_h of 177 at width 125, while pag_v (125/210) is the
                    ' scale passed to each object's g_preview.
                    p_off = root_pag.ArrPagina(k).obj_foglio.pag_y / root_pag.ArrPagina(k).obj_foglio.pag_x

                    pag_v = pag_w / root_pag.ArrPagina(k).obj_foglio.pag_x

                    Dim pag_h As Int16

                    pag_h = pag_w * p_off

                    ' corrente_pagine is 1-based, hence k + 1; the highlight border sits 2 pixels
                    ' outside the thumbnail.
                    If root_pag.corrente_pagine = k + 1 Then
                        g_preview.DrawRectangle(pen_select, 28, (pag_v_off - 2), pag_w + 4, pag_h + 4)
                    End If

                    g_preview.FillRectangle(white, 30, pag_v_off, pag_w, pag_h)
                    g_preview.DrawRectangle(pen_black, 30, pag_v_off, pag_w, pag_h)

                    g_preview.DrawString(k + 1, font_number, black, 10, pag_v_off)

                    For j As Int64 = 0 To root_pag.ArrPagina(k).obj.Count - 1
                        root_pag.ArrPagina(k).obj.Item(j).g_preview(g_preview, 30, pag_v_off, pag_v)
                    Next

                    pag_v_off = pag_v_off + (pag_h + 15)
                    height_t_o = height_t_o + (pag_h + 15)


                Next


            End Using 'dispose : g_preview
            tool_preview.Image = bmp_preview

            ' When the stack fits, scrolling is disabled; otherwise the overflow is split into 25
            ' steps, so 600 pixels of content in a 400-pixel box gives a div of 8.
            If height_t_o < height_t Then
                Me.V_preview.Maximum = 0
            Else
                Me.V_preview.Maximum = 25
                div = (height_t_o - height_t) / Me.V_preview.Maximum
            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the same layout as preview, using the last pag_w and scroll offset, to find the
    ''' page under the cursor. buff_pag is 1-based.
    ''' </summary>
    Private Sub tool_preview_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tool_preview.MouseUp


        If Me.boot_rendering = True Then _
        Exit Sub

        Dim p_off As Decimal

        Dim pag_v_off As Int16

        Dim height_t_l As Int16

        pag_v_off = 10

        height_t_l = 15

        For k As Int64 = 0 To root_pag.ArrPagina.Count - 1

            p_off = root_pag.ArrPagina(k).obj_foglio.pag_y / root_pag.ArrPagina(k).obj_foglio.pag_x

            ' pag_v_off tracks the bottom of each thumbnail plus its gap, and height_t_l holds the
            ' previous one. Unscrolled, with preview_off_y 10 and a first page 177 high, pag_v_off
            ' becomes 202, so an e.Y from 11 to 196 picks page 1.
            pag_v_off = pag_v_off + ((pag_w * p_off) + 15)

            ' A click that falls between thumbnails leaves buff_pag as it was.
            If height_t_l < (e.Y - preview_off_y + 15) And (e.Y - preview_off_y + 15) < pag_v_off Then buff_pag = k + 1
            height_t_l = pag_v_off
        Next

        ' A click above the top margin picks no page, and a click past the last computed bottom
        ' picks the last page.
        If e.Y < 10 Then
            buff_pag = 0
        ElseIf e.Y > height_t_l Then
            buff_pag = root_pag.ArrPagina.Count
        End If

        If buff_pag <> 0 Then
            root_pag.set_pag(buff_pag)

            rendering_pag()
            Me.PictureBox.Select()
        End If

        Logger.Log("MouseUp n ", buff_pag, 210)

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' With a single page, or a click that picks none, only "add" is offered, so no page is
            ' deleted from here by mistake.
            If root_pag.ArrPagina.Count = 1 Or buff_pag = 0 Then
                add_tool_preview.Visible = True
                del_tool_preview.Visible = False
            Else

                add_tool_preview.Visible = True
                del_tool_preview.Visible = True

            End If


            buff_e_Y = e.Y
            buff_e_X = e.X

            previewStrip.Show(tool_preview, e.X, e.Y)
        End If

        ' Redraws the strip so the highlight border follows the newly chosen page.
        preview()

    End Sub


    ''' <summary>
    ''' Acts on buff_pag, the page picked by the click that opened the menu.
    ''' </summary>
    Private Sub add_tool_preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles add_tool_preview.Click
        root_pag.add_preview(buff_pag)
        flag_salva = True

        rendering_pag()
        Me.PictureBox.Select()
        preview()

    End Sub

    ''' <summary>
    ''' Acts on buff_pag, the page picked by the click that opened the menu.
    ''' </summary>
    Private Sub del_tool_preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del_tool_preview.Click

        root_pag.del_pag(buff_pag)
        flag_salva = True

        rendering_pag()
        Me.PictureBox.Select()
        preview()
    End Sub

End Class

Public Class math_gui
End Class
