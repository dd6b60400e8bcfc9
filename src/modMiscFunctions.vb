' Converts a hexadecimal string of one or two characters into its 0–255 value, and converts
' between strings and byte arrays. Hex2Dec returns 999 for any input it cannot read. The two byte
' helpers use different encodings: UTF-16 when decoding and UTF-8 when encoding.
Option Strict Off
Option Explicit On

Module modMiscFunctions

	''' <summary>
	''' Only digits and uppercase A–F are accepted. A lowercase letter falls to Case Else and
	''' returns 999.
	''' </summary>
	Function Hex2Dec(ByVal hex As String) As Integer
		Dim upperByteTotal, lowerByteTotal, total As Integer
		Dim upperByte, lowerByte As Char
		
        upperByteTotal = 0
        lowerByteTotal = 0
        total = 0
		' A single digit is padded with a leading zero, so "A" becomes "0A" and yields 10.
		If hex.Length = 1 Then
			hex = "0" & hex
		Else
			If hex.Length = 0 Then
				' 999 cannot be a real result, since valid output is always 0–255.
				Return 999
			ElseIf hex.Length > 2 Then 
				Return 999
			End If
		End If
		
		upperByte = hex.Chars(0)
		lowerByte = hex.Chars(1)
		
		Select Case upperByte
			Case "0"
				upperByteTotal = 0
			Case "1"
				upperByteTotal = 16
			Case "2"
				upperByteTotal = 32
			Case "3"
				upperByteTotal = 48
			Case "4"
				upperByteTotal = 64
			Case "5"
				upperByteTotal = 80
			Case "6"
				upperByteTotal = 96
			Case "7"
				upperByteTotal = 112
			Case "8"
				upperByteTotal = 128
			Case "9"
				upperByteTotal = 144
			Case "A"
				upperByteTotal = 160
			Case "B"
				upperByteTotal = 176
			Case "C"
				upperByteTotal = 192
			Case "D"
				upperByteTotal = 208
			Case "E"
				upperByteTotal = 224
			Case "F"
				upperByteTotal = 240
			Case Else
				Return 999
		End Select
		
		
		Select Case lowerByte
			Case "0"
				lowerByteTotal = 0
			Case "1"
				lowerByteTotal = 1
			Case "2"
				lowerByteTotal = 2
			Case "3"
				lowerByteTotal = 3
			Case "4"
				lowerByteTotal = 4
			Case "5"
				lowerByteTotal = 5
			Case "6"
				lowerByteTotal = 6
			Case "7"
				lowerByteTotal = 7
			Case "8"
				lowerByteTotal = 8
			Case "9"
				lowerByteTotal = 9
			Case "A"
				lowerByteTotal = 10
			Case "B"
				lowerByteTotal = 11
			Case "C"
				lowerByteTotal = 12
			Case "D"
				lowerByteTotal = 13
			Case "E"
				lowerByteTotal = 14
			Case "F"
				lowerByteTotal = 15
			Case Else
				Return 999
		End Select
		
		' Example: "3F" gives 48 + 15 = 63.
		total = upperByteTotal + lowerByteTotal
		
		Return total
		
	End Function
	
	
	''' <summary>
	''' Reads two bytes per UTF-16 little-endian code unit.
	''' </summary>
	Private Function UnicodeBytesToString(ByVal bytes() As Byte) As String
		Return System.Text.Encoding.Unicode.GetString(bytes)
	End Function
	
	
	''' <summary>
	''' Encodes as UTF-8, so passing the result to UnicodeBytesToString does not give the original
	''' string back.
	''' </summary>
	Function StrToByteArray(ByVal str As String) As Byte()
		Dim encoding As New System.Text.UTF8Encoding()
		Return encoding.GetBytes(str)
	End Function
End Module
