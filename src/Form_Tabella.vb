' Dialog that edits a widget_tabella's c, r and s values and its two colors. When flag_o is set,
' Load copies Tabella_s into the controls, and B_ok writes them back, so Tabella_s must be
' assigned before the form is shown.
Option Explicit On

Public Class Form_Tabella
    ''' <summary>
    ''' flag_s is set only by B_ok, so it stays False when the form is closed by B_A or the window's
    ''' close box.
    ''' </summary>
    Public flag_s, flag_o As Boolean
    Public Tabella_s As widget_tabella
    Private Sub B_ct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ct.Click

        Dim Cd As New ColorDialog
        Cd.Color = P_ct.BackColor
        ' The dialog result is ignored, but Cd.Color was preset to the panel's color, so
        ' cancelling leaves the color unchanged.
        Cd.ShowDialog()
        P_ct.BackColor = Cd.Color

    End Sub
    Private Sub B_cs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_cs.Click

        Dim Cd As New ColorDialog
        Cd.Color = P_cs.BackColor
        Cd.ShowDialog()
        P_cs.BackColor = Cd.Color
    End Sub

    Private Sub Form_Tabella_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.icon
        If flag_o Then
            ' NumericUpDown.Value throws if the stored value lies outside the control's
            ' Minimum–Maximum range.
            UD_c.Value = Tabella_s.c
            UD_r.Value = Tabella_s.r
            UD_s.Value = Tabella_s.s
            P_ct.BackColor = Tabella_s.color_br
            P_cs.BackColor = Tabella_s.color_sf
        End If
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click
        Tabella_s.c = UD_c.Value
        Tabella_s.r = UD_r.Value
        Tabella_s.s = UD_s.Value
        Tabella_s.color_br = P_ct.BackColor
        Tabella_s.color_sf = P_cs.BackColor

        flag_s = True
        Me.Close()
    End Sub

    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        Me.Close()
    End Sub

    Private Sub P_ct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P_ct.Click

    End Sub

    Private Sub UD_r_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UD_r.ValueChanged

    End Sub
End Class
