''' <summary>
''' Options dialog for the PDF author and six integer size settings stored in conf, which must be
''' assigned before the form loads because Load copies every value from it into the text boxes. OK
''' writes all seven back only if the six size boxes hold integers, then closes.
''' </summary>
Public Class Form_Opzioni
    Public conf As class_conf
    Private Sub Form_Opzioni_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        PDF_Autore.Text = conf.getConf("PDF_Autore")
        Me.tb_l_s.Text = conf.getConf("mws")
        Me.tb_a_s.Text = conf.getConf("mhs")
        Me.tb_l_m.Text = conf.getConf("mwm")
        Me.tb_a_m.Text = conf.getConf("mhm")
        Me.tb_l_b.Text = conf.getConf("mwb")
        Me.tb_a_b.Text = conf.getConf("mhb")
    End Sub

    Private Sub B_ok_Click(sender As System.Object, e As System.EventArgs) Handles B_ok.Click
        If (tb_l_s.Text = "" Or tb_a_s.Text = "" Or tb_l_m.Text = "" Or tb_a_m.Text = "" Or tb_l_b.Text = "" Or tb_a_b.Text = "") Then
            MsgBox("Errer inserimento numero")
        Else
            ' And evaluates all six parses with no short-circuit, and the parsed values are
            ' discarded; one bad box such as "12a" blocks every save.
            If (Integer.TryParse(tb_l_s.Text, Nothing) And Integer.TryParse(tb_a_s.Text, Nothing) And Integer.TryParse(tb_l_m.Text, Nothing) And Integer.TryParse(tb_a_m.Text, Nothing) And Integer.TryParse(tb_l_b.Text, Nothing) And Integer.TryParse(tb_a_b.Text, Nothing)) Then
                conf.setConf("mws", Convert.ToInt32(tb_l_s.Text))
                conf.setConf("mhs", Convert.ToInt32(tb_a_s.Text))

                conf.setConf("mwm", Convert.ToInt32(tb_l_m.Text))
                conf.setConf("mhm", Convert.ToInt32(tb_a_m.Text))

                conf.setConf("mwb", Convert.ToInt32(tb_l_b.Text))
                conf.setConf("mhb", Convert.ToInt32(tb_a_b.Text))
                ' The author text is not validated, but it is saved only together with valid
                ' sizes.
                conf.setConf("PDF_Autore", PDF_Autore.Text)
                Me.Close()
            Else
                MsgBox("Errer inserimento numero")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Closes without writing anything, so edits are discarded.
    ''' </summary>
    Private Sub B_A_Click(sender As System.Object, e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub
End Class
