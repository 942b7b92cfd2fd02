' Dialog that shows an exception through a hosted ExceptionReportControl and offers Close and
' send-report buttons. Sending builds a plain-text report from the process name, version, edition
' and the exception's text, then mails it over SMTP with SSL. Server certificates are accepted
' only when ValidateCertificate finds no policy errors. On success the send button is disabled,
' and any failure is shown in a message box.
Imports System.Windows.Forms
Imports System.Net
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security

Public Class ExceptionReport : Inherits UserControlHostForm

    ''' <summary>
    ''' Kept so the button can be disabled after a successful send.
    ''' </summary>
    Private SendReportButton As Button

    Public Property Exception As Exception
        Get
            Return ReportControl.Exception
        End Get
        Set(value As Exception)
            ReportControl.Exception = value
        End Set
    End Property

    Public Sub New(ByVal Exception As Exception, Optional ByVal Title As String = Nothing)
        ' A null or empty title falls back to "Failure".
        MyBase.New(Title:=IIf(String.IsNullOrEmpty(Title), "Failure", Title))
        ' The Exception and ReportControl properties read this hosted control, so it must be set
        ' before either is used.
        HostedControl = New ExceptionReportControl(Exception)

        AddButton("Close", Sub() Me.Close(), DialogResult.Cancel)
        SendReportButton = AddButton("Send Report to CylaTia", Sub() SendReport)

    End Sub

    Private Sub SendReport()

        Dim SmtpClient As SmtpClient = Nothing
        Try
            ' The callback is process-wide and replaces any earlier one, so it also applies to
            ' other SSL connections the process opens later.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf ExceptionReport.ValidateCertificate

            ' Host and port come from the .config's system.net/mailSettings; the vendor's server
            ' where it names none.
            SmtpClient = New SmtpClient()
            If String.IsNullOrEmpty(SmtpClient.Host) Then SmtpClient.Host = "smtp.vendor.example"
            Dim Proc = System.Diagnostics.Process.GetCurrentProcess

            ' For example a process named MyApp gives "Exception Report [MyApp]".
            Dim ReportSubject As String = String.Format("Exception Report [{0}]", Proc.ProcessName)
            Dim ReportText As New Text.StringBuilder
            ReportText.AppendLine("CylaTia Information")
            ReportText.AppendLine("----------------------")
            ReportText.AppendLine(String.Format("Version: {0}", CylaTiaEnvironment.VersionDisplay))
            ReportText.AppendLine(String.Format("Edition: {0}", CylaTiaEnvironment.Edition))
            ReportText.AppendLine()

            ReportText.AppendLine("Exception")
            ReportText.AppendLine("---------")

            ' Reads the exception back through ReportControl, so it reflects any later assignment
            ' to the Exception property.
            ReportText.AppendLine(Exception.ToString)

            Dim ReportBody As String = ReportText.ToString

            ' Authenticates to the SMTP server as the logged-on Windows user.
            ' Mono throws NotImplementedException for default credentials, so there it sends
            ' without authenticating.
            If Type.GetType("Mono.Runtime") Is Nothing Then SmtpClient.UseDefaultCredentials = True
            ' Requires an encrypted connection, which makes ValidateCertificate decide whether the
            ' server is accepted.
            SmtpClient.EnableSsl = True
            SmtpClient.Send("exceptionreport@vendor.example", "exceptionreport@vendor.example", ReportSubject, ReportBody)
            MessageBox.Show("Thank you for reporting this issue", "Issue Reported", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reached only when Send did not throw, so a failed attempt leaves the button enabled
            ' for a retry.
            SendReportButton.Enabled = False
        Catch ex As Exception
            MessageBox.Show("Could not report the issue to CylaTia: " & ex.Message, "Issue Report Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The null check covers a failure before the client was created.
            If SmtpClient IsNot Nothing Then SmtpClient.Dispose()
        End Try


    End Sub


    ''' <summary>
    ''' Presents HostedControl as the ExceptionReportControl set in the constructor.
    ''' </summary>
    Private ReadOnly Property ReportControl As ExceptionReportControl
        Get
            Return HostedControl
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when there are no SSL policy errors, so a name mismatch, an untrusted
    ''' chain or a missing certificate rejects the server, and Send then throws into SendReport's
    ''' Catch.
    ''' </summary>
    Public Shared Function ValidateCertificate(Sender As Object, Certificate As X509Certificate, Chain As X509Chain, SslPolicyErrors As SslPolicyErrors)

        Return SslPolicyErrors = SslPolicyErrors.None
    End Function
End Class
