''' <summary>
''' Checks the modal dialogs by showing each one through Drive, clicking its own buttons and reading
''' back what it shows and returns. SettingsControl stands in for a hosted control: the test flips
''' whether it is valid and whether it can apply, and counts its Apply calls, so the host form's
''' order of checks on an accepting button can be seen. The other two tests read a text dialog's box
''' and an exception report's visible text, the latter also after its exception is replaced.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' A hosted control that is valid and can apply only when told.
    ''' </summary>
    Class SettingsControl
        Inherits UserControl
        Implements IValidatable, IAppliable

        Public Valid As Boolean
        Public Applied As Integer
        Private Ready As Boolean

        ''' <summary>
        ''' SetReady raises this, and the host form then enables or disables its accepting button
        ''' from CanApply.
        ''' </summary>
        Public Event CanApplyChanged() Implements IAppliable.CanApplyChanged

        Overloads Function Validate(ByRef ErrorMessage As String) As Boolean Implements IValidatable.Validate
            ' The message is set only on failure; the host form shows it in a warning box
            ' captioned with its own title, giving "Settings: Name is required".
            If Not Valid Then ErrorMessage = "Name is required"
            Return Valid
        End Function

        Sub Apply() Implements IAppliable.Apply
            Applied += 1
        End Sub

        ReadOnly Property CanApply As Boolean Implements IAppliable.CanApply
            Get
                Return Ready
            End Get
        End Property

        Sub SetReady(ByVal Value As Boolean)
            Ready = Value
            RaiseEvent CanApplyChanged()
        End Sub
    End Class

    <Fact>
    Sub HostedControlIsValidatedAndAppliedBeforeTheDialogAccepts()
        ' A plain UserControl is neither validatable nor appliable, so each button closes the
        ' dialog with its own result and no checks.
        For Each Choice In {DialogResult.OK, DialogResult.Cancel}
            Dim Plain As New UserControlHostForm(New UserControl, "Plain", MessageBoxButtons.OKCancel)
            Assert.Equal(Choice, Drive(Plain, Sub() FindButton(Plain, Choice.ToString).PerformClick()))
        Next

        Dim Settings As New SettingsControl With {.Size = New Size(200, 100)}
        Dim Dialog As New UserControlHostForm(Settings, "Settings", MessageBoxButtons.YesNo)
        Dim Result = Drive(Dialog, Sub()
                                       Dim Yes = FindButton(Dialog, "Yes")
                                       ' Yes starts disabled because CanApply was false when the
                                       ' button was added.
                                       Assert.False(Yes.Enabled)
                                       Settings.SetReady(True)
                                       Assert.True(Yes.Enabled)
                                       ' Failing validation shows the box and returns before Apply
                                       ' and before any result is set, so the dialog stays open.
                                       Assert.Equal({"Settings: Name is required"}, MessageBoxes(Sub() Yes.PerformClick()))
                                       Assert.True(Dialog.Visible)
                                       Assert.Equal(0, Settings.Applied)
                                       Settings.Valid = True
                                       ' Now that the control is valid, Apply runs once and the
                                       ' Yes result closes the dialog.
                                       Yes.PerformClick()
                                   End Sub)
        Assert.Equal(DialogResult.Yes, Result)
        Assert.Equal(1, Settings.Applied)
    End Sub

    <Fact>
    Sub TextMessageDialogShowsTheTextReadOnly()
        Dim Dialog As New TextMessageDialog("Log", "first line" & vbCrLf & "second line", New Size(300, 200), True)
        Dim Result = Drive(Dialog, Sub()
                                       Dim Box = Descendants(Dialog).OfType(Of TextBox).Single
                                       Assert.Equal("first line" & vbCrLf & "second line", Box.Text)
                                       Assert.True(Box.ReadOnly)
                                       Assert.Equal(ScrollBars.Vertical, Box.ScrollBars)
                                       Assert.Equal(New Size(300, 200), Box.Parent.Size)
                                       FindButton(Dialog, "OK").PerformClick()
                                   End Sub)
        Assert.Equal(DialogResult.OK, Result)
    End Sub

    <Fact>
    Sub ExceptionReportShowsTheExceptionUnderItsTitle()
        Dim Failure As Exception = Nothing
        Try
            ' The exception is thrown rather than just created, so it has a stack trace naming
            ' this test method.
            Throw New InvalidOperationException("Outer failure", New IO.FileNotFoundException("Inner failure"))
        Catch Ex As Exception
            Failure = Ex
        End Try

        Dim Report As New ExceptionReport(Failure)
        Dim Result = Drive(Report, Sub()
                                       Dim Shown = ShownText(Report)
                                       ' ShownText starts with the form's own text, so the
                                       ' report's title here is "Failure".
                                       Assert.StartsWith("Failure" & vbLf, Shown)
                                       Assert.Contains("System.InvalidOperationException: Outer failure", Shown)
                                       Assert.Contains("System.IO.FileNotFoundException: Inner failure", Shown)
                                       Assert.Contains("ExceptionReportShowsTheExceptionUnderItsTitle", Shown)
                                       Assert.True(FindButton(Report, "Send Report to CylaTia").Enabled)
                                       ' Setting the property replaces everything shown, not just
                                       ' the summary.
                                       Report.Exception = New ArgumentException("Another failure")
                                       Assert.Contains("System.ArgumentException: Another failure", ShownText(Report))
                                       Assert.DoesNotContain("Outer failure", ShownText(Report))
                                       FindButton(Report, "Close").PerformClick()
                                   End Sub)
        Assert.Equal(DialogResult.Cancel, Result)
        ' The second constructor argument becomes the window title.
        Assert.Equal("Import", New ExceptionReport(Failure, "Import").Text)
    End Sub

End Class
