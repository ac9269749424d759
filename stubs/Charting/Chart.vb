' Stand-in for System.Windows.Forms.DataVisualization.Charting, because Mono's implementation
' throws NotImplementedException (for example in ChartAreas.Add). A plain control that keeps its
' series and paints the first chart area: Column series as columns, Point series as dots, Line
' series as lines. Points sit at x = 1, 2, 3... as in the real chart's indexed series.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Draws everything itself in OnPaint. AxisRange fixes each Y axis's range and step from the
    ''' series bound to it. LabelWidth turns those into the side margins, and DrawYAxis paints grid,
    ''' ticks and labels. The series are then drawn clipped to the plot, while value labels and X
    ''' labels are drawn after the clip is reset. A second Y axis and a label-wide right margin
    ''' appear only when some series uses AxisType.Secondary.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ' The first colours of the real chart's default palette (BrightPastel).
        Private Shared ReadOnly Palette As Color() = {
            Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65),
            Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146)}

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            ChartAreas = New ChartAreaCollection(Me)
            Series = New SeriesCollection(Me)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Series As SeriesCollection
        ''' <summary>Kept only: the real chart uses it for gradients, which the code never asks for.</summary>
        Public Property BackSecondaryColor As Color = Color.Empty

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim area As ChartArea = ChartAreas(0)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim useY2 As Boolean = False
            Dim n As Integer = 0
            For Each s As Series In Series
                If s.YAxisType = AxisType.Secondary Then useY2 = True
                n = Math.Max(n, s.Points.Count)
            Next
            Dim yLo, yHi, yStep, y2Lo, y2Hi, y2Step As Double
            AxisRange(area.AxisY, AxisType.Primary, yLo, yHi, yStep)
            AxisRange(area.AxisY2, AxisType.Secondary, y2Lo, y2Hi, y2Step)

            ' Margins leave room for the axis labels.
            Dim fontY As Font = If(area.AxisY.LabelStyle.Font, Font)
            Dim fontY2 As Font = If(area.AxisY2.LabelStyle.Font, Font)
            Dim fontX As Font = If(area.AxisX.LabelStyle.Font, Font)
            Dim left As Integer = 6 + LabelWidth(g, area.AxisY, fontY, yLo, yHi, yStep)
            Dim right As Integer = If(useY2, 6 + LabelWidth(g, area.AxisY2, fontY2, y2Lo, y2Hi, y2Step), 10)
            Dim top As Integer = Font.Height + 4
            Dim bottom As Integer = fontX.Height + 8
            Dim plot As New Rectangle(left, top, ClientSize.Width - left - right, ClientSize.Height - top - bottom)
            If plot.Width < 2 OrElse plot.Height < 2 Then Return

            If Not area.BackColor.IsEmpty Then
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, plot)
                End Using
            End If

            Dim unit As Double = plot.Width / (n + 1.0)
            Dim px As Func(Of Double, Single) = Function(x) CSng(plot.Left + x * unit)

            ' Y axes: grid, ticks, labels and line.
            DrawYAxis(g, area.AxisY, fontY, plot, yLo, yHi, yStep, plot.Left, -1)
            If useY2 Then DrawYAxis(g, area.AxisY2, fontY2, plot, y2Lo, y2Hi, y2Step, plot.Right, 1)

            ' Series, clipped to the plot area; value labels afterwards, unclipped.
            g.SetClip(plot)
            For si As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(si)
                Dim lo As Double = If(s.YAxisType = AxisType.Secondary, y2Lo, yLo)
                Dim hi As Double = If(s.YAxisType = AxisType.Secondary, y2Hi, yHi)
                Dim py As Func(Of Double, Single) = Function(y) CSng(plot.Bottom - (y - lo) / (hi - lo) * plot.Height)
                ' Series without a colour cycle through only these four colours, so a fifth series
                ' repeats the first. The real chart's BrightPastel palette has more colours before
                ' it repeats.
                Dim sColor As Color = If(s.Color.IsEmpty, Palette(si Mod Palette.Length), s.Color)
                For i As Integer = 0 To s.Points.Count - 1
                    Dim p As DataPoint = s.Points(i)
                    Dim c As Color = If(p.Color.IsEmpty, sColor, p.Color)
                    Dim x As Single = px(i + 1)
                    Dim y As Single = py(p.Y)
                    Select Case s.ChartType
                        Case SeriesChartType.Column
                            Dim baseY As Single = py(Math.Min(Math.Max(0, lo), hi))
                            Dim w As Single = CSng(unit * 0.8)
                            Using b As New SolidBrush(c)
                                g.FillRectangle(b, x - w / 2, Math.Min(y, baseY), w, Math.Abs(baseY - y))
                            End Using
                        Case SeriesChartType.Point
                            Using b As New SolidBrush(c)
                                g.FillEllipse(b, x - s.MarkerSize / 2.0F, y - s.MarkerSize / 2.0F, s.MarkerSize, s.MarkerSize)
                            End Using
                        Case SeriesChartType.Line
                            ' As in the real chart, the line into a point takes that point's colour.
                            If i > 0 Then
                                Using pen As New Pen(c, s.BorderWidth)
                                    g.DrawLine(pen, px(i), py(s.Points(i - 1).Y), x, y)
                                End Using
                            End If
                    End Select
                Next
            Next
            g.ResetClip()

            For Each s As Series In Series
                Dim lo As Double = If(s.YAxisType = AxisType.Secondary, y2Lo, yLo)
                Dim hi As Double = If(s.YAxisType = AxisType.Secondary, y2Hi, yHi)
                For i As Integer = 0 To s.Points.Count - 1
                    Dim p As DataPoint = s.Points(i)
                    If Not p.IsValueShownAsLabel Then Continue For
                    Dim y As Single = CSng(plot.Bottom - (Math.Min(Math.Max(p.Y, lo), hi) - lo) / (hi - lo) * plot.Height)
                    Dim text As String = p.Y.ToString()
                    Dim size As SizeF = g.MeasureString(text, Font)
                    Using b As New SolidBrush(p.LabelForeColor)
                        g.DrawString(text, Font, b, px(i + 1) - size.Width / 2, y - size.Height)
                    End Using
                Next
            Next

            ' X axis: custom labels when there are any, else the points' AxisLabel texts.
            Dim axisX As Axis = area.AxisX
            Using b As New SolidBrush(axisX.LabelStyle.ForeColor), tickPen As New Pen(axisX.MajorTickMark.LineColor)
                If axisX.CustomLabels.Count > 0 Then
                    For Each cl As CustomLabel In axisX.CustomLabels
                        Dim x As Single = px((cl.FromPosition + cl.ToPosition) / 2)
                        If x < plot.Left OrElse x > plot.Right Then Continue For
                        If axisX.MajorTickMark.Enabled AndAlso (cl.GridTicks And GridTickTypes.TickMark) <> 0 Then
                            g.DrawLine(tickPen, x, plot.Bottom, x, plot.Bottom + 4)
                        End If
                        DrawCentered(g, cl.Text, fontX, b, x, plot.Bottom + 4)
                    Next
                ElseIf Series.Count > 0 Then
                    For i As Integer = 0 To Series(0).Points.Count - 1
                        DrawCentered(g, Series(0).Points(i).AxisLabel, fontX, b, px(i + 1), plot.Bottom + 2)
                    Next
                End If
            End Using
            Using pen As New Pen(axisX.LineColor)
                g.DrawLine(pen, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            End Using
        End Sub

        ''' <summary>Axis range and label step: Minimum and Maximum when set, else from the data (from 0).</summary>
        Private Sub AxisRange(axis As Axis, type As AxisType, ByRef lo As Double, ByRef hi As Double, ByRef stepSize As Double)
            Dim dMin As Double = 0, dMax As Double = 0
            For Each s As Series In Series
                If s.YAxisType <> type Then Continue For
                For Each p As DataPoint In s.Points
                    dMin = Math.Min(dMin, p.Y)
                    dMax = Math.Max(dMax, p.Y)
                Next
            Next
            lo = If(Double.IsNaN(axis.Minimum), dMin, axis.Minimum)
            hi = axis.Maximum
            If Double.IsNaN(hi) Then
                hi = If(dMax > lo, dMax, lo + 1)
                Dim autoStep As Double = RoundStep((hi - lo) / 5)
                hi = lo + Math.Ceiling((hi - lo) / autoStep) * autoStep
            End If
            If hi <= lo Then hi = lo + 1
            stepSize = axis.Interval
            ' An unset (0) or too fine interval gets a round step of about five labels.
            If Double.IsNaN(stepSize) OrElse stepSize <= 0 OrElse (hi - lo) / stepSize > 50 Then stepSize = RoundStep((hi - lo) / 5)
        End Sub

        Private Shared Function RoundStep(raw As Double) As Double
            Dim p As Double = 10 ^ Math.Floor(Math.Log10(raw))
            Dim f As Double = raw / p
            Return If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10))) * p
        End Function

        Private Shared Function AxisText(axis As Axis, v As Double) As String
            Return If(String.IsNullOrEmpty(axis.LabelStyle.Format), v.ToString(), v.ToString(axis.LabelStyle.Format))
        End Function

        Private Shared Function LabelWidth(g As Graphics, axis As Axis, f As Font, lo As Double, hi As Double, stepSize As Double) As Integer
            Dim w As Single = 0
            For i As Integer = 0 To CInt(Math.Floor((hi - lo) / stepSize + 0.000001))
                w = Math.Max(w, g.MeasureString(AxisText(axis, lo + i * stepSize), f).Width)
            Next
            Return CInt(Math.Ceiling(w)) + 4
        End Function

        ''' <summary>Grid lines, ticks, labels and line of a Y axis at x = lineX; side -1 is left, 1 right.</summary>
        Private Shared Sub DrawYAxis(g As Graphics, axis As Axis, f As Font, plot As Rectangle,
                                     lo As Double, hi As Double, stepSize As Double, lineX As Integer, side As Integer)
            Using gridPen As New Pen(axis.MajorGrid.LineColor), tickPen As New Pen(axis.MajorTickMark.LineColor),
                  linePen As New Pen(axis.LineColor), b As New SolidBrush(axis.LabelStyle.ForeColor)
                For i As Integer = 0 To CInt(Math.Floor((hi - lo) / stepSize + 0.000001))
                    Dim v As Double = lo + i * stepSize
                    Dim y As Single = CSng(plot.Bottom - (v - lo) / (hi - lo) * plot.Height)
                    If axis.MajorGrid.Enabled Then g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    If axis.MajorTickMark.Enabled Then g.DrawLine(tickPen, lineX, y, lineX + side * 4, y)
                    Dim text As String = AxisText(axis, v)
                    Dim size As SizeF = g.MeasureString(text, f)
                    Dim x As Single = If(side < 0, lineX - 4 - size.Width, lineX + 4)
                    g.DrawString(text, f, b, x, y - size.Height / 2)
                Next
                g.DrawLine(linePen, lineX, plot.Top, lineX, plot.Bottom)
            End Using
        End Sub

        Private Shared Sub DrawCentered(g As Graphics, text As String, f As Font, b As Brush, x As Single, y As Single)
            If String.IsNullOrEmpty(text) Then Return
            g.DrawString(text, f, b, x - g.MeasureString(text, f).Width / 2, y)
        End Sub

    End Class

End Namespace
