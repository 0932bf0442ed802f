' Stand-in for the SAPI speech library (SpeechLib), which this machine lacks. It holds only the
' members SintesiVocale calls, makes no sound and offers one voice: Speak returns at once and then,
' on the thread that made the voice, raises Word for each word of the text with its position and
' length, then EndStream. As with SAPI, a paused voice stays paused, through any Speak, until Resume.
Namespace SpeechLib
    Public Enum SpeechVoiceSpeakFlags
        SVSFDefault = 0
        SVSFlagsAsync = 1
        SVSFPurgeBeforeSpeak = 2
    End Enum

    Public Class SpObjectToken
        Private desc As String
        Public Sub New(ByVal d As String)
            desc = d
        End Sub
        Public Function GetDescription(ByVal locale As Integer) As String
            Return desc
        End Function
    End Class

    Public Class ISpeechObjectTokens
        Private tokens As New List(Of SpObjectToken)
        Public Sub New()
            tokens.Add(New SpObjectToken("Voce di prova"))
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return tokens.Count
            End Get
        End Property
        Public Function Item(ByVal i As Integer) As SpObjectToken
            Return tokens(i)
        End Function
    End Class

    Public Class SpVoice
        Public Event Word(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal CharacterPosition As Integer, ByVal Length As Integer)
        Public Event EndStream(ByVal StreamNumber As Integer, ByVal StreamPosition As Object)
        Public Voice As SpObjectToken
        Public Rate As Integer
        Public Volume As Integer = 100
        Private WithEvents tick As New System.Windows.Forms.Timer
        Private words As System.Text.RegularExpressions.MatchCollection
        Private n As Integer
        Private stream As Integer
        Private paused As Boolean

        Public Sub New()
            Voice = GetVoices("", "").Item(0)
        End Sub

        Public Function GetVoices(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As ISpeechObjectTokens
            Return New ISpeechObjectTokens
        End Function

        Public Function Speak(ByVal Text As String, ByVal Flags As SpeechVoiceSpeakFlags) As Integer
            tick.Enabled = False
            words = Nothing
            If Text Is Nothing Then Return stream
            stream += 1
            words = System.Text.RegularExpressions.Regex.Matches(Text, "\S+")
            n = 0
            ' Faster rates give shorter words, as a real voice would.
            tick.Interval = Math.Max(20, 200 - Rate * 15)
            tick.Enabled = Not paused
            Return stream
        End Function

        Public Sub Pause()
            paused = True
            tick.Enabled = False
        End Sub

        Public Sub [Resume]()
            paused = False
            tick.Enabled = words IsNot Nothing AndAlso n <= words.Count
        End Sub

        Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
            If n < words.Count Then
                n += 1
                RaiseEvent Word(stream, words(n - 1).Index, words(n - 1).Index, words(n - 1).Length)
            Else
                tick.Enabled = False
                n += 1
                RaiseEvent EndStream(stream, 0)
            End If
        End Sub
    End Class
End Namespace
