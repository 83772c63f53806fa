Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' A surface of a room's envelope with its construction and its computed loss and gain.
    ''' </summary>
    Public MustInherit Class EnvelopeElement

#Region "Fields"
        Private m_Name As String = ""
        Private m_SourceObject As Object
        Private m_Construction As IBuildingConstruction
        Private m_HeatLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HeatGain As Measure(Of UnitPower) = UnitPower.Zero
#End Region

        ''' <summary>Display name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The drawing object the surface was made from.</summary>
        Public Property SourceObject As Object
            Get
                Return m_SourceObject
            End Get
            Set(value As Object)
                m_SourceObject = value
            End Set
        End Property

        ''' <summary>The surface's construction.</summary>
        Public Property Construction As IBuildingConstruction
            Get
                Return m_Construction
            End Get
            Set(value As IBuildingConstruction)
                m_Construction = value
            End Set
        End Property

        ''' <summary>Heat loss computed at the heating design condition.</summary>
        Public Property HeatLoss As Measure(Of UnitPower)
            Get
                Return m_HeatLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatLoss = value
            End Set
        End Property

        ''' <summary>Heat gain computed at the cooling design condition.</summary>
        Public Property HeatGain As Measure(Of UnitPower)
            Get
                Return m_HeatGain
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatGain = value
            End Set
        End Property

        ''' <summary>Area the loss is computed on.</summary>
        Public MustOverride ReadOnly Property NetArea As Measure(Of UnitArea)
    End Class

    ''' <summary>A list of surfaces with their totals.</summary>
    Public Class EnvelopeElementCollection(Of T As EnvelopeElement)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        ''' <summary>Sum of the surfaces' heat losses.</summary>
        Public ReadOnly Property TotalHeatLoss As Measure(Of UnitPower)
            Get
                Dim w As Double = 0
                For Each e In Me
                    w += SI.W(e.HeatLoss)
                Next
                Return SI.Power(w)
            End Get
        End Property

        ''' <summary>Sum of the surfaces' heat gains.</summary>
        Public ReadOnly Property TotalHeatGain As Measure(Of UnitPower)
            Get
                Dim w As Double = 0
                For Each e In Me
                    w += SI.W(e.HeatGain)
                Next
                Return SI.Power(w)
            End Get
        End Property

        ''' <summary>Sum of the surfaces' net areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim a As Double = 0
                For Each e In Me
                    a += SI.M2(e.NetArea)
                Next
                Return a * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>
        ''' Area, loss and gain by construction, in first-seen order; glazing is split further by
        ''' the way it faces.
        ''' </summary>
        Public ReadOnly Property ConstructionsSummary As List(Of BuildingConstructionSummary)
            Get
                Dim result As New List(Of BuildingConstructionSummary)
                For Each e In Me
                    If e.Construction Is Nothing Then Continue For
                    Dim exposure As Object = Nothing
                    If TypeOf e Is Window Then exposure = CType(CObj(e), Window).Exposure
                    If TypeOf e Is Skylight Then exposure = CType(CObj(e), Skylight).Exposure
                    Dim found As BuildingConstructionSummary = Nothing
                    For Each s In result
                        Dim g = TryCast(s, BuildingGlazingConstructionSummary)
                        If s.Construction Is e.Construction AndAlso (exposure Is Nothing OrElse (g IsNot Nothing AndAlso g.Exposure.Equals(exposure))) Then
                            found = s
                            Exit For
                        End If
                    Next
                    If found Is Nothing Then
                        found = If(exposure Is Nothing, New BuildingConstructionSummary(e.Construction), New BuildingGlazingConstructionSummary(e.Construction, exposure))
                        result.Add(found)
                    End If
                    found.Add(e.NetArea, e.HeatLoss, e.HeatGain)
                    If TypeOf e Is Floor Then found.InsulationRV = CType(CObj(e), Floor).RvBelowTubing
                Next
                Return result
            End Get
        End Property

        ''' <summary>Each construction once, in first-seen order.</summary>
        Public Function GetUniqueConstructions() As IBuildingConstructionCollection
            Dim result As New IBuildingConstructionCollection
            For Each e In Me
                If e.Construction IsNot Nothing AndAlso Not result.Contains(e.Construction) Then result.Add(e.Construction)
            Next
            Return result
        End Function

        ''' <summary>Same as <see cref="GetUniqueConstructions"/>.</summary>
        Public Function UniqueConstructions() As IBuildingConstructionCollection
            Return GetUniqueConstructions()
        End Function
    End Class

    ''' <summary>
    ''' An opening in a wall: its area is the area set, else width × height.
    ''' </summary>
    Public MustInherit Class WallOpening
        Inherits EnvelopeElement

        Private m_Area As Measure(Of UnitArea)
        Private m_Width As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero

        ''' <summary>Width.</summary>
        Public Property Width As Measure(Of UnitLength)
            Get
                Return m_Width
            End Get
            Set(value As Measure(Of UnitLength))
                m_Width = value
            End Set
        End Property

        ''' <summary>Height.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value
            End Set
        End Property

        ''' <summary>The area set, else width × height.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                If m_Area IsNot Nothing Then Return m_Area
                Return (SI.M(m_Width) * SI.M(m_Height)) * UnitArea.Meters2
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        Public Overrides ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Return Area
            End Get
        End Property
    End Class

    ''' <summary>A window (or glazed door) in a wall.</summary>
    Public Class Window
        Inherits WallOpening

        Private m_Exposure As Exposure
        Private m_InternalShading As GlazingInteriorShading
        Private m_Overhang As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Drop As Measure(Of UnitLength) = UnitLength.Zero

        ''' <summary>Direction the window faces.</summary>
        Public Property Exposure As Exposure
            Get
                Return m_Exposure
            End Get
            Set(value As Exposure)
                m_Exposure = value
            End Set
        End Property

        ''' <summary>Interior shading.</summary>
        Public Property InternalShading As GlazingInteriorShading
            Get
                Return m_InternalShading
            End Get
            Set(value As GlazingInteriorShading)
                m_InternalShading = value
            End Set
        End Property

        ''' <summary>Depth of the overhang above the window.</summary>
        Public Property Overhang As Measure(Of UnitLength)
            Get
                Return m_Overhang
            End Get
            Set(value As Measure(Of UnitLength))
                m_Overhang = value
            End Set
        End Property

        ''' <summary>Distance from the overhang down to the top of the window.</summary>
        Public Property Drop As Measure(Of UnitLength)
            Get
                Return m_Drop
            End Get
            Set(value As Measure(Of UnitLength))
                m_Drop = value
            End Set
        End Property
    End Class

    ''' <summary>An opaque door in a wall.</summary>
    Public Class Door
        Inherits WallOpening
    End Class

    ''' <summary>A skylight in a ceiling.</summary>
    Public Class Skylight
        Inherits EnvelopeElement

        Private m_Width As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Tilt As Double
        Private m_Exposure As Exposure
        Private m_InternalShading As GlazingInteriorShading
        Private m_InternalShadingCoverage As Double

        ''' <summary>Width.</summary>
        Public Property Width As Measure(Of UnitLength)
            Get
                Return m_Width
            End Get
            Set(value As Measure(Of UnitLength))
                m_Width = value
            End Set
        End Property

        ''' <summary>Height (length along the slope).</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value
            End Set
        End Property

        ''' <summary>Width times height.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return (SI.M(m_Width) * SI.M(m_Height)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Tilt from horizontal, degrees.</summary>
        Public Property Tilt As Double
            Get
                Return m_Tilt
            End Get
            Set(value As Double)
                m_Tilt = value
            End Set
        End Property

        ''' <summary>Direction the slope faces.</summary>
        Public Property Exposure As Exposure
            Get
                Return m_Exposure
            End Get
            Set(value As Exposure)
                m_Exposure = value
            End Set
        End Property

        ''' <summary>Interior shading.</summary>
        Public Property InternalShading As GlazingInteriorShading
            Get
                Return m_InternalShading
            End Get
            Set(value As GlazingInteriorShading)
                m_InternalShading = value
            End Set
        End Property

        ''' <summary>Fraction of the skylight the shading covers (0 to 1).</summary>
        Public Property InternalShadingCoverage As Double
            Get
                Return m_InternalShadingCoverage
            End Get
            Set(value As Double)
                m_InternalShadingCoverage = value
            End Set
        End Property

        Public Overrides ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Return Area
            End Get
        End Property
    End Class

    ''' <summary>Windows of one or more walls.</summary>
    Public Class WindowCollection
        Inherits EnvelopeElementCollection(Of Window)

        ''' <summary>The interior shadings used, each once, joined with commas ("None" where there are no windows).</summary>
        Public ReadOnly Property ShadingStyles As String
            Get
                Dim used = Me.Select(Function(w) w.InternalShading).Distinct.Select(Function(x) x.ToString).ToList
                If used.Count = 0 Then Return GlazingInteriorShading.None.ToString
                Return String.Join(", ", used)
            End Get
        End Property
    End Class

    ''' <summary>Doors of one or more walls.</summary>
    Public Class DoorCollection
        Inherits EnvelopeElementCollection(Of Door)
    End Class

    ''' <summary>Skylights of one or more ceilings.</summary>
    Public Class SkylightCollection
        Inherits EnvelopeElementCollection(Of Skylight)
    End Class

    ''' <summary>
    ''' A wall above grade with its windows and doors. Its net area is length × height less the openings.
    ''' </summary>
    Public Class AboveGradeWall
        Inherits EnvelopeElement

        Private m_Length As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Exposure As Exposure
        Private m_Windows As New WindowCollection
        Private m_Doors As New DoorCollection
        Private m_HeatingOverrideTemp As Measure(Of UnitTemperature)
        Private m_CoolingOverrideTemp As Measure(Of UnitTemperature)
        Private m_IsPartition As Boolean
        Private m_PartitionName As String = ""
        Private m_IncludeHeating As Boolean = True
        Private m_IncludeCooling As Boolean = True
        Private m_NetAreaOveride As Measure(Of UnitArea)

        ''' <summary>True for a wall shared with an unconditioned room.</summary>
        Public Property IsPartition As Boolean
            Get
                Return m_IsPartition
            End Get
            Set(value As Boolean)
                m_IsPartition = value
            End Set
        End Property

        ''' <summary>Name of the partition (room names on each side).</summary>
        Public Property PartitionName As String
            Get
                Return m_PartitionName
            End Get
            Set(value As String)
                m_PartitionName = value
            End Set
        End Property

        ''' <summary>False to leave the wall (and its openings) out of the heat loss.</summary>
        Public Property IncludeHeating As Boolean
            Get
                Return m_IncludeHeating
            End Get
            Set(value As Boolean)
                m_IncludeHeating = value
            End Set
        End Property

        ''' <summary>False to leave the wall out of the heat gain.</summary>
        Public Property IncludeCooling As Boolean
            Get
                Return m_IncludeCooling
            End Get
            Set(value As Boolean)
                m_IncludeCooling = value
            End Set
        End Property

        ''' <summary>Temperature on the other side at the cooling design condition where not outdoors.</summary>
        Public Property CoolingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_CoolingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingOverrideTemp = value
            End Set
        End Property

        ''' <summary>Net area to use instead of the computed one; Nothing to compute it.</summary>
        Public Property NetAreaOveride As Measure(Of UnitArea)
            Get
                Return m_NetAreaOveride
            End Get
            Set(value As Measure(Of UnitArea))
                m_NetAreaOveride = value
            End Set
        End Property

        ''' <summary>Exposed length.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

        ''' <summary>Height.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value
            End Set
        End Property

        ''' <summary>Direction the wall faces.</summary>
        Public Property Exposure As Exposure
            Get
                Return m_Exposure
            End Get
            Set(value As Exposure)
                m_Exposure = value
            End Set
        End Property

        ''' <summary>Temperature on the cold side where it is not outdoors (a partition to an unheated space); Nothing for outdoors.</summary>
        Public Property HeatingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_HeatingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingOverrideTemp = value
            End Set
        End Property

        ''' <summary>Windows in the wall.</summary>
        Public ReadOnly Property Windows As WindowCollection
            Get
                Return m_Windows
            End Get
        End Property

        ''' <summary>Doors in the wall.</summary>
        Public ReadOnly Property Doors As DoorCollection
            Get
                Return m_Doors
            End Get
        End Property

        ''' <summary>Length × height.</summary>
        Public ReadOnly Property GrossArea As Measure(Of UnitArea)
            Get
                Return (SI.M(m_Length) * SI.M(m_Height)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>The override where set, else gross area less windows and doors, not below zero.</summary>
        Public Overrides ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                If m_NetAreaOveride IsNot Nothing Then Return m_NetAreaOveride
                Dim a = SI.M2(GrossArea) - SI.M2(m_Windows.TotalArea) - SI.M2(m_Doors.TotalArea)
                Return Math.Max(0, a) * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>Walls of one or more rooms, with their windows and doors gathered.</summary>
    Public Class AboveGradeWallCollection
        Inherits EnvelopeElementCollection(Of AboveGradeWall)

        ''' <summary>All windows of the walls.</summary>
        Public ReadOnly Property Windows As WindowCollection
            Get
                Dim c As New WindowCollection
                For Each w In Me
                    For Each x In w.Windows
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>All doors of the walls.</summary>
        Public ReadOnly Property Doors As DoorCollection
            Get
                Dim c As New DoorCollection
                For Each w In Me
                    For Each x In w.Doors
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A ceiling (roof or floor above) with its skylights. Its net area is the gross area less the skylights.
    ''' </summary>
    Public Class Ceiling
        Inherits EnvelopeElement

        Private m_GrossArea As Measure(Of UnitArea) = UnitArea.Zero
        Private m_SpaceAbove As SpaceCondition = SpaceCondition.Ventilated
        Private m_Skylights As New SkylightCollection
        Private m_IsPartition As Boolean
        Private m_PartitionName As String = ""
        Private m_HeatingOverrideTemp As Measure(Of UnitTemperature)
        Private m_CoolingOverrideTemp As Measure(Of UnitTemperature)
        Private m_IncludeHeating As Boolean = True
        Private m_IncludeCooling As Boolean = True

        ''' <summary>Area including the skylights.</summary>
        Public Property GrossArea As Measure(Of UnitArea)
            Get
                Return m_GrossArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_GrossArea = value
            End Set
        End Property

        ''' <summary>What lies above.</summary>
        Public Property SpaceAbove As SpaceCondition
            Get
                Return m_SpaceAbove
            End Get
            Set(value As SpaceCondition)
                m_SpaceAbove = value
            End Set
        End Property

        ''' <summary>Skylights in the ceiling.</summary>
        Public ReadOnly Property Skylights As SkylightCollection
            Get
                Return m_Skylights
            End Get
        End Property

        ''' <summary>True for a ceiling shared with an unconditioned room.</summary>
        Public Property IsPartition As Boolean
            Get
                Return m_IsPartition
            End Get
            Set(value As Boolean)
                m_IsPartition = value
            End Set
        End Property

        ''' <summary>Name of the partition (room names on each side).</summary>
        Public Property PartitionName As String
            Get
                Return m_PartitionName
            End Get
            Set(value As String)
                m_PartitionName = value
            End Set
        End Property

        ''' <summary>Temperature above at the heating design condition where not outdoors.</summary>
        Public Property HeatingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_HeatingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingOverrideTemp = value
            End Set
        End Property

        ''' <summary>Temperature above at the cooling design condition where not outdoors.</summary>
        Public Property CoolingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_CoolingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingOverrideTemp = value
            End Set
        End Property

        ''' <summary>False to leave the ceiling out of the heat loss.</summary>
        Public Property IncludeHeating As Boolean
            Get
                Return m_IncludeHeating
            End Get
            Set(value As Boolean)
                m_IncludeHeating = value
            End Set
        End Property

        ''' <summary>False to leave the ceiling out of the heat gain.</summary>
        Public Property IncludeCooling As Boolean
            Get
                Return m_IncludeCooling
            End Get
            Set(value As Boolean)
                m_IncludeCooling = value
            End Set
        End Property

        ''' <summary>Gross area less skylights, not below zero.</summary>
        Public Overrides ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Return Math.Max(0, SI.M2(m_GrossArea) - SI.M2(m_Skylights.TotalArea)) * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>Ceilings of one or more rooms, with their skylights gathered.</summary>
    Public Class CeilingCollection
        Inherits EnvelopeElementCollection(Of Ceiling)

        ''' <summary>All skylights of the ceilings.</summary>
        Public ReadOnly Property Skylights As SkylightCollection
            Get
                Dim c As New SkylightCollection
                For Each x In Me
                    For Each s In x.Skylights
                        c.Add(s)
                    Next
                Next
                Return c
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A floor over a space below (crawl space, garage, outdoors or another room). A radiant floor
    ''' loses from its tubing plane through the resistance below the tubing.
    ''' </summary>
    Public Class Floor
        Inherits EnvelopeElement

        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_SpaceBelow As SpaceCondition = SpaceCondition.Ventilated
        Private m_IsInternalPartition As Boolean
        Private m_IsRadiantHeated As Boolean
        Private m_RadiantTemperature As Measure(Of UnitTemperature)
        Private m_SurfaceTemperature As Measure(Of UnitTemperature)
        Private m_RvBelowTubing As Measure(Of UnitRValue)
        Private m_OverrideHeatingTempBelow As Measure(Of UnitTemperature)
        Private m_CoolingOverrideTemp As Measure(Of UnitTemperature)
        Private m_IncludeHeating As Boolean = True
        Private m_IncludeCooling As Boolean = True
        Private m_PartitionName As String = ""

        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        ''' <summary>What lies below.</summary>
        Public Property SpaceBelow As SpaceCondition
            Get
                Return m_SpaceBelow
            End Get
            Set(value As SpaceCondition)
                m_SpaceBelow = value
            End Set
        End Property

        ''' <summary>True for a floor over another room of the house (its loss stays inside).</summary>
        Public Property IsInternalPartition As Boolean
            Get
                Return m_IsInternalPartition
            End Get
            Set(value As Boolean)
                m_IsInternalPartition = value
            End Set
        End Property

        ''' <summary>True where tubing heats the floor.</summary>
        Public Property IsRadiantHeated As Boolean
            Get
                Return m_IsRadiantHeated
            End Get
            Set(value As Boolean)
                m_IsRadiantHeated = value
            End Set
        End Property

        ''' <summary>Temperature at the tubing plane of a radiant floor.</summary>
        Public Property RadiantTemperature As Measure(Of UnitTemperature)
            Get
                Return m_RadiantTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RadiantTemperature = value
            End Set
        End Property

        ''' <summary>Surface temperature of a radiant floor.</summary>
        Public Property SurfaceTemperature As Measure(Of UnitTemperature)
            Get
                Return m_SurfaceTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_SurfaceTemperature = value
            End Set
        End Property

        ''' <summary>Resistance from the tubing plane down; Nothing to use the whole construction.</summary>
        Public Property RvBelowTubing As Measure(Of UnitRValue)
            Get
                Return m_RvBelowTubing
            End Get
            Set(value As Measure(Of UnitRValue))
                m_RvBelowTubing = value
            End Set
        End Property

        ''' <summary>Temperature below at the heating design condition where not outdoors.</summary>
        Public Property OverrideHeatingTempBelow As Measure(Of UnitTemperature)
            Get
                Return m_OverrideHeatingTempBelow
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OverrideHeatingTempBelow = value
            End Set
        End Property

        ''' <summary>Temperature below at the cooling design condition where not outdoors.</summary>
        Public Property CoolingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_CoolingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingOverrideTemp = value
            End Set
        End Property

        ''' <summary>False to leave the floor out of the heat loss.</summary>
        Public Property IncludeHeating As Boolean
            Get
                Return m_IncludeHeating
            End Get
            Set(value As Boolean)
                m_IncludeHeating = value
            End Set
        End Property

        ''' <summary>False to leave the floor out of the heat gain.</summary>
        Public Property IncludeCooling As Boolean
            Get
                Return m_IncludeCooling
            End Get
            Set(value As Boolean)
                m_IncludeCooling = value
            End Set
        End Property

        ''' <summary>Name of the partition (room names on each side).</summary>
        Public Property PartitionName As String
            Get
                Return m_PartitionName
            End Get
            Set(value As String)
                m_PartitionName = value
            End Set
        End Property

        Public Overrides ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
        End Property
    End Class

    ''' <summary>Floors of one or more rooms.</summary>
    Public Class FloorCollection
        Inherits EnvelopeElementCollection(Of Floor)

        ''' <summary>Floors losing out of the house (not over other rooms).</summary>
        Public ReadOnly Property Exterior As FloorCollection
            Get
                Dim c As New FloorCollection
                For Each f In Me
                    If Not f.IsInternalPartition Then c.Add(f)
                Next
                Return c
            End Get
        End Property

        ''' <summary>Floors over other rooms of the house.</summary>
        Public ReadOnly Property Partitions As FloorCollection
            Get
                Dim c As New FloorCollection
                For Each f In Me
                    If f.IsInternalPartition Then c.Add(f)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The floors with no tubing.</summary>
        Public ReadOnly Property NonRadiant As FloorCollection
            Get
                Dim c As New FloorCollection
                For Each f In Me
                    If Not f.IsRadiantHeated Then c.Add(f)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The floors with tubing.</summary>
        Public ReadOnly Property Radiant As FloorCollection
            Get
                Dim c As New FloorCollection
                For Each f In Me
                    If f.IsRadiantHeated Then c.Add(f)
                Next
                Return c
            End Get
        End Property
    End Class
End Namespace
