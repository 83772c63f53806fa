' Builds a read-only heating summary for one zone, or for all of a document's zones, and picks its
' loader from the document type. HeatCAD documents are summed from heated rooms and their
' circuits. Other documents are summed from heated quick design areas and their floor panels. Each
' loader fills the measures and then derives the zone load as radiant load plus Supplemental, so
' the three supplemental loads must be set before that last step. The totals constructors label
' the row "Total", clear the room list and leave the zone load Nothing.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss
Imports Belderio.Units

Public Class ZoneSummary
#Region "Members"
    Private ReadOnly m_ZoneNumber As String
    Private ReadOnly m_Name As String
    Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
    Private m_Construction As String
    Private m_HeatingTypes As HeatingTypeCollection
    Private m_NumCircuits As String
    Private m_TubingLength As Measure(Of UnitLength) = UnitLength.Zero
    Private m_NumManifolds As Integer
    Private m_Flowrate As Measure(Of UnitVolumetricFlowRate) = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
    Private m_Headloss As Measure(Of UnitPressure) = 0 * UnitPressure.Psi
    Private m_RHLoad As Measure(Of UnitPower) = UnitPower.Zero
    Private m_BaseboardLoad As Measure(Of UnitPower) = UnitPower.Zero
    Private m_OtherLoad As Measure(Of UnitPower) = UnitPower.Zero
    Private m_TotalLoad As Measure(Of UnitPower) = UnitPower.Zero
    Private m_Total As Measure(Of UnitPower) = UnitPower.Zero
    Private m_ForcedAirLoad As Measure(Of UnitPower) = UnitPower.Zero
    ''' <summary>
    ''' Protected so ZoneSummaryView can show them as text. The per-zone LoopCAD path never assigns
    ''' m_RoomsString, so it stays Nothing there.
    ''' </summary>
    Protected m_HeatingTypesString As String
    Protected m_RoomsString As String
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds a per-zone summary. HeatCAD passes only the zone's heated rooms, while other document
    ''' types pass the zone itself so the quick area loop can filter on it.
    ''' </summary>
    Public Sub New(zone As Zone)

        m_Name = zone.Name
        m_ZoneNumber = zone.Number

        If zone.Document.DocumentType = DocumentType.HeatCAD Then
            Me.LoadHeatCADSummary(zone.Rooms.HeatedRooms, zone.Circuits)
        Else
            Me.LoadLoopCADZoneSummary(zone.Document, zone)
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the zone-collection constructor, so a document summary is the same totals row.
    ''' </summary>
    Public Sub New(document As CADDocument)
        Me.New(document.Zones)
    End Sub

    ''' <summary>
    ''' Builds a totals row over all zones of the collection's document.
    ''' </summary>
    Public Sub New(zones As DocumentZoneCollection)

        m_Name = String.Empty
        m_ZoneNumber = "Total"

        If zones.Document.DocumentType = DocumentType.HeatCAD Then
            Me.LoadHeatCADSummary(zones.Rooms.HeatedRooms, zones.Circuits)
            ' Cleared after loading because LoadHeatCADSummary fills it with the room names, and a
            ' totals row shows none.
            m_RoomsString = String.Empty
        Else
            ' Passing Nothing as the target makes the quick area filter accept every heated area
            ' in every floorplan.
            Me.LoadLoopCADZoneSummary(zones.Document, Nothing)
            m_RoomsString = String.Empty
        End If

        ' Discards the zone load the loader just computed, so ZoneLoad is Nothing for a totals row
        ' and the view prints a dash.
        m_Total = Nothing
    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property ZoneNumber As String
        Get
            Return m_ZoneNumber
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return m_Name
        End Get
    End Property

    Public ReadOnly Property Area As Measure(Of UnitArea)
        Get
            Return m_Area
        End Get
    End Property

    Public ReadOnly Property Construction As String
        Get
            Return m_Construction
        End Get
    End Property

    Public ReadOnly Property HeatingTypes As HeatingTypeCollection
        Get
            Return m_HeatingTypes
        End Get
    End Property

    Public ReadOnly Property NumCircuits As Integer
        Get
            Return m_NumCircuits
        End Get
    End Property

    Public ReadOnly Property TubingLength As Measure(Of UnitLength)
        Get
            Return m_TubingLength
        End Get
    End Property

    Public ReadOnly Property NumManifolds As Integer
        Get
            Return m_NumManifolds
        End Get
    End Property

    Public ReadOnly Property Flowrate As Measure(Of UnitVolumetricFlowRate)
        Get
            Return m_Flowrate
        End Get
    End Property

    Public ReadOnly Property Headloss As Measure(Of UnitPressure)
        Get
            Return m_Headloss
        End Get
    End Property

    Public ReadOnly Property RHLoad As Measure(Of UnitPower)
        Get
            Return m_RHLoad
        End Get
    End Property

    Public ReadOnly Property OtherLoad As Measure(Of UnitPower)
        Get
            Return m_OtherLoad
        End Get
    End Property

    Public ReadOnly Property BaseBoardLoad As Measure(Of UnitPower)
        Get
            Return m_BaseboardLoad
        End Get
    End Property

    Public ReadOnly Property ForcedAirLoad As Measure(Of UnitPower)
        Get
            Return m_ForcedAirLoad
        End Get
    End Property

    ''' <summary>
    ''' Sum of the three non-radiant loads. For example, forced air 2,000 + baseboard 1,500 + other
    ''' 500 Btu/h gives 4,000 Btu/h. Both loaders read it when deriving m_Total, so they must assign
    ''' these three fields first.
    ''' </summary>
    Public ReadOnly Property Supplemental As Measure(Of UnitPower)
        Get
            Return m_ForcedAirLoad + m_BaseboardLoad + m_OtherLoad
        End Get
    End Property

    Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
        Get
            Return m_TotalLoad
        End Get
    End Property

    Public ReadOnly Property ZoneLoad As Measure(Of UnitPower)
        Get
            Return m_Total
        End Get
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Walks every floorplan's quick design areas and keeps the heated ones. When targetZone is
    ''' given, an area is kept only if its Zone is that same object; when targetZone is Nothing,
    ''' every heated area is kept. It accumulates their heat loss summaries and floor panels, then
    ''' copies the results into the fields.
    ''' </summary>
    Private Sub LoadLoopCADZoneSummary(cadDoc As CADDocument, targetZone As Zone)

        Dim zoneHeatloss As New HeatLoss.HeatlossSummary
        Dim quickPanels As New QuickHeatedPanelCollection

        For Each floorplan In cadDoc.Floorplans
            For Each quickArea As QuickDesignArea In floorplan.QuickDesignAreas
                If quickArea.IsHeated Then
                    If (quickArea.Zone Is targetZone) Or (targetZone Is Nothing) Then
                        zoneHeatloss.Add(quickArea.GetHeatlossSummary)
                        quickPanels.Add(quickArea.FloorHeatingPanel)
                    End If
                End If
            Next
        Next

        m_TotalLoad = zoneHeatloss.TotalLoad
        m_Area = zoneHeatloss.Area
        m_HeatingTypesString = zoneHeatloss.HeatingType
        m_HeatingTypes = zoneHeatloss.HeatingTypeList
        m_OtherLoad = zoneHeatloss.OtherLoad
        m_BaseboardLoad = zoneHeatloss.BaseBoardLoad

        m_TubingLength = quickPanels.TotalTubingLength
        m_Flowrate = quickPanels.TotalFlow()
        ' Head loss is the largest panel value including the manifold rather than a sum, while
        ' flow and tubing length are totals.
        m_Headloss = quickPanels.MaxHeadLossIncludingManifold()
        m_NumCircuits = quickPanels.CircuitCount
        m_NumManifolds = quickPanels.ManifoldIDs.Count
        ' Construction is looked up by zone ID over all quick areas, heated or not, unlike the
        ' filter above.
        m_Construction = GetZoneConstruction(targetZone)
        m_ForcedAirLoad = zoneHeatloss.ForcedAirLoad

        ' Radiant load comes from the panels, while total load comes from the heat loss summaries,
        ' so the two can differ.
        m_RHLoad = quickPanels.TotalRadiantLoad
        m_Total = m_RHLoad + Supplemental
    End Sub

    ''' <summary>
    ''' Area, total load and forced-air load come from the collection's combined summary. Other and
    ''' baseboard loads are re-summed room by room.
    ''' </summary>
    Private Sub LoadHeatCADSummary(roomCollection As RoomCollection, circuitsCollection As CircuitsCollection)

        Dim zoneHeatloss As HeatLoss.HeatlossSummary = roomCollection.GetHeatlossSummary
        m_TotalLoad = zoneHeatloss.TotalLoad
        m_Area = zoneHeatloss.Area
        m_HeatingTypesString = zoneHeatloss.HeatingType
        m_HeatingTypes = zoneHeatloss.HeatingTypeList
        m_OtherLoad = GetOtherLoad(roomCollection)
        m_RoomsString = roomCollection.Names
        m_BaseboardLoad = GetBaseboardLoad(roomCollection)
        m_TubingLength = circuitsCollection.TotalLength
        m_Flowrate = circuitsCollection.TotalFlow
        m_Headloss = circuitsCollection.MaxHeadlossToSupply
        m_NumCircuits = circuitsCollection.Count
        m_NumManifolds = circuitsCollection.Manifolds.Count
        m_Construction = GetZoneConstruction(roomCollection)
        m_ForcedAirLoad = zoneHeatloss.ForcedAirLoad

        ' Circuit load is used only when it exists, is not above the rooms' total load, and at
        ' least one circuit exists; otherwise the radiant rooms' loads are summed. For example,
        ' with rooms totalling 20,000 Btu/h, circuits reporting 18,000 give 18,000, while circuits
        ' reporting 22,000 fall back to the room sum.
        If circuitsCollection.TotalLoad Is Nothing Then
            m_RHLoad = GetRHLoad(roomCollection)
        Else
            If (circuitsCollection.TotalLoad > m_TotalLoad) Or (circuitsCollection.Count = 0) Then
                m_RHLoad = GetRHLoad(roomCollection)
            Else
                m_RHLoad = circuitsCollection.TotalLoad
            End If
        End If

        m_Total = m_RHLoad + Supplemental

    End Sub

    ''' <summary>
    ''' Returns the first room's construction when every room matches it, "multiple" at the first
    ''' mismatch, and "N/A" for an empty collection. The loop rechecks the first room, which always
    ''' matches.
    ''' </summary>
    Private Function GetZoneConstruction(roomCollection As RoomCollection) As String
        Dim constructions As String = String.Empty

        If roomCollection.Count > 0 Then
            constructions = RoomSummary.GetConstruction(roomCollection(0))

            For Each currentRoom In roomCollection
                If constructions <> RoomSummary.GetConstruction(currentRoom) Then
                    Return "multiple"
                End If
            Next

            Return constructions
        End If

        Return "N/A"

    End Function

    ''' <summary>
    ''' Returns an empty string for a totals row, where targetZone is Nothing. It returns "Multiple"
    ''' as soon as two matching areas differ in structure description, and otherwise the shared
    ''' description. A zone with no quick areas also gives an empty string.
    ''' </summary>
    Private Function GetZoneConstruction(targetZone As Zone) As String

        Dim zoneConstruction As String = String.Empty
        If targetZone Is Nothing Then Return ""

        For Each floorplan In targetZone.Document.Floorplans
            For Each quickArea As QuickDesignArea In floorplan.QuickDesignAreas
                ' Matches by ID rather than by reference, and includes unheated areas.
                If quickArea.Zone.ID = targetZone.ID Then
                    If zoneConstruction = String.Empty Then
                        zoneConstruction = GetDescription(quickArea.StructureType)
                    Else
                        If (zoneConstruction <> GetDescription(quickArea.StructureType)) Then
                            Return "Multiple"
                        End If
                    End If
                End If
            Next
        Next

        Return zoneConstruction

    End Function

    ''' <summary>
    ''' Sums the total loads of rooms whose HeatingType is the Radiant instance, compared by
    ''' reference. It starts at 0 Btu/h, so a collection with no radiant rooms gives zero.
    ''' </summary>
    Private Function GetRHLoad(roomCollection As RoomCollection) As Measure(Of UnitPower)
        Dim radiantLoad As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        For Each currentRoom As Room In roomCollection
            If currentRoom.HeatingType Is HeatingType.Radiant Then
                radiantLoad += currentRoom.GetHeatlossSummary.TotalLoad
            End If
        Next

        Return radiantLoad
    End Function

    ''' <summary>
    ''' Adds each room's own summary other load to a zero start, so an empty collection yields 0
    ''' Btu/h.
    ''' </summary>
    Private Function GetOtherLoad(roomCollection As RoomCollection) As Measure(Of UnitPower)
        Dim totalOther As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        For Each currentRoom As Room In roomCollection

            Dim summary = currentRoom.GetHeatlossSummary
            totalOther += summary.OtherLoad

        Next

        Return totalOther
    End Function

    ''' <summary>
    ''' Uses the same per-room summation as GetOtherLoad, but for baseboard load.
    ''' </summary>
    Private Function GetBaseboardLoad(roomCollection As RoomCollection) As Measure(Of UnitPower)
        Dim baseboadLoad As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        For Each currentRoom As Room In roomCollection

            Dim summary = currentRoom.GetHeatlossSummary
            baseboadLoad += summary.BaseBoardLoad

        Next

        Return baseboadLoad
    End Function
#End Region

End Class
