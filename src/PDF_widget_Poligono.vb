''' <summary>
''' Builds a PDF content-stream fragment that draws a closed polygon. The setters store ready-made
''' operator lines: stroke colour (RG), fill colour (rg) and line width (w). writer wraps them in
''' q/Q so the graphics state is restored afterwards. It moves to the first point, draws lines to
''' the rest, then uses b* to close, fill with the even-odd rule and stroke. setColor sets both
''' colours, so calling setColorBor after it changes only the border.
''' </summary>
Public Class PDF_widget_Poligono

    Dim cor As String
    Dim col2 As String 'colore riempimento
    Dim spe As String
    Dim col As String 'colore bordo
    Dim ArrPoint As New ArrayList

    Public Sub setCordi(ByVal ArrPoi As ArrayList)
        ArrPoint = ArrPoi
    End Sub

    Public Sub setColor(ByVal c As System.Drawing.Color)
        col = Color2PDF(c) & "RG" & vbCrLf
        col2 = Color2PDF(c) & "rg" & vbCrLf
    End Sub

    Public Sub setColorBor(ByVal c As System.Drawing.Color)
        col = Color2PDF(c) & "RG" & vbCrLf
    End Sub

    Public Sub setSpessore(ByVal s As Long)
        spe = s & " w" & vbCrLf
    End Sub

    Public Function writer(ByVal p As Pag) As String

        Dim i As Long
        Dim result As String

        result = "q" & vbCrLf
        result &= spe
        result &= col
        result &= col2

        For i = 0 To ArrPoint.Count - 1
            If i = 0 Then
                result &= ArrPoint(i).x & " " & ArrPoint(i).y & " m" & vbCrLf
            Else
                result &= ArrPoint(i).x & " " & ArrPoint(i).y & " l" & vbCrLf
            End If
        Next
        result &= "b*" & vbCrLf
        result &= "Q" & vbCrLf

        Return result

    End Function

End Class
