''' <summary>
''' Only the two Long fields are shown for this class; nothing here assigns or reads them.
''' </summary>
Public Class Epag
    Public pagP As Long
    Public pagD As Long
End Class

Public Class pagina
    ''' <summary>
    ''' Holds the page's widgets in order, and salva_srt writes them out in this order.
    ''' </summary>
    Public obj As ArrayList
    Public obj_foglio As foglio
    Public pag As Long = 0
    ''' <summary>
    ''' Each constructor gives the page an empty widget list and passes its arguments unchanged to
    ''' the matching foglio constructor.
    ''' </summary>
    Public Sub New()
        obj = New ArrayList
        obj_foglio = New foglio
    End Sub
    Public Sub New(ByVal foglio As Boolean)
        obj = New ArrayList
        obj_foglio = New foglio(foglio)
    End Sub
    Public Sub New(ByVal foglio As String, ByVal v As Char)
        obj = New ArrayList
        obj_foglio = New foglio(foglio, v)
    End Sub

    ''' <summary>
    ''' The sheet, then each widget as its type code and its text, each text after its length in 8
    ''' digits; CRLF becomes Chr(7), so the result has no line breaks. For a text widget "a" it gives
    ''' the sheet's length and text &amp; "t0" &amp; "00000001a". The history puts a deleted page
    ''' back from it.
    ''' </summary>
    Public Function salva_srt() As String
        Dim res As String = ""
        Dim s As String
        Dim t As Long
        ' res and t are passed in and read back afterwards: t becomes the 8-digit prefix that goes
        ' in front of the sheet text in res.
        obj_foglio.salva(res, t, Nothing)
        res = Format(t, "00000000") & res
        ' t is reused as the loop index, which is safe because its earlier value has already been
        ' written into res.
        For t = 0 To obj.Count - 1
            s = obj(t).salva_srt
            ' Each widget adds its type code, then its text's length in 8 digits, then the text,
            ' so a 12-character text is written as "00000012" followed by the text.
            res = res & obj(t).t_obj & Format(Len(s), "00000000") & s
        Next
        ' The lengths were counted while line breaks were still two characters, so a reader has to
        ' turn Chr(7) back into CRLF before it uses them.
        Return Replace(res, vbCrLf, Chr(7))
    End Function
End Class

Public Class class_path
    Public path_AD As String
    Public path_f As String
    Public path_i As String
    Public path_tmp As String
    Public path_h As String
    '----------
    Private newPath As String
    Private dir As Char
    Public Sub New()
        ' The separator chosen here is put after every folder path, so callers can add a file name
        ' directly, as incolla does with path_tmp.
        If os = "Unix" Then
            dir = "/"c
        Else
            dir = "\"c
        End If

        path_AD = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        ' SoftVer is part of the folder name, so each value of SoftVer gets its own data folder.
        newPath = System.IO.Path.Combine(path_AD, ".PrireRex" & SoftVer)
        ' CreateDirectory leaves an existing folder as it is, so this runs on every start without
        ' harm.
        System.IO.Directory.CreateDirectory(newPath)
        path_AD = newPath & dir

        ' path_AD has to be updated first, because the four subfolders are combined with the
        ' versioned folder and not with the plain ApplicationData path.
        newPath = System.IO.Path.Combine(path_AD, "fonts")
        System.IO.Directory.CreateDirectory(newPath)
        path_f = newPath & dir

        newPath = System.IO.Path.Combine(path_AD, "img")
        System.IO.Directory.CreateDirectory(newPath)
        path_i = newPath & dir

        newPath = System.IO.Path.Combine(path_AD, "tmp")
        System.IO.Directory.CreateDirectory(newPath)
        path_tmp = newPath & dir

        newPath = System.IO.Path.Combine(path_AD, "historical")
        System.IO.Directory.CreateDirectory(newPath)
        path_h = newPath & dir

        Log("", "OS : " & os, 255)
        Log("", "path: " & path_AD, 255)
        Log("", "path fonts: " & path_f, 255)
        Log("", "path img: " & path_i, 255)
        Log("", "path tmp: " & path_tmp, 255)
        Log("", "path historical: " & path_h, 255)
    End Sub
End Class


Public Class class_PressePapier
    ''' <summary>
    ''' tmp_obj holds the last copied widget, and it is a String until the first copy.
    ''' </summary>
    Private tmp_obj As Object = ""
    Private tmp As Object
    Public img As Class_Images
    Public font_c As class_fonts
    Public tts As SintesiVocale
    Public conf As class_conf
    Public path_file As class_path
    '--------------
    Private tmp_str As String
    Private tmp_img As Image
    Public Sub copia(ByVal ArrSelect As ArrayList, ByRef ArrWidget As ArrayList)
        ' With an empty selection, both the clipboard and tmp_obj keep their previous contents.
        If ArrSelect.Count = 0 Then Exit Sub
        ' Only the first selected item is copied, and it is matched by its type name.
        If ArrSelect(0).GetType.Name = "widget_text" Then
            tmp_obj = ArrSelect(0)
            tmp_str = tmp_obj.get_text
            ' Set as a plain string: Mono's SetText leaves a "System.String" format behind that makes
            ' every later read of text from another program fail.
            Clipboard.SetDataObject(tmp_str.ToString)
        ElseIf ArrSelect(0).GetType.Name = "widget_Images" Then
            tmp_obj = ArrSelect(0)
            My.Computer.Clipboard.Clear()
            tmp_img = tmp_obj.get_img
            Clipboard.SetImage(tmp_img)
        Else
            ' Any other widget is kept only in tmp_obj. The clipboard is cleared so that incolla
            ' finds neither text nor image there and clones this widget instead.
            tmp_obj = ArrSelect(0)
            Clipboard.Clear()
        End If

    End Sub
    Private dati As String
    Private lunghezza As Long
    Private lista As New ArrayList
    Public Function incolla() As Object
        ' Clipboard text is checked before images, and both before tmp_obj, so content copied from
        ' another program wins over the last copied widget. What Mono cannot read (a picture from
        ' another program) leaves the last copied widget to paste.
        Try
            If Clipboard.ContainsText Then
                Dim t As String = Clipboard.GetText
                ' If the clipboard still holds exactly the text of the copied widget, that widget
                ' is cloned, so it keeps its own settings and does not become a new plain text
                ' widget.
                If tmp_obj.GetType.Name = "widget_text" AndAlso tmp_obj.get_text = t Then
                    tmp = New widget_text(tmp_obj)
                Else
                    ' conf, tts and font_c are handed to the new widget before Nuovo gives it the
                    ' clipboard text.
                    tmp = New widget_text
                    tmp.conf = conf
                    tmp.tts = tts
                    tmp.font_c = font_c
                    tmp.Nuovo(t)
                End If
                Return tmp
            ' Under Mono the clipboard reports an image it then cannot give back; the copied widget
            ' is then cloned below.
            ElseIf Clipboard.ContainsImage AndAlso Clipboard.GetImage IsNot Nothing Then
                Dim image As Image
                Dim path As String
                Dim s As String
                image = Clipboard.GetImage()
                ' The clipboard image is written to a PNG with a random name in the tmp folder and
                ' then registered with img. The returned value s is compared with the copied
                ' widget's get_h to tell whether the image is the same one.
                path = path_file.path_tmp & RandomStr(4, "img") & ".png"
                image.Save(path, Imaging.ImageFormat.Png)
                s = img.nuova_img_path(path)
                If tmp_obj.GetType.Name = "widget_Images" AndAlso tmp_obj.get_h = s Then
                    tmp = New widget_Images(tmp_obj)
                Else
                    tmp = New widget_Images
                    tmp.file_Images = img
                    tmp.Nuovo(s)
                End If
                Return tmp
            End If
        Catch ex As Exception
        End Try
        ' Each call builds a new object from tmp_obj, so pasting twice gives two widgets. Before
        ' any copy tmp_obj is a String, none of the names match, and the function returns True
        ' rather than a widget.
        If tmp_obj.GetType.Name = "widget_text" Then
            tmp = New widget_text(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_Images" Then
            tmp = New widget_Images(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_Nodo" Then
            tmp = New widget_Nodo(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_math" Then
            tmp = New widget_math(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_objet" Then
            tmp = New widget_objet(tmp_obj)
            Return tmp

        ElseIf tmp_obj.GetType.Name = "widget_tabella" Then
            tmp = New widget_tabella(tmp_obj)
            Return tmp

            'subwidget
        ElseIf tmp_obj.GetType.Name = "widget_sub_barcode" Then
            tmp = New widget_sub_barcode(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_sub_tabella" Then
            tmp = New widget_sub_tabella(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_sub_timeline" Then
            tmp = New widget_sub_timeline(tmp_obj)
            Return tmp
        ElseIf tmp_obj.GetType.Name = "widget_Link" Then
            tmp = New widget_Link(tmp_obj)
            Return tmp
        End If
        Return True
    End Function
    Public Sub taglia(ByVal ArrSelect As ArrayList, ByRef ArrWidget As ArrayList)
        If ArrSelect.Count = 0 Then Exit Sub
        ' The caller then takes the selection off the page with Del, which records it in the history.
        copia(ArrSelect, ArrWidget)
    End Sub


End Class

Public Class SintesiVocale
    ''' <summary>
    ''' Each entry is "SAPI5 " followed by a voice description. Leggi_tts and ComboBoxVoce compare
    ''' against this same form.
    ''' </summary>
    Public ArrVoice As New ArrayList
    Public Event Word_tts(ByVal Position As Long, ByVal Length As Long, flag As Boolean)
    Public Event End_tts()
    '---------------
    Public conf As class_conf
    '-----------
    Private WithEvents voice_mono As Object
    ''' <summary>
    ''' WithEvents lets voice_EndStream and voice_Word handle this voice's events.
    ''' </summary>
    Private WithEvents voice As SpeechLib.SpVoice
    Private Voices As SpeechLib.ISpeechObjectTokens
    Private Velocita As Short
    Private Volume As Short
    Private Tono As Short
    Private coretVoce As String
    Private flagSAPI As Boolean
    Private flagPausa As Boolean
    Public Sub New()
        ' If SAPI cannot start, flagSAPI stays False and every speech method below does nothing.
        ' ArrVoice then holds only the placeholder entry.
        Try
            voice = New SpeechLib.SpVoice
            Voices = voice.GetVoices("", "")
            Dim i As Integer
            For i = 0 To Voices.Count - 1
                ArrVoice.Add("SAPI5 " & Voices.Item(i).GetDescription(0))
            Next
            TipoVer &= ", SAPI5"

            flagSAPI = True
        Catch
            ArrVoice.Add("Non chi sono Voci")
            MsgBox("Errore 3001", vbCritical)
            TipoVer &= ", Mono"
        End Try
    End Sub
    Public Sub set_val()

        ' conf must be set before this call. The stored strings become Short, and a missing key
        ' gives volume 75 and speed 0.
        Volume = conf.getConf_default("Volu", "75")
        Velocita = conf.getConf_default("Velo", "0")
        Tono = conf.getConf_default("Tono", "0")
    End Sub
    Public Sub setVoce(ByVal Valore As String)
        coretVoce = Valore
    End Sub
    Public Sub setVelocita(ByVal Valore As Short)
        Velocita = Valore
    End Sub
    Public Sub setVolume(ByVal Valore As Short)
        Volume = Valore
    End Sub
    Public Sub Leggi_tts(ByVal text As String)
        If flagSAPI Then
            ' SAPI keeps a paused voice paused until Resume, so a paused voice is resumed first.
            If flagPausa Then Pausa_tts()
            Dim i As Integer
            ' If no description matches coretVoce, the voice chosen before stays in use.
            For i = 0 To Voices.Count - 1
                If coretVoce = "SAPI5 " & Voices.Item(i).GetDescription(0) Then
                    ' Index i comes from the list read in New, which relies on GetVoices returning
                    ' the voices in the same order.
                    voice.Voice = voice.GetVoices("", "").Item(i)
                    Exit For
                End If
            Next

            ' SAPI takes Rate from -10 to 10 and Volume from 0 to 100.
            voice.Rate = Velocita
            voice.Volume = Volume
            ' The asynchronous flag makes Speak return at once. Progress arrives through the Word
            ' and EndStream events, which are passed on as Word_tts and End_tts.
            voice.Speak(text, SpeechLib.SpeechVoiceSpeakFlags.SVSFlagsAsync)
        End If
    End Sub
    Public Sub Stop_tts()
        If flagSAPI Then
            If flagPausa Then Pausa_tts()
            ' Speaking Nothing with the purge flag drops the current and the queued speech.
            voice.Speak(Nothing, SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        End If
    End Sub
    Public Sub Pausa_tts()
        ' Pressed again, Pausa goes on with the paused reading.
        If flagSAPI Then
            If flagPausa Then voice.Resume() Else voice.Pause()
            flagPausa = Not flagPausa
        End If
    End Sub
    Private Sub voice_EndStream(ByVal StreamNumber As Integer, ByVal StreamPosition As Object) Handles voice.EndStream
        RaiseEvent End_tts()
    End Sub
    Private Sub voice_Word(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal CharacterPosition As Integer, ByVal Length As Integer) Handles voice.Word
        ' The third argument is always False here.
        RaiseEvent Word_tts(CharacterPosition, Length, False)
    End Sub
    Public Sub ComboBoxVoce(ByRef CB As Object)
        If flagSAPI Then
            ' With an empty setVoce, no entry normally matches, so the first voice is selected.
            ComboBoxVoce(CB, "")
        End If
    End Sub
    Public Sub ComboBoxVoce(ByRef CB As Object, ByVal setVoce As String)
        If flagSAPI Then
            Dim flag As Boolean = False
            Dim i As Integer
            For i = 0 To ArrVoice.Count - 1
                ' CB is late-bound, so any control with Items, SelectedIndex and DropDownStyle
                ' works. Entries are added to whatever CB already holds.
                CB.Items.Add(ArrVoice(i))
                If setVoce = ArrVoice(i) Then
                    CB.SelectedIndex = i
                    flag = True
                End If
            Next
            If Not flag Then
                CB.SelectedIndex = 0
            End If

            ' DropDownList lets the user pick only from the listed voices, with no typed text.
            CB.DropDownStyle = ComboBoxStyle.DropDownList
        End If
    End Sub
    Public Sub Opzione()
        Dim frm As New Form_SintesiVocale
        frm.vel = Velocita
        frm.vol = Volume
        frm.ton = Tono

        frm.ShowDialog()
        ' Values are kept and saved only when the dialog sets salv. They go under the same keys
        ' that set_val reads, so they come back on the next set_val.
        If frm.salv Then
            Velocita = frm.vel
            Volume = frm.vol
            Tono = frm.ton

            conf.setConf("Velo", Velocita)
            conf.setConf("Volu", Volume)
            conf.setConf("Tono", Tono)
        End If

    End Sub
    Public Function getLang() As String
        Return ""
    End Function
End Class

''' <summary>
''' Has the same public members as SintesiVocale, but does no speech, and its voice list is only the
''' placeholder entry.
''' </summary>
Public Class SintesiVocale_mono
    Public ArrVoice As New ArrayList
    Public Event Word_tts(ByVal Position As Long, ByVal Length As Long, flag As Boolean)
    Public Event End_tts()
    Private WithEvents voice_mono As Object
    Private Velocita As Short = 0
    Private Volume As Short = 100
    Private coretVoce As String
    Public Sub New()
        ArrVoice.Add("Non chi sono Voci")
        TipoVer &= ", Mono"
    End Sub
    Public Sub setVoce(ByVal Valore As String)
        coretVoce = Valore
    End Sub
    Public Sub setVelocita(ByVal Valore As Short)
        Velocita = Valore
    End Sub
    Public Sub setVolume(ByVal Valore As Short)
        Volume = Valore
    End Sub
    Public Sub Leggi_tts(ByVal text As String)
    End Sub
    Public Sub Stop_tts()
        ' End_tts is raised at once, so listeners waiting for the end of a reading still get it.
        RaiseEvent End_tts()
    End Sub

    Public Sub ComboBoxVoce(ByRef CB As Object)
        ComboBoxVoce(CB, "")
    End Sub
    ''' <summary>
    ''' The list holds only the placeholder, so it is added and selected at index 0 unless setVoce
    ''' equals it.
    ''' </summary>
    Public Sub ComboBoxVoce(ByRef CB As Object, ByVal setVoce As String)
        Dim flag As Boolean = False
        Dim i As Integer
        For i = 0 To ArrVoice.Count - 1
            CB.Items.Add(ArrVoice(i))
            If setVoce = ArrVoice(i) Then
                CB.SelectedIndex = i
                flag = True
            End If
        Next
        If Not flag Then
            CB.SelectedIndex = 0
        End If

        CB.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub
    Public Sub Pausa_tts()
    End Sub
    Public Sub Opzione()
    End Sub
    Public Function getLang() As String
        Return ""
    End Function
End Class
