Partial Public Class Form_Operazione
    ''' <summary>
    ''' Load sets these operands to 9999 and 999, and img draws them as two stacked lines.
    ''' </summary>
    Dim m1, m2 As Long
    Dim ret, ret50 As Size
    Dim font_tmp As Font
    Dim string_format As New StringFormat
    Dim layout_rect As Rectangle
    Dim bmpImg As Bitmap
    Dim tmp_x, tmp_y As Int16

    Private Sub Form_Operazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m1 = 9999
        m2 = 999

        ' These settings centre each line horizontally but keep the text at the top of the
        ' rectangle, not vertically centred.
        string_format.Alignment = StringAlignment.Center
        string_format.LineAlignment = StringAlignment.Near

        ' This must come after the alignment is set, or the first drawing uses the default left,
        ' top layout.
        img()

    End Sub

    ''' <summary>
    ''' Draws the operation m1 over m2 centred in the PictureBox, as Form_Nodo previews its picture.
    ''' </summary>
    Sub img()
        ' The bitmap is rebuilt on each call so it matches the PictureBox's current size.
        bmpImg = New Bitmap(PictureBox.Width, PictureBox.Height)
        layout_rect = New Rectangle(0, 0, PictureBox.Width, PictureBox.Height)
        Using grfx As Graphics = Graphics.FromImage(bmpImg)
            grfx.DrawString(m1 & vbCrLf & m2, PictureBox.Font, Brushes.Black, layout_rect, string_format)
        End Using
        PictureBox.Image = bmpImg
    End Sub
End Class
