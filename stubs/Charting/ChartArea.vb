' Stand-in for the .NET Framework chart control (System.Windows.Forms.DataVisualization.Charting),
' whose Mono version throws NotImplementedException as soon as a ChartArea or Series is added.
' Only the types and members McBreach uses are declared.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' A plotting area with its two axes. The chart stacks its areas vertically.
    ''' </summary>
    Public Class ChartArea
        Inherits ChartNamedElement

        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' Minimum and Maximum stay NaN to follow the data range. Interval, when above zero, spaces
    ''' the labels and grid lines; else they stand at the two ends. LabelAutoFitMaxFontSize caps the
    ''' label font size.
    ''' </summary>
    Public Class Axis
        Public Property Title As String = ""
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double = 0
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    ''' <summary>
    ''' Format is a numeric format string for the axis labels.
    ''' </summary>
    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Format As String = ""
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

End Namespace
