' Stand-in for the .NET Framework chart control (System.Windows.Forms.DataVisualization.Charting),
' whose Mono version throws NotImplementedException as soon as a ChartArea or Series is added.
' A legend only keeps its settings; it is not drawn.

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum Docking
        Right
        Bottom
    End Enum

    Public Class Legend
        Inherits ChartNamedElement

        Public Property Docking As Docking = Docking.Right

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
