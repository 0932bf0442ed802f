''' <summary>
''' Lets the user pick one character from a grid of letter buttons and hands it back through a
''' public field. Each button's Click handler passes a fixed character to scegli, which records it
''' in char_tmp and closes the form, so a single click both selects and dismisses. The result is
''' meaningful only after the form has been shown and a button pressed, because closing the window
''' any other way leaves char_tmp as it was. Two regions group the lowercase and uppercase buttons,
''' and the Load handler only sets the window icon.
''' </summary>
Public Class Form_AlfabetoGreco

    ''' <summary>
    ''' Holds the result of the last button click. As a Char field it starts as Chr(0), so a caller
    ''' that reads it after the window was closed without a choice gets Chr(0) on a new instance, or
    ''' the previous pick if the same instance is shown again. Nothing in this class resets it
    ''' before the form is shown.
    ''' </summary>
    Public char_tmp As Char


    ''' <summary>
    ''' Common path for every letter button.
    ''' </summary>
    Public Sub scegli(ByVal c As Char)
        ' Each call overwrites the previous value, so the field holds only the most recent pick.
        ' The caller gets no other signal of which button was pressed.
        char_tmp = c
        ' Closing is what ends the selection. There is no separate confirm step, so the first
        ' button pressed decides the result.
        Me.Close()
    End Sub

#Region "alfabeto minuscolo"
    ''' <summary>
    ''' Each handler in this region passes a one-character string literal, which VB converts to the
    ''' Char parameter of scegli. The character sent is fixed per button and is not read from the
    ''' button's caption or from sender.
    ''' </summary>
    Private Sub BMin_a_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BMin_a.Click
        scegli("a")
    End Sub

    Private Sub BMin_b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_b.Click
        scegli("b")
    End Sub

    Private Sub BMin_p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_p.Click
        scegli("p")
    End Sub

    Private Sub BMin_g_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_g.Click
        scegli("g")
    End Sub

    Private Sub BMin_d_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_d.Click
        scegli("d")
    End Sub

    Private Sub BMin_e_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_e.Click
        scegli("e")
    End Sub

    Private Sub BMin_z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_z.Click
        scegli("z")
    End Sub

    Private Sub BMin_h_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_h.Click
        scegli("h")
    End Sub

    Private Sub BMin_q_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_q.Click
        scegli("q")
    End Sub

    Private Sub BMin_i_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_i.Click
        scegli("i")
    End Sub

    Private Sub BMin_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_k.Click
        scegli("k")
    End Sub

    Private Sub BMin_l_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_l.Click
        scegli("l")
    End Sub

    Private Sub BMin_m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_m.Click
        scegli("m")
    End Sub

    Private Sub BMin_v_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_v.Click
        ' The handler and control names end in v, but the character sent is n. To find the button
        ' for a given character, search by the literal passed to scegli rather than by the handler
        ' or control name.
        scegli("n")
    End Sub

    Private Sub BMin_x_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_x.Click
        scegli("x")
    End Sub

    Private Sub BMin_o_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_o.Click
        scegli("o")
    End Sub

    Private Sub BMin_r_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_r.Click
        scegli("r")
    End Sub

    Private Sub BMin_s_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_s.Click
        scegli("s")
    End Sub

    Private Sub BMin_t_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_t.Click
        scegli("t")
    End Sub

    Private Sub BMin_u_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_u.Click
        scegli("u")
    End Sub

    Private Sub BMin_f_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_f.Click
        scegli("f")
    End Sub

    Private Sub BMin_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_c.Click
        scegli("c")
    End Sub

    Private Sub BMin_y_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_y.Click
        scegli("y")
    End Sub

    Private Sub BMin_w_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMin_w.Click
        scegli("w")
    End Sub
#End Region

#Region "alfabeto maiuscolo"
    ''' <summary>
    ''' Follows the same pattern as the lowercase region, with uppercase literals. scegli does no
    ''' case conversion, so the case of each literal is exactly what the caller receives.
    ''' </summary>
    Private Sub BMai_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_A.Click
        scegli("A")
    End Sub

    Private Sub BMai_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_B.Click
        scegli("B")
    End Sub

    Private Sub BMai_G_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_G.Click
        scegli("G")
    End Sub

    Private Sub BMai_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_D.Click
        scegli("D")
    End Sub

    Private Sub BMai_E_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_E.Click
        scegli("E")
    End Sub

    Private Sub BMai_Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_Z.Click
        scegli("Z")
    End Sub

    Private Sub BMai_H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_H.Click
        scegli("H")
    End Sub

    Private Sub BMai_Q_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_Q.Click
        scegli("Q")
    End Sub

    Private Sub BMai_I_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_I.Click
        scegli("I")
    End Sub

    Private Sub BMai_K_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_K.Click
        scegli("K")
    End Sub

    Private Sub BMai_L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_L.Click
        scegli("L")
    End Sub

    Private Sub BMai_M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_M.Click
        scegli("M")
    End Sub

    Private Sub BMai_V_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_V.Click
        ' As with its lowercase counterpart, the control named V sends N.
        scegli("N")
    End Sub

    Private Sub BMai_X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_X.Click
        scegli("X")
    End Sub

    Private Sub BMai_O_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_O.Click
        scegli("O")
    End Sub

    Private Sub BMai_P_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_P.Click
        scegli("P")
    End Sub

    Private Sub BMai_R_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_R.Click
        scegli("R")
    End Sub

    Private Sub BMai_S_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_S.Click
        scegli("S")
    End Sub

    Private Sub BMai_T_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_T.Click
        scegli("T")
    End Sub

    Private Sub BMai_U_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_U.Click
        scegli("U")
    End Sub

    Private Sub BMai_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_F.Click
        scegli("F")
    End Sub

    Private Sub BMai_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_C.Click
        scegli("C")
    End Sub

    Private Sub BMai_Y_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_Y.Click
        scegli("Y")
    End Sub

    Private Sub BMai_W_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BMai_W.Click
        scegli("W")
    End Sub
#End Region

    Private Sub Form_AlfabetoGreco_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Assigns the window icon from the project's resources each time the form loads. It has no
        ' effect on the chosen character.
        Me.Icon = My.Resources.icon
    End Sub
End Class
