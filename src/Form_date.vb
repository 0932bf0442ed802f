''' <summary>
''' Edits the date and time of a thumbtack using combo boxes for day, month, hour, minute and second
''' plus a year text box, stored as a fixed 22-character data string in which each unset part is
''' asterisks. On load the combos get a blank first entry. For an existing thumbtack (tmp_new False)
''' the string is parsed back into selections; otherwise a new thumbtack is created. Each change to
''' a date or time field runs newdate or newora to fill blank companions, then GenLabel to rebuild
''' the label and exUnix. OK validates, writes data, label and exUnix back to tmp_thumbtack and sets
''' tmp_annule True before closing; B_A sets it False.
''' </summary>
Public Class Form_date

    ''' <summary>
    ''' While True, newdate and newora return at once, so combos can be filled or cleared without
    ''' blank date or time parts being filled in.
    ''' </summary>
    Dim bool_load As Boolean
    Public tmp_thumbtack As thumbtack
    Public tmp_new As Boolean = False
    Public tmp_annule As Boolean

    Private Sub Form_date_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        bool_load = True
        ' Index 0 of every combo is a blank entry meaning unset, so day and month indexes equal
        ' their values while hour, minute and second indexes are their values plus one.
        cb_mesi.Items.Add("")
        cb_mesi.Items.Add("Gennaio")
        cb_mesi.Items.Add("Febbraio")
        cb_mesi.Items.Add("Marzo")
        cb_mesi.Items.Add("Aprile")
        cb_mesi.Items.Add("Maggio")
        cb_mesi.Items.Add("Giugno")
        cb_mesi.Items.Add("Luglio")
        cb_mesi.Items.Add("Agosto")
        cb_mesi.Items.Add("Settembre")
        cb_mesi.Items.Add("Ottobre")
        cb_mesi.Items.Add("Novembre")
        cb_mesi.Items.Add("Dicembre")
        cb_mesi.SelectedIndex = 0
        cb_giorno.Items.Add("")
        For x As Long = 1 To 31
            cb_giorno.Items.Add(x)
        Next
        cb_giorno.SelectedIndex = 0
        cb_ora.Items.Add("")
        For x As Long = 0 To 23
            cb_ora.Items.Add(Format(x, "00"))
        Next
        cb_ora.SelectedIndex = 0
        cb_minuto.Items.Add("")
        For x As Long = 0 To 59
            cb_minuto.Items.Add(Format(x, "00"))
        Next
        cb_minuto.SelectedIndex = 0
        cb_secondo.Items.Add("")
        For x As Long = 0 To 61
            cb_secondo.Items.Add(Format(x, "00"))
        Next
        cb_secondo.SelectedIndex = 0
        bool_load = False

        ' Data layout: characters 1-2 hour, 3-4 minute, 5-6 second, 7-8 day, 9-10 month, 11-22
        ' year padded with "*"; "**" marks an unset part. bool_load is already False, so each
        ' assignment below runs the change handlers, which may fill blank companions and rebuild
        ' the label.
        If tmp_new = False Then
            Dim tmp_index As Short
            If Mid(tmp_thumbtack.data, 7, 2) <> "**" Then
                tmp_index = CShort(Mid(tmp_thumbtack.data, 7, 2))
                cb_giorno.SelectedIndex = tmp_index
            End If

            If Mid(tmp_thumbtack.data, 9, 2) <> "**" Then
                tmp_index = CShort(Mid(tmp_thumbtack.data, 9, 2))
                cb_mesi.SelectedIndex = tmp_index
            End If

            If Mid(tmp_thumbtack.data, 11, 12) <> "************" Then
                tbAnno.Text = CInt(Mid(tmp_thumbtack.data, 11, 12).Replace("*", ""))
            End If

            If Mid(tmp_thumbtack.data, 1, 2) <> "**" Then
                ' Example: stored hour "14" plus one gives index 15, whose entry is "14".
                tmp_index = CShort(Mid(tmp_thumbtack.data, 1, 2) + 1)
                cb_ora.SelectedIndex = tmp_index
            End If

            If Mid(tmp_thumbtack.data, 3, 2) <> "**" Then
                tmp_index = CShort(Mid(tmp_thumbtack.data, 3, 2) + 1)
                cb_minuto.SelectedIndex = tmp_index
            End If

            If Mid(tmp_thumbtack.data, 5, 2) <> "**" Then
                tmp_index = CShort(Mid(tmp_thumbtack.data, 5, 2) + 1)
                cb_secondo.SelectedIndex = tmp_index
            End If
            ' Set last so the stored value replaces any that GenLabel computed while the date
            ' combos were being set.
            exUnix.Text = tmp_thumbtack.exUnix
        Else
            tmp_thumbtack = New thumbtack
        End If
    End Sub
    
    Private Sub B_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_A.Click
        tmp_annule = False
        Me.Close()
    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click

        ' After GenLabel, tbLabel is empty unless a complete date, an hour with a minute, or a
        ' second is selected, so this refuses a thumbtack with none of these.
        If tbLabel.Text = "" Then
            MsgBox("abcd")
            Exit Sub
        End If

        ' The same date is passed as both triples, and a result other than True aborts before
        ' anything is stored. With no year the date is unset ("**") and not checked; a year that is
        ' not a whole number is refused.
        If tbAnno.Text <> "" AndAlso (Not Integer.TryParse(tbAnno.Text, Nothing) OrElse cdtset(cb_giorno.SelectedIndex, cb_mesi.SelectedIndex, CInt(tbAnno.Text), cb_giorno.SelectedIndex, cb_mesi.SelectedIndex, CInt(tbAnno.Text)) <> True) Then
            MsgBox("abcd")
            Exit Sub
        End If

        ' Example: 14:07 with no seconds on 5 March 2021 builds "1407**05032021********".
        Dim tmp As String = ""

        'Ore
        If cb_ora.SelectedIndex = 0 Then
            tmp += "**"
        Else
            ' Hour, minute and second entries are already two-digit text, so Text is used
            ' directly; day and month use the index, whose value matches the entry.
            tmp += cb_ora.Text
        End If

        'Minuti
        If cb_minuto.SelectedIndex = 0 Then
            tmp += "**"
        Else
            tmp += cb_minuto.Text
        End If

        'Secondi
        If cb_secondo.SelectedIndex = 0 Then
            tmp += "**"
        Else
            tmp += cb_secondo.Text
        End If

        'Giorno
        If cb_giorno.SelectedIndex = 0 Then
            tmp += "**"
        Else
            tmp += Format(cb_giorno.SelectedIndex, "00")
        End If

        'Mese
        If cb_mesi.SelectedIndex = 0 Then
            tmp += "**"
        Else
            tmp += Format(cb_mesi.SelectedIndex, "00")
        End If

        'Anno
        ' The year is padded with "*" to 12 characters, giving a fixed data string of 22
        ' characters.
        tmp += tbAnno.Text.PadRight(12, "*")

        'salvataggio
        GenLabel()
        ' GenLabel runs just before, so the saved label and exUnix reflect the final selections;
        ' Val gives 0 for an empty exUnix box.
        tmp_thumbtack.data = tmp
        tmp_thumbtack.label1 = tbLabel.Text
        tmp_thumbtack.exUnix = Val(exUnix.Text)
        tmp_annule = True
        Me.Close()

    End Sub

    Private Sub tbAnno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbAnno.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits, backspace (8), code 24 and "-" (45) pass; any other key is replaced by
        ' character code 0.
        If KeyAscii < 48 And KeyAscii <> 24 And KeyAscii <> 8 And KeyAscii <> 45 Then
            KeyAscii = 0 ' getta il tasto convalidato
        ElseIf KeyAscii > 57 Then
            KeyAscii = 0
        End If
        ' A zero typed into the empty box is refused, so the year cannot start with 0.
        If e.KeyChar = "0" And tbAnno.TextLength = 0 Then
            KeyAscii = 0
        End If
        e.KeyChar = Chr(KeyAscii)
    End Sub

    Private Sub cb_giorno_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_giorno.SelectedIndexChanged
        newdate()
        GenLabel()
    End Sub

    Private Sub cb_mesi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_mesi.SelectedIndexChanged
        newdate()
        GenLabel()
    End Sub

    Private Sub tbAnno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbAnno.TextChanged
        newdate()
        GenLabel()
    End Sub

    Private Sub Check_anno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        newdate()
    End Sub


    ''' <summary>
    ''' A blank day becomes 1, a blank month Gennaio (index 1) and an empty year 2000, so choosing
    ''' one date part completes the others. Each assignment fires its own change handler again,
    ''' which finds the fields filled and changes nothing more.
    ''' </summary>
    Public Sub newdate()

        If bool_load Then Exit Sub
        If cb_giorno.SelectedIndex = 0 Then
            cb_giorno.SelectedIndex = 1
        End If
        If cb_mesi.SelectedIndex = 0 Then
            cb_mesi.SelectedIndex = 1
        End If
        If Len(tbAnno.Text) = 0 Then
            tbAnno.Text = 2000
        End If

    End Sub

    Private Sub B_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_data.Click

        ' bool_load stops newdate from refilling the fields as they are cleared; the change
        ' handlers still run GenLabel.
        bool_load = True

        cb_mesi.SelectedIndex = 0
        cb_giorno.SelectedIndex = 0
        tbAnno.Text = ""

        bool_load = False

        GenLabel()

    End Sub

    Private Sub cb_minuto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_minuto.SelectedIndexChanged
        newora()
        GenLabel()
    End Sub

    Private Sub cb_secondo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_secondo.SelectedIndexChanged
        newora()
        GenLabel()
    End Sub

    Private Sub cb_ora_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ora.SelectedIndexChanged
        newora()
        GenLabel()
    End Sub

    ''' <summary>
    ''' A blank hour or minute becomes "00" (index 1) once any time field changes; seconds are left
    ''' blank.
    ''' </summary>
    Public Sub newora()

        If bool_load Then Exit Sub

        If cb_minuto.SelectedIndex = 0 Then
            cb_minuto.SelectedIndex = 1
        End If

        If cb_ora.SelectedIndex = 0 Then
            cb_ora.SelectedIndex = 1
        End If

    End Sub

    Private Sub B_ora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ora.Click

        ' Each combo whose index changes still runs GenLabel through its handler while newora is
        ' held off, so the label drops the time part.
        bool_load = True

        cb_minuto.SelectedIndex = 0
        cb_secondo.SelectedIndex = 0
        cb_ora.SelectedIndex = 0

        bool_load = False

    End Sub

    ''' <summary>
    ''' The date part, day-monthname-year, needs all three fields and a year that parses as Integer.
    ''' The time part needs both hour and minute. Seconds are appended on their own, without
    ''' checking the hour.
    ''' </summary>
    Public Sub GenLabel()

        tbLabel.Text = ""

        If cb_giorno.SelectedIndex <> 0 And cb_mesi.SelectedIndex <> 0 And Integer.TryParse(tbAnno.Text, Nothing) Then
            tbLabel.Text =
                            cb_giorno.Text & "-" &
                            cb_mesi.Text & "-" &
                            tbAnno.Text
            ' The result of cd for 31, 12, 1999 and the chosen day, month and year is multiplied
            ' by 86400; exUnix keeps its previous value whenever the date is incomplete.
            exUnix.Text = cd(31, 12, 1999, cb_giorno.SelectedIndex, cb_mesi.SelectedIndex, CInt(tbAnno.Text)) * 86400

        End If

        If cb_minuto.SelectedIndex <> 0 And cb_ora.SelectedIndex <> 0 Then
            tbLabel.Text = tbLabel.Text &
                            " " &
                            cb_ora.Text &
                            ":" &
                            cb_minuto.Text
        End If

        If cb_secondo.SelectedIndex <> 0 Then
            tbLabel.Text = tbLabel.Text & ":" & cb_secondo.Text
        End If

    End Sub

    Private Sub buLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tbLabel.Text = ""
        GenLabel()
    End Sub

End Class
