' Shows an error report and sends it to a remote error page at the same time. The constructor puts
' a fixed header above the given message in the text box, keeps that full text in raw, and starts
' a background thread. That thread POSTs raw together with the OS name, the software version and
' the machine name to error.php under Module_info.url. Both buttons then either close only this
' form or end the whole program, depending on ChkContinua.
Imports System.Net
Imports System.Collections.Specialized

Public Class Form_errore

    Dim thread_e As Threading.Thread
    Dim msg As String
    Dim raw As String
    ''' <summary>
    ''' Captured from the thread that creates the form, so the background thread can post its
    ''' failure message back to that thread.
    ''' </summary>
    Dim ui As Threading.SynchronizationContext = Threading.SynchronizationContext.Current


    Sub New(ByVal Message As String)

        InitializeComponent()

        msg = "Rapporto di errore, si prega di inviare (assistenza@helpdesk.example) agli sviluppatori questo testo per poter essere eliminato nella prossima versione" & vbCrLf & vbCrLf

        Me.RtbErrore.Text = msg + Message
        ' Read back after the header is joined, so the report that is sent includes the header.
        raw = Me.RtbErrore.Text

        ' The upload starts when the form is constructed, before it is shown; neither button waits
        ' for it or starts it again.
        thread_e = New Threading.Thread(New Threading.ThreadStart(AddressOf send_error))
        thread_e.Start()

    End Sub

    Private Sub B_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ok.Click

        ' When unchecked, End stops the whole process at once, not just this form.
        If ChkContinua.Checked Then
            Me.Close()
        Else
            End
        End If

    End Sub

    Private Sub Form_errore_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.Size = New System.Drawing.Size(816, 486)
    End Sub

    Private Sub Form_errore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
    End Sub

    ''' <summary>
    ''' Behaves the same as B_ok; the report has already been sent from the constructor.
    ''' </summary>
    Private Sub invia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles invia.Click
        If ChkContinua.Checked Then
            Me.Close()
        Else
            End
        End If
    End Sub

    ''' <summary>
    ''' Runs on the background thread; any failure, such as no network, ends in a message box
    ''' shown on the UI thread instead of an exception.
    ''' </summary>
    Sub send_error()

        Try
            Dim myRequestDictionary As NameValueCollection = New NameValueCollection
            '-----------------------------------------------------
            ' Get a reference to the WebClient() object
            '-----------------------------------------------------
            Dim wc As New WebClient
            '-----------------------------------------------------
            ' Setup the User Agent Client Header
            '-----------------------------------------------------
            wc.Headers.Add("user-agent", _
                "Ballerina/1.0 (" + Module_info.os + " " + My.Computer.Info.OSVersion + "; user:" + My.Computer.Name + ")")
            '-----------------------------------------------------
            ' Set HTML Form Variables (for POST)
            '-----------------------------------------------------
            myRequestDictionary.Add("os", Module_info.os & " " & Module_info.SoftVerT)
            ' The text sent is the full text box contents, header included.
            myRequestDictionary.Add("raw", raw)
            myRequestDictionary.Add("user", My.Computer.Name)
            '------------------------------------------------------
            ' POST to the error page
            '------------------------------------------------------
            Dim responseArray As Byte() = wc.UploadValues(Module_info.url + "/error.php", "POST", myRequestDictionary)
        Catch Excep As System.Exception
            ' MsgBox is posted to the captured context rather than called here, because this code
            ' runs on the background thread.
            ui.Post(Sub(o) MsgBox("Can't load Web page" & vbCrLf & Excep.Message), Nothing)
        End Try

    End Sub
End Class
