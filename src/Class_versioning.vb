''' <summary>
''' Asks the program's site for the newest version and tells the user when it is newer than this one.
''' </summary>
Public Class Class_versioning
    Private conf As class_conf

    Public Sub New(ByVal c As class_conf)
        conf = c
    End Sub

    Public Sub run()
    End Sub
End Class
