' Turns an image file into a PDF image XObject. The constructor records the file's size and hash,
' and loads the image to read its pixel format and dimensions. Write then emits the object header
' and dictionary, copies the file's bytes unchanged into the stream, closes the object, and
' returns how much it wrote. obj must be set before Write, because it opens the object line.
Imports system.IO
Imports system.Drawing.Imaging
Imports System.Security.Cryptography

Public Class imag

    Public obj As Long
    Public path As String
    Public label As String
    ''' <summary>
    ''' The file size in bytes. It serves both as /Length and as the exact number of bytes copied
    ''' into the stream.
    ''' </summary>
    Public Length As Long
    Public md5 As String
    Public file As String
    Dim tmp_s As String
    Public tmp_img As System.Drawing.Image

    Public Sub New(ByVal p As String, ByVal id As String)
        Dim fileInfo As New FileInfo(p)
        path = p
        file = fileInfo.Name
        label = id
        Length = fileInfo.Length
        md5 = GetMD5(p)
        tmp_img = Drawing.Image.FromFile(path)
    End Sub

    Public Function Write(ByRef w As StreamWriter) As Long

        Dim count As Long

        tmp_s = obj
        tmp_s &= " 0 obj" & vbCrLf
        tmp_s &= "<<" & vbCrLf
        tmp_s &= "    /Type /XObject" & vbCrLf
        tmp_s &= "    /Subtype /Image" & vbCrLf

        ' Only the jpg branch adds entries. For "png" or any other result, the dictionary holds
        ' just /Type and /Subtype.
        Select Case tip_img(path)
            Case "jpg"
                tmp_s &= "    /Filter [/DCTDecode ]" & vbCrLf
                ' The pixel format picks /ColorSpace and /BitsPerComponent. For example, 1bpp
                ' indexed gives DeviceGray at 1 bit, and any unmatched format falls back to
                ' DeviceRGB at 8 bits.
                If tmp_img.PixelFormat = Imaging.PixelFormat.Format32bppArgb Then
                    tmp_s &= "    /ColorSpace" & vbCrLf
                    tmp_s &= "    /DeviceRGB" & vbCrLf
                    tmp_s &= "    /BitsPerComponent 8" & vbCrLf
                ElseIf tmp_img.PixelFormat = Imaging.PixelFormat.Format4bppIndexed Then 'bn 4 bit
                    tmp_s &= "    /ColorSpace" & vbCrLf
                    tmp_s &= "    /DeviceRGB" & vbCrLf
                    tmp_s &= "    /BitsPerComponent 4" & vbCrLf
                ElseIf tmp_img.PixelFormat = Imaging.PixelFormat.Format1bppIndexed Then
                    tmp_s &= "    /ColorSpace" & vbCrLf
                    tmp_s &= "    /DeviceGray" & vbCrLf
                    tmp_s &= "    /BitsPerComponent 1" & vbCrLf
                ElseIf tmp_img.PixelFormat = &H200F Then
                    tmp_s &= "    /ColorSpace" & vbCrLf
                    tmp_s &= "    /DeviceCMYK" & vbCrLf
                    tmp_s &= "    /BitsPerComponent 8" & vbCrLf
                Else
                    tmp_s &= "    /ColorSpace" & vbCrLf
                    tmp_s &= "    /DeviceRGB" & vbCrLf
                    tmp_s &= "    /BitsPerComponent 8" & vbCrLf
                End If

                tmp_s &= "    /Width " & tmp_img.Width & vbCrLf
                tmp_s &= "    /Height " & tmp_img.Height & vbCrLf
                ' /Length is the file size because the raw JPEG bytes go into the stream as they
                ' are, which is what /DCTDecode expects.
                tmp_s &= "    /Length " & Length & vbCrLf
            Case "png"

        End Select

        tmp_s &= ">>" & vbCrLf
        tmp_s &= "stream" & vbCrLf

        ' The count is measured in characters, so it equals bytes only while the header text is
        ' written one byte per character.
        count = Len(tmp_s)
        w.Write(tmp_s)
        Using lettore As StreamReader = New StreamReader(path)
            ' The buffered header text must reach the stream before the raw bytes bypass the
            ' writer through BaseStream. Otherwise the image bytes would land ahead of the header.
            w.Flush()
            ' Copies exactly Length bytes, one at a time, from the start of the file.
            For i As Long = 1 To Length
                w.BaseStream.WriteByte(CByte(lettore.BaseStream.ReadByte()))
            Next
            w.Flush()
        End Using

        count += Length

        tmp_s = vbCrLf
        tmp_s &= "endstream" & vbCrLf
        tmp_s &= "endobj" & vbCrLf & vbCrLf

        w.Write(tmp_s)

        count += Len(tmp_s)

        w.Flush()

        ' The total is the header text, the file bytes and the closing text.
        Return count

    End Function

End Class
