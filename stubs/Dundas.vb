' Stand-in for the Dundas chart control (Dundas.Charting.WinControl), which cannot be had here.
' A plain chart: it keeps the points bound to each series and paints the chart's title, the axis
' titles of its first chart area, each series as a line over its points and a legend of the
' series names. Settings that only style the real control are kept and not drawn.
Imports System.Drawing.Drawing2D

Namespace Global.Dundas.Charting.WinControl

    Public Enum LightStyle
        Realistic
    End Enum

    Public Enum TickMarkStyle
        None
    End Enum

    Public Enum LegendDocking
        Bottom
    End Enum

    Public Enum ChartColorPalette
        Pastel
    End Enum

    Public Class Area3DStyle
        Public Light As LightStyle
        Public WallWidth As Integer
    End Class

    Public Class TickMark
        Public Style As TickMarkStyle
    End Class

    Public Class Grid
        Public LineColor As Color
    End Class

    Public Class Axis
        Public MajorTickMark As New TickMark
        Public MajorGrid As New Grid
        Public StartFromZero As Boolean = True
        Public Title As String = ""
    End Class

    Public Class ChartArea
        Public Name As String
        Public Area3DStyle As New Area3DStyle
        Public AxisX As New Axis
        Public AxisY As New Axis
    End Class

    Public Class Legend
        Public BackColor As Color
        Public Docking As LegendDocking
    End Class

    Public Class BorderSkin
        Public PageColor As Color
    End Class

    Public Class DataPoint
        Public XValue As Double
        Public YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        ''' <summary>
        ''' Only yValues(0) is read, and the nth x is paired with the nth y, so each point gets one
        ''' y value; a y sequence shorter than the x sequence throws. The real control gives each
        ''' point one y value from every sequence passed.
        ''' </summary>
        Public Sub DataBindXY(ByVal xValue As IEnumerable, ByVal ParamArray yValues() As IEnumerable)
            Dim Ys As New List(Of Double)
            For Each y As Object In yValues(0)
                Ys.Add(CDbl(y))
            Next
            Dim i As Integer
            For Each x As Object In xValue
                Add(New DataPoint With {.XValue = CDbl(x), .YValue = Ys(i)})
                i += 1
            Next
        End Sub
    End Class

    Public Class Series
        Public Name As String
        Public BorderColor As Color
        Public BorderWidth As Integer = 1
        Public ChartType As String
        Public ShadowOffset As Integer
        Public Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As Series
            Get
                Return Find(Function(s) s.Name = Name)
            End Get
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public BorderLineWidth As Integer
        Public BorderLineColor As Color
        Public BorderSkin As New BorderSkin
        Public ChartAreas As New List(Of ChartArea)
        Public ChartData As String
        Public Legend As New Legend
        Public Palette As ChartColorPalette
        Public Series As New SeriesCollection
        Public Title As String = ""

        Private Shared LineColors() As Color = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.DarkOrange}

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim Brush As New SolidBrush(ForeColor)
            Dim Area As ChartArea = If(ChartAreas.Count > 0, ChartAreas(0), New ChartArea)
            g.DrawString(Title, Font, Brush, 4, 2)
            ' Plot box: room for the title above, the y title and scale at the left, the x title and
            ' the legend below.
            Dim Plot As New Rectangle(44, 22, Width - 56, Height - 22 - 56)
            If Plot.Width <= 0 OrElse Plot.Height <= 0 Then Return
            g.DrawRectangle(Pens.Gray, Plot)
            g.DrawString(Area.AxisX.Title, Font, Brush, Plot.Left + Plot.Width \ 2 - 20, Plot.Bottom + 14)
            g.TranslateTransform(2, Plot.Top + Plot.Height \ 2 + 30)
            g.RotateTransform(-90)
            g.DrawString(Area.AxisY.Title, Font, Brush, 0, 0)
            g.ResetTransform()

            Dim MinX As Double = Double.MaxValue, MaxX As Double = Double.MinValue, MaxY As Double = 1
            For Each s As Series In Series
                For Each p As DataPoint In s.Points
                    MinX = Math.Min(MinX, p.XValue) : MaxX = Math.Max(MaxX, p.XValue) : MaxY = Math.Max(MaxY, p.YValue)
                Next
            Next
            If MinX > MaxX Then MinX = 0 : MaxX = 1
            If Area.AxisX.StartFromZero Then MinX = Math.Min(MinX, 0)
            If MaxX = MinX Then MaxX = MinX + 1
            g.DrawString(CStr(MaxY), Font, Brush, 4, Plot.Top)
            g.DrawString("0", Font, Brush, 28, Plot.Bottom - 12)
            g.DrawString(CStr(MinX), Font, Brush, Plot.Left, Plot.Bottom + 1)
            g.DrawString(CStr(MaxX), Font, Brush, Plot.Right - 14, Plot.Bottom + 1)

            Dim LegendX As Integer = Plot.Left
            For i As Integer = 0 To Series.Count - 1
                ' Line colors come from the fixed list by series index, repeating after four.
                ' Palette, which colors the real control's series, is never read.
                Dim LinePen As New Pen(LineColors(i Mod LineColors.Length), Math.Max(1, Series(i).BorderWidth))
                Dim Pts As New List(Of PointF)
                For Each p As DataPoint In Series(i).Points
                    Pts.Add(New PointF(CSng(Plot.Left + (p.XValue - MinX) / (MaxX - MinX) * Plot.Width), _
                                       CSng(Plot.Bottom - p.YValue / MaxY * Plot.Height)))
                Next
                If Pts.Count > 1 Then g.DrawLines(LinePen, Pts.ToArray)
                g.DrawLine(LinePen, LegendX, Height - 10, LegendX + 20, Height - 10)
                g.DrawString(Series(i).Name, Font, Brush, LegendX + 24, Height - 17)
                LegendX += 110
                LinePen.Dispose()
            Next
            Brush.Dispose()
        End Sub

        Private Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
