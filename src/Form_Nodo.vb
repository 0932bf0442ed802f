''' <summary>
''' Dialog that edits a widget_Nodo. Load copies the node's title and body text, colors, alignment,
''' fonts, style bits, box values and image reference into controls and private fields. The user
''' edits them, and ToolStripButton11 writes everything back to tmp_Nodo and sets flag_ok before
''' closing. tmp_Font_str ("tit" or "txt") decides which of the two text boxes the shared font,
''' style, color, alignment and speech controls act on. bool_load blocks ref() and the voice-setting
''' save while code is filling combo boxes. img() draws the chosen picture scaled to fit PictureBox.
''' </summary>
Public Class Form_Nodo
    Public tmp_Nodo As widget_Nodo
    Public tmp_Font As class_fonts
    Public tmp_img As Class_Images

    Dim tmp_Font_1 As Font
    Dim tmp_Font_2 As Font
    ''' <summary>
    ''' Style bits for title (1) and body (2), kept as Short. mod_font toggles them and ref() uses
    ''' them when it builds the fonts.
    ''' </summary>
    Dim tmp_styl_1 As Short
    Dim tmp_styl_2 As Short
    Public flag_ok As Boolean
    Public flag_open As Boolean


    ''' <summary>
    ''' True while code fills controls, so that SelectedIndexChanged handlers (ref, CB_tts1) ignore
    ''' the changes this causes.
    ''' </summary>
    Dim bool_load As Boolean

    ''' <summary>
    ''' "tit" targets TextBox_Tio and "txt" targets TextBox_txt. Load sets it to "tit", and clicking
    ''' either text box switches it.
    ''' </summary>
    Dim tmp_Font_str As String
    ''' <summary>
    ''' Copied from Box_b and Box_s on load, changed through ToolStripButton6 and ToolStripButton3,
    ''' and written back on OK.
    ''' </summary>
    Dim colbor As Color
    Dim colsfo As Color
    Public WithEvents tts As SintesiVocale
    Public conf As class_conf

    ''' <summary>
    ''' One dialog serves all three color buttons. Each button first loads the current color into
    ''' it.
    ''' </summary>
    Dim colorD As New ColorDialog


    Private Sub Form_Nodo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.Control And e.KeyCode = Keys.V Then
        End If
    End Sub

    ''' <summary>
    ''' Reference string from tmp_img for the current picture. An empty value means no picture.
    ''' </summary>
    Dim img_h As String
    Dim immagine As Image
    Dim bmpImg As Bitmap

    Private Sub Form_Nodo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon

        Dim indexCount As Long


        bool_load = True
        
        tmp_styl_1 = tmp_Nodo.Titolo_s
        tmp_Font_1 = tmp_Nodo.Titolo_f
        TextBox_Tio.Text = tmp_Nodo.Titolo_t
        TextBox_Tio.ForeColor = tmp_Nodo.Titolo_c
        tmp_styl_1 = tmp_Nodo.Titolo_s
        ' Near and any value other than Center or Far become Left. The OK handler maps them back
        ' the other way.
        If tmp_Nodo.Titolo_a.Alignment = StringAlignment.Center Then
            TextBox_Tio.TextAlign = HorizontalAlignment.Center
        ElseIf tmp_Nodo.Titolo_a.Alignment = StringAlignment.Far Then
            TextBox_Tio.TextAlign = HorizontalAlignment.Right
        Else
            TextBox_Tio.TextAlign = HorizontalAlignment.Left
        End If

        tmp_styl_2 = tmp_Nodo.Text_s
        tmp_Font_2 = tmp_Nodo.Text_f
        TextBox_txt.Text = tmp_Nodo.Text_t
        TextBox_txt.ForeColor = tmp_Nodo.Text_c
        tmp_styl_2 = tmp_Nodo.Text_s
        If tmp_Nodo.Text_a.Alignment = StringAlignment.Center Then
            TextBox_txt.TextAlign = HorizontalAlignment.Center
        ElseIf tmp_Nodo.Text_a.Alignment = StringAlignment.Far Then
            TextBox_txt.TextAlign = HorizontalAlignment.Right
        Else
            TextBox_txt.TextAlign = HorizontalAlignment.Left
        End If

        ' Adds items 1 to 5. Add returns the new index, and that index is selected when the item
        ' equals Box_z. A Box_z outside 1 to 5 leaves nothing selected.
        For indexCount = 1 To 5
            Dim tmp_Nindex_1 As Long = B_silez.Items.Add(indexCount)
            If indexCount = tmp_Nodo.Box_z Then B_silez.SelectedIndex = tmp_Nindex_1
        Next
        colbor = tmp_Nodo.Box_b
        colsfo = tmp_Nodo.Box_s

        ' The combos start from the title font because "tit" is the first target.
        tmp_Font.get_SizeComboBox(TB_Tie_S, tmp_Font_1.Size)
        tmp_Font.get_FontComboBox(TB_Tie_F, tmp_Font_1.Name)

        img_h = tmp_Nodo.img_h
        ' rxy is restored so that OK writes back the same ratio when no picture gets loaded. img()
        ' recomputes it from the actual image.
        rxy = tmp_Nodo.img_r
        If img_h <> "" Then img()

        
        tmp_Font_str = "tit"


        tts.ComboBoxVoce(CB_tts1, conf.getConf("VociBoxNodo"))

        ' Clearing the flag first lets this single ref() call build the title font from the combos
        ' and apply both fonts.
        bool_load = False
        ref()
    End Sub

    Private Sub TextBox_Tio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Tio.Click
        ' Refilling the combos raises SelectedIndexChanged. Without the flag, ref() would build a
        ' font from half-filled combos while tmp_Font_str still points at the previous box.
        bool_load = True
        TB_Tie_S.Items.Clear()

        tmp_Font.get_SizeComboBox(TB_Tie_S, tmp_Font_1.Size)
        TB_Tie_F.Items.Clear()
        tmp_Font.get_FontComboBox(TB_Tie_F, tmp_Font_1.Name)
        tmp_Font_str = "tit"
        bool_load = False
    End Sub

    Private Sub TextBox_txt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_txt.Click
        bool_load = True
        TB_Tie_S.Items.Clear()

        tmp_Font.get_SizeComboBox(TB_Tie_S, tmp_Font_2.Size)
        TB_Tie_F.Items.Clear()
        tmp_Font.get_FontComboBox(TB_Tie_F, tmp_Font_2.Name)
        tmp_Font_str = "txt"
        bool_load = False
    End Sub

    Private Sub TB_Tie_F_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Tie_F.SelectedIndexChanged
        ref()
    End Sub

    Private Sub TB_Tie_S_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Tie_S.SelectedIndexChanged
        ref()
    End Sub

    Private Sub TBx_G_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBx_G.Click
        If tmp_Font_str = "tit" Then
            tmp_styl_1 = mod_font(tmp_styl_1, FontStyle.Bold)
        ElseIf tmp_Font_str = "txt" Then
            tmp_styl_2 = mod_font(tmp_styl_2, FontStyle.Bold)
        End If
        ref()

    End Sub

    Private Sub TBx_I_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBx_I.Click
        If tmp_Font_str = "tit" Then
            tmp_styl_1 = mod_font(tmp_styl_1, FontStyle.Italic)
        ElseIf tmp_Font_str = "txt" Then
            tmp_styl_2 = mod_font(tmp_styl_2, FontStyle.Italic)
        End If
        ref()
    End Sub

    Private Sub TBx_s_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBx_s.Click
        If tmp_Font_str = "tit" Then
            tmp_styl_1 = mod_font(tmp_styl_1, FontStyle.Underline)
        ElseIf tmp_Font_str = "txt" Then
            tmp_styl_2 = mod_font(tmp_styl_2, FontStyle.Underline)
        End If
        ref()
    End Sub

    Public Function mod_font(ByVal f As FontStyle, ByVal t As FontStyle) As FontStyle

        'i=Font.Italic
        'g=Font.Bold
        'u=Font.Underline
        If (f And t) Then
            Return f And Not t

        Else
            Return f Or t
        End If

    End Function


    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click

        tmp_Nodo.Titolo_s = tmp_styl_1
        tmp_Nodo.Titolo_f = tmp_Font_1
        tmp_Nodo.Titolo_t = TextBox_Tio.Text
        tmp_Nodo.Titolo_c = TextBox_Tio.ForeColor
        tmp_Nodo.Titolo_s = tmp_styl_1

        ' Left and any other value become Near.
        If TextBox_Tio.TextAlign = HorizontalAlignment.Center Then
            tmp_Nodo.Titolo_a.Alignment = StringAlignment.Center
        ElseIf TextBox_Tio.TextAlign = HorizontalAlignment.Right Then
            tmp_Nodo.Titolo_a.Alignment = StringAlignment.Far
        Else
            tmp_Nodo.Titolo_a.Alignment = StringAlignment.Near
        End If

        tmp_Nodo.Text_s = tmp_styl_2
        tmp_Nodo.Text_f = tmp_Font_2
        tmp_Nodo.Text_t = TextBox_txt.Text
        tmp_Nodo.Text_c = TextBox_txt.ForeColor
        tmp_Nodo.Text_s = tmp_styl_2

        If TextBox_txt.TextAlign = HorizontalAlignment.Center Then
            tmp_Nodo.Text_a.Alignment = StringAlignment.Center
        ElseIf TextBox_txt.TextAlign = HorizontalAlignment.Right Then
            tmp_Nodo.Text_a.Alignment = StringAlignment.Far
        Else
            tmp_Nodo.Text_a.Alignment = StringAlignment.Near
        End If

        ' Takes the combo's displayed text, which is one of 1 to 5 when an item is selected.
        tmp_Nodo.Box_z = B_silez.Text
        tmp_Nodo.Box_b = colbor
        tmp_Nodo.Box_s = colsfo

        tmp_Nodo.img_h = img_h
        tmp_Nodo.img_r = rxy

        ' flag_ok is set only here. ToolStripButton12 closes without it, so it distinguishes OK
        ' from Cancel.
        flag_ok = True
        Me.Close()
    End Sub

    Private Sub B_colr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_colr.Click
        If tmp_Font_str = "tit" Then
            ' The dialog opens on the target box's current color, and its chosen color is then
            ' applied to that box's text.
            colorD.Color = TextBox_Tio.ForeColor
            colorD.ShowDialog()
            TextBox_Tio.ForeColor = colorD.Color

        ElseIf tmp_Font_str = "txt" Then
            colorD.Color = TextBox_txt.ForeColor
            colorD.ShowDialog()
            TextBox_txt.ForeColor = colorD.Color
        End If
    End Sub

    Public Sub ref()
        ' Does nothing while bool_load is set.
        If bool_load = True Then Exit Sub

        If tmp_Font_str = "tit" Then
            ' Only the target box's font is rebuilt, from the font name, the size text (converted
            ' to a number, in pixels) and its style bits. Both fonts are then reassigned, so the
            ' other box keeps its last font.
            tmp_Font_1 = New Font(TB_Tie_F.Text, TB_Tie_S.Text, tmp_styl_1, GraphicsUnit.Pixel)

        ElseIf tmp_Font_str = "txt" Then
            tmp_Font_2 = New Font(TB_Tie_F.Text, TB_Tie_S.Text, tmp_styl_2, GraphicsUnit.Pixel)
        End If
        TextBox_Tio.Font = tmp_Font_1
        TextBox_txt.Font = tmp_Font_2
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        colorD.Color = colbor
        colorD.ShowDialog()
        colbor = colorD.Color
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        colorD.Color = colsfo
        colorD.ShowDialog()
        colsfo = colorD.Color

    End Sub

    Private Sub TBx_L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBx_L.Click
        If tmp_Font_str = "tit" Then
            TextBox_Tio.TextAlign = HorizontalAlignment.Left
        ElseIf tmp_Font_str = "txt" Then
            TextBox_txt.TextAlign = HorizontalAlignment.Left
        End If
    End Sub

    Private Sub TBx_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBx_C.Click
        If tmp_Font_str = "tit" Then
            TextBox_Tio.TextAlign = HorizontalAlignment.Center
        ElseIf tmp_Font_str = "txt" Then
            TextBox_txt.TextAlign = HorizontalAlignment.Center
        End If
    End Sub

    Private Sub TBx_R_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBx_R.Click
        If tmp_Font_str = "tit" Then
            TextBox_Tio.TextAlign = HorizontalAlignment.Right
        ElseIf tmp_Font_str = "txt" Then
            TextBox_txt.TextAlign = HorizontalAlignment.Right
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim h As String = tmp_img.nuova_img()

        ' "-1" from nuova_img means the chooser was cancelled, so the picture in use stays.
        If h <> "-1" Then
            img_h = h
            img()
        End If
    End Sub

    Sub img()
        TB_img.Text = img_h
        ' rxy is height divided by width. Example: an image of 400×200 gives rxy 0.5. In a 300×300
        ' box, 300/0.5 = 600 > 300, so tmp_y = 150 and tmp_yoff = 75. Then 300×0.5 = 150 is not
        ' greater than 150, so the image is drawn at (0,75) with size 300×150.
        immagine = tmp_img.get_img(img_h)
        rxy = immagine.Height / immagine.Width

        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height
        tmp_x2 = tmp_x
        tmp_y2 = tmp_y
        tmp_xoff = 0
        tmp_yoff = 0
        ' The bitmap matches the PictureBox size, so the margins around the scaled image stay
        ' empty.
        bmpImg = New Bitmap(tmp_x, tmp_y)
        Using grfx As Graphics = Graphics.FromImage(bmpImg)


            ' Images wider than the box's shape are reduced to the box width and centered
            ' vertically.
            If tmp_y / rxy > tmp_x Then
                tmp_y = Convert.ToInt16(tmp_x * rxy)
                tmp_yoff = (tmp_y2 - tmp_y) / 2

            End If

            ' Images taller than the box's shape are reduced to the box height and centered
            ' horizontally. After the first branch, the two sides match exactly, so this test
            ' fails.
            If tmp_x * rxy > tmp_y Then
                tmp_x = Convert.ToInt16(tmp_y / rxy)
                tmp_xoff = (tmp_x2 - tmp_x) / 2
            End If

            grfx.DrawImage(immagine, tmp_xoff, tmp_yoff, tmp_x, tmp_y)

        End Using

        PictureBox.Image = bmpImg

    End Sub

    ''' <summary>
    ''' Does the same fit as img() but only returns the rectangle. Offsets are relative to the box,
    ''' and box.X and box.Y are not added. Example: a 100×400 image in a 200×200 box gives rxy 4,
    ''' then tmp_x = 50 and tmp_xoff = 75, so the result is (75,0,50,200).
    ''' </summary>
    Public Function autoZoom(ByVal img As System.Drawing.Size, ByVal box As Rectangle) As Rectangle
        Dim rxy As Decimal = img.Height / img.Width

        Dim tmp_x As Int16 = box.Width
        Dim tmp_y As Int16 = box.Height
        Dim tmp_x2 As Int16 = tmp_x
        Dim tmp_y2 As Int16 = tmp_y
        Dim tmp_xoff As Int16 = 0
        Dim tmp_yoff As Int16 = 0


        If tmp_y / rxy > tmp_x Then
            tmp_y = Convert.ToInt16(tmp_x * rxy)
            tmp_yoff = (tmp_y2 - tmp_y) / 2

        End If

        If tmp_x * rxy > tmp_y Then
            tmp_x = Convert.ToInt16(tmp_y / rxy)
            tmp_xoff = (tmp_x2 - tmp_x) / 2
        End If

        Return New Rectangle(tmp_xoff, tmp_yoff, tmp_x, tmp_y)

    End Function


    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Clears the reference and shows a blank bitmap. rxy keeps its previous value, and OK
        ' writes that value back.
        img_h = ""
        TB_img.Text = ""

        tmp_x = PictureBox.Width
        tmp_y = PictureBox.Height

        bmpImg = New Bitmap(tmp_x, tmp_y)
        PictureBox.Image = bmpImg

   End Sub

    ''' <summary>
    ''' Working values shared by img() and ToolStripButton5. autoZoom declares its own locals with
    ''' the same names.
    ''' </summary>
    Dim rxy As Decimal
    Dim tmp_x As Int16
    Dim tmp_y As Int16
    Dim tmp_x2 As Int16
    Dim tmp_y2 As Int16
    Dim tmp_xoff As Int16
    Dim tmp_yoff As Int16


    Private Sub Form_Nodo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Resets the window to 816×377 after every resize, so the form keeps a fixed size.
        Me.Size = New Size(816, 377)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        tts.Opzione()
    End Sub

    Private Sub B_stop1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop1.Click
        tts.Stop_tts()
    End Sub

    Private Sub CB_tts1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_tts1.SelectedIndexChanged
        ' Skipped during load, so filling the combo does not overwrite the saved "VociBoxNodo"
        ' voice.
        If bool_load = True Then Exit Sub
        conf.setConf("VociBoxNodo", CB_tts1.Text)
    End Sub

    Private Sub B_play1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play1.Click
        ' Applies the selected voice before reading the text of the target box.
        tts.setVoce(CB_tts1.Text)
        If tmp_Font_str = "tit" Then
            tts.Leggi_tts(TextBox_Tio.Text)
        ElseIf tmp_Font_str = "txt" Then
            tts.Leggi_tts(TextBox_txt.Text)
        End If
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' The clipboard image is saved as a JPEG with a random name in tmp_img's temporary folder.
        ' It is then registered through nuova_img_path, whose returned reference becomes img_h and
        ' is displayed.
        If Clipboard.ContainsImage Then
            Dim tmpImg As Image = Clipboard.GetImage
            Dim tmp_File As String = tmp_img.path_file_in.path_tmp & ModuleExterne.RandomStr(4, "img") & ".jpg"
            tmpImg.Save(tmp_File, System.Drawing.Imaging.ImageFormat.Jpeg)
            img_h = tmp_img.nuova_img_path(tmp_File)
            img()
        End If

    End Sub

End Class
