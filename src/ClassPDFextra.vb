''' <summary>
''' Reads back a PDF written by ClassPDF: the embedded records and the pictures it holds.
''' </summary>
Public Class ClassPDFextra
    Public file_Images As Class_Images
    Private path_img As String
    Private path_tmp As String
    Private data As String = ""

    Public Sub set_path_img(ByVal p As String)
        path_img = p
    End Sub

    Public Sub set_path_tmp(ByVal p As String)
        path_tmp = p
    End Sub

    ''' <summary>
    ''' True when the file is not one of this program's. Otherwise it keeps the DATA records for
    ''' getData and puts the pictures (IMG lines and attached file_img files) into file_Images.
    ''' </summary>
    Public Function PDF(ByVal path As String) As Boolean
        Dim b As Byte() = IO.File.ReadAllBytes(path)
        ' One character per byte, so string positions are byte positions.
        Dim s As String = System.Text.Encoding.GetEncoding(28591).GetString(b)
        ' ClassPDF writes its data block as the first stream, starting with "info ".
        Dim i As Integer = s.IndexOf("stream" & vbCrLf & "info ")
        If Not s.StartsWith("%PDF") Or i < 0 Then Return True
        i += 13
        ' info: SoftFile, SoftName, SoftVer, each after a 4-digit length.
        Dim campi(2) As String
        For c As Integer = 0 To 2
            campi(c) = s.Substring(i + 4, CInt(s.Substring(i, 4)))
            i += 4 + campi(c).Length
        Next
        If campi(1) <> SoftName Then Return True

        Dim righe() As String = s.Substring(i, s.IndexOf(vbCrLf & "DATA" & vbCrLf, i) - i).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim sezione As String = ""
        For Each r As String In righe
            If r = "IMG" Or r = "FILE" Then
                sezione = r
            ElseIf r = "IMGEND" Or r = "FILEEND" Then
                sezione = ""
            ElseIf sezione = "IMG" Then
                ' md5, 12-digit length, 4-digit object, 3-digit name length, name
                immagine(s, b, CLng(r.Substring(44, 4)), r.Substring(51, CInt(r.Substring(48, 3))))
            ElseIf sezione = "FILE" And Left(r, 1) = CStr(CInt(Tipo_File.file_img)) Then
                ' type, 4-digit object, 3-digit name length, name, then the copy value
                immagine(s, b, CLng(r.Substring(1, 4)), r.Substring(8, CInt(r.Substring(5, 3))))
            End If
        Next

        ' The records are between "DATA" and "DATAEND", in the encoding Write_data used.
        i = s.IndexOf(vbCrLf & "DATA" & vbCrLf, i) + 8
        data = System.Text.Encoding.Default.GetString(b, i, s.IndexOf(vbCrLf & "DATAEND" & vbCrLf, i) - i)
        Return False
    End Function

    ''' <summary>
    ''' Copies the stream of object n to a temporary file named nome and adds it to the catalogue.
    ''' </summary>
    Private Sub immagine(ByVal s As String, ByVal b As Byte(), ByVal n As Long, ByVal nome As String)
        Dim i As Integer = s.IndexOf(vbLf & n & " 0 obj" & vbCrLf) + 1
        Dim l As Integer = Val(s.Substring(s.IndexOf("/Length ", i) + 8))
        i = s.IndexOf("stream" & vbCrLf, i) + 8
        Dim tmp As String = path_tmp & nome
        Using f As New IO.FileStream(tmp, IO.FileMode.Create)
            f.Write(b, i, l)
        End Using
        file_Images.nuova_img_path(tmp)
    End Sub

    Public Function getData() As String
        Return data
    End Function
End Class
