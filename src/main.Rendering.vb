' Sets up the main editor window and keeps the current page drawn as the window is resized,
' zoomed, scrolled or paged. The constructor reads settings through conf and prepares history and
' the preview width before InitializeComponent. main_Load then hands the same conf, speech, image
' and font objects to the clipboard helper and history, opens a new sheet and does the first
' layout. main_SizeChanged places the picture box, scroll bars and preview panes, then calls
' rendering once boot_load is set. rendering paints the sheet, then every widget over it, and
' shows a copy; boot_rendering stays True meanwhile so the combo and scroll handlers that check it
' return at once.
Imports System.Threading

Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Math

Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ComboBox

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so events raised by SintesiVocale can be bound with Handles clauses in
    ''' this class.
    ''' </summary>
    Private WithEvents tts As New SintesiVocale
    Public tmp_PressePapier As New class_PressePapier
    Public storico As New Class_Storico

    Dim pen_MouseMove As New Pen(Color.Gray, 1)

    Public Sub New()

        Dim RemoteDebugCommand As String = ""
        ' flag becomes True when any argument, lowercased, starts with RemoteDebugCommand;
        ' main_Load sets it True again anyway.
        flag = False
        For Each VR As String In My.Application.CommandLineArgs
            If VR.ToLower.StartsWith(RemoteDebugCommand) Then flag = True
        Next
        Dim logo As New logo

        Logger.Log("", SoftName, 255)
        Logger.Log("Version ", SoftVer & " " & TipoVer, 255)
        Logger.Log("OS ", My.Computer.Info.OSFullName, 255)
        Logger.Log("OS ", My.Computer.Info.OSVersion, 255)

        Module_info.rand_str = Today.ToString


        ' path_file must exist first, because class_conf is built from it and every later setting
        ' read goes through conf.
        path_file = New class_path
        conf = New class_conf(path_file)
        ' The site's address can be pointed elsewhere (e.g. a stand-in on this machine) by the setting url.
        url = conf.getConf_default("url", url)
        tmp_sta = New Class_versioning(conf)

        ' The history object gets paths and settings here, while its image, font and speech links
        ' are added in main_Load once those exist.
        storico = New Class_Storico()
        storico.path_file = path_file
        storico.conf = conf

        tool_pag_h = 0
        ' The stored pagtool setting decides the preview column width: 180 shows it, 0 makes
        ' main_SizeChanged hide the preview panes.
        If conf.getConf_default("pagtool", "false") = "true" Then
            tool_pag_w = 180
            tool_pag_b = True

        Else
            tool_pag_w = 0
            tool_pag_b = False
        End If

        pag_w = 130

        ' The returned values are discarded; the calls keep the sizes Small, Medium and Big use in conf,
        ' so Form_Opzioni shows them.
        conf.getConf_default("mws", "100")
        conf.getConf_default("mhs", "30")
        conf.getConf_default("mwm", "120")
        conf.getConf_default("mhm", "40")
        conf.getConf_default("mwb", "160")
        conf.getConf_default("mhb", "40")

        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Thread.CurrentThread.GetApartmentState <> ApartmentState.STA Then Thread.CurrentThread.TrySetApartmentState(ApartmentState.STA)

        ' Routes both UI-thread exceptions and unhandled exceptions from any thread to the same
        ' CustomExceptionHandler instance.
        Dim handler = New MdlErrorManager.CustomExceptionHandler()
        AddHandler Application.ThreadException, AddressOf handler.OnThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf handler.UnhandledException

    End Sub

    Private Sub main_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
    End Sub

    Private Sub main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon

        flag = True

        ' Kept True through NuovoFoglio, which fills CB_pag and CB_zoom, so their
        ' SelectedIndexChanged handlers exit instead of redrawing a half-built page.
        boot_rendering = True
        ArrSelect = New System.Collections.ArrayList()

        tts.conf = conf
        tts.set_val()

        file_Images = New Class_Images(path_file)
        file_Images.conf = conf

        font_Images = New class_fonts()

        tmp_file = New Class_File()
        tmp_file.conf = conf

        ' The clipboard helper shares the same image, font, path, speech and settings instances as
        ' the page and history, not copies of its own.
        tmp_PressePapier.img = file_Images
        tmp_PressePapier.font_c = font_Images
        tmp_PressePapier.path_file = path_file
        tmp_PressePapier.tts = tts
        tmp_PressePapier.conf = conf

        storico.file_Images = file_Images
        storico.file_font = font_Images
        storico.tts = tts

        Me.Text = SoftName & " " & SoftVer & " - " & tmp_file.getFile

        ' start runs before NuovoFoglio, which calls storico.nuovo on the freshly started history.
        storico.start()

        NuovoFoglio()

        tts.ComboBoxVoce(CB_tts1, conf.getConf("Voci1"))
        tts.ComboBoxVoce(CB_tts2, conf.getConf("Voci2"))

        Lock = False
        Lock_off.Visible = True
        Lock_on.Visible = False

        ' boot_load must be True before main_SizeChanged, since only then does layout end with a
        ' first rendering.
        boot_rendering = False
        boot_load = True
        main_SizeChanged()

        ' Stacks the mode buttons just below Tool1.
        rand_icon(Tool1.Location.X, Tool1.Location.Y + Tool1.Size.Height)

        If conf.getConf_default("logo", "on") = "on" Then
            Dim logo As New logo
            logo.txt = "main"
            logo.ShowDialog()
        End If

        tmp_path = path_file.path_tmp

        If Load_toolbar = True Then
            toolbar()
        End If

        If tool_pag_b Then
            preview()
        End If

        If conf.getConf_default("versioning", "true") = "true" Then
            tmp_sta.run()
        End If

    End Sub

    ''' <summary>
    ''' Puts eight tool buttons in a column 36 pixels apart from (x, y); with y = 60 the last,
    ''' T_IRM, lands at 60 + 7·36 = 312.
    ''' </summary>
    Public Sub rand_icon(ByVal x As Long, ByVal y As Long)
        T_Modi.Location = New Point(x, y)
        B_Text.Location = New Point(x, y + 36)
        T_img.Location = New Point(x, y + 36 * 2)
        T_B.Location = New Point(x, y + 36 * 3)
        T_Link.Location = New Point(x, y + 36 * 4)
        T_tabel.Location = New Point(x, y + 36 * 5)
        T_fun.Location = New Point(x, y + 36 * 6)
        T_IRM.Location = New Point(x, y + 36 * 7)

    End Sub

    ''' <summary>
    ''' Replaces root_pag with an empty page wired to the shared settings, speech, images, fonts and
    ''' paths, refills the page and zoom lists, clears loaded fonts and resets history.
    ''' </summary>
    Public Sub NuovoFoglio()

        root_pag = New file_pagina

        root_pag.getConf(conf)

        root_pag.tts = tts
        root_pag.file_Images = file_Images
        root_pag.file_font = font_Images
        root_pag.path_file = path_file

        root_pag.ComboBoxPag(CB_pag)

        root_pag.obj_foglio.ComboBoxZoom(CB_zoom)
        ' Selects the fourth zoom entry; callers keep boot_rendering True here so the zoom handler
        ' does not redraw.
        CB_zoom.SelectedIndex = 3

        font_Images.Clear()

        storico.nuovo()
    End Sub

    Public Sub rendering()
        start = DateTime.Now()

        boot_rendering = True

        ' Sizes are taken from the picture box on each call, so a resize is picked up by simply
        ' calling rendering again.
        Dim Width As Short = PictureBox.Width
        Dim Height As Short = PictureBox.Height

        Dim k As Long

        root_pag.ComboBoxPag(CB_pag)

        root_pag.obj_foglio.ComboBoxZoom(CB_zoom)

        root_pag.obj_foglio.set_size_PB(Width, Height)

        ' Scroll positions go into the sheet before its offsets and zoom are read, so widgets are
        ' drawn at the scrolled position.
        root_pag.obj_foglio.setScroll_H(HScrollBar.Value)
        root_pag.obj_foglio.setScroll_V(VScrollBar.Value)

        tmp_off_x = root_pag.obj_foglio.off_x
        tmp_off_y = root_pag.obj_foglio.off_y
        tmp_zoom = root_pag.obj_foglio.zoom1

        ' Inverse zoom for converting back from screen units; zoom 2 gives 0.5.
        zoom1i = 1 / tmp_zoom

        Try
            bmpFoglio = New Bitmap(Width, Height)
        Catch objExcept As Exception
            Return
        End Try

        Using g = Graphics.FromImage(bmpFoglio)
            root_pag.obj_foglio.g(g)
        End Using

        'init sfondo 
        bmpSfondo = New Bitmap(bmpFoglio)
        Using h = Graphics.FromImage(bmpSfondo)

            ' Widgets are painted in list order, so later items cover earlier ones where they
            ' overlap.
            For k = 0 To root_pag.obj_widget.Count - 1

                root_pag.obj_widget.Item(k).g(h, tmp_off_x, tmp_off_y, tmp_zoom)
            Next

        End Using

        ' Showing a copy leaves bmpSfondo, the sheet plus widgets, untouched by anything drawn on
        ' bmpCorrente.
        bmpCorrente = New Bitmap(bmpSfondo)

        PictureBox.Image = bmpCorrente

        ' Pushes the sheet's scroll state back onto the scroll bars after the redraw.
        root_pag.obj_foglio.getScroll_H(HScrollBar)
        root_pag.obj_foglio.getScroll_V(VScrollBar)

        boot_rendering = False

        t = DateTime.Now - start
        ' Full render time, logged at the Debug level (32).
        Logger.Log("rendering ", "full: " & t.TotalMilliseconds & " ms", Logger.LogLevel.Debug)
        preview()

    End Sub

    Private Sub main_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        main_SizeChanged()
        preview()
    End Sub

    ''' <summary>
    ''' Example with no preview: Me.Width 1000 and off_x_box 50 give a picture box 1000 − 50 − 18 −
    ''' 16 = 916 wide; with tool_pag_w 180 it shrinks by 198 to 718.
    ''' </summary>
    Public Sub main_SizeChanged()

        off_x_box = T_Modi.Location.X + T_Modi.Size.Width
        off_y_box = Tool1.Location.Y + Tool1.Size.Height

        ' On Unix fixed offsets replace those measured from the toolbars, and the size below is
        ' recomputed with smaller margins.
        If os = "Unix" Then
            off_x_box = 42
            off_y_box = 68
        End If

        PictureBox.Location = New Point(off_x_box, off_y_box)

        If tool_pag_w = 0 Then
            PictureBox.Size = New Size(Me.Width - off_x_box - 18 - 16, Me.Height - off_y_box - 18 - 38 - tool_pag_h)
        Else
            PictureBox.Size = New Size(Me.Width - off_x_box - 18 - 16 - (tool_pag_w + 18), Me.Height - off_y_box - 18 - 38 - tool_pag_h)
        End If

        If os = "Unix" Then
            PictureBox.Size = New Size(Me.Width - off_x_box - 18 - 8 - IIf(tool_pag_w = 0, 0, tool_pag_w + 18), Me.Height - off_y_box - 18 - 26)
        End If

        ' Both scroll bars are 18 pixels thick, on the right and bottom edges of the picture box.
        VScrollBar.Location = New Point(PictureBox.Size.Width + off_x_box, off_y_box)
        VScrollBar.Size = New Size(18, PictureBox.Size.Height)

        HScrollBar.Location = New Point(off_x_box, PictureBox.Size.Height + off_y_box)
        HScrollBar.Size = New Size(PictureBox.Size.Width, 18)

        If tool_pag_w = 0 Then
            tool_preview.Visible = False
            V_preview.Visible = False
        Else

            tool_preview.Visible = True
            ' The preview column and its own scroll bar sit right of VScrollBar and span the
            ' picture box height plus the horizontal bar.
            tool_preview.Location = New Point(VScrollBar.Location.X + VScrollBar.Size.Width, off_y_box)
            tool_preview.Size = New Size(tool_pag_w, VScrollBar.Size.Height + HScrollBar.Size.Height)

            V_preview.Visible = True
            V_preview.Location = New Point(tool_preview.Location.X + tool_preview.Size.Width, off_y_box)
            V_preview.Size = New Size(18, VScrollBar.Size.Height + HScrollBar.Size.Height)

        End If

        ' The constructor and tb_toolpag_Click set tool_pag_h to 0, which hides this strip.
        If tool_pag_h = 0 Then
            tool_pag.Visible = False
        Else
            tool_pag.Location = New Point(0, HScrollBar.Location.Y + HScrollBar.Size.Height)
            tool_pag.Size = New Size(Me.Width, tool_pag_h)
            tool_pag.Visible = True
        End If

        ' Before main_Load finishes, only layout is done.
        If Not boot_load Then
            Exit Sub
        End If

        rendering()

    End Sub

    ''' <summary>
    ''' Each zoom button changes the sheet's zoom, refreshes the zoom list to match, then redraws.
    ''' </summary>
    Private Sub Tzoom_piu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tzoom_piu.Click

        root_pag.obj_foglio.zoom_piu()
        root_pag.obj_foglio.ComboBoxZoom(CB_zoom)
        rendering()

    End Sub

    Private Sub Tzoom_meno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tzoom_meno.Click

        root_pag.obj_foglio.zoom_meno()
        root_pag.obj_foglio.ComboBoxZoom(CB_zoom)
        rendering()

    End Sub

    Private Sub Tzoom_100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tzoom_100.Click

        root_pag.obj_foglio.zoom_100()
        root_pag.obj_foglio.ComboBoxZoom(CB_zoom)
        rendering()

    End Sub

    Private Sub CB_zoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_zoom.SelectedIndexChanged

        If boot_rendering Then Exit Sub
        ' The entry text loses its last character before conversion, so "150%" gives 150.
        Dim zoom_new As Short = Mid(CB_zoom.Text, 1, Len(CB_zoom.Text) - 1)
        root_pag.obj_foglio.setZoom(zoom_new)
        rendering()
        PictureBox.Select()
    End Sub

    ''' <summary>
    ''' The new value reaches the sheet here; rendering reads the bar again and writes the sheet's
    ''' range back.
    ''' </summary>
    Private Sub VScrollBar_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar.Scroll

        If boot_rendering Then Exit Sub
        root_pag.obj_foglio.setScroll_V(VScrollBar.Value)
        rendering()
    End Sub

    Private Sub HScrollBar_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar.Scroll

        If boot_rendering Then Exit Sub
        root_pag.obj_foglio.setScroll_H(HScrollBar.Value)
        rendering()
    End Sub

    ''' <summary>
    ''' Toggles the preview column between 180 and 0 wide, saves the choice as pagtool, then relays
    ''' out.
    ''' </summary>
    Private Sub tb_toolpag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_toolbar.Click
        tool_pag_h = 0

        If tool_pag_b Then
            tool_pag_b = False
            tool_pag_w = 0
            conf.setConf("pagtool", "false")
        Else
            tool_pag_b = True
            tool_pag_w = 180
            conf.setConf("pagtool", "true")
        End If

        main_SizeChanged()
        preview()
    End Sub

    Private Sub B_pag_piu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_pag_piu.Click

        root_pag.set_piu()
        rendering_pag()
        preview()

    End Sub

    Private Sub B_pag_meno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_pag_meno.Click

        root_pag.set_meno()
        rendering_pag()
        preview()
    End Sub

    Private Sub CB_pag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_pag.SelectedIndexChanged

        If boot_rendering Then Exit Sub
        ' The page number comes from the combo text; a non-numeric entry makes CType throw.
        root_pag.set_pag(CType(CB_pag.Text, Long))

        rendering_pag()
        PictureBox.Select()
        preview()
    End Sub

    Private Sub B_pag_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_pag_Add.Click

        root_pag.add_pag()
        ' The added page is recorded in history before flag_salva is set and the new page is
        ' drawn.
        storico.input(root_pag.corrente_pagine, 0, root_pag.corrente_pagine, "A", "**")
        flag_salva = True
        rendering_pag()
        preview()
    End Sub
End Class
