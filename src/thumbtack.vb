' Holds a tagged item with an id, a 22-character data field, a numeric flag and two labels, and
' turns it to and from one encrypted string. salva writes fixed-width fields and length prefixes,
' and apri decrypts and reads them back in the same layout.
Imports System.Globalization
Public Class thumbtack
	Dim tmpcif As New Class_Cifrario
	Public id As String = Mid(RandomMD5(), 2, 4)
	Dim tmp As String
	Public data As String = "**********************"
	Public label1 As String = ""
	Public label2 As String = ""
	Public exUnix As Long
	Public t As Long
	Public flag As Decimal = 0
	Public Sub apri(ByVal tmp As String)
		tmp = tmpcif.AES_Decrypt(tmp, "<AES_KEY>")
		id = Mid(tmp, 1, 4)
		data = Mid(tmp, 5, 22)
    Dim culture_en_US As New System.Globalization.CultureInfo("en-US")
		' salva writes the flag as "0.000000" with a dot, so 1.5 fills this 8-character slot as
		' "1.500000".
		flag = Decimal.Parse( Mid(tmp, 27, 8) , culture_en_US)

    Dim l1, l2 As Short

		l1 = Mid(tmp, 35, 4)
		l2 = Mid(tmp, 39, 2)
		label2 = Mid(tmp, 41, l1)
		' The first length-prefixed section holds the exUnix text, and it lands in both label2 and
		' exUnix.
		exUnix = label2
		label1 = Mid(tmp, 41 + l1, l2)
	End Sub
	Function salva() As String
		tmp = id
		tmp += data
    tmp += Format(flag, "0.000000").Replace(",", ".")
		tmp += Format(Len(exUnix.ToString), "0000")
		tmp += Format(Len(label1), "00")
		tmp += CStr(exUnix)
		tmp += label1
		Return tmpcif.AES_Encrypt(tmp, "<AES_KEY>")
	End Function
	Function LabelGet() As String
		If label1 = "" Then Return "Null"
		Return label1
	End Function
	Function LabelGet2() As String
		Return label2
	End Function
End Class
