Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.Building

    ''' <summary>
    ''' A piece of floor or ceiling a conditioned room shares with a room on the level below or above
    ''' that is not conditioned the same way: the overlap of their outlines, and which season the
    ''' partition counts in (heating when the other room is not heated, cooling when it is not cooled).
    ''' </summary>
    <Serializable()>
    Public Class RoomSharedArea

#Region "Fields"
        Private m_Polygons As New PolygonCollection
        Private m_ConditionedRoom As Room
        Private m_UnconditionedRoom As Room
        Private m_IsHeat As Boolean
        Private m_IsCool As Boolean
#End Region

#Region "Properties"
        ''' <summary>The overlap of the two rooms' outlines, in world coordinates.</summary>
        Public Property Polygons As PolygonCollection
            Get
                Return m_Polygons
            End Get
            Set(value As PolygonCollection)
                m_Polygons = If(value, New PolygonCollection)
            End Set
        End Property

        ''' <summary>The room whose floor or ceiling this is.</summary>
        Public Property ConditionedRoom As Room
            Get
                Return m_ConditionedRoom
            End Get
            Set(value As Room)
                m_ConditionedRoom = value
            End Set
        End Property

        ''' <summary>The room on the other side, not conditioned the way the first room is.</summary>
        Public Property Unconditionedroom As Room
            Get
                Return m_UnconditionedRoom
            End Get
            Set(value As Room)
                m_UnconditionedRoom = value
            End Set
        End Property

        ''' <summary>True when the room is heated and the other one is not: the partition loses heat.</summary>
        Public Property IsHeat As Boolean
            Get
                Return m_IsHeat
            End Get
            Set(value As Boolean)
                m_IsHeat = value
            End Set
        End Property

        ''' <summary>True when the room is cooled and the other one is not: the partition gains heat.</summary>
        Public Property IsCool As Boolean
            Get
                Return m_IsCool
            End Get
            Set(value As Boolean)
                m_IsCool = value
            End Set
        End Property
#End Region

    End Class

    ''' <summary>The shared floor or ceiling pieces of a room.</summary>
    <Serializable()>
    Public Class RoomSharedAreaCollection
        Inherits Collection(Of RoomSharedArea)

        ''' <summary>The sum of the pieces' areas, in world units (square inches).</summary>
        Public ReadOnly Property TotalArea As Double
            Get
                Return Me.Sum(Function(a) a.Polygons.Area)
            End Get
        End Property

    End Class

End Namespace
