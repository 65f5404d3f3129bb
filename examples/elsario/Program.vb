Imports elsario

''' <summary>
''' Encrypts the text given on the command line, shows its 28-character chunks, and decrypts it
''' back from the joined string and from the chunks.
''' </summary>
Module Program
   Sub Main(ByVal Args() As String)
      Dim tPlain As String = String.Join(" ", Args)
      Dim ecr As New Encrypt(tPlain)
      Dim atrChunks() As String = ecr.EncryptedArray
      Console.WriteLine("Plain text:       " & tPlain)
      Console.WriteLine("Chunks:           " & atrChunks.Length & " of 28 characters, " & ecr.EncryptedText.Length & " in all")
      Console.WriteLine("From the string:  " & New Decrypt(ecr.EncryptedText).PlainText)
      Console.WriteLine("From the array:   " & New Decrypt(atrChunks).PlainText)
   End Sub
End Module
