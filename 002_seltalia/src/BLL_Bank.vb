' Holds one bank record: a key, a name, a routing number and an address. New and SetNewKey both
' assign a key from C_DateRoutines.NewKey. Key can also be set directly, which the loader in
' BLL_Banks does from the file. The address is kept in stored form: Address runs text through
' RemoveSpecialChar on set and ReinsertSpecialChar on get. SaveAddress reads and writes that
' stored form unchanged for file input and output.
Imports selberio
Imports belneza_strings

Public Class BLL_Bank
#Region " Declarations "
   Private mtKey As String
   Private mtName As String = ""
   Private mtRoutingNumber As String = ""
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
   Public Property RoutingNumber() As String
      Get
         Return mtRoutingNumber
      End Get
      Set(ByVal value As String)
         mtRoutingNumber = value
      End Set
   End Property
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
   ''' Splits the restored address on CRLF, giving one element per address line.
   ''' </summary>
   Public ReadOnly Property AddressArray() As String()
      Get
         Dim loc_string As New C_Strings
         Return loc_string.SplitMultiple(Address, vbCrLf, True)
      End Get
   End Property
   ''' <summary>
   ''' The file reads and writes this stored form, so an address goes through RemoveSpecialChar only
   ''' once, in the Address setter.
   ''' </summary>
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
