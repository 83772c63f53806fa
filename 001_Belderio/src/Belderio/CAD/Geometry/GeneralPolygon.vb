Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Geometry

    ''' <summary>A region with holes: an outer polygon less the hole polygons inside it.</summary>
    <Serializable()>
    Public Class GeneralPolygon

#Region "Fields"
        Private m_OuterPolygon As Polygon
        Private m_Holes As PolygonCollection
#End Region

#Region "Constructors"
        ''' <summary>A region without holes.</summary>
        Public Sub New(ByVal outer As Polygon)
            Me.New(outer, Nothing)
        End Sub

        ''' <summary>A region with the given holes (the collection's polygons are kept by reference).</summary>
        Public Sub New(ByVal outer As Polygon, ByVal holes As PolygonCollection)
            m_OuterPolygon = outer
            m_Holes = New PolygonCollection
            If holes IsNot Nothing Then m_Holes.Add(CType(holes, IEnumerable(Of Polygon)))
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The outer boundary.</summary>
        Public Property OuterPolygon As Polygon
            Get
                Return m_OuterPolygon
            End Get
            Set(ByVal value As Polygon)
                m_OuterPolygon = value
            End Set
        End Property

        ''' <summary>The holes.</summary>
        Public ReadOnly Property Holes As PolygonCollection
            Get
                Return m_Holes
            End Get
        End Property

        ''' <summary>The outer area less the holes' areas.</summary>
        Public ReadOnly Property Area As Double
            Get
                Return m_OuterPolygon.Area - m_Holes.Area
            End Get
        End Property

        ''' <summary>The outer boundary's points.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Return m_OuterPolygon.Points
            End Get
        End Property

        ''' <summary>The edges of the outer boundary and of every hole.</summary>
        Public ReadOnly Property EdgeVectors As VectorCollection
            Get
                Dim vc As VectorCollection = m_OuterPolygon.EdgeVectors
                vc.Add(m_Holes.EdgeVectors)
                Return vc
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>A copy with copied polygons.</summary>
        Public Function Clone() As GeneralPolygon
            Return New GeneralPolygon(m_OuterPolygon.Clone, m_Holes.Clone)
        End Function

        ''' <summary>True when p lies inside the outer boundary and in no hole.</summary>
        Public Function IsPointInside(ByVal p As PointG) As Boolean
            If Not m_OuterPolygon.IsPointInside(p) Then Return False
            Return Not m_Holes.IsPointInside(p, False)
        End Function

        ''' <summary>True when p lies inside the outer boundary and in no hole (ray casting, edges not tested).</summary>
        Public Function FastIsPointInside(ByVal p As PointG) As Boolean
            Return Polygon.FastIsXYInside(p.X, p.Y, m_OuterPolygon.EdgeVectors) AndAlso Not m_Holes.FastIsPointInside(p)
        End Function

        ''' <summary>Cuts each hole down to the part inside the outer boundary; holes wholly outside go.</summary>
        Public Sub CropHoles()
            Dim cropped As New PolygonCollection
            For Each h As Polygon In m_Holes
                If m_OuterPolygon.IsPolygonInside(h) Then
                    cropped.Add(h)
                Else
                    cropped.Add(m_OuterPolygon.GetIntersectingRegion(h))
                End If
            Next
            m_Holes = cropped
        End Sub

        ''' <summary>Holes that reach the outer boundary are cut out of it (they become notches in the outline); the largest piece stays.</summary>
        Public Sub RemoveEdgeHoles()
            Dim edgeHoles As New PolygonCollection
            For Each h As Polygon In m_Holes
                If Not m_OuterPolygon.IsPolygonInside(h) OrElse h.Points.Any(Function(p) m_OuterPolygon.EdgeVectors.IsPointOnVectors(p)) Then edgeHoles.Add(h)
            Next
            If edgeHoles.Count = 0 Then Return
            Dim pieces As PolygonCollection = m_OuterPolygon.SubtractPolygons(edgeHoles)
            If pieces.Count > 0 Then m_OuterPolygon = pieces.OrderByDescending(Function(pg) pg.Area).First
            For Each h As Polygon In edgeHoles
                m_Holes.Remove(h)
            Next
        End Sub

        ''' <summary>A copy turned about a centre by an angle in radians.</summary>
        Public Function Rotate(ByVal center As PointG, ByVal angleRadians As Double) As GeneralPolygon
            Dim gp As GeneralPolygon = Clone()
            Dim c As PointG = center.Clone
            gp.OuterPolygon.Rotate(c, angleRadians)
            For Each h As Polygon In gp.Holes
                h.Rotate(c, angleRadians)
            Next
            Return gp
        End Function

        ''' <summary>Moves the outer boundary and the holes by dx, dy.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double)
            m_OuterPolygon.Translate(dx, dy)
            For Each h As Polygon In m_Holes
                h.Translate(dx, dy)
            Next
        End Sub
#End Region

    End Class

    ''' <summary>A list of regions with holes.</summary>
    <Serializable()>
    Public Class GeneralPolygonCollection
        Inherits Collection(Of GeneralPolygon)

        ''' <summary>The sum of the regions' areas.</summary>
        Public ReadOnly Property Area As Double
            Get
                Return Me.Sum(Function(gp) gp.Area)
            End Get
        End Property

        ''' <summary>Copies of every region.</summary>
        Public Function Clone() As GeneralPolygonCollection
            Dim c As New GeneralPolygonCollection
            For Each gp As GeneralPolygon In Me
                c.Add(gp.Clone)
            Next
            Return c
        End Function
    End Class

End Namespace
