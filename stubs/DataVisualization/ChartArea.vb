' Stand-in for the chart control's chart area, axes and cursors (System.Windows.Forms.DataVisualization).
' An axis spans Minimum..Maximum where set, else its data, on a linear or log10 scale, and maps
' values to pixels of the plot rectangle and back. A linear vertical axis without a Minimum whose
' values are all positive starts at zero.

Public Enum DateTimeIntervalType
    Number
End Enum

Public Enum LabelMarkStyle
    None
End Enum

Public Class ChartArea
    Inherits ChartNamedElement

    Public Sub New()
        AxisX = New Axis(Me, False)
        AxisY = New Axis(Me, True)
        CursorX = New Cursor(AxisX)
        CursorY = New Cursor(AxisY)
    End Sub

    Public Property Visible As Boolean = True
    Public ReadOnly Property AxisX As Axis
    Public ReadOnly Property AxisY As Axis
    Public ReadOnly Property CursorX As Cursor
    Public ReadOnly Property CursorY As Cursor

    Friend ReadOnly Property PlotRectangle As Rectangle
        Get
            Dim area = If(Chart Is Nothing, Size.Empty, Chart.ClientSize)
            ' The margins are fixed here, while the real control sizes the inner plot to fit its
            ' labels and titles.
            Return New Rectangle(60, 10, Math.Max(1, area.Width - 80), Math.Max(1, area.Height - 80))
        End Get
    End Property

    Friend Iterator Function SeriesShown() As IEnumerable(Of Series)
        If Chart Is Nothing Then Return
        For Each s In Chart.Series
            If s.ChartArea = Name OrElse (s.ChartArea = "" AndAlso Chart.ChartAreas.IndexOf(Me) = 0) Then Yield s
        Next
    End Function

    Friend Sub Paint(g As Graphics)
        Dim plot = PlotRectangle
        g.FillRectangle(Brushes.White, plot)
        AxisX.PaintLabels(g, plot)
        AxisY.PaintLabels(g, plot)
        g.DrawRectangle(Pens.Black, plot)
        g.SetClip(plot)
        ' Every series is drawn as straight blue segments here, whatever its ChartType or
        ' MarkerStyle, while the real control draws splines, polar plots and markers.
        For Each s In SeriesShown()
            Dim last As PointF? = Nothing
            For i = 0 To s.Points.Count - 1
                Dim y = AxisY.ValueToPixelPosition(s.Points(i).YValues(0))
                If s.Points(i).IsEmpty OrElse Double.IsNaN(y) OrElse Double.IsInfinity(y) Then
                    last = Nothing
                Else
                    Dim pt As New PointF(CSng(AxisX.ValueToPixelPosition(s.Points.Position(i))), CSng(y))
                    If last.HasValue Then g.DrawLine(Pens.Blue, last.Value, pt)
                    last = pt
                End If
            Next
        Next
        CursorX.Paint(g, plot)
        CursorY.Paint(g, plot)
        g.ResetClip()
    End Sub
End Class

Public Class Axis
    Friend ReadOnly Area As ChartArea
    Friend ReadOnly IsVertical As Boolean

    Friend Sub New(area As ChartArea, isVertical As Boolean)
        Me.Area = area
        Me.IsVertical = isVertical
    End Sub

    Public Property Crossing As Double = Double.NaN
    Public Property IntervalType As DateTimeIntervalType
    Public Property IntervalOffsetType As DateTimeIntervalType
    Public ReadOnly Property StripLines As New List(Of StripLine)
    Public ReadOnly Property LabelStyle As New LabelStyle
    Public ReadOnly Property MajorGrid As New Grid
    Public ReadOnly Property MajorTickMark As New Grid
    Public ReadOnly Property CustomLabels As New CustomLabelsCollection
    Public Property Minimum As Double = Double.NaN
    Public Property Maximum As Double = Double.NaN
    Public Property IsLogarithmic As Boolean

    Private Function Scale(value As Double) As Double
        If Not IsLogarithmic Then Return value
        ' A value at or below zero becomes NaN here and is skipped, while the real control raises
        ' an error when a logarithmic axis meets such data.
        Return If(value > 0, Math.Log10(value), Double.NaN)
    End Function

    ''' <summary>The span drawn, in scale units: Minimum..Maximum where set, else the data's, from zero
    ''' on a linear vertical axis whose values are all positive.</summary>
    Private Function Range() As (Min As Double, Max As Double)
        ' The span runs exactly between the data's extremes here, while the real axis widens
        ' automatic bounds to round interval values.
        Dim lo = Double.PositiveInfinity, hi = Double.NegativeInfinity
        For Each s In Area.SeriesShown()
            For i = 0 To s.Points.Count - 1
                If IsVertical AndAlso s.Points(i).IsEmpty Then Continue For
                Dim v = Scale(If(IsVertical, s.Points(i).YValues(0), s.Points.Position(i)))
                If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Continue For
                lo = Math.Min(lo, v)
                hi = Math.Max(hi, v)
            Next
        Next
        If IsVertical AndAlso Not IsLogarithmic AndAlso lo > 0 AndAlso lo <= hi Then lo = 0
        If Not Double.IsNaN(Minimum) Then lo = Scale(Minimum)
        If Not Double.IsNaN(Maximum) Then hi = Scale(Maximum)
        If Not lo <= hi Then Return (0, 1)
        If lo = hi Then Return (lo - 0.5, hi + 0.5)
        Return (lo, hi)
    End Function

    Public Function ValueToPixelPosition(axisValue As Double) As Double
        Dim r = Range(), plot = Area.PlotRectangle
        Dim t = (Scale(axisValue) - r.Min) / (r.Max - r.Min)
        Return If(IsVertical, plot.Bottom - t * plot.Height, plot.Left + t * plot.Width)
    End Function

    Public Function PixelPositionToValue(position As Double) As Double
        Dim r = Range(), plot = Area.PlotRectangle
        Dim t = If(IsVertical, (plot.Bottom - position) / plot.Height, (position - plot.Left) / plot.Width)
        Dim v = r.Min + t * (r.Max - r.Min)
        Return If(IsLogarithmic, 10 ^ v, v)
    End Function

    ''' <summary>Grid lines and text at the custom labels; five even marks on a vertical axis without any.</summary>
    Friend Sub PaintLabels(g As Graphics, plot As Rectangle)
        Dim marks As New List(Of (Value As Double, Text As String))
        For Each l In CustomLabels
            marks.Add(((l.FromPosition + l.ToPosition) / 2, l.Text))
        Next
        ' A horizontal axis without custom labels gets no labels here, and the grid and tick-mark
        ' intervals are ignored, while the real axis labels itself and draws its grid at its own
        ' intervals.
        If marks.Count = 0 AndAlso IsVertical Then
            Dim r = Range()
            For k = 0 To 4
                Dim v = r.Min + k * (r.Max - r.Min) / 4
                If IsLogarithmic Then v = 10 ^ v
                marks.Add((v, v.ToString("G3")))
            Next
        End If
        For Each m In marks
            Dim px = CSng(ValueToPixelPosition(m.Value))
            Dim size = g.MeasureString(m.Text, LabelStyle.Font)
            If IsVertical Then
                If Not (px >= plot.Top - 1 AndAlso px <= plot.Bottom + 1) Then Continue For
                g.DrawLine(Pens.LightGray, plot.Left, px, plot.Right, px)
                g.DrawString(m.Text, LabelStyle.Font, Brushes.Black, plot.Left - 4 - size.Width, px - size.Height / 2)
            Else
                If Not (px >= plot.Left - 1 AndAlso px <= plot.Right + 1) Then Continue For
                g.DrawLine(Pens.LightGray, px, plot.Top, px, plot.Bottom)
                Dim state = g.Save()
                g.TranslateTransform(px, plot.Bottom + 4)
                g.RotateTransform(LabelStyle.Angle)
                g.DrawString(m.Text, LabelStyle.Font, Brushes.Black, If(LabelStyle.Angle = 0, -size.Width / 2, -size.Width), If(LabelStyle.Angle = 0, 0, -size.Height / 2))
                g.Restore(state)
            End If
        Next
    End Sub
End Class

Public Class LabelStyle
    Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 8)
    Public Property Angle As Integer
End Class

Public Class Grid
    Public Property Interval As Double = Double.NaN
    Public Property IntervalOffset As Double
End Class

Public Class CustomLabel
    Public Property FromPosition As Double
    Public Property ToPosition As Double
    Public Property Text As String
End Class

Public Class CustomLabelsCollection
    Inherits Collection(Of CustomLabel)

    Public Overloads Function Add(fromPosition As Double, toPosition As Double, text As String, rowIndex As Integer, markStyle As LabelMarkStyle) As CustomLabel
        Dim label As New CustomLabel() With {.FromPosition = fromPosition, .ToPosition = toPosition, .Text = text}
        Add(label)
        Return label
    End Function
End Class

''' <summary>A cursor line across the plot at a value of its axis, drawn in red once set.</summary>
Public Class Cursor
    Private ReadOnly Axis As Axis
    Private Position As Double = Double.NaN

    Friend Sub New(axis As Axis)
        Me.Axis = axis
    End Sub

    Public Property Interval As Double = 1

    Public Sub SetCursorPosition(newPosition As Double)
        If newPosition.Equals(Position) Then Return
        Position = newPosition
        Axis.Area.Chart?.Invalidate()
    End Sub

    Public Sub SetCursorPixelPosition(point As PointF, roundToBoundary As Boolean)
        Dim value = Axis.PixelPositionToValue(If(Axis.IsVertical, point.Y, point.X))
        If roundToBoundary AndAlso Interval > 0 Then value = Math.Round(value / Interval) * Interval
        SetCursorPosition(value)
    End Sub

    Friend Sub Paint(g As Graphics, plot As Rectangle)
        If Double.IsNaN(Position) Then Return
        Dim px = CSng(Axis.ValueToPixelPosition(Position))
        If Single.IsNaN(px) OrElse Single.IsInfinity(px) Then Return
        If Axis.IsVertical Then
            g.DrawLine(Pens.Red, plot.Left, px, plot.Right, px)
        Else
            g.DrawLine(Pens.Red, px, plot.Top, px, plot.Bottom)
        End If
    End Sub
End Class
