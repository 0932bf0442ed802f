''' <summary>
''' Pixel font size s (default 15) and colour c (default black), with a copy constructor.
''' </summary>
Public Class d_gui
    Sub New()
        Me.s = 15
        Me.c = Color.Black
    End Sub

    Sub New(ByVal i As d_gui)

        Me.s = i.s
        Me.c = i.c

    End Sub
    Public s As Int32
    Public c As Color
End Class
