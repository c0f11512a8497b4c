' Stand-in for the .NET Framework chart control (System.Windows.Forms.DataVisualization.Charting),
' whose Mono version throws NotImplementedException as soon as a ChartArea or Series is added.
' Only the types and members McBreach uses are declared.
Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Base of the chart's named parts (ChartArea, Series, Legend). Chart is the chart whose
    ''' collection holds the part, so that a change can repaint it.
    ''' </summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Chart As Chart

        Friend Sub Invalidate()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' The chart's ChartAreas, Series and Legends: indexed by position or by name, Add(item) or
    ''' Add(name) (which returns the new item), Clear and Count.
    ''' </summary>
    Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)

        Private ReadOnly Owner As Chart

        Friend Sub New(ByVal Chart As Chart)
            Owner = Chart
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each element As T In Me
                    If element.Name = name Then Return element
                Next
                Throw New ArgumentException("No chart element named '" & name & "'.")
            End Get
        End Property

        Public Overloads Function Add(ByVal name As String) As T
            Dim element As New T
            element.Name = name
            Add(element)
            Return element
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            item.Chart = Owner
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            item.Chart = Owner
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Chart = Nothing
            MyBase.RemoveItem(index)
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each element As T In Me
                element.Chart = Nothing
            Next
            MyBase.ClearItems()
            Owner.Invalidate()
        End Sub
    End Class

End Namespace
