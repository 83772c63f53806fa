Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A wall's grade line, exposed surfaces and heat loss. From the floor up a wall is the part
    ''' below grade (<see cref="DepthBelowGrade"/>), on a basement level the foundation wall above
    ''' grade (<see cref="BasementHeightAboveGrade"/>), and the framed wall above that
    ''' (<see cref="AboveGradeWallHeight"/>, built of the above-grade construction). A full height
    ''' basement wall is foundation wall all the way up. The heat losses are the results the heat
    ''' loss methods store on the wall.
    ''' </summary>
    Partial Public Class Wall

#Region "Fields"
        Private m_DepthBelowGrade As Double?
        Private m_BasementHeightAboveGrade As Double?
        Private m_FullHeightBasement As Boolean
        Private m_ExcludeFromHeatloss As Boolean
        Private m_RoomDivider As Boolean
        Private m_OverrideExternalTemps As Boolean
        Private m_OutsideWinterTempOverride As Double?
        Private m_OutsideSummerTempOverride As Double?
        Private m_AboveGradeHeatloss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_BelowGradeHeatloss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_BasementAboveGradeHeatloss As Measure(Of UnitPower) = UnitPower.Zero
        <NonSerialized()> Private m_AboveGradeExposedSurfaces As WallExposedSurfaceCollection
        <NonSerialized()> Private m_BelowGradeExposedSurfaces As WallExposedSurfaceCollection
#End Region

#Region "Grade line"
        ''' <summary>
        ''' How deep the wall goes below grade, from 0 to its height. Unset, a basement wall is
        ''' below grade all the way up (a full height basement wall down to its part above grade)
        ''' and any other wall not at all; setting Nothing goes back to that.
        ''' </summary>
        Public Property DepthBelowGrade As Measure(Of UnitLength)
            Get
                Return DepthInches() * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_DepthBelowGrade = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitLength.Inches))
                ClearExposedSurfaces()
            End Set
        End Property

        ''' <summary>The depth below grade in drawing units.</summary>
        Public ReadOnly Property DepthBelowGradeWorld As Double
            Get
                If Floorplan IsNot Nothing Then Return Floorplan.ConvertToWorld(DepthBelowGrade)
                Return DepthInches()
            End Get
        End Property

        ''' <summary>
        ''' The height of a basement wall's foundation wall above grade: the rest of the wall for a
        ''' full height basement, else the height set (none when unset), never more than the wall
        ''' above grade. Zero for a wall not on a basement level.
        ''' </summary>
        Public Property BasementHeightAboveGrade As Measure(Of UnitLength)
            Get
                Return BasementAboveGradeInches() * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_BasementHeightAboveGrade = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitLength.Inches))
                ClearExposedSurfaces()
            End Set
        End Property

        ''' <summary>True when a basement wall is foundation wall from the floor to the top.</summary>
        Public Property FullHeightBasement As Boolean
            Get
                Return m_FullHeightBasement
            End Get
            Set(value As Boolean)
                m_FullHeightBasement = value
                ClearExposedSurfaces()
            End Set
        End Property

        ''' <summary>The height of the framed wall above grade and above any foundation wall.</summary>
        Public ReadOnly Property AboveGradeWallHeight As Measure(Of UnitLength)
            Get
                Return Math.Max(0, HeightInches() - DepthInches() - BasementAboveGradeInches()) * UnitLength.Inches
            End Get
        End Property

        ''' <summary>True when the wall has framed wall above grade (built of its above-grade construction).</summary>
        Public ReadOnly Property HasAboveGradePortion As Boolean
            Get
                Return HeightInches() - DepthInches() - BasementAboveGradeInches() > 0
            End Get
        End Property
#End Region

#Region "Heat loss settings"
        ''' <summary>True to leave the wall out of the heat loss.</summary>
        Public Property ExcludeFromHeatloss As Boolean
            Get
                Return m_ExcludeFromHeatloss
            End Get
            Set(value As Boolean)
                m_ExcludeFromHeatloss = value
            End Set
        End Property

        ''' <summary>True for a line that only divides a space into rooms, not a built wall.</summary>
        Public Property RoomDivider As Boolean
            Get
                Return m_RoomDivider
            End Get
            Set(value As Boolean)
                m_RoomDivider = value
            End Set
        End Property

        ''' <summary>True when the temperatures outside the wall are the ones set on it, not the design location's.</summary>
        Public Property OverrideExternalTemps As Boolean
            Get
                Return m_OverrideExternalTemps
            End Get
            Set(value As Boolean)
                m_OverrideExternalTemps = value
            End Set
        End Property

        ''' <summary>The winter temperature outside the wall: the one set, else the design location's heating design temperature.</summary>
        Public Property OutsideWinterTempOverride As Measure(Of UnitTemperature)
            Get
                If m_OutsideWinterTempOverride.HasValue Then Return Fahrenheit(m_OutsideWinterTempOverride.Value)
                Return OutdoorHeatingTemperature()
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutsideWinterTempOverride = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitTemperature.Fahernheit))
            End Set
        End Property

        ''' <summary>The summer temperature outside the wall: the one set, else the design location's cooling design temperature.</summary>
        Public Property OutsideSummerTempOverride As Measure(Of UnitTemperature)
            Get
                If m_OutsideSummerTempOverride.HasValue Then Return Fahrenheit(m_OutsideSummerTempOverride.Value)
                Return OutdoorCoolingTemperature()
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutsideSummerTempOverride = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitTemperature.Fahernheit))
            End Set
        End Property

        ''' <summary>
        ''' The winter temperature on the wall's cold side: the temperature set on the wall when it
        ''' overrides the outside ones; for a cold partition the unheated room, taken halfway
        ''' between the heated room and the outdoor design temperature (70 °F and -10 °F give
        ''' 30 °F); else the outdoor design temperature. Nothing with no design location.
        ''' </summary>
        Public ReadOnly Property ColdSideTemperature As Measure(Of UnitTemperature)
            Get
                If m_OverrideExternalTemps AndAlso m_OutsideWinterTempOverride.HasValue Then Return Fahrenheit(m_OutsideWinterTempOverride.Value)
                Dim outdoor = OutdoorHeatingTemperature()
                If outdoor Is Nothing OrElse Not IsColdPartition Then Return outdoor
                Dim warm = If(LeftRoom.IsHeated, LeftRoom, RightRoom)
                Return Midway(warm.HeatingDesignTemperature, outdoor)
            End Get
        End Property

        ''' <summary>
        ''' The summer temperature on the wall's hot side: the temperature set on the wall when it
        ''' overrides the outside ones; for a hot partition the uncooled room, taken halfway
        ''' between the cooled room and the outdoor design temperature; else the outdoor design
        ''' temperature. Nothing with no design location.
        ''' </summary>
        Public ReadOnly Property HotSideTemperature As Measure(Of UnitTemperature)
            Get
                If m_OverrideExternalTemps AndAlso m_OutsideSummerTempOverride.HasValue Then Return Fahrenheit(m_OutsideSummerTempOverride.Value)
                Dim outdoor = OutdoorCoolingTemperature()
                If outdoor Is Nothing OrElse Not IsHotPartition Then Return outdoor
                Dim cool = If(LeftRoom.IsCooled, LeftRoom, RightRoom)
                Return Midway(cool.CoolingDesignTemperature, outdoor)
            End Get
        End Property
#End Region

#Region "Geometry"
        ''' <summary>The room on the left of the wall (same as <see cref="LeftRoom"/>).</summary>
        Public Shadows ReadOnly Property LeftArea As Room
            Get
                Return LeftRoom
            End Get
        End Property

        ''' <summary>The room on the right of the wall (same as <see cref="RightRoom"/>).</summary>
        Public Shadows ReadOnly Property RightArea As Room
            Get
                Return RightRoom
            End Get
        End Property

        ''' <summary>
        ''' The exposed part of the wall as a line with the outside on its right: the wall's line,
        ''' reversed when the outside is on its left. A wall that is not exposed gives a line of no
        ''' length at its first point.
        ''' </summary>
        Public Shadows ReadOnly Property ExposedVector As Vector
            Get
                If m_Vector Is Nothing Then Return Nothing
                Dim l = LeftRoom, r = RightRoom
                If r Is Nothing AndAlso l IsNot Nothing Then Return m_Vector
                If l Is Nothing AndAlso r IsNot Nothing Then Return m_Vector.ReverseVector()
                Return New Vector(m_Vector.Point1, m_Vector.Point1)
            End Get
        End Property

        ''' <summary>The wall's whole area (length times height) less its windows and doors.</summary>
        Public ReadOnly Property TotalNetArea As Measure(Of UnitArea)
            Get
                Return NetArea
            End Get
        End Property

        ''' <summary>The exposed area below grade, less the openings in it.</summary>
        Public ReadOnly Property AreaBelowGrade As Measure(Of UnitArea)
            Get
                Return BelowGradeExposedSurfaces.TotalArea
            End Get
        End Property

        ''' <summary>The exposed area of foundation wall above grade, less the openings in it.</summary>
        Public ReadOnly Property AreaBasementAboveGrade As Measure(Of UnitArea)
            Get
                Return AboveGradeExposedSurfaces.BasementSurfaces.TotalArea
            End Get
        End Property
#End Region

#Region "Exposed surfaces"
        ''' <summary>The exposed surfaces above grade: foundation wall above grade and framed wall, each less its openings.</summary>
        Public ReadOnly Property AboveGradeExposedSurfaces As WallExposedSurfaceCollection
            Get
                If m_AboveGradeExposedSurfaces Is Nothing Then UpdateExposedSurfaces()
                Return m_AboveGradeExposedSurfaces
            End Get
        End Property

        ''' <summary>The exposed surface below grade, less its openings.</summary>
        Public ReadOnly Property BelowGradeExposedSurfaces As WallExposedSurfaceCollection
            Get
                If m_BelowGradeExposedSurfaces Is Nothing Then UpdateExposedSurfaces()
                Return m_BelowGradeExposedSurfaces
            End Get
        End Property

        ''' <summary>
        ''' Works the exposed surfaces out again from the wall's geometry: for a wall exposed to the
        ''' outside, its exposed length times the height of each part (below grade, foundation wall
        ''' above grade, framed wall), less the width of each opening times the height of it that
        ''' falls in that part. A wall that is not exposed has none.
        ''' </summary>
        Public Sub UpdateExposedSurfaces()
            Dim above As New WallExposedSurfaceCollection
            Dim below As New WallExposedSurfaceCollection
            If IsExposed Then
                Dim h = HeightInches(), d = DepthInches(), b = BasementAboveGradeInches()
                Dim length = ExposedLength.ConvertTo(UnitLength.Inches)
                AddSurface(below, length, 0, d, BasementWallConstruction, True)
                AddSurface(above, length, d, d + b, BasementWallConstruction, True)
                AddSurface(above, length, d + b, h, AboveGradeConstruction, False)
            End If
            m_AboveGradeExposedSurfaces = above
            m_BelowGradeExposedSurfaces = below
        End Sub

        ' Adds the part of the wall from bottom to top (inches above the floor), less its openings.
        Private Sub AddSurface(ByVal list As WallExposedSurfaceCollection, ByVal length As Double, ByVal bottom As Double, ByVal top As Double, ByVal construction As Global.Belderio.HeatLoss.BuildingConstruction, ByVal basementWall As Boolean)
            If top - bottom <= 0 OrElse length <= 0 Then Return
            Dim area = length * (top - bottom)
            For Each o In WallOpenings
                Dim ob = o.HeightAboveFloor.ConvertTo(UnitLength.Inches)
                Dim ot = ob + o.Height.ConvertTo(UnitLength.Inches)
                Dim overlap = Math.Min(top, ot) - Math.Max(bottom, ob)
                If overlap > 0 Then area -= o.Width.ConvertTo(UnitLength.Inches) * overlap
            Next
            list.Add(New WallExposedSurface(Math.Max(0, area) * UnitArea.Inches2, construction, basementWall))
        End Sub

        Private Sub ClearExposedSurfaces()
            m_AboveGradeExposedSurfaces = Nothing
            m_BelowGradeExposedSurfaces = Nothing
        End Sub
#End Region

#Region "Heat loss results"
        ''' <summary>The heat lost through the wall above grade.</summary>
        Public Property AboveGradeHeatloss As Measure(Of UnitPower)
            Get
                Return m_AboveGradeHeatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_AboveGradeHeatloss = value
            End Set
        End Property

        ''' <summary>The heat lost through the wall below grade.</summary>
        Public Property BelowGradeHeatloss As Measure(Of UnitPower)
            Get
                Return m_BelowGradeHeatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_BelowGradeHeatloss = value
            End Set
        End Property

        ''' <summary>The heat lost through the foundation wall above grade (part of the loss above grade).</summary>
        Public Property BasementAboveGradeHeatloss As Measure(Of UnitPower)
            Get
                Return m_BasementAboveGradeHeatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_BasementAboveGradeHeatloss = value
            End Set
        End Property
#End Region

#Region "Helpers"
        Private Function HeightInches() As Double
            Dim h = Height
            Return If(h Is Nothing, 0, Math.Max(0, h.ConvertTo(UnitLength.Inches)))
        End Function

        Private Function DepthInches() As Double
            Dim h = HeightInches()
            Dim d As Double
            If m_DepthBelowGrade.HasValue Then
                d = m_DepthBelowGrade.Value
            ElseIf Not IsBasementWall Then
                d = 0
            ElseIf m_FullHeightBasement AndAlso m_BasementHeightAboveGrade.HasValue Then
                d = h - m_BasementHeightAboveGrade.Value
            Else
                d = h
            End If
            Return Math.Max(0, Math.Min(d, h))
        End Function

        Private Function BasementAboveGradeInches() As Double
            If Not IsBasementWall Then Return 0
            Dim rest = HeightInches() - DepthInches()
            If m_FullHeightBasement Then Return rest
            Return Math.Max(0, Math.Min(If(m_BasementHeightAboveGrade, 0.0), rest))
        End Function

        Private Function OutdoorHeatingTemperature() As Measure(Of UnitTemperature)
            If Document Is Nothing OrElse Document.DesignSettings.DesignLocation Is Nothing Then Return Nothing
            Return Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        End Function

        Private Function OutdoorCoolingTemperature() As Measure(Of UnitTemperature)
            If Document Is Nothing OrElse Document.DesignSettings.DesignLocation Is Nothing Then Return Nothing
            Return Document.DesignSettings.DesignLocation.OutdoorCoolingDesignTemp
        End Function

        Private Shared Function Fahrenheit(ByVal value As Double) As Measure(Of UnitTemperature)
            Return New Measure(Of UnitTemperature)(value, UnitTemperature.Fahernheit)
        End Function

        Private Shared Function Midway(ByVal a As Measure(Of UnitTemperature), ByVal b As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
            Return Fahrenheit((a.ConvertTo(UnitTemperature.Fahernheit) + b.ConvertTo(UnitTemperature.Fahernheit)) / 2)
        End Function
#End Region

    End Class

    ''' <summary>A part of a wall exposed to the outside: its area net of openings and its construction.</summary>
    <Serializable()>
    Public Class WallExposedSurface

        Private ReadOnly m_Area As Measure(Of UnitArea)
        Private ReadOnly m_Construction As Global.Belderio.HeatLoss.BuildingConstruction
        Private ReadOnly m_BasementWall As Boolean

        ''' <summary>Makes a surface of the given net area and construction.</summary>
        Public Sub New(ByVal area As Measure(Of UnitArea), ByVal construction As Global.Belderio.HeatLoss.BuildingConstruction, ByVal basementWall As Boolean)
            m_Area = area
            m_Construction = construction
            m_BasementWall = basementWall
        End Sub

        ''' <summary>The surface's area less the openings in it.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
        End Property

        ''' <summary>The surface's construction.</summary>
        Public ReadOnly Property Construction As Global.Belderio.HeatLoss.BuildingConstruction
            Get
                Return m_Construction
            End Get
        End Property

        ''' <summary>True for foundation wall, built of the basement wall construction.</summary>
        Public ReadOnly Property BasementWall As Boolean
            Get
                Return m_BasementWall
            End Get
        End Property

    End Class

    ''' <summary>The exposed surfaces of a wall, with their total area.</summary>
    <Serializable()>
    Public Class WallExposedSurfaceCollection
        Inherits System.Collections.ObjectModel.Collection(Of WallExposedSurface)

        ''' <summary>The sum of the surfaces' areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Double = 0
                For Each s In Me
                    total += s.Area.ConvertTo(UnitArea.Meters2)
                Next
                Return total * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>The foundation wall surfaces.</summary>
        Public ReadOnly Property BasementSurfaces As WallExposedSurfaceCollection
            Get
                Return OfKind(True)
            End Get
        End Property

        ''' <summary>The framed wall surfaces.</summary>
        Public ReadOnly Property NonBasementSurfaces As WallExposedSurfaceCollection
            Get
                Return OfKind(False)
            End Get
        End Property

        Private Function OfKind(ByVal basementWall As Boolean) As WallExposedSurfaceCollection
            Dim result As New WallExposedSurfaceCollection
            For Each s In Me
                If s.BasementWall = basementWall Then result.Add(s)
            Next
            Return result
        End Function

    End Class

End Namespace
