' Holds one depositor record: a key, a name, an account type, an account number and an address. A
' new depositor gets a key from C_DateRoutines.NewKey and the Checking account type. Key is also
' set directly when loading from the file. The account number is kept only in encrypted form: the
' setter stores Encrypt's output, and every read decrypts it again, so callers see plain text.
Imports selberio
Imports belneza_strings
Imports elsario

Public Class BLL_Depositor
#Region " Declarations "
   Private mtKey As String
   Private mtName As String = ""
   Private meAccountType As M_Common.AccountType = M_Common.AccountType.Checking
   Private mtAccountNumber As String = ""
   Private mtAddress As String = ""
#End Region
#Region " Public "
#Region " New "
   Public Sub New()
      NewKey()
   End Sub
#End Region
#Region " Methods "
   Public Sub SetNewKey()
      NewKey()
   End Sub
#End Region
#Region " Properties "
   Public Property Key() As String
      Get
         Return mtKey
      End Get
      Set(ByVal value As String)
         mtKey = value
      End Set
   End Property

   Public Property Name() As String
      Get
         Return mtName
      End Get
      Set(ByVal value As String)
         mtName = value
      End Set
   End Property

   Public Property AccountType() As M_Common.AccountType
      Get
         Return meAccountType
      End Get
      Set(ByVal value As M_Common.AccountType)
         meAccountType = value
      End Set
   End Property

   Public Property AccountNumber() As String
      Get
         Dim loc_string As New Decrypt(mtAccountNumber)
         Return loc_string.PlainText
      End Get
      Set(ByVal value As String)
         Dim loc_string As New Encrypt(value)
         mtAccountNumber = loc_string.EncryptedText
      End Set
   End Property
   ''' <summary>
   ''' Address escapes special characters on set and restores them on get. SaveAddress bypasses both
   ''' and moves the stored form to and from the file.
   ''' </summary>
   Public Property Address() As String
      Get
         Dim loc_string As New C_Strings
         Return loc_string.ReinsertSpecialChar(mtAddress, True)
      End Get
      Set(ByVal value As String)
         Dim loc_string As New C_Strings
         mtAddress = loc_string.RemoveSpecialChar(value, True)
      End Set
   End Property
   ''' <summary>
   ''' Returns one element per CRLF-separated line of the restored address.
   ''' </summary>
   Public ReadOnly Property AddressArray() As String()
      Get
         Dim loc_string As New C_Strings
         Return loc_string.SplitMultiple(Address, vbCrLf, True)
      End Get
   End Property
   Public Property SaveAddress() As String
      Get
         Return mtAddress
      End Get
      Set(ByVal value As String)
         mtAddress = value
      End Set
   End Property
#End Region
#End Region
#Region " Private "
   Private Sub NewKey()
      Dim tdr As New C_DateRoutines
      mtKey = tdr.NewKey
   End Sub
#End Region
End Class
