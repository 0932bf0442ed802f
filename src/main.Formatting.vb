' Handlers on the main form that add widgets chosen in a modal toolbar dialog and that resize or
' align the selected widgets. The toolbar routine hides the form and shows the dialog. It then
' builds a text widget for each string in ArrText and a node widget for each string in ArrNodo.
' Each new widget is recorded in storico and appended to root_pag.obj_widget. The sizing and
' alignment handlers work on ArrSelect, treating its first element as the reference the others are
' matched to. They set flag_salva after editing widgets and call rendering() to redraw.
Imports System.Threading

Partial Public Class main
    Inherits System.Windows.Forms.Form

#Region "TOOLBAR WORDS"

    '--------------------------------------------------
    '--------------TOOL_BAR----------------------------
    '--------------------------------------------------
    Public Sub toolbar()

        Dim widget As Object
        Dim tmp As String
        Dim tool As New toolbar
        ' The form stays hidden while the dialog is open and is shown again before the final
        ' redraw.
        Me.Visible = False
        tool.conf = conf
        tool.voce = CB_tts1.Text
        tool.tts = tts
        ' ShowDialog blocks until the toolbar closes, so the lists read below hold the user's
        ' final picks.
        tool.ShowDialog()


        ' An empty list skips the loop. Each string is passed through text_pul before nuovo builds
        ' the widget from it.
        For j As Long = 0 To tool.ArrText.Count - 1
            Logger.Log("toolbar t ", tool.ArrText(j), 210)
            widget = New widget_text
            widget.tts = tts
            widget.conf = conf
            widget.font_c = font_Images
            tmp = tool.ArrText(j)
            tmp = text_pul(tmp)
            widget.nuovo(tmp)
            ' The widget is logged in storico with its saved string, ver, the current page, the
            ' char "A" and its t_obj, and only then added to the page's widget list.
            storico.input(widget.salva_srt, widget.ver, root_pag.corrente_pagine, "A"c, widget.t_obj)
            root_pag.obj_widget.Add(widget)

            ' flag_salva is set only inside the loops, so if both lists are empty it keeps its
            ' previous value.
            flag_salva = True
        Next


        For j As Long = 0 To tool.ArrNodo.Count - 1
            Logger.Log("toolbar n ", tool.ArrNodo(j), 210)

            ' Node widgets take the font through tmp_Font instead of font_c, and they also receive
            ' file_Images.
            widget = New widget_Nodo
            widget.tts = tts
            widget.conf = conf
            widget.tmp_Font = font_Images
            widget.file_Images = file_Images

            tmp = tool.ArrNodo(j)
            tmp = text_pul(tmp)
            widget.nuovo(tmp)
            storico.input(widget.salva_srt, widget.ver, root_pag.corrente_pagine, "A"c, widget.t_obj)
            root_pag.obj_widget.Add(widget)

            flag_salva = True

        Next

        Me.Visible = True
        rendering()
    End Sub
    Private Sub EditMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditMenu.Click

    End Sub
#End Region


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer acts once: its first tick sets flag and disables itself.
        flag = True
        Timer1.Enabled = False

    End Sub

    Private Sub CB_tts1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_tts1.Click

    End Sub

#Region "Ridimensionamento Pagina"

    Private Sub SmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallToolStripMenuItem.Click
        Dim tmp_h As Long, tmp_w As Long
        ' Preset sizes come from conf with built-in defaults, here width 100 and height 30.
        tmp_w = valT(conf.getConf_default("mws", "100"))
        tmp_h = valT(conf.getConf_default("mhs", "30"))
        ' ArrRendering takes Integer parameters, so these Long values are narrowed on the call.
        ArrRendering(tmp_h, tmp_w)
        Me.Visible = True
        rendering()
    End Sub

    Private Sub MediumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediumToolStripMenuItem.Click
        Dim tmp_h As Long, tmp_w As Long
        tmp_w = valT(conf.getConf_default("mwm", "120"))
        tmp_h = valT(conf.getConf_default("mhm", "40"))
        ArrRendering(tmp_h, tmp_w)
        Me.Visible = True
        rendering()
    End Sub

    Private Sub BigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BigToolStripMenuItem.Click
        Dim tmp_h As Long, tmp_w As Long
        tmp_w = valT(conf.getConf_default("mwb", "160"))
        tmp_h = valT(conf.getConf_default("mhb", "40"))
        ArrRendering(tmp_h, tmp_w)
        Me.Visible = True
        rendering()
    End Sub

    Function valT(ByVal tmp As String) As Long
        ' An empty setting falls back to 100. Other non-numeric text makes Convert.ToInt32 throw a
        ' FormatException.
        If tmp = "" Then Return 100
        Return Convert.ToInt32(tmp)
    End Function

    ''' <summary>
    ''' Node widgets get exactly tmp_w by tmp_h from their top-left corner. Images get width tmp_w
    ''' and keep their aspect ratio, so tmp_h is ignored for them. Any other widget type is left
    ''' untouched. For example, a 200x100 image with the small preset becomes 100 wide, and with
    ''' vett 0.5 it becomes 50 high.
    ''' </summary>
    Sub ArrRendering(ByVal tmp_h As Integer, ByVal tmp_w As Integer)

        For j As Long = 0 To ArrSelect.Count - 1

            ' Types are matched by runtime class name, so renaming a widget class stops it
            ' matching here.
            If ArrSelect(j).GetType().Name = "widget_Nodo" Then
                ArrSelect(j).loca_x2 = ArrSelect(j).loca_x1 + tmp_w
                ArrSelect(j).loca_y2 = ArrSelect(j).loca_y1 + tmp_h
            ElseIf ArrSelect(j).GetType().Name = "widget_Images" Then
                Dim w As Long = ArrSelect(j).loca_x2 - ArrSelect(j).loca_x1
                Dim h As Long = ArrSelect(j).loca_y2 - ArrSelect(j).loca_y1
                Dim vett As Decimal = h / w
                ArrSelect(j).loca_x2 = ArrSelect(j).loca_x1 + tmp_w
                ArrSelect(j).loca_y2 = ArrSelect(j).loca_y1 + tmp_w * vett
            End If

        Next
        flag_salva = True
    End Sub

#End Region

#Region "Formattazione Widget"

    'layers
    Private Sub tool_layers_Click(sender As Object, e As EventArgs) Handles tool_layers.Click
        Dim temp_h As New Rectangle
        Dim temp_w As New Rectangle
        ' The first selected widget is the reference, so ArrSelect must hold at least one item.
        ' The reference's own size is never changed.
        temp_h = ArrSelect(0).getRectangle
        ' The loop starts at 1. With a single selection it does nothing but redraw.
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            temp_w = ArrSelect(index).getRectangle
            ' Only the size is copied, so each widget keeps its X and Y.
            temp_w.Height = temp_h.Height
            temp_w.Width = temp_h.Width
            ArrSelect(index).setRectangle(temp_w)
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub
    'ridimensionamento
    Private Sub tool_resize_horizon_Click(sender As Object, e As EventArgs) Handles tool_resize_horizon.Click
        Dim temp As New Rectangle
        Dim vett As Decimal
        Dim s As New Rectangle
        ' Widths are matched to the reference. Images also scale their height to keep their ratio:
        ' a 300x200 image with reference width 150 gets vett of about 0.667, so it becomes
        ' 150x100.
        temp = ArrSelect(0).getRectangle
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            If ArrSelect(index).GetType().Name = "widget_Images" Then
                s = ArrSelect(index).getRectangle
                vett = s.Height / s.Width
                s.Width = temp.Width
                s.Height = temp.Width * vett
                ArrSelect(index).setRectangle(s)
            Else
                s = ArrSelect(index).getRectangle
                s.Width = temp.Width
                ArrSelect(index).setRectangle(s)
            End If
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

    ''' <summary>
    ''' This is the vertical counterpart. Heights are matched, and images scale their width: a
    ''' 200x100 image with reference height 50 gets vett 2, so it becomes 100x50.
    ''' </summary>
    Private Sub tool_resize_vertical_Click(sender As Object, e As EventArgs) Handles tool_resize_vertical.Click
        Dim temp As New Rectangle
        Dim vett As Decimal
        Dim s As New Rectangle
        temp = ArrSelect(0).getRectangle
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            If ArrSelect(index).GetType().Name = "widget_Images" Then
                s = ArrSelect(index).getRectangle
                vett = s.Width / s.Height
                s.Height = temp.Height
                s.Width = temp.Height * vett
                ArrSelect(index).setRectangle(s)
            Else
                s = ArrSelect(index).getRectangle
                s.Height = temp.Height
                ArrSelect(index).setRectangle(s)
            End If
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

    'allineamento'

    Private Sub tool_alignment_top_Click(sender As Object, e As EventArgs) Handles tool_alignment_top.Click
        Dim temp_h As New Rectangle
        Dim temp_w As New Rectangle
        ' The top edges of all other selected widgets move to the reference's Y, and their sizes
        ' stay as they are.
        temp_h = ArrSelect(0).getRectangle
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            temp_w = ArrSelect(index).getRectangle
            temp_w.Y = temp_h.Y
            ArrSelect(index).setRectangle(temp_w)
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

    Private Sub tool_alignment_left_Click(sender As Object, e As EventArgs) Handles tool_alignment_left.Click
        Dim temp_h As New Rectangle
        Dim temp_w As New Rectangle
        ' The left edges move to the reference's X, and only X changes.
        temp_h = ArrSelect(0).getRectangle
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            temp_w = ArrSelect(index).getRectangle
            temp_w.X = temp_h.X
            ArrSelect(index).setRectangle(temp_w)
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

    Private Sub tool_alignment_right_Click(sender As Object, e As EventArgs) Handles tool_alignment_right.Click
        Dim temp As New Rectangle
        Dim s As New Rectangle
        Dim x As Long
        temp = ArrSelect(0).getRectangle
        ' x is the reference's right edge, and each widget's X is set so its own right edge lands
        ' there. For example, a reference at X 10 with W 100 gives x = 110, so a widget of width
        ' 40 moves to X 70.
        x = temp.X + temp.Width
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            s = ArrSelect(index).getRectangle
            s.X = x - s.Width
            ArrSelect(index).setRectangle(s)
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

    Private Sub tool_alignment_bottom_Click(sender As Object, e As EventArgs) Handles tool_alignment_bottom.Click
        Dim temp As New Rectangle
        Dim s As New Rectangle
        Dim x As Long
        temp = ArrSelect(0).getRectangle
        ' Same as right alignment but on the Y axis: each widget's bottom edge is placed on the
        ' reference's bottom edge.
        x = temp.Y + temp.Height
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            s = ArrSelect(index).getRectangle
            s.Y = x - s.Height
            ArrSelect(index).setRectangle(s)
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

    Private Sub tool_alignment_center_Click(sender As Object, e As EventArgs) Handles tool_alignment_center.Click
        Dim temp As New Rectangle
        Dim s As New Rectangle
        Dim x As Long
        temp = ArrSelect(0).getRectangle
        ' The halving is floating division, and the result is rounded back to Long. For example, a
        ' reference at X 10 with W 100 gives centre 60, and a widget of width 30 goes to X 45. A
        ' width of 31 gives 44.5, which rounds to the even value 44.
        x = temp.X + temp.Width / 2
        For index As Long = 1 To ArrSelect.Count - 1 Step 1
            s = ArrSelect(index).getRectangle
            s.X = x - s.Width / 2
            ArrSelect(index).setRectangle(s)
        Next
        flag_salva = True
        Me.Visible = True
        rendering()
    End Sub

#End Region

End Class
