' Dialog for entering or editing a bank's name, routing number and address. A caller may set Bank
' before showing it, and Shown then copies that object into the text boxes. OK checks the required
' fields, replaces moBank with a new object built from the form, sets DialogResult to OK and
' closes, so the caller reads the result back through Bank.
Imports System.Windows.Forms

Public Class F_Banks

    ''' <summary>
    ''' Shared by Shown, btnOK_Click and the Bank property; when it is Nothing at Shown, the fields
    ''' stay empty.
    ''' </summary>
    Private moBank As BLL_Bank = Nothing

#Region "Form Events"

    Private Sub F_Banks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'CTRL T = toggle tooltips
        If (e.Control AndAlso e.KeyCode = Keys.T) Then
            Me.tlpToolTips.Active = Not Me.tlpToolTips.Active
            ' Marks the key as handled so Ctrl+T is not also passed on as ordinary key input.
            e.Handled = True
        ElseIf e.KeyCode = Keys.F1 Then
            Dim oVB6 As New C_VB6_Interop
            oVB6.ShowHelp("deposit slip.htm")
        End If
    End Sub


    Private Sub F_Banks_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If moBank IsNot Nothing Then
            'Show
            Me.txtName.Text = moBank.Name
            Me.txtRoutingNumber.Text = moBank.RoutingNumber
            Me.txtAddress.Text = moBank.Address
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' TextLength counts raw characters, so a name of only spaces still passes.
        If (Me.txtName.TextLength <= 0) Then
            DisplayOops("A Name is required", False, "Oops!")
            Me.txtName.Focus()
            Exit Sub
        End If
        If Me.txtRoutingNumber.TextLength <= 0 Then
            DisplayOops("A Routing Number is required", False, "Oops!")
            Me.txtRoutingNumber.Focus()
            Exit Sub
        End If
        ' A new object is built instead of editing the one passed in, so a caller's original is
        ' never changed by this form.
        moBank = New BLL_Bank
        With moBank
            .Name = Me.txtName.Text
            .RoutingNumber = Me.txtRoutingNumber.Text
            ' AddressArray splits on CrLf, while under Mono a typed line ends in LF alone.
            .Address = String.Join(vbCrLf, Me.txtAddress.Lines).Trim
        End With
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "Properties"

    Public Property Bank() As BLL_Bank
        Get
            Return Me.moBank
        End Get
        Set(ByVal value As BLL_Bank)
            Me.moBank = value
        End Set
    End Property

    Public Property TooltipsActive() As Boolean
        Get
            ' Assigning to the property name sets the value that the getter returns.
            TooltipsActive = Me.tlpToolTips.Active
        End Get
        Set(ByVal value As Boolean)
            Me.tlpToolTips.Active = value
        End Set
    End Property

#End Region

End Class
