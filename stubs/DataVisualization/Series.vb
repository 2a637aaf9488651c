' Stand-in for the chart control's series and data points (System.Windows.Forms.DataVisualization).
' A change to the points invalidates the chart, as in the real control.

Public Enum SeriesChartType
    Spline
    Polar
End Enum

Public Enum MarkerStyle
    None
    Cross
End Enum

Public Class Series
    Inherits ChartNamedElement

    Public Sub New()
        Points = New DataPointCollection(Me)
    End Sub

    Public Property ChartArea As String = ""
    Public Property Legend As String = ""
    Public Property ChartType As SeriesChartType
    Public Property MarkerStyle As MarkerStyle
    Public ReadOnly Property Points As DataPointCollection
End Class

Public Class DataPoint
    Public Property XValue As Double
    Public Property YValues As Double()
    Public Property IsEmpty As Boolean
End Class

Public Class DataPointCollection
    Inherits Collection(Of DataPoint)

    Private ReadOnly Owner As Series
    Private HasXValues As Boolean

    Friend Sub New(owner As Series)
        Me.Owner = owner
    End Sub

    ''' <summary>A point without an X value is drawn at its index + 1.</summary>
    Public Function AddY(yValue As Double) As Integer
        Return AddXY(0, yValue)
    End Function

    Public Function AddXY(xValue As Double, yValue As Double) As Integer
        Add(New DataPoint() With {.XValue = xValue, .YValues = {yValue}})
        Return Count - 1
    End Function

    Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
        HasXValues = HasXValues OrElse item.XValue <> 0
        MyBase.InsertItem(index, item)
        Owner.Chart?.Invalidate()
    End Sub

    Protected Overrides Sub ClearItems()
        HasXValues = False
        MyBase.ClearItems()
        Owner.Chart?.Invalidate()
    End Sub

    ''' <summary>The X position of point i: its index + 1 while no point has an X value.</summary>
    Friend Function Position(i As Integer) As Double
        Return If(HasXValues, Item(i).XValue, i + 1)
    End Function
End Class
