' Header strip for a diagnostics panel that turns clicks on its expansion button, refresh button
' and auto-update checkbox into events for the hosting code. The expanded state lives in
' bExpanded, which both the IsExpanded setter and the expansion button's click handler change and
' mirror in the button's image. ManualRefresh switches between showing the refresh button and
' showing the auto-update checkbox, and ConnectionsCount drives the connection label.
Namespace Diagnostics
Public Class Title

    Public Event ExpansionButtonClick(ByVal Expanded As Boolean)
    Public Event AutoUpdateCheckbox_Checked()
    Public Event RefreshButtonClicked()

    ''' <summary>
    ''' Backing field for IsExpanded, also toggled directly by ExpansionButton_Click.
    ''' </summary>
    Dim bExpanded As Boolean

    Public Property IsExpanded() As Boolean
        Get
            Return bExpanded
        End Get
        Set(ByVal value As Boolean)
            bExpanded = value
            ' Image 0 means expanded and image 1 collapsed; setting the property from code never
            ' raises ExpansionButtonClick.
            ExpansionButton.Image = ExpansionImages.Images.Item(IIf(bExpanded, 0, 1))
        End Set
    End Property

    ''' <summary>
    ''' Determines whether or not the Expansion Button is visible which determines if the 'Title' can be collapsed or expanded
    ''' </summary>
    Public Property Collapsible As Boolean
        Get
            Return ExpansionButton.Visible
        End Get
        Set(ByVal value As Boolean)
            ExpansionButton.Visible = value
        End Set
    End Property


    Public Property ManualRefresh() As Boolean
        Get
            Return RefreshButton.Visible
        End Get
        Set(ByVal value As Boolean)
            RefreshButton.Visible = value
            ' Only one of the refresh button and the auto-update checkbox is visible at a time.
            AutoUpdateCheckbox.Visible = Not value
        End Set
    End Property

    Private _ConnectionsCount As Integer = 0

    Public Property ConnectionsCount As Integer
        Get
            Return _ConnectionsCount
        End Get
        Set(value As Integer)
            _ConnectionsCount = value
            ' A negative count hides the label, while zero still shows it.
            TotalCurrentConnectionsLabel.Visible = (_ConnectionsCount >= 0)
            ' For example 0 gives "No Current Connections", 1 gives "1 Current Connection" and 3
            ' gives "3 Current Connections".
            TotalCurrentConnectionsLabel.Text = String.Format("{0} Current Connection{1}", IIf(_ConnectionsCount > 0, _ConnectionsCount, "No"), IIf(_ConnectionsCount = 1, "", "s"))
        End Set
    End Property

    Private Sub Title_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Double-buffered user painting reduces flicker when the control redraws.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        ' Shows the image for the state a caller may have set before the control was shown.
        IsExpanded = bExpanded

    End Sub

    Private Sub Title_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub AutoUpdateCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoUpdateCheckbox.CheckedChanged
        ' Fires on both checking and unchecking, and passes no state.
        RaiseEvent AutoUpdateCheckbox_Checked()
    End Sub

    Private Sub ExpansionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpansionButton.Click
        ' Flips the state and updates the image first, so handlers receive the new state.
        bExpanded = Not bExpanded
        ExpansionButton.Image = ExpansionImages.Images.Item(IIf(bExpanded, 0, 1))
        RaiseEvent ExpansionButtonClick(bExpanded)
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        RaiseEvent RefreshButtonClicked()
    End Sub
End Class
End Namespace
