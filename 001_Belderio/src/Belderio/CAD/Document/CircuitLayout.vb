Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>Which way a spiral layout turns.</summary>
    Public Enum CircuitAngularDirection
        ''' <summary>Turning clockwise.</summary>
        Clockwise
        ''' <summary>Turning counter-clockwise.</summary>
        CounterClockwise
    End Enum

    ''' <summary>
    ''' How circuits are laid out in an area: the pattern, the tube spacing, how many circuits, and the
    ''' pattern's turn (in quarter turns), mirroring and fill direction.
    ''' </summary>
    <Serializable()>
    Public Class CircuitLayoutSettings
        Inherits CADObjectBase

#Region "Fields"
        Private m_LayoutPatternID As String = ""
        Private m_Spacing As Double = 12
        Private m_EntrySpacing As Double = 2
        Private m_NumCircuits As Integer = 1
        Private m_AutoCalculateNumCircuits As Boolean = True
        Private m_EqualizeCircuits As Boolean = True
        Private m_SmoothPolygon As Boolean
        Private m_StraightenPolygon As Boolean
        Private m_RotationCount As Integer
        Private m_Mirrored As Boolean
        Private m_FillReversed As Boolean
        Private m_UserTargetLength As Double
        Private m_IsOuterBandSpacingEnabled As Boolean
        Private m_OuterBandSpacing As Double = 6
        Private m_OuterBandWidth As Double = 36
        Private m_AngularDirection As CircuitAngularDirection = CircuitAngularDirection.Clockwise
        Private m_OffsetFromWalls As Double = 6
#End Region

        ''' <summary>Layout settings belong to an area, not to a document directly.</summary>
        <ComponentModel.Browsable(False)>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return Nothing
            End Get
        End Property

#Region "Properties"
        ''' <summary>The layout pattern (its ID).</summary>
        Public Property LayoutPatternID As String
            Get
                Return m_LayoutPatternID
            End Get
            Set(value As String)
                m_LayoutPatternID = value
            End Set
        End Property

        ''' <summary>The tube spacing.</summary>
        Public Property Spacing As Measure(Of UnitLength)
            Get
                Return m_Spacing * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Spacing = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The spacing of the tubes where they enter the area.</summary>
        Public Property EntrySpacing As Measure(Of UnitLength)
            Get
                Return m_EntrySpacing * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_EntrySpacing = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>How many circuits the area is split into.</summary>
        Public Property NumCircuits As Integer
            Get
                Return m_NumCircuits
            End Get
            Set(value As Integer)
                m_NumCircuits = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>Whether the number of circuits follows from the longest circuit allowed.</summary>
        Public Property AutoCalculateNumCircuits As Boolean
            Get
                Return m_AutoCalculateNumCircuits
            End Get
            Set(value As Boolean)
                m_AutoCalculateNumCircuits = value
            End Set
        End Property

        ''' <summary>Whether the circuits are made of equal length.</summary>
        Public Property EqualizeCircuits As Boolean
            Get
                Return m_EqualizeCircuits
            End Get
            Set(value As Boolean)
                m_EqualizeCircuits = value
            End Set
        End Property

        ''' <summary>Whether the area's outline is smoothed before the layout.</summary>
        Public Property SmoothPolygon As Boolean
            Get
                Return m_SmoothPolygon
            End Get
            Set(value As Boolean)
                m_SmoothPolygon = value
            End Set
        End Property

        ''' <summary>Whether the area's outline is squared off before the layout.</summary>
        Public Property StraightenPolygon As Boolean
            Get
                Return m_StraightenPolygon
            End Get
            Set(value As Boolean)
                m_StraightenPolygon = value
            End Set
        End Property

        ''' <summary>The circuit length aimed at (0 for none), in the units of the drawing.</summary>
        Public Property UserTargetLength As Measure(Of UnitLength)
            Get
                Return m_UserTargetLength * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_UserTargetLength = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>Whether a band along the outside walls gets a closer spacing.</summary>
        Public Property IsOuterBandSpacingEnabled As Boolean
            Get
                Return m_IsOuterBandSpacingEnabled
            End Get
            Set(value As Boolean)
                m_IsOuterBandSpacingEnabled = value
            End Set
        End Property

        ''' <summary>The tube spacing in the outer band.</summary>
        Public Property OuterBandSpacing As Measure(Of UnitLength)
            Get
                Return m_OuterBandSpacing * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_OuterBandSpacing = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The width of the outer band.</summary>
        Public Property OuterBandWidth As Measure(Of UnitLength)
            Get
                Return m_OuterBandWidth * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_OuterBandWidth = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>How far the outermost tube runs from the walls.</summary>
        Public Property OffsetFromWalls As Measure(Of UnitLength)
            Get
                Return m_OffsetFromWalls * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_OffsetFromWalls = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>Which way a spiral turns.</summary>
        Public Property AngularDirection As CircuitAngularDirection
            Get
                Return m_AngularDirection
            End Get
            Set(value As CircuitAngularDirection)
                m_AngularDirection = value
            End Set
        End Property

        ''' <summary>The pattern's turn in quarter turns clockwise, 0 to 3.</summary>
        Public Property RotationCount As Integer
            Get
                Return m_RotationCount
            End Get
            Set(value As Integer)
                m_RotationCount = ((value Mod 4) + 4) Mod 4
            End Set
        End Property

        ''' <summary>True when the pattern is mirrored.</summary>
        Public ReadOnly Property IsMirrored As Boolean
            Get
                Return m_Mirrored
            End Get
        End Property

        ''' <summary>True when the pattern fills from its other side.</summary>
        Public ReadOnly Property IsFillReversed As Boolean
            Get
                Return m_FillReversed
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>Turns the pattern a quarter turn clockwise.</summary>
        Public Sub RotateCW()
            RotationCount = m_RotationCount + 1
        End Sub

        ''' <summary>Turns the pattern a quarter turn counter-clockwise.</summary>
        Public Sub RotateCCW()
            RotationCount = m_RotationCount - 1
        End Sub

        ''' <summary>Mirrors the pattern (again to undo).</summary>
        Public Sub Mirror()
            m_Mirrored = Not m_Mirrored
        End Sub

        ''' <summary>Makes the pattern fill from its other side (again to undo).</summary>
        Public Sub RotateFillDirection()
            m_FillReversed = Not m_FillReversed
        End Sub

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As CircuitLayoutSettings
            Return DirectCast(MemberwiseClone(), CircuitLayoutSettings)
        End Function
#End Region

    End Class

    ''' <summary>An area circuits are laid out in: its outline, its layout settings and its circuit entry.</summary>
    Public Interface ICircuitLayoutArea
        ''' <summary>The area's outline, in world coordinates.</summary>
        ReadOnly Property Polygon As Polygon
        ''' <summary>How circuits are laid out in it.</summary>
        ReadOnly Property LayoutSettings As CircuitLayoutSettings
        ''' <summary>Where its circuits enter it, or Nothing.</summary>
        Property CircuitEntry As CircuitEntry
        ''' <summary>The drawing that holds it.</summary>
        ReadOnly Property ParentDrawing As CADDrawing
        ''' <summary>The document that holds it.</summary>
        ReadOnly Property Document As CADDocument
        ''' <summary>Records its state before a change.</summary>
        Sub OpenForWrite()
        ''' <summary>The drawing that holds it (same as ParentDrawing).</summary>
        ReadOnly Property Drawing As CADDrawing
        ''' <summary>True when it is on a drawing of a document.</summary>
        ReadOnly Property IsInDocument As Boolean
        ''' <summary>The radiant panel its circuits are laid in (tube spacing, structure, whether the tubing runs in joists).</summary>
        ReadOnly Property RadiantPanelSettings As Radiant.RadiantPanel
        ''' <summary>The floor area inside the outline.</summary>
        ReadOnly Property Area As Measure(Of UnitArea)
    End Interface

    ''' <summary>An area that is heated or cooled by radiant tubing: a room, a snow melt area, a circuit area.</summary>
    Public Interface IRadiantArea
        Inherits ICircuitLayoutArea
        ''' <summary>The identity of the area.</summary>
        ReadOnly Property ID As Guid
        ''' <summary>The area's name.</summary>
        Property Name As String
        ''' <summary>The name shown for the area in lists.</summary>
        ReadOnly Property AreaName As String
        ''' <summary>Whether the area is heated.</summary>
        ReadOnly Property IsHeated As Boolean
        ''' <summary>Whether the area is cooled.</summary>
        ReadOnly Property IsCooled As Boolean
        ''' <summary>Whether the area is heated or cooled by radiant tubing.</summary>
        ReadOnly Property IsRadiantConditioned As Boolean
        ''' <summary>The area's floor radiant panel.</summary>
        ReadOnly Property RadiantPanel As RoomFloorRadiantPanel
        ''' <summary>Whether the area is heated by radiant tubing.</summary>
        ReadOnly Property IsRadiantHeating As Boolean
        ''' <summary>The manifold the quick design gives the area's circuits, or Nothing.</summary>
        Property QuickDesignManifold As Manifold
        ''' <summary>Where the area's circuits may be laid: its outline with the outlines standing on its floor as holes (world coordinates).</summary>
        ReadOnly Property LoopArea As Geometry.GeneralPolygon
    End Interface

    ''' <summary>
    ''' An area drawn for circuits apart from a room's outline (part of a room, or an area without a
    ''' room). It is laid out like a room.
    ''' </summary>
    <Serializable()>
    Partial Public Class CircuitArea
        Inherits CADEntity
        Implements ICircuitLayoutArea

        Private m_Polygon As Polygon
        Private m_LayoutSettings As New CircuitLayoutSettings

        ''' <summary>Makes a circuit area with an empty outline.</summary>
        Public Sub New()
            m_Polygon = New Polygon()
        End Sub

        ''' <summary>Makes a circuit area with the given outline (world coordinates).</summary>
        Public Sub New(ByVal polygon As Polygon)
            m_Polygon = polygon
        End Sub

        ''' <summary>The area's outline, in world coordinates.</summary>
        Public Property Polygon As Polygon Implements ICircuitLayoutArea.Polygon
            Get
                Return m_Polygon
            End Get
            Set(value As Polygon)
                m_Polygon = value
            End Set
        End Property

        ''' <summary>How circuits are laid out in the area.</summary>
        Public ReadOnly Property LayoutSettings As CircuitLayoutSettings Implements ICircuitLayoutArea.LayoutSettings
            Get
                Return m_LayoutSettings
            End Get
        End Property

        ''' <summary>Where the area's circuits enter it, or Nothing.</summary>
        Public Property CircuitEntry As CircuitEntry Implements ICircuitLayoutArea.CircuitEntry
            Get
                Return Global.Belderio.CAD.Document.CircuitEntry.FindEntryOf(Me)
            End Get
            Set(value As CircuitEntry)
                Global.Belderio.CAD.Document.CircuitEntry.SetEntryOf(Me, value)
            End Set
        End Property

        ''' <summary>The area inside the outline.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea) Implements ICircuitLayoutArea.Area
            Get
                Return m_Polygon.Area * UnitArea.Inches2
            End Get
        End Property

        ''' <summary>The outline shrunk by half the tube spacing: where the outermost tube runs.</summary>
        Public ReadOnly Property OffsetPolygon As Polygon
            Get
                Return m_Polygon.ShrinkPolygon(m_LayoutSettings.Spacing.ConvertTo(UnitLength.Inches) / 2)
            End Get
        End Property

        ''' <summary>The circuits of the drawing whose path lies inside the area.</summary>
        Public ReadOnly Property ContainedCircuits As CircuitsCollection
            Get
                If ParentDrawing Is Nothing Then Return New CircuitsCollection
                Return ParentDrawing.Circuits.CircuitsInsidePolygon(m_Polygon)
            End Get
        End Property

        Private ReadOnly Property LayoutParentDrawing As CADDrawing Implements ICircuitLayoutArea.ParentDrawing
            Get
                Return ParentDrawing
            End Get
        End Property

        Private ReadOnly Property LayoutDocument As CADDocument Implements ICircuitLayoutArea.Document
            Get
                Return Document
            End Get
        End Property

        Private ReadOnly Property LayoutDrawing As CADDrawing Implements ICircuitLayoutArea.Drawing
            Get
                Return ParentDrawing
            End Get
        End Property

        Private ReadOnly Property LayoutIsInDocument As Boolean Implements ICircuitLayoutArea.IsInDocument
            Get
                Return Document IsNot Nothing
            End Get
        End Property

        Private Sub LayoutOpenForWrite() Implements ICircuitLayoutArea.OpenForWrite
            OpenForWrite()
        End Sub

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Polygon.Points
        End Function

        ''' <summary>A copy with its own outline and settings, on no drawing.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), CircuitArea)
            c.m_Polygon = m_Polygon.Clone()
            c.m_LayoutSettings = m_LayoutSettings.Clone()
            Return c
        End Function

    End Class

    ''' <summary>A list of areas circuits are laid out in.</summary>
    <Serializable()>
    Public Class CircuitLayoutAreaCollection
        Inherits ObjectModel.Collection(Of ICircuitLayoutArea)

        ''' <summary>The outlines of the areas.</summary>
        Public ReadOnly Property Polygons As PolygonCollection
            Get
                Dim result As New PolygonCollection
                For Each a In Me
                    result.Add(a.Polygon)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The first area whose outline holds the point (world coordinates), or Nothing.</summary>
        Public Function FindAreaAtPoint(ByVal p As PointG) As ICircuitLayoutArea
            Return Me.FirstOrDefault(Function(a) a.Polygon IsNot Nothing AndAlso a.Polygon.IsPointInside(p))
        End Function

    End Class

    ''' <summary>A list of radiant areas.</summary>
    <Serializable()>
    Public Class RadiantAreaCollection
        Inherits ObjectModel.Collection(Of IRadiantArea)

        ''' <summary>The first area whose outline holds the point (world coordinates), or Nothing.</summary>
        Public Function FindAreaAtPoint(ByVal p As PointG) As IRadiantArea
            Return Me.FirstOrDefault(Function(a) a.Polygon IsNot Nothing AndAlso a.Polygon.IsPointInside(p))
        End Function

        ''' <summary>The sum of the areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each a In Me
                    total = total + a.Area
                Next
                Return total
            End Get
        End Property

        ''' <summary>The names of the areas, joined with commas.</summary>
        Public ReadOnly Property Names As String
            Get
                Return String.Join(", ", Me.Select(Function(a) a.Name))
            End Get
        End Property

        ''' <summary>True when any area is heated or cooled by tubing.</summary>
        Public ReadOnly Property ConditionedRoomsAny As Boolean
            Get
                Return Me.Any(Function(a) a.IsRadiantConditioned)
            End Get
        End Property

    End Class

End Namespace
