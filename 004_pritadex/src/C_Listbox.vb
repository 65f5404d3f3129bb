Option Explicit On
Option Strict On
''' <summary>
''' Each method acts on the whole list at once. An empty list is left unchanged and only beeps when
''' SoundBeep is True.
''' </summary>
Public Class C_Listbox

    ''' <summary>
    ''' Check All Items on a CheckedListbox.
    ''' </summary>
    ''' <param name="CLBox">CheckedListBox Name</param>
    ''' <param name="SoundBeep">Give a sound beep in an empty listbox.</param>
    ''' <remarks>Check every checkbox on every item on a checkedListbox.</remarks>
    Public Sub CheckedListboxSelectAll(ByRef CLBox As System.Windows.Forms.CheckedListBox, Optional SoundBeep As Boolean = True)
        If CLBox.Items.Count > 0 Then
            ' The list repaints once after the loop instead of once per item. EndUpdate must
            ' follow to show the change.
            CLBox.BeginUpdate()
            ' Indexes run from 0 to Count - 1, so three items give 0, 1 and 2.
            For idx As Integer = 0 To CLBox.Items.Count - 1
                CLBox.SetItemChecked(idx, True)
            Next
            CLBox.EndUpdate()
        Else
            If SoundBeep Then Beep()
        End If

    End Sub

    ''' <summary>
    ''' Uncheck All on a CheckedListBox.
    ''' </summary>
    ''' <param name="CLBox">CheckedListBox Name</param>
    ''' <param name="SoundBeep">Give a sound beep in an empty listbox.</param>
    Public Sub CheckedListboxUnselectAll(ByRef CLBox As System.Windows.Forms.CheckedListBox, Optional SoundBeep As Boolean = True)
        If CLBox.Items.Count > 0 Then
            CLBox.BeginUpdate()
            For idx As Integer = 0 To CLBox.Items.Count - 1
                CLBox.SetItemChecked(idx, False)
            Next
            CLBox.EndUpdate()
        Else
            If SoundBeep Then Beep()
        End If
    End Sub

    ''' <summary>
    ''' Select All on a Listbox
    ''' </summary>
    ''' <param name="LBox">Listbox Name</param>
    ''' <param name="SoundBeep">Give a sound beep in an empty listbox.</param>
    Public Sub ListboxSelectAll(ByRef LBox As System.Windows.Forms.ListBox, Optional SoundBeep As Boolean = True)
        If LBox.Items.Count > 0 Then
            LBox.BeginUpdate()
            For idx As Integer = 0 To LBox.Items.Count - 1
                ' This selects every item only when SelectionMode allows many items. With One,
                ' only the last item stays selected, and with None, SetSelected throws.
                LBox.SetSelected(idx, True)
            Next
            LBox.EndUpdate()
        Else
            If SoundBeep Then Beep()
        End If
    End Sub

    ''' <summary>
    ''' Unselect All on a Listbox
    ''' </summary>
    ''' <param name="LBox">Listbox Name</param>
    ''' <param name="SoundBeep">Give a sound beep in an empty listbox.</param>
    Public Sub ListboxUnselectAll(ByRef LBox As System.Windows.Forms.ListBox, Optional SoundBeep As Boolean = True)
        If LBox.Items.Count > 0 Then
            LBox.BeginUpdate()
            For idx As Integer = 0 To LBox.Items.Count - 1
                LBox.SetSelected(idx, False)
            Next
            LBox.EndUpdate()
        Else
            If SoundBeep Then Beep()
        End If
    End Sub


End Class
