' Stand-in for the chart control (System.Windows.Forms.DataVisualization), which Mono does not
' implement. It draws each visible chart area plainly: plot rectangle, custom labels, the series
' as straight lines and the cursor lines; then the Paint event, then PostPaint.

Public Class Chart
    Inherits Control
    Implements System.ComponentModel.ISupportInitialize

    Public Event PostPaint As EventHandler(Of ChartPaintEventArgs)

    Public Sub New()
        ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
        Series = New SeriesCollection(Me)
        Legends = New ChartNamedElementCollection(Of Legend)(Me)
        BorderSkin = New BorderSkin()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
    Public ReadOnly Property Series As SeriesCollection
    Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
    Public ReadOnly Property BorderSkin As BorderSkin
    Public Property BorderlineColor As Color
    Public Property BorderlineWidth As Integer

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Only chart areas are painted here, while the real control also draws legends, titles and
        ' the border skin.
        For Each area In ChartAreas
            If area.Visible Then area.Paint(e.Graphics)
        Next
        MyBase.OnPaint(e)
        ' Raised once per paint here, with empty arguments; the real control raises it for each
        ' element it paints and passes that element and its graphics.
        RaiseEvent PostPaint(Me, New ChartPaintEventArgs())
    End Sub
End Class

Public Class ChartPaintEventArgs
    Inherits EventArgs
End Class

Public Class BorderSkin
    Public Property BackColor As Color
End Class

Public Class ChartNamedElement
    Public Property Name As String = ""
    Friend Chart As Chart
End Class

Public Class Legend
    Inherits ChartNamedElement
    Public Property Enabled As Boolean = True
End Class

Public Class StripLine
End Class

''' <summary>Indexed by number or by name; an element added here belongs to the chart.</summary>
Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
    Inherits Collection(Of T)

    Private ReadOnly Owner As Chart

    Friend Sub New(owner As Chart)
        Me.Owner = owner
    End Sub

    Default Public Overloads ReadOnly Property Item(name As String) As T
        Get
            For Each element In Me
                If element.Name = name Then Return element
            Next
            Throw New ArgumentException("No chart element named " & name)
        End Get
    End Property

    Protected Overrides Sub InsertItem(index As Integer, item As T)
        item.Chart = Owner
        MyBase.InsertItem(index, item)
        Owner.Invalidate()
    End Sub
End Class

Public Class SeriesCollection
    Inherits ChartNamedElementCollection(Of Series)

    Friend Sub New(owner As Chart)
        MyBase.New(owner)
    End Sub

    Public Overloads Function Add(name As String) As Series
        Dim s As New Series() With {.Name = name}
        Add(s)
        Return s
    End Function
End Class
