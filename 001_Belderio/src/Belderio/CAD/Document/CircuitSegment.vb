Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A piece of a circuit's path that lies in one radiant area (or in none): its polyline in world
    ''' units, whether a room object covers it or it runs below the floor, and the floor area it heats.
    ''' </summary>
    <Serializable()>
    Public Class CircuitSegment

#Region "Fields"
        Private m_Circuit As Circuit
        Private m_Polyline As Polyline
        Private m_RadiantArea As IRadiantArea
        Private m_IsCovered As Boolean
        Private m_IsBelow As Boolean
        Private m_Area As Double
        Private m_GridPoints As New PointCollection
#End Region

        ''' <summary>A piece of the circuit along the polyline, in the radiant area (Nothing for none).</summary>
        Public Sub New(ByVal circuit As Circuit, ByVal polyline As Polyline, ByVal radiantArea As IRadiantArea)
            m_Circuit = circuit
            m_Polyline = If(polyline, New Polyline)
            m_RadiantArea = radiantArea
        End Sub

#Region "Properties"
        ''' <summary>The circuit this piece belongs to.</summary>
        Public ReadOnly Property Circuit As Circuit
            Get
                Return m_Circuit
            End Get
        End Property

        ''' <summary>The piece's path (world units).</summary>
        Public ReadOnly Property Polyline As Polyline
            Get
                Return m_Polyline
            End Get
        End Property

        ''' <summary>The radiant area the piece lies in, or Nothing.</summary>
        Public ReadOnly Property RadiantArea As IRadiantArea
            Get
                Return m_RadiantArea
            End Get
        End Property

        ''' <summary>The room the piece lies in, or Nothing when its area is no room.</summary>
        Public ReadOnly Property Room As Room
            Get
                Return TryCast(m_RadiantArea, Room)
            End Get
        End Property

        ''' <summary>True when a room object (cabinet, tub ...) covers the piece.</summary>
        Public Property IsCovered As Boolean
            Get
                Return m_IsCovered
            End Get
            Set(value As Boolean)
                m_IsCovered = value
            End Set
        End Property

        ''' <summary>True when the piece runs below the floor (a leader dropped under it).</summary>
        Public Property IsBelow As Boolean
            Get
                Return m_IsBelow
            End Get
            Set(value As Boolean)
                m_IsBelow = value
            End Set
        End Property

        ''' <summary>True when the piece heats its area: it is in one, uncovered and not below the floor.</summary>
        Public ReadOnly Property IsHeating As Boolean
            Get
                Return m_RadiantArea IsNot Nothing AndAlso Not m_IsCovered AndAlso Not m_IsBelow
            End Get
        End Property

        ''' <summary>The piece's length (world units).</summary>
        Public ReadOnly Property Length As Double
            Get
                Return m_Polyline.Length
            End Get
        End Property

        ''' <summary>The piece's path as lines.</summary>
        Public ReadOnly Property Vectors As VectorCollection
            Get
                Return m_Polyline.SequentialVectorization()
            End Get
        End Property

        ''' <summary>The floor area the piece heats (world units), as worked out.</summary>
        Public Property Area As Double
            Get
                Return m_Area
            End Get
            Set(value As Double)
                m_Area = value
            End Set
        End Property

        ''' <summary>The floor grid points the piece is the nearest heating piece to.</summary>
        Public ReadOnly Property GridPoints As PointCollection
            Get
                Return m_GridPoints
            End Get
        End Property

        ''' <summary>Makes the grid points a copy of the given ones.</summary>
        Public Sub SetGridPoints(ByVal points As PointCollection)
            m_GridPoints = New PointCollection
            If points Is Nothing Then Return
            For Each p As PointG In points
                m_GridPoints.Add(p)
            Next
        End Sub
#End Region

        ''' <summary>Whether the other piece is of the same circuit and area along the same points.</summary>
        Public Function IsEqualTo(ByVal other As CircuitSegment) As Boolean
            If other Is Nothing Then Return False
            If other.m_Circuit IsNot m_Circuit OrElse other.m_RadiantArea IsNot m_RadiantArea Then Return False
            If other.m_IsCovered <> m_IsCovered OrElse other.m_IsBelow <> m_IsBelow Then Return False
            If other.m_Polyline.Points.Count <> m_Polyline.Points.Count Then Return False
            For i = 0 To m_Polyline.Points.Count - 1
                Dim a = m_Polyline.Points(i), b = other.m_Polyline.Points(i)
                If a.X <> b.X OrElse a.Y <> b.Y Then Return False
            Next
            Return True
        End Function

    End Class

    ''' <summary>Pieces of circuits, with their heating lengths by circuit, room and area.</summary>
    <Serializable()>
    Public Class CircuitSegmentCollection
        Inherits Collection(Of CircuitSegment)

        ''' <summary>Makes an empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a list of the given pieces.</summary>
        Public Sub New(ByVal segments As IEnumerable(Of CircuitSegment))
            For Each s In segments
                Add(s)
            Next
        End Sub

        ''' <summary>A new list of the same pieces.</summary>
        Public Function Clone() As CircuitSegmentCollection
            Return New CircuitSegmentCollection(Me)
        End Function

        ''' <summary>Whether the other list has equal pieces in the same order.</summary>
        Public Function IsEqualTo(ByVal other As CircuitSegmentCollection) As Boolean
            If other Is Nothing OrElse other.Count <> Count Then Return False
            For i = 0 To Count - 1
                If Not Me(i).IsEqualTo(other(i)) Then Return False
            Next
            Return True
        End Function

        ''' <summary>The pieces that heat their area (in one, uncovered, not below the floor).</summary>
        Public Function HeatingSegments() As CircuitSegmentCollection
            Return New CircuitSegmentCollection(Me.Where(Function(s) s.IsHeating))
        End Function

        ''' <summary>The pieces of the given circuit.</summary>
        Public Function FilterbyCircuit(ByVal circuit As Circuit) As CircuitSegmentCollection
            Return New CircuitSegmentCollection(Me.Where(Function(s) s.Circuit Is circuit))
        End Function

        ''' <summary>The length of the pieces that heat (world units).</summary>
        Public ReadOnly Property TotalHeatingLength As Double
            Get
                Return Me.Where(Function(s) s.IsHeating).Sum(Function(s) s.Length)
            End Get
        End Property

        ''' <summary>The circuits of the pieces, each once, in order of first appearance.</summary>
        Public Function GetUniqueCircuits() As CircuitsCollection
            Dim result As New CircuitsCollection
            For Each s In Me
                If s.Circuit IsNot Nothing AndAlso Not result.Contains(s.Circuit) Then result.Add(s.Circuit)
            Next
            Return result
        End Function

        ''' <summary>The rooms the pieces heat, each once, in order of first appearance.</summary>
        Public Function GetUniqueRooms() As List(Of Room)
            Return Me.Where(Function(s) s.IsHeating AndAlso s.Room IsNot Nothing).Select(Function(s) s.Room).Distinct().ToList()
        End Function

        ''' <summary>The length of the pieces that heat the given room or area (world units).</summary>
        Public Function GetHeatingLengthInRoom(ByVal room As Object) As Double
            Return Me.Where(Function(s) s.IsHeating AndAlso s.RadiantArea Is room).Sum(Function(s) s.Length)
        End Function

        ''' <summary>The area the most heating length lies in, or Nothing when no piece heats.</summary>
        Public Function AreaWithMostHeatingLength() As IRadiantArea
            Return Me.Where(Function(s) s.IsHeating).GroupBy(Function(s) s.RadiantArea) _
                .OrderByDescending(Function(g) g.Sum(Function(s) s.Length)) _
                .Select(Function(g) g.Key).FirstOrDefault()
        End Function

    End Class

End Namespace
