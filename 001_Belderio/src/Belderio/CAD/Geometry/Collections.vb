Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Geometry

    ''' <summary>A list of polylines.</summary>
    <Serializable()>
    Public Class PolylineCollection
        Inherits Collection(Of Polyline)

        ''' <summary>All points of all polylines, in order.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Dim pc As New PointCollection
                For Each pl As Polyline In Me
                    pc.AddPoints(pl.Points)
                Next
                Return pc
            End Get
        End Property

        ''' <summary>The polyline with the greatest filleted length, or Nothing when empty.</summary>
        Public ReadOnly Property Longest As Polyline
            Get
                Return Me.OrderByDescending(Function(pl) pl.FilletedLength).FirstOrDefault
            End Get
        End Property

        ''' <summary>The polyline with the least filleted length, or Nothing when empty.</summary>
        Public ReadOnly Property Shortest As Polyline
            Get
                Return Me.OrderBy(Function(pl) pl.FilletedLength).FirstOrDefault
            End Get
        End Property
    End Class

    ''' <summary>A list of polygons.</summary>
    <Serializable()>
    Public Class PolygonCollection
        Inherits Collection(Of Polygon)

        ''' <summary>Adds every polygon of another collection.</summary>
        Public Overloads Sub Add(ByVal polygons As IEnumerable(Of Polygon))
            If polygons Is Nothing Then Return
            For Each pg As Polygon In polygons.ToList
                Add(pg)
            Next
        End Sub

        ''' <summary>The sum of the polygons' areas.</summary>
        Public ReadOnly Property Area As Double
            Get
                Return Me.Sum(Function(pg) pg.Area)
            End Get
        End Property

        ''' <summary>The edges of every polygon.</summary>
        Public ReadOnly Property EdgeVectors As VectorCollection
            Get
                Dim vc As New VectorCollection
                For Each pg As Polygon In Me
                    vc.Add(pg.EdgeVectors)
                Next
                Return vc
            End Get
        End Property

        ''' <summary>Copies of every polygon.</summary>
        Public Function Clone() As PolygonCollection
            Dim pc As New PolygonCollection
            For Each pg As Polygon In Me
                pc.Add(pg.Clone)
            Next
            Return pc
        End Function

        ''' <summary>Adds these polygon references to another collection.</summary>
        Public Sub CopyReferencesTo(ByVal target As PolygonCollection)
            target.Add(CType(Me, IEnumerable(Of Polygon)))
        End Sub

        ''' <summary>True when p lies inside (or on an edge of) any of the polygons.</summary>
        Public Function IsPointInside(ByVal p As PointG, Optional ByVal includeEdge As Boolean = True) As Boolean
            Return Me.Any(Function(pg) pg.IsPointInside(p, includeEdge))
        End Function

        ''' <summary>True when p lies inside any of the polygons (ray casting, edges not tested).</summary>
        Public Function FastIsPointInside(ByVal p As PointG) As Boolean
            Return Me.Any(Function(pg) Polygon.FastIsXYInside(p.X, p.Y, pg.EdgeVectors))
        End Function

        ''' <summary>The polygons that hold p.</summary>
        Public Function PolygonsAtPoint(ByVal p As PointG) As PolygonCollection
            Dim pc As New PolygonCollection
            For Each pg As Polygon In Me
                If pg.IsPointInside(p) Then pc.Add(pg)
            Next
            Return pc
        End Function

        ''' <summary>The outlines of the area the polygons cover together: overlapping and touching polygons are joined.</summary>
        Public Function Consolidate() As PolygonCollection
            Dim edges As New VectorCollection
            For Each pg As Polygon In Me
                edges.Add(pg.EdgeVectors)
            Next
            Dim all As List(Of Polygon) = Me.ToList
            Return Polygon.Overlay(edges, Function(p) all.Any(Function(pg) Polygon.FastIsXYInside(p.X, p.Y, pg.EdgeVectors)))
        End Function

        ''' <summary>True when the polygon overlaps any of these; with includeTouching edges that only touch count too.</summary>
        Public Function IntersectsWithAny(ByVal polygon As Polygon, Optional ByVal includeTouching As Boolean = False) As Boolean
            For Each pg As Polygon In Me
                For Each e As Vector In pg.EdgeVectors
                    For Each f As Vector In polygon.EdgeVectors
                        If e.CanVectorsIntersect(f) AndAlso e.IntersectPoint(f, includeTouching) IsNot Nothing Then Return True
                    Next
                Next
                If pg.IsPolygonInside(polygon) OrElse polygon.IsPolygonInside(pg) Then Return True
            Next
            Return False
        End Function
    End Class

End Namespace
