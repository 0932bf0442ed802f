Public Class Form_SintesiVocale

    Public vol As Long            'volume della sintesi vocale
    Public vel As Long            'velocita della sintesi vocale
    Public ton As Long            'tono della sintesi vocale
    Public salv As Boolean        'salvataggio delle impostazioni passate dall'utente, quindi rappresenta anche l'azione di "ok" di uscita della form.

    Private Sub tb_pre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_pre.Click
        'impostazioni predefinite
        TB_vol.Value = 75
        TB_vel.Value = 0
        TB_ton.Value = 0
    End Sub
    ''' <summary>
    ''' The caller must set vol to 0..100 and vel, ton to -10..10 before showing the form, since
    ''' TrackBar.Value throws outside its range.
    ''' </summary>
    Private Sub Form_SintesiVocale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.icon
        'Inizializazione delle trackbar
        TB_vol.Value = vol
        TB_vel.Value = vel
        TB_ton.Value = ton

        'parametro che il dubbio amletico esiste o non e'
        salv = False

        'controllo
        ComboBox1.Items.Add("L'uscita Audio Predefinita")
        ComboBox1.SelectedIndex = 0

        ' The labels show 0 until now, because Scroll fires only on user moves.
        loadValue()
    End Sub

    ''' <summary>
    ''' Values are copied before Close so the caller can read them after the form returns;
    ''' cancelling leaves them as passed in, with salv False.
    ''' </summary>
    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        salv = True
        vol = TB_vol.Value
        vel = TB_vel.Value
        ton = TB_ton.Value
        Me.Close()
    End Sub
    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub
    Sub loadValue()
        LabelVol.Text = TB_vol.Value
        LabelVel.Text = TB_vel.Value
        LabelTon.Text = TB_ton.Value

    End Sub

    Private Sub TB_vol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_vol.Scroll
        loadValue()
    End Sub

    Private Sub TB_vel_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_vel.Scroll
        loadValue()
    End Sub

    Private Sub TB_ton_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_ton.Scroll
        loadValue()
    End Sub
End Class
