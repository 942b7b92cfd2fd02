''' <summary>
''' Shows an exception's type and message, with its full text (inner exceptions and stack trace)
''' in a read-only box below.
''' </summary>
Public Class ExceptionReportControl
    Inherits UserControl

    Private SummaryLabel As New Label
    Private DetailsBox As New TextBox

    Public Sub New(ByVal Exception As Exception)

        MyBase.New()

        Me.Size = New Size(500, 300)

        Me.SummaryLabel.Dock = DockStyle.Top
        Me.SummaryLabel.Height = 40
        Me.SummaryLabel.Padding = New Padding(3)

        Me.DetailsBox.Dock = DockStyle.Fill
        Me.DetailsBox.Multiline = True
        Me.DetailsBox.ReadOnly = True
        Me.DetailsBox.ScrollBars = ScrollBars.Both
        Me.DetailsBox.WordWrap = False

        ' Added before the label, the box docks after it and fills whatever the top-docked label
        ' leaves.
        Me.Controls.Add(Me.DetailsBox)
        Me.Controls.Add(Me.SummaryLabel)

        ' Going through the property fills both controls.
        Me.Exception = Exception

    End Sub

    Public Property Exception() As Exception
        Get
            Return Me._Exception
        End Get
        Set(ByVal value As Exception)
            Me._Exception = value
            ' For example "System.InvalidOperationException: Outer failure", with the type given
            ' by its full name.
            Me.SummaryLabel.Text = String.Format("{0}: {1}", value.GetType.FullName, value.Message)
            ' ToString carries the inner exceptions and the stack trace, so the box holds the
            ' whole chain.
            Me.DetailsBox.Text = value.ToString
        End Set
    End Property
    Private _Exception As Exception

End Class
