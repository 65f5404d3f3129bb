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
			Dim bcount As Integer
			Dim xtemp As [String] = ""

			If mtPlainText.Length > 0 Then

				Dim xArray As String() = EncryptedArray
				For bcount = 0 To xArray.GetUpperBound(0)
					xtemp += xArray(bcount)
				Next
			End If
			Return xtemp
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


	Private Function EncryptedString(ByVal OldString As String) As String()
		Dim stringarray As [String]() = New [String](-1) {}
		Dim xalength As Integer = -1
		Dim ymid As [String]

		Do While OldString.Length > 0
			If OldString.Length > 12 Then
				ymid = OldString.Substring(0, 12)
				OldString = OldString.Substring(12)
			Else
				ymid = OldString
				OldString = ""
			End If

			xalength += 1
			ReDim Preserve stringarray(xalength)

			stringarray(xalength) = EncryptChunk(ymid)

		Loop
		Return stringarray

	End Function

	Private Function EncryptChunk(ByVal XString As String) As String
		Dim Startindex As Integer
		Dim Endindex As Integer
		Dim CodeKey As String
		Dim ycount As Integer

		ycount = XString.Length

		CodeKey = Chr(ycount + 33) + Space(27)

		For Startindex = 1 To 12

			Select Case Startindex
				Case 1
					Endindex = 25
					Exit Select
				Case 2
					Endindex = 24
					Exit Select
				Case 3
					Endindex = 22
					Exit Select
				Case 4
					Endindex = 19
					Exit Select
				Case 5
					Endindex = 18
					Exit Select
				Case 6
					Endindex = 16
					Exit Select
				Case 7
					Endindex = 13
					Exit Select
				Case 8
					Endindex = 12
					Exit Select
				Case 9
					Endindex = 10
					Exit Select
				Case 10
					Endindex = 7
					Exit Select
				Case 11
					Endindex = 6
					Exit Select
				Case 12
					Endindex = 4
					Exit Select
			End Select

			If Startindex <= ycount Then
				Mid(CodeKey, Endindex, 1) = ChrW((159 - AscW(XString.Substring(Startindex - 1, 1))) And &HFFFF)
			Else
				Randomize(Now.Second / Now.Millisecond)
				Mid(CodeKey, Endindex, 1) = Chr(Int(94 * Rnd() + 33))
			End If
		Next

		For Startindex = 1 To 15
			Select Case Startindex
				Case 1
					Endindex = 2
					Exit Select
				Case 2
					Endindex = 3
					Exit Select
				Case 3
					Endindex = 5
					Exit Select
				Case 4
					Endindex = 8
					Exit Select
				Case 5
					Endindex = 9
					Exit Select
				Case 6
					Endindex = 11
					Exit Select
				Case 7
					Endindex = 14
					Exit Select
				Case 8
					Endindex = 15
					Exit Select
				Case 9
					Endindex = 17
					Exit Select
				Case 10
					Endindex = 20
					Exit Select
				Case 11
					Endindex = 21
					Exit Select
				Case 12
					Endindex = 23
					Exit Select
				Case 13
					Endindex = 26
					Exit Select
				Case 14
					Endindex = 27
					Exit Select
				Case 15
					Endindex = 28
					Exit Select
			End Select
			Randomize(Now.Second / Now.Millisecond)
			Mid(CodeKey, Endindex, 1) = Chr(Int(94 * Rnd() + 33))
		Next

		Return CodeKey

	End Function
End Class
