''' <summary>
''' The program's debug channel: every message goes to the console with its category and level.
''' </summary>
Public Module Logger
    Public Enum LogLevel
        Debug = 32
    End Enum
    Public Enum Status
        Stampa = 200
    End Enum

    Public Sub Log(ByVal category As String, ByVal message As String, ByVal level As Long)
        Console.WriteLine("[" & level & "] " & category & message)
    End Sub
End Module
