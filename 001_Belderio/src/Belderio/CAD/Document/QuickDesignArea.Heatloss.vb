Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' A quick design room's heat loss side: what lies above and below it, its basement walls, its
    ' ceiling area, the load added by the user, and its loss by part as the quick heat loss
    ' methods leave it.
    Partial Public Class QuickDesignArea

#Region "Fields"
        Private m_AdditionalLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_BasementAboveGradeWallLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_AverageDepthBelowGrade As Measure(Of UnitLength)
        Private m_BasementHeightAboveGrade As Measure(Of UnitLength)
        Private m_BaseCeilingAreaValue As Measure(Of UnitArea)
        Private m_CrawlSpaceBelowWallHeight As Measure(Of UnitLength)
        Private m_ExposedSpaceBelowID As String = SpaceBelowType.OpenCrawlSpace.ID
        Private m_SpaceAboveHeated As Boolean
        Private m_SecondaryHeatingTypeID As String = HeatingType.Other.ID
#End Region

#Region "Above and below"
        ''' <summary>True when heated space lies above the room (its ceiling then loses nothing).</summary>
        Public Property SpaceAboveHeated As Boolean
            Get
                Return m_SpaceAboveHeated
            End Get
            Set(value As Boolean)
                m_SpaceAboveHeated = value
            End Set
        End Property

        ''' <summary>What lies below the room's floor (open crawl space unless set).</summary>
        Public Property ExposedSpaceBelow As SpaceBelowType
            Get
                Return If(SpaceBelowType.FromID(m_ExposedSpaceBelowID), SpaceBelowType.OpenCrawlSpace)
            End Get
            Set(value As SpaceBelowType)
                m_ExposedSpaceBelowID = If(value Is Nothing, SpaceBelowType.OpenCrawlSpace.ID, value.ID)
            End Set
        End Property

        ''' <summary>The height of the crawl space walls below the room: its own when set, else the wall height of the floorplan below, else of its own floorplan.</summary>
        Public Property CrawlSpaceBelowWallHeight As Measure(Of UnitLength)
            Get
                If m_CrawlSpaceBelowWallHeight IsNot Nothing Then Return m_CrawlSpaceBelowWallHeight
                If Floorplan Is Nothing Then Return UnitLength.Zero
                If Floorplan.FloorplanBelow IsNot Nothing Then Return Floorplan.FloorplanBelow.Settings.WallHeight
                Return Floorplan.Settings.WallHeight
            End Get
            Set(value As Measure(Of UnitLength))
                m_CrawlSpaceBelowWallHeight = value
            End Set
        End Property

        ''' <summary>
        ''' How deep the room's outside walls go below grade: its own when set, else the room's full
        ''' height on a basement level and nothing on other levels.
        ''' </summary>
        Public Property AverageDepthBelowGrade As Measure(Of UnitLength)
            Get
                If m_AverageDepthBelowGrade IsNot Nothing Then Return m_AverageDepthBelowGrade
                If StructureType = FloorplanStructureType.Basement Then Return Height
                Return UnitLength.Zero
            End Get
            Set(value As Measure(Of UnitLength))
                m_AverageDepthBelowGrade = value
            End Set
        End Property

        ''' <summary>How far the basement walls stand above grade: its own when set, else the room's height less the depth below grade.</summary>
        Public Property BasementHeightAboveGrade As Measure(Of UnitLength)
            Get
                If m_BasementHeightAboveGrade IsNot Nothing Then Return m_BasementHeightAboveGrade
                Return Measure(Of UnitLength).Max(UnitLength.Zero, Height - AverageDepthBelowGrade)
            End Get
            Set(value As Measure(Of UnitLength))
                m_BasementHeightAboveGrade = value
            End Set
        End Property

        ''' <summary>The area of a basement room's outside walls above grade: exposed length times the height above grade (none off a basement level).</summary>
        Public ReadOnly Property BasementAreaAboveGrade As Measure(Of UnitArea)
            Get
                If StructureType <> FloorplanStructureType.Basement Then Return UnitArea.Zero
                Return ExposedWallLength * BasementHeightAboveGrade
            End Get
        End Property

        ''' <summary>The ceiling area typed in by the user (skylights not counted), or Nothing to take it from the floor area.</summary>
        Public ReadOnly Property BaseCeilingAreaValue As Measure(Of UnitArea)
            Get
                Return m_BaseCeilingAreaValue
            End Get
        End Property

        ''' <summary>
        ''' The ceiling area less the skylights: the area typed in, else the floor area less the
        ''' skylight area. Setting it types an area in; Nothing goes back to the floor area.
        ''' </summary>
        Public Property NetCeilingArea As Measure(Of UnitArea)
            Get
                If m_BaseCeilingAreaValue IsNot Nothing Then Return m_BaseCeilingAreaValue
                Return Area - SkylightArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_BaseCeilingAreaValue = value
            End Set
        End Property

        ''' <summary>The room's air volume: floor area times height.</summary>
        Public ReadOnly Property Volume As Measure(Of UnitVolume)
            Get
                Return Area * Height
            End Get
        End Property
#End Region

#Region "Zone and heating"
        ''' <summary>The number of the room's zone (0 with no zone).</summary>
        Public Property ZoneNumber As Integer
            Get
                If Zone Is Nothing Then Return 0
                Return Zone.Number
            End Get
            Set(value As Integer)
                Zone = QuickZoneOfNumber(value)
            End Set
        End Property

        ''' <summary>The name of the room's zone (empty with no zone).</summary>
        Public ReadOnly Property ZoneName As String
            Get
                If Zone Is Nothing Then Return ""
                Return Zone.Name
            End Get
        End Property

        ''' <summary>The heating that meets the supplemental load (Other unless set).</summary>
        Public Property SecondaryHeatingType As HeatingType
            Get
                Return If(HeatingType.FromID(m_SecondaryHeatingTypeID), HeatingType.Other)
            End Get
            Set(value As HeatingType)
                m_SecondaryHeatingTypeID = If(value Is Nothing, HeatingType.Other.ID, value.ID)
            End Set
        End Property
#End Region

#Region "Heat loss"
        ''' <summary>A load added to the room's loss by the user.</summary>
        Public Property AdditionalLoss As Measure(Of UnitPower)
            Get
                Return m_AdditionalLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_AdditionalLoss = If(value, UnitPower.Zero)
            End Set
        End Property

        ''' <summary>The loss through the basement walls above grade, as worked out.</summary>
        Public Property BasementAboveGradeWallLoss As Measure(Of UnitPower)
            Get
                Return m_BasementAboveGradeWallLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_BasementAboveGradeWallLoss = If(value, UnitPower.Zero)
            End Set
        End Property

        ''' <summary>Sets the room's worked-out losses through its surfaces back to zero (infiltration and the typed-in loads stay).</summary>
        Public Sub ClearHeatloss()
            AboveGradeWallLoss = UnitPower.Zero
            BasementAboveGradeWallLoss = UnitPower.Zero
            BelowGradeWallLoss = UnitPower.Zero
            CeilingLoss = UnitPower.Zero
            FloorLoss = UnitPower.Zero
            WindowLoss = UnitPower.Zero
            DoorLoss = UnitPower.Zero
            SkylightLoss = UnitPower.Zero
            ConductiveHeatloss = UnitPower.Zero
        End Sub

        ''' <summary>
        ''' The room's loss: the load typed in (unit load times area) when its loss is manual, else
        ''' the sum of its parts, infiltration and the added load.
        ''' </summary>
        Public Overrides ReadOnly Property HeatLoss As Measure(Of UnitPower)
            Get
                Return GetHeatlossSummary().TotalHeatloss
            End Get
        End Property

        ''' <summary>The room's total heating load (its heat loss).</summary>
        Public ReadOnly Property TotalHeatingLoad As Measure(Of UnitPower)
            Get
                Return HeatLoss
            End Get
        End Property

        ''' <summary>The heating load per floor area (zero with no area).</summary>
        Public ReadOnly Property HeatingUnitLoad As Measure(Of UnitPowerFlux)
            Get
                If Area.RawValue <= 0 Then Return UnitPowerFlux.Zero
                Return TotalHeatingLoad / Area
            End Get
        End Property

        ''' <summary>
        ''' The room's loss by part and the load each heating system meets. A manual room's typed-in
        ''' load stands in the added load in place of the worked-out parts; a radiant room's load
        ''' less its supplemental heat goes to the radiant system.
        ''' </summary>
        Public Function GetHeatlossSummary() As HeatlossSummary
            Dim hs As New HeatlossSummary
            hs.Name = Name
            hs.Area = Area
            hs.InteriorArea = Area
            hs.RoomTemperature = HeatingDesignTemperature
            hs.Volume = Volume
            If InfiltrationHeatloss IsNot Nothing AndAlso InfiltrationHeatloss.SensibleHeatloss IsNot Nothing Then hs.InfiltrationLoss = InfiltrationHeatloss.SensibleHeatloss
            If IsManualHeatloss Then
                hs.AdditionalLoss = ManualUnitHeatLoss * Area + m_AdditionalLoss
            Else
                hs.WallLoss = AboveGradeWallLoss + m_BasementAboveGradeWallLoss
                hs.DoorLoss = DoorLoss
                hs.WindowLoss = WindowLoss
                hs.SkylightLoss = SkylightLoss
                hs.FloorLoss = FloorLoss
                hs.CeilingLoss = CeilingLoss
                hs.BelowGradeWallLoss = BelowGradeWallLoss
                hs.AdditionalLoss = m_AdditionalLoss
            End If
            If HeatingType IsNot Nothing Then hs.HeatingTypeList.Add(HeatingType)
            If IsHeated AndAlso HeatingType IsNot Nothing Then
                Dim load = hs.TotalHeatloss
                Select Case HeatingType.ID
                    Case HeatingType.Radiant.ID
                        Dim supplemental = If(SupplementalHeat Is Nothing OrElse SupplementalHeat < UnitPower.Zero, UnitPower.Zero, SupplementalHeat)
                        If supplemental > load Then supplemental = load
                        hs.SupplementalHeating = supplemental
                        hs.OtherLoad = supplemental
                        hs.RadiantHeatingLoad = load - supplemental
                    Case HeatingType.ForcedAir.ID
                        hs.ForcedAirLoad = load
                    Case HeatingType.Baseboard.ID
                        hs.BaseBoardLoad = load
                    Case HeatingType.NotHeated.ID
                    Case Else
                        hs.OtherLoad = load
                End Select
            End If
            Return hs
        End Function
#End Region

    End Class

End Namespace
