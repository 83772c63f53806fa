Namespace Belderio.CAD.Geometry

    Partial Public Class PointCollection

        ''' <summary>The vectors joining each point to the next; when closed, also the last to the first.</summary>
        Public Function SequentialVectorization(ByVal closed As Boolean) As VectorCollection
            Dim vc As VectorCollection = SequentialVectorization()
            If closed AndAlso Count > 2 AndAlso Not LastPoint.IsEqualTo(FirstPoint) Then vc.Add(New Vector(LastPoint, FirstPoint))
            Return vc
        End Function

        ''' <summary>The length of the path through the points in order.</summary>
        Public ReadOnly Property SequentialLength As Double
            Get
                Dim total As Double = 0
                For i As Integer = 0 To Count - 2
                    total += Item(i).DistancePointToPoint(Item(i + 1))
                Next
                Return total
            End Get
        End Property

        ''' <summary>A polyline through the points.</summary>
        Public ReadOnly Property Polyline As Polyline
            Get
                Return New Polyline(Me)
            End Get
        End Property

    End Class

End Namespace
