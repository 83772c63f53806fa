Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The pipe or duct network of one system of a document: its paths, the node entities where
    ''' they meet, and, once updated, the flow each path carries. The paths of each floorplan that
    ''' meet end to end form a tree rooted at the source (an entity with connectors of the system
    ''' that draws no flow: a heat source, an air handler); each path carries the flow of the
    ''' terminals (manifolds, grills) beyond it.
    ''' </summary>
    Public Class PathNetwork

#Region " Fields "
        Private ReadOnly m_Document As CADDocument
        Private ReadOnly m_Domain As ConnectorSystemDomain
        Private ReadOnly m_Paths As New List(Of PathEntityBase)
        Private ReadOnly m_Nodes As New PathNetworkNodeCollection
        Private m_PathTree As PathTree
#End Region

        ''' <summary>Makes the network of the system's paths of the document.</summary>
        Protected Sub New(ByVal document As CADDocument, ByVal domain As ConnectorSystemDomain)
            m_Document = document
            m_Domain = domain
            For Each fp As CADDrawing In document.Floorplans
                For Each e In fp.Entities.OfType(Of PathEntityBase)()
                    If IsInSystem(e) Then m_Paths.Add(e)
                Next
                For Each n In fp.Entities.OfType(Of PathNetworkNode)()
                    If n.AllPaths.Any(Function(p) m_Paths.Contains(p)) Then m_Nodes.Add(n)
                Next
            Next
            m_PathTree = New PathTree(m_Paths)
        End Sub

        ''' <summary>The network of all the document's paths of the system.</summary>
        Public Shared Function CreateMainNetwork(ByVal document As CADDocument, ByVal domain As ConnectorSystemDomain) As PathNetwork
            Return New PathNetwork(document, domain)
        End Function

#Region " Properties "
        ''' <summary>The document the network is of.</summary>
        Public ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>The system the network is of.</summary>
        Public ReadOnly Property Domain As ConnectorSystemDomain
            Get
                Return m_Domain
            End Get
        End Property

        ''' <summary>The node entities (tees, elbows, ends) drawn on the network's paths.</summary>
        Public ReadOnly Property Nodes As PathNetworkNodeCollection
            Get
                Return m_Nodes
            End Get
        End Property

        ''' <summary>The network's paths, from the sources outward once updated.</summary>
        Public ReadOnly Property PathTree As PathTree
            Get
                Return m_PathTree
            End Get
        End Property
#End Region

        ''' <summary>True for the pipes of the network's system (any side of it), or for ducts when it is the duct system.</summary>
        Private Function IsInSystem(ByVal path As PathEntityBase) As Boolean
            If TypeOf path Is Pipe Then Return DirectCast(path, Pipe).Domain.IsSameSystem(m_Domain)
            If TypeOf path Is AirDuct Then Return m_Domain.IsSameSystem(ConnectorSystemDomain.Ducting)
            Return False
        End Function

        ''' <summary>
        ''' The flow an entity on the network draws: a manifold's flow, a supply grill's design
        ''' flow, or for a return grill the design flows of the supply grills it returns. Nothing for
        ''' any other entity (a source).
        ''' </summary>
        Protected Overridable Function Demand(ByVal owner As CADEntity) As Measure(Of UnitVolumetricFlowRate)
            If TypeOf owner Is Manifold Then Return DirectCast(owner, Manifold).FlowRate
            If TypeOf owner Is SupplyAirGrill Then Return DirectCast(owner, SupplyAirGrill).DesignCFM
            If TypeOf owner Is ReturnAirGrill Then
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                If owner.ParentDrawing IsNot Nothing Then
                    For Each g In owner.ParentDrawing.Entities.OfType(Of SupplyAirGrill)()
                        If g.ReturnAirGrill Is owner Then total = total + g.DesignCFM
                    Next
                End If
                Return total
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Works out the flow of every path (its PathRequirements): the paths of each floorplan are
        ''' walked from a source outward, and each carries the demands of the terminals beyond it.
        ''' A path that closes a loop carries no flow.
        ''' </summary>
        Public Sub UpdateAll()
            Dim ordered As New List(Of PathEntityBase)
            For Each fp As CADDrawing In m_Document.Floorplans
                Dim paths = m_Paths.Where(Function(p) p.ParentDrawing Is fp).ToList()
                If paths.Count > 0 Then UpdateDrawing(fp, paths, ordered)
            Next
            m_PathTree = New PathTree(ordered)
        End Sub

        Private Sub UpdateDrawing(ByVal drawing As CADDrawing, ByVal paths As List(Of PathEntityBase), ByVal ordered As List(Of PathEntityBase))
            ' vertices are the path ends; each path is an edge between two of them
            Dim points As New List(Of PointG)
            Dim vertexOf = Function(p As PointG, tol As Double, add As Boolean) As Integer
                               For i = 0 To points.Count - 1
                                   If points(i).DistancePointToPoint(p) <= tol Then Return i
                               Next
                               If Not add Then Return -1
                               points.Add(p)
                               Return points.Count - 1
                           End Function
            Dim ends As New List(Of Integer())
            For Each p In paths
                ends.Add({vertexOf(p.Path.StartPoint, PointG.Tolerance, True), vertexOf(p.Path.EndPoint, PointG.Tolerance, True)})
            Next
            Dim adjacent(points.Count - 1) As List(Of Integer)
            For v = 0 To points.Count - 1
                adjacent(v) = New List(Of Integer)
            Next
            For i = 0 To paths.Count - 1
                adjacent(ends(i)(0)).Add(i)
                If ends(i)(1) <> ends(i)(0) Then adjacent(ends(i)(1)).Add(i)
            Next

            ' terminals add their demand at their vertex; entities drawing nothing are sources
            Dim demands(points.Count - 1) As Measure(Of UnitVolumetricFlowRate)
            Dim isSource(points.Count - 1) As Boolean
            For Each e In drawing.Entities.OfType(Of CADEntity)()
                If TypeOf e Is PathEntityBase Then Continue For
                Dim connectors = e.Connectors
                If connectors Is Nothing Then Continue For
                For Each c In connectors.Where(Function(x) x.Domain.IsSameSystem(m_Domain))
                    Dim v = vertexOf(c.Point, Connector.Tolerance, False)
                    If v < 0 Then Continue For
                    Dim d = Demand(e)
                    If d Is Nothing Then
                        isSource(v) = True
                    Else
                        demands(v) = If(demands(v) Is Nothing, d, demands(v) + d)
                    End If
                Next
            Next

            ' each connected part is walked breadth first from a source, else from an open end
            ' drawing nothing, else from its first vertex
            Dim visited(points.Count - 1) As Boolean
            Dim inTree(paths.Count - 1) As Boolean
            Dim roots = Enumerable.Range(0, points.Count).OrderBy(Function(v) If(isSource(v), 0, If(adjacent(v).Count = 1 AndAlso demands(v) Is Nothing, 1, 2))).ToList()
            For Each root In roots
                If visited(root) Then Continue For
                Dim order As New List(Of Integer) From {root}
                Dim parentPath As New Dictionary(Of Integer, Integer)
                visited(root) = True
                Dim k = 0
                While k < order.Count
                    Dim v = order(k)
                    k += 1
                    For Each i In adjacent(v)
                        If inTree(i) Then Continue For
                        Dim w = If(ends(i)(0) = v, ends(i)(1), ends(i)(0))
                        If visited(w) Then Continue For
                        visited(w) = True
                        inTree(i) = True
                        parentPath(w) = i
                        order.Add(w)
                        ordered.Add(paths(i))
                    Next
                End While
                ' flows: each vertex's demand plus that of the vertices beyond it
                Dim carried(points.Count - 1) As Measure(Of UnitVolumetricFlowRate)
                For j = order.Count - 1 To 0 Step -1
                    Dim v = order(j)
                    Dim q As Measure(Of UnitVolumetricFlowRate) = If(demands(v), UnitVolumetricFlowRate.Zero)
                    If carried(v) IsNot Nothing Then q = q + carried(v)
                    If parentPath.ContainsKey(v) Then
                        Dim i = parentPath(v)
                        paths(i).PathRequirements = New PathRequirements(q)
                        Dim u = If(ends(i)(0) = v, ends(i)(1), ends(i)(0))
                        carried(u) = If(carried(u) Is Nothing, q, carried(u) + q)
                    End If
                Next
            Next
            For i = 0 To paths.Count - 1
                If Not inTree(i) Then
                    paths(i).PathRequirements = New PathRequirements(UnitVolumetricFlowRate.Zero)
                    ordered.Add(paths(i))
                End If
            Next
        End Sub

    End Class

    ''' <summary>The paths of a network, from the sources outward.</summary>
    Public Class PathTree

        Private ReadOnly m_AllPaths As List(Of PathEntityBase)

        ''' <summary>Makes the tree of the paths, in the given order.</summary>
        Public Sub New(ByVal paths As IEnumerable(Of PathEntityBase))
            m_AllPaths = New List(Of PathEntityBase)(paths)
        End Sub

        ''' <summary>Every path of the tree.</summary>
        Public ReadOnly Property AllPaths As List(Of PathEntityBase)
            Get
                Return m_AllPaths
            End Get
        End Property

    End Class

    ''' <summary>What a path of a network must carry, as worked out by the network.</summary>
    Public Class PathRequirements

        Private ReadOnly m_RequiredFlow As Measure(Of UnitVolumetricFlowRate)

        ''' <summary>Makes the requirements of a path carrying the flow.</summary>
        Public Sub New(ByVal requiredFlow As Measure(Of UnitVolumetricFlowRate))
            m_RequiredFlow = requiredFlow
        End Sub

        ''' <summary>The flow the path carries: the demands of the terminals beyond it.</summary>
        Public ReadOnly Property RequiredFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_RequiredFlow
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class PathEntityBase

        <NonSerialized()> Private m_PathRequirements As PathRequirements

        ''' <summary>What the path must carry, as last worked out by its network (Nothing before).</summary>
        Public Property PathRequirements As PathRequirements
            Get
                Return m_PathRequirements
            End Get
            Set(value As PathRequirements)
                m_PathRequirements = value
            End Set
        End Property

    End Class

End Namespace
