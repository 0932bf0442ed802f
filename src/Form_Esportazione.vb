''' <summary>
''' Collects export settings for a paged document and hands them back through its public fields. The
''' caller must set pag, root_pag and a non-null Arr_pag before showing the form. Load fills the
''' format list, the resolution list and one checked entry per page; choosing a page entry shows its
''' preview. On OK the form stores the page numbers, format, zoom and save path, and flag_ok tells
''' the caller whether a path was chosen.
''' </summary>
Public Class Form_Esportazione

    Dim load_bool As Boolean

    Public flag_ok As Boolean
    Public flag_full As Boolean
    Public Arr_pag As ArrayList
    Public tip_file As String
    Public tip_path As String
    Public flag_ssc As Boolean
    Public root_pag As file_pagina
    Public pag As Long
    Public zoom As Decimal

    Private Sub Form_Esportazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        load_bool = False

        CB_img.Items.Add("JPG")
        CB_img.Items.Add("BMP")
        CB_img.Items.Add("GIF")
        CB_img.Items.Add("PNG")
        CB_img.SelectedIndex = 0

        CB_Ris.Items.Add("72 dpi")
        CB_Ris.Items.Add("100 dpi")
        CB_Ris.Items.Add("150 dpi")
        CB_Ris.Items.Add("300 dpi")
        CB_Ris.Items.Add("600 dpi")
        ' The default of 100 dpi gives zoom 1.0.
        CB_Ris.SelectedIndex = 1

        ' Pages are listed from 1 and all start checked; each entry reads "pagina N", so its
        ' number always starts at character 8.
        For i As Long = 1 To pag Step 1
            clb1.Items.Add("pagina " + CStr(i), True)
        Next

        ' Selecting the first entry raises clb1_SelectedIndexChanged, which draws the page 1
        ' preview as the form opens.
        clb1.SelectedIndex = 0

        flag_ok = False
        load_bool = True
    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        Dim saveFile As New SaveFileDialog()

        flag_ssc = cb_ssc.Checked

        For Each ok As Object In clb1.CheckedItems
            ' The text after "pagina " is kept as a one-based page number string, so "pagina 12"
            ' becomes "12"; the strings are appended to the caller's list.
            Arr_pag.Add(Strings.Mid(ok.ToString, 8))
        Next

        ' True only when every page is checked, for example 5 of 5.
        flag_full = Arr_pag.Count = pag

        ' Index order matches the items added in Load: 0 JPG, 1 BMP, 2 GIF, 3 PNG.
        If CB_img.SelectedIndex = 0 Then
            tip_file = "jpg"
        ElseIf CB_img.SelectedIndex = 1 Then
            tip_file = "bmp"
        ElseIf CB_img.SelectedIndex = 2 Then
            tip_file = "gif"
        ElseIf CB_img.SelectedIndex = 3 Then
            tip_file = "png"
        End If

        If CB_Ris.SelectedIndex = 0 Then
            ' zoom is dpi / 100; for example, 300 dpi gives 3.0 and 72 dpi gives 0.72.
            zoom = 0.72
        ElseIf CB_Ris.SelectedIndex = 1 Then
            zoom = 1.0
        ElseIf CB_Ris.SelectedIndex = 2 Then
            zoom = 1.5
        ElseIf CB_Ris.SelectedIndex = 3 Then
            zoom = 3.0
        ElseIf CB_Ris.SelectedIndex = 4 Then
            zoom = 6.0
        End If

        ' Builds a single-type filter from the shown name, such as "PNG files (*.png)|*.png".
        saveFile.Filter = CB_img.Text + " files (*." + tip_file + ")|*." + tip_file
        saveFile.RestoreDirectory = True

        If saveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then

            flag_ok = True
            tip_path = saveFile.FileName

        Else
            ' On cancel, the pages, format and zoom stay set, but flag_ok is False.
            flag_ok = False
        End If

        Me.Close()
    End Sub

    Private Sub Form_Esportazione_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Any resize snaps back, so the form keeps a fixed size.
        Me.Size = New System.Drawing.Size(482, 345)
    End Sub

    Private Sub clb1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clb1.SelectedIndexChanged
        ' The page number minus one is the zero-based index passed to Anteprima, so "pagina 3"
        ' gives 2, and the returned image replaces the preview.
        PictureBox.Image = Anteprima(CLng(CDbl(Strings.Mid(clb1.Text, 8)) - 1), PictureBox, root_pag)
    End Sub
End Class
