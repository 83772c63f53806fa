Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>The settings of the background file shown under a drawing.</summary>
    <Serializable()>
    Public Class BackgroundSettings

        Private m_FileName As String = ""
        Private m_HiddenLayers As New List(Of String)

        ''' <summary>The background file, or an empty string for none.</summary>
        Public Property FileName As String
            Get
                Return m_FileName
            End Get
            Set(value As String)
                m_FileName = value
            End Set
        End Property

        ''' <summary>The names of the background's layers that are not shown.</summary>
        Public ReadOnly Property HiddenLayers As List(Of String)
            Get
                Return m_HiddenLayers
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A drawing of a document: its entities in world coordinates (inches) and its background.
    ''' </summary>
    <Serializable()>
    Public Class CADDrawing
        Inherits CADObjectBase

#Region "Fields"
        Protected m_Document As CADDocument
        Protected m_Entities As EntityCollection
        Protected m_BackgroundSettings As New BackgroundSettings
        Private m_OwnLayers As Collections.LayersCollection
#End Region

        ''' <summary>Makes an empty drawing.</summary>
        Public Sub New()
            m_Entities = New EntityCollection(Me)
        End Sub

#Region "Properties"
        ''' <summary>The document that holds the drawing.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>Puts the drawing in a document.</summary>
        Friend Sub AttachDocument(ByVal document As CADDocument)
            m_Document = document
        End Sub

        ''' <summary>The entities on the drawing.</summary>
        Public ReadOnly Property Entities As EntityCollection
            Get
                Return m_Entities
            End Get
        End Property

        ''' <summary>The layers of the drawing's document (the standard layers when it is in none).</summary>
        Public ReadOnly Property Layers As Collections.LayersCollection
            Get
                If m_Document Is Nothing Then
                    If m_OwnLayers Is Nothing Then m_OwnLayers = Collections.LayersCollection.CreateDefault()
                    Return m_OwnLayers
                End If
                Return m_Document.Layers
            End Get
        End Property

        ''' <summary>The background file settings.</summary>
        Public ReadOnly Property BackgroundSettings As BackgroundSettings
            Get
                Return m_BackgroundSettings
            End Get
        End Property

        ''' <summary>Forgets the background file.</summary>
        Public Sub ClearBackgroundFile()
            m_BackgroundSettings.FileName = ""
            m_BackgroundSettings.HiddenLayers.Clear()
        End Sub
#End Region

#Region "World units"
        ''' <summary>A real length as a drawing length (world units are inches).</summary>
        Public Function ConvertToWorld(ByVal length As Measure(Of UnitLength)) As Double
            Return length.ConvertTo(UnitLength.Inches)
        End Function

        ''' <summary>A drawing length (inches) as a real length.</summary>
        Public Function ConvertFromWorld(ByVal worldLength As Double) As Measure(Of UnitLength)
            Return worldLength * UnitLength.Inches
        End Function

        ''' <summary>A drawing area (square inches) as a real area.</summary>
        Public Function ConvertAreaFromWorld(ByVal worldArea As Double) As Measure(Of UnitArea)
            Return worldArea * UnitArea.Inches2
        End Function

        ''' <summary>A real area as a drawing area (square inches).</summary>
        Public Function ConvertAreaToWorld(ByVal area As Measure(Of UnitArea)) As Double
            Return area.ConvertTo(UnitArea.Inches2)
        End Function
#End Region

#Region "Rendering"
        ''' <summary>
        ''' The drawing's render list with no views (every entity, normal context), built again on
        ''' each read so that it follows the entities.
        ''' </summary>
        Public ReadOnly Property CachedList2D As Rendering.EntityList2D
            Get
                Dim list As New Rendering.EntityList2D
                Render2D(list, Nothing, EntityRenderingContext.Normal)
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Adds the drawing to the render list through the views: each view's BeforeRenderDrawing,
        ''' then for each entity every view shows: the views' label text, BeforeRenderEntity, the
        ''' entity's own drawing and AfterRenderEntity; then each view's AfterRenderDrawing.
        ''' </summary>
        Public Sub Render2D(ByVal renderList As Rendering.EntityList2D, ByVal views As IEnumerable(Of EntityViewBase), ByVal context As EntityRenderingContext)
            Dim vs = If(views, Enumerable.Empty(Of EntityViewBase)()).Where(Function(v) v IsNot Nothing).ToList()
            For Each v In vs
                v.BeforeRenderDrawing(Me, renderList, context)
            Next
            For Each entity As CADEntity In m_Entities
                If vs.Any(Function(v) Not v.IsEntityVisible(entity, context)) Then Continue For
                For Each v In vs
                    v.SetEntityLabelText(entity, context)
                Next
                For Each v In vs
                    v.BeforeRenderEntity(entity, renderList, context)
                Next
                entity.DoRender2D(renderList, context)
                For Each v In vs
                    v.AfterRenderEntity(entity, renderList, context)
                Next
            Next
            For Each v In vs
                v.AfterRenderDrawing(Me, renderList, context)
            Next
        End Sub
#End Region

        #Region "Entities by kind"
        ''' <summary>The rooms on the drawing.</summary>
        Public ReadOnly Property Rooms As Building.RoomCollection
            Get
                Return New Building.RoomCollection(m_Entities.OfType(Of Room)())
            End Get
        End Property

        ''' <summary>The circuits on the drawing.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Return New CircuitsCollection(m_Entities.OfType(Of Circuit)())
            End Get
        End Property

        ''' <summary>The manifolds on the drawing.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                For Each m In m_Entities.OfType(Of Manifold)()
                    result.Add(m)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The walls on the drawing.</summary>
        Public ReadOnly Property Walls As List(Of Wall)
            Get
                Return m_Entities.OfType(Of Wall)().ToList()
            End Get
        End Property

        ''' <summary>The areas on the drawing heated or cooled by tubing: rooms, then snow melt areas.</summary>
        Public ReadOnly Property RadiantAreas As RadiantAreaCollection
            Get
                Dim result As New RadiantAreaCollection
                For Each a In m_Entities.OfType(Of IRadiantArea)()
                    result.Add(a)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuit areas on the drawing.</summary>
        Public ReadOnly Property CircuitAreaEntities As CircuitLayoutAreaCollection
            Get
                Dim result As New CircuitLayoutAreaCollection
                For Each a In m_Entities.OfType(Of CircuitArea)()
                    result.Add(a)
                Next
                Return result
            End Get
        End Property

        ''' <summary>Every area circuits are laid out in: rooms, snow melt areas and circuit areas.</summary>
        Public ReadOnly Property CircuitLayoutAreas As CircuitLayoutAreaCollection
            Get
                Dim result As New CircuitLayoutAreaCollection
                For Each a In m_Entities.OfType(Of ICircuitLayoutArea)()
                    result.Add(a)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The snow melt areas on the drawing.</summary>
        Public ReadOnly Property SnowMeltAreas As SnowMeltAreaCollection
            Get
                Return New SnowMeltAreaCollection(m_Entities.OfType(Of SnowMeltArea)())
            End Get
        End Property

        ''' <summary>The joist areas on the drawing.</summary>
        Public ReadOnly Property JoistAreas As JoistAreaCollection
            Get
                Return New JoistAreaCollection(m_Entities.OfType(Of JoistArea)())
            End Get
        End Property

        ''' <summary>The pipes on the drawing.</summary>
        Public ReadOnly Property AllPipes As List(Of Pipe)
            Get
                Return m_Entities.OfType(Of Pipe)().ToList()
            End Get
        End Property
#End Region

    End Class

    ''' <summary>The building settings of one floorplan (level).</summary>
    <Serializable()>
    Public Class FloorplanSettings

        Private m_WallHeight As Double = 96
        Private m_FloorThickness As Double = 12
        Private m_WallThickness As Double = 6

        ''' <summary>The height of the walls of this level.</summary>
        Public Property WallHeight As Measure(Of UnitLength)
            Get
                Return m_WallHeight * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_WallHeight = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The thickness of the floor between this level and the one below.</summary>
        Public Property FloorThickness As Measure(Of UnitLength)
            Get
                Return m_FloorThickness * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_FloorThickness = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The thickness of the walls drawn on this level.</summary>
        Public Property WallThickness As Measure(Of UnitLength)
            Get
                Return m_WallThickness * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_WallThickness = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

    End Class

    ''' <summary>A floorplan: one level of the building, with its rooms, circuits and manifolds.</summary>
    <Serializable()>
    Public Class FloorplanDrawing
        Inherits CADDrawing

        Private m_Settings As New FloorplanSettings
        Private m_LevelNumber As Integer

        ''' <summary>Makes an empty floorplan.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes an empty named floorplan.</summary>
        Public Sub New(ByVal name As String)
            m_Name = name
        End Sub

        ''' <summary>The building settings of this level.</summary>
        Public ReadOnly Property Settings As FloorplanSettings
            Get
                Return m_Settings
            End Get
        End Property

        ''' <summary>Records the floorplan and its building settings in the document's open transaction. Call before changing them.</summary>
        Public Overrides Sub OpenForWrite()
            MyBase.OpenForWrite()
            If Document IsNot Nothing Then Document.UndoManager.PushObjectToUndoStack(m_Settings)
        End Sub

        ''' <summary>The heat loss of the floorplan's rooms added together, named after the floorplan.</summary>
        Public Function GetHeatlossSummary() As HeatLoss.HeatlossSummary
            Dim hs = Rooms.GetHeatlossSummary()
            hs.Name = Name
            Return hs
        End Function

        ''' <summary>The kind of level (basement, slab on grade, above grade ...).</summary>
        Public Property StructureType As HeatLoss.FloorplanStructureType
            Get
                Return m_Settings.StructureType
            End Get
            Set(value As HeatLoss.FloorplanStructureType)
                m_Settings.StructureType = value
            End Set
        End Property

        ''' <summary>The kind of level in words ("Slab On Grade", "Basement" ...), by the first name declared for it (its other names are aliases).</summary>
        Public ReadOnly Property StructureTypeText As String
            Get
                Dim name = GetType(HeatLoss.FloorplanStructureType).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).First(Function(f) f.GetValue(Nothing).Equals(m_Settings.StructureType)).Name
                Return System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z])(?=[A-Z])", " ")
            End Get
        End Property

        ''' <summary>How the back losses of the level's radiant panels are set.</summary>
        Public Property BacklossMode As BackLossMode
            Get
                Return m_Settings.BacklossMode
            End Get
            Set(value As BackLossMode)
                m_Settings.BacklossMode = value
            End Set
        End Property

        ''' <summary>The level's letter: A for the lowest, B for the next ...</summary>
        Public ReadOnly Property FloorplanLetter As String
            Get
                Return ChrW(AscW("A"c) + Math.Max(0, LevelCount - 1)).ToString()
            End Get
        End Property

        ''' <summary>The zones of the rooms on this level, by number.</summary>
        Public ReadOnly Property Zones As ZoneCollection
            Get
                Dim result As New ZoneCollection(Nothing)
                For Each z In Rooms.Select(Function(r) r.Zone).Where(Function(z1) z1 IsNot Nothing).Distinct().OrderBy(Function(z2) z2.Number)
                    result.Add(z)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The pipe network nodes of the given system on this level.</summary>
        Public Function GetPathNetworkNodes(ByVal domain As ConnectorSystemDomain) As PathNetworkNodeCollection
            Dim result As New PathNetworkNodeCollection
            For Each n In m_Entities.OfType(Of PathNetworkNode)()
                If n.AllPaths.OfType(Of Pipe)().Any(Function(p) p.Domain = domain) Then result.Add(n)
            Next
            Return result
        End Function

        ''' <summary>The windows and doors on this level.</summary>
        Public ReadOnly Property WallOpenings As List(Of WallOpening)
            Get
                Return m_Entities.OfType(Of WallOpening)().ToList()
            End Get
        End Property

        ''' <summary>The obstacles in rooms on this level.</summary>
        Public ReadOnly Property RoomObjects As RoomObjectCollection
            Get
                Return New RoomObjectCollection(m_Entities.OfType(Of RoomObject)())
            End Get
        End Property

        ''' <summary>The rectangle around every circuit of the level, grown by the margin (world units), as a polygon; Nothing with no circuits.</summary>
        Public Function GetCircuitBounds(ByVal margin As Double) As Polygon
            Dim pts = Circuits.SelectMany(Function(c) c.Polyline.Points.AsEnumerable()).ToList()
            If pts.Count = 0 Then Return Nothing
            Dim x0 = pts.Min(Function(p) p.X) - margin, x1 = pts.Max(Function(p) p.X) + margin
            Dim y0 = pts.Min(Function(p) p.Y) - margin, y1 = pts.Max(Function(p) p.Y) + margin
            Return New RectangleG(x0, y0, x1 - x0, y1 - y0).Polygon
        End Function

        ''' <summary>
        ''' The entities at the point (world coordinates): outlines that hold it, paths and lines that
        ''' pass within the tolerance, and points within the tolerance.
        ''' </summary>
        Public Function FindObjectsAtPoint(ByVal p As PointG, ByVal tolerance As Double) As EntityCollection
            Dim result As New EntityCollection
            For Each e In m_Entities
                Dim hit = False
                If TypeOf e Is ICircuitLayoutArea Then
                    Dim pg = DirectCast(e, ICircuitLayoutArea).Polygon
                    hit = pg IsNot Nothing AndAlso pg.IsPointInside(p)
                ElseIf TypeOf e Is RoomObject Then
                    hit = DirectCast(e, RoomObject).Polygon.IsPointInside(p)
                ElseIf TypeOf e Is Circuit Then
                    hit = PathEntityCollection.DistanceToPath(p, DirectCast(e, Circuit).Polyline) <= tolerance
                ElseIf TypeOf e Is PathEntityBase Then
                    hit = PathEntityCollection.DistanceToPath(p, DirectCast(e, PathEntityBase).Path.Tesselate) <= tolerance
                ElseIf TypeOf e Is EdgeBase Then
                    Dim v = DirectCast(e, EdgeBase).Vector
                    hit = PathEntityCollection.DistanceToPath(p, New Polyline({v.Point1, v.Point2})) <= tolerance
                ElseIf TypeOf e Is Manifold Then
                    hit = DirectCast(e, Manifold).Point.DistancePointToPoint(p) <= tolerance
                ElseIf TypeOf e Is WaterSource Then
                    hit = DirectCast(e, WaterSource).Point.DistancePointToPoint(p) <= tolerance
                End If
                If hit Then result.Add(e)
            Next
            Return result
        End Function

        ''' <summary>The quick design rooms on this level, by name.</summary>
        Public ReadOnly Property QuickDesignAreas_Sorted As List(Of QuickDesignArea)
            Get
                Return m_Entities.OfType(Of QuickDesignArea)().OrderBy(Function(a) a.Name, StringComparer.CurrentCultureIgnoreCase).ToList()
            End Get
        End Property

        ''' <summary>The quick design rooms on this level.</summary>
        Public ReadOnly Property QuickDesignAreas As QuickDesignAreaCollection
            Get
                Return New QuickDesignAreaCollection(m_Entities.OfType(Of QuickDesignArea)())
            End Get
        End Property

        ''' <summary>The quick design snow melt areas on this level.</summary>
        Public ReadOnly Property QuickSnowMeltDesignAreas As List(Of QuickSnowMeltArea)
            Get
                Return m_Entities.OfType(Of QuickSnowMeltArea)().ToList()
            End Get
        End Property

        ''' <summary>The level's number from the bottom, 0 being the lowest.</summary>
        Public Property LevelNumber As Integer
            Get
                Return m_LevelNumber
            End Get
            Set(value As Integer)
                m_LevelNumber = value
            End Set
        End Property

        ''' <summary>The height of this level's floor above the lowest floor: the sum of the wall heights and floor thicknesses below.</summary>
        Public ReadOnly Property ElevationWorld As Double
            Get
                Dim below = FloorplanBelow
                If below Is Nothing Then Return 0
                Return below.ElevationWorld + ConvertToWorld(below.Settings.WallHeight) + ConvertToWorld(m_Settings.FloorThickness)
            End Get
        End Property

        ''' <summary>The floorplan right below this one in the document, or Nothing.</summary>
        Public Property FloorplanBelow As FloorplanDrawing
            Get
                If m_Document Is Nothing OrElse m_IsUnstacked Then Return Nothing
                Dim i = m_Document.Floorplans.IndexOf(Me)
                If i <= 0 Then Return Nothing
                Return m_Document.Floorplans(i - 1)
            End Get
            Set(value As FloorplanDrawing)
                SetFloorplanBelow(value)
            End Set
        End Property

        ''' <summary>The floorplan right above this one in the document, or Nothing.</summary>
        Public ReadOnly Property FloorplanAbove As FloorplanDrawing
            Get
                If m_Document Is Nothing Then Return Nothing
                Dim i = m_Document.Floorplans.IndexOf(Me)
                If i < 0 OrElse i >= m_Document.Floorplans.Count - 1 Then Return Nothing
                Return m_Document.Floorplans(i + 1)
            End Get
        End Property

        ''' <summary>The level's number counted from 1 at the bottom.</summary>
        Public ReadOnly Property LevelCount As Integer
            Get
                If m_Document Is Nothing Then Return 1
                Return m_Document.Floorplans.IndexOf(Me) + 1
            End Get
        End Property

        ''' <summary>One more than the highest zone number of the document (1 when there are no zones).</summary>
        Public Function GetNextZoneNumber() As Integer
            If m_Document Is Nothing OrElse m_Document.Zones.Count = 0 Then Return 1
            Return m_Document.Zones.Max(Function(z) z.Number) + 1
        End Function

        ''' <summary>The pipes on the level that belong to the given system.</summary>
        Public Function GetPipes(ByVal domain As ConnectorSystemDomain) As PipeCollection
            Dim result As New PipeCollection
            For Each p In m_Entities.OfType(Of Pipe)()
                If p.Domain = domain Then result.Add(p)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Brings the level's derived state up to date after edits: each room edge gets its wall,
        ''' each closed outline of snow melt edges its snow melt area, room labels not placed by the
        ''' user go to their room's label point, and the circuits' split into rooms is marked out of date.
        ''' </summary>
        Public Sub Update()
            UpdateRoomWalls()
            MakeSnowMeltAreasFromEdges()
            For Each r In Rooms
                If r.Polygon IsNot Nothing AndAlso r.Polygon.Points.Count > 2 AndAlso Not r.Label.CustomLocation Then r.Label.Location = r.Polygon.LabelPoint
            Next
            If m_Document IsNot Nothing Then m_Document.RadiantHeatingSystem.InvalidateCircuitSegments()
        End Sub

        ' Gives every stretch of a room edge a wall of its own: walls and edges are cut where a
        ' room corner lies on their middle, so a stretch two rooms share is one wall (interior,
        ' a room on each side) and the rest of the edges are exterior walls (a room on one side).
        Private Sub UpdateRoomWalls()
            Dim edges = Rooms.Where(Function(r) r.Polygon IsNot Nothing AndAlso r.Polygon.Points.Count > 2).
                SelectMany(Function(r) r.Polygon.EdgeVectors.Cast(Of Vector)()).ToList()
            Dim corners = edges.Select(Function(v) v.Point1).ToList()
            For Each p In corners
                For Each w In Walls.Where(Function(x) FloorplanEdgeCollection.IsOnMiddle(x.Vector, p)).ToList()
                    w.OpenForWrite()
                    Dim rest = DirectCast(w.Clone(), Wall)
                    rest.Vector = New Vector(p.Clone(), w.Vector.Point2.Clone())
                    w.Vector = New Vector(w.Vector.Point1.Clone(), p.Clone())
                    m_Entities.Add(rest)
                Next
            Next
            For Each v In edges
                Dim cuts = corners.Concat(Walls.Select(Function(w) w.Vector.Point1)).Where(Function(p) FloorplanEdgeCollection.IsOnMiddle(v, p)).
                    OrderBy(Function(p) p.DistancePointToPoint(v.Point1)).ToList()
                Dim start = v.Point1
                For Each p In cuts.Concat({v.Point2})
                    Dim piece As New Vector(start.Clone(), p.Clone())
                    If piece.Length > PointG.Tolerance AndAlso Not Walls.Any(Function(w) FloorplanEdgeCollection.SameLine(w.Vector, piece)) Then AddWall(New Wall(piece))
                    start = p
                Next
            Next
        End Sub

        ''' <summary>Adds the wall to the level.</summary>
        Public Sub AddWall(ByVal wall As Wall)
            m_Entities.Add(wall)
        End Sub

        ''' <summary>Adds a wall between two points (world coordinates) and returns it.</summary>
        Public Function AddWall(ByVal p1 As PointG, ByVal p2 As PointG) As Wall
            Dim w As New Wall(New Vector(p1, p2))
            m_Entities.Add(w)
            Return w
        End Function

    End Class

    ''' <summary>The floorplans of a document, from the lowest level up.</summary>
    <Serializable()>
    Public Class DocumentFloorplanCollection
        Inherits Collection(Of FloorplanDrawing)

        Private m_Document As CADDocument

        ''' <summary>Makes the floorplan list of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_Document = document
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As FloorplanDrawing)
            MyBase.InsertItem(index, item)
            item.AttachDocument(m_Document)
        End Sub

        ''' <summary>The floorplan with the given ID (as text) or name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As FloorplanDrawing
            Get
                For Each fp In Me
                    If fp.ID.ToString() = key Then Return fp
                Next
                Return FindByName(key)
            End Get
        End Property

        ''' <summary>Whether a floorplan of this list has the given ID.</summary>
        Public Overloads Function Contains(ByVal id As Guid) As Boolean
            Return Me.Any(Function(fp) fp.ID = id)
        End Function

        ''' <summary>The floorplan with the given name (ignoring case), or Nothing.</summary>
        Public Function FindByName(ByVal name As String) As FloorplanDrawing
            Return Me.FirstOrDefault(Function(fp) String.Equals(fp.Name, name, StringComparison.CurrentCultureIgnoreCase))
        End Function

        ''' <summary>Adds a new empty floorplan with the given name on top and returns it.</summary>
        Public Function CreateFloorplan(ByVal name As String) As FloorplanDrawing
            Dim fp As New FloorplanDrawing(name)
            fp.LevelNumber = Count
            Add(fp)
            Return fp
        End Function

        ''' <summary>Adds a new empty floorplan of the given kind on top and returns it.</summary>
        Public Function CreateFloorplan(ByVal name As String, ByVal structureType As HeatLoss.FloorplanStructureType) As FloorplanDrawing
            Dim fp = CreateFloorplan(name)
            fp.StructureType = structureType
            Return fp
        End Function

        ''' <summary>Adds the given floorplan under a new name.</summary>
        Public Sub AddNew(ByVal name As String, ByVal floorplan As FloorplanDrawing)
            floorplan.Name = name
            Add(floorplan)
        End Sub

        ''' <summary>The lowest floorplan, or Nothing.</summary>
        Public ReadOnly Property BottomFloorplan As FloorplanDrawing
            Get
                If Count = 0 Then Return Nothing
                Return Me(0)
            End Get
        End Property

        ''' <summary>The highest floorplan, or Nothing.</summary>
        Public ReadOnly Property HighestFloorplan As FloorplanDrawing
            Get
                If Count = 0 Then Return Nothing
                Return Me(Count - 1)
            End Get
        End Property

        ''' <summary>The number of levels.</summary>
        Public ReadOnly Property HighestLevelCount As Integer
            Get
                Return Count
            End Get
        End Property

        ''' <summary>The height of the highest ceiling above grade (the building's stack height).</summary>
        Public ReadOnly Property HighestCeilingHeightAboveGrade As Measure(Of UnitLength)
            Get
                If m_Document Is Nothing Then Return UnitLength.Zero
                Return m_Document.StackHeightAboveGrade
            End Get
        End Property

        ''' <summary>The rooms of every floorplan.</summary>
        Public ReadOnly Property Rooms As Building.RoomCollection
            Get
                Dim result As New Building.RoomCollection
                For Each fp In Me
                    For Each r In fp.Rooms
                        result.Add(r)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The rooms of every floorplan (same as Rooms).</summary>
        Public ReadOnly Property AllRooms As Building.RoomCollection
            Get
                Return Rooms
            End Get
        End Property

        ''' <summary>The entities of every floorplan, as a plain list.</summary>
        Public ReadOnly Property Entities As EntityCollection
            Get
                Dim result As New EntityCollection
                For Each fp In Me
                    For Each e In fp.Entities
                        result.Add(e)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>Orders the floorplans by their level number.</summary>
        Public Sub SortByElevation()
            DirectCast(Me.Items, List(Of FloorplanDrawing)).Sort(Function(a, b) a.LevelNumber.CompareTo(b.LevelNumber))
        End Sub

    End Class

End Namespace
