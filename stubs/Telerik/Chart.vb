' Stands in for Telerik UI for WinForms: RadChartView with line series bound by member name, drawn as a plain line chart.
Imports System.Collections.ObjectModel
Imports Telerik.Charting

Namespace Telerik.Charting
    Public Enum AxisPlotMode
        OnTicks
        BetweenTicks
    End Enum
    Public Enum AxisLabelFitMode
        None
        Rotate
    End Enum
End Namespace

Namespace Telerik.WinControls.UI
    Public Enum LegendPosition
        Right
        Bottom
    End Enum

    Public Class CartesianArea
    End Class

    Public Class Axis
        Public Property Title As String
        Public Property LabelFormat As String
    End Class
    Public Class LinearAxis
        Inherits Axis
    End Class
    Public Class DateTimeContinuousAxis
        Inherits Axis
        Public Property PlotMode As AxisPlotMode
        Public Property LabelFitMode As AxisLabelFitMode
        Public Property LabelRotationAngle As Double
    End Class

    Public Class RadChartElement
        Public Property LegendPosition As LegendPosition
    End Class

    Public Class LineSeries
        Friend Owner As RadChartView
        Private _ds As Object, _labels As Boolean
        Public Property CategoryMember As String
        Public Property ValueMember As String
        Public Property LabelFormat As String
        Public Property LegendTitle As String
        Public Property ForeColor As Color = Color.Black
        Public Property BorderColor As Color = Color.Blue
        Public Property PointSize As SizeF
        Public Property HorizontalAxis As Axis
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value
                Owner?.Invalidate()
            End Set
        End Property
        Public Property ShowLabels As Boolean
            Get
                Return _labels
            End Get
            Set(value As Boolean)
                _labels = value
                Owner?.Invalidate()
            End Set
        End Property
        ' (category, value) of each bound item; dates and numbers place a point, other categories use the item's index.
        Friend Function Points() As List(Of (X As Double, Y As Double, C As Object))
            Dim res As New List(Of (X As Double, Y As Double, C As Object))
            If _ds Is Nothing Then Return res
            Dim t = Bind.ItemType(_ds), i = 0
            For Each o In DirectCast(_ds, IEnumerable)
                Dim c = Bind.Read(o, CategoryMember, t), v = Bind.Read(o, ValueMember, t)
                Dim x As Double = If(TypeOf c Is Date, CDate(c).ToOADate(), If(IsNumeric(c), CDbl(c), i))
                If v IsNot Nothing AndAlso IsNumeric(v) Then res.Add((x, CDbl(v), c))
                i += 1
            Next
            Return res
        End Function
    End Class

    Public Class ChartSeriesCollection
        Inherits Collection(Of LineSeries)
        Private ReadOnly _chart As RadChartView
        Friend Sub New(chart As RadChartView)
            _chart = chart
        End Sub
        ' The first series brings the horizontal axis (its own or a linear one) and a linear vertical axis.
        Protected Overrides Sub InsertItem(index As Integer, item As LineSeries)
            MyBase.InsertItem(index, item)
            item.Owner = _chart
            ' Axes are added only together with the first series. The HorizontalAxis of any later
            ' series is never added or read, whereas in Telerik each series is plotted against the
            ' axis it names.
            If _chart.Axes.Count = 0 Then _chart.Axes.AddRange({If(item.HorizontalAxis, New LinearAxis), New LinearAxis})
            _chart.Invalidate()
        End Sub
    End Class

    Public Class RadChartView
        Inherits Control
        Implements ISupportInitialize
        Public Property AreaDesign As CartesianArea
        Public Property ShowGrid As Boolean
        Public Property ShowToolTip As Boolean
        Public ReadOnly Property ChartElement As New RadChartElement
        Public ReadOnly Property Axes As New List(Of Axis)
        Public ReadOnly Property Series As ChartSeriesCollection

        Public Sub New()
            Series = New ChartSeriesCollection(Me)
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics, all = Series.SelectMany(Function(s) s.Points()).ToList()
            Dim area As New Rectangle(50, 24, Width - 70, Height - 84)
            If all.Count = 0 OrElse area.Width <= 0 OrElse area.Height <= 0 Then Return
            Dim x0 = all.Min(Function(p) p.X), x1 = all.Max(Function(p) p.X)
            Dim y0 = Math.Min(0, all.Min(Function(p) p.Y)), y1 = all.Max(Function(p) p.Y)
            If x1 = x0 Then x0 -= 1 : x1 += 1
            If y1 = y0 Then y1 += 1
            Dim pad = (x1 - x0) / 20
            x0 -= pad : x1 += pad
            Dim px = Function(x As Double) CSng(area.Left + (x - x0) / (x1 - x0) * area.Width)
            Dim py = Function(y As Double) CSng(area.Bottom - (y - y0) / (y1 - y0) * area.Height)
            For k = 0 To 4
                Dim yv = y0 + (y1 - y0) * k / 4, yy = py(yv)
                If ShowGrid Then g.DrawLine(Pens.Gainsboro, area.Left, yy, area.Right, yy)
                g.DrawString(yv.ToString("G4"), Font, Brushes.Black, 2, yy - 7)
            Next
            g.DrawLine(Pens.Black, area.Left, area.Top, area.Left, area.Bottom)
            g.DrawLine(Pens.Black, area.Left, area.Bottom, area.Right, area.Bottom)
            If Axes.Count > 1 AndAlso Axes(1).Title <> "" Then g.DrawString(Axes(1).Title, Font, Brushes.Black, 2, 4)
            Dim fmt = If(Axes.Count > 0 AndAlso Axes(0).LabelFormat <> "", Axes(0).LabelFormat, "{0}")
            Dim [step] = Math.Max(1, all.Count \ 8)
            For k = 0 To all.Count - 1 Step [step]
                Dim st = g.Save()
                g.TranslateTransform(px(all(k).X), area.Bottom + 4)
                ' Labels are always turned 45 degrees here, and the axis's LabelFitMode and
                ' LabelRotationAngle are never read. Telerik rotates the labels by
                ' LabelRotationAngle when LabelFitMode is Rotate.
                g.RotateTransform(-45)
                Dim txt = String.Format(fmt, all(k).C)
                g.DrawString(txt, Font, Brushes.Black, -g.MeasureString(txt, Font).Width, 0)
                g.Restore(st)
            Next
            For Each s In Series
                Dim pts = s.Points().Select(Function(p) New PointF(px(p.X), py(p.Y))).ToArray()
                Using pen As New Pen(s.BorderColor, 2), br As New SolidBrush(s.BorderColor)
                    If pts.Length > 1 Then g.DrawLines(pen, pts)
                    For Each p In pts
                        g.FillEllipse(br, p.X - s.PointSize.Width / 2, p.Y - s.PointSize.Height / 2, s.PointSize.Width, s.PointSize.Height)
                    Next
                    If Not s.ShowLabels Then Continue For
                    Dim vals = s.Points()
                    br.Color = s.ForeColor
                    For k = 0 To pts.Length - 1
                        g.DrawString(String.Format(If(s.LabelFormat, "{0}"), vals(k).Y), Font, br, pts(k).X, pts(k).Y - 16)
                    Next
                End Using
            Next
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
