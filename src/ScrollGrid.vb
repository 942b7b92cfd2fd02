''' <summary>
''' A user control that plots a scrolling history of integer readings as a line graph or a filled
''' area graph. AddValue stores each reading in a circular buffer of MaxPoints + 1 slots, adjusts
''' the vertical scale when AutoScale is on, and invalidates GraphDisplay. Outside design time, a
''' one-second timer also invalidates it. GraphDisplay's Paint handler then draws the buffer from
''' oldest to newest, left to right, scaled against _MaxValue. MaxPoints must be set before the
''' first AddValue, because the buffer is sized only then.
''' </summary>
Public Class ScrollGrid
    Private _MinValue As Integer
    Private _MaxValue As Integer
    ''' <summary>
    ''' Floor for auto scaling, set only through MaxValue; shrinking the scale never takes _MaxValue
    ''' below it.
    ''' </summary>
    Private _MinimumMaxValue As Integer
    Private _MaxPoints As Integer
    ''' <summary>
    ''' _CurrentPoint is the slot of the newest reading and _StartPoint is the slot just after it,
    ''' which holds the oldest; both wrap from _MaxPoints back to 0.
    ''' </summary>
    Private _CurrentPoint As Integer
    Private _StartPoint As Integer
    ''' <summary>
    ''' Nothing until the first AddValue; after that it holds _MaxPoints + 1 readings.
    ''' </summary>
    Private PointBuffer() As Single

    Private _Started As Boolean = False
    Private _DrawGrid As Boolean = True
    Private _FillGraph As Boolean = True
    Private _AutoScale As Boolean = True

    Private RedrawTimer As New Timer()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Outside design time, Redraw runs every 1000 ms, in addition to the redraw that each
        ' AddValue triggers.
        RedrawTimer.Interval = 1000

        If System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime Then
            RedrawTimer.Enabled = False
        Else
            AddHandler RedrawTimer.Tick, AddressOf Redraw
            RedrawTimer.Enabled = True
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property Title() As String
        Get
            Return GraphTitle.Text
        End Get
        Set(ByVal value As String)
            GraphTitle.Text = value
        End Set
    End Property

    Public Property MinValue() As Integer
        Get
            Return _MinValue
        End Get
        Set(ByVal value As Integer)
            _MinValue = value
        End Set
    End Property

    Public Property MaxValue() As Integer
        Get
            Return _MaxValue
        End Get
        Set(ByVal value As Integer)
            _MaxValue = value
            ' Setting the scale also sets the floor that auto scaling cannot shrink below.
            _MinimumMaxValue = value
            GraphMaxValue.Text = _MaxValue
        End Set
    End Property

    Public Property MaxPoints() As Integer
        Get
            Return _MaxPoints
        End Get
        Set(ByVal value As Integer)
            _MaxPoints = value
        End Set
    End Property

    Public Property DrawGrid() As Boolean
        Get
            Return _DrawGrid
        End Get
        Set(ByVal value As Boolean)
            _DrawGrid = value
        End Set
    End Property

    Public Property FillGraph() As Boolean
        Get
            Return _FillGraph
        End Get
        Set(ByVal value As Boolean)
            _FillGraph = value
        End Set
    End Property

    Public Property AutoScale() As Boolean
        Get
            Return _AutoScale
        End Get
        Set(ByVal value As Boolean)
            _AutoScale = value
        End Set
    End Property

    Public Sub AddValue(ByVal Point As Integer)
        ' The buffer is sized from MaxPoints only here, so later changes to MaxPoints do not
        ' resize it.
        If Not _Started Then
            CreatePointBuffer()
            _Started = True
        End If

        ' Both indexes advance together, which keeps start one slot past current; with MaxPoints =
        ' 4, the first reading goes to slot 4 and drawing starts at slot 0.
        _CurrentPoint += 1
        If _CurrentPoint > _MaxPoints Then _CurrentPoint = 0
        _StartPoint += 1
        If _StartPoint > _MaxPoints Then _StartPoint = 0

        If _AutoScale Then
            If Point > _MaxValue Then
                ' Growing the scale leaves 25% headroom, and the Double result is rounded into the
                ' Integer: a reading of 80 gives a scale of 100, and a reading of 90 gives 112.5,
                ' stored as 112.
                _MaxValue = Point * 1.25
                GraphMaxValue.Text = _MaxValue
            Else
                Dim I As Integer
                Dim NewScale As Boolean = (Point <= 0.75 * _MaxValue)
                Dim CurrentMax As Integer = Point

                ' The scan runs before the new reading is stored, so the new reading is counted
                ' from the start. If neither it nor any stored reading is above 75% of the scale,
                ' the scale shrinks to 1.25 times the largest one. For example, a scale of 200
                ' with a peak of 100 becomes 125.
                For I = 0 To _MaxPoints
                    If PointBuffer(I) > 0.75 * (_MaxValue) Then NewScale = False
                    If PointBuffer(I) > CurrentMax Then
                        CurrentMax = PointBuffer(I)
                    End If
                Next

                If NewScale Then
                    _MaxValue = 1.25 * CurrentMax
                    If _MaxValue < _MinimumMaxValue Then _MaxValue = _MinimumMaxValue
                    GraphMaxValue.Text = _MaxValue
                End If
            End If
            ' A zero scale would put zero under every drawing division, so 100 is used instead;
            ' this check runs only with AutoScale on.
            If _MaxValue = 0 Then
                _MaxValue = 100
                GraphMaxValue.Text = _MaxValue
            End If

            PointBuffer(_CurrentPoint) = Point
        Else
            ' Without AutoScale, readings above the scale are clipped to it, and readings below
            ' zero are stored unchanged.
            If Point > _MaxValue Then
                Point = _MaxValue
            End If

            PointBuffer(_CurrentPoint) = Point

        End If


        Redraw()
    End Sub

    Public Sub Redraw()
        ' Redraw only invalidates; the actual drawing happens in GraphDisplay_Paint.
        If Me.Visible Then GraphDisplay.Invalidate()
    End Sub

    ''' <summary>
    ''' DrawGrid is read only by DrawFilledGraph, so no grid appears in this plain line drawing.
    ''' </summary>
    Private Sub DrawGraph(ByVal e As System.Drawing.Graphics)
        e.Clear(System.Drawing.Color.Black)

        ' Before the first AddValue the buffer is Nothing, so only the black background is
        ' painted.
        If _MaxPoints = 0 Or PointBuffer Is Nothing Then Exit Sub

        Dim Point As Integer
        Dim X1, Y1, X2, Y2 As Integer
        Dim I As Integer

        For I = 0 To _MaxPoints
            Point = _StartPoint + I
            ' Walks the ring starting from the oldest slot: with MaxPoints = 4 and start 3, I =
            ' 0..4 reads slots 3, 4, 0, 1, 2.
            If Point > _MaxPoints Then Point = 0 + (Point - MaxPoints - 1)

            X1 = (I / _MaxPoints) * GraphDisplay.ClientSize.Width
            ' The reading over _MaxValue scales the height, and the result is subtracted from the
            ' client height because screen Y grows downward: with height 100, scale 200 and
            ' reading 50, Y1 = 25, drawn at y = 75.
            Y1 = (PointBuffer(Point) / _MaxValue) * GraphDisplay.ClientSize.Height

            Point += 1

            If Point > _MaxPoints Then Point = 0

            X2 = ((I + 1) / _MaxPoints) * GraphDisplay.ClientSize.Width
            Y2 = (PointBuffer(Point) / _MaxValue) * GraphDisplay.ClientSize.Height
            e.DrawLine(Pens.Yellow, X1, GraphDisplay.ClientSize.Height - Y1, X2, GraphDisplay.ClientSize.Height - Y2)
        Next
    End Sub

    Private Sub DrawFilledGraph(ByVal e As System.Drawing.Graphics)
        Try


            ' Passing Nothing draws through a new Graphics from CreateGraphics on each call;
            ' GraphDisplay_Paint always passes its own Graphics.
            If e Is Nothing Then
                GraphDisplay.CreateGraphics.Clear(System.Drawing.Color.Black)
            Else
                e.Clear(System.Drawing.Color.Black)
            End If

            If _MaxPoints = 0 Or PointBuffer Is Nothing Then Exit Sub

            Dim Point As Integer
            Dim X1, Y1, X2, Y2 As Integer
            Dim I As Integer
            Dim Points(4) As Drawing.Point
            Dim MyPath As Drawing2D.GraphicsPath
            Dim FillBrush As System.Drawing.SolidBrush = New SolidBrush(Color.DarkGreen)

            ' Three passes run in order: the filled area, then the grid, then the yellow line, so
            ' each layer is painted over the one before it.
            For I = 0 To _MaxPoints
                Point = _StartPoint + I
                If Point > _MaxPoints Then Point = 0 + (Point - MaxPoints - 1)

                X1 = ((I / _MaxPoints) * GraphDisplay.ClientSize.Width)
                Y1 = ((PointBuffer(Point) / _MaxValue) * GraphDisplay.ClientSize.Height)

                Point += 1

                If Point > _MaxPoints Then Point = 0

                X2 = (((I + 1) / _MaxPoints) * GraphDisplay.ClientSize.Width)
                Y2 = ((PointBuffer(Point) / _MaxValue) * GraphDisplay.ClientSize.Height)

                ' Each segment becomes a closed quadrilateral from the line down to the bottom
                ' edge; the fifth point repeats the first to close it.
                Points(0) = New Point(X1, GraphDisplay.ClientSize.Height - Y1)
                Points(1) = New Point(X2, GraphDisplay.ClientSize.Height - Y2)
                Points(2) = New Point(X2, GraphDisplay.ClientSize.Height)
                Points(3) = New Point(X1, GraphDisplay.ClientSize.Height)
                Points(4) = New Point(X1, GraphDisplay.ClientSize.Height - Y1)

                MyPath = New Drawing2D.GraphicsPath
                MyPath.AddPolygon(Points)

                If e Is Nothing Then
                    GraphDisplay.CreateGraphics.FillPath(FillBrush, MyPath)
                Else
                    e.FillPath(FillBrush, MyPath)
                End If
                MyPath.Dispose()

            Next
            FillBrush.Dispose()

            If _DrawGrid Then
                If e Is Nothing Then
                    ' Nine lines at tenths of the height: a height of 200 puts them at 20, 40, up
                    ' to 180.
                    For I = 1 To 9
                        GraphDisplay.CreateGraphics.DrawLine(Pens.Green, 0, CInt((I / 10) * GraphDisplay.ClientSize.Height), GraphDisplay.ClientSize.Width, CInt((I / 10) * GraphDisplay.ClientSize.Height))
                    Next
                Else
                    For I = 1 To 9
                        e.DrawLine(Pens.Green, 0, CInt((I / 10) * GraphDisplay.ClientSize.Height), GraphDisplay.ClientSize.Width, CInt((I / 10) * GraphDisplay.ClientSize.Height))
                    Next
                End If
            End If

            For I = 0 To _MaxPoints
                Point = _StartPoint + I
                If Point > _MaxPoints Then Point = 0 + (Point - MaxPoints - 1)

                X1 = ((I / _MaxPoints) * GraphDisplay.ClientSize.Width)
                Y1 = ((PointBuffer(Point) / _MaxValue) * GraphDisplay.ClientSize.Height)

                Point += 1

                If Point > _MaxPoints Then Point = 0

                X2 = (((I + 1) / _MaxPoints) * GraphDisplay.ClientSize.Width)
                Y2 = ((PointBuffer(Point) / _MaxValue) * GraphDisplay.ClientSize.Height)

                If e Is Nothing Then
                    GraphDisplay.CreateGraphics.DrawLine(Pens.Yellow, X1, GraphDisplay.ClientSize.Height - Y1, X2, GraphDisplay.ClientSize.Height - Y2)
                Else
                    e.DrawLine(Pens.Yellow, X1, GraphDisplay.ClientSize.Height - Y1, X2, GraphDisplay.ClientSize.Height - Y2)
                End If



            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DetermineMaxScale()

    End Sub

    Private Sub CreatePointBuffer()
        ' ReDim with upper bound _MaxPoints gives _MaxPoints + 1 slots, all zero.
        ReDim PointBuffer(_MaxPoints)
        ' Both indexes start one step behind, so the first AddValue moves current to _MaxPoints
        ' and wraps start to 0.
        _CurrentPoint = _MaxPoints - 1
        _StartPoint = _MaxPoints
    End Sub

    Private Sub ScrollGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These styles make the control do all of its painting itself in WM_PAINT, through an
        ' off-screen buffer.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
    End Sub

    Private Sub ScrollGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Dim X, Y1, Y2 As Integer

            ' Draws a bracket just right of GraphDisplay: 8-pixel ticks at the vertical centers of
            ' the max and min labels, joined by a vertical line.
            X = (GraphDisplay.Left + GraphDisplay.Width)
            Y1 = GraphMaxValue.Top + CInt(GraphMaxValue.Height / 2)
            Y2 = GraphMinValue.Top + CInt(GraphMinValue.Height / 2)
            e.Graphics.DrawLine(Pens.Black, X, Y1, X + 8, Y1)
            e.Graphics.DrawLine(Pens.Black, X + 8, Y1, X + 8, Y2)
            e.Graphics.DrawLine(Pens.Black, X, Y2, X + 8, Y2)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ScrollGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub ScrollGrid_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Keeps a 13-pixel margin on the width, and room for two label heights plus 5 pixels on
        ' the height; for example, a 200 x 150 control with 13-pixel labels gives a 187 x 119
        ' display.
        GraphDisplay.Width = Me.Width - 13
        GraphDisplay.Height = Me.Height - (GraphMaxValue.Height * 2) - 5
        ' Both labels are right-aligned to the graph's right edge; the max label keeps its top,
        ' and the min label goes 2 pixels below the graph.
        GraphMaxValue.Left = GraphDisplay.Left + GraphDisplay.Width - GraphMaxValue.Width
        GraphMinValue.Top = GraphDisplay.Top + GraphDisplay.Height + 2
        GraphMinValue.Left = GraphDisplay.Left + GraphDisplay.Width - GraphMinValue.Width
    End Sub

    Private Sub GraphDisplay_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GraphDisplay.Paint

        ' FillGraph chooses between the layered filled drawing and the plain line drawing.
        If _FillGraph Then
            DrawFilledGraph(e.Graphics)
        Else
            DrawGraph(e.Graphics)
        End If
    End Sub
End Class
