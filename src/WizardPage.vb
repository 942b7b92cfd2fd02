Imports System.ComponentModel

''' <summary>
''' Defaults: empty title and description, centred, no automatic advance, reverse navigation
''' allowed, always valid and always relevant.
''' </summary>
Public Class WizardPage
    Inherits UserControl

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable ReadOnly Property Title() As String
        Get
            'page title
            'to be overridden by user control
            Return String.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property Description() As String
        Get
            'page description
            'to be overridden by user control
            Return String.Empty
        End Get
    End Property


    Public Overridable ReadOnly Property Position() As WizardPagePosition
        Get
            'page location in the wizard
            'to be overridden by user control
            Return WizardPagePosition.Centre
        End Get
    End Property

    Private _Wizard As Wizard
    Public Property Wizard() As Wizard
        Get
            Return _Wizard
        End Get
        Set(ByVal value As Wizard)
            _Wizard = value
        End Set
    End Property

    Public Overridable Sub OnPageShown()
        'performed when the page is displayed by the wizard
        'to be overridden by user control if required
    End Sub

    Public Overridable ReadOnly Property AdvancesAutomatically() As Boolean
        Get
            'determines whether the page is shown for a short period then automatically advances - generally used for
            'pages performing processing (such as creating a mailbox) so the user does not need to click next to continue
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sender is always the page itself.
    ''' </summary>
    Public Event ReadyToAdvance(ByVal Sender As Object)

    'raise ready to advance event
    Protected Sub RaiseReadyToAdvance()
        RaiseEvent ReadyToAdvance(Me)
    End Sub

    Public Overridable ReadOnly Property AllowReverseNavigation() As Boolean
        Get
            'allow user to navigate back to this page if AllowReverseNavigation is set to true
            'to be overridden by user control if required
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Earlier error icons are cleared first, so only errors set during this ValidatePage call
    ''' remain shown.
    ''' </summary>
    Public Function CanAdvance() As Boolean
        'clear feedback and check page is ready to advance
        Feedback.Clear()
        Return ValidatePage()
    End Function

    Protected Overridable Function ValidatePage() As Boolean
        'determine whether page is currently complete and ready to advance
        'to be overridden by user control if required
        Return True
    End Function

    Public Overridable Sub OnPageAdvance()
        'performed when the page is advanced (not performed when moving back to a previous page)
        'to be overridden by user control if required
    End Sub

    Public Overridable Function IsCurrentlyRelevant() As Boolean
        'determine whether page is currently available in the wizard
        'to be overridden by user control if required
        Return True
    End Function

    ''' <summary>
    ''' Control must have a Parent. With a parent width of 350 and a control right edge of 340, the
    ''' gap is 10, which is under 20, so the icon is shifted 20 to the left to stay visible.
    ''' </summary>
    Protected Sub ProvideErrorFeedback(ByVal Control As System.Windows.Forms.Control, ByVal Message As String)
        'method of providing error feedback
        If Control.Parent.Width - Control.Right < 20 Then
            'if control is near the right edge of the tab page, move the icon in the left 20 points so it's inside the page
            Feedback.SetIconPadding(Control, -20)
        End If

        Feedback.SetError(Control, Message)
    End Sub

    Public Sub ClearErrorFeedback()
        Feedback.Clear()
    End Sub

    ''' <summary>
    ''' Each page owns one ErrorProvider, created with the page as its container. CanAdvance and
    ''' ClearErrorFeedback clear it.
    ''' </summary>
    Private _Feedback As New ErrorProvider(Me)
    Protected ReadOnly Property Feedback() As ErrorProvider
        Get
            Return _Feedback
        End Get
    End Property

End Class
