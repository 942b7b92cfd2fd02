' Wizard page that shows a fixed message, with its title, description, layout position and
' back-navigation setting supplied once through the constructor. The overridden read-only
' properties return these stored values instead of the base page defaults, so the wizard reads
' them like any other page. The message text lives only in the label.
Imports System.ComponentModel

Public Class WizardMessagePage
    Inherits WizardPage

    Private _Title As String
    Public Overrides ReadOnly Property Title() As String
        Get
            Return _Title
        End Get
    End Property

    Private _Description As String
    Public Overrides ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property

    Public Property Message() As String
        Get
            Return MessageLabel.Text
        End Get
        Set(ByVal value As String)
            MessageLabel.Text = value
        End Set
    End Property

    Private _Position As WizardPagePosition
    Public Overrides ReadOnly Property Position() As WizardPagePosition
        Get
            Return _Position
        End Get
    End Property

    Private _AllowReverseNavigation As Boolean = True
    Public Overrides ReadOnly Property AllowReverseNavigation() As Boolean
        Get
            Return _AllowReverseNavigation
        End Get
    End Property

    Public Sub New(ByVal Title As String, ByVal Description As String, ByVal Message As String, Optional ByVal Position As WizardPagePosition = WizardPagePosition.Fill, Optional ByVal AllowReverseNavigation As Boolean = True)
        MyBase.New()
        InitializeComponent()

        _Title = Title
        _Description = Description
        ' Goes through the Message property so the text lands on the label, which exists only
        ' after InitializeComponent has run.
        Me.Message = Message
        _Position = Position
        _AllowReverseNavigation = AllowReverseNavigation
    End Sub

End Class
