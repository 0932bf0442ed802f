' Edits one link widget in a dialog: the text, the link thickness and colour, the text colour,
' font and size, and whether each end shows an arrow. Load copies the values from tmp_wl into the
' controls, and OK writes them back and sets flag_s. Closing any other way leaves tmp_wl untouched
' and flag_s False. bool_load is set while the controls are filled, so their change handlers do
' nothing. A speech voice can also read the text aloud, and the chosen voice is saved in the
' configuration.
Imports System.Drawing.Font, System.Threading, System.Text
Imports System.Net.Sockets, System.IO, System.Diagnostics
Imports System.Collections.ObjectModel, System.Text.RegularExpressions

Public Class Form_Link

    Public flag_s As Boolean
    Public bool_load As Boolean
    Public tmp_wl As widget_Link

    Dim t_c As New ColorDialog
    Dim t_t As New ColorDialog
    Dim font_tmp As New class_fonts
    Dim big_font As Font

    Public WithEvents tts As SintesiVocale
    Public conf As class_conf

    Private Sub Form_Link_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Any resize snaps the form back to this fixed size.
        Me.Size = New Size(644, 231)
    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        ' The caller can check flag_s after closing to tell OK from Cancel.
        flag_s = True
        tmp_wl.text = TextBox.Text
        tmp_wl.link_s = spe.Text
        tmp_wl.link_c = t_c.Color
        tmp_wl.text_c = t_t.Color
        tmp_wl.text_s = CB_Taille.Text
        tmp_wl.text_f = CB_Police.Text
        ' The index is 0 for a plain end and 1 for an arrow, matching the items added in Load.
        tmp_wl.flag_n2 = f_n2.SelectedIndex
        tmp_wl.flag_n1 = f_n1.SelectedIndex
        Me.Close()
    End Sub

    Private Sub Form_Link_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        ' While this is True, the font, size and voice handlers exit early and don't rebuild the
        ' font or write the configuration.
        bool_load = True
        flag_s = False
        TextBox.Text = tmp_wl.text
        t_c.Color = tmp_wl.link_c

        ' Items.Add returns the new index, so the value equal to link_s is selected; for example,
        ' link_s = 3 selects index 2. A value outside 1 to 10 selects nothing.
        For i As Long = 1 To 10
            If i = tmp_wl.link_s Then
                spe.SelectedIndex = spe.Items.Add(i)
            Else
                spe.Items.Add(i)
            End If
        Next

        f_n1.Items.Add("-")
        f_n1.Items.Add("<-")
        f_n1.SelectedIndex = tmp_wl.flag_n1

        f_n2.Items.Add("-")
        f_n2.Items.Add("->")
        f_n2.SelectedIndex = tmp_wl.flag_n2

        font_tmp.get_SizeComboBox(CB_Taille, tmp_wl.text_s)
        font_tmp.get_FontComboBox(CB_Police, tmp_wl.text_f)

        t_t.Color = tmp_wl.text_c

        ' The font is built once here, because the combo handlers were skipped during loading.
        big_font = New Font(tmp_wl.text_f, tmp_wl.text_s, FontStyle.Regular, GraphicsUnit.Pixel)

        TextBox.Font = big_font

        tts.ComboBoxVoce(CB_tts1, conf.getConf("VociBoxLink"))

        bool_load = False
    End Sub

    Private Sub B_lin_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_lin_c.Click
        t_c.ShowDialog()
    End Sub

    Private Sub B_colr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_colr.Click
        t_t.ShowDialog()
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged
        ' A trailing CR+LF is removed and the caret moved to the end, so the text never ends in a
        ' line break.
        If Strings.Right(TextBox.Text, 2) = vbNewLine Then
            TextBox.Text = Mid(TextBox.Text, 1, Len(TextBox.Text) - 2)
            TextBox.SelectionStart = Len(TextBox.Text)
        End If
    End Sub

    Private Sub CB_Police_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Police.SelectedIndexChanged
        If bool_load = True Then Exit Sub
        big_font = New Font(CB_Police.Text, CB_Taille.Text, FontStyle.Regular, GraphicsUnit.Pixel)
        TextBox.Font = big_font
    End Sub


    Private Sub CB_Taille_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Taille.SelectedIndexChanged
        If bool_load = True Then Exit Sub
        big_font = New Font(CB_Police.Text, CB_Taille.Text, FontStyle.Regular, GraphicsUnit.Pixel)
        TextBox.Font = big_font
    End Sub

    Private Sub B_play1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play1.Click
        ' The voice is set before every read, since the combo may have changed.
        tts.setVoce(CB_tts1.Text)
        tts.Leggi_tts(TextBox.Text)
    End Sub

    Private Sub B_stop1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop1.Click
        tts.Stop_tts()
    End Sub


    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        tts.Opzione()
    End Sub

    Private Sub CB_tts1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_tts1.SelectedIndexChanged
        If bool_load = True Then Exit Sub
        ' The voice is stored under the key that Load reads back.
        conf.setConf("VociBoxLink", CB_tts1.Text)
    End Sub
End Class
