''' <summary>
''' What Print_Window shows and prints: the kind of control it came from, its text as rich text,
''' and the font of that control.
''' </summary>
Public Class C_Print_Source
#Region " Enums "
   Public Enum SrcType
      None
      Richtextbox
      Textbox
      ExtendedListbox
      Treeview
      Listbox
   End Enum
#End Region
#Region " Declarations "
   Private meSourceType As SrcType = SrcType.None
   Private mrtbText As RichTextBox = Nothing
   Private mfntControlFont As Font = Nothing
#End Region
#Region " New "
   ''' <summary>
   ''' No source: Print_Window shows an empty document.
   ''' </summary>
   Public Sub New()
   End Sub
   ''' <summary>
   ''' The box itself is the text, with its own formatting.
   ''' </summary>
   Public Sub New(ByVal Source As RichTextBox)
      meSourceType = SrcType.Richtextbox
      mrtbText = Source
      mfntControlFont = Source.Font
   End Sub
   ''' <summary>
   ''' The items of the list, one a line, in the list's font.
   ''' </summary>
   Public Sub New(ByVal Source As ListBox)
      meSourceType = SrcType.Listbox
      mfntControlFont = Source.Font
      mrtbText = New RichTextBox With {.Font = Source.Font}
      Dim atrLines(Source.Items.Count - 1) As String
      For iX As Integer = 0 To Source.Items.Count - 1
         atrLines(iX) = Source.GetItemText(Source.Items(iX))
      Next
      mrtbText.Text = String.Join(vbLf, atrLines)
   End Sub
#End Region
#Region " Properties "
   Public ReadOnly Property SourceType() As SrcType
      Get
         Return meSourceType
      End Get
   End Property
   Public ReadOnly Property Text() As RichTextBox
      Get
         Return mrtbText
      End Get
   End Property
   Public ReadOnly Property ControlFont() As Font
      Get
         Return mfntControlFont
      End Get
   End Property
#End Region
End Class
