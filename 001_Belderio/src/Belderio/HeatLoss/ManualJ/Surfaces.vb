Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' A load in the three seasons Manual J looks at. Adding two gives a new result holding the
    ''' sums.
    ''' </summary>
    Public Class JLoadResult
        Private m_Winter As New JWinterLoad
        Private m_Summer As New JSummerLoad
        Private m_Fall As New JSummerLoad

        ''' <summary>Heating design condition.</summary>
        Public ReadOnly Property Winter As JWinterLoad
            Get
                Return m_Winter
            End Get
        End Property

        ''' <summary>Summer cooling design condition.</summary>
        Public ReadOnly Property Summer As JSummerLoad
            Get
                Return m_Summer
            End Get
        End Property

        ''' <summary>Fall (low sun) cooling condition.</summary>
        Public ReadOnly Property Fall As JSummerLoad
            Get
                Return m_Fall
            End Get
        End Property

        ''' <summary>The cooling load of the season with the larger gain (summer where equal).</summary>
        Public ReadOnly Property PeakCoolingLoad As JSummerLoad
            Get
                Return If(SI.W(m_Fall.HeatGain) > SI.W(m_Summer.HeatGain), m_Fall, m_Summer)
            End Get
        End Property

        ''' <summary>A new result holding this one's and <paramref name="other"/>'s values summed (HTMs are not summed).</summary>
        Public Function Add(other As JLoadResult) As JLoadResult
            Dim r As New JLoadResult
            For Each src In {Me, other}
                If src Is Nothing Then Continue For
                r.m_Winter.Heatloss = SI.Power(SI.W(r.m_Winter.Heatloss) + SI.W(src.m_Winter.Heatloss))
                r.m_Summer.HeatGain = SI.Power(SI.W(r.m_Summer.HeatGain) + SI.W(src.m_Summer.HeatGain))
                r.m_Fall.HeatGain = SI.Power(SI.W(r.m_Fall.HeatGain) + SI.W(src.m_Fall.HeatGain))
                r.m_Summer.AEDCurve.Add(src.m_Summer.AEDCurve)
                r.m_Fall.AEDCurve.Add(src.m_Fall.AEDCurve)
            Next
            Return r
        End Function
    End Class

    ''' <summary>A surface's load in the three seasons.</summary>
    Public Class JLoad
        Inherits JLoadResult
    End Class

    ''' <summary>Heating load of a surface: the loss and the loss per square foot (HTM).</summary>
    Public Class JWinterLoad
        Private m_Heatloss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HTM As Double

        ''' <summary>Heat loss.</summary>
        Public Property Heatloss As Measure(Of UnitPower)
            Get
                Return m_Heatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_Heatloss = value
            End Set
        End Property

        ''' <summary>Heat transfer multiplier: loss per square foot, Btu/h·ft².</summary>
        Public Property HTM As Double
            Get
                Return m_HTM
            End Get
            Set(value As Double)
                m_HTM = value
            End Set
        End Property
    End Class

    ''' <summary>Cooling load of a surface: the sensible gain, the gain per square foot (HTM) and, for glazing, its hourly curve.</summary>
    Public Class JSummerLoad
        Private m_HeatGain As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HTM As Double
        Private m_AEDCurve As New JAEDCurve

        ''' <summary>Hourly gain (glazing; flat zero for other surfaces).</summary>
        Public ReadOnly Property AEDCurve As JAEDCurve
            Get
                Return m_AEDCurve
            End Get
        End Property

        ''' <summary>The larger of the design gain and the hourly peak.</summary>
        Public ReadOnly Property HeatGain_Peak As Measure(Of UnitPower)
            Get
                Return Math.Max(SI.W(m_HeatGain), SI.W(m_AEDCurve.PeakLoad)) * UnitPower.Watts
            End Get
        End Property

        ''' <summary>Sensible heat gain.</summary>
        Public Property HeatGain As Measure(Of UnitPower)
            Get
                Return m_HeatGain
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatGain = value
            End Set
        End Property

        ''' <summary>Heat transfer multiplier: gain per square foot, Btu/h·ft².</summary>
        Public Property HTM As Double
            Get
                Return m_HTM
            End Get
            Set(value As Double)
                m_HTM = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A surface of a room's envelope: its construction and its load.
    ''' </summary>
    Public MustInherit Class JSurface

#Region "Fields"
        Private m_Name As String = ""
        Private m_SourceObject As Object
        Private m_Construction As IBuildingConstruction
        Private m_Load As JLoad = New JLoad
        Private m_Exposure As Fenestration.Exposure
        Private m_HeatingOverrideTemp As Measure(Of UnitTemperature)
        Private m_CoolingOverrideTemp As Measure(Of UnitTemperature)
        Private m_IncludeHeating As Boolean = True
        Private m_IncludeCooling As Boolean = True
        Private m_IsPartition As Boolean
#End Region

#Region "Properties"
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

        ''' <summary>Computed load.</summary>
        Public Property Load As JLoad
            Get
                Return m_Load
            End Get
            Set(value As JLoad)
                m_Load = value
            End Set
        End Property

        ''' <summary>Direction the surface faces.</summary>
        Public Property Exposure As Fenestration.Exposure
            Get
                Return m_Exposure
            End Get
            Set(value As Fenestration.Exposure)
                m_Exposure = value
            End Set
        End Property

        ''' <summary>Temperature on the other side in winter where not outdoors.</summary>
        Public Property HeatingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_HeatingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingOverrideTemp = value
            End Set
        End Property

        ''' <summary>Temperature on the other side in summer where not outdoors.</summary>
        Public Property CoolingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_CoolingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingOverrideTemp = value
            End Set
        End Property

        ''' <summary>False to leave the surface out of the heat loss.</summary>
        Public Property IncludeHeating As Boolean
            Get
                Return m_IncludeHeating
            End Get
            Set(value As Boolean)
                m_IncludeHeating = value
            End Set
        End Property

        ''' <summary>False to leave the surface out of the heat gain.</summary>
        Public Property IncludeCooling As Boolean
            Get
                Return m_IncludeCooling
            End Get
            Set(value As Boolean)
                m_IncludeCooling = value
            End Set
        End Property

        ''' <summary>True for a surface shared with an unconditioned room.</summary>
        Public Property IsPartition As Boolean
            Get
                Return m_IsPartition
            End Get
            Set(value As Boolean)
                m_IsPartition = value
            End Set
        End Property

#End Region

        ''' <summary>Area the load is worked out on (the summed area of a surface standing for several).</summary>
        Public ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Return If(m_CombinedArea, SurfaceArea)
            End Get
        End Property

        ''' <summary>The surface's own area.</summary>
        Protected MustOverride ReadOnly Property SurfaceArea As Measure(Of UnitArea)

        Private m_CombinedArea As Measure(Of UnitArea)

        ''' <summary>
        ''' A surface standing for this one and <paramref name="others"/> of the same construction:
        ''' their areas and loads summed.
        ''' </summary>
        Friend Overridable Function Combine(others As IEnumerable(Of JSurface)) As JSurface
            Dim c = DirectCast(MemberwiseClone(), JSurface)
            Dim all = {Me}.Concat(others).ToList
            c.m_CombinedArea = all.Sum(Function(x) SI.M2(x.NetArea)) * UnitArea.Meters2
            Dim load As New JLoad
            Dim sum As JLoadResult = load
            For Each x In all
                sum = sum.Add(x.Load)
            Next
            load.Winter.Heatloss = sum.Winter.Heatloss
            load.Summer.HeatGain = sum.Summer.HeatGain
            load.Fall.HeatGain = sum.Fall.HeatGain
            load.Summer.AEDCurve.Add(sum.Summer.AEDCurve)
            load.Fall.AEDCurve.Add(sum.Fall.AEDCurve)
            Dim a = SI.M2(c.m_CombinedArea) / 0.09290304
            load.Winter.HTM = If(a > 0, load.Winter.Heatloss.ConvertTo(UnitPower.Btu_per_Hour) / a, 0)
            load.Summer.HTM = If(a > 0, load.Summer.HeatGain.ConvertTo(UnitPower.Btu_per_Hour) / a, 0)
            load.Fall.HTM = If(a > 0, load.Fall.HeatGain.ConvertTo(UnitPower.Btu_per_Hour) / a, 0)
            c.Load = load
            Return c
        End Function
    End Class

    ''' <summary>
    ''' A window or glazed door.
    ''' </summary>
    Public Class JWindow
        Inherits JSurface

#Region "Fields"
        Private m_Adjustments As Fenestration.JGlazingAdjustments
        Private m_Width As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero
        Private m_InternalShading As Fenestration.InternalShading
#End Region

#Region "Properties"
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

        ''' <summary>Interior shading.</summary>
        Public Property InternalShading As Fenestration.InternalShading
            Get
                Return m_InternalShading
            End Get
            Set(value As Fenestration.InternalShading)
                m_InternalShading = value
            End Set
        End Property

        ''' <summary>What shades the glass; Nothing for the interior shading alone.</summary>
        Public Property Adjustments As Fenestration.JGlazingAdjustments
            Get
                Return m_Adjustments
            End Get
            Set(value As Fenestration.JGlazingAdjustments)
                m_Adjustments = value
            End Set
        End Property

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                Return (SI.M(m_Width) * SI.M(m_Height)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Width × height (or the combined area).</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return NetArea
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An opaque door.
    ''' </summary>
    Public Class JDoor
        Inherits JSurface

#Region "Fields"
        Private m_Width As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero
#End Region

#Region "Properties"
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

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                Return (SI.M(m_Width) * SI.M(m_Height)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Width × height.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return NetArea
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A skylight.
    ''' </summary>
    Public Class JSkylight
        Inherits JSurface

#Region "Fields"
        Private m_InternalShading As Fenestration.InternalShading
        Private m_InternalShadingCoverage As Double = 1
        Private m_Width As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Length As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Tilt As Double
#End Region

#Region "Properties"
        ''' <summary>Width.</summary>
        Public Property Width As Measure(Of UnitLength)
            Get
                Return m_Width
            End Get
            Set(value As Measure(Of UnitLength))
                m_Width = value
            End Set
        End Property

        ''' <summary>Length along the slope.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(value As Measure(Of UnitLength))
                m_Length = value
            End Set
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

        ''' <summary>Interior shading.</summary>
        Public Property InternalShading As Fenestration.InternalShading
            Get
                Return m_InternalShading
            End Get
            Set(value As Fenestration.InternalShading)
                m_InternalShading = value
            End Set
        End Property

        ''' <summary>Share of the glass the shading covers (0 to 1).</summary>
        Public Property InternalShadingCoverage As Double
            Get
                Return m_InternalShadingCoverage
            End Get
            Set(value As Double)
                m_InternalShadingCoverage = value
            End Set
        End Property

        ''' <summary>Same as the length along the slope.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                Return (SI.M(m_Width) * SI.M(m_Length)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Width × length (or the combined area).</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return NetArea
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A ceiling under an attic, roof or unconditioned space, with its skylights.
    ''' </summary>
    Public Class JCeiling
        Inherits JSurface

#Region "Fields"
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_SkyLights As JSkylightCollection = New JSkylightCollection
#End Region

#Region "Properties"
        ''' <summary>Area including the skylights.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        ''' <summary>Skylights in the ceiling.</summary>
        Public ReadOnly Property SkyLights As JSkylightCollection
            Get
                Return m_SkyLights
            End Get
        End Property

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                Return Math.Max(0, SI.M2(m_Area) - SI.M2(m_SkyLights.TotalArea)) * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A wall above grade with its windows and doors.
    ''' </summary>
    Public Class JWall
        Inherits JSurface

#Region "Fields"
        Private m_Length As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero
        Private m_NetAreaOveride As Measure(Of UnitArea)
        Private m_Windows As JWindowCollection = New JWindowCollection
        Private m_Doors As JDoorCollection = New JDoorCollection
#End Region

#Region "Properties"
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

        ''' <summary>Net area to use instead of the computed one; Nothing to compute it.</summary>
        Public Property NetAreaOveride As Measure(Of UnitArea)
            Get
                Return m_NetAreaOveride
            End Get
            Set(value As Measure(Of UnitArea))
                m_NetAreaOveride = value
            End Set
        End Property

        ''' <summary>Windows in the wall.</summary>
        Public ReadOnly Property Windows As JWindowCollection
            Get
                Return m_Windows
            End Get
        End Property

        ''' <summary>Doors in the wall.</summary>
        Public ReadOnly Property Doors As JDoorCollection
            Get
                Return m_Doors
            End Get
        End Property

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                If m_NetAreaOveride IsNot Nothing Then Return m_NetAreaOveride
                Return Math.Max(0, SI.M(m_Length) * SI.M(m_Height) - SI.M2(m_Windows.TotalArea) - SI.M2(m_Doors.TotalArea)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Same as the construction.</summary>
        Public Property WallConstruction As IBuildingConstruction
            Get
                Return Construction
            End Get
            Set(value As IBuildingConstruction)
                Construction = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A wall below grade: its height is the depth below grade.
    ''' </summary>
    Public Class JWallBelowGrade
        Inherits JSurface

#Region "Fields"
        Private m_Length As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Height As Measure(Of UnitLength) = UnitLength.Zero
        Private m_AreaOveride As Measure(Of UnitArea)
        Private m_NetAreaOveride As Measure(Of UnitArea)
#End Region

#Region "Properties"
        ''' <summary>Exposed length.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

        ''' <summary>Depth below grade.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value
            End Set
        End Property

        ''' <summary>Area to use instead of length × depth; Nothing to compute it.</summary>
        Public Property AreaOveride As Measure(Of UnitArea)
            Get
                Return m_AreaOveride
            End Get
            Set(value As Measure(Of UnitArea))
                m_AreaOveride = value
            End Set
        End Property

        ''' <summary>Same as the area override.</summary>
        Public Property NetAreaOveride As Measure(Of UnitArea)
            Get
                Return m_NetAreaOveride
            End Get
            Set(value As Measure(Of UnitArea))
                m_NetAreaOveride = value
            End Set
        End Property

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                If m_AreaOveride IsNot Nothing Then Return m_AreaOveride
                If m_NetAreaOveride IsNot Nothing Then Return m_NetAreaOveride
                Return (SI.M(m_Length) * SI.M(m_Height)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Same as the construction.</summary>
        Public Property WallConstruction As IBuildingConstruction
            Get
                Return Construction
            End Get
            Set(value As IBuildingConstruction)
                Construction = value
            End Set
        End Property

        ''' <summary>Same as the construction.</summary>
        Public Property BasementWallConstruction As IBuildingConstruction
            Get
                Return Construction
            End Get
            Set(value As IBuildingConstruction)
                Construction = value
            End Set
        End Property

        ''' <summary>Same as the source object.</summary>
        Public Property Source As Object
            Get
                Return SourceObject
            End Get
            Set(value As Object)
                SourceObject = value
            End Set
        End Property

        ''' <summary>Length × depth (or the area given).</summary>
        Public ReadOnly Property GrossArea As Measure(Of UnitArea)
            Get
                Return NetArea
            End Get
        End Property

        ''' <summary>The construction's Manual J number with the wall's depth below grade in feet.</summary>
        Public ReadOnly Property AdjustedMJCode As String
            Get
                Dim code = If(TypeOf Construction Is JConstruction, CType(Construction, JConstruction).MJCode, If(Construction Is Nothing, "", Construction.Name))
                Return code & " (" & Height.ConvertTo(UnitLength.Feet).ToString("0.#") & " ft)"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A floor over a space below, a slab on grade or a basement floor.
    ''' </summary>
    Public Class JFloor
        Inherits JSurface

#Region "Fields"
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_Perimeter As Measure(Of UnitLength) = UnitLength.Zero
        Private m_SpaceBelow As JSpaceBelow = JSpaceBelow.None
        Private m_InternalPartition As Boolean
        Private m_SlabInsulation As Measure(Of UnitRValue)
        Private m_SlabInsulationConfig As String = ""
        Private m_SlabShortestWidth As Measure(Of UnitLength) = UnitLength.Zero
        Private m_AdditionalPanelInsulation As Measure(Of UnitRValue)
        Private m_CrawlspaceInsulation As Measure(Of UnitRValue)
        Private m_IsRadiant As Boolean
        Private m_RadiantSurfaceTemp As Measure(Of UnitTemperature)
#End Region

#Region "Properties"
        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        ''' <summary>Exposed edge of a slab or basement floor.</summary>
        Public Property Perimeter As Measure(Of UnitLength)
            Get
                Return m_Perimeter
            End Get
            Set(value As Measure(Of UnitLength))
                m_Perimeter = value
            End Set
        End Property

        ''' <summary>What lies below.</summary>
        Public Property SpaceBelow As JSpaceBelow
            Get
                Return m_SpaceBelow
            End Get
            Set(value As JSpaceBelow)
                m_SpaceBelow = value
            End Set
        End Property

        ''' <summary>True for a floor over another room of the house.</summary>
        Public Property InternalPartition As Boolean
            Get
                Return m_InternalPartition
            End Get
            Set(value As Boolean)
                m_InternalPartition = value
            End Set
        End Property

        ''' <summary>Edge insulation of a slab, or under-floor insulation of a basement floor.</summary>
        Public Property SlabInsulation As Measure(Of UnitRValue)
            Get
                Return m_SlabInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_SlabInsulation = value
            End Set
        End Property

        ''' <summary>Slab insulation configuration code.</summary>
        Public Property SlabInsulationConfig As String
            Get
                Return m_SlabInsulationConfig
            End Get
            Set(value As String)
                m_SlabInsulationConfig = value
            End Set
        End Property

        ''' <summary>Shortest width of a basement floor.</summary>
        Public Property SlabShortestWidth As Measure(Of UnitLength)
            Get
                Return m_SlabShortestWidth
            End Get
            Set(value As Measure(Of UnitLength))
                m_SlabShortestWidth = value
            End Set
        End Property

        ''' <summary>Insulation a radiant panel adds below its tubing.</summary>
        Public Property AdditionalPanelInsulation As Measure(Of UnitRValue)
            Get
                Return m_AdditionalPanelInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_AdditionalPanelInsulation = value
            End Set
        End Property

        ''' <summary>Insulation added under a floor over a crawl space or open structure.</summary>
        Public Property CrawlspaceInsulation As Measure(Of UnitRValue)
            Get
                Return m_CrawlspaceInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_CrawlspaceInsulation = value
            End Set
        End Property

        ''' <summary>True where tubing heats the floor.</summary>
        Public Property IsRadiant As Boolean
            Get
                Return m_IsRadiant
            End Get
            Set(value As Boolean)
                m_IsRadiant = value
            End Set
        End Property

        ''' <summary>Temperature of the radiant floor the loss is worked out from.</summary>
        Public Property RadiantSurfaceTemp As Measure(Of UnitTemperature)
            Get
                Return m_RadiantSurfaceTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RadiantSurfaceTemp = value
            End Set
        End Property

#End Region

        Protected Overrides ReadOnly Property SurfaceArea As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
        End Property

        ''' <summary>The slab configuration for a slab on grade, else the construction's Manual J number.</summary>
        Public ReadOnly Property AdjustedConstructionCode As String
            Get
                If m_SpaceBelow = JSpaceBelow.SlabOnGrade AndAlso Not String.IsNullOrEmpty(m_SlabInsulationConfig) Then Return m_SlabInsulationConfig
                If TypeOf Construction Is JConstruction Then Return CType(Construction, JConstruction).MJCode
                Return If(Construction Is Nothing, "", Construction.Name)
            End Get
        End Property

        Friend Overrides Function Combine(others As IEnumerable(Of JSurface)) As JSurface
            Dim c = DirectCast(MyBase.Combine(others), JFloor)
            c.m_Perimeter = (SI.M(m_Perimeter) + others.Sum(Function(o) SI.M(CType(o, JFloor).Perimeter))) * UnitLength.Meters
            Return c
        End Function
    End Class

    ''' <summary>A list of surfaces and their summed load.</summary>
    ''' <summary>
    ''' Surfaces, one a construction, with the tables the review page shows: tab separated, a
    ''' header line then one line a surface (construction, R value, area, winter loss and the
    ''' season's gain), lines ending with CR LF; R in h·ft²·°F/Btu, area in ft², loads in Btu/h.
    ''' </summary>
    Public Class JSurfaceList(Of T As JSurface)
        Inherits List(Of T)

        Private Shared Function Table(items As IEnumerable(Of T), season As Fenestration.CoolingSeason) As String
            Dim sb As New Text.StringBuilder
            sb.Append("Construction" & vbTab & "R-Value" & vbTab & "Area (ft²)" & vbTab & "Heat Loss (Btu/h)" & vbTab & "Heat Gain (Btu/h)" & vbCrLf)
            For Each x In items
                Dim c = x.Construction
                Dim name = If(c Is Nothing, x.Name, If(String.IsNullOrEmpty(c.MJCode), c.Name, c.MJCode & " " & c.Name))
                Dim r = If(c Is Nothing, "", c.Rv.ConvertTo(UnitRValue.R).ToString("0.00"))
                Dim gain = If(x.Load Is Nothing, UnitPower.Zero, If(season = Fenestration.CoolingSeason.Fall, x.Load.Fall.HeatGain, x.Load.Summer.HeatGain))
                Dim loss = If(x.Load Is Nothing, UnitPower.Zero, x.Load.Winter.Heatloss)
                sb.Append(name & vbTab & r & vbTab & x.NetArea.ConvertTo(UnitArea.Feet2).ToString("0.0") & vbTab &
                          loss.ConvertTo(UnitPower.Btu_per_Hour).ToString("0") & vbTab & gain.ConvertTo(UnitPower.Btu_per_Hour).ToString("0") & vbCrLf)
            Next
            Return sb.ToString
        End Function

        Private Function Floors(test As Func(Of JFloor, Boolean)) As IEnumerable(Of T)
            Return Me.Where(Function(x) TypeOf x Is JFloor AndAlso test(DirectCast(DirectCast(x, JSurface), JFloor)))
        End Function

        ''' <summary>The table of all the surfaces.</summary>
        Public Function ReviewStepValues(season As Fenestration.CoolingSeason) As String
            Return Table(Me, season)
        End Function

        ''' <summary>The table of the basement floors.</summary>
        Public Function ReviewStepValues_Base(season As Fenestration.CoolingSeason) As String
            Return Table(Floors(Function(f) f.SpaceBelow = JSpaceBelow.Basement), season)
        End Function

        ''' <summary>The table of the slabs on grade.</summary>
        Public Function ReviewStepValues_Slab(season As Fenestration.CoolingSeason) As String
            Return Table(Floors(Function(f) f.SpaceBelow = JSpaceBelow.SlabOnGrade), season)
        End Function

        ''' <summary>The table of the floors over unconditioned space or outdoors.</summary>
        Public Function ReviewStepValues_Part(season As Fenestration.CoolingSeason) As String
            Return Table(Floors(Function(f) Not f.InternalPartition AndAlso f.SpaceBelow <> JSpaceBelow.SlabOnGrade AndAlso
                f.SpaceBelow <> JSpaceBelow.Basement AndAlso f.SpaceBelow <> JSpaceBelow.Heated), season)
        End Function
    End Class

    Public Class JSurfaceCollection(Of T As JSurface)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        ''' <summary>Sum of the surfaces' loads.</summary>
        Public ReadOnly Property Load As JLoadResult
            Get
                Dim l As New JLoadResult
                For Each s In Me
                    l = l.Add(s.Load)
                Next
                Return l
            End Get
        End Property

        ''' <summary>One surface a construction, standing for all the surfaces built with it (areas and loads summed), in first-seen order.</summary>
        Public ReadOnly Property UniqueConstructions As JSurfaceList(Of T)
            Get
                Dim result As New JSurfaceList(Of T)
                Dim seen As New List(Of IBuildingConstruction)
                For Each s In Me
                    If seen.Contains(s.Construction) Then Continue For
                    seen.Add(s.Construction)
                    Dim same = Me.Where(Function(x) x IsNot s AndAlso x.Construction Is s.Construction).Cast(Of JSurface)()
                    result.Add(DirectCast(s.Combine(same), T))
                Next
                Return result
            End Get
        End Property

        ''' <summary>Same as <see cref="Load"/>.</summary>
        Public ReadOnly Property TotalLoad As JLoadResult
            Get
                Return Load
            End Get
        End Property

        ''' <summary>Sum of the surfaces' net areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim a As Double = 0
                For Each s In Me
                    a += SI.M2(s.NetArea)
                Next
                Return a * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>Windows.</summary>
    Public Class JWindowCollection
        Inherits JSurfaceCollection(Of JWindow)

        ''' <summary>The windows facing this way.</summary>
        Public Function FilterByExposure(exposure As Fenestration.Exposure) As JWindowCollection
            Dim c As New JWindowCollection
            For Each w In Me
                If w.Exposure = exposure Then c.Add(w)
            Next
            Return c
        End Function
    End Class

    ''' <summary>Doors.</summary>
    Public Class JDoorCollection
        Inherits JSurfaceCollection(Of JDoor)
    End Class

    ''' <summary>Skylights.</summary>
    Public Class JSkylightCollection
        Inherits JSurfaceCollection(Of JSkylight)
    End Class

    ''' <summary>Ceilings.</summary>
    Public Class JCeilingCollection
        Inherits JSurfaceCollection(Of JCeiling)

        ''' <summary>All skylights of the ceilings.</summary>
        Public ReadOnly Property AllSkylights As JSkylightCollection
            Get
                Dim c As New JSkylightCollection
                For Each x In Me
                    For Each k In x.SkyLights
                        c.Add(k)
                    Next
                Next
                Return c
            End Get
        End Property
    End Class

    ''' <summary>Walls below grade.</summary>
    Public Class JWallBelowGradeCollection
        Inherits JSurfaceCollection(Of JWallBelowGrade)

        ''' <summary>Sum of the walls' gross areas (length × height, openings included).</summary>
        Public ReadOnly Property TotalGrossArea As Measure(Of UnitArea)
            Get
                Return Me.Sum(Function(w) SI.M2(w.GrossArea)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Sum of the walls' lengths.</summary>
        Public ReadOnly Property TotalExposedLength As Measure(Of UnitLength)
            Get
                Return Me.Sum(Function(w) SI.M(w.Length)) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>Length-weighted mean height: gross area / length (zero with no length).</summary>
        Public ReadOnly Property AverageHeight As Measure(Of UnitLength)
            Get
                Dim l = Me.Sum(Function(w) SI.M(w.Length))
                Return If(l > 0, Me.Sum(Function(w) SI.M(w.Length) * SI.M(w.Height)) / l, 0) * UnitLength.Meters
            End Get
        End Property
    End Class

    ''' <summary>Walls above grade with their openings gathered.</summary>
    Public Class JWallCollection
        Inherits JSurfaceCollection(Of JWall)

        ''' <summary>Sum of the walls' gross areas (length × height, openings included).</summary>
        Public ReadOnly Property TotalGrossArea As Measure(Of UnitArea)
            Get
                Return Me.Sum(Function(w) SI.M2((SI.M(w.Length) * SI.M(w.Height)) * UnitArea.Meters2)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Sum of the walls' lengths.</summary>
        Public ReadOnly Property TotalExposedLength As Measure(Of UnitLength)
            Get
                Return Me.Sum(Function(w) SI.M(w.Length)) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>Length-weighted mean height: gross area / length (zero with no length).</summary>
        Public ReadOnly Property AverageHeight As Measure(Of UnitLength)
            Get
                Dim l = Me.Sum(Function(w) SI.M(w.Length))
                Return If(l > 0, Me.Sum(Function(w) SI.M(w.Length) * SI.M(w.Height)) / l, 0) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>All doors of the walls.</summary>
        Public ReadOnly Property AllDoors As JDoorCollection
            Get
                Dim c As New JDoorCollection
                For Each w In Me
                    For Each d In w.Doors
                        c.Add(d)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>All windows of the walls.</summary>
        Public ReadOnly Property AllWindows As JWindowCollection
            Get
                Dim c As New JWindowCollection
                For Each w In Me
                    For Each x In w.Windows
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property
    End Class

    ''' <summary>Floors, split the ways the back loss and reports need.</summary>
    Public Class JFloorCollection
        Inherits JSurfaceCollection(Of JFloor)

        Private Function Subset(test As Func(Of JFloor, Boolean)) As JFloorCollection
            Dim c As New JFloorCollection
            For Each f In Me
                If test(f) Then c.Add(f)
            Next
            Return c
        End Function

        ''' <summary>Floors losing out of the house (not partitions).</summary>
        Public ReadOnly Property Exterior As JFloorCollection
            Get
                Return Subset(Function(f) Not f.InternalPartition)
            End Get
        End Property

        ''' <summary>Floors over other rooms of the house.</summary>
        Public ReadOnly Property Partitions As JFloorCollection
            Get
                Return Subset(Function(f) f.InternalPartition)
            End Get
        End Property

        ''' <summary>Basement floors.</summary>
        Public ReadOnly Property BasementFloors As JFloorCollection
            Get
                Return Subset(Function(f) f.SpaceBelow = JSpaceBelow.Basement)
            End Get
        End Property

        ''' <summary>Slabs on grade.</summary>
        Public ReadOnly Property SlabFloors As JFloorCollection
            Get
                Return Subset(Function(f) f.SpaceBelow = JSpaceBelow.SlabOnGrade)
            End Get
        End Property

        ''' <summary>Floors with no tubing.</summary>
        Public ReadOnly Property NonHeatedFloors As JFloorCollection
            Get
                Return Subset(Function(f) Not f.IsRadiant)
            End Get
        End Property

        ''' <summary>Floors over unconditioned space or outdoors: not partitions, slabs or basement floors.</summary>
        Public ReadOnly Property ExteriorPartitions As JFloorCollection
            Get
                Return Subset(Function(f) Not f.InternalPartition AndAlso f.SpaceBelow <> JSpaceBelow.SlabOnGrade AndAlso
                    f.SpaceBelow <> JSpaceBelow.Basement AndAlso f.SpaceBelow <> JSpaceBelow.Heated)
            End Get
        End Property

        ''' <summary>Exposed edge of the slabs: the sum of their exposed perimeters.</summary>
        Public ReadOnly Property TotalSlabEdge As Measure(Of UnitLength)
            Get
                Return Me.Where(Function(f) f.SpaceBelow = JSpaceBelow.SlabOnGrade AndAlso f.Perimeter IsNot Nothing).Sum(Function(f) SI.M(f.Perimeter)) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>Floors with tubing.</summary>
        Public ReadOnly Property RadiantHeatedFloors As JFloorCollection
            Get
                Return Subset(Function(f) f.IsRadiant)
            End Get
        End Property
    End Class

End Namespace
