Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>An entity that belongs to a floorplan's building: rooms, walls, openings, areas.</summary>
    <Serializable()>
    Public MustInherit Class FloorplanEntity
        Inherits CADEntity
    End Class

    ''' <summary>An edge drawn on a floorplan: a straight line between two points.</summary>
    <Serializable()>
    Public Class EdgeBase
        Inherits FloorplanEntity

        Protected m_Vector As Vector

        ''' <summary>Makes an edge along the given line (world coordinates).</summary>
        Public Sub New(ByVal vector As Vector)
            m_Vector = vector
        End Sub

        ''' <summary>The line of the edge, in world coordinates.</summary>
        Public Property Vector As Vector
            Get
                Return m_Vector
            End Get
            Set(value As Vector)
                m_Vector = value
            End Set
        End Property

        ''' <summary>The length of the edge.</summary>
        Public ReadOnly Property Length As Measure(Of UnitLength)
            Get
                If Floorplan IsNot Nothing Then Return Floorplan.ConvertFromWorld(m_Vector.Length)
                Return m_Vector.Length * UnitLength.Inches
            End Get
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return If(m_Vector Is Nothing, New PointG() {}, New PointG() {m_Vector.Point1, m_Vector.Point2})
        End Function

    End Class

    ''' <summary>
    ''' A wall between two points. The rooms on its two sides are the rooms of its floorplan whose
    ''' outline runs along it; a wall with a room on one side only is exposed to the outside.
    ''' </summary>
    <Serializable()>
    Public Class Wall
        Inherits EdgeBase

        Private m_Height As Double
        Private m_Thickness As Double = 6
        Private m_AboveGradeConstruction As HeatLoss.BuildingConstruction
        Private m_BasementWallConstruction As HeatLoss.BuildingConstruction

        ''' <summary>The construction of the wall above grade; the document's default wall when none is set.</summary>
        Public Property AboveGradeConstruction As HeatLoss.BuildingConstruction
            Get
                If m_AboveGradeConstruction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.Wall
                Return m_AboveGradeConstruction
            End Get
            Set(value As HeatLoss.BuildingConstruction)
                m_AboveGradeConstruction = value
            End Set
        End Property

        ''' <summary>The construction of the wall below grade; the document's default basement wall when none is set.</summary>
        Public Property BasementWallConstruction As HeatLoss.BuildingConstruction
            Get
                If m_BasementWallConstruction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.BasementWall
                Return m_BasementWallConstruction
            End Get
            Set(value As HeatLoss.BuildingConstruction)
                m_BasementWallConstruction = value
            End Set
        End Property

        ''' <summary>Makes a wall along the given line (world coordinates).</summary>
        Public Sub New(ByVal vector As Vector)
            MyBase.New(vector)
        End Sub

        ''' <summary>The wall's height; the floorplan's wall height unless set.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                If m_Height <= 0 AndAlso Floorplan IsNot Nothing Then Return Floorplan.Settings.WallHeight
                Return m_Height * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The wall's thickness.</summary>
        Public Property Thickness As Measure(Of UnitLength)
            Get
                Return m_Thickness * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Thickness = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The gross area of the wall: length times height.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return New Measure(Of UnitArea)(Length.RawValue * Height.RawValue, UnitArea.Meters2)
            End Get
        End Property

        ''' <summary>The wall's area less its windows and doors.</summary>
        Public ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Dim result = Area
                For Each w In Windows
                    result = result - w.Area
                Next
                For Each d In Doors
                    result = result - d.Area
                Next
                Return result
            End Get
        End Property

        ''' <summary>The room on the left of the wall (walking from its first point to its second), or Nothing.</summary>
        Public ReadOnly Property LeftRoom As Room
            Get
                Return RoomOnSide(1)
            End Get
        End Property

        ''' <summary>The room on the right of the wall, or Nothing.</summary>
        Public ReadOnly Property RightRoom As Room
            Get
                Return RoomOnSide(-1)
            End Get
        End Property

        ''' <summary>True when a room lies on one side of the wall only.</summary>
        Public Shadows ReadOnly Property IsExposed As Boolean
            Get
                Return (LeftRoom Is Nothing) Xor (RightRoom Is Nothing)
            End Get
        End Property

        ''' <summary>The wall's length when it is exposed to the outside, else zero.</summary>
        Public ReadOnly Property ExposedLength As Measure(Of UnitLength)
            Get
                If IsExposed Then Return Length
                Return UnitLength.Zero
            End Get
        End Property

        ''' <summary>The wall's height (the same all along); set to Nothing it follows the floorplan's wall height again.</summary>
        Public Property AverageHeight As Measure(Of UnitLength)
            Get
                Return Height
            End Get
            Set(value As Measure(Of UnitLength))
                If value Is Nothing Then m_Height = 0 Else Height = value
            End Set
        End Property

        ''' <summary>True for a wall on a basement level.</summary>
        Public ReadOnly Property IsBasementWall As Boolean
            Get
                Return Floorplan IsNot Nothing AndAlso Floorplan.StructureType = HeatLoss.FloorplanStructureType.Basement
            End Get
        End Property

        ''' <summary>True for a wall between a heated room and an unheated one.</summary>
        Public ReadOnly Property IsColdPartition As Boolean
            Get
                Dim l = LeftRoom, r = RightRoom
                Return l IsNot Nothing AndAlso r IsNot Nothing AndAlso l.IsHeated <> r.IsHeated
            End Get
        End Property

        ''' <summary>True for a wall between a cooled room and one that is not cooled.</summary>
        Public ReadOnly Property IsHotPartition As Boolean
            Get
                Dim l = LeftRoom, r = RightRoom
                Return l IsNot Nothing AndAlso r IsNot Nothing AndAlso l.IsCooled <> r.IsCooled
            End Get
        End Property

        ''' <summary>True for a partition to an unheated or an uncooled room.</summary>
        Public ReadOnly Property IsHotOrColdPartition As Boolean
            Get
                Return IsColdPartition OrElse IsHotPartition
            End Get
        End Property

        ''' <summary>The unheated room of a cold partition, or Nothing.</summary>
        Public ReadOnly Property ColdSideRoom As Room
            Get
                If Not IsColdPartition Then Return Nothing
                Return If(LeftRoom.IsHeated, RightRoom, LeftRoom)
            End Get
        End Property

        ''' <summary>The windows and doors in this wall.</summary>
        Public ReadOnly Property WallOpenings As List(Of WallOpening)
            Get
                If ParentDrawing Is Nothing Then Return New List(Of WallOpening)
                Return ParentDrawing.Entities.OfType(Of WallOpening)().Where(Function(o) o.ParentWall Is Me).ToList()
            End Get
        End Property

        ''' <summary>The windows placed in this wall.</summary>
        Public ReadOnly Property Windows As List(Of Window)
            Get
                If ParentDrawing Is Nothing Then Return New List(Of Window)
                Return ParentDrawing.Entities.OfType(Of Window)().Where(Function(w) w.ParentWall Is Me).ToList()
            End Get
        End Property

        ''' <summary>The doors placed in this wall.</summary>
        Public ReadOnly Property Doors As List(Of Door)
            Get
                If ParentDrawing Is Nothing Then Return New List(Of Door)
                Return ParentDrawing.Entities.OfType(Of Door)().Where(Function(d) d.ParentWall Is Me).ToList()
            End Get
        End Property

        ' The room whose outline holds a point a little off the wall's middle on the given side
        ' (1 left, -1 right).
        Private Function RoomOnSide(ByVal side As Integer) As Room
            If ParentDrawing Is Nothing OrElse m_Vector.Length = 0 Then Return Nothing
            Dim mx = (m_Vector.X1 + m_Vector.X2) / 2, my = (m_Vector.Y1 + m_Vector.Y2) / 2
            Dim nx = -m_Vector.DeltaY / m_Vector.Length, ny = m_Vector.DeltaX / m_Vector.Length
            Dim off = Math.Max(m_Thickness, 1)
            Dim p As New PointG(mx + side * nx * off, my + side * ny * off)
            Return ParentDrawing.Rooms.FindRoomAtPoint(p)
        End Function


#Region "Rendering"
        ''' <summary>Draws the wall's line.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Vector Is Nothing Then Return
            renderList.Add(New CADLine(m_Vector))
        End Sub
#End Region
    End Class

    ''' <summary>An opening in a wall (window or door): its width and height.</summary>
    <Serializable()>
    Public MustInherit Class WallOpening
        Inherits FloorplanEntity

        Protected m_ParentWall As Wall
        Protected m_Width As Double
        Protected m_Height As Double
        Protected m_HeightAboveFloor As Double

        ''' <summary>The wall the opening is in.</summary>
        Public Property ParentWall As Wall
            Get
                Return m_ParentWall
            End Get
            Set(value As Wall)
                m_ParentWall = value
            End Set
        End Property

        ''' <summary>The opening's width.</summary>
        Public Property Width As Measure(Of UnitLength)
            Get
                Return m_Width * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Width = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The opening's height.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The height of the opening's bottom above the floor.</summary>
        Public Property HeightAboveFloor As Measure(Of UnitLength)
            Get
                Return m_HeightAboveFloor * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_HeightAboveFloor = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The opening's construction; the document's default for its kind when none is set.</summary>
        Public MustOverride Property Construction As HeatLoss.BuildingConstruction

        ''' <summary>The opening's area: width times height.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return New Measure(Of UnitArea)(Width.RawValue * Height.RawValue, UnitArea.Meters2)
            End Get
        End Property

    End Class

    ''' <summary>A window in a wall.</summary>
    <Serializable()>
    Public Class Window
        Inherits WallOpening

        Private m_Construction As HeatLoss.BuildingConstruction

        ''' <summary>The window's construction; the document's default window when none is set.</summary>
        Public Overrides Property Construction As HeatLoss.BuildingConstruction
            Get
                If m_Construction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.Window
                Return m_Construction
            End Get
            Set(value As HeatLoss.BuildingConstruction)
                m_Construction = value
            End Set
        End Property

        ''' <summary>Makes a window of the given size in a wall.</summary>
        Public Sub New(ByVal wall As Wall, ByVal width As Measure(Of UnitLength), ByVal height As Measure(Of UnitLength))
            m_ParentWall = wall
            Me.Width = width
            Me.Height = height
        End Sub

    End Class

    ''' <summary>A door in a wall.</summary>
    <Serializable()>
    Public Class Door
        Inherits WallOpening

        Private m_Construction As HeatLoss.BuildingConstruction

        ''' <summary>The door's construction; the document's default door when none is set.</summary>
        Public Overrides Property Construction As HeatLoss.BuildingConstruction
            Get
                If m_Construction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.Door
                Return m_Construction
            End Get
            Set(value As HeatLoss.BuildingConstruction)
                m_Construction = value
            End Set
        End Property

        ''' <summary>Makes a door of the given size in a wall.</summary>
        Public Sub New(ByVal wall As Wall, ByVal width As Measure(Of UnitLength), ByVal height As Measure(Of UnitLength))
            m_ParentWall = wall
            Me.Width = width
            Me.Height = height
        End Sub

    End Class

End Namespace
