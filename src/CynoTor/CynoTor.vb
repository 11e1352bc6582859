''' <summary>
''' Checks a key string made of the constructor's prefix followed by four four-character numeric
''' groups. A key passes only when all four groups sum to 9998, the first pair sums to total1 and
''' the second pair sums to total2, so no key can pass unless total1 plus total2 equals 9998.
''' </summary>
Public Class CynoTor
	Private preString As String
	Private Const KEY_TOTAL As Integer = 9998
	Private total1 As Integer
	Private total2 As Integer

	Public Sub New(ByVal appStr As String, ByVal value1 As Integer, ByVal value2 As Integer)
		preString = appStr
		total1 = value1
		total2 = value2
	End Sub

	Public Function VerifyKey(ByVal key As String) As Boolean
		' The exact length keeps all four Substring calls within range.
		If key.Length <> preString.Length + 16 Then
			Return False
		End If
		
		If key.Substring(0, preString.Length) <> preString Then
			Return False
		End If
		
		Dim substring1, substring2, substring3, substring4 As String
		Dim marker As Integer = preString.Length
		
		substring1 = key.Substring(marker + 0, 4)
		substring2 = key.Substring(marker + 4, 4)
		substring3 = key.Substring(marker + 8, 4)
		substring4 = key.Substring(marker + 12, 4)
		
		Try
			Dim numeric1, numeric2, numeric3, numeric4 As Integer
			numeric1 = Convert.ToInt32(substring1)
			numeric2 = Convert.ToInt32(substring2)
			numeric3 = Convert.ToInt32(substring3)
			numeric4 = Convert.ToInt32(substring4)
			' For example, groups 1234, 5678, 1000 and 2086 give pairs of 6912 and 3086, which
			' total 9998.
			If (numeric1 + numeric2 + numeric3 + numeric4 = KEY_TOTAL And numeric1 + numeric2 = total1 And numeric3 + numeric4 = total2) Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			' If the substrings are not numeric then return false
			Return False
		End Try
	End Function
End Class
