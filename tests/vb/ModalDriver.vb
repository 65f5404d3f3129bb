<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives modal windows from a Timer started before the window opens. Each step waits until a
''' window of its type is open and visible, then acts on it. A step that clicks a button that opens
''' another modal window posts the click with BeginInvoke, so the timer keeps running inside the
''' new window. Past the time limit every open window is closed, so no test hangs.
''' </summary>
Friend Module ModalDriver
   Private Const intTIME_LIMIT_SECONDS As Integer = 60

   Friend Function OnForm(Of T As Form)(ByVal Act As Action(Of T)) As Func(Of Boolean)
      Return OnOpen(Of T)(Function(f) True, Act)
   End Function

   ''' <summary>
   ''' Acts on the open dialog whose title is Title, such as the print dialog that Mono shows.
   ''' </summary>
   Friend Function OnDialog(ByVal Title As String, ByVal Act As Action(Of Form)) As Func(Of Boolean)
      Return OnOpen(Of Form)(Function(f) f.Text = Title, Act)
   End Function

   ''' <summary>
   ''' Acts on the newest visible window of type T that Match accepts, one tick after it was first
   ''' seen, once the handler of its Shown event has run.
   ''' </summary>
   Private Function OnOpen(Of T As Form)(ByVal Match As Func(Of T, Boolean), ByVal Act As Action(Of T)) As Func(Of Boolean)
      Dim frmSeen As T = Nothing
      Return Function()
                Dim frmTarget As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible AndAlso Match(f))
                If frmTarget Is Nothing OrElse frmTarget IsNot frmSeen Then
                   frmSeen = frmTarget
                   Return False
                End If
                Act(frmTarget)
                Return True
             End Function
   End Function

   ''' <summary>
   ''' Checks the text of the open message box and answers it with the button ButtonText.
   ''' </summary>
   Friend Function OnMessage(ByVal Message As String, ByVal ButtonText As String) As Func(Of Boolean)
      Return OnOpen(Of Form)(Function(f) MessageText(f) IsNot Nothing,
                             Sub(f)
                                Assert.Equal(Message, MessageText(f))
                                ClickButton(f, ButtonText)
                             End Sub)
   End Function

   ''' <summary>
   ''' The message of a message box of Mono's, or Nothing for any other window.
   ''' </summary>
   Private Function MessageText(ByVal Window As Form) As String
      Dim fldText As Reflection.FieldInfo = Window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
      If fldText Is Nothing Then Return Nothing
      Return CStr(fldText.GetValue(Window))
   End Function

   ''' <summary>
   ''' Waits until Condition holds, for work that a window does by itself.
   ''' </summary>
   Friend Function WaitUntil(ByVal Condition As Func(Of Boolean)) As Func(Of Boolean)
      Return Condition
   End Function

   ''' <summary>
   ''' A step that only closes the window it waited for.
   ''' </summary>
   Friend Sub CloseIt(ByVal Window As Form)
      Window.Close()
   End Sub

   Friend Sub Click(ByVal Button As Button)
      Button.BeginInvoke(New Action(AddressOf Button.PerformClick))
   End Sub

   ''' <summary>
   ''' Clicks the button of Dialog whose text is ButtonText.
   ''' </summary>
   Friend Sub ClickButton(ByVal Dialog As Control, ByVal ButtonText As String)
      Click(Controls(Of Button)(Dialog).First(Function(b) b.Text = ButtonText))
   End Sub

   ''' <summary>
   ''' Every control of type T in Parent, at any depth.
   ''' </summary>
   Friend Function Controls(Of T As Control)(ByVal Parent As Control) As IEnumerable(Of T)
      Dim lstFound As New List(Of T)
      For Each ctlChild As Control In Parent.Controls
         If TypeOf ctlChild Is T Then lstFound.Add(DirectCast(ctlChild, T))
         lstFound.AddRange(Controls(Of T)(ctlChild))
      Next
      Return lstFound
   End Function

   ''' <summary>
   ''' Raises KeyDown on Target as the keyboard does, with the modifier keys in Keys.
   ''' </summary>
   Friend Sub PressKey(ByVal Target As Control, ByVal Keys As Keys)
      GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {New KeyEventArgs(Keys)})
   End Sub

   ''' <summary>
   ''' Raises LostFocus on Target, as moving to another control does.
   ''' </summary>
   Friend Sub LoseFocus(ByVal Target As Control)
      GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
   End Sub

   ''' <summary>
   ''' Sends Target the window message that a typed character makes, through its own WndProc.
   ''' </summary>
   Friend Sub TypeCharacter(ByVal Target As Control, ByVal Character As Char)
      Dim msgChar As Message = Message.Create(Target.Handle, &H102, New IntPtr(AscW(Character)), IntPtr.Zero)
      GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {msgChar})
   End Sub

   Friend Sub Drive(ByVal ShowModal As Action, ByVal ParamArray Steps() As Func(Of Boolean))
      Dim iStep As Integer = 0
      Dim exStep As Exception = Nothing
      Dim dtLimit As Date = Now.AddSeconds(intTIME_LIMIT_SECONDS)
      Dim tmrDriver As New Timer With {.Interval = 100}
      AddHandler tmrDriver.Tick,
         Sub()
            Try
               If iStep < Steps.Length AndAlso Steps(iStep)() Then iStep += 1
            Catch ex As Exception
               exStep = ex
               dtLimit = Now
            End Try
            If Now >= dtLimit Then
               tmrDriver.Stop()
               For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                  frmOpen.Close()
               Next
            End If
         End Sub
      tmrDriver.Start()
      Try
         ShowModal()
      Finally
         tmrDriver.Stop()
         tmrDriver.Dispose()
      End Try
      If exStep IsNot Nothing Then Throw New Exception("Step " & (iStep + 1) & " failed", exStep)
      Assert.True(iStep = Steps.Length, "Step " & (iStep + 1) & " of " & Steps.Length & " was not reached")
   End Sub
End Module
