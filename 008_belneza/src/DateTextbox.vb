Namespace belneza_datetextbox
   ''' <summary>
   ''' A text box for a date, with a button beside it that drops down a calendar to pick the date
   ''' into the box.
   ''' </summary>
   Public Class DateTextbox
      Inherits UserControl
#Region " Declarations "
      ''' <summary>
      ''' The date lives only in this box as text. DateValid, TextBox_Text, the button and the
      ''' calendar all read or write it, and nothing keeps a parsed Date.
      ''' </summary>
      Private WithEvents txtDate As New TextBox
      Private WithEvents btnCalendar As New Button
      Private WithEvents calDate As New MonthCalendar
      ''' <summary>
      ''' A ToolStripDropDown can float below this control, outside its bounds. By default it closes
      ''' when the user clicks elsewhere.
      ''' </summary>
      Private mtdCalendar As New ToolStripDropDown
      Private tlpToolTips As New ToolTip
      Private mtDateName As String = ""
#End Region
#Region " New "
      Public Sub New()
         btnCalendar.Text = "..."
         btnCalendar.Width = 24
         btnCalendar.Dock = DockStyle.Right
         txtDate.Dock = DockStyle.Fill
         ' Docking works from the last added control to the first. The button is docked right
         ' first, and then the text box fills what is left. Added the other way round, the text
         ' box would take the whole width under the button.
         Controls.Add(txtDate)
         Controls.Add(btnCalendar)
         ' With one day at most, DateSelected gives that day in e.Start.
         calDate.MaxSelectionCount = 1
         ' A ToolStripDropDown holds only ToolStrip items, so the calendar goes in through a
         ' ToolStripControlHost.
         mtdCalendar.Items.Add(New ToolStripControlHost(calDate))
         tlpToolTips.SetToolTip(btnCalendar, "Pick the date from a calendar")
      End Sub
#End Region
#Region " Methods "
      ''' <summary>
      ''' Puts the caret into the text box.
      ''' </summary>
      Public Shadows Function Focus() As Boolean
         ' Focusing the control puts the caret in the text box rather than on the container. The
         ' result is the text box's own Focus result.
         Return txtDate.Focus()
      End Function
#End Region
#Region " Properties "
      ''' <summary>
      ''' The text is a date in the current culture.
      ''' </summary>
      Public ReadOnly Property DateValid() As Boolean
         Get
            ' "02/30/2027" gives False, so the caller can refuse it before using the date.
            Return IsDate(txtDate.Text)
         End Get
      End Property
      Public Property TextBox_Text() As String
         Get
            Return txtDate.Text
         End Get
         Set(ByVal value As String)
            txtDate.Text = value
         End Set
      End Property
      Public Property TextBox_Backcolor() As Color
         Get
            Return txtDate.BackColor
         End Get
         Set(ByVal value As Color)
            txtDate.BackColor = value
         End Set
      End Property
      Public Property ButtonIsTabStop() As Boolean
         Get
            Return btnCalendar.TabStop
         End Get
         Set(ByVal value As Boolean)
            btnCalendar.TabStop = value
         End Set
      End Property
      ''' <summary>
      ''' What the date stands for, such as "First Payment Date": the name of the text box.
      ''' </summary>
      Public Property DateName() As String
         Get
            Return mtDateName
         End Get
         Set(ByVal value As String)
            mtDateName = value
            ' Screen readers then announce the box by what the date stands for.
            txtDate.AccessibleName = value
         End Set
      End Property
      Public Property Tooltips_Active() As Boolean
         Get
            Return tlpToolTips.Active
         End Get
         Set(ByVal value As Boolean)
            tlpToolTips.Active = value
         End Set
      End Property
      Public WriteOnly Property DateTextbox_Tooltip() As String
         Set(ByVal value As String)
            tlpToolTips.SetToolTip(txtDate, value)
         End Set
      End Property
#End Region
#Region " Events "
      Private Sub btnCalendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalendar.Click
         ' CDate would throw on text that is not a date, so the calendar is moved only for a valid
         ' one. Otherwise it opens on its current date. Point (0, Height) is in this control's
         ' coordinates, so the calendar drops down just under its left edge.
         If DateValid Then calDate.SetDate(CDate(txtDate.Text))
         mtdCalendar.Show(Me, New Point(0, Height))
      End Sub
      Private Sub calDate_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles calDate.DateSelected
         ' The date is written in the short format of the current culture, the one IsDate reads,
         ' so a picked date always passes DateValid.
         txtDate.Text = e.Start.ToShortDateString
         mtdCalendar.Close()
         txtDate.Focus()
      End Sub
#End Region
   End Class
End Namespace
