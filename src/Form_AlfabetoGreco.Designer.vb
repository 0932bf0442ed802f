<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_AlfabetoGreco
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BMai_W = New System.Windows.Forms.Button
        Me.BMai_Y = New System.Windows.Forms.Button
        Me.BMai_C = New System.Windows.Forms.Button
        Me.BMai_F = New System.Windows.Forms.Button
        Me.BMai_U = New System.Windows.Forms.Button
        Me.BMai_T = New System.Windows.Forms.Button
        Me.BMai_S = New System.Windows.Forms.Button
        Me.BMai_R = New System.Windows.Forms.Button
        Me.BMai_P = New System.Windows.Forms.Button
        Me.BMai_O = New System.Windows.Forms.Button
        Me.BMai_X = New System.Windows.Forms.Button
        Me.BMai_V = New System.Windows.Forms.Button
        Me.BMai_M = New System.Windows.Forms.Button
        Me.BMai_L = New System.Windows.Forms.Button
        Me.BMai_K = New System.Windows.Forms.Button
        Me.BMai_I = New System.Windows.Forms.Button
        Me.BMai_Q = New System.Windows.Forms.Button
        Me.BMai_H = New System.Windows.Forms.Button
        Me.BMai_Z = New System.Windows.Forms.Button
        Me.BMai_E = New System.Windows.Forms.Button
        Me.BMai_D = New System.Windows.Forms.Button
        Me.BMai_G = New System.Windows.Forms.Button
        Me.BMai_B = New System.Windows.Forms.Button
        Me.BMai_A = New System.Windows.Forms.Button
        Me.BMin_w = New System.Windows.Forms.Button
        Me.BMin_y = New System.Windows.Forms.Button
        Me.BMin_c = New System.Windows.Forms.Button
        Me.BMin_f = New System.Windows.Forms.Button
        Me.BMin_u = New System.Windows.Forms.Button
        Me.BMin_t = New System.Windows.Forms.Button
        Me.BMin_s = New System.Windows.Forms.Button
        Me.BMin_r = New System.Windows.Forms.Button
        Me.BMin_p = New System.Windows.Forms.Button
        Me.BMin_o = New System.Windows.Forms.Button
        Me.BMin_x = New System.Windows.Forms.Button
        Me.BMin_v = New System.Windows.Forms.Button
        Me.BMin_m = New System.Windows.Forms.Button
        Me.BMin_l = New System.Windows.Forms.Button
        Me.BMin_k = New System.Windows.Forms.Button
        Me.BMin_i = New System.Windows.Forms.Button
        Me.BMin_q = New System.Windows.Forms.Button
        Me.BMin_h = New System.Windows.Forms.Button
        Me.BMin_z = New System.Windows.Forms.Button
        Me.BMin_e = New System.Windows.Forms.Button
        Me.BMin_d = New System.Windows.Forms.Button
        Me.BMin_g = New System.Windows.Forms.Button
        Me.BMin_b = New System.Windows.Forms.Button
        Me.BMin_a = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'BMai_W
        '
        Me.BMai_W.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_W.Location = New System.Drawing.Point(474, 159)
        Me.BMai_W.Name = "BMai_W"
        Me.BMai_W.Size = New System.Drawing.Size(35, 35)
        Me.BMai_W.TabIndex = 145
        Me.BMai_W.Text = "W"
        Me.BMai_W.UseVisualStyleBackColor = True
        '
        'BMai_Y
        '
        Me.BMai_Y.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_Y.Location = New System.Drawing.Point(433, 159)
        Me.BMai_Y.Name = "BMai_Y"
        Me.BMai_Y.Size = New System.Drawing.Size(35, 35)
        Me.BMai_Y.TabIndex = 144
        Me.BMai_Y.Text = "Y"
        Me.BMai_Y.UseVisualStyleBackColor = True
        '
        'BMai_C
        '
        Me.BMai_C.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_C.Location = New System.Drawing.Point(392, 159)
        Me.BMai_C.Name = "BMai_C"
        Me.BMai_C.Size = New System.Drawing.Size(35, 35)
        Me.BMai_C.TabIndex = 143
        Me.BMai_C.Text = "C"
        Me.BMai_C.UseVisualStyleBackColor = True
        '
        'BMai_F
        '
        Me.BMai_F.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_F.Location = New System.Drawing.Point(351, 159)
        Me.BMai_F.Name = "BMai_F"
        Me.BMai_F.Size = New System.Drawing.Size(35, 35)
        Me.BMai_F.TabIndex = 142
        Me.BMai_F.Text = "F"
        Me.BMai_F.UseVisualStyleBackColor = True
        '
        'BMai_U
        '
        Me.BMai_U.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_U.Location = New System.Drawing.Point(310, 159)
        Me.BMai_U.Name = "BMai_U"
        Me.BMai_U.Size = New System.Drawing.Size(35, 35)
        Me.BMai_U.TabIndex = 141
        Me.BMai_U.Text = "U"
        Me.BMai_U.UseVisualStyleBackColor = True
        '
        'BMai_T
        '
        Me.BMai_T.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_T.Location = New System.Drawing.Point(269, 159)
        Me.BMai_T.Name = "BMai_T"
        Me.BMai_T.Size = New System.Drawing.Size(35, 35)
        Me.BMai_T.TabIndex = 140
        Me.BMai_T.Text = "T"
        Me.BMai_T.UseVisualStyleBackColor = True
        '
        'BMai_S
        '
        Me.BMai_S.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_S.Location = New System.Drawing.Point(228, 159)
        Me.BMai_S.Name = "BMai_S"
        Me.BMai_S.Size = New System.Drawing.Size(35, 35)
        Me.BMai_S.TabIndex = 139
        Me.BMai_S.Text = "S"
        Me.BMai_S.UseVisualStyleBackColor = True
        '
        'BMai_R
        '
        Me.BMai_R.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_R.Location = New System.Drawing.Point(187, 159)
        Me.BMai_R.Name = "BMai_R"
        Me.BMai_R.Size = New System.Drawing.Size(35, 35)
        Me.BMai_R.TabIndex = 138
        Me.BMai_R.Text = "R"
        Me.BMai_R.UseVisualStyleBackColor = True
        '
        'BMai_P
        '
        Me.BMai_P.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_P.Location = New System.Drawing.Point(146, 159)
        Me.BMai_P.Name = "BMai_P"
        Me.BMai_P.Size = New System.Drawing.Size(35, 35)
        Me.BMai_P.TabIndex = 137
        Me.BMai_P.Text = "P"
        Me.BMai_P.UseVisualStyleBackColor = True
        '
        'BMai_O
        '
        Me.BMai_O.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_O.Location = New System.Drawing.Point(105, 159)
        Me.BMai_O.Name = "BMai_O"
        Me.BMai_O.Size = New System.Drawing.Size(35, 35)
        Me.BMai_O.TabIndex = 136
        Me.BMai_O.Text = "O"
        Me.BMai_O.UseVisualStyleBackColor = True
        '
        'BMai_X
        '
        Me.BMai_X.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_X.Location = New System.Drawing.Point(64, 159)
        Me.BMai_X.Name = "BMai_X"
        Me.BMai_X.Size = New System.Drawing.Size(35, 35)
        Me.BMai_X.TabIndex = 135
        Me.BMai_X.Text = "X"
        Me.BMai_X.UseVisualStyleBackColor = True
        '
        'BMai_V
        '
        Me.BMai_V.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_V.Location = New System.Drawing.Point(23, 159)
        Me.BMai_V.Name = "BMai_V"
        Me.BMai_V.Size = New System.Drawing.Size(35, 35)
        Me.BMai_V.TabIndex = 134
        Me.BMai_V.Text = "N"
        Me.BMai_V.UseVisualStyleBackColor = True
        '
        'BMai_M
        '
        Me.BMai_M.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_M.Location = New System.Drawing.Point(474, 118)
        Me.BMai_M.Name = "BMai_M"
        Me.BMai_M.Size = New System.Drawing.Size(35, 35)
        Me.BMai_M.TabIndex = 133
        Me.BMai_M.Text = "M"
        Me.BMai_M.UseVisualStyleBackColor = True
        '
        'BMai_L
        '
        Me.BMai_L.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_L.Location = New System.Drawing.Point(433, 118)
        Me.BMai_L.Name = "BMai_L"
        Me.BMai_L.Size = New System.Drawing.Size(35, 35)
        Me.BMai_L.TabIndex = 132
        Me.BMai_L.Text = "L"
        Me.BMai_L.UseVisualStyleBackColor = True
        '
        'BMai_K
        '
        Me.BMai_K.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_K.Location = New System.Drawing.Point(392, 118)
        Me.BMai_K.Name = "BMai_K"
        Me.BMai_K.Size = New System.Drawing.Size(35, 35)
        Me.BMai_K.TabIndex = 131
        Me.BMai_K.Text = "K"
        Me.BMai_K.UseVisualStyleBackColor = True
        '
        'BMai_I
        '
        Me.BMai_I.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_I.Location = New System.Drawing.Point(351, 118)
        Me.BMai_I.Name = "BMai_I"
        Me.BMai_I.Size = New System.Drawing.Size(35, 35)
        Me.BMai_I.TabIndex = 130
        Me.BMai_I.Text = "I"
        Me.BMai_I.UseVisualStyleBackColor = True
        '
        'BMai_Q
        '
        Me.BMai_Q.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_Q.Location = New System.Drawing.Point(310, 118)
        Me.BMai_Q.Name = "BMai_Q"
        Me.BMai_Q.Size = New System.Drawing.Size(35, 35)
        Me.BMai_Q.TabIndex = 129
        Me.BMai_Q.Text = "Q"
        Me.BMai_Q.UseVisualStyleBackColor = True
        '
        'BMai_H
        '
        Me.BMai_H.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_H.Location = New System.Drawing.Point(269, 118)
        Me.BMai_H.Name = "BMai_H"
        Me.BMai_H.Size = New System.Drawing.Size(35, 35)
        Me.BMai_H.TabIndex = 128
        Me.BMai_H.Text = "H"
        Me.BMai_H.UseVisualStyleBackColor = True
        '
        'BMai_Z
        '
        Me.BMai_Z.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_Z.Location = New System.Drawing.Point(228, 118)
        Me.BMai_Z.Name = "BMai_Z"
        Me.BMai_Z.Size = New System.Drawing.Size(35, 35)
        Me.BMai_Z.TabIndex = 127
        Me.BMai_Z.Text = "Z"
        Me.BMai_Z.UseVisualStyleBackColor = True
        '
        'BMai_E
        '
        Me.BMai_E.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_E.Location = New System.Drawing.Point(187, 118)
        Me.BMai_E.Name = "BMai_E"
        Me.BMai_E.Size = New System.Drawing.Size(35, 35)
        Me.BMai_E.TabIndex = 126
        Me.BMai_E.Text = "E"
        Me.BMai_E.UseVisualStyleBackColor = True
        '
        'BMai_D
        '
        Me.BMai_D.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_D.Location = New System.Drawing.Point(146, 118)
        Me.BMai_D.Name = "BMai_D"
        Me.BMai_D.Size = New System.Drawing.Size(35, 35)
        Me.BMai_D.TabIndex = 125
        Me.BMai_D.Text = "D"
        Me.BMai_D.UseVisualStyleBackColor = True
        '
        'BMai_G
        '
        Me.BMai_G.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_G.Location = New System.Drawing.Point(105, 118)
        Me.BMai_G.Name = "BMai_G"
        Me.BMai_G.Size = New System.Drawing.Size(35, 35)
        Me.BMai_G.TabIndex = 124
        Me.BMai_G.Text = "G"
        Me.BMai_G.UseVisualStyleBackColor = True
        '
        'BMai_B
        '
        Me.BMai_B.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_B.Location = New System.Drawing.Point(64, 118)
        Me.BMai_B.Name = "BMai_B"
        Me.BMai_B.Size = New System.Drawing.Size(35, 35)
        Me.BMai_B.TabIndex = 123
        Me.BMai_B.Text = "B"
        Me.BMai_B.UseVisualStyleBackColor = True
        '
        'BMai_A
        '
        Me.BMai_A.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMai_A.Location = New System.Drawing.Point(23, 118)
        Me.BMai_A.Name = "BMai_A"
        Me.BMai_A.Size = New System.Drawing.Size(35, 35)
        Me.BMai_A.TabIndex = 122
        Me.BMai_A.Text = "A"
        Me.BMai_A.UseVisualStyleBackColor = True
        '
        'BMin_w
        '
        Me.BMin_w.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_w.Location = New System.Drawing.Point(474, 64)
        Me.BMin_w.Name = "BMin_w"
        Me.BMin_w.Size = New System.Drawing.Size(35, 35)
        Me.BMin_w.TabIndex = 121
        Me.BMin_w.Text = "w"
        Me.BMin_w.UseVisualStyleBackColor = True
        '
        'BMin_y
        '
        Me.BMin_y.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_y.Location = New System.Drawing.Point(433, 64)
        Me.BMin_y.Name = "BMin_y"
        Me.BMin_y.Size = New System.Drawing.Size(35, 35)
        Me.BMin_y.TabIndex = 120
        Me.BMin_y.Text = "y"
        Me.BMin_y.UseVisualStyleBackColor = True
        '
        'BMin_c
        '
        Me.BMin_c.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_c.Location = New System.Drawing.Point(392, 64)
        Me.BMin_c.Name = "BMin_c"
        Me.BMin_c.Size = New System.Drawing.Size(35, 35)
        Me.BMin_c.TabIndex = 119
        Me.BMin_c.Text = "c"
        Me.BMin_c.UseVisualStyleBackColor = True
        '
        'BMin_f
        '
        Me.BMin_f.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_f.Location = New System.Drawing.Point(351, 64)
        Me.BMin_f.Name = "BMin_f"
        Me.BMin_f.Size = New System.Drawing.Size(35, 35)
        Me.BMin_f.TabIndex = 118
        Me.BMin_f.Text = "f"
        Me.BMin_f.UseVisualStyleBackColor = True
        '
        'BMin_u
        '
        Me.BMin_u.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_u.Location = New System.Drawing.Point(310, 64)
        Me.BMin_u.Name = "BMin_u"
        Me.BMin_u.Size = New System.Drawing.Size(35, 35)
        Me.BMin_u.TabIndex = 117
        Me.BMin_u.Text = "u"
        Me.BMin_u.UseVisualStyleBackColor = True
        '
        'BMin_t
        '
        Me.BMin_t.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_t.Location = New System.Drawing.Point(269, 64)
        Me.BMin_t.Name = "BMin_t"
        Me.BMin_t.Size = New System.Drawing.Size(35, 35)
        Me.BMin_t.TabIndex = 116
        Me.BMin_t.Text = "t"
        Me.BMin_t.UseVisualStyleBackColor = True
        '
        'BMin_s
        '
        Me.BMin_s.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_s.Location = New System.Drawing.Point(228, 64)
        Me.BMin_s.Name = "BMin_s"
        Me.BMin_s.Size = New System.Drawing.Size(35, 35)
        Me.BMin_s.TabIndex = 115
        Me.BMin_s.Text = "s"
        Me.BMin_s.UseVisualStyleBackColor = True
        '
        'BMin_r
        '
        Me.BMin_r.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_r.Location = New System.Drawing.Point(187, 64)
        Me.BMin_r.Name = "BMin_r"
        Me.BMin_r.Size = New System.Drawing.Size(35, 35)
        Me.BMin_r.TabIndex = 114
        Me.BMin_r.Text = "r"
        Me.BMin_r.UseVisualStyleBackColor = True
        '
        'BMin_p
        '
        Me.BMin_p.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_p.Location = New System.Drawing.Point(146, 64)
        Me.BMin_p.Name = "BMin_p"
        Me.BMin_p.Size = New System.Drawing.Size(35, 35)
        Me.BMin_p.TabIndex = 113
        Me.BMin_p.Text = "p"
        Me.BMin_p.UseVisualStyleBackColor = True
        '
        'BMin_o
        '
        Me.BMin_o.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_o.Location = New System.Drawing.Point(105, 64)
        Me.BMin_o.Name = "BMin_o"
        Me.BMin_o.Size = New System.Drawing.Size(35, 35)
        Me.BMin_o.TabIndex = 112
        Me.BMin_o.Text = "o"
        Me.BMin_o.UseVisualStyleBackColor = True
        '
        'BMin_x
        '
        Me.BMin_x.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_x.Location = New System.Drawing.Point(64, 64)
        Me.BMin_x.Name = "BMin_x"
        Me.BMin_x.Size = New System.Drawing.Size(35, 35)
        Me.BMin_x.TabIndex = 111
        Me.BMin_x.Text = "x"
        Me.BMin_x.UseVisualStyleBackColor = True
        '
        'BMin_v
        '
        Me.BMin_v.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_v.Location = New System.Drawing.Point(23, 64)
        Me.BMin_v.Name = "BMin_v"
        Me.BMin_v.Size = New System.Drawing.Size(35, 35)
        Me.BMin_v.TabIndex = 110
        Me.BMin_v.Text = "n"
        Me.BMin_v.UseVisualStyleBackColor = True
        '
        'BMin_m
        '
        Me.BMin_m.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_m.Location = New System.Drawing.Point(474, 23)
        Me.BMin_m.Name = "BMin_m"
        Me.BMin_m.Size = New System.Drawing.Size(35, 35)
        Me.BMin_m.TabIndex = 109
        Me.BMin_m.Text = "m"
        Me.BMin_m.UseVisualStyleBackColor = True
        '
        'BMin_l
        '
        Me.BMin_l.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_l.Location = New System.Drawing.Point(433, 23)
        Me.BMin_l.Name = "BMin_l"
        Me.BMin_l.Size = New System.Drawing.Size(35, 35)
        Me.BMin_l.TabIndex = 108
        Me.BMin_l.Text = "l"
        Me.BMin_l.UseVisualStyleBackColor = True
        '
        'BMin_k
        '
        Me.BMin_k.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_k.Location = New System.Drawing.Point(392, 23)
        Me.BMin_k.Name = "BMin_k"
        Me.BMin_k.Size = New System.Drawing.Size(35, 35)
        Me.BMin_k.TabIndex = 107
        Me.BMin_k.Text = "k"
        Me.BMin_k.UseVisualStyleBackColor = True
        '
        'BMin_i
        '
        Me.BMin_i.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_i.Location = New System.Drawing.Point(351, 23)
        Me.BMin_i.Name = "BMin_i"
        Me.BMin_i.Size = New System.Drawing.Size(35, 35)
        Me.BMin_i.TabIndex = 106
        Me.BMin_i.Text = "i"
        Me.BMin_i.UseVisualStyleBackColor = True
        '
        'BMin_q
        '
        Me.BMin_q.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_q.Location = New System.Drawing.Point(310, 23)
        Me.BMin_q.Name = "BMin_q"
        Me.BMin_q.Size = New System.Drawing.Size(35, 35)
        Me.BMin_q.TabIndex = 105
        Me.BMin_q.Text = "q"
        Me.BMin_q.UseVisualStyleBackColor = True
        '
        'BMin_h
        '
        Me.BMin_h.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_h.Location = New System.Drawing.Point(269, 23)
        Me.BMin_h.Name = "BMin_h"
        Me.BMin_h.Size = New System.Drawing.Size(35, 35)
        Me.BMin_h.TabIndex = 104
        Me.BMin_h.Text = "h"
        Me.BMin_h.UseVisualStyleBackColor = True
        '
        'BMin_z
        '
        Me.BMin_z.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_z.Location = New System.Drawing.Point(228, 23)
        Me.BMin_z.Name = "BMin_z"
        Me.BMin_z.Size = New System.Drawing.Size(35, 35)
        Me.BMin_z.TabIndex = 103
        Me.BMin_z.Text = "z"
        Me.BMin_z.UseVisualStyleBackColor = True
        '
        'BMin_e
        '
        Me.BMin_e.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_e.Location = New System.Drawing.Point(187, 23)
        Me.BMin_e.Name = "BMin_e"
        Me.BMin_e.Size = New System.Drawing.Size(35, 35)
        Me.BMin_e.TabIndex = 102
        Me.BMin_e.Text = "e"
        Me.BMin_e.UseVisualStyleBackColor = True
        '
        'BMin_d
        '
        Me.BMin_d.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_d.Location = New System.Drawing.Point(146, 23)
        Me.BMin_d.Name = "BMin_d"
        Me.BMin_d.Size = New System.Drawing.Size(35, 35)
        Me.BMin_d.TabIndex = 101
        Me.BMin_d.Text = "d"
        Me.BMin_d.UseVisualStyleBackColor = True
        '
        'BMin_g
        '
        Me.BMin_g.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_g.Location = New System.Drawing.Point(105, 23)
        Me.BMin_g.Name = "BMin_g"
        Me.BMin_g.Size = New System.Drawing.Size(35, 35)
        Me.BMin_g.TabIndex = 100
        Me.BMin_g.Text = "g"
        Me.BMin_g.UseVisualStyleBackColor = True
        '
        'BMin_b
        '
        Me.BMin_b.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_b.Location = New System.Drawing.Point(64, 23)
        Me.BMin_b.Name = "BMin_b"
        Me.BMin_b.Size = New System.Drawing.Size(35, 35)
        Me.BMin_b.TabIndex = 99
        Me.BMin_b.Text = "b"
        Me.BMin_b.UseVisualStyleBackColor = True
        '
        'BMin_a
        '
        Me.BMin_a.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BMin_a.Location = New System.Drawing.Point(23, 23)
        Me.BMin_a.Name = "BMin_a"
        Me.BMin_a.Size = New System.Drawing.Size(35, 35)
        Me.BMin_a.TabIndex = 98
        Me.BMin_a.Text = "a"
        Me.BMin_a.UseVisualStyleBackColor = True
        '
        'Form_AlfabetoGreco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 217)
        Me.Controls.Add(Me.BMai_W)
        Me.Controls.Add(Me.BMai_Y)
        Me.Controls.Add(Me.BMai_C)
        Me.Controls.Add(Me.BMai_F)
        Me.Controls.Add(Me.BMai_U)
        Me.Controls.Add(Me.BMai_T)
        Me.Controls.Add(Me.BMai_S)
        Me.Controls.Add(Me.BMai_R)
        Me.Controls.Add(Me.BMai_P)
        Me.Controls.Add(Me.BMai_O)
        Me.Controls.Add(Me.BMai_X)
        Me.Controls.Add(Me.BMai_V)
        Me.Controls.Add(Me.BMai_M)
        Me.Controls.Add(Me.BMai_L)
        Me.Controls.Add(Me.BMai_K)
        Me.Controls.Add(Me.BMai_I)
        Me.Controls.Add(Me.BMai_Q)
        Me.Controls.Add(Me.BMai_H)
        Me.Controls.Add(Me.BMai_Z)
        Me.Controls.Add(Me.BMai_E)
        Me.Controls.Add(Me.BMai_D)
        Me.Controls.Add(Me.BMai_G)
        Me.Controls.Add(Me.BMai_B)
        Me.Controls.Add(Me.BMai_A)
        Me.Controls.Add(Me.BMin_w)
        Me.Controls.Add(Me.BMin_y)
        Me.Controls.Add(Me.BMin_c)
        Me.Controls.Add(Me.BMin_f)
        Me.Controls.Add(Me.BMin_u)
        Me.Controls.Add(Me.BMin_t)
        Me.Controls.Add(Me.BMin_s)
        Me.Controls.Add(Me.BMin_r)
        Me.Controls.Add(Me.BMin_p)
        Me.Controls.Add(Me.BMin_o)
        Me.Controls.Add(Me.BMin_x)
        Me.Controls.Add(Me.BMin_v)
        Me.Controls.Add(Me.BMin_m)
        Me.Controls.Add(Me.BMin_l)
        Me.Controls.Add(Me.BMin_k)
        Me.Controls.Add(Me.BMin_i)
        Me.Controls.Add(Me.BMin_q)
        Me.Controls.Add(Me.BMin_h)
        Me.Controls.Add(Me.BMin_z)
        Me.Controls.Add(Me.BMin_e)
        Me.Controls.Add(Me.BMin_d)
        Me.Controls.Add(Me.BMin_g)
        Me.Controls.Add(Me.BMin_b)
        Me.Controls.Add(Me.BMin_a)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_AlfabetoGreco"
        Me.Text = "Alfabeto Greco"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BMai_W As System.Windows.Forms.Button
    Friend WithEvents BMai_Y As System.Windows.Forms.Button
    Friend WithEvents BMai_C As System.Windows.Forms.Button
    Friend WithEvents BMai_F As System.Windows.Forms.Button
    Friend WithEvents BMai_U As System.Windows.Forms.Button
    Friend WithEvents BMai_T As System.Windows.Forms.Button
    Friend WithEvents BMai_S As System.Windows.Forms.Button
    Friend WithEvents BMai_R As System.Windows.Forms.Button
    Friend WithEvents BMai_P As System.Windows.Forms.Button
    Friend WithEvents BMai_O As System.Windows.Forms.Button
    Friend WithEvents BMai_X As System.Windows.Forms.Button
    Friend WithEvents BMai_V As System.Windows.Forms.Button
    Friend WithEvents BMai_M As System.Windows.Forms.Button
    Friend WithEvents BMai_L As System.Windows.Forms.Button
    Friend WithEvents BMai_K As System.Windows.Forms.Button
    Friend WithEvents BMai_I As System.Windows.Forms.Button
    Friend WithEvents BMai_Q As System.Windows.Forms.Button
    Friend WithEvents BMai_H As System.Windows.Forms.Button
    Friend WithEvents BMai_Z As System.Windows.Forms.Button
    Friend WithEvents BMai_E As System.Windows.Forms.Button
    Friend WithEvents BMai_D As System.Windows.Forms.Button
    Friend WithEvents BMai_G As System.Windows.Forms.Button
    Friend WithEvents BMai_B As System.Windows.Forms.Button
    Friend WithEvents BMai_A As System.Windows.Forms.Button
    Friend WithEvents BMin_w As System.Windows.Forms.Button
    Friend WithEvents BMin_y As System.Windows.Forms.Button
    Friend WithEvents BMin_c As System.Windows.Forms.Button
    Friend WithEvents BMin_f As System.Windows.Forms.Button
    Friend WithEvents BMin_u As System.Windows.Forms.Button
    Friend WithEvents BMin_t As System.Windows.Forms.Button
    Friend WithEvents BMin_s As System.Windows.Forms.Button
    Friend WithEvents BMin_r As System.Windows.Forms.Button
    Friend WithEvents BMin_p As System.Windows.Forms.Button
    Friend WithEvents BMin_o As System.Windows.Forms.Button
    Friend WithEvents BMin_x As System.Windows.Forms.Button
    Friend WithEvents BMin_v As System.Windows.Forms.Button
    Friend WithEvents BMin_m As System.Windows.Forms.Button
    Friend WithEvents BMin_l As System.Windows.Forms.Button
    Friend WithEvents BMin_k As System.Windows.Forms.Button
    Friend WithEvents BMin_i As System.Windows.Forms.Button
    Friend WithEvents BMin_q As System.Windows.Forms.Button
    Friend WithEvents BMin_h As System.Windows.Forms.Button
    Friend WithEvents BMin_z As System.Windows.Forms.Button
    Friend WithEvents BMin_e As System.Windows.Forms.Button
    Friend WithEvents BMin_d As System.Windows.Forms.Button
    Friend WithEvents BMin_g As System.Windows.Forms.Button
    Friend WithEvents BMin_b As System.Windows.Forms.Button
    Friend WithEvents BMin_a As System.Windows.Forms.Button
End Class
