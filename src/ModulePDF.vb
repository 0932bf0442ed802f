''' <summary>
''' Modulo richimato dalle varie classi del PDF
''' </summary>
Module ModulePDF
    ''' <summary>
    ''' Converte un colore del System.Drawing formato Argb nel giusto formato PDF
    ''' </summary>
    ''' <param name="c">Colore da convertire</param>
    Function Color2PDF(ByVal c As System.Drawing.Color) As String
        ' Scales each channel to 0..1 with three decimals and drops alpha. The trailing space lets
        ' callers append the operator: red gives "1.000 0.000 0.000 ".
        Dim ris As String

        ris = Format(c.R / 255.0, "0.000") & " "
        ris += Format(c.G / 255.0, "0.000") & " "
        ris += Format(c.B / 255.0, "0.000") & " "
        ' Format follows the current culture, which can use a comma, but PDF numbers need a dot.
        ris = ris.Replace(",", ".")

        Return ris
    End Function

    ''' <summary>
    ''' funzione non usata
    ''' </summary>
    Function PDF2x(ByVal x As Long) As Long

        Return 0
    End Function

    ''' <summary>
    ''' funzione non usata
    ''' </summary>
    Function PDF2y(ByVal y As Long) As Long

        Return 0
    End Function

    Function PDFw_img(ByVal y As Long) As String

        Return ""
    End Function

End Module
