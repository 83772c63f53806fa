Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>Which system a connector domain value belongs to, whatever side of it it names.</summary>
    Public Module ConnectorSystemDomainExtensions

        ''' <summary>
        ''' The system the value belongs to: the supply and return system for its sides and for the
        ''' whole of what a source feeds; the value itself otherwise.
        ''' </summary>
        <Extension()>
        Public Function MainSystem(ByVal domain As ConnectorSystemDomain) As ConnectorSystemDomain
            Select Case domain
                Case ConnectorSystemDomain.SupplyReturnSystem_Supply, ConnectorSystemDomain.SupplyReturnSystem_Return, ConnectorSystemDomain.Source_AllSystem
                    Return ConnectorSystemDomain.SupplyReturn
                Case Else
                    Return domain
            End Select
        End Function

        ''' <summary>True when both values belong to the same system.</summary>
        <Extension()>
        Public Function IsSameSystem(ByVal domain As ConnectorSystemDomain, ByVal other As ConnectorSystemDomain) As Boolean
            Return domain.MainSystem() = other.MainSystem()
        End Function

    End Module

    Partial Public Class Connector

        ''' <summary>
        ''' The connector's system and side in one value: SupplyReturnSystem_Supply or _Return on
        ''' the supply and return system, the connector's domain otherwise.
        ''' </summary>
        Public ReadOnly Property SystemSubType As ConnectorSystemDomain
            Get
                If m_Domain.MainSystem() <> ConnectorSystemDomain.SupplyReturn Then Return m_Domain
                If m_SubType = ConnectorSystemSubType.DuctSupply Then Return ConnectorSystemDomain.SupplyReturnSystem_Supply
                Return ConnectorSystemDomain.SupplyReturnSystem_Return
            End Get
        End Property

        ''' <summary>
        ''' The pipes and ducts of the owner's drawing with an end on the connector; a pipe only when
        ''' it belongs to the connector's system.
        ''' </summary>
        Public ReadOnly Property AttachedPaths As PathEntityCollection(Of PathEntityBase)
            Get
                Dim result As New PathEntityCollection(Of PathEntityBase)
                If m_Owner Is Nothing OrElse m_Owner.ParentDrawing Is Nothing Then Return result
                For Each path In m_Owner.ParentDrawing.Entities.OfType(Of PathEntityBase)()
                    If path.Path Is Nothing OrElse path.Path.ControlPoints.Count = 0 Then Continue For
                    Dim p = TryCast(path, Pipe)
                    If p IsNot Nothing AndAlso Not p.Domain.IsSameSystem(m_Domain) Then Continue For
                    If ContainsPoint(path.Path.StartPoint) OrElse ContainsPoint(path.Path.EndPoint) Then result.Add(path)
                Next
                Return result
            End Get
        End Property

    End Class

    Partial Public Class CADDocument

        ''' <summary>The pipes of every floorplan that belong to the given system (any side of it).</summary>
        Public ReadOnly Property AllPipes(ByVal domain As ConnectorSystemDomain) As PipeCollection
            Get
                Dim result As New PipeCollection
                For Each p In Me.AllPipes
                    If p.Domain.IsSameSystem(domain) Then result.Add(p)
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
