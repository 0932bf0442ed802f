''' <summary>
''' Shared helpers: date checks and day counts, line and hyphen cleanup of text, MD5 hashes of
''' strings and files, random strings, Unix-time conversion, and fixed-width string forms of
''' rectangles and fonts. cdtset checks two dates against the Julian calendar before October 1582
''' and the Gregorian one after it, and cd turns such a pair into a signed day difference.
''' filtroASCII and filtro consume their input one character at a time through strsub, which
''' shortens a ByRef string until it is empty. Rect2str/str2Rect and font2str/str2font are pairs,
''' and each reader depends on the exact field widths its writer produces.
''' </summary>
Module ModuleExterne

    Private bool_ID As Boolean = False
    Private tmp_hask As String

    ''' <summary>
    ''' Returns False as soon as either date breaks a rule: the day limits of 31- and 30-day months,
    ''' February by the Gregorian leap rule after 1582 and the four-year rule before it, a month
    ''' outside 1 to 12, or 5 to 14 October 1582, the days skipped at the switch.
    ''' </summary>
    Function cdtset(ByVal day1 As Integer, ByVal month1 As Integer, ByVal year1 As Integer, ByVal day2 As Integer, ByVal month2 As Integer, ByVal year2 As Integer) As Boolean

        If (((day1 > 31) Or (day1 < 1)) And ((month1 = 1) Or (month1 = 3) Or (month1 = 5) Or (month1 = 7) Or (month1 = 8) Or (month1 = 10) Or (month1 = 12))) Or (((day2 > 31) Or (day2 < 1)) And ((month2 = 1) Or (month2 = 3) Or (month2 = 5) Or (month2 = 7) Or (month2 = 8) Or (month2 = 10) Or (month2 = 12))) Then Return False

        If (((day1 > 30) Or (day1 < 1)) And ((month1 = 4) Or (month1 = 6) Or (month1 = 9) Or (month1 = 11))) Or (((day2 > 30) Or (day2 < 1)) And ((month2 = 4) Or (month2 = 6) Or (month2 = 9) Or (month2 = 11))) Then Return False

        ' A century year is a leap year only when divisible by 400, so 29 February 1900 fails here
        ' and 29 February 2000 passes.
        If ((day1 > 28) Or (day1 < 1)) And year1 > 1582 And (month1 = 2) And (((year1 Mod 4) <> 0) Or (((year1 Mod 100) = 0) And ((year1 Mod 400) <> 0))) Then
            Return False
        Else
            If ((day1 > 28) Or (day1 < 1)) And year1 < 1582 And (month1 = 2) And ((year1 Mod 4) <> 0) Then Return False
        End If

        If (((day2 > 28) Or (day2 < 1)) And year2 > 1582 And (month2 = 2) And (((year2 Mod 4) <> 0) Or (((year2 Mod 100) = 0) And ((year2 Mod 400) <> 0)))) Or (((day2 > 28) Or (day2 < 1)) And year2 < 1582 And (month2 = 2) And ((year2 Mod 4) <> 0)) Then
            Return False
        End If

        If ((day1 > 29) Or (day1 < 1)) And month1 = 2 Or (((day2 > 29) Or (day2 < 1)) And month2 = 2) Then Return False
        If (month1 > 12) Or (month1 < 1) Or (month2 > 12) Or (month2 < 1) Then Return False
        If (year1 = 1582 And month1 = 10 And day1 > 4 And day1 < 15) Or (year2 = 1582 And month2 = 10 And day2 > 4 And day2 < 15) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Returns the Julian Day Number of the second date minus that of the first, positive when the
    ''' second is later. Each date uses the Julian formula up to 4 October 1582 and the Gregorian
    ''' one from 15 October, hence one branch per combination.
    ''' </summary>
    Function cd(ByVal day1 As Integer, ByVal month1 As Integer, ByVal year1 As Integer, ByVal day2 As Integer, ByVal month2 As Integer, ByVal year2 As Integer) As Long

        ' yV is 1 for January and February and 0 otherwise, so years start in March: m runs from 0
        ' for March to 11 for February, and a leap day falls at the end.
        Dim yV1 As Long = Math.Floor((14 - month1) / 12)
        Dim yV2 As Long = Math.Floor((14 - month2) / 12)
        Dim a1 As Long = year1 + 4800 - yV1
        Dim m1 As Long = month1 + 12 * yV1 - 3
        Dim a2 As Long = year2 + 4800 - yV2
        Dim m2 As Long = month2 + 12 * yV2 - 3
        Dim jdn1 As Long
        Dim jdn2 As Long

        ' If either date lies in 5 to 14 October 1582, no branch matches, both numbers stay 0 and
        ' the result is 0.
        If (year1 < 1582 Or year1 = 1582 And month1 < 10 Or year1 = 1582 And month1 = 10 And day1 < 5) And (year2 < 1582 Or year2 = 1582 And month2 < 10 Or year2 = 1582 And month2 = 10 And day2 < 5) Then

            jdn1 = day1 + Math.Floor(((153 * m1) + 2) / 5) + (a1 * 365) + Math.Floor(a1 / 4) - 32083
            jdn2 = day2 + Math.Floor(((153 * m2) + 2) / 5) + (a2 * 365) + Math.Floor(a2 / 4) - 32083

        End If

        If (year1 < 1582 Or year1 = 1582 And month1 < 10 Or year1 = 1582 And month1 = 10 And day1 < 5) And (year2 > 1582 Or year2 = 1582 And month2 > 10 Or year2 = 1582 And month2 = 10 And day2 > 14) Then

            jdn1 = day1 + Math.Floor(((153 * m1) + 2) / 5) + (a1 * 365) + Math.Floor(a1 / 4) - 32083
            jdn2 = day2 + Math.Floor(((153 * m2) + 2) / 5) + (a2 * 365) + Math.Floor(a2 / 4) - Math.Floor(a2 / 100) + Math.Floor(a2 / 400) - 32045

        End If

        If (year1 > 1582 Or year1 = 1582 And month1 > 10 Or year1 = 1582 And month1 = 10 And day1 > 14) And (year2 < 1582 Or year2 = 1582 And month2 < 10 Or year2 = 1582 And month2 = 10 And day2 < 5) Then

            jdn1 = day1 + Math.Floor(((153 * m1) + 2) / 5) + (a1 * 365) + Math.Floor(a1 / 4) - Math.Floor(a1 / 100) + Math.Floor(a1 / 400) - 32045
            jdn2 = day2 + Math.Floor(((153 * m2) + 2) / 5) + (a2 * 365) + Math.Floor(a2 / 4) - 32083

        End If

        If (year1 > 1582 Or year1 = 1582 And month1 > 10 Or year1 = 1582 And month1 = 10 And day1 > 14) And (year2 > 1582 Or year2 = 1582 And month2 > 10 Or year2 = 1582 And month2 = 10 And day2 > 14) Then

            ' For 1 January 2000: a = 6799, m = 10, and 1 + 306 + 2481635 + 1699 - 67 + 16 - 32045
            ' = 2451545; 2 January gives one more, a difference of 1.
            jdn1 = day1 + Math.Floor(((153 * m1) + 2) / 5) + (a1 * 365) + Math.Floor(a1 / 4) - Math.Floor(a1 / 100) + Math.Floor(a1 / 400) - 32045
            jdn2 = day2 + Math.Floor(((153 * m2) + 2) / 5) + (a2 * 365) + Math.Floor(a2 / 4) - Math.Floor(a2 / 100) + Math.Floor(a2 / 400) - 32045

        End If

        Return jdn2 - jdn1

    End Function

    ''' <summary>
    ''' Strips one thing per call: a leading space, or else one trailing line ending. The
    ''' two-character endings are tested before a lone CR or LF so that both characters of a pair go
    ''' together.
    ''' </summary>
    Function text_pul(ByVal i As String) As String

        If Mid(i, 1, 1) = " " Then Return Mid(i, 2)
        If Right(i, 2) = vbCrLf Then Return Left(i, Len(i) - 2)
        If Right(i, 2) = vbLf & vbCr Then Return Left(i, Len(i) - 2)
        If Right(i, 1) = vbCr Then Return Left(i, Len(i) - 1)
        If Right(i, 1) = vbLf Then Return Left(i, Len(i) - 1)

        Return i
    End Function

    ''' <summary>
    ''' Judges the type from the file's first bytes, not its extension; a file shorter than a
    ''' signature leaves zero bytes in the buffer and gives an empty string.
    ''' </summary>
    Function tip_img(ByVal path As String) As String

        Dim b(8) As Byte
        Dim sr1 As System.IO.StreamReader

        sr1 = New System.IO.StreamReader(path)
        sr1.BaseStream.Read(b, 0, 8)
        sr1.Close()

        If b(0) = &H89 And b(1) = &H50 And b(2) = &H4E And b(3) = &H47 Then Return "png"
        If b(0) = &HFF And b(1) = &HD8 And b(2) = &HFF Then Return "jpg"

        Return ""

    End Function

    Function GetFileName(ByVal path As String) As String
        Return System.IO.Path.GetFileName(path)
    End Function

    Function GetFullPath(ByVal path As String) As String
        Return System.IO.Path.GetFullPath(path)
    End Function

    Function GetDirectoryName(ByVal path As String) As String
        Return System.IO.Path.GetDirectoryName(path)
    End Function

    Function GetExt(ByVal path As String) As String
        Return System.IO.Path.GetExtension(path)
    End Function

    Function RandomStr(ByVal len_str As Short, ByVal prefix As String)
        Return prefix & RandomStr(len_str)
    End Function

    ''' <summary>
    ''' The hash is stored in rand_str and mixed into the next call's input along with 25 fresh
    ''' random characters, so each value chains on the previous one; the result is 32 lowercase hex
    ''' digits.
    ''' </summary>
    Function RandomMD5() As String

        Dim Random_str As String = RandomStr(25)
        Dim MD5 As System.Security.Cryptography.MD5CryptoServiceProvider
        Dim b() As Byte
        Dim x As Byte
        Dim str_hash As String

        MD5 = New System.Security.Cryptography.MD5CryptoServiceProvider
        'calcolo l'hash MD5 del testo
        b = System.Text.Encoding.ASCII.GetBytes(Random_str & rand_str)
        b = MD5.ComputeHash(b)
        'visualizzazione dell'hash
        str_hash = Nothing
        For Each x In b
            str_hash += x.ToString("x2")
        Next


        rand_str = str_hash

        Return str_hash

    End Function

    Function RandomStr(ByVal len_str As Short)

        ' Static keeps one Random for the whole run, so calls close together don't each get a
        ' fresh clock-seeded generator that could repeat the same sequence.
        Static z As Random = New Random()
        Dim Char_set As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
        Dim Random_str As String = ""
        Dim Rand As Integer

        For N As Integer = 1 To len_str
            ' The upper bound is exclusive, so Rand runs 1 to 36, matching Mid's 1-based
            ' positions.
            Rand = z.Next(1, Len(Char_set) + 1)
            Random_str = Random_str & Mid(Char_set, Rand, 1)
        Next

        Return Random_str

    End Function

    ''' <summary>
    ''' Hashes the file through a stream and leaves it readable to others meanwhile; unlike
    ''' MD5HashStr and RandomMD5, the hex digits here are uppercase.
    ''' </summary>
    Function GetMD5(ByVal filePath As String)
        Dim MD5 As System.Security.Cryptography.MD5CryptoServiceProvider
        Dim b() As Byte
        Dim s As New System.Text.StringBuilder
        Dim x As Byte
        Dim str_hash As String
        Dim fs As System.IO.FileStream

        MD5 = New System.Security.Cryptography.MD5CryptoServiceProvider
        'calcolo l'hash MD5 del file
        fs = New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 8192)
        MD5.ComputeHash(fs)
        fs.Close()
        b = MD5.Hash
        'visualizzazione dell'hash
        For Each x In b
            s.Append(String.Format("{0:X2}", x))
        Next

        str_hash = s.ToString()
        Return str_hash

    End Function

    Function MD5HashStr(ByVal value As String) As String
        ' cript string
        Dim MD5 As System.Security.Cryptography.MD5CryptoServiceProvider
        Dim b() As Byte
        Dim x As Byte
        Dim str_hash As String

        MD5 = New System.Security.Cryptography.MD5CryptoServiceProvider
        'calcolo l'hash MD5 del testo
        b = System.Text.Encoding.ASCII.GetBytes(value)
        b = MD5.ComputeHash(b)
        'visualizzazione dell'hash
        str_hash = Nothing
        For Each x In b
            str_hash += x.ToString("x2")
        Next

        Return str_hash

    End Function

    ''' <summary>
    ''' Val reads the leading number, so non-numeric text gives 0, which is 1 January 1970; no
    ''' time-zone conversion is made.
    ''' </summary>
    Function UnixToTime(ByVal strUnixTime As String) As DateTime
        Dim Rdtm As DateTime
        'From
        Rdtm = DateAdd(DateInterval.Second, Val(strUnixTime), New Date(1970, 1, 1, 0, 0, 0))
        Return Rdtm
    End Function
    ''' <summary>
    ''' Gives whole seconds since 1970, padded to at least ten digits: one hour after the epoch
    ''' gives "0000003600".
    ''' </summary>
    Function TimeToUnix(ByVal dteDate As Date) As String
        Dim Rstr As String
        'To
        Rstr = Format(DateDiff(DateInterval.Second, New Date(1970, 1, 1, 0, 0, 0), dteDate), "0000000000")
        Return Rstr
    End Function

    ''' <summary>
    ''' Drops the first e characters in place: "abcdef" with 2 becomes "cdef"; when e reaches the
    ''' length, the string becomes empty.
    ''' </summary>
    Sub Ri(ByRef str As String, ByVal e As Short)

        If Len(str) <= e Then
            str = ""
        Else
            str = Mid(str, e + 1)
        End If

    End Sub

    ''' <summary>
    ''' Replaces each line ending with the character of code 21: only LF when os is "Unix",
    ''' otherwise only CRLF pairs, which leaves a lone LF untouched.
    ''' </summary>
    Function NormalizzazioneTS(ByVal t As String) As String

        If os = "Unix" Then
            Return Replace(t, vbLf, Chr(21))
        Else
            Return Replace(t, vbCrLf, Chr(21))
        End If

    End Function
    ''' <summary>
    ''' Equal values fall through to the default return value, False.
    ''' </summary>
    Function max_bool(ByVal v1 As Long, ByVal v2 As Long) As Boolean
        If v1 > v2 Then Return True
        If v1 < v2 Then Return False

    End Function

    ''' <summary>
    ''' An unknown letter gives an empty string instead of an object, so the result is typed Object
    ''' and callers must check what they got.
    ''' </summary>
    Function tipo2obj(ByVal tipo As Char)

        If tipo = "L" Then
            Return New Latino_r
        End If

        If tipo = "G" Then
            Return New Greco_r
        End If

        If tipo = "F" Then
            Return New Frazione_r
        End If

        If tipo = "P" Then
            Return New Potenza_r
        End If

        If tipo = "R" Then
            Return New Radice_r
        End If

        Return ""

    End Function


    Function Rect2str(ByVal r As Rectangle) As String
        Dim rstr As String

        ' Each field is three characters, 12 in all, and str2Rect reads them at fixed positions.
        ' A value above 999 or below -99 widens its field and shifts the rest.
        rstr = Format(r.X, "000;-00")
        rstr = rstr & Format(r.Y, "000;-00")
        rstr = rstr & Format(r.Width, "000;-00")
        rstr = rstr & Format(r.Height, "000;-00")

        Return rstr

    End Function

    ''' <summary>
    ''' Reads Rect2str's fixed fields: a rectangle at 5, -3 sized 120 by 40 is "005-03120040" and
    ''' parses back to those four values.
    ''' </summary>
    Function str2Rect(ByVal s As String) As Rectangle
        Dim r As Rectangle

        r.X = CInt(Mid(s, 1, 3))
        r.Y = CInt(Mid(s, 4, 3))
        r.Width = CInt(Mid(s, 7, 3))
        r.Height = CInt(Mid(s, 10, 3))

        Return r
    End Function

    ''' <summary>
    ''' Writes a two-digit name length, the name, the size rounded to three digits and the style
    ''' flags as two digits: Arial 12 bold gives "05Arial01201".
    ''' </summary>
    Function font2str(ByVal f As Drawing.Font) As String
        Dim i As Long
        Dim rstr As String

        rstr = Format(Len(f.Name), "00") & f.Name
        rstr = rstr & Format(f.Size, "000")

        i = f.Style

        rstr = rstr & Format(i, "00")

        Return rstr

    End Function

    Function str2font(ByVal s As String) As Drawing.Font
        Dim f As Drawing.Font
        Dim fn As String
        Dim fs As Long, fst As Long

        ' The length prefix locates the later fields: in "05Arial01201" the name is characters 3
        ' to 7, the size "012" and the style "01".
        Dim l As Long = CLng(Mid(s, 1, 2))
        fn = Mid(s, 3, l)
        fs = CLng(Mid(s, 3 + l, 3))
        fst = CLng(Mid(s, 6 + l, 2))

        ' The font is rebuilt in pixels with a whole-number size, whatever the source font used.
        f = New Font(fn, fs, fst, Drawing.GraphicsUnit.Pixel)

        Return f

    End Function

    ''' <summary>
    ''' Keeps characters from code 32 up, plus LF and CR; an empty input makes one pass whose
    ''' vbNullChar, code 0, is dropped.
    ''' </summary>
    Function filtroASCII(ByVal srt As String) As String

        Dim t As Char = ""
        Dim q As String = ""

        Do
            t = strsub(srt)
            If Asc(t) >= 32 Or Asc(t) = 10 Or Asc(t) = 13 Then q = q & t
        Loop Until srt = ""

        Return q

    End Function

    ''' <summary>
    ''' Removes one leading space, then one trailing space, CR or LF, then a trailing CRLF: "ab"
    ''' &amp; vbCrLf &amp; " " becomes "ab".
    ''' </summary>
    Function filtro_spazio(ByVal srt As String) As String
        Dim ass As Char

        If Mid(srt, 1, 1) = " " Then srt = Mid(srt, 2)

        ass = CChar(Right(srt, 1))

        If ass = " " Or ass = vbLf Or ass = vbCr Then srt = Left(srt, Len(srt) - 1)
        If Right(srt, 2) = vbCrLf Then srt = Left(srt, Len(srt) - 2)

        Return srt

    End Function


    ''' <summary>
    ''' Rejoins words hyphenated across lines: line breaks become tabs so that a hyphen ending a
    ''' line goes with its break, and "co-" &amp; vbCrLf &amp; "operate" gives "cooperate". Tabs
    ''' become CRLF at the end, including any tab that was in the input.
    ''' </summary>
    Function filtro(ByVal srt As String) As String

        Dim t As Char = ""
        Dim q As String = ""
        Dim pri As Boolean, sec As Boolean

        srt = srt.Replace(vbCrLf, vbTab)
        srt = srt.Replace(vbLf, vbTab)
        srt = srt.Replace(vbCr, vbTab)

        srt = srt.Replace("-" & vbTab, "")

        Do

            t = strsub(srt)

            ' A hyphen or soft hyphen (code 173) between two ASCII letters is dropped, so
            ' "well-known" becomes "wellknown"; one beside a non-letter, as in "a - b", stays.
            If (t = "-") Or (t = Chr(173)) Then
                Dim ch As Char

                ch = CChar(Left(srt, 1))
                pri = Not strtest(ch, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz")
                ch = CChar(Right(q, 1))
                sec = Not strtest(ch, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz")

                If pri Or sec Then q = q & t

            ElseIf t <> vbNullChar Then
                ' The vbNullChar that strsub gives for an empty input is not text.
                q = q & t
            End If

        Loop Until srt = ""

        q = q.Replace(vbTab, vbCrLf)

        Return q

    End Function


    Function strtest(ByRef c As Char, ByVal t As String) As Boolean

        If t.IndexOf(c) > -1 Then Return True

    End Function

    ''' <summary>
    ''' Removes and returns the first character, shortening the caller's variable; on an empty
    ''' string it returns vbNullChar.
    ''' </summary>
    Function strsub(ByRef str As String) As Char

        If Len(str) = 0 Then
            strsub = vbNullChar
            str = ""
        Else
            strsub = CChar(Mid(str, 1, 1))
            str = Mid(str, 2)
        End If

    End Function

End Module
