Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' One straight segment of a circuit's path, picked for editing. It holds the path's own two
    ''' points, so moving them moves the circuit; points inserted around it keep it the same segment.
    ''' </summary>
    <Serializable()>
    Public Class CircuitVector
        Inherits CADEntity

        Private ReadOnly m_Circuit As Circuit
        Private ReadOnly m_Point1 As PointG
        Private ReadOnly m_Point2 As PointG

        ''' <summary>The segment of the circuit's path whose ends are at the vector's ends.</summary>
        Public Sub New(ByVal vector As Vector, ByVal circuit As Circuit)
            m_Circuit = circuit
            Dim pts = circuit.Polyline.Points
            For i = 0 To pts.Count - 2
                If pts(i).DistancePointToPoint(vector.Point1) <= PointG.Tolerance AndAlso pts(i + 1).DistancePointToPoint(vector.Point2) <= PointG.Tolerance Then
                    m_Point1 = pts(i)
                    m_Point2 = pts(i + 1)
                    Exit For
                End If
            Next
            If m_Point1 Is Nothing Then Throw New ArgumentException("The vector is not a segment of the circuit's path.", NameOf(vector))
        End Sub

        Private Sub New(ByVal circuit As Circuit, ByVal p1 As PointG, ByVal p2 As PointG)
            m_Circuit = circuit
            m_Point1 = p1
            m_Point2 = p2
        End Sub

        ''' <summary>The circuit the segment belongs to.</summary>
        Public ReadOnly Property Circuit As Circuit
            Get
                Return m_Circuit
            End Get
        End Property

        ''' <summary>The segment, on the path's own points.</summary>
        Public ReadOnly Property Vector As Vector
            Get
                Return New Vector(m_Point1, m_Point2)
            End Get
        End Property

        Private ReadOnly Property Index As Integer
            Get
                Dim pts = m_Circuit.Polyline.Points
                For i = 0 To pts.Count - 2
                    If pts(i) Is m_Point1 AndAlso pts(i + 1) Is m_Point2 Then Return i
                Next
                Return -1
            End Get
        End Property

        ''' <summary>The segment before this one on the path, or Nothing at the start.</summary>
        Public ReadOnly Property PreviousVector As CircuitVector
            Get
                Dim i = Index
                If i <= 0 Then Return Nothing
                Dim pts = m_Circuit.Polyline.Points
                Return New CircuitVector(m_Circuit, pts(i - 1), pts(i))
            End Get
        End Property

        ''' <summary>The segment after this one on the path, or Nothing at the end.</summary>
        Public ReadOnly Property NextVector As CircuitVector
            Get
                Dim i = Index
                Dim pts = m_Circuit.Polyline.Points
                If i < 0 OrElse i + 2 >= pts.Count Then Return Nothing
                Return New CircuitVector(m_Circuit, pts(i + 1), pts(i + 2))
            End Get
        End Property

        ''' <summary>True for the first or the last segment of the path (where the circuit leaves or returns).</summary>
        Public ReadOnly Property IsLoopEnd As Boolean
            Get
                Dim i = Index
                Return i = 0 OrElse i = m_Circuit.Polyline.Points.Count - 2
            End Get
        End Property

        ''' <summary>Puts a point into the path just before the segment.</summary>
        Public Sub InsertPointBefore(ByVal p As PointG)
            m_Circuit.Polyline.Points.Insert(Index, p)
        End Sub

        ''' <summary>Puts a point into the path just after the segment.</summary>
        Public Sub InsertPointAfter(ByVal p As PointG)
            m_Circuit.Polyline.Points.Insert(Index + 2, p)
        End Sub

        ''' <summary>
        ''' Takes the segment off the plan as Insert Gap cuts a circuit: the path before it and the path
        ''' after it become circuits with the circuit's properties (a part with no segment is left out),
        ''' and the circuit is deleted.
        ''' </summary>
        Public Overrides Sub Delete()
            Dim i = Index
            If i < 0 Then Exit Sub
            Dim pts = m_Circuit.Polyline.Points
            For Each part In {pts.Take(i + 1), pts.Skip(i + 1)}
                If part.Count() < 2 Then Continue For
                Dim piece As New Circuit(part.Select(Function(p) p.Clone()))
                m_Circuit.CopyPropertiesTo(piece)
                m_Circuit.Floorplan.Entities.Add(piece)
            Next
            m_Circuit.Delete()
        End Sub

        ''' <summary>Edits are recorded on the circuit the segment belongs to.</summary>
        Public Overrides Sub OpenForWrite()
            m_Circuit.OpenForWrite()
        End Sub

        ''' <summary>The segment's two points (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point1, m_Point2}
        End Function

    End Class

    ''' <summary>A list of picked circuit segments.</summary>
    Public Class CircuitVectorCollection
        Inherits Collection(Of CircuitVector)

        ''' <summary>Makes an empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a list of the circuit segments among the given entities.</summary>
        Public Sub New(ByVal entities As IEnumerable)
            For Each e In entities
                If TypeOf e Is CircuitVector Then Add(DirectCast(e, CircuitVector))
            Next
        End Sub

        ''' <summary>True when every segment is the first or last of its circuit.</summary>
        Public Function AreAllCircuitEnds() As Boolean
            Return Me.All(Function(v) v.IsLoopEnd)
        End Function

    End Class

End Namespace
