' Runs a console-style command prompt inside a TextBox form. SycAppendText appends output and
' records the whole text as offtext/offlen, which locks it against editing. TextChanged restores
' that locked text whenever the user shortens or alters it. When input ends with a line break (LF
' on Unix, CRLF otherwise), the typed part goes to rand, and its reply plus a new prompt are
' appended. rand matches exact command strings and can change settings through conf or close the
' form.
Imports System.IO
Imports System.Drawing.Color
Imports System.IO.Ports

Public Class shell

    Dim offtext As String
    Dim offlen As Long
    ''' <summary>
    ''' True while SycAppendText appends, so TextChanged ignores the change that its own append
    ''' causes.
    ''' </summary>
    Dim appBool As Boolean
    Dim kezshell As String = ":-)DDe1265(*)TRe102"
    Dim intr As String
    Public path_file As class_path
    Public conf As class_conf

    Private Sub shell_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Icon = My.Resources.icon
        Me.Size = New System.Drawing.Size(800, 600)
        appBool = False
        ' The first prompt sets the initial locked region.
        SycAppendText("> ")

    End Sub

    Private Sub shell_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        TextBox.Size = New System.Drawing.Size(Me.Width - 16, Me.Height - 36)
        TextBox.Location = New System.Drawing.Point(0, 0)

    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged

        If appBool Then Exit Sub

        ' Restores the text if deletion reached into the locked part, such as backspacing over the
        ' prompt, and puts the caret back at its end.
        If offlen > Len(TextBox.Text) Then
            TextBox.Text = offtext
            TextBox.SelectionStart = offlen
        End If

        ' Catches edits made inside the locked prefix without shortening the text.
        If Mid(TextBox.Text, 1, offlen) <> offtext Then
            TextBox.Text = offtext
            TextBox.SelectionStart = offlen
        End If

        Select Case os
            Case "Unix"
                If Strings.Right(TextBox.Text, 1) = vbLf Then
                    ' Takes the text after the lock, minus the trailing LF. For example, with
                    ' offtext "> " (offlen 2) and text "> info" plus LF (length 7), Mid from 3
                    ' with length 7-2-1=4 gives "info".
                    SycAppendText(rand(Mid(TextBox.Text, offlen + 1, Len(TextBox.Text) - offlen - 1)))
                    SycAppendText("> ")
                End If
            Case Else
                If Strings.Right(TextBox.Text, 2) = vbCrLf Then
                    ' Here two characters are dropped, for the CRLF.
                    SycAppendText(rand(Mid(TextBox.Text, offlen + 1, Len(TextBox.Text) - offlen - 2)))
                    SycAppendText("> ")
                End If
        End Select

    End Sub

    Public Sub SycAppendText(ByVal str As String)

        appBool = True
        TextBox.AppendText(str)
        ' Everything now shown, including the output just appended, becomes the locked text.
        offtext = TextBox.Text
        offlen = Len(offtext)
        TextBox.SelectionStart = offlen
        appBool = False

    End Sub

    ''' <summary>
    ''' Each If is checked independently, so any unmatched command returns an empty string.
    ''' </summary>
    Public Function rand(ByVal str As String)

        Dim out As String = ""

        If str = "help" Then
            out &= "info " & vbCrLf
            out &= "path " & vbCrLf
        End If

        If str = "exit" Then
            ' After Close, the remaining checks still run and out is returned.
            Close()
        End If

        If str = "logo on" Then
            conf.setConf("logo", "on")
        ElseIf str = "logo off" Then
            conf.setConf("logo", "off")
        End If

        If str = "info" Then

            out &= SoftName & vbCrLf
            out &= "Versione : " & SoftVer & vbCrLf
            out &= "Biforcazione : " & TipoVer & vbCrLf
            out &= "OS : " & os & vbCrLf
            Dim p As Process
            p = Process.GetCurrentProcess
            out &= "ID : " & p.Id & vbCrLf

        End If

        If str = "ProID" Then

            Dim p As Process

            p = Process.GetCurrentProcess
            out &= "ID : " & p.Id & vbCrLf
            ' Lists each process with the current process's name, showing its id zero-padded to
            ' ten digits and then plain.
            For Each cid As Process In Process.GetProcessesByName(p.ProcessName)
                If p.ProcessName = cid.ProcessName Then
                    out &= Format(cid.Id, "0000000000") & " " & cid.Id & " " & cid.ProcessName & vbCrLf
                End If
            Next

        End If

        If str = "path" Then
            out &= "path: " & path_file.path_AD & vbCrLf
            out &= "path fonts: " & path_file.path_f & vbCrLf
            out &= "path img: " & path_file.path_i & vbCrLf
            out &= "path tmp: " & path_file.path_tmp & vbCrLf
        End If

        If str = "path open" Then
            ' The folder opens in the file browser; on Unix through the desktop opener.
            If os = "Unix" Then Process.Start("xdg-open", """" & path_file.path_AD & """") Else Process.Start(path_file.path_AD)
        End If

        ' Any input starting with "conf." lists every setting, whatever follows the prefix.
        If Mid(str, 1, 5) = "conf." Then

            For i As Long = 0 To conf.ListConf.Count - 1
                out &= conf.ListConf(i) & vbCrLf
            Next
        End If

        If str = "Statistiche off" Then
            ' The value is stored as the string "0", and "1" below.
            conf.setConf("cact", "0")
            out &= "path tmp: " & vbCrLf
        ElseIf str = "Statistiche on" Then
            conf.setConf("cact", "1")
            out &= "path tmp: " & vbCrLf
        End If

        Return out

    End Function

End Class
