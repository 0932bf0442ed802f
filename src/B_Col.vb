' Lets the user edit one text block together with its font, size, style, alignment and colour,
' which are kept in font_Images under the key held in hash. A caller passes the text and key in
' through setText before the form loads, then reads them back through getText after it closes.
' getText's Boolean tells whether the user confirmed with OK. The form can also load a .txt file,
' read the text aloud through tts, and show a readability score computed by Gindex.
Imports System.IO

Public Class B_Col

    Public font_Images As class_fonts
    Public end_bool As Boolean
    Private in_text As String
    Private hash As String
    Public conf As class_conf

    Public WithEvents tts As SintesiVocale

    Private loading As Boolean

    ''' <summary>
    ''' When speech finishes, all of the text is selected.
    ''' </summary>
    Private Sub tts_End_tts() Handles tts.End_tts
        TextBox.SelectionStart = 0
        TextBox.SelectionLength = Len(TextBox.Text)
    End Sub

    Private Sub B_play1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play1.Click
        tts.setVoce(CB_tts1.Text)
        tts.Leggi_tts(TextBox.Text)
    End Sub

    Private Sub B_stop1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop1.Click
        tts.Stop_tts()
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        tts.Opzione()
    End Sub


    Private Sub Form_TextBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load 'settaggio iziale della finestra
        Me.Icon = My.Resources.icon
        ' This runs before loading is set, so any selection change it causes in CB_tts1 is not
        ' guarded.
        tts.ComboBoxVoce(CB_tts1, conf.getConf("VociBoxText"))

        ' Filling the combo boxes below raises their SelectedIndexChanged events. While loading is
        ' True, those handlers return without writing to the format or the configuration.
        loading = True  'serve ad evitare la condizione scritta sotto in CB_Taille_SelectedIndexChanged e in CB_Police_SelectedIndexChanged
        end_bool = False

        ' A key that is Nothing also equals "" in VB, so a form opened without setText gets a new
        ' Arial 12 entry.
        If (hash = "") Then hash = font_Images.NewFont("Arial", 12)

        TextBox.TextAlign = font_Images.getAllineamento(hash)

        TextBox.Font = font_Images.getFont(hash)
        TextBox.ForeColor = font_Images.getColor(hash)

        ' CLng rounds the font's Single size to a whole number for the size list.
        font_Images.get_SizeComboBox(CB_Taille, CLng(font_Images.getFont(hash).Size))
        font_Images.get_FontComboBox(CB_Police, font_Images.getFont(hash).Name)
        loading = False

    End Sub


    ''' <summary>
    ''' Both branches keep the TextBox below the toolbar and fill the rest of the window, using
    ''' different margins when os equals "Unix".
    ''' </summary>
    Private Sub Form_TextBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged 'riscalatura della finestra 
        If os = "Unix" Then
            TextBox.Location = New Point(0, 44)
            TextBox.Size = New Size(Me.Width - 8, Me.Height - 70)
        Else
            TextBox.Location = New Point(0, 52)
            TextBox.Size = New Size(Me.Width - 16, Me.Height - 88)
        End If
    End Sub

    ''' <summary>
    ''' in_text tracks every edit through TextChanged, so the values are still readable after the
    ''' form has closed.
    ''' </summary>
    Public Function getText(ByRef Text As String, ByRef StFo As String) As Boolean
        Text = in_text
        StFo = hash
        Return end_bool
    End Function

    Public Sub setText(ByVal Text As String, ByVal StFo As String)
        TextBox.Text = Text
        ' Assigning Text raises TextChanged, which copies the text into in_text. The caret is then
        ' placed at the end.
        TextBox.SelectionStart = Len(Text)
        hash = StFo
    End Sub

    ''' <summary>
    ''' end_bool is also False when the window is closed any other way, because Load resets it.
    ''' </summary>
    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click 'bottone anulla di momento non viene attivata una funzione di undo 
        end_bool = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the flag changes here; the edited text is already in in_text.
    ''' </summary>
    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click 'bottone apllica il testo senza danewgiarlo altrimenti serviva l'undo
        end_bool = True
        Me.Close()
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged 'modifica il testo in runtime
        in_text = TextBox.Text
    End Sub

    Private Sub CB_Taille_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Taille.SelectedIndexChanged
        If loading Then Exit Sub
        ' The entry is changed first and the font is then read back, so the TextBox shows exactly
        ' what font_Images holds.
        font_Images.setSize(hash, CLng(CB_Taille.Text))
        TextBox.Font = font_Images.getFont(hash)
    End Sub

    Private Sub CB_Police_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Police.SelectedIndexChanged
        If loading Then Exit Sub
        font_Images.setPolice(hash, CB_Police.Text)
        TextBox.Font = font_Images.getFont(hash)
    End Sub

    Private Sub B_Apri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Apri.Click ' mio modo di apertude di un farra testo
        Dim objReader As StreamReader
        Dim file As OpenFileDialog = New OpenFileDialog()
        file.Filter = "File Text (*.txt)|*.txt"
        If file.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Encoding.Default reads the file in the system's default code page. The Text
            ' assignment also refreshes in_text through TextChanged.
            objReader = New StreamReader(file.FileName, System.Text.Encoding.Default)
            TextBox.Text = objReader.ReadToEnd
            objReader.Close()
        End If
    End Sub

    Private Sub B_G_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_G.Click
        ' Each style button follows the same order: change the entry under hash, then re-read its
        ' font.
        font_Images.setGrasseto(hash)
        TextBox.Font = font_Images.getFont(hash)
    End Sub

    Private Sub D_I_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D_I.Click
        font_Images.setCorsivo(hash)
        TextBox.Font = font_Images.getFont(hash)
    End Sub

    Private Sub B_S_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_S.Click
        font_Images.setSoulignage(hash)
        TextBox.Font = font_Images.getFont(hash)
    End Sub

    Private Sub B_AG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AG.Click
        font_Images.setAllineamento(hash, "L"c)
        TextBox.TextAlign = font_Images.getAllineamento(hash)
    End Sub

    Private Sub B_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_C.Click
        font_Images.setAllineamento(hash, "C"c)
        TextBox.TextAlign = font_Images.getAllineamento(hash)
    End Sub

    Private Sub B_AD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AD.Click
        font_Images.setAllineamento(hash, "R"c)
        TextBox.TextAlign = font_Images.getAllineamento(hash)
    End Sub

    Private Sub B_colr_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_colr.Click
        Dim colo As New ColorDialog
        ' The dialog opens on the current colour.
        colo.Color = font_Images.getColor(hash)

        If colo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            font_Images.setColor(hash, colo.Color)
        End If
        ' The colour is re-applied even after Cancel, which leaves it unchanged.
        TextBox.ForeColor = font_Images.getColor(hash)
    End Sub

    Private Sub CB_tts1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_tts1.SelectedIndexChanged
        If loading Then Exit Sub
        ' The voice is saved under the same key that Load reads, so the next opening starts with
        ' it selected.
        conf.setConf("VociBoxText", CB_tts1.Text)
    End Sub

    Function Gindex(ByVal text As String) As Long          'indice gulpease    
        Dim z As Char                                       ' mi serve per il numero dei punti
        Dim P As Long = 1                                   'posizioe dei punti
        Dim S As Long = 1                                   'spazi
        Dim l As Long = Len(text)

        ' Mid is 1-based, and the loop reads characters 1 to l-1. P and S start at 1. For "Ciao
        ' mondo." (l=11), the space gives S=2 and the final period is not read, so P=1.
        For i As Long = 1 To l - 1
            z = CChar(Mid(text, CInt(i), 1))
            If (z = "," Or z = "." Or z = ";") Then
                P = P + 1
            ElseIf (z = " ") Then
                S = S + 1
            End If

        Next
        If l = 0 Then P = 0 : S = 0
        ' The / operator divides as Double and CLng rounds. In the example: 89 + (300 - 110)/2 =
        ' 184.
        Return CLng(89 + (300 * P - 10 * l) / S)

    End Function

    Private Sub b_Indice_Gulpease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_Indice_Gulpease.Click 'indice gulpease (che figata)    
        ' Empty text shows 0 without calling Gindex.
        If Len(TextBox.Text) = 0 Then
            MsgBox("Indice Gulpease: " & 0)
            Exit Sub
        End If

        Dim gul As Long = Gindex(TextBox.Text)

        MsgBox("Indice Gulpease: " & gul)

    End Sub

End Class
