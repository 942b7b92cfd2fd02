' Runs a multi-page wizard dialog that shows one page at a time, with a page description header,
' optional splash image and Back/Next/Finish/Cancel buttons. Navigate decides which page to show
' and DisplayPage lays it out and refreshes the buttons through SetButtonsStatus. CurrentPageIndex
' is the shared state: it starts before the first page, the first page is shown on load, and the
' insert and remove methods shift it so the same page stays current. Any change to the pages,
' padding or image recomputes the page host's minimum size, and that setter resizes the window to
' fit.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class Wizard

    '*********************************
    '    Public instance interface
    '*********************************

#Region " Public instance interface "

    Public Sub New(ByVal Title As String, ByVal Pages As List(Of WizardPage))

        Me.New(Title, Pages.ToArray)

    End Sub

    ''' <summary>
    ''' InitializeComponent must run before Pages is assigned, because the Pages setter measures
    ''' pages against PageHost padding and resizes the window from the designer's panels.
    ''' </summary>
    Public Sub New(ByVal Title As String, ByVal Pages As WizardPage())

        MyBase.New()

        Me.InitializeComponent()

        Me.Text = Title
        Me.Pages = New List(Of WizardPage)(Pages)

        'The way I draw borders at the moment requires that the relevant control is to a certain extent invalidated when resized to the right size before it is painted. 
        'The simplest way to do this is simply to draw the borders on paint. It doesn't punish performance way too much.
        AddHandler Me.PageHost.Paint, AddressOf Me.PaintPageBorders
        AddHandler Me.ContentPanel.Paint, AddressOf Me.PaintImageBorder

    End Sub

    ''' <summary>
    ''' Only Next and Last ask the current page for permission and call its OnPageAdvance hook.
    ''' Previous and First leave without checks. The ReadyToAdvance handler is removed first so that
    ''' a self-advancing page is never hooked twice.
    ''' </summary>
    Public Sub Navigate(ByVal Destination As WizardNavigation)

        Dim LeftPage As WizardPage = Me.CurrentPage
        If Me.CurrentPage IsNot Nothing Then RemoveHandler Me.CurrentPage.ReadyToAdvance, AddressOf Me.AutomaticallyAdvance

        Dim ContinueNavigating As Boolean = True

        If Destination = WizardNavigation.NextPage OrElse Destination = WizardNavigation.LastPage Then 'Make sure the page allows us to proceed
            If Me.CurrentPage IsNot Nothing Then
                ContinueNavigating = Me.CurrentPage.CanAdvance
                If ContinueNavigating Then Me.CurrentPage.OnPageAdvance()
            End If
        End If

        If ContinueNavigating Then

            '1) Set the initial target index in order to move in the specified direction
            Dim NewPageIndex As Integer = Me.CurrentPageIndex
            ' Each start index sits one step outside the first page to test. For example, First
            ' starts at -1 so the first step lands on 0, and Last starts at Count so the first
            ' step lands on the final page.
            Select Case Destination
                Case Is = WizardNavigation.FirstPage : NewPageIndex = INDEX_BEFORE_START
                Case Is = WizardNavigation.PreviousPage : NewPageIndex = Me.CurrentPageIndex
                Case Is = WizardNavigation.NextPage : NewPageIndex = Me.CurrentPageIndex
                Case Is = WizardNavigation.LastPage : NewPageIndex = Me.Pages.Count
            End Select

            '2) Adjust the destination index by the appropriate amount until the first relevant page is reached
            Dim IndexIncrement As Integer = If(Destination = WizardNavigation.FirstPage OrElse Destination = WizardNavigation.NextPage, +1, -1)
            ' Walk in the chosen direction, skipping pages that are not currently relevant. The
            ' walk stops at the first relevant page or when the index leaves the list, and in the
            ' latter case the wizard stays where it is. Example: four pages, current 1, page 2
            ' irrelevant: Next lands on 3.
            Do
                NewPageIndex += IndexIncrement
            Loop Until (NewPageIndex < FIRST_PAGE_INDEX OrElse NewPageIndex >= Me.Pages.Count OrElse Me.Pages(NewPageIndex).IsCurrentlyRelevant)

            '3) Finally display the page
            If NewPageIndex <> Me.CurrentPageIndex AndAlso NewPageIndex >= FIRST_PAGE_INDEX AndAlso NewPageIndex < Me.Pages.Count Then
                Me.CurrentPageIndex = NewPageIndex
                If Me.CurrentPage.AdvancesAutomatically Then AddHandler Me.CurrentPage.ReadyToAdvance, AddressOf Me.AutomaticallyAdvance
                Me.DisplayCurrentPage()
            End If

        End If

        ' A self-advancing page that refused, or that the wizard did not leave, is hooked again so
        ' it can still advance itself later.
        If Me.CurrentPage Is LeftPage AndAlso LeftPage IsNot Nothing AndAlso LeftPage.AdvancesAutomatically Then AddHandler LeftPage.ReadyToAdvance, AddressOf Me.AutomaticallyAdvance

        ' Runs even when the page refused to advance. This re-enables the button the click handler
        ' disabled, so the user can correct the page and try again. With no page shown there is
        ' nothing to set them from.
        If Me.CurrentPage IsNot Nothing Then Me.SetButtonsStatus()

    End Sub

    ''' <summary>
    ''' Signature matches the page's ReadyToAdvance event. On the last page the wizard finishes,
    ''' otherwise it moves on. This path calls no CanAdvance check of its own for finishing.
    ''' </summary>
    Private Sub AutomaticallyAdvance(ByVal Sender As Object)

        If Me.AtEnd Then Me.FinishWizard() Else Me.Navigate(WizardNavigation.NextPage)

    End Sub

    <Category("Wizard")> _
    <Description("Controls whether the wizard window will allow user resizing.")> _
    Public Property AllowResize() As Boolean
        Get
            ' The getter reads back only MaximizeBox, so the value reflects that one setting even
            ' if the border style was changed elsewhere.
            Return Me.MaximizeBox
        End Get
        Set(ByVal value As Boolean)
            Me.MaximizeBox = value
            Me.SizeGripStyle = IIf(value, System.Windows.Forms.SizeGripStyle.Auto, System.Windows.Forms.SizeGripStyle.Hide)
            Me.FormBorderStyle = IIf(value, System.Windows.Forms.FormBorderStyle.Sizable, System.Windows.Forms.FormBorderStyle.FixedDialog)
        End Set
    End Property

    <Category("Wizard")> _
    <Description("The position of the wizard splash image.")> _
    Public Property ImagePosition() As WizardImagePosition
        Get
            Return Me._ImagePosition
        End Get
        Set(ByVal value As WizardImagePosition)
            ' Choosing None only hides the image host and keeps its previous Dock. Left and Top
            ' re-dock it, and the window is resized so the image's width or height is added.
            Me._ImagePosition = value
            If Me.Image IsNot Nothing Then Me.ImageHost.Size = Me.Image.Size
            Me.ImageHost.Visible = (Me._ImagePosition <> WizardImagePosition.None)
            If Me._ImagePosition = WizardImagePosition.Left Then
                Me.ImageHost.Dock = DockStyle.Left
            ElseIf Me._ImagePosition = WizardImagePosition.Top Then
                Me.ImageHost.Dock = DockStyle.Top
            End If
            Me.ResizeWindowToContents()
        End Set
    End Property
    Private _ImagePosition As WizardImagePosition = WizardImagePosition.None

    <Category("Wizard")> _
    <Description("A splash image that is displayed down the left or across the top " & _
                 "of the wizard window.")> _
    Public Property Image() As System.Drawing.Image
        Get
            Return Me._Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me._Image = value
            Me.ImageHost.Image = Me.Image
            If Me.Image IsNot Nothing Then Me.ImageHost.Size = Me.Image.Size
            ' The setter picks the position from the image's shape. Taller than wide docks Left;
            ' square or wider docks Top. A 100x458 image goes Left; no image hides the host. This
            ' overwrites any earlier ImagePosition, so set ImagePosition after Image.
            If Me.Image Is Nothing Then Me.ImagePosition = WizardImagePosition.None Else Me.ImagePosition = IIf(Me.Image.Size.Width < Me.Image.Size.Height, WizardImagePosition.Left, WizardImagePosition.Top)
            Me.ApplyImageBackColorAutomatically()
            Me.ResizeWindowToContents()
        End Set
    End Property
    Private _Image As System.Drawing.Image
    ''' <summary>
    ''' Only a plain Bitmap is sampled. A Transparent result from the helper is treated as no
    ''' detectable colour and leaves ImageBackColor unchanged. The position check runs first and
    ''' short-circuits, which keeps a null image from being dereferenced.
    ''' </summary>
    Private Sub ApplyImageBackColorAutomatically()

        If Me.ImagePosition <> WizardImagePosition.None AndAlso Me.Image.GetType Is GetType(Bitmap) Then
            Dim theImage As Bitmap = CType(Me.Image, Bitmap)
            Dim backColour As Color = BitmapExtensions.GetBackgroundColour(theImage)
            If backColour <> Color.Transparent Then Me.ImageBackColor = backColour
        End If

    End Sub

    <Category("Wizard")> _
    <Description("The background colour behind the wizard splash image.")> _
    Public Property ImageBackColor() As System.Drawing.Color
        Get
            Return Me.ImageHost.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.ImageHost.BackColor = value
        End Set
    End Property

    <Category("Wizard")> _
    <Description("The background colour behind the desciprtion of the current " & _
                 "page in the wizard sequence at the top of the window.")> _
    Public Property PageDescriptionBackColor() As System.Drawing.Color
        Get
            Return Me.PageDescriptionPanel.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.PageDescriptionPanel.BackColor = value
        End Set
    End Property

    <Category("Wizard")> _
    <Description("Specifies whether the wizard will display progress in the top " & _
                 "right corner of the page description area, in the form " & ControlChars.Quote & _
                 "Step X of Y" & ControlChars.Quote & ".")> _
    Public Property ShowProgress() As Boolean
        Get
            Return Me.WizardProgressDisplay.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.WizardProgressDisplay.Visible = value
        End Set
    End Property

    <Category("Wizard")> _
    <Description("The colour for the borders around the wizard page, which separate " & _
                 "it from the page description at the top and the navigation buttons " & _
                 "at the bottom, and the splash image to the left.")> _
    Public Property PageBorderColor() As System.Drawing.Color
        Get
            Return Me._PageBorderColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Only a repaint is needed because both border painters read this colour at paint
            ' time. Transparent turns both borders off.
            Me._PageBorderColor = value
            Me.InvalidatePageBorders()
        End Set
    End Property
    Private _PageBorderColor As Color = Color.Black

    <Category("Wizard")> _
    <Description("The padding around the wizard pages.")> _
    Public Property PagePadding() As System.Windows.Forms.Padding
        Get
            Return Me.PageHost.Padding
        End Get
        Set(ByVal value As Padding)
            ' Padding is part of the minimum host size, so the window is recalculated as well as
            ' the layout.
            Me.PageHost.Padding = value
            Me.CalculateMinimumRequiredPageHostSize()
            Me.ResizeWindowToContents()
        End Set
    End Property

#End Region

    '***********************************
    '    Public override interface
    '***********************************

#Region " Public override interface "

    ''' <summary>
    ''' Navigation to the first page happens here, so no page is shown and CurrentPage stays Nothing
    ''' until the form loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        MyBase.OnLoad(e)

        Me.Navigate(WizardNavigation.FirstPage)

    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)

        MyBase.OnResize(e)
        Me.InvalidatePageBorders()

    End Sub

#End Region

    '*************************************
    '    Private instance infrastructure
    '*************************************

#Region " Display "

    ''' <summary>
    ''' The host holds only one page at a time. Clearing it removes the previous page before the new
    ''' one is added.
    ''' </summary>
    Private Sub DisplayPage(ByVal Page As WizardPage)

        Me.PageHost.Controls.Clear()
        Me.PageHost.Controls.Add(Page)

        ' The centring offsets use the padded interior. For example, with a 400x300 host, padding
        ' of 10 on every side and a 200x100 page, x = 10 + (400-20-200)/2 = 100 and y = 10 +
        ' (300-20-100)/2 = 100. The division yields a Double that is implicitly rounded to
        ' Integer.
        Dim y As Integer = Me.PageHost.Padding.Top + ((Me.PageHost.Height - Me.PageHost.Padding.Vertical - Page.Height) / 2)
        Dim x As Integer = Me.PageHost.Padding.Left + ((Me.PageHost.Width - Me.PageHost.Padding.Horizontal - Page.Width) / 2)

        ' Each position keeps the offset only on the axis it centres. The other axis is stretched
        ' to the padded interior and anchored to both edges so it follows later resizes. Fill
        ' docks the page and ignores both offsets.
        Select Case Page.Position
            Case Is = WizardPagePosition.Centre
                Page.Location = New Point(x, y)
                Page.Anchor = AnchorStyles.None
            Case Is = WizardPagePosition.CentreVertically
                Page.Location = New Point(Me.PageHost.Padding.Left, y)
                Page.Width = Me.PageHost.Width - Me.PageHost.Padding.Horizontal
                Page.Anchor = AnchorStyles.Left Or AnchorStyles.Right
            Case Is = WizardPagePosition.CentreHorizontally
                Page.Location = New Point(x, Me.PageHost.Padding.Top)
                Page.Height = Me.PageHost.Height - Me.PageHost.Padding.Vertical
                Page.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
            Case Is = WizardPagePosition.Fill
                Page.Dock = DockStyle.Fill
        End Select

        Me.PageTitle.Text = Page.Title
        Me.PageDescription.Text = Page.Description
        ' Progress is 1-based and counts every page, including ones that would be skipped as not
        ' relevant.
        Me.WizardProgressDisplay.Text = String.Format("Step {0} of {1}", Me.CurrentPageIndex + 1, Me.Pages.Count)

        ' The page is told it is shown before its error feedback is cleared, so any feedback
        ' raised inside OnPageShown is cleared as well.
        Page.OnPageShown()
        Page.ClearErrorFeedback()

        Me.SetButtonsStatus()

    End Sub

    Private Sub DisplayCurrentPage()

        Me.DisplayPage(Me.CurrentPage)

    End Sub

    Private Sub PaintPageBorders(ByVal Sender As Object, _
                                 ByVal Args As System.Windows.Forms.PaintEventArgs)

        ' Transparent switches the borders off entirely. Otherwise a horizontal line is drawn
        ' along the top and bottom of the panel.
        If Me.PageBorderColor <> Color.Transparent Then

            Dim BorderPen As New Pen(Me.PageBorderColor)
            Dim Container As Panel = CType(Sender, Panel)

            Dim TopLeft As New Point((Container.ClientRectangle.Left), _
                                     (Container.ClientRectangle.Top))
            Dim TopRight As New Point((Container.ClientRectangle.Right), _
                                      (Container.ClientRectangle.Top))
            ' Bottom is one past the last pixel row, so the lower line is drawn at Bottom - 1 to
            ' stay inside the client area.
            Dim BottomLeft As New Point((Container.ClientRectangle.Left), _
                                        ((Container.ClientRectangle.Bottom) - 1))
            Dim BottomRight As New Point((Container.ClientRectangle.Right), _
                                         ((Container.ClientRectangle.Bottom) - 1))

            Args.Graphics.DrawLine(BorderPen, TopLeft, TopRight)

            Args.Graphics.DrawLine(BorderPen, BottomLeft, BottomRight)
            BorderPen.Dispose()

        End If

    End Sub
    Private Sub PaintImageBorder(ByVal Sender As Object, _
                                 ByVal Args As System.Windows.Forms.PaintEventArgs)

        If Me.ImagePosition = WizardImagePosition.Left And Me.PageBorderColor <> Color.Transparent Then

            Dim Container As Panel = CType(Sender, Panel)

            ' Padding is set only when it is zero, which reserves a one-pixel column on the left
            ' edge for the line. A user-set left padding is kept.
            If Container.Padding.Left = 0 Then Container.Padding = New Padding(1, Container.Padding.Top, Container.Padding.Right, Container.Padding.Bottom)
            Dim BorderPen As New Pen(Me.PageBorderColor)

            ' The line runs down the panel's left edge, beside the image, over the rows being
            ' repainted.
            Dim StartAt As New Point((Container.ClientRectangle.Left), _
                                     (Args.ClipRectangle.Top))
            Dim EndAt As New Point((Container.ClientRectangle.Left), _
                                   (Args.ClipRectangle.Bottom))

            Args.Graphics.DrawLine(BorderPen, StartAt, EndAt)
            BorderPen.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Width and height are the host's minimum plus the image on whichever side it is docked. The
    ''' fixed header and button strip are then added, and finally the frame, which is whatever the
    ''' form adds around RootPanel. For example, a 500x400 form around a 484x362 RootPanel gives a
    ''' frame of 16x38.
    ''' </summary>
    Private Sub ResizeWindowToContents()

        With Me
            Dim WindowWidth As Integer = Me.MinimumRequiredPageHostSize.Width + IIf(Me.ImagePosition = WizardImagePosition.Left, Me.ImageHost.Width, 0)
            Dim WindowHeight As Integer = Me.MinimumRequiredPageHostSize.Height + IIf(Me.ImagePosition = WizardImagePosition.Top, Me.ImageHost.Height, 0)

            Dim StaticHeight As Integer = Me.PageDescriptionPanel.Height + Me.ButtonsLayout.Height
            Dim WindowFrame As Size = Me.Size - RootPanel.Size

            .Width = WindowWidth + WindowFrame.Width
            .Height = WindowHeight + StaticHeight + WindowFrame.Height
        End With

    End Sub

    ''' <summary>
    ''' This assumes a current page exists; Navigate calls it only when one does. Back is blocked on
    ''' the first page, on self-advancing pages and where the page forbids reverse navigation. Next
    ''' and Finish swap visibility on the last page and are disabled while the page advances itself.
    ''' </summary>
    Private Sub SetButtonsStatus()

        With Me
            .ReturnToPreviousPageInWizardButton.Enabled = (Not .AtStart _
                                                           And Not .CurrentPage.AdvancesAutomatically _
                                                           And .CurrentPage.AllowReverseNavigation)

            .AdvanceToNextPageInWizardButton.Visible = (Not .AtEnd)
            .FinishWizardButton.Visible = (.AtEnd)

            .AdvanceToNextPageInWizardButton.Enabled = (Not .CurrentPage.AdvancesAutomatically)
            .FinishWizardButton.Enabled = (Not .CurrentPage.AdvancesAutomatically)
            ' Cancel is disabled on the last page, so from there the dialog can be closed only
            ' through Finish.
            .CancelWizardButton.Enabled = (Not .AtEnd)
        End With

    End Sub

    ''' <summary>
    ''' Both border painters draw from the current size and colour, so both panels must repaint
    ''' after either one changes.
    ''' </summary>
    Private Sub InvalidatePageBorders()

        Me.ContentPanel.Invalidate()
        Me.PageHost.Invalidate()

    End Sub

#End Region

#Region " Data load "

    ''' <summary>
    ''' Kept for callers and pages to share. Nothing in this class reads it.
    ''' </summary>
    Public Property Context() As Object
        Get
            Return Me._Context
        End Get
        Set(ByVal value As Object)
            Me._Context = value
        End Set
    End Property
    Private _Context As Object

    Protected Property Pages() As List(Of WizardPage)
        Get
            Return Me._Pages
        End Get
        Set(ByVal value As List(Of WizardPage))
            Me._Pages = value
            For Each Page As WizardPage In Me._Pages
                Page.Wizard = Me
            Next
            Me.CalculateMinimumRequiredPageHostSize()
        End Set
    End Property
    Private _Pages As List(Of WizardPage)

    Public Sub AppendPage(ByVal Page As WizardPage)

        Me.Pages.Add(Page)
        Page.Wizard = Me
        Me.CalculateMinimumRequiredPageHostSize()

    End Sub

    Public Sub InsertPage(ByVal Index As Integer, ByVal Page As WizardPage)

        ' The new page is given its back-reference and counted in the minimum size just like the
        ' pages passed to the constructor.
        Me.Pages.Insert(Index, Page)
        Page.Wizard = Me
        ' Insertions at or before the current page shift its index, so the same page stays current.
        If Index <= Me.CurrentPageIndex Then Me.CurrentPageIndex += 1
        Me.CalculateMinimumRequiredPageHostSize()

    End Sub
    Public Sub InsertPages(ByVal Index As Integer, ByVal Pages As List(Of WizardPage))

        Me.Pages.InsertRange(Index, Pages)

        For Each Page As WizardPage In Pages
            Page.Wizard = Me
        Next

        ' The current index moves by the whole inserted count. For example, inserting 3 pages at
        ' index 1 while page 2 is current makes the index 5.
        If Index <= Me.CurrentPageIndex Then Me.CurrentPageIndex += Pages.Count
        Me.CalculateMinimumRequiredPageHostSize()
    End Sub

    ''' <summary>
    ''' Inserting at CurrentPageIndex + 1 places the page after the current one without shifting the
    ''' current index. Before the first navigation this inserts at index 0.
    ''' </summary>
    Public Sub InsertPageAfterCurrent(ByVal Page As WizardPage)

        Me.InsertPage(Me.CurrentPageIndex + 1, Page)

    End Sub
    Public Sub InsertPagesAfterCurrent(ByVal Pages As List(Of WizardPage))

        Me.InsertPages(Me.CurrentPageIndex + 1, Pages)

    End Sub

    ''' <summary>
    ''' A page that is not in the list is ignored.
    ''' </summary>
    Public Sub RemovePage(ByVal Page As WizardPage)

        Dim Index As Integer = Me.Pages.IndexOf(Page)
        If Index >= 0 Then Me.RemovePage(Index)

    End Sub
    Public Sub RemovePage(ByVal Index As Integer)

        Me.Pages.RemoveAt(Index)
        ' Only removals before the current page shift it down by one, so the same page stays
        ' current.
        If Index < Me.CurrentPageIndex Then Me.CurrentPageIndex -= 1
        Me.CalculateMinimumRequiredPageHostSize()

    End Sub
    Public Sub RemovePages(ByVal Index As Integer, ByVal Count As Integer)

        Me.Pages.RemoveRange(Index, Count)
        ' With the range wholly before the current page, the index drops by Count and the same
        ' page stays current.
        If Index < Me.CurrentPageIndex Then Me.CurrentPageIndex -= Count
        Me.CalculateMinimumRequiredPageHostSize()

    End Sub

    Public Sub RemoveNextPage()

        Me.RemovePage(Me.CurrentPageIndex + 1)

    End Sub
    Public Sub RemoveNextPages(ByVal Count As Integer)

        Me.RemovePages(Me.CurrentPageIndex + 1, Count)

    End Sub
    ''' <summary>
    ''' Removes the pages strictly between the current page and the given one. For example, with
    ''' current index 2 and the target at 6, pages 3, 4 and 5 go and the target moves to 3.
    ''' </summary>
    Public Sub RemoveNextPagesUntilPage(ByVal Page As WizardPage)

        Dim Index As Integer = Me.Pages.IndexOf(Page)
        If Index >= 0 Then Me.RemoveNextPages(Index - Me.CurrentPageIndex - 1)

    End Sub
    ''' <summary>
    ''' Removes every page after the current one. For example, with 7 pages and current index 2, 7 -
    ''' 2 - 1 = 4 pages are removed.
    ''' </summary>
    Public Sub RemoveAllSubsequentPages()

        Me.RemoveNextPages(Me.Pages.Count - Me.CurrentPageIndex - 1)

    End Sub
#End Region

#Region " Page sequence "

    ''' <summary>
    ''' Returns Nothing while the index is still INDEX_BEFORE_START, which is the case before the
    ''' first navigation.
    ''' </summary>
    Private ReadOnly Property CurrentPage() As WizardPage
        Get
            Dim Page As WizardPage = Nothing
            If Me.CurrentPageIndex >= FIRST_PAGE_INDEX Then Page = Me.Pages(Me.CurrentPageIndex)
            Return Page
        End Get
    End Property

    Private Property MinimumRequiredPageHostSize() As Size
        Get
            Return Me._MinimumRequiredPageHostSize
        End Get
        Set(ByVal value As Size)
            Me._MinimumRequiredPageHostSize = value
            Me.ResizeWindowToContents()
        End Set
    End Property
    Private _MinimumRequiredPageHostSize As Size
    ''' <summary>
    ''' The result starts from the host's designer minimum and grows to the largest padded page on
    ''' each axis separately. For example, with a 300x200 minimum, padding 10 on each side and pages
    ''' of 250x180 and 320x150, the result is 340x200.
    ''' </summary>
    Private Sub CalculateMinimumRequiredPageHostSize()

        Dim Width As Integer = Me.PageHost.MinimumSize.Width
        Dim Height As Integer = Me.PageHost.MinimumSize.Height

        For Each Page As WizardPage In Me._Pages
            Width = Math.Max(Page.Width + Me.PagePadding.Horizontal, Width)
            Height = Math.Max(Page.Height + Me.PagePadding.Vertical, Height)
        Next

        Me.MinimumRequiredPageHostSize = New Size(Width, Height)

    End Sub

    ''' <summary>
    ''' This is -1 until the first navigation. The insert and remove methods keep it pointing at the
    ''' same page.
    ''' </summary>
    Private CurrentPageIndex As Integer = INDEX_BEFORE_START
    Private Const INDEX_BEFORE_START As Integer = -1
    Private Const FIRST_PAGE_INDEX As Integer = 0

    Private ReadOnly Property AtStart() As Boolean
        Get
            ' This is also true before the first page is shown.
            Return Me.CurrentPageIndex <= FIRST_PAGE_INDEX
        End Get
    End Property

    Private ReadOnly Property AtEnd() As Boolean
        Get
            ' This is true on the final page, and also when there are no pages and the index is
            ' still -1.
            Return Me.CurrentPageIndex >= Me.Pages.Count - 1
        End Get
    End Property

    ''' <summary>
    ''' The current page gets its advance hook before the dialog closes with OK, the same as when it
    ''' is left by Next.
    ''' </summary>
    Private Sub FinishWizard()

        Me.CurrentPage.OnPageAdvance()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

    '********************************************
    '    Private instance event handler methods
    '********************************************

#Region " Private instance event handler methods "

    ''' <summary>
    ''' Cancel skips every page hook and only sets the dialog result.
    ''' </summary>
    Private Sub CancelWizardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelWizardButton.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Finish runs only when a page is shown and it accepts advancing. Otherwise the click does
    ''' nothing and the page stays up.
    ''' </summary>
    Private Sub FinishWizardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishWizardButton.Click

        If Me.CurrentPage IsNot Nothing AndAlso Me.CurrentPage.CanAdvance Then Me.FinishWizard()

    End Sub

    Private Sub AdvanceToNextPageInWizardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvanceToNextPageInWizardButton.Click

        '1) Make sure the user can't abuse the back/next button to generate the length of the 
        Me.AdvanceToNextPageInWizardButton.Enabled = False

        '2) Pass control on to the navigation code
        Me.Navigate(WizardNavigation.NextPage)

    End Sub

    ''' <summary>
    ''' Navigate always re-enables the button through SetButtonsStatus afterwards, so it comes back
    ''' enabled even when no move happened.
    ''' </summary>
    Private Sub ReturnToPreviousPageInWizardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReturnToPreviousPageInWizardButton.Click

        '1) Don't allow page skipping by clicking back lots of time
        Me.ReturnToPreviousPageInWizardButton.Enabled = False

        '2) Pass control on to the navigation code
        Me.Navigate(WizardNavigation.PreviousPage)

    End Sub

#End Region

End Class
