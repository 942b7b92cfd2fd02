''' <summary>
''' Checks the service title bar: expansion clicks, hiding the expansion button and the auto-update
''' box, the refresh and auto-update events, and the wording of the connection count. Handlers on
''' Bar log each event into Raised, whose order is checked once the form closes.
''' </summary>
Public Class TitleTests

    <Fact>
    Sub ExpansionRefreshAndConnectionsShowOnTheTitleBar()
        Dim Bar As New Diagnostics.Title
        ' Top 40 keeps Preset clear of Bar on the form.
        Dim Preset As New Diagnostics.Title With {.IsExpanded = True, .Top = 40}
        Dim Host As New Form
        Host.Controls.Add(Bar)
        Host.Controls.Add(Preset)
        Dim Raised As New List(Of String)
        AddHandler Bar.ExpansionButtonClick, Sub(Expanded) Raised.Add("expanded " & Expanded)
        AddHandler Bar.RefreshButtonClicked, Sub() Raised.Add("refresh")
        AddHandler Bar.AutoUpdateCheckbox_Checked, Sub() Raised.Add("auto")

        Drive(Host, Sub()
                        Dim Expansion = Find(Of PictureBox)(Bar, "ExpansionButton")
                        ' A PictureBox has no PerformClick, so its protected OnClick is called
                        ' through reflection.
                        Dim Click = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
                        Click.Invoke(Expansion, {EventArgs.Empty})
                        Assert.True(Bar.IsExpanded)
                        Assert.NotNull(Expansion.Image)
                        Click.Invoke(Expansion, {EventArgs.Empty})
                        Assert.False(Bar.IsExpanded)
                        ' Expanded before it was shown, it collapses on the first click.
                        Click.Invoke(Find(Of PictureBox)(Preset, "ExpansionButton"), {EventArgs.Empty})
                        Assert.False(Preset.IsExpanded)
                        ' A non-collapsible bar hides its expansion button.
                        Bar.Collapsible = False
                        Assert.False(Expansion.Visible)

                        Dim AutoUpdate = Find(Of CheckBox)(Bar, "AutoUpdateCheckbox")
                        ' Unchecking raises AutoUpdateCheckbox_Checked, which is logged as "auto".
                        AutoUpdate.Checked = False
                        ' ManualRefresh hides the auto-update box.
                        Bar.ManualRefresh = True
                        Assert.False(AutoUpdate.Visible)
                        Find(Of Button)(Bar, "RefreshButton").PerformClick()

                        Dim Connections = Find(Of Label)(Bar, "TotalCurrentConnectionsLabel")
                        Dim Readings As New List(Of String)
                        ' The counts 0, 1 and 5 cover the none, singular and plural wordings.
                        For Each Count In {0, 1, 5}
                            Bar.ConnectionsCount = Count
                            Readings.Add(Connections.Text)
                        Next
                        Assert.Equal({"No Current Connections", "1 Current Connection", "5 Current Connections"}, Readings)
                        Assert.True(Connections.Visible)
                        ' A negative count hides the label.
                        Bar.ConnectionsCount = -1
                        Assert.False(Connections.Visible)
                    End Sub)

        ' Preset has no handlers, so its click adds nothing here.
        Assert.Equal({"expanded True", "expanded False", "auto", "refresh"}, Raised)
    End Sub

End Class
