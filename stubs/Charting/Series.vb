' Stand-in for the .NET Framework chart control (System.Windows.Forms.DataVisualization.Charting),
' whose Mono version throws NotImplementedException as soon as a ChartArea or Series is added.
' Only the types and members McBreach uses are declared.
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Line and FastLine draw as a line through the points; Column (the default) as columns.
    ''' </summary>
    Public Enum SeriesChartType
        Line
        FastLine
        Column
    End Enum

    ''' <summary>
    ''' A data series. ChartArea names the area it is drawn in (the first area when empty); Color
    ''' stays Empty to take the chart's next palette color.
    ''' </summary>
    Public Class Series
        Inherits ChartNamedElement

        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property Color As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public ReadOnly Property Points As DataPointCollection

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(ByVal name As String)
            Me.New()
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' The (x, y) values of a series, in the order added.
    ''' </summary>
    Public Class DataPointCollection
        Private ReadOnly Owner As Series
        Friend ReadOnly XValues As New List(Of Double)
        Friend ReadOnly YValues As New List(Of Double)

        Friend Sub New(ByVal Series As Series)
            Owner = Series
        End Sub

        Public Function AddXY(ByVal xValue As Double, ByVal yValue As Double) As Integer
            XValues.Add(xValue)
            YValues.Add(yValue)
            Owner.Invalidate()
            Return XValues.Count - 1
        End Function
    End Class

End Namespace
