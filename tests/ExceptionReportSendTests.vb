''' <summary>
''' Sends a real report through the SMTP server named in App.config and reads the delivered mail
''' back from the server's maildir. It then kills the server and checks that a second send reports
''' failure. The test needs SMTP_MAILDIR and SMTP_PID set, and an empty "new" folder beforehand.
''' </summary>
Public Class ExceptionReportSendTests

    Private Shared Function SendFrom(ByVal Report As ExceptionReport) As List(Of String)
        Dim Boxes As List(Of String) = Nothing
        ' Drive shows the report, and MessageBoxes clicks Send and collects each box it closes.
        Drive(Report, Sub() Boxes = MessageBoxes(Sub() FindButton(Report, "Send Report to CylaTia").PerformClick()))
        Return Boxes
    End Function

    ''' <summary>
    ''' Needs the SMTP server that run.sh starts, named in App.config.
    ''' </summary>
    <Fact>
    Sub SendReportMailsTheReportAndReportsFailure()
        Dim Failure As Exception = Nothing
        Try
            Throw New InvalidOperationException("Disk full", New IOException("No space left"))
        Catch Ex As Exception
            Failure = Ex
        End Try

        Dim Report As New ExceptionReport(Failure)
        Assert.Equal({"Issue Reported: Thank you for reporting this issue"}, SendFrom(Report))
        ' After a successful send, the button stays disabled.
        Assert.False(FindButton(Report, "Send Report to CylaTia").Enabled)

        Dim Mail = File.ReadAllText(Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILDIR"), "new")).Single)
        Assert.Contains("Subject: Exception Report [" & Process.GetCurrentProcess.ProcessName & "]", Mail)
        Assert.Contains("Version: " & Application.ProductVersion, Mail)
        Assert.Contains("Edition: Test Edition", Mail)
        Assert.Contains(Failure.ToString, Mail)

        Dim Server = Process.GetProcessById(CInt(Environment.GetEnvironmentVariable("SMTP_PID")))
        Server.Kill()
        Server.WaitForExit()
        Report = New ExceptionReport(Failure)
        Assert.StartsWith("Issue Report Failed: Could not report the issue to CylaTia: ", SendFrom(Report).Single)
        ' After a failed send, the button stays enabled.
        Assert.True(FindButton(Report, "Send Report to CylaTia").Enabled)
    End Sub

End Class
