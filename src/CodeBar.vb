''' <summary>
''' Builds bar patterns as strings of '1' and '0' characters for EAN-13 and Code 39, and computes
''' the EAN-13 trailing check digit. For EAN-13, a 12-digit value gets its check digit from one of
''' the two weighted-sum routines. The 13 characters then go to EAN13_getBar, which refills the
''' shared Tables array itself before reading it. It emits the start guard, six left digits taken
''' from column A or B as chosen by the first digit, the middle guard, six right digits from column
''' C, and the end guard. Code39_getBar does not use Tables: it wraps the text in asterisks, appends
''' a nine-character pattern per character, and reports through its Boolean whether an unmapped
''' character stopped it.
''' </summary>
Public Class CodeBar
    ' ********************************************************
    ' * Provides Barcode-EAN13 , Code39 *
    ' *******************************************************

    ' * Check Digit Mod 10 (Used for EAN13)
    ' * Function to calculate trailing check sum
    ' * val_in - input variable of an appropriate length
    ' * It returns the check digit appended to val_in
    Public Function EAN13_CalculateCheckSum(ByRef val_in As String) As String
        ' Reads the first twelve characters right to left, from index 11 down to 0. Indices 11, 9,
        ' 7, 5, 3 and 1 go to the odd count, weighted 3, and indices 10, 8, 6, 4, 2 and 0 go to
        ' the even count, weighted 1. There is no handler here, so a string shorter than 12
        ' characters makes Chars throw out of this function. A non-digit character adds 0 because
        ' Val returns 0 for it.
        Dim iTmp, iLen, iOddCount, iEvenCount As Integer
        iEvenCount = 0
        iOddCount = 0
        ' iLen is the character index. It starts at the twelfth character and reaches 0 on the
        ' last of the 12 steps.
        iLen = 11

        For iTmp = 1 To 12
            ' Integer division matches floating division only for even iTmp. For 3, 3 \ 2 is 1 but
            ' 3 / 2 is 1.5, so odd steps fall to the Else branch.
            If (iTmp \ 2) = (iTmp / 2) Then 'Even Digit
                ' Val returns a Double that is narrowed back into the Integer sum, which is exact
                ' for single digits.
                iEvenCount = iEvenCount + Val(val_in.Chars(iLen))
            Else 'Odd Digit
                iOddCount = iOddCount + Val(val_in.Chars(iLen))
            End If
            iLen = iLen - 1
        Next

        Dim iTmp2 As Integer
        ' Example for "123456789012": the odd count is 2+4+6+8+0+2 = 22, tripled to 66, and the
        ' even count is 1+3+5+7+9+1 = 26, so the total is 92.
        iTmp2 = iEvenCount + (3 * iOddCount)
        ' For 92, 92 Mod 10 is 2 and 10 - 2 is 8, giving "1234567890128". The outer Mod 10 turns a
        ' remainder of 0 into the digit 0 rather than "10". Only the returned string carries the
        ' digit; val_in itself is not assigned, despite ByRef. Characters after index 11 are kept
        ' in the result but ignored by the sum.
        EAN13_CalculateCheckSum = val_in & CStr(((10 - (iTmp2 Mod 10)) Mod 10))
    End Function

    ' **** Function to validate trailing check sum
    ' **** val_in - input variable of the full UPC length; it is
    ' * passed back appended with the check digit
    ' * It returns a boolean indicating if the check was passed
    Public Function EAN13_CheckSum(ByRef val_in As String) As Boolean
        ' Same weighted sum as EAN13_CalculateCheckSum. Here the digit is appended into the
        ' caller's variable through ByRef, and the Boolean reports only whether the characters
        ' could be read.
        Dim iTmp, iLen, iOddCount, iEvenCount As Integer
        Dim i_total As Integer

        iEvenCount = 0
        iOddCount = 0
        iLen = 11

        ' If any step throws, for example Chars on a string shorter than 12 characters, the append
        ' below is skipped. val_in then stays exactly as passed and the function returns False.
        Try
            For iTmp = 1 To 12
                If (iTmp \ 2) = (iTmp / 2) Then 'Even Digit
                    iEvenCount = iEvenCount + Val(val_in.Chars(iLen))
                Else 'Odd Digit
                    iOddCount = iOddCount + Val(val_in.Chars(iLen))
                End If
                iLen = iLen - 1
            Next

            ' Example: for "400638133393" the weighted odd count is 3*23 = 69 and the even count
            ' is 20, so the total is 89 and the digit is (10 - 9) Mod 10 = 1.
            i_total = iEvenCount + (3 * iOddCount)
            ' This changes the caller's string, so calling the function twice on the same variable
            ' appends two digits.
            val_in = val_in & CStr(((10 - (i_total Mod 10)) Mod 10))
            ' True is returned whenever all twelve characters were read, whatever their values.
            EAN13_CheckSum = True
        Catch ex As Exception
            EAN13_CheckSum = False
        End Try
    End Function

    ' Structure that holds the Classes A,B and C Bars for Ean13 Encoding
    Private Tables(9) As Table

    ''' <summary>
    ''' One row per decimal digit, each holding three alternative seven-character patterns for that
    ''' digit.
    ''' </summary>
    Public Structure Table
        ''' <summary>
        ''' Used for left-half digits in the positions that the first digit of the code assigns to
        ''' A.
        ''' </summary>
        Dim EAN13_TabA As String
        ''' <summary>
        ''' Used for the remaining left-half positions; the first digit 0 never selects it.
        ''' </summary>
        Dim EAN13_TabB As String
        ''' <summary>
        ''' Used for every right-half digit, including the check digit.
        ''' </summary>
        Dim EAN13_TabC As String
    End Structure

    ' Fullfils the layer with the corrects Bars for A,B and C
    Public Sub EAN13_New()
        ' we have 10 kind of ean13 numbers each one be define with 3 classes
        Tables(0).EAN13_TabA = CStr("0001101")
        Tables(0).EAN13_TabB = CStr("0100111")
        Tables(0).EAN13_TabC = CStr("1110010")
        ' Rows are indexed by digit value, so Tables(1) serves the digit 1. Every pattern is seven
        ' characters, so each encoded digit adds exactly 7 to the output length.
        Tables(1).EAN13_TabA = CStr("0011001")
        Tables(1).EAN13_TabB = CStr("0110011")
        Tables(1).EAN13_TabC = CStr("1100110")
        Tables(2).EAN13_TabA = CStr("0010011")
        Tables(2).EAN13_TabB = CStr("0011011")
        Tables(2).EAN13_TabC = CStr("1101100")
        Tables(3).EAN13_TabA = CStr("0111101")
        Tables(3).EAN13_TabB = CStr("0100001")
        Tables(3).EAN13_TabC = CStr("1000010")
        Tables(4).EAN13_TabA = CStr("0100011")
        Tables(4).EAN13_TabB = CStr("0011101")
        Tables(4).EAN13_TabC = CStr("1011100")
        Tables(5).EAN13_TabA = CStr("0110001")
        Tables(5).EAN13_TabB = CStr("0111001")
        Tables(5).EAN13_TabC = CStr("1001110")
        Tables(6).EAN13_TabA = CStr("0101111")
        Tables(6).EAN13_TabB = CStr("0000101")
        Tables(6).EAN13_TabC = CStr("1010000")
        Tables(7).EAN13_TabA = CStr("0111011")
        Tables(7).EAN13_TabB = CStr("0010001")
        Tables(7).EAN13_TabC = CStr("1000100")
        Tables(8).EAN13_TabA = CStr("0110111")
        Tables(8).EAN13_TabB = CStr("0001001")
        Tables(8).EAN13_TabC = CStr("1001000")
        Tables(9).EAN13_TabA = CStr("0001011")
        Tables(9).EAN13_TabB = CStr("0010111")
        Tables(9).EAN13_TabC = CStr("1110100")
    End Sub

    ''' <summary>
    ''' Expects at least 13 characters, with the check digit already at index 12. Chars throws on
    ''' shorter input, and characters past index 12 are ignored. Valid input yields 95 characters: 3
    ''' for the start guard, 42 for the left half, 5 for the middle guard, 42 for the right half and
    ''' 3 for the end guard.
    ''' </summary>
    Public Function EAN13_getBar(ByVal m_BarcodeText As String) As String
        ' Refills the tables on every call, so callers never need to call EAN13_New first.
        EAN13_New()
        ' this string keeps the ean13 barcode pattern to return as string
        ' my ean13 start always with 101 because the start pattern begins with two bars with space between then
        Dim sBarCode As String = CStr("101")

        ' The first digit is not drawn as its own pattern. It only decides, for each of digits 1
        ' to 6, whether column A or B is used. A first character outside '0' to '9' matches no
        ' Case, so the left half is left out and the result shrinks to 53 characters.
        Select Case m_BarcodeText.Chars(0)
            Case "0"c
                ' The first digit 0 uses column A for all six left digits.
                For k As Integer = 1 To 6
                    ' The Double from Val serves as the array index. A non-digit maps to row 0,
                    ' and a digit always stays within 0 to 9.
                    sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                Next

            Case "1"c
                For k As Integer = 1 To 6
                    ' Position 1 is column A for every first digit. For first digit 1, positions
                    ' 1, 2 and 4 take A and positions 3, 5 and 6 take B, giving the order A A B A
                    ' B B.
                    If k = 1 Or k = 2 Or k = 4 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "2"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 2 Or k = 5 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "3"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 2 Or k = 6 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "4"c
                For k As Integer = 1 To 6
                    ' For first digit 4 the order is A B A A B B. Each Case below follows the same
                    ' rule: it names exactly three A positions, and the other three use B.
                    If k = 1 Or k = 3 Or k = 4 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "5"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 4 Or k = 5 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "6"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 5 Or k = 6 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "7"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 3 Or k = 5 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "8"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 3 Or k = 6 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next

            Case "9"c
                For k As Integer = 1 To 6
                    If k = 1 Or k = 4 Or k = 6 Then
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabA
                    Else
                        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(k))).EAN13_TabB
                    End If
                Next
        End Select

        ' middle guard pattern
        sBarCode = sBarCode & CStr("01010")

        ' Take digits 7 to 11, then the check digit below, and encode them All using the C Table
        For j As Integer = 7 To 11
            ' Right-half digits 7 to 11 always use column C, whatever the first digit is.
            sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(j))).EAN13_TabC
        Next

        ' The check digit is encoded as given, not recomputed. Obtain it beforehand with
        ' EAN13_CalculateCheckSum so that it matches the first twelve digits.
        sBarCode = sBarCode & Tables(Val(m_BarcodeText.Chars(12))).EAN13_TabC

        ' my stop code pattern for ean13 always end with 101 as well as a like start pattern of two bars with space between then ( 101 )
        sBarCode = sBarCode & CStr("101")

        ' Example length check: for the 13 characters "1234567890128", the result is 3 + 6*7 + 5 +
        ' 6*7 + 3 = 95 characters.
        Return sBarCode
    End Function

    ''' <summary>
    ''' Appends one nine-character pattern per character to tmp_gui, with patterns joined directly
    ''' and no separator. The return value is False when every character was encoded and True when
    ''' an unmapped character stopped the loop, so callers must read it as an error flag.
    ''' </summary>
    Public Function Code39_getBar(ByVal m_BarcodeText As String, ByRef tmp_gui As String) As Boolean
        ' Clears the ByRef output so that nothing from an earlier call or from the caller's
        ' variable stays at the front.
        tmp_gui = ""

        ' UCase lets lowercase letters match the uppercase Cases, and the added asterisks become
        ' the start and stop patterns. For example, "ab" becomes "*AB*", which is four patterns
        ' and 36 characters. An asterisk inside the text is encoded with the same pattern as the
        ' delimiters.
        m_BarcodeText = "*" & UCase(m_BarcodeText) & "*"

        ' Process Each Character
        For j As Long = 1 To Len(m_BarcodeText)
            ' Get Character
            ' *** Determine & Process the Appropriate Case
            Select Case Mid(m_BarcodeText, j, 1)
                ' *************************************************
                ' INST: Digit numerico 0
                ' *************************************************
                Case "0" : tmp_gui = tmp_gui & "111001011"
                ' *************************************************
                ' INST: Digit numerico 1
                ' *************************************************
                Case "1" : tmp_gui = tmp_gui & "011011110"
                ' *************************************************
                ' INST: Digit numerico 2
                ' *************************************************
                Case "2" : tmp_gui = tmp_gui & "110011110"
                ' *************************************************
                ' INST: Digit numerico 3
                ' *************************************************
                Case "3" : tmp_gui = tmp_gui & "010011111"
                ' *************************************************
                ' INST: Digit numerico 4
                ' *************************************************
                Case "4" : tmp_gui = tmp_gui & "111001110"
                ' *************************************************
                ' INST: Digit numerico 5
                ' *************************************************
                Case "5" : tmp_gui = tmp_gui & "011001111"
                ' *************************************************
                ' INST: Digit numerico 6
                ' *************************************************
                Case "6" : tmp_gui = tmp_gui & "110001111"
                ' *************************************************
                ' INST: Digit numerico 7
                ' *************************************************
                Case "7" : tmp_gui = tmp_gui & "111011010"
                ' *************************************************
                ' INST: Digit numerico 8
                ' *************************************************
                Case "8" : tmp_gui = tmp_gui & "011011011"
                ' *************************************************
                ' INST: Digit numerico 9
                ' *************************************************
                Case "9" : tmp_gui = tmp_gui & "110011011"
                ' *************************************************
                ' INST: Letra A
                ' *************************************************
                Case "A" : tmp_gui = tmp_gui & "011110110"
                ' *************************************************
                ' INST: Letra B
                ' *************************************************
                Case "B" : tmp_gui = tmp_gui & "110110110"
                ' *************************************************
                ' INST: Letra C
                ' *************************************************
                Case "C" : tmp_gui = tmp_gui & "010110111"
                ' *************************************************
                ' INST: Letra D
                ' *************************************************
                Case "D" : tmp_gui = tmp_gui & "111100110"
                ' *************************************************
                ' INST: Letra E
                ' *************************************************
                Case "E" : tmp_gui = tmp_gui & "011100111"
                ' *************************************************
                ' INST: Letra F
                ' *************************************************
                Case "F" : tmp_gui = tmp_gui & "110100111"
                ' *************************************************
                ' INST: Letra G
                ' *************************************************
                Case "G" : tmp_gui = tmp_gui & "111110010"
                ' *************************************************
                ' INST: Letra H
                ' *************************************************
                Case "H" : tmp_gui = tmp_gui & "011110011"
                ' *************************************************
                ' INST: Letra I
                ' *************************************************
                Case "I" : tmp_gui = tmp_gui & "110110011"
                ' *************************************************
                ' INST: Letra J
                ' *************************************************
                Case "J" : tmp_gui = tmp_gui & "111100011"
                ' *************************************************
                ' INST: Letra K
                ' *************************************************
                Case "K" : tmp_gui = tmp_gui & "011111100"
                ' *************************************************
                ' INST: Letra L
                ' *************************************************
                Case "L" : tmp_gui = tmp_gui & "110111100"
                ' *************************************************
                ' INST: Letra M
                ' *************************************************
                Case "M" : tmp_gui = tmp_gui & "010111101"
                ' *************************************************
                ' INST: Letra N
                ' *************************************************
                Case "N" : tmp_gui = tmp_gui & "111101100"
                ' *************************************************
                ' INST: Letra O
                ' *************************************************
                Case "O" : tmp_gui = tmp_gui & "011101101"
                ' *************************************************
                ' INST: Letra P
                ' *************************************************
                Case "P" : tmp_gui = tmp_gui & "110101101"
                ' *************************************************
                ' INST: Letra Q
                ' *************************************************
                Case "Q" : tmp_gui = tmp_gui & "111111000"
                ' *************************************************
                ' INST: Letra R
                ' *************************************************
                Case "R" : tmp_gui = tmp_gui & "011111001"
                ' *************************************************
                ' INST: Letra S
                ' *************************************************
                Case "S" : tmp_gui = tmp_gui & "110111001"
                ' *************************************************
                ' INST: Letra T
                ' *************************************************
                Case "T" : tmp_gui = tmp_gui & "111101001"
                ' *************************************************
                ' INST: Letra U
                ' *************************************************
                Case "U" : tmp_gui = tmp_gui & "001111110"
                ' *************************************************
                ' INST: Letra V
                ' *************************************************
                Case "V" : tmp_gui = tmp_gui & "100111110"
                ' *************************************************
                ' INST: Letra W
                ' *************************************************
                Case "W" : tmp_gui = tmp_gui & "000111111"
                ' *************************************************
                ' INST: Letra X
                ' *************************************************
                Case "X" : tmp_gui = tmp_gui & "101101110"
                ' *************************************************
                ' INST: Letra Y
                ' *************************************************
                Case "Y" : tmp_gui = tmp_gui & "001101111"
                ' *************************************************
                ' INST: Letra Z
                ' *************************************************
                Case "Z" : tmp_gui = tmp_gui & "100101111"
                ' *************************************************
                ' INST: Carácter especial -
                ' *************************************************
                Case "-" : tmp_gui = tmp_gui & "101111010"
                ' *************************************************
                ' INST: Carácter especial .
                ' *************************************************
                Case "." : tmp_gui = tmp_gui & "001111011"
                ' *************************************************
                ' INST: Carácter especial (espacio)
                ' *************************************************
                Case " " : tmp_gui = tmp_gui & "100111011"
                ' *************************************************
                ' INST: Carácter especial $
                ' *************************************************
                Case "$" : tmp_gui = tmp_gui & "101010111"
                ' *************************************************
                ' INST: Carácter especial /
                ' *************************************************
                Case "/" : tmp_gui = tmp_gui & "101011101"
                ' *************************************************
                ' INST: Carácter especial +
                ' *************************************************
                Case "+" : tmp_gui = tmp_gui & "101110101"
                ' *************************************************
                ' INST: Carácter especial %
                ' *************************************************
                Case "%" : tmp_gui = tmp_gui & "111010101"
                ' *************************************************
                ' INST: Carácter de inicio y final de codigo
                ' *************************************************
                Case "*" : tmp_gui = tmp_gui & "101101011"
                ' Any character outside the listed set, such as '#', returns at once. tmp_gui then
                ' holds only the patterns for the characters before it, including the leading
                ' asterisk, and has no stop pattern.
                Case Else : Return True
            End Select
        Next j

        ' Reached only when every character matched. Empty input still yields "**", which gives 18
        ' characters and False.
        Return False
    End Function

End Class
