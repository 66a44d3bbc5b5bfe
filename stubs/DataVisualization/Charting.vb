''' <summary>
''' Stand-in for System.Windows.Forms.DataVisualization, whose Mono build throws
''' NotImplementedException on first use. It holds only the types and members the program calls,
''' keeping their values. It is no renderer: Chart paints each chart area as a horizontal band,
''' each Line series in it as a polyline, and each Point series' labels at their points.
''' </summary>
Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point
        Line
    End Enum

    Public Enum MarkerStyle
        None
        Circle
    End Enum

    Public Enum ChartDashStyle
        Dot
    End Enum

    Public Enum IntervalAutoMode
        VariableCount
    End Enum

    Public Enum AxisType
        Primary
    End Enum

    Public Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>Elements kept in order and found by name.</summary>
    Public Class NamedCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)

        Public Overloads Function Add(name As String) As T
            ' The library throws ArgumentException when the name is already in use; this stub adds
            ' a second element with the same name, and the name lookup then returns the first one.
            Dim element As New T With {.Name = name}
            Add(element)
            Return element
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                ' A name that is not present throws InvalidOperationException from First here,
                ' where the library throws ArgumentException.
                Return Me.First(Function(e) e.Name = name)
            End Get
        End Property

        Public Overloads Function IndexOf(name As String) As Integer
            Return Me.ToList().FindIndex(Function(e) e.Name = name)
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Public ReadOnly Property ChartAreas As New NamedCollection(Of ChartArea)
        Public ReadOnly Property Series As New NamedCollection(Of Series)
        Public ReadOnly Property Legends As New NamedCollection(Of Legend)
        ''' <summary>
        ''' A series left without a colour takes the entry at its index in Series, modulo five, from
        ''' this fixed list, in place of the library's palette.
        ''' </summary>
        Private ReadOnly Palette As Color() = {Color.Black, Color.RoyalBlue, Color.OrangeRed, Color.SeaGreen, Color.DarkOrange}

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim bandHeight As Single = CSng(ClientSize.Height / ChartAreas.Count)
            For a = 0 To ChartAreas.Count - 1
                Dim band As New RectangleF(4, a * bandHeight + 4, ClientSize.Width - 8, bandHeight - 8)
                e.Graphics.FillRectangle(Brushes.White, band)
                Dim areaName = ChartAreas(a).Name
                Dim inArea = Series.Where(Function(s) s.ChartArea = areaName OrElse (s.ChartArea = "" AndAlso a = 0)).ToList()
                Dim points = inArea.SelectMany(Function(s) s.Points).ToList()
                If points.Count = 0 Then Continue For
                Dim minX = points.Min(Function(p) p.XValue), maxX = points.Max(Function(p) p.XValue)
                Dim minY = points.Min(Function(p) p.YValues(0)), maxY = points.Max(Function(p) p.YValues(0))
                Dim place = Function(p As DataPoint) New PointF(
                    CSng(band.Left + (p.XValue - minX) / Math.Max(maxX - minX, 1) * band.Width),
                    CSng(band.Bottom - (p.YValues(0) - minY) / Math.Max(maxY - minY, 0.000001) * band.Height))
                For Each s In inArea
                    If s.ChartType = SeriesChartType.Line AndAlso s.Points.Count > 1 Then
                        Dim colour = If(s.Color.IsEmpty, Palette(Series.IndexOf(s) Mod Palette.Length), s.Color)
                        Using pen As New Pen(colour, 2)
                            e.Graphics.DrawLines(pen, s.Points.Select(place).ToArray())
                        End Using
                    ElseIf s.ChartType = SeriesChartType.Point Then
                        For Each p In s.Points.Where(Function(d) d.Label <> "")
                            Using brush As New SolidBrush(If(p.LabelForeColor.IsEmpty, Color.Black, p.LabelForeColor))
                                e.Graphics.DrawString(p.Label, If(p.Font, Font), brush, place(p))
                            End Using
                        Next
                    End If
                Next
            Next
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Axis
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property ScaleView As New AxisScaleView
        Public Property TitleFont As Font
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IsMarginVisible As Boolean = True
    End Class

    Public Class LabelStyle
        Public Property Font As Font
        Public Property Format As String = ""
        Public Property Enabled As Boolean = True
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color
        Public Property LineDashStyle As ChartDashStyle
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    Public Class AxisScaleView
        Public Property Size As Double = Double.NaN
        Public Property Position As Double = Double.NaN
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Font As Font
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public ReadOnly Property Points As New DataPointCollection
        Public Property ChartArea As String = ""
        ''' <summary>
        ''' A new series draws as a line in this stub, where the library's default chart type is
        ''' Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property MarkerStyle As MarkerStyle
        Public Property MarkerSize As Integer = 5
        Public Property YAxisType As AxisType
        Public Property Font As Font
        Public Property Color As Color
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        ''' <summary>Adds a point and returns its index.</summary>
        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint With {.XValue = xValue, .YValues = {yValue}})
            Return Count - 1
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property Label As String = ""
        Public Property LabelForeColor As Color
        Public Property Font As Font
        Public Property Color As Color
    End Class
End Namespace
