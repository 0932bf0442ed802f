Imports System.Windows.Forms
Public Class toolbar
    Public tts As SintesiVocale
    Public conf As class_conf
    Public voce As String
    Public ArrText As New ArrayList
    Public ArrNodo As New ArrayList
    Private tmp_ID As IntPtr
    Private pro_ID As IntPtr
    Private tmp As IntPtr
    Private tmp_txt As String
    ''' <summary>
    ''' Copies the selection of the last foreign foreground window with Ctrl+C, then puts back the
    ''' earlier clipboard content. Where no foreign window is known (no user32), the clipboard is
    ''' read as it is. Any exception gives "".
    ''' </summary>
    Public Function Clipboard_GetText() As String
        'esegue get testo senza alterare la clipboard
        Try
            Dim a As String = Clipboard.GetText
            If tmp_ID = IntPtr.Zero Then Return a
            ' Every format of the earlier clipboard (a picture, files, rich text) is kept to be put
            ' back, and the clipboard is emptied, so text found after Ctrl+C is the selection.
            Dim old As New DataObject
            For Each k As String In Clipboard.GetDataObject.GetFormats(False)
                old.SetData(k, Clipboard.GetData(k))
            Next
            Clipboard.Clear()
            ' A button click leaves the toolbar focused, so the remembered window is brought
            ' forward before the keys are sent.
            SetForegroundWindow(tmp_ID)
            Dim app As String = GetWT(tmp_ID)
            SetForegroundWindow(tmp_ID)
            Threading.Thread.Sleep(100)
            SendKeys.SendWait("^(c)")

            ' One retry, with a longer wait, when the first copy left no text.
            If Not Clipboard.ContainsText Then
                Logger.Log("toolbar ", "err ctrl c", 200)
                SetForegroundWindow(tmp_ID)
                Threading.Thread.Sleep(200)
                SendKeys.SendWait("^(c)")
            End If
            Dim b As String = Clipboard.GetText
            Console.WriteLine(GetWT(tmp_ID))
            Threading.Thread.Sleep(100)
            ' An empty earlier clipboard is cleared again.
            If old.GetFormats.Length > 0 Then
                Clipboard.SetDataObject(old, True)
            Else
                Clipboard.Clear()
            End If
            Return b
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Private Sub toolbar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        Me.Location = New Point(0, 0)
        ' The form is not shown yet at load, so its own handle is the one the timer skips.
        pro_ID = Me.Handle
    End Sub

    Private Sub B_play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_play.Click
        tmp_txt = Clipboard_GetText()
        tmp_txt = filtro_spazio(tmp_txt)
        tmp_txt = filtroASCII(tmp_txt)
        tmp_txt = filtro(tmp_txt)
        If tmp_txt <> "" Then
            tts.setVoce(voce)
            tts.Leggi_tts(tmp_txt)
        End If
    End Sub

    ''' <summary>
    ''' Every 250 ms, keeps the last foreground window that is not the toolbar, so the buttons know
    ''' where to copy from.
    ''' </summary>
    Private Sub TimerAPI_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAPI.Tick
        tmp = GetForegroundWindow()
        If tmp <> pro_ID And tmp_ID <> tmp Then
            tmp_ID = tmp
        End If
    End Sub

    Private Sub B_max_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_max.Click
        Me.Close()
    End Sub

    Private Sub B_stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_stop.Click
        tts.Stop_tts()
    End Sub

    Private Sub B_pause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_pause.Click
        tts.Pausa_tts()
    End Sub

    Private Sub B_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Text.Click
        tmp_txt = Clipboard_GetText()
        tmp_txt = filtro_spazio(tmp_txt)
        tmp_txt = filtroASCII(tmp_txt)
        tmp_txt = filtro(tmp_txt)
        If tmp_txt <> "" Then
            ArrText.Add(tmp_txt)
            B_Text.Text = ArrText.Count
        End If
    End Sub

    Private Sub T_Nodo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_Nodo.Click
        tmp_txt = Clipboard_GetText()
        tmp_txt = filtro_spazio(tmp_txt)
        tmp_txt = filtroASCII(tmp_txt)
        tmp_txt = filtro(tmp_txt)
        If tmp_txt <> "" Then
            ArrNodo.Add(tmp_txt)
            T_Nodo.Text = ArrNodo.Count
        End If
    End Sub
End Class
