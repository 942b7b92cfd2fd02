''' <summary>
''' Dialog that shows a control above a right-aligned row of buttons. The accepting buttons (OK,
''' Yes) validate a hosted IValidatable and apply a hosted IAppliable before closing.
''' </summary>
Public Class UserControlHostForm
    Inherits Form

    Private ButtonsLayout As New FlowLayoutPanel
    Private AcceptingButton As Button

    ''' <summary>
    ''' Without buttons; the caller adds its own with AddButton.
    ''' </summary>
    Public Sub New(Optional ByVal HostedControl As Control = Nothing, Optional ByVal Title As String = Nothing)

        MyBase.New()

        Me.Text = Title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent

        Me.ButtonsLayout.Dock = DockStyle.Bottom
        Me.ButtonsLayout.FlowDirection = FlowDirection.RightToLeft
        Me.ButtonsLayout.Height = 30
        Me.Controls.Add(Me.ButtonsLayout)

        Me.HostedControl = HostedControl

    End Sub

    Public Sub New(ByVal HostedControl As Control, ByVal Title As String, ByVal Buttons As MessageBoxButtons)

        Me.New(HostedControl, Title)

        Dim Results As DialogResult() = {DialogResult.OK}
        Select Case Buttons
            Case MessageBoxButtons.OKCancel : Results = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore : Results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel : Results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo : Results = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel : Results = {DialogResult.Retry, DialogResult.Cancel}
        End Select

        ' The row flows right to left, so the last button is added first.
        For Each Result As DialogResult In Results.Reverse
            Me.AddButton(Result.ToString, Nothing, Result)
        Next

    End Sub

    ''' <summary>
    ''' The dialog is sized to the control, which fills the area above the buttons.
    ''' </summary>
    Public Property HostedControl() As Control
        Get
            Return Me._HostedControl
        End Get
        Set(ByVal value As Control)
            If Me._HostedControl IsNot Nothing Then Me.Controls.Remove(Me._HostedControl)
            Me._HostedControl = value
            If value Is Nothing Then Return

            Me.ClientSize = New Size(value.Width, value.Height + Me.ButtonsLayout.Height)
            value.Dock = DockStyle.Fill
            Me.Controls.Add(value)
            ' Docking runs from the back of the z-order, so the button row takes its edge first.
            value.BringToFront()

            If TypeOf value Is IAppliable Then AddHandler CType(value, IAppliable).CanApplyChanged, AddressOf Me.UpdateAcceptingButton
            Me.UpdateAcceptingButton()
        End Set
    End Property
    Private _HostedControl As Control

    ''' <summary>
    ''' Adds a button to the row. A Result other than None closes the dialog with that result
    ''' after the action has run.
    ''' </summary>
    Public Function AddButton(ByVal Text As String, ByVal Action As Action, Optional ByVal Result As DialogResult = DialogResult.None) As Button

        Dim Button As New Button
        Button.Text = Text
        Button.AutoSize = True
        Button.UseVisualStyleBackColor = True
        AddHandler Button.Click, Sub() Me.ButtonClicked(Action, Result)
        Me.ButtonsLayout.Controls.Add(Button)

        If IsAccepting(Result) Then
            Me.AcceptingButton = Button
            Me.UpdateAcceptingButton()
        End If

        Return Button

    End Function

    Private Sub ButtonClicked(ByVal Action As Action, ByVal Result As DialogResult)

        If IsAccepting(Result) Then
            Dim ErrorMessage As String = Nothing
            If TypeOf Me.HostedControl Is IValidatable AndAlso Not CType(Me.HostedControl, IValidatable).Validate(ErrorMessage) Then
                MessageBox.Show(ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            If TypeOf Me.HostedControl Is IAppliable Then CType(Me.HostedControl, IAppliable).Apply()
        End If

        If Action IsNot Nothing Then Action()
        If Result <> DialogResult.None Then Me.DialogResult = Result

    End Sub

    Private Shared Function IsAccepting(ByVal Result As DialogResult) As Boolean
        Return Result = DialogResult.OK OrElse Result = DialogResult.Yes
    End Function

    Private Sub UpdateAcceptingButton()

        If Me.AcceptingButton IsNot Nothing AndAlso TypeOf Me.HostedControl Is IAppliable Then
            Me.AcceptingButton.Enabled = CType(Me.HostedControl, IAppliable).CanApply
        End If

    End Sub

End Class
