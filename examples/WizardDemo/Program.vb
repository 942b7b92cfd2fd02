''' <summary>
''' A calling program: a two-page wizard that watches a service, then reports what it did.
''' </summary>
Module Program

    ''' <summary>
    ''' A wizard page of its own: a service title bar above a graph fed every half second.
    ''' </summary>
    Class MonitorPage
        Inherits WizardPage

        ''' <summary>
        ''' Only sets what the bar's connections label reads, which the title tests show as "3
        ''' Current Connections".
        ''' </summary>
        Private Service As New Diagnostics.Title With {.Dock = DockStyle.Top, .ConnectionsCount = 3}
        ''' <summary>
        ''' At 30 points fed every 500 ms, the graph spans the last 15 seconds; the feed's readings
        ''' of 0 to 39 often pass this starting scale of 10.
        ''' </summary>
        Private Graph As New ScrollGrid With {.Dock = DockStyle.Fill, .Title = "Requests a second", .MaxPoints = 30, .MaxValue = 10}
        Private Feed As New Timer With {.Interval = 500}
        Private Readings As New Random
        Public Samples As Integer

        Sub New()
            Me.Size = New Size(420, 220)
            Me.Controls.Add(Graph)
            ' Added after the fill-docked graph, the bar docks first and takes the top strip, and
            ' the graph fills the rest.
            Me.Controls.Add(Service)
            AddHandler Service.RefreshButtonClicked, Sub() Graph.Redraw()
            AddHandler Feed.Tick, Sub()
                                      Graph.AddValue(Readings.Next(0, 40))
                                      ' Main reads this count after the wizard closes.
                                      Samples += 1
                                  End Sub
        End Sub

        Public Overrides ReadOnly Property Title As String
            Get
                Return "Watch the service"
            End Get
        End Property

        Public Overrides ReadOnly Property Description As String
            Get
                Return "Requests are graphed as they arrive."
            End Get
        End Property

        Public Overrides Sub OnPageShown()
            Feed.Start()
        End Sub

        Public Overrides Sub OnPageAdvance()
            ' Stopping the feed here freezes Samples once the user leaves the page.
            Feed.Stop()
        End Sub
    End Class

    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()

        Dim Monitor As New MonitorPage
        Dim Welcome As New WizardMessagePage("Welcome", "CylaTia Forms example", "This wizard watches a service for a while, then reports what it saw.")
        Dim Wizard As New Wizard("Service monitor", {Welcome, Monitor})

        ' A cancelled wizard skips both the summary and the log.
        If Wizard.ShowDialog() <> DialogResult.OK Then Return

        Dim Summary As String = String.Format("Watched the service and graphed {0} readings.", Monitor.Samples)
        Call New TextMessageDialog("Done", Summary, New Size(320, 120), True).ShowDialog()

        Try
            ' WriteAllText creates no folders, so where this folder is absent the write throws and
            ' the catch shows the exception in a report.
            IO.File.WriteAllText(IO.Path.Combine("no-such-folder", "monitor.log"), Summary)
        Catch Ex As Exception
            Call New ExceptionReport(Ex, "Could not save the log").ShowDialog()
        End Try
    End Sub

End Module
