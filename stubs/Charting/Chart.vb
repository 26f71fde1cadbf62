' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono build throws NotImplementedException.
' Only what 004_WindowsApplication1 (Start) uses: a Chart drawing its series as lines on its first chart area,
' scaled to the axes (Minimum/Maximum where set, else the data), with grid, labelled ticks, axis titles and titles.
' The Paint event is raised first (Start fills the series there), then the series are drawn.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        FastLine = 6
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                ' A name that no element has gives Nothing in this stub, unlike the library's
                ' collection, which throws an ArgumentException.
                Return Me.FirstOrDefault(Function(el) el.Name = name)
            End Get
        End Property
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
    End Class

    Public Class Axis
        Public Property Title As String = ""
        Public Property TitleAlignment As StringAlignment = StringAlignment.Center
        Public Property LineColor As Color = Color.Black
        Public ReadOnly Property MajorGrid As New Grid
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public ReadOnly Property LabelStyle As New LabelStyle
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Public Function AddXY(ByVal xValue As Double, ByVal yValue As Double) As Integer
            Add(New DataPoint With {.XValue = xValue, .YValues = {yValue}})
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement
        ''' <summary>
        ''' This property is stored but never read, and every series is drawn on ChartAreas(0),
        ''' whereas the library draws a series in the chart area this property names.
        ''' </summary>
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.FastLine
        Public Property Color As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Titles As New ChartNamedElementCollection(Of Title)
        ' Colours of the series that set none, by their place in Series.
        Private Shared Tavolozza() As Color = {Color.RoyalBlue, Color.Orange, Color.ForestGreen}

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics, y As Single = 4
            For Each t As Title In Titles
                If t.Text <> "" Then
                    Dim h As Single = g.MeasureString(t.Text, t.Font).Height
                    g.DrawString(t.Text, t.Font, Brushes.Black, New RectangleF(0, y, Width, h), New StringFormat With {.Alignment = StringAlignment.Center})
                    y += h
                End If
            Next
            If ChartAreas.Count = 0 Then Exit Sub

            ' Limits: those set on the axes, else the extremes of the points.
            Dim ax As Axis = ChartAreas(0).AxisX, ay As Axis = ChartAreas(0).AxisY
            Dim xs = Series.SelectMany(Function(s) s.Points).Select(Function(p) p.XValue).DefaultIfEmpty(0)
            Dim ys = Series.SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)).DefaultIfEmpty(0)
            ' Axis limits that are not set take the exact extremes of the data here, where the
            ' library widens automatic limits to rounded values.
            Dim x0 As Double = If(Double.IsNaN(ax.Minimum), xs.Min, ax.Minimum), x1 As Double = If(Double.IsNaN(ax.Maximum), xs.Max, ax.Maximum)
            Dim y0 As Double = If(Double.IsNaN(ay.Minimum), ys.Min, ay.Minimum), y1 As Double = If(Double.IsNaN(ay.Maximum), ys.Max, ay.Maximum)
            If x1 <= x0 Then x1 = x0 + 1
            If y1 <= y0 Then y1 = y0 + 1

            ' Plot rectangle: room on the left for the Y labels and title, below for the X labels and title,
            ' above and on the right for the end labels.
            Dim f As Font = Font, hf As Single = g.MeasureString("0", f).Height
            Dim tY As List(Of Double) = Tacche(ay, y0, y1)
            Dim wl As Single = tY.Select(Function(v) g.MeasureString(v.ToString(ay.LabelStyle.Format), f).Width).Max
            Dim r As New RectangleF(hf + wl + 8, y + hf, Width - 3 * hf - wl - 8, Height - y - 3 * hf - 8)
            If r.Width <= 0 Or r.Height <= 0 Then Exit Sub
            Dim px = Function(v As Double) CSng(r.Left + (v - x0) / (x1 - x0) * r.Width)
            Dim py = Function(v As Double) CSng(r.Bottom - (v - y0) / (y1 - y0) * r.Height)

            ' Grid and labelled ticks, axis lines on the left and bottom edges, axis titles.
            Dim destra As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Dim centro As New StringFormat With {.Alignment = StringAlignment.Center}
            Using pg As New Pen(ay.MajorGrid.LineColor)
                For Each v In tY
                    g.DrawLine(pg, r.Left, py(v), r.Right, py(v))
                    g.DrawString(v.ToString(ay.LabelStyle.Format), f, Brushes.Black, r.Left - 2, py(v), destra)
                Next
            End Using
            Using pg As New Pen(ax.MajorGrid.LineColor)
                For Each v In Tacche(ax, x0, x1)
                    g.DrawLine(pg, px(v), r.Top, px(v), r.Bottom)
                    g.DrawString(v.ToString(ax.LabelStyle.Format), f, Brushes.Black, px(v), r.Bottom + 2, centro)
                Next
            End Using
            Using pa As New Pen(ax.LineColor)
                g.DrawLine(pa, r.Left, r.Bottom, r.Right, r.Bottom)
            End Using
            Using pa As New Pen(ay.LineColor)
                g.DrawLine(pa, r.Left, r.Top, r.Left, r.Bottom)
            End Using
            g.DrawString(ax.Title, f, Brushes.Black, New RectangleF(r.Left, r.Bottom + hf + 4, r.Width, hf), New StringFormat With {.Alignment = ax.TitleAlignment})
            Dim stato = g.Save()
            g.TranslateTransform(2, r.Bottom)
            g.RotateTransform(-90)
            g.DrawString(ay.Title, f, Brushes.Black, New RectangleF(0, 0, r.Height, hf), New StringFormat With {.Alignment = ay.TitleAlignment})
            g.Restore(stato)

            ' The series, as lines in their colour and width, clipped to the plot rectangle.
            g.SetClip(r)
            For i As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(i)
                If s.Points.Count < 2 Then Continue For
                Using p As New Pen(If(s.Color.IsEmpty, Tavolozza(i Mod Tavolozza.Length), s.Color), s.BorderWidth)
                    g.DrawLines(p, s.Points.Select(Function(d) New PointF(px(d.XValue), py(d.YValues(0)))).ToArray)
                End Using
            Next
            g.ResetClip()
        End Sub

        ' Tick values from the minimum every Interval (five steps when it is not set) up to the maximum.
        Private Shared Function Tacche(ByVal a As Axis, ByVal v0 As Double, ByVal v1 As Double) As List(Of Double)
            ' When Interval is not set, this stub uses five equal steps from the lower limit,
            ' where the library picks a rounded interval itself.
            Dim passo As Double = If(a.Interval > 0, a.Interval, (v1 - v0) / 5), l As New List(Of Double)
            For k As Integer = 0 To CInt(Math.Floor((v1 - v0) / passo + 0.000001))
                l.Add(v0 + k * passo)
            Next
            Return l
        End Function

    End Class

End Namespace
