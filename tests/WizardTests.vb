''' <summary>
''' Checks the Wizard form with StepPage, a page whose relevance, validity, self-advance and
''' placement each test sets, and which counts its OnPageAdvance calls. Heading joins the title,
''' description and progress labels with "|". Click and Enabled find buttons by a name plus the
''' "WizardButton" suffix. Each test acts while the wizard is shown through Drive, so a wizard left
''' open ends with Cancel.
''' </summary>
Public Class WizardTests

    ''' <summary>
    ''' A page whose answers the test sets, and which counts its advances.
    ''' </summary>
    Class StepPage
        Inherits WizardPage

        Public PageName As String
        ''' <summary>
        ''' IsCurrentlyRelevant returns this, and the wizard's navigation steps over pages that
        ''' return False.
        ''' </summary>
        Public Relevant As Boolean = True
        ''' <summary>
        ''' When False, ValidatePage puts an error on Field, and the wizard will not leave the page.
        ''' </summary>
        Public Valid As Boolean = True
        ''' <summary>
        ''' AdvancesAutomatically returns this; such pages move on through Ready rather than the
        ''' Next button.
        ''' </summary>
        Public Automatic As Boolean
        Public Placement As WizardPagePosition
        ''' <summary>
        ''' Counts OnPageAdvance calls, which the wizard makes on each successful Next and on
        ''' Finish.
        ''' </summary>
        Public Advanced As Integer
        Public Field As New TextBox

        ''' <summary>
        ''' Pages default to 200 by 150, and the size feeds into how the page host is sized.
        ''' </summary>
        Sub New(ByVal Name As String, Optional ByVal Width As Integer = 200, Optional ByVal Height As Integer = 150)
            PageName = Name
            Me.Size = New Size(Width, Height)
            Me.Controls.Add(Field)
        End Sub

        Public Overrides ReadOnly Property Title As String
            Get
                Return PageName
            End Get
        End Property

        Public Overrides ReadOnly Property Description As String
            Get
                Return "About " & PageName
            End Get
        End Property

        Public Overrides ReadOnly Property Position As WizardPagePosition
            Get
                Return Placement
            End Get
        End Property

        Public Overrides ReadOnly Property AdvancesAutomatically As Boolean
            Get
                Return Automatic
            End Get
        End Property

        Public Overrides Function IsCurrentlyRelevant() As Boolean
            Return Relevant
        End Function

        Protected Overrides Function ValidatePage() As Boolean
            ' The message goes to Feedback on Field, where ErrorShown reads it back.
            If Not Valid Then ProvideErrorFeedback(Field, PageName & " is incomplete")
            Return Valid
        End Function

        Public Overrides Sub OnPageAdvance()
            Advanced += 1
        End Sub

        Sub Ready()
            ' Exposes the protected RaiseReadyToAdvance so a test can signal a page at any time,
            ' whether it is current or not.
            RaiseReadyToAdvance()
        End Sub

        ReadOnly Property ErrorShown As String
            Get
                Return Feedback.GetError(Field)
            End Get
        End Property
    End Class

    Private Shared Function Heading(ByVal Wizard As Wizard) As String
        ' For example "First|About First|Step 1 of 3".
        Return String.Join("|", {"PageTitle", "PageDescription", "WizardProgressDisplay"}.Select(Function(Name) Find(Of Label)(Wizard, Name).Text))
    End Function

    Private Shared Sub Click(ByVal Wizard As Wizard, ByVal Name As String)
        ' Buttons are named like "AdvanceToNextPageInWizardButton".
        Find(Of Button)(Wizard, Name & "WizardButton").PerformClick()
    End Sub

    Private Shared Function Enabled(ByVal Wizard As Wizard, ByVal Name As String) As Boolean
        Dim Button = Find(Of Button)(Wizard, Name & "WizardButton")
        ' A hidden button counts as not enabled.
        Return Button.Visible AndAlso Button.Enabled
    End Function

    <Fact>
    Sub NextAndBackWalkTheRelevantPagesAndFinishCloses()
        Dim First As New StepPage("First"), Skipped As New StepPage("Skipped") With {.Relevant = False}, Last As New StepPage("Last")
        Dim Wizard As New Wizard("Setup", {First, Skipped, Last})
        Dim Result = Drive(Wizard, Sub()
                                       Assert.Equal("Setup", Wizard.Text)
                                       ' Progress counts every page, including the irrelevant one,
                                       ' giving 3 pages.
                                       Assert.Equal("First|About First|Step 1 of 3", Heading(Wizard))
                                       Assert.False(Enabled(Wizard, "ReturnToPreviousPageIn"))
                                       Assert.False(Enabled(Wizard, "Finish"))
                                       ' Next skips the irrelevant page and lands on Last, "Step 3
                                       ' of 3".
                                       Click(Wizard, "AdvanceToNextPageIn")
                                       Assert.Equal("Last|About Last|Step 3 of 3", Heading(Wizard))
                                       Assert.False(Enabled(Wizard, "AdvanceToNextPageIn"))
                                       ' On the last page, Next and Cancel are both off.
                                       Assert.False(Enabled(Wizard, "Cancel"))
                                       Click(Wizard, "ReturnToPreviousPageIn")
                                       Assert.Equal("First|About First|Step 1 of 3", Heading(Wizard))
                                       Click(Wizard, "AdvanceToNextPageIn")
                                       ' Finish closes the wizard with OK.
                                       Click(Wizard, "Finish")
                                   End Sub)
        Assert.Equal(DialogResult.OK, Result)
        ' First advanced twice for its two Nexts, Skipped never, and Last once for Finish.
        Assert.Equal({2, 0, 1}, {First.Advanced, Skipped.Advanced, Last.Advanced})

        ' The constructor takes a List as well as an array.
        Dim Cancelled As New Wizard("Setup", New List(Of WizardPage) From {New StepPage("Only"), New StepPage("Other")})
        Assert.Equal(DialogResult.Cancel, Drive(Cancelled, Sub() Click(Cancelled, "Cancel")))

        ' No relevant page after the current one, and none at all: the wizard stays where it is.
        Dim Stuck As New Wizard("Setup", {New StepPage("Only"), New StepPage("Hidden") With {.Relevant = False}})
        Assert.Equal(DialogResult.Cancel, Drive(Stuck, Sub()
                                                           Click(Stuck, "AdvanceToNextPageIn")
                                                           Assert.Equal("Only|About Only|Step 1 of 2", Heading(Stuck))
                                                           Click(Stuck, "Cancel")
                                                       End Sub))
        Dim Empty As New Wizard("Setup", New WizardPage() {})
        ' With no pages, clicking Next and Finish must not throw, and Cancel then ends the wizard
        ' with Cancel.
        Assert.Equal(DialogResult.Cancel, Drive(Empty, Sub()
                                                           Click(Empty, "AdvanceToNextPageIn")
                                                           Click(Empty, "Finish")
                                                           Click(Empty, "Cancel")
                                                       End Sub))
    End Sub

    <Fact>
    Sub InvalidPageKeepsTheWizardWhereItIs()
        Dim First As New StepPage("First") With {.Valid = False}, Last As New StepPage("Last") With {.Valid = False}
        Dim Wizard As New Wizard("Setup", {First, Last})
        Dim Result = Drive(Wizard, Sub()
                                       ' An invalid page keeps the wizard on it, shows the error
                                       ' and skips OnPageAdvance.
                                       Click(Wizard, "AdvanceToNextPageIn")
                                       Assert.Equal("First|About First|Step 1 of 2", Heading(Wizard))
                                       Assert.Equal("First is incomplete", First.ErrorShown)
                                       Assert.Equal(0, First.Advanced)
                                       ' Next stays enabled after a failed validation.
                                       Assert.True(Enabled(Wizard, "AdvanceToNextPageIn"))
                                       First.Valid = True
                                       Click(Wizard, "AdvanceToNextPageIn")
                                       ' The error clears once the page validates.
                                       Assert.Equal("", First.ErrorShown)
                                       ' Finish validates the last page too; when that fails, the
                                       ' dialog stays open.
                                       Click(Wizard, "Finish")
                                       Assert.True(Wizard.Visible)
                                       Assert.Equal("Last is incomplete", Last.ErrorShown)
                                       Assert.Equal(0, Last.Advanced)
                                   End Sub)
        ' Drive closes the still-open wizard, which gives Cancel.
        Assert.Equal(DialogResult.Cancel, Result)
    End Sub

    <Fact>
    Sub SelfAdvancingPagesMoveOnAndFinishWhenReady()
        ' Working advances itself but starts invalid; Closing advances itself and is valid.
        Dim First As New StepPage("First"), Working As New StepPage("Working") With {.Automatic = True, .Valid = False}, Closing As New StepPage("Closing") With {.Automatic = True}
        Dim Wizard As New Wizard("Setup", {First, Working, Closing})
        Dim Result = Drive(Wizard, Sub()
                                       Click(Wizard, "AdvanceToNextPageIn")
                                       Assert.Equal("Working|About Working|Step 2 of 3", Heading(Wizard))
                                       ' On a self-advancing page, both Back and Next are off.
                                       Assert.False(Enabled(Wizard, "ReturnToPreviousPageIn") Or Enabled(Wizard, "AdvanceToNextPageIn"))
                                       ' Ready from a page that is not current is ignored, so
                                       ' First.Advanced stays at 1.
                                       First.Ready()
                                       ' Ready runs validation, so the invalid page stays and
                                       ' shows its error.
                                       Working.Ready()
                                       Assert.Equal("Working is incomplete", Working.ErrorShown)
                                       Working.Valid = True
                                       Working.Ready()
                                       ' Once the page is valid, Ready moves to the next page.
                                       Assert.Equal("Closing|About Closing|Step 3 of 3", Heading(Wizard))
                                       ' Finish is off because Closing advances itself.
                                       Assert.False(Enabled(Wizard, "Finish"))
                                       ' Working is no longer current, so its Ready changes
                                       ' nothing.
                                       Working.Ready()
                                       Assert.True(Wizard.Visible)
                                       ' Ready on the last self-advancing page finishes the wizard
                                       ' with OK.
                                       Closing.Ready()
                                   End Sub)
        Assert.Equal(DialogResult.OK, Result)
        ' Each page advanced exactly once; the failed and ignored Readies are not counted.
        Assert.Equal({1, 1, 1}, {First.Advanced, Working.Advanced, Closing.Advanced})
    End Sub

    <Fact>
    Sub PageListChangesKeepTheCurrentPageAndFitTheLargestPage()
        Dim Pages = {"A", "B", "C", "D", "E"}.Select(Function(Name) New StepPage(Name)).ToArray
        Dim Wizard As New Wizard("Setup", Pages)
        ' Peeks at the next page's title by going forward and back, which leaves the current page
        ' unchanged; it needs both buttons enabled.
        Dim NextTitle = Function() As String
                            Click(Wizard, "AdvanceToNextPageIn")
                            Dim Title = Find(Of Label)(Wizard, "PageTitle").Text
                            Click(Wizard, "ReturnToPreviousPageIn")
                            Return Title
                        End Function
        Dim Intro As New StepPage("Intro")
        Drive(Wizard, Sub()
                          ' The current page is now B.
                          Click(Wizard, "AdvanceToNextPageIn")
                          Wizard.InsertPage(0, Intro)
                          ' The list is now Intro, X, Y, A, B, C, D, E with B still current, so
                          ' Back lands on A, page 4 of 8.
                          Wizard.InsertPages(1, New List(Of WizardPage) From {New StepPage("X"), New StepPage("Y")})
                          Click(Wizard, "ReturnToPreviousPageIn")
                          Assert.Equal("A|About A|Step 4 of 8", Heading(Wizard))
                          ' The list is now X, Y, A, B and so on; A stays current and its next
                          ' page is B.
                          Wizard.RemovePage(Intro)
                          Assert.Equal("B", NextTitle())
                          ' Removes X and Y, giving A to E again, with A as page 1 of 5.
                          Wizard.RemovePages(0, 2)
                          Assert.Equal("B", NextTitle())
                          Assert.Equal("A|About A|Step 1 of 5", Heading(Wizard))
                          Wizard.InsertPage(0, New StepPage("U"))
                          ' The list is U, V, A, B and so on; inserting before the current page
                          ' leaves A current.
                          Wizard.InsertPages(1, New List(Of WizardPage) From {New StepPage("V")})
                          Assert.Equal("B", NextTitle())
                          ' Removes U and V again.
                          Wizard.RemovePages(0, 2)
                          Wizard.AppendPage(New StepPage("Large", 500, 400))
                          ' The host grows to the largest page plus 20 on each side: 500 + 40 by
                          ' 400 + 40.
                          Assert.Equal(New Size(540, 440), Find(Of Panel)(Wizard, "PageHost").Size)
                          Wizard.InsertPageAfterCurrent(New StepPage("Z"))
                          ' The list is now A, W, Z, B, C, D, E, Large, so W comes next.
                          Wizard.InsertPagesAfterCurrent(New List(Of WizardPage) From {New StepPage("W")})
                          Assert.Equal("W", NextTitle())
                          ' Removes W, leaving Z next.
                          Wizard.RemoveNextPage()
                          Assert.Equal("Z", NextTitle())
                          ' Removes Z and B, leaving C next.
                          Wizard.RemoveNextPages(2)
                          Assert.Equal("C", NextTitle())
                          ' Removes C and D, up to but not including E.
                          Wizard.RemoveNextPagesUntilPage(Pages(4))
                          Assert.Equal("E", NextTitle())
                          ' Drops E and Large, leaving only A.
                          Wizard.RemoveAllSubsequentPages()
                          Wizard.Navigate(WizardNavigation.FirstPage)
                          ' A is now the last page, so Finish is on.
                          Assert.True(Enabled(Wizard, "Finish"))
                          ' Without Large, the host shrinks back to 300 by 300. That is more than
                          ' a 200 by 150 page plus 40, so 300 by 300 acts as a floor here.
                          Assert.Equal(New Size(300, 300), Find(Of Panel)(Wizard, "PageHost").Size)
                      End Sub)
    End Sub

    ''' <summary>
    ''' A bitmap of one colour with a white mark.
    ''' </summary>
    Private Shared Function Painted(ByVal Size As Size, ByVal Background As Color, ByVal Mark As Rectangle) As Bitmap
        Painted = New Bitmap(Size.Width, Size.Height)
        Using Paint = Graphics.FromImage(Painted)
            Paint.Clear(Background)
            Paint.FillRectangle(Brushes.White, Mark)
        End Using
    End Function

    <Fact>
    Sub SplashImageDocksByShapeAndTakesItsBackground()
        Dim Wizard As New Wizard("Setup", {New StepPage("Only")})
        Drive(Wizard, Sub()
                          Dim Host = Find(Of PictureBox)(Wizard, "ImageHost")
                          Dim Plain = Wizard.ClientSize
                          ' Taller than wide, the image docks left and widens the client area by
                          ' its 100 px width.
                          Wizard.Image = Painted(New Size(100, 300), Color.Navy, New Rectangle(40, 0, 20, 300))
                          Assert.Equal(WizardImagePosition.Left, Wizard.ImagePosition)
                          Assert.True(Host.Visible)
                          Assert.Equal(DockStyle.Left, Host.Dock)
                          Assert.Equal(New Size(Plain.Width + 100, Plain.Height), Wizard.ClientSize)
                          ' The mark touches no corner, so all four corners of this image are
                          ' navy.
                          Assert.Equal(Color.Navy.ToArgb, Wizard.ImageBackColor.ToArgb)

                          ' Wider than tall, this image docks on top and adds its 60 px height
                          ' instead.
                          Wizard.Image = Painted(New Size(300, 60), Color.Olive, New Rectangle(0, 0, 1, 1))
                          Assert.Equal(DockStyle.Top, Host.Dock)
                          Assert.Equal(New Size(Plain.Width, Plain.Height + 60), Wizard.ClientSize)
                          ' The 1 by 1 white mark at 0,0 makes the corners differ, and the backing
                          ' colour stays Navy.
                          Assert.Equal(Color.Navy.ToArgb, Wizard.ImageBackColor.ToArgb)

                          ' None hides the host and gives back the space it took.
                          Wizard.ImagePosition = WizardImagePosition.None
                          Assert.False(Host.Visible)
                          Assert.Equal(Plain, Wizard.ClientSize)

                          Wizard.ImagePosition = WizardImagePosition.Top
                          ' Even with Top set, no image means a hidden host and no extra space.
                          Wizard.Image = Nothing
                          Assert.Null(Host.Image)
                          Assert.False(Host.Visible)
                          Assert.Equal(Plain, Wizard.ClientSize)
                      End Sub)
    End Sub

    <Fact>
    Sub PagesArePlacedByPositionAndTheLookFollowsTheSettings()
        ' Centred keeps the default placement, and each of the others uses a different placement.
        Dim Centred As New StepPage("Centred", 400, 100), Across As New StepPage("Across", 200, 100) With {.Placement = WizardPagePosition.CentreVertically}
        Dim Down As New StepPage("Down", 200, 100) With {.Placement = WizardPagePosition.CentreHorizontally}, Filled As New StepPage("Filled", 200, 100) With {.Placement = WizardPagePosition.Fill}
        Dim Wizard As New Wizard("Setup", {Centred, Across, Down, Filled})
        Drive(Wizard, Sub()
                          Wizard.PagePadding = New Padding(10)
                          Dim Host = Find(Of Panel)(Wizard, "PageHost")
                          ' The widest page, 400, plus 10 on each side gives 420, while the height
                          ' stays 300.
                          Assert.Equal(New Size(420, 300), Host.Size)
                          Wizard.PagePadding = New Padding(20)
                          ' 400 plus 20 on each side.
                          Assert.Equal(New Size(440, 300), Host.Size)
                          Wizard.PagePadding = New Padding(0)
                          Wizard.Navigate(WizardNavigation.NextPage)
                          ' CentreVertically stretches the page to the full 400 width and centres
                          ' it down: (300 - 100) / 2 = 100.
                          Assert.Equal(New Rectangle(0, 100, 400, 100), Across.Bounds)
                          Click(Wizard, "AdvanceToNextPageIn")
                          ' CentreHorizontally stretches the page to the full 300 height and
                          ' centres it across: (400 - 200) / 2 = 100.
                          Assert.Equal(New Rectangle(100, 0, 200, 300), Down.Bounds)
                          Click(Wizard, "AdvanceToNextPageIn")
                          ' Fill takes the whole 400 by 300 area.
                          Assert.Equal(New Rectangle(0, 0, 400, 300), Filled.Bounds)
                          Wizard.Navigate(WizardNavigation.FirstPage)
                          ' With the default placement, Centred keeps its 400 by 100 size and sits
                          ' 100 down, since it already spans the full width.
                          Assert.Equal(New Rectangle(0, 100, 400, 100), Centred.Bounds)

                          Wizard.ShowProgress = False
                          Assert.False(Find(Of Label)(Wizard, "WizardProgressDisplay").Visible)
                          Wizard.PageDescriptionBackColor = Color.Azure
                          Assert.Equal(Color.Azure, Find(Of TableLayoutPanel)(Wizard, "PageDescriptionPanel").BackColor)
                          Wizard.PageBorderColor = Color.Red
                          ' Only the round trip of the property is checked.
                          Assert.Equal(Color.Red, Wizard.PageBorderColor)
                          Wizard.AllowResize = True
                          ' AllowResize switches the border between Sizable and FixedDialog.
                          Assert.Equal(FormBorderStyle.Sizable, Wizard.FormBorderStyle)
                          Wizard.AllowResize = False
                          Assert.Equal(FormBorderStyle.FixedDialog, Wizard.FormBorderStyle)
                      End Sub)
    End Sub

    <Fact>
    Sub MessagePageShowsItsMessageAndCanForbidGoingBack()
        ' AllowReverseNavigation:=False turns Back off while this page is current.
        Dim Message As New WizardMessagePage("Done", "All set", "The mailbox was created.", AllowReverseNavigation:=False)
        Dim Wizard As New Wizard("Setup", {New StepPage("First"), Message})
        Drive(Wizard, Sub()
                          Click(Wizard, "AdvanceToNextPageIn")
                          ' The page's title and subtitle fill the heading.
                          Assert.Equal("Done|All set|Step 2 of 2", Heading(Wizard))
                          Dim Label = Find(Of Label)(Message, "MessageLabel")
                          Assert.Equal("The mailbox was created.", Label.Text)
                          ' The label fills the host's client area, less 40 each way.
                          Assert.Equal(Find(Of Panel)(Wizard, "PageHost").ClientRectangle.Size - New Size(40, 40), Label.Size)
                          Assert.False(Enabled(Wizard, "ReturnToPreviousPageIn"))
                      End Sub)
    End Sub

End Class
