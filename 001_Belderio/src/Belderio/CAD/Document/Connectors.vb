Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>Which way flow passes a connector, seen from its entity.</summary>
    Public Enum ConnectorFlowDirection
        ''' <summary>The supply side: flow leaves the entity.</summary>
        Supply
        ''' <summary>The return side: flow comes back into the entity.</summary>
        [Return]
        ''' <summary>Flow comes into the entity.</summary>
        FlowIntoNode
        ''' <summary>Flow leaves the entity.</summary>
        FlowOutOfNode
    End Enum

    ''' <summary>A point of an entity where a pipe or duct connects: its place, system and flow direction.</summary>
    <Serializable()>
    Public Class Connector

        ''' <summary>How close (world units) a point must be to be on the connector.</summary>
        Public Const Tolerance As Double = 2

        Private ReadOnly m_Owner As CADEntity
        Private ReadOnly m_Point As PointG
        Private ReadOnly m_Direction As Vector
        Private ReadOnly m_Domain As ConnectorSystemDomain
        Private ReadOnly m_SubType As ConnectorSystemSubType
        Private ReadOnly m_FlowDirection As ConnectorFlowDirection

        ''' <summary>Makes a connector of an entity at a point, facing along the direction vector.</summary>
        Public Sub New(ByVal owner As CADEntity, ByVal point As PointG, ByVal direction As Vector, ByVal domain As ConnectorSystemDomain, ByVal subType As ConnectorSystemSubType, ByVal flowDirection As ConnectorFlowDirection)
            m_Owner = owner
            m_Point = point
            m_Direction = direction
            m_Domain = domain
            m_SubType = subType
            m_FlowDirection = flowDirection
        End Sub

        ''' <summary>The entity the connector belongs to.</summary>
        Public ReadOnly Property Owner As CADEntity
            Get
                Return m_Owner
            End Get
        End Property

        ''' <summary>Where pipes or ducts connect, in world coordinates.</summary>
        Public ReadOnly Property Point As PointG
            Get
                Return m_Point
            End Get
        End Property

        ''' <summary>The way a pipe or duct leaves the connector: a vector from the point outward.</summary>
        Public ReadOnly Property ConnectionVector As Vector
            Get
                Return m_Direction
            End Get
        End Property

        ''' <summary>The system the connector belongs to.</summary>
        Public ReadOnly Property Domain As ConnectorSystemDomain
            Get
                Return m_Domain
            End Get
        End Property

        ''' <summary>The side of the system (supply or return).</summary>
        Public ReadOnly Property SubType As ConnectorSystemSubType
            Get
                Return m_SubType
            End Get
        End Property

        ''' <summary>Which way flow passes the connector.</summary>
        Public ReadOnly Property FlowDirection As ConnectorFlowDirection
            Get
                Return m_FlowDirection
            End Get
        End Property

        ''' <summary>True when the point is within the tolerance of the connector.</summary>
        Public Function ContainsPoint(ByVal p As PointG) As Boolean
            Return m_Point.DistancePointToPoint(p) <= Tolerance
        End Function

    End Class

    ''' <summary>The connectors of an entity or entities.</summary>
    Public Class ConnectorCollection
        Inherits Collection(Of Connector)

        ''' <summary>The connectors of the given system.</summary>
        Public Function FilterByDomain(ByVal domain As ConnectorSystemDomain) As ConnectorCollection
            Dim result As New ConnectorCollection
            For Each c In Me
                If c.Domain = domain Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>The connectors flow comes in through (return side or into the node).</summary>
        Public ReadOnly Property FlowInConnectors As ConnectorCollection
            Get
                Dim result As New ConnectorCollection
                For Each c In Me
                    If c.FlowDirection = ConnectorFlowDirection.Return OrElse c.FlowDirection = ConnectorFlowDirection.FlowIntoNode Then result.Add(c)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The connectors flow leaves through (supply side or out of the node).</summary>
        Public ReadOnly Property FlowOutConnectors As ConnectorCollection
            Get
                Dim result As New ConnectorCollection
                For Each c In Me
                    If c.FlowDirection = ConnectorFlowDirection.Supply OrElse c.FlowDirection = ConnectorFlowDirection.FlowOutOfNode Then result.Add(c)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The connectors' points.</summary>
        Public ReadOnly Property AllPoints As PointCollection
            Get
                Dim result As New PointCollection
                For Each c In Me
                    result.Add(c.Point)
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
