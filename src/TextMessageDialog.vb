' Shows read-only text in a multiline TextBox that fills a panel of the given size; the panel is
' handed to the base form as its hosted control, along with MessageBoxButtons.OK.
Imports System.Drawing
Imports System.Windows.Forms

Public Class TextMessageDialog
    Inherits CylaTia.Forms.UserControlHostForm

    Public Sub New(ByVal Title As String, ByVal Message As String, ByVal Size As Size, Optional ByVal WordWrap As Boolean = False)
        MyBase.New(Nothing, Title, MessageBoxButtons.OK)

        Dim textbox As New TextBox
        textbox.Text = Message
        textbox.ReadOnly = True
        textbox.Multiline = True
        ' Wrapped text needs only vertical scrolling.
        textbox.ScrollBars = If(WordWrap, ScrollBars.Vertical, ScrollBars.Both)
        textbox.WordWrap = WordWrap
        textbox.Dock = DockStyle.Fill

        Dim Panel As New Panel

        Panel.Controls.Add(textbox)
        Panel.Size = Size

        HostedControl = Panel

    End Sub

End Class
