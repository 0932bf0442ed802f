''' <summary>
''' File›Esportazione: draws each chosen page into a picture and saves it in the chosen format.
''' </summary>
Public Class class_Esportazione
    Public root_pag As file_pagina

    Public Sub ext()
    End Sub
End Class
