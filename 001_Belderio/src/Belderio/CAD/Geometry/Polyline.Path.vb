Namespace Belderio.CAD.Geometry

    Partial Public Class Polyline

        ''' <summary>The points the polyline runs through (the same list as Points), as for a path.</summary>
        Public Property ControlPoints As PointCollection
            Get
                Return Points
            End Get
            Set(value As PointCollection)
                Points = value
            End Set
        End Property

        ''' <summary>Turns the polyline round: its points run the other way.</summary>
        Public Sub Reverse()
            Points.ReverseOrder()
        End Sub

        ''' <summary>The polyline itself (it is already straight runs).</summary>
        Public Function Tesselate() As Polyline
            Return Me
        End Function

        ''' <summary>The first point, along the ray from its Point1, where the ray passes the polyline in space; Nothing when it does not.</summary>
        Public Function FirstIntersectPoint3D(ByVal ray As Vector) As PointG
            Return New PolylinePath(Points).FirstIntersectPoint3D(ray)
        End Function

        ''' <summary>The points as text, one to a line with multiLine, else joined by semicolons.</summary>
        Public Function Text3D(Optional ByVal multiLine As Boolean = False) As String
            Return New PolylinePath(Points).Text3D(multiLine)
        End Function

        ''' <summary>A path (straight or spline) as the polyline it draws.</summary>
        Public Shared Widening Operator CType(ByVal path As PathBase) As Polyline
            If path Is Nothing Then Return Nothing
            Return path.Tesselate()
        End Operator

    End Class

End Namespace
