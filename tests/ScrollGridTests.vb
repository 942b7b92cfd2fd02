''' <summary>
''' Checks the ScrollGrid's scale label as readings arrive and leave, and what it draws once the
''' scale is fixed. Screenshot copies the graph from the screen, so the host form must be visible
''' and uncovered when it runs.
''' </summary>
Public Class ScrollGridTests

    ''' <summary>
    ''' The graph as the screen shows it.
    ''' </summary>
    Private Shared Function Screenshot(ByVal Graph As Control) As Bitmap
        ' DoEvents lets pending paints finish before the copy.
        Application.DoEvents()
        Dim Shot As New Bitmap(Graph.ClientSize.Width, Graph.ClientSize.Height)
        Using Paint = Graphics.FromImage(Shot)
            Paint.CopyFromScreen(Graph.PointToScreen(Point.Empty), Point.Empty, Shot.Size)
        End Using
        Return Shot
    End Function

    <Fact>
    Sub ScaleFollowsTheReadingsShownAndClampsWithoutAutoScale()
        Dim Grid As New ScrollGrid With {.MaxPoints = 10, .MaxValue = 10, .Title = "Load", .Dock = DockStyle.Fill}
        Dim Host As New Form With {.ClientSize = New Size(300, 200)}
        Host.Controls.Add(Grid)
        Drive(Host, Sub()
                        Dim Scale = Find(Of Label)(Grid, "GraphMaxValue")
                        Dim Scales As New List(Of String)
                        ' The 80 comes after the 100 has left, under a scale of 125: the scale shrinks to 100.
                        For Each Reading In {5, 100}.Concat(Enumerable.Repeat(5, 11)).Concat({80}).Concat(Enumerable.Repeat(5, 12))
                            Grid.AddValue(Reading)
                            Scales.Add(Scale.Text)
                        Next
                        ' Traced: 5 shows the MaxValue of 10, and 100 raises it to 125. The eleven
                        ' 5s keep 125, and the 80 drops it to 100. Eleven more 5s keep 100, and
                        ' the twelfth shows 10.
                        Assert.Equal({"10", "125"}.Concat(Enumerable.Repeat("125", 11)).Concat(Enumerable.Repeat("100", 12)).Concat({"10"}), Scales)

                        Grid.AutoScale = False
                        ' With AutoScale off, the scale stays at 50 and each 80 is clamped to it.
                        Grid.MaxValue = 50
                        For Each Line In {False, True}
                            Grid.FillGraph = Not Line
                            For Each Reading In Enumerable.Repeat(80, 11)
                                Grid.AddValue(Reading)
                            Next
                            Dim Shot = Screenshot(Find(Of PictureBox)(Grid, "GraphDisplay"))
                            ' Clamped at the scale, the readings are drawn along the top edge.
                            Assert.Equal(Color.Yellow.ToArgb, Shot.GetPixel(Shot.Width \ 2, 0).ToArgb)
                            ' Three pixels below the middle, the filled graph is dark green, while
                            ' the line-only graph leaves the pixel black.
                            Assert.Equal(If(Line, Color.Black, Color.DarkGreen).ToArgb, Shot.GetPixel(Shot.Width \ 2, Shot.Height \ 2 + 3).ToArgb)
                        Next
                        Assert.Equal("50", Scale.Text)
                    End Sub)
    End Sub

End Class
