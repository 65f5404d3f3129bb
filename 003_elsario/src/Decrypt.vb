''' <summary>
''' Recovers text from the 28-character chunks that Encrypt produces. It accepts either one joined
''' string or an array of separate chunks. Whichever input property was set last decides
''' meInputType, and PlainText reads that to pick one of the two DecryptedString overloads. Both
''' overloads pass each chunk to DecryptChunk and concatenate the results, and with no input
''' PlainText returns an empty string.
''' </summary>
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

	Public Sub New(ByVal EncryptedString As String)
		EncryptedArray = Nothing
		Me.EncryptedString = EncryptedString
		meInputType = InputType.AsString
	End Sub

	Public Sub New(ByVal EncryptedArray As String())
		Me.EncryptedArray = EncryptedArray
		EncryptedString = ""
		' The EncryptedString setter on the previous line reset the mode to None, so AsArray must
		' be restored here. An array passed as Nothing then decodes to an empty string.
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
			' Nothing and an empty string both clear the input and set the mode to None.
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
			Dim Decrypted As String = ""

			Select Case meInputType
				Case InputType.AsArray
					Decrypted = DecryptedString(mtEncryptedArray)
				Case InputType.AsString
					Decrypted = DecryptedString(mtEncryptedString)
			End Select
			Return Decrypted
		End Get
	End Property

	Private Function DecryptedString(ByVal EncryptedChunks As String()) As String
		Dim ChunkIndex As Integer
		Dim Decrypted As String = ""

		For ChunkIndex = 0 To EncryptedChunks.GetUpperBound(0)
			Decrypted += DecryptChunk(EncryptedChunks(ChunkIndex))
		Next
		Return Decrypted
	End Function

	Private Function DecryptedString(ByVal EncryptedText As String) As String
		Dim ChunkStart As Integer
		Dim Decrypted As String = ""

		' The joined form has no separators, so a chunk starts every 28 characters; for example, a
		' 56-character text gives starts 0 and 28.
		For ChunkStart = 0 To EncryptedText.Length - 1 Step 28
			Decrypted += DecryptChunk(EncryptedText.Substring(ChunkStart, 28))
		Next
		Return Decrypted
	End Function

	''' <summary>
	''' The first character holds the length plus 33. Text characters sit at positions 25, 24, 22,
	''' 19, 18, 16, 13, 12, 10, 7, 6 and 4 in that order, and the other positions are filler that is
	''' never read.
	''' </summary>
	Private Function DecryptChunk(ByVal EncryptedChunk As String) As String
		Dim KeyPosition As Integer
		Dim ChunkLength As Integer
		Dim Chunk As String = ""

		ChunkLength = Asc(EncryptedChunk.Substring(0, 1)) - 33

		For CharNumber As Integer = 1 To ChunkLength
			Select Case CharNumber
				Case 1
					KeyPosition = 25
				Case 2
					KeyPosition = 24
				Case 3
					KeyPosition = 22
				Case 4
					KeyPosition = 19
				Case 5
					KeyPosition = 18
				Case 6
					KeyPosition = 16
				Case 7
					KeyPosition = 13
				Case 8
					KeyPosition = 12
				Case 9
					KeyPosition = 10
				Case 10
					KeyPosition = 7
				Case 11
					KeyPosition = 6
				Case 12
					KeyPosition = 4
			End Select

			' Positions are 1-based, hence the minus one. Subtracting from 159 undoes
			' EncryptChunk's mapping, so "W" (87) gives 72, "H". The mask keeps codes above 159
			' within range.
			Chunk += ChrW((159 - AscW(EncryptedChunk.Substring(KeyPosition - 1, 1))) And &HFFFF)
		Next
		Return Chunk
	End Function
End Class
