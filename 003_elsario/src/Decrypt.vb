Public Class Decrypt
	Private mtEncryptedArray As String()
	Private mtEncryptedString As String
	Private meInputType As InputType

	Private Enum InputType
		None
		AsArray
		AsString
	End Enum

	Public Sub New()
		EncryptedArray = Nothing
		EncryptedString = ""
		meInputType = InputType.None
	End Sub

	Public Sub New(ByVal EncryptedString As [String])
		EncryptedArray = Nothing
		Me.EncryptedString = EncryptedString
		meInputType = InputType.AsString
	End Sub

	Public Sub New(ByVal EncryptedArray As String())
		Me.EncryptedArray = EncryptedArray
		EncryptedString = ""
		meInputType = InputType.AsArray
	End Sub

	Public Property EncryptedArray() As String()
		Get
			Return mtEncryptedArray
		End Get
		Set(ByVal value As String())
			If value Is Nothing Then
				mtEncryptedArray = New String(-1) {}
				meInputType = InputType.None
			Else
				Me.mtEncryptedArray = value
				meInputType = InputType.AsArray
			End If
		End Set
	End Property

	Public Property EncryptedString() As String
		Get
			Return mtEncryptedString
		End Get
		Set(ByVal value As String)
			If value = Nothing OrElse value.Length <= 0 Then
				mtEncryptedString = ""
				meInputType = InputType.None
			Else
				Me.mtEncryptedString = value
				meInputType = InputType.AsString
			End If

		End Set
	End Property

	Public ReadOnly Property PlainText() As String
		Get
			Dim XString As [String] = ""

			Select Case meInputType
				Case InputType.AsArray
					XString = DecryptedString(mtEncryptedArray)
					Exit Select
				Case InputType.AsString
					XString = DecryptedString(mtEncryptedString)
					Exit Select
			End Select
			Return XString
		End Get
	End Property

	Private Function DecryptedString(ByVal OldString As String()) As [String]
		Dim StringCount As Integer
		Dim XString As [String] = ""

		For StringCount = 0 To OldString.GetUpperBound(0)
			XString += DecryptChunk(OldString(StringCount))
		Next
		Return XString
	End Function

	Private Function DecryptedString(ByVal OldString As String) As [String]
		Dim StringIndex As Integer
		Dim XString As [String] = ""

		For StringIndex = 0 To OldString.Length - 1 Step 28
			XString += DecryptChunk(OldString.Substring(StringIndex, 28))
		Next
		Return XString
	End Function

	Private Function DecryptChunk(ByVal OldString As String) As [String]
		Dim Startindex As Integer
		Dim istart As Integer
		Dim mtTemp As String = ""

		istart = Asc(OldString.Substring(0, 1)) - 33

		For i As Integer = 1 To istart
			Select Case i
				Case 1
					Startindex = 25
					Exit Select
				Case 2
					Startindex = 24
					Exit Select
				Case 3
					Startindex = 22
					Exit Select
				Case 4
					Startindex = 19
					Exit Select
				Case 5
					Startindex = 18
					Exit Select
				Case 6
					Startindex = 16
					Exit Select
				Case 7
					Startindex = 13
					Exit Select
				Case 8
					Startindex = 12
					Exit Select
				Case 9
					Startindex = 10
					Exit Select
				Case 10
					Startindex = 7
					Exit Select
				Case 11
					Startindex = 6
					Exit Select
				Case 12
					Startindex = 4
					Exit Select
			End Select

			mtTemp += ChrW((159 - AscW(OldString.Substring(Startindex - 1, 1))) And &HFFFF)
		Next
		Return mtTemp
	End Function
End Class
