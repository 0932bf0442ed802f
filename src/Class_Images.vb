''' <summary>
''' Keeps a catalogue of pictures, each keyed by the MD5 hash that GetMD5 returns for its file, and
''' mirrors it in the text file img.bd under path_AD. The constructor loads the saved entries and
''' then rewrites the file. add_img, nuova_img_path and nuova_img copy a new picture into path_i and
''' register it through agg, which adds an element and saves the whole list with s_file. get_img and
''' get_path look a picture up by its hash. The methods share tmp, tmp_f and tmp_md5 as scratch
''' fields, so calls must not run at the same time, and conf must be assigned before nuova_img is
''' called.
''' </summary>
Public Class Class_Images
#Region "Dim"
    Private OFD As New OpenFileDialog
    ''' <summary>
    ''' One catalogue entry; data receives TimeToUnix of the current time when the entry is created
    ''' and again on every getImage call.
    ''' </summary>
    Public Class element
        Public ID As String
        Public path As String
        Public tip As String
        Public data As Long
        Sub New()
            data = TimeToUnix(CDate(Now.ToString))
        End Sub
        Sub setImage(ByVal pathS As String, ByVal IDS As String)
            path = pathS
            ID = IDS
        End Sub
        Sub setImage(ByVal pathS As String)
            path = pathS
            ID = GetMD5(pathS)
        End Sub
        Function getImage() As Image
            data = TimeToUnix(CDate(Now.ToString))
            Return Image.FromFile(path)
        End Function
    End Class
    Private tmp As String
    Private tmp_f As String
    Private tmp_md5 As String
    Private t_m As String
    Private t_i As String
    Private t_d As String

    Dim imgArr As New ArrayList
    Private tmp_ele As element
    Public path_file_in As class_path
    Public conf As class_conf
    Private file_bd As String
#End Region
#Region "PUBLIC"
    Sub New(ByVal path_file As class_path)
        path_file_in = path_file
        ' The file name is appended directly, so path_AD must already end with a directory
        ' separator.
        file_bd = path_file.path_AD & "img.bd"
        If IO.File.Exists(file_bd) Then
            Dim strBuffer As String
            Using objReader As New IO.StreamReader(file_bd)
                Do While objReader.Peek() >= 0
                    strBuffer = objReader.ReadLine()
                    ' Each record is fixed-width: 32 characters of hash, then 10 characters of
                    ' data, then the path from column 43 to the end of the line. The data read
                    ' here is never used, because each new element stamps itself with the current
                    ' time.
                    t_m = Mid(strBuffer, 1, 32)
                    t_d = Mid(strBuffer, 33, 10)
                    t_i = Mid(strBuffer, 43)
                    ' Entries whose picture file no longer exists are skipped, and the s_file call
                    ' below rewrites img.bd without them.
                    If IO.File.Exists(t_i) Then
                        tmp_ele = New element()
                        tmp_ele.setImage(t_i, t_m)
                        imgArr.Add(tmp_ele)
                    End If
                Loop
                objReader.Close()
            End Using
        End If
        s_file()
    End Sub
    Function mod_img(ByVal h As String) As String
        Return h
    End Function
    Sub add_img(ByVal path As String, ByVal nome As String)
        tmp_md5 = GetMD5(path)
        ' A picture whose hash is already catalogued is neither copied nor added again.
        For i As Long = 0 To imgArr.Count - 1
            If imgArr(i).ID = tmp_md5 Then
                Exit Sub
            End If
        Next
        tmp_f = path_file_in.path_i & nome
        ' An existing file with this name is not overwritten: the same content is reused as is,
        ' other content keeps it and the copy gets a four-character RandomStr suffix.
        If IO.File.Exists(tmp_f) Then
            If tmp_md5 <> GetMD5(tmp_f) Then
                tmp_f = path_file_in.path_i & IO.Path.GetFileNameWithoutExtension(nome) & RandomStr(4) & IO.Path.GetExtension(nome)
                IO.File.Copy(path, tmp_f)
            End If
        Else
            IO.File.Copy(path, tmp_f)
        End If
        agg(tmp_f, tmp_md5)
    End Sub
    Function nuova_img_path(ByVal tmp_p As String) As String
        tmp_f = path_file_in.path_i & GetFileName(tmp_p)
        tmp_md5 = GetMD5(tmp_p)
        If IO.File.Exists(tmp_f) Then
            If tmp_md5 = GetMD5(tmp_f) Then
                Return tmp_md5
            Else
                tmp_f = path_file_in.path_i & IO.Path.GetFileNameWithoutExtension(tmp_p) & RandomStr(4) & IO.Path.GetExtension(tmp_p)
            End If
        End If
        For i As Long = 0 To imgArr.Count - 1
            If imgArr(i).ID = tmp_md5 Then
                Return tmp_md5
            End If
        Next
        ' Overwriting is allowed here because tmp_f is either a name that does not exist yet or a
        ' name that has just been given a random suffix.
        IO.File.Copy(tmp_p, tmp_f, True)
        agg(tmp_f, tmp_md5)
        Return tmp_md5
    End Function
    Function nuova_img() As String
        OFD.Filter = tipo_file_img
        ' FilterIndex is 1-based, so this preselects the fifth filter in tipo_file_img.
        OFD.FilterIndex = 5
        OFD.InitialDirectory = conf.getConf("img")
        If OFD.ShowDialog() = DialogResult.OK Then
            tmp = OFD.FileName
            ' Only these two extensions are converted to JPEG before hashing, in the temporary
            ' folder so that a stored picture of the same name is not overwritten.
            If LCase(IO.Path.GetExtension(tmp)) = ".bmp" Or LCase(IO.Path.GetExtension(tmp)) = ".gif" Then

                Dim IMM As Image = System.Drawing.Image.FromFile(tmp)
                tmp_f = path_file_in.path_tmp & IO.Path.GetFileNameWithoutExtension(tmp) & ".jpg"
                IMM.Save(tmp_f, System.Drawing.Imaging.ImageFormat.Jpeg)
                tmp = tmp_f
            End If
            tmp_md5 = GetMD5(tmp)
            tmp_f = path_file_in.path_i & GetFileName(OFD.FileName)
            conf.setConf("img", GetDirectoryName(tmp))
            If IO.File.Exists(tmp_f) Then
                If tmp_md5 = GetMD5(tmp_f) Then
                    Return tmp_md5
                Else
                    tmp_f = path_file_in.path_i & IO.Path.GetFileNameWithoutExtension(tmp) & RandomStr(4) & IO.Path.GetExtension(tmp)
                End If
            End If
            For i As Long = 0 To imgArr.Count - 1
                If imgArr(i).ID = tmp_md5 Then
                    Return tmp_md5
                End If
            Next
            IO.File.Copy(tmp, tmp_f, True)
            agg(tmp_f, tmp_md5)
            Return tmp_md5
        End If
        ' "-1" is returned when the dialog is closed without choosing a file.
        Return "-1"
    End Function
    Sub agg(ByVal pathS As String, ByVal md5 As String)
        tmp_ele = New element()
        tmp_ele.setImage(pathS, md5)
        imgArr.Add(tmp_ele)
        s_file()
    End Sub
    ''' <summary>
    ''' The search stops at the first match. An unknown ID yields a blank 1x1 bitmap instead of
    ''' Nothing, so callers can always draw the result. Image.FromFile keeps the file locked until
    ''' the image is disposed.
    ''' </summary>
    Function get_img(ByVal IDm As String) As Image
        tmp = ""
        For i As Long = 0 To imgArr.Count - 1
            If imgArr(i).ID = IDm Then
                tmp = imgArr(i).path
                Exit For
            End If
        Next
        If tmp <> "" Then
            Return Image.FromFile(tmp)
        Else
            Dim tmp_m As New Bitmap(1, 1)
            Return tmp_m
        End If
    End Function
    Sub s_file()
        Using objWriter As New System.IO.StreamWriter(file_bd)
            For i As Long = 0 To imgArr.Count - 1
                t_m = imgArr(i).ID
                ' The Long is written as plain digits. The constructor's Mid offsets only read the
                ' record back correctly if the ID is exactly 32 characters and the data exactly 10
                ' digits.
                t_d = imgArr(i).data
                t_i = imgArr(i).path
                objWriter.Write(t_m & t_d & t_i & Chr(13) & Chr(10))
            Next
            objWriter.Flush()
            objWriter.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Returns the path of the first entry with this ID, or an empty string when no entry matches.
    ''' </summary>
    Function get_path(ByVal IDm As String) As String
        For i As Long = 0 To imgArr.Count - 1
            If imgArr(i).ID = IDm Then
                Return imgArr(i).path
            End If
        Next
        Return ""
    End Function
#End Region

End Class
