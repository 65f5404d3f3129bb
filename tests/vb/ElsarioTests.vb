Imports elsario

''' <summary>
''' Round-trips text through Encrypt and Decrypt, checking chunk counts and lengths rather than the
''' values of the encrypted text.
''' </summary>
Public Class ElsarioTests
   ''' <summary>
   ''' 30 characters make three chunks of 12, 12 and 6, each written as 28 characters.
   ''' </summary>
   <Fact>
   Public Sub EncryptsAnyLengthInChunksOf28()
      Dim tPlain As String = "Account 0123456789 at 5th Ave"
      Dim ecr As New Encrypt(tPlain)
      Assert.Equal(3, ecr.EncryptedArray.Length)
      ' Three chunks of 28 characters make 84.
      Assert.Equal(84, ecr.EncryptedText.Length)
      ' The digits of the plain text cannot be read in the output.
      Assert.DoesNotContain("0123456789", ecr.EncryptedText)
   End Sub

   <Fact>
   Public Sub DecryptsFromTheStringAndFromTheArray()
      Dim tPlain As String = "Account 0123456789 at 5th Ave"
      Dim ecr As New Encrypt(tPlain)
      Assert.Equal(tPlain, New Decrypt(ecr.EncryptedText).PlainText)
      ' Decrypt accepts both the joined text and the array of chunks.
      Assert.Equal(tPlain, New Decrypt(ecr.EncryptedArray).PlainText)
      Dim tAccented As String = "Caf" & ChrW(233) & " 5"
      ' A character outside ASCII, é, also survives the round trip.
      Assert.Equal(tAccented, New Decrypt(New Encrypt(tAccented).EncryptedText).PlainText)
   End Sub

   <Fact>
   Public Sub EmptyTextGivesEmptyResults()
      Assert.Equal("", New Encrypt("").EncryptedText)
      ' Nothing gives an empty array of chunks rather than an error.
      Assert.Empty(New Encrypt(Nothing).EncryptedArray)
      Assert.Equal("", New Decrypt("").PlainText)
   End Sub
End Class
