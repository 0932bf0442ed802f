''' <summary>
''' A modal editor for one table cell: text, fore and back colours, alignment, font family, size and
''' style, and an optional picture. The caller sets tts, file_Images and tmp_Cellula, and sets
''' flag_open to load the cell's values, before showing the form. Load fills the controls from
''' tmp_Cellula, and B_ok writes them back and sets flag_ok to 1. B_A closes the form and leaves
''' both the cell and flag_ok untouched, while tb_tab hands Tabella_s to a Form_Tabella and sets
''' flag_ok to 2. The speech object reads the text aloud and raises events that move the text
''' selection.
''' </summary>
Public Class Form_Tabella_obj
    Public WithEvents tts As prirerex.SintesiVocale
    Public file_Images As Class_Images
    Private Sub tts_End_tts() Handles tts.End_tts
        ' When reading ends, the whole text is selected again.
        TextBox.SelectionStart = 0
        TextBox.SelectionLength = Len(TextBox.Text)
    End Sub
    Private Sub tts_Word_tts(ByVal Position As Long, ByVal Length As Long, ByVal flag As Boolean) Handles tts.Word_tts
        ' Position and Length arrive per spoken word, so the selection follows the voice.
        TextBox.SelectionStart = Position
        TextBox.SelectionLength = Length
    End Sub
    Private Sub B_play1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play1.Click
        ' The voice is taken from the combo on every play, so a new choice applies from the next
        ' reading.
        tts.setVoce(CB_tts1.Text)
        tts.Leggi_tts(TextBox.Text)

    End Sub

    Private Sub B_stop1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop1.Click
        tts.Stop_tts()

    End Sub
    Public tmp_Cellula As Cellula
    Public flag_open As Boolean

    Public font_Pub As prirerex.class_fonts
    Private bool_load As Boolean
    'image_booleni
    Private immagine As Image
    Private bmpImg As Bitmap
    Private tmp_TextStyle As System.Drawing.FontStyle
    ''' <summary>
    ''' These values are Int16, so each Double result stored in them by img() is rounded to a whole
    ''' pixel.
    ''' </summary>
    Private tmp_x, tmp_y, tmp_x2, tmp_y2, tmp_xoff, tmp_yoff As Int16
    ''' <summary>
    ''' Set to 1 by B_ok and to 2 by tb_tab_Click; B_A sets nothing.
    ''' </summary>
    Public flag_ok As Int16
    Public Tabella_s As widget_tabella
    Private Sub Form_Tabella_obj_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.icon
        font_Pub = New class_fonts
        tts.ComboBoxVoce(CB_tts1)
        ' While bool_load is True the two combo handlers return early, so filling the combos does
        ' not rebuild the font; rand_text runs once at the end with the final values.
        bool_load = True
        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height
        TextBox.TextAlign = HorizontalAlignment.Center
        If flag_open Then
            tmp_TextStyle = tmp_Cellula.TextStyle
            font_Pub.get_SizeComboBox(CB_Taille, tmp_Cellula.TextSize)
            font_Pub.get_FontComboBox(CB_Police, tmp_Cellula.TextFont)
            TextBox.Text = tmp_Cellula.text
            TextBox.BackColor = tmp_Cellula.BackColor
            TextBox.ForeColor = tmp_Cellula.TextColor
            ' The cell's StringAlignment maps to a TextBox alignment here, and B_ok maps it back:
            ' Center to Center, Far to Right, and anything else to Left and then Near.
            If tmp_Cellula.string_format.Alignment = StringAlignment.Center Then
                TextBox.TextAlign = HorizontalAlignment.Center
            ElseIf tmp_Cellula.string_format.Alignment = StringAlignment.Far Then
                TextBox.TextAlign = HorizontalAlignment.Right
            Else
                TextBox.TextAlign = HorizontalAlignment.Left
            End If
            If tmp_Cellula.img_h <> "" Then
                img_h = tmp_Cellula.img_h
                img()
            End If
        Else
            font_Pub.get_SizeComboBox(CB_Taille)
            font_Pub.get_FontComboBox(CB_Police)
        End If
        rand_text()
        bool_load = False

    End Sub
    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        tmp_Cellula.text = TextBox.Text
        tmp_Cellula.BackColor = TextBox.BackColor
        tmp_Cellula.TextColor = TextBox.ForeColor
        tmp_Cellula.img_h = img_h
        If TextBox.TextAlign = HorizontalAlignment.Center Then
            tmp_Cellula.string_format.Alignment = StringAlignment.Center
        ElseIf TextBox.TextAlign = HorizontalAlignment.Right Then
            tmp_Cellula.string_format.Alignment = StringAlignment.Far
        Else
            tmp_Cellula.string_format.Alignment = StringAlignment.Near
        End If

        tmp_Cellula.TextFont = CB_Police.Text
        tmp_Cellula.TextSize = CB_Taille.Text
        tmp_Cellula.TextStyle = tmp_TextStyle
        flag_ok = 1
        Me.Close()

    End Sub
    ''' <summary>
    ''' One dialog serves both colour buttons. Each button presets Color first, so a cancelled
    ''' dialog returns the current colour unchanged.
    ''' </summary>
    Dim colorD As New ColorDialog
    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub
    Private Sub B_colr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_colr.Click
        colorD.Color = TextBox.ForeColor
        colorD.ShowDialog()
        TextBox.ForeColor = colorD.Color
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        colorD.Color = TextBox.BackColor
        colorD.ShowDialog()
        TextBox.BackColor = colorD.Color
    End Sub
    Private Sub B_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_C.Click
        TextBox.TextAlign = HorizontalAlignment.Center
    End Sub
    Private Sub B_AG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AG.Click
        TextBox.TextAlign = HorizontalAlignment.Left

    End Sub
    Private Sub B_AD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AD.Click
        TextBox.TextAlign = HorizontalAlignment.Right

    End Sub
    Private Sub B_x_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_x.Click
        ' An empty key means no picture. B_ok stores it, and a later Load skips img().
        img_h = ""
        TB_img.Text = ""
        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height
        ' A blank bitmap the size of the box replaces the old picture.
        bmpImg = New Bitmap(tmp_x, tmp_y)
        PictureBox.Image = bmpImg
    End Sub
    ''' <summary>
    ''' Key of the cell's picture, resolved through file_Images.get_img.
    ''' </summary>
    Private img_h As String
    Private Sub B_img_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_img.Click
        Dim h As String = file_Images.nuova_img()
        ' nuova_img returns "-1" when no picture was chosen. The picture in use then stays.
        If h <> "-1" Then
            img_h = h
            img()
        End If

    End Sub
    Public Sub img()
        TB_img.Text = img_h
        immagine = file_Images.get_img(img_h)
        Dim ratio As Decimal
        ' The picture is fitted inside the box with its shape kept and is centred. For a 200x100
        ' box and a square image, ratio is 1; the second test (200 > 100) gives a width of 100 and
        ' xoff 50, so it draws at (50,0) at 100x100. For an image 400 wide and 100 high in the
        ' same box, ratio is 0.25; the first test (400 > 200) gives a height of 50 and yoff 25.
        ratio = immagine.Height() / immagine.Width()
        tmp_x = PictureBox.Width()
        tmp_y = PictureBox.Height()
        tmp_x2 = tmp_x
        tmp_y2 = tmp_y
        tmp_xoff = 0
        tmp_yoff = 0
        bmpImg = New Bitmap(tmp_x, tmp_y)
        Using g As Graphics = Graphics.FromImage(bmpImg)
            If (tmp_y / ratio) > tmp_x Then
                tmp_y = (tmp_x * ratio)
                tmp_yoff = (tmp_y2 - tmp_y) / 2
            End If
            If (tmp_x * ratio) > tmp_y Then
                tmp_x = (tmp_y / ratio)
                tmp_xoff = (tmp_x2 - tmp_x) / 2
            End If
            g.DrawImage(immagine, tmp_xoff, tmp_yoff, tmp_x, tmp_y)
        End Using
        PictureBox.Image = bmpImg
    End Sub
    Private Sub CB_Police_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Police.SelectedIndexChanged
        If bool_load Then
            Exit Sub
        End If
        rand_text()
    End Sub
    Private Sub CB_Taille_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Taille.SelectedIndexChanged
        If bool_load Then
            Exit Sub
        End If
        rand_text()
    End Sub
    Sub rand_text()
        ' The size combo's text is read as a whole number of pixels, and the style flags come from
        ' tmp_TextStyle.
        TextBox.Font = New System.Drawing.Font(CB_Police.Text, CLng(CB_Taille.Text), tmp_TextStyle, System.Drawing.GraphicsUnit.Pixel)
    End Sub
    Private Sub B_G_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_G.Click
        ' A nonzero And counts as True. Pressing it on Bold|Italic clears only the Bold bit and
        ' leaves Italic; Italic and Underline toggle their own bits the same way.
        If tmp_TextStyle And FontStyle.Bold Then
            tmp_TextStyle = tmp_TextStyle And (Not FontStyle.Bold)
        Else
            tmp_TextStyle = tmp_TextStyle Or FontStyle.Bold
        End If
        rand_text()

    End Sub
    Private Sub D_I_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D_I.Click
        If tmp_TextStyle And FontStyle.Italic Then
            tmp_TextStyle = tmp_TextStyle And (Not FontStyle.Italic)
        Else
            tmp_TextStyle = tmp_TextStyle Or FontStyle.Italic
        End If
        rand_text()
    End Sub
    Private Sub B_S_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_S.Click
        If tmp_TextStyle And FontStyle.Underline Then
            tmp_TextStyle = tmp_TextStyle And (Not FontStyle.Underline)
        Else
            tmp_TextStyle = tmp_TextStyle Or FontStyle.Underline
        End If
        rand_text()
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        tts.Opzione()
    End Sub

    Private Sub tb_tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_tab.Click
        ' The nested table editor gets the same Tabella_s. After it closes, flag_ok becomes 2 and
        ' this form closes without writing tmp_Cellula.
        Dim New_form As New Form_Tabella
        New_form.Tabella_s = Tabella_s
        New_form.flag_o = True

        New_form.ShowDialog()
        New_form.Dispose()
        Me.flag_ok = 2
        Me.Close()
    End Sub
End Class
