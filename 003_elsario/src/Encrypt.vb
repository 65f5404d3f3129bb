''' <summary>
''' Encodes text as 28-character chunks that Decrypt reverses. The text is split into pieces of at
''' most 12 characters, and each piece is hidden among random filler. EncryptedArray reruns the
''' whole encoding on every read, so the filler differs from one read to the next, and EncryptedText
''' joins a single such array into one string. Nothing assigned to PlainText is stored as an empty
''' string.
''' </summary>
Public Class Encrypt
	Private mtPlainText As String

	Public Sub New()
		PlainText = ""
	End Sub

	Public Sub New(ByVal PlainText As String)
		Me.PlainText = PlainText
	End Sub

	Public ReadOnly Property EncryptedArray() As String()
		Get
			Return EncryptedString(mtPlainText)
		End Get
	End Property

	Public ReadOnly Property EncryptedText() As String
		Get
			Dim ChunkIndex As Integer
			Dim Joined As String = ""

			If mtPlainText.Length > 0 Then

				Dim Chunks As String() = EncryptedArray
				For ChunkIndex = 0 To Chunks.GetUpperBound(0)
					Joined += Chunks(ChunkIndex)
				Next
			End If
			Return Joined
		End Get
	End Property

	Public Property PlainText() As String
		Get
			Return mtPlainText
		End Get
		Set(ByVal value As String)
			If value Is Nothing Then
				mtPlainText = ""
			Else
				mtPlainText = value
			End If
		End Set
	End Property


	''' <summary>
	''' Empty text yields an empty array. A 30-character text gives pieces of 12, 12 and 6, and
	''' ReDim Preserve grows the array by one slot for each piece.
	''' </summary>
	Private Function EncryptedString(ByVal RemainingText As String) As String()
		Dim Chunks As String() = New String(-1) {}
		Dim LastChunk As Integer = -1
		Dim Chunk As String

		Do While RemainingText.Length > 0
			If RemainingText.Length > 12 Then
				Chunk = RemainingText.Substring(0, 12)
				RemainingText = RemainingText.Substring(12)
			Else
				Chunk = RemainingText
				RemainingText = ""
			End If

			LastChunk += 1
			ReDim Preserve Chunks(LastChunk)

			Chunks(LastChunk) = EncryptChunk(Chunk)

		Loop
		Return Chunks

	End Function

	Private Function EncryptChunk(ByVal Chunk As String) As String
		Dim CharNumber As Integer
		Dim KeyPosition As Integer
		Dim CodeKey As String
		Dim ChunkLength As Integer

		ChunkLength = Chunk.Length

		' Position 1 holds the piece length plus 33, so a length of 12 becomes "-" (45). The two
		' loops below overwrite all 27 spaces.
		CodeKey = Chr(ChunkLength + 33) + Space(27)

		For CharNumber = 1 To 12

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

			If CharNumber <= ChunkLength Then
				' These are the same positions and mapping that Decrypt reads: "H" (72) becomes
				' "W" (87), and the mask keeps codes above 159 within range.
				Mid(CodeKey, KeyPosition, 1) = ChrW((159 - AscW(Chunk.Substring(CharNumber - 1, 1))) And &HFFFF)
			Else
				' Slots left unused by a short piece get a random character from 33 to 126, with
				' the generator reseeded from the clock each time.
				Randomize(Now.Second / Now.Millisecond)
				Mid(CodeKey, KeyPosition, 1) = Chr(Int(94 * Rnd() + 33))
			End If
		Next

		' These 15 positions are the ones no text slot uses, so together with position 1 every
		' chunk is filled to 28 characters.
		For CharNumber = 1 To 15
			Select Case CharNumber
				Case 1
					KeyPosition = 2
				Case 2
					KeyPosition = 3
				Case 3
					KeyPosition = 5
				Case 4
					KeyPosition = 8
				Case 5
					KeyPosition = 9
				Case 6
					KeyPosition = 11
				Case 7
					KeyPosition = 14
				Case 8
					KeyPosition = 15
				Case 9
					KeyPosition = 17
				Case 10
					KeyPosition = 20
				Case 11
					KeyPosition = 21
				Case 12
					KeyPosition = 23
				Case 13
					KeyPosition = 26
				Case 14
					KeyPosition = 27
				Case 15
					KeyPosition = 28
			End Select
			Randomize(Now.Second / Now.Millisecond)
			Mid(CodeKey, KeyPosition, 1) = Chr(Int(94 * Rnd() + 33))
		Next

		Return CodeKey

	End Function
End Class
