Imports System.Text

Namespace belneza_strings
   ''' <summary>
   ''' String routines shared by all apps.
   ''' </summary>
   Public Class C_Strings
#Region " Constants "
      ''' <summary>
      ''' RemoveSpecialChar writes each special character as strESCAPE followed by its code: the
      ''' character at the same position of strSPECIAL_CODES. The line breaks come last, so that
      ''' they can be left out.
      ''' </summary>
      Private Const strESCAPE As String = "~"
      Private Const strSPECIAL_CHARACTERS As String = "~%^&" & vbCr & vbLf
      Private Const strSPECIAL_CODES As String = "tpcarn"
      Private Const intLINE_BREAKS As Integer = 2
#End Region
#Region " Methods "
      ''' <summary>
      ''' Returns Text with Character added at its end, unless it already ends with it.
      ''' "C:\App" gives "C:\App\", and so does "C:\App\".
      ''' </summary>
      Public Function AddChar(ByVal Text As String, ByVal Character As String) As String
         If Text.EndsWith(Character) Then Return Text
         Return Text & Character
      End Function
      ''' <summary>
      ''' Keeps the digits only: "1,234.50" gives "123450". Returns "" for an empty text.
      ''' </summary>
      Public Function CleanInteger(ByVal NumberString As String) As String
         Return CleanNumber(NumberString.Replace(".", ""))
      End Function
      ''' <summary>
      ''' Keeps the digits and the last decimal point: "-1,234.5.6" gives "12345.6". Returns "" when
      ''' nothing is left.
      ''' </summary>
      Public Function CleanNumber(ByVal NumberString As String) As String
         Dim tsb As New StringBuilder
         Dim iLastPoint As Integer = NumberString.LastIndexOf(".")
         For iX As Integer = 0 To NumberString.Length - 1
            If Char.IsDigit(NumberString(iX)) OrElse iX = iLastPoint Then tsb.Append(NumberString(iX))
         Next
         Return tsb.ToString
      End Function
      ''' <summary>
      ''' Removes every Character at the start of Text: "##1/5/2024" with "#" gives "1/5/2024".
      ''' </summary>
      Public Function RemoveLeadingChar(ByVal Text As String, ByVal Character As String) As String
         Do While Character.Length > 0 AndAlso Text.StartsWith(Character)
            Text = Text.Substring(Character.Length)
         Loop
         Return Text
      End Function
      ''' <summary>
      ''' Removes every Character at the end of Text: "12/31/9998#" with "#" gives "12/31/9998".
      ''' </summary>
      Public Function RemoveTrailingChar(ByVal Text As String, ByVal Character As String) As String
         Do While Character.Length > 0 AndAlso Text.EndsWith(Character)
            Text = Text.Substring(0, Text.Length - Character.Length)
         Loop
         Return Text
      End Function
      ''' <summary>
      ''' Writes "%", "^", "&amp;" and, with IncludeLineBreaks, carriage returns and line feeds as
      ''' "~" and a letter, and "~" itself as "~t". The result holds no line break and no field
      ''' delimiter "%^&amp;", so a text of several lines stays one field of a one-line record.
      ''' ReinsertSpecialChar with the same IncludeLineBreaks gives the text back exactly.
      ''' </summary>
      Public Function RemoveSpecialChar(ByVal Text As String, ByVal IncludeLineBreaks As Boolean) As String
         Dim tsb As New StringBuilder
         Dim tSpecial As String = SpecialCharacters(IncludeLineBreaks)
         For Each cX As Char In Text
            Dim iCode As Integer = tSpecial.IndexOf(cX)
            If iCode < 0 Then
               tsb.Append(cX)
            Else
               tsb.Append(strESCAPE).Append(strSPECIAL_CODES(iCode))
            End If
         Next
         Return tsb.ToString
      End Function
      ''' <summary>
      ''' Undoes RemoveSpecialChar: each "~" and the letter after it become the character they
      ''' stand for.
      ''' </summary>
      Public Function ReinsertSpecialChar(ByVal Text As String, ByVal IncludeLineBreaks As Boolean) As String
         Dim tsb As New StringBuilder
         Dim tSpecial As String = SpecialCharacters(IncludeLineBreaks)
         Dim iX As Integer = 0
         Do While iX < Text.Length
            Dim iCode As Integer = -1
            If Text(iX) = strESCAPE AndAlso iX < Text.Length - 1 Then
               iCode = strSPECIAL_CODES.IndexOf(Text(iX + 1))
            End If
            If iCode < 0 OrElse iCode >= tSpecial.Length Then
               tsb.Append(Text(iX))
               iX += 1
            Else
               tsb.Append(tSpecial(iCode))
               iX += 2
            End If
         Loop
         Return tsb.ToString
      End Function
      ''' <summary>
      ''' Splits Text on a Delimiter of one or more characters. An empty Text gives an empty
      ''' array; KeepEmptyEntries keeps the empty pieces between two delimiters or at the ends,
      ''' so "a%^&amp;%^&amp;" on "%^&amp;" gives "a", "", "".
      ''' </summary>
      Public Function SplitMultiple(ByVal Text As String, ByVal Delimiter As String, ByVal KeepEmptyEntries As Boolean) As String()
         If String.IsNullOrEmpty(Text) Then Return New String(-1) {}
         If KeepEmptyEntries Then
            Return Text.Split(New String() {Delimiter}, StringSplitOptions.None)
         End If
         Return Text.Split(New String() {Delimiter}, StringSplitOptions.RemoveEmptyEntries)
      End Function
#End Region
#Region " Private "
      Private Function SpecialCharacters(ByVal IncludeLineBreaks As Boolean) As String
         If IncludeLineBreaks Then Return strSPECIAL_CHARACTERS
         Return strSPECIAL_CHARACTERS.Substring(0, strSPECIAL_CHARACTERS.Length - intLINE_BREAKS)
      End Function
#End Region
   End Class
End Namespace
