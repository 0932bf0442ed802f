''' <summary>
''' Shows root_pag's properties and dates, and copies the four editable text fields back to it only
''' on OK; cancelling closes without changes.
''' </summary>
Public Class Form_Proprieta
    ''' <summary>
    ''' Must be set before the form is shown, since Load reads it without a Nothing check.
    ''' </summary>
    Public root_pag As file_pagina


    Private Sub Form_Proprieta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon

        TB_tit.Text = root_pag.Titolo
        TB_ogg.Text = root_pag.Oggetto
        TB_PC.Text = root_pag.ParoleChiave
        TB_aut.Text = root_pag.Autore

        TB_pag.Text = CStr(root_pag.totale_pagine)
        TB_Cre.Text = CStr(UnixToTime(root_pag.data_c))

        ' An empty data_m leaves the modified box blank instead of converting it.
        If root_pag.data_m <> "" Then
            TB_Mod.Text = CStr(UnixToTime(root_pag.data_m))
        Else
            TB_Mod.Text = ""
        End If

    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        ' Mid keeps at most the first 99 characters, so a 120-character title is stored as 99.
        root_pag.Titolo = Mid(TB_tit.Text, 1, 99)
        root_pag.Oggetto = Mid(TB_ogg.Text, 1, 99)
        root_pag.ParoleChiave = Mid(TB_PC.Text, 1, 99)
        root_pag.Autore = Mid(TB_aut.Text, 1, 99)
        ' OK tells main the document changed; setting it closes the dialog.
        Me.DialogResult = DialogResult.OK

    End Sub
End Class
