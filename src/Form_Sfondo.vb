''' <summary>
''' Lets the user pick two colors, each previewed as the BackColor of PB_b and PB_s. Load reads the
''' saved colors from the "nodo_b" and "nodo_s" keys, so conf must be set before the form is shown.
''' OK saves both colors through Color2str, updates the public fields, and closes the form.
''' </summary>
Public Class Form_Sfondo
    Public conf As class_conf
    Private tmp_str_col As String
    Public nodo_b As Color = Color.FromArgb(60, 60, 60)
    Public nodo_s As Color = Color.FromArgb(206, 231, 255)
    Private Sub Form_Sfondo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmp_str As String
        tmp_str = conf.getConf("nodo_b")
        PB_b.BackColor = Str2Color(tmp_str)
        tmp_str = conf.getConf("nodo_s")
        PB_s.BackColor = Str2Color(tmp_str)
    End Sub

    Private Sub Bmod_s_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bmod_s.Click
        PB_s.BackColor = modifica(PB_s.BackColor)
    End Sub
    Private Sub Bmod_b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bmod_b.Click
        PB_b.BackColor = modifica(PB_b.BackColor)
    End Sub

    ''' <summary>
    ''' Closing here changes neither conf nor the nodo_b and nodo_s fields.
    ''' </summary>
    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        tmp_str_col = Color2str(PB_b.BackColor)
        conf.setConf("nodo_b", tmp_str_col)
        ' The field is rebuilt from the saved string, so it holds exactly what a later Load would
        ' read back.
        nodo_b = Str2Color(tmp_str_col)
        tmp_str_col = Color2str(PB_s.BackColor)
        conf.setConf("nodo_s", tmp_str_col)
        nodo_s = Str2Color(tmp_str_col)
        Me.Close()
    End Sub

    Function modifica(ByVal tmp_color As System.Drawing.Color) As System.Drawing.Color
        Dim MyColor As New ColorDialog
        MyColor.Color = tmp_color
        ' The custom palette starts with the two field defaults and a light gray, so the usual
        ' colors can be picked again.
        MyColor.CustomColors = New Integer() {ColorTranslator.ToOle(Color.FromArgb(60, 60, 60)), ColorTranslator.ToOle(Color.FromArgb(206, 231, 255)), ColorTranslator.ToOle(Color.FromArgb(245, 245, 245))}
        If MyColor.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return MyColor.Color
        Else 'Annulla
            ' On cancel the input color comes back unchanged, so the caller's assignment leaves
            ' the preview as it was.
            Return tmp_color
        End If
    End Function 'modifica_color

End Class
