' Captures a read-only snapshot of a room's heat-loss, panel and circuit figures for display,
' built from either a drawn Room or a QuickDesignArea. Each constructor reads the room's heat-loss
' summary, floor panel and circuits once and copies the values into private fields, so the
' properties only return those copies and later edits to the room appear only in a newly built
' RoomSummary. Private helpers turn room state into text, such as the space above and below and
' the tube sizes, or into derived amounts such as floor back loss and unheated area. For a Room,
' circuits come from the default property, which scans the document; for a QuickDesignArea,
' Circuits is left Nothing and QuickDesignCircuits holds the panel's circuits.
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units
Imports Belderio.Radiant

Public Class RoomSummary
    Private _additionalLoss As Measure(Of UnitPower)
    Private _avgSpacing As Measure(Of UnitLength)
    Private _baseBoardLoad As Measure(Of UnitPower)
    Private _ceilingHeight As Measure(Of UnitLength)
    Private _ceilingLoad As Measure(Of UnitPower)
    ''' <summary>
    ''' Only one of this and _quickDesignCircuits is filled: the Room constructor sets this field,
    ''' and the QuickDesignArea constructor sets it to Nothing.
    ''' </summary>
    Private _circuits As CircuitsCollection
    Private _quickDesignCircuits As QuickCircuitsCollection
    Private _componentLoss As Measure(Of UnitPower)
    Private _exposedPerimeter As Measure(Of UnitLength)
    Private _floorArea As Measure(Of UnitArea)
    Private _floorConstruction As String
    Private _floorCoverRv As Measure(Of UnitRValue)
    Private _forcedAirLoad As Measure(Of UnitPower)
    Private _heatingType As String
    Private _heatingTypeAbr As String
    Private _infiltrationLoss As Measure(Of UnitPower)
    Private _netHeatedArea As Measure(Of UnitArea)
    Private _netRoomLoad As Measure(Of UnitPower)
    Private _netUpwardLoad As Measure(Of UnitPower)
    Private _numberOfCircuits As Integer
    Private _otherLoads As Measure(Of UnitPower)
    Private _recoveredFloorLoss As Measure(Of UnitPower)
    Private _requiredDesignLoad As Measure(Of UnitPower)
    Private _requiredSupplyTemp As Measure(Of UnitTemperature)
    Private _roomName As String
    Private _roomTemp As Measure(Of UnitTemperature)
    Private _spaceAbove As String
    Private _spaceBelow As String
    Private _spacingList As String
    Private _supplementalHeatingLoad As Measure(Of UnitPower)
    Private _supplementalHeatingType As String
    Private _surfaceTemp As Measure(Of UnitTemperature)
    Private _totalArea As Measure(Of UnitArea)
    Private _totalCircuitLength As Measure(Of UnitLength)
    Private _totalFloorBackLoss As Measure(Of UnitPower)
    Private _totalRadiantLoad As Measure(Of UnitPower)
    Private _totalRoomLoad As Measure(Of UnitPower)
    Private _totalRoomLoss As Measure(Of UnitPower)
    Private _totalTubelLength As Measure(Of UnitLength)
    Private _tubeSize As String
    Private _unheatedArea As Measure(Of UnitArea)
    Private _unitHeatloss As Measure(Of UnitPowerFlux)
    Private _volume As Measure(Of UnitVolume)
    Private _zoneNumber As String

    ''' <summary>
    ''' Properties read through the With block come from a single GetHeatlossSummary result; the
    ''' other values are read from the room and its FloorRadiantPanel.
    ''' </summary>
    Public Sub New(roomForSummary As Room)
        With roomForSummary.GetHeatlossSummary
            Me._additionalLoss = .AdditionalLoss                                            'ROOM INFORMATION
            Me._avgSpacing = roomForSummary.FloorRadiantPanel.TubeSpacingAverage
            Me._baseBoardLoad = .BaseBoardLoad
            Me._ceilingHeight = roomForSummary.CeilingHeight
            Me._ceilingLoad = .CeilingLoss
            ' Me(roomForSummary) calls the default property GetRoomCircuits, which scans the whole
            ' document. It has to run before the circuit count, the total circuit length and
            ' SetTubeSize, which all read _circuits.
            Me._circuits = Me(roomForSummary)
            Me._componentLoss = .TotalComponentLoad
            Me._exposedPerimeter = roomForSummary.TotalWallExposeLength
            Me._floorArea = .InteriorArea
            Me._floorConstruction = GetConstruction(roomForSummary)
            Me._floorCoverRv = roomForSummary.FloorCovering.Rv
            Me._heatingType = roomForSummary.HeatingType.Name
            Me._heatingTypeAbr = .HeatingType
            Me._infiltrationLoss = .InfiltrationLoss
            Me._netHeatedArea = roomForSummary.FloorRadiantPanel.HeatedArea
            Me._netUpwardLoad = .RadiantHeatingLoadIntoRoom
            Me._numberOfCircuits = Me._circuits.Count
            Me._otherLoads = .OtherLoad
            Me._recoveredFloorLoss = .RecoveredPanelLoss
            Me._requiredDesignLoad = .TotalHeatloss
            Me._requiredSupplyTemp = roomForSummary.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp
            Me._roomName = roomForSummary.Name
            Me._roomTemp = .RoomTemperature
            Me._spaceAbove = GetSpaceAbove(roomForSummary)
            Me._spaceBelow = GetSpaceBelow(roomForSummary)
            Me._spacingList = roomForSummary.FloorRadiantPanel.TubeSpacingList(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
            Me._supplementalHeatingType = roomForSummary.SecondaryHeatingType.Name
            Me._supplementalHeatingLoad = .SupplementalHeating
            Me._surfaceTemp = roomForSummary.FloorRadiantPanel.Heating_RequiredSurfaceTemp
            Me._totalArea = .Area
            Me._totalCircuitLength = Me._circuits.TotalLength
            ' GetHeatlossSummary is called again here, not taken from the With target.
            Me._totalFloorBackLoss = GetSelectedFloorLoad(roomForSummary.GetHeatlossSummary)
            Me._totalRadiantLoad = .RadiantHeatingLoad
            Me._totalRoomLoad = .TotalLoad
            ' Recovered panel loss is taken off the total load; for example, 5000 W total with 400
            ' W recovered gives 4600 W.
            Me._totalRoomLoss = .TotalLoad - .RecoveredPanelLoss
            ' The net room load is a plain copy of the total load, not the reduced value computed
            ' on the line above.
            Me._netRoomLoad = Me._totalRoomLoad
            ' The length of the heating segments is converted from world units through the room's
            ' floorplan before it is stored.
            Me._totalTubelLength = roomForSummary.Floorplan.ConvertFromWorld(roomForSummary.FloorRadiantPanel.CircuitSegments.TotalHeatingLength)
            Me._unheatedArea = GetUnheatedArea(roomForSummary)
            Me._unitHeatloss = .RadiantHeatingLoadUnit
            Me._volume = .Volume
            Me._zoneNumber = CStr(roomForSummary.ZoneNumber)
            ' Uses the overload with no parameters, which reads the circuits filled in above.
            Me.SetTubeSize()
            Me._forcedAirLoad = .ForcedAirLoad
        End With
    End Sub
    ''' <summary>
    ''' Mirrors the Room constructor, but takes spacing, areas, temperatures and circuit data from
    ''' FloorHeatingPanel instead of a drawn radiant panel and document circuits.
    ''' </summary>
    Public Sub New(roomForSummary As QuickDesignArea)
        With roomForSummary.GetHeatlossSummary
            Me._additionalLoss = .AdditionalLoss                                            'ROOM INFORMATION
            Me._avgSpacing = roomForSummary.FloorHeatingPanel.Spacing
            Me._baseBoardLoad = .BaseBoardLoad
            Me._ceilingHeight = roomForSummary.Height
            Me._ceilingLoad = .CeilingLoss
            ' Leaves Circuits returning Nothing for quick-design summaries; callers must read
            ' QuickDesignCircuits instead.
            Me._circuits = Nothing
            Me._quickDesignCircuits = roomForSummary.FloorHeatingPanel.Circuits
            Me._componentLoss = .TotalComponentLoad
            Me._exposedPerimeter = roomForSummary.ExposedWallLength
            Me._floorArea = .InteriorArea
            Me._floorConstruction = GetConstruction(roomForSummary)
            Me._floorCoverRv = roomForSummary.FloorCovering.Rv
            Me._heatingType = roomForSummary.HeatingType.Name
            Me._heatingTypeAbr = .HeatingType
            Me._infiltrationLoss = .InfiltrationLoss
            Me._netHeatedArea = roomForSummary.FloorHeatingPanel.ActivePanelHeatingArea
            Me._netUpwardLoad = .RadiantHeatingLoadIntoRoom
            Me._numberOfCircuits = roomForSummary.FloorHeatingPanel.Circuits.Count
            Me._otherLoads = .OtherLoad
            Me._recoveredFloorLoss = .RecoveredPanelLoss
            Me._requiredDesignLoad = .TotalHeatloss
            Me._requiredSupplyTemp = roomForSummary.FloorHeatingPanel.RequiredSupplyWaterTemp
            Me._roomName = roomForSummary.Name
            Me._roomTemp = .RoomTemperature
            Me._spaceAbove = GetSpaceAbove(roomForSummary)
            Me._spaceBelow = GetSpaceBelow(roomForSummary)
            Me._spacingList = roomForSummary.FloorHeatingPanel.Circuits.SpacingList(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
            Me._supplementalHeatingType = roomForSummary.SecondaryHeatingType.Name
            Me._supplementalHeatingLoad = .SupplementalHeating
            Me._surfaceTemp = roomForSummary.FloorHeatingPanel.RequiredSurfaceTemp
            Me._totalArea = .Area
            ' Circuit length here is the collection's TotalLength, while tube length below uses
            ' TotalLengthInPanel, so the two properties can differ.
            Me._totalCircuitLength = roomForSummary.FloorHeatingPanel.Circuits.TotalLength
            Me._totalFloorBackLoss = GetSelectedFloorLoad(roomForSummary.GetHeatlossSummary)
            Me._totalRadiantLoad = .RadiantHeatingLoad
            Me._totalRoomLoad = .TotalLoad
            Me._totalRoomLoss = .TotalLoad - .RecoveredPanelLoss
            Me._netRoomLoad = Me._totalRoomLoad
            Me._totalTubelLength = roomForSummary.FloorHeatingPanel.Circuits.TotalLengthInPanel
            Me._unheatedArea = GetUnheatedArea(roomForSummary)
            Me._unitHeatloss = .RadiantHeatingLoadUnit
            Me._volume = .Volume
            Me._zoneNumber = CStr(roomForSummary.ZoneNumber)
            ' The quick-design overload takes one tube type from the panel instead of walking
            ' circuits.
            Me.SetTubeSize(roomForSummary)
            Me._forcedAirLoad = .ForcedAirLoad
        End With
    End Sub


    ''' <summary>
    ''' Returns text only for an exposed floor whose exposed gross area is over 0.01 ft², so areas
    ''' that small count as no exposure. With a floorplan below, the result is
    ''' "FloorplanName/SpaceName", for example "Level 1/Garage"; without one it is just the space
    ''' name. Every other case gives an empty string.
    ''' </summary>
    Private Function GetSpaceBelow(room As Room) As String
        If room.StructureType = FloorplanStructureType.ExposedFloor Then
            If (room.ExposedGrossArea > (0.01 * UnitArea.Feet2)) Then
                If room.Floorplan.FloorplanBelow Is Nothing Then
                    Return room.ExposedSpaceBelow.Name
                Else
                    Return room.Floorplan.FloorplanBelow.Name & "/" & room.ExposedSpaceBelow.Name
                End If
            Else
                Return String.Empty
            End If
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Same rules as the Room overload, but it tests the area's whole Area instead of an exposed
    ''' gross area.
    ''' </summary>
    Private Function GetSpaceBelow(quickDesignArea As QuickDesignArea) As String
        If quickDesignArea.StructureType = FloorplanStructureType.ExposedFloor Then
            If (quickDesignArea.Area > (0.01 * UnitArea.Feet2)) Then
                If quickDesignArea.Floorplan.FloorplanBelow Is Nothing Then
                    Return quickDesignArea.ExposedSpaceBelow.Name
                Else
                    Return quickDesignArea.Floorplan.FloorplanBelow.Name & "/" & quickDesignArea.ExposedSpaceBelow.Name
                End If
            Else
                Return String.Empty
            End If
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns "Heated" when the space above is heated and no floorplan lies above, the name of the
    ''' floorplan above when one exists, and "Not Heated" otherwise.
    ''' </summary>
    Private Function GetSpaceAbove(room As Room) As String
        If room.SpaceAboveHeated Then
            If room.Floorplan.FloorplanAbove Is Nothing Then
                Return "Heated"
            Else
                Return room.Floorplan.FloorplanAbove.Name
            End If
        Else
            Return "Not Heated"
        End If
    End Function

    ''' <summary>
    ''' Same three outcomes as the Room overload, read from the quick-design area's own flags and
    ''' floorplan.
    ''' </summary>
    Private Function GetSpaceAbove(quickDesignArea As QuickDesignArea) As String
        If quickDesignArea.SpaceAboveHeated Then
            If quickDesignArea.Floorplan.FloorplanAbove Is Nothing Then
                Return "Heated"
            Else
                Return quickDesignArea.Floorplan.FloorplanAbove.Name
            End If
        Else
            Return "Not Heated"
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing for summaries built from a QuickDesignArea.
    ''' </summary>
    Friend ReadOnly Property Circuits As CircuitsCollection
        Get
            Return _circuits
        End Get
    End Property
    Friend ReadOnly Property QuickDesignCircuits As QuickCircuitsCollection
        Get
            Return _quickDesignCircuits
        End Get
    End Property
    ''' <summary>
    ''' Floor back loss is the sum of floor loss and floor panel loss; for example, 300 W plus 150 W
    ''' gives 450 W.
    ''' </summary>
    Private Function GetSelectedFloorLoad(summary As HeatlossSummary) As Measure(Of UnitPower)
        Return summary.FloorLoss + summary.FloorPanelLoss
    End Function
    ''' <summary>
    ''' Interior area minus the panel's heated area; for example, 200 ft² minus 170 ft² gives 30
    ''' ft². Nothing clamps the result, so a heated area larger than the interior area gives a
    ''' negative value.
    ''' </summary>
    Private Function GetUnheatedArea(room As Room) As Measure(Of UnitArea)
        Return room.InteriorArea - room.FloorRadiantPanel.HeatedArea
    End Function
    ''' <summary>
    ''' Uses the area's whole Area minus the panel's tubing area, instead of interior and heated
    ''' areas.
    ''' </summary>
    Private Function GetUnheatedArea(quickDesignArea As QuickDesignArea) As Measure(Of UnitArea)
        Return quickDesignArea.Area - quickDesignArea.FloorHeatingPanel.TubingArea
    End Function

    ''' <summary>
    ''' Returns the radiant panel structure name when the room is heated with radiant heat or is
    ''' radiantly cooled; every other case gives StructureTypeText. Because VB's Or does not
    ''' short-circuit, both operands are evaluated each time. The method is Shared, so it can be
    ''' called without building a summary.
    ''' </summary>
    Public Shared Function GetConstruction(rm As Room) As String
        If rm.IsHeated Or rm.IsRadiantCooling Then
            If rm.HeatingType Is Global.Belderio.HeatLoss.HeatingType.Radiant Or rm.IsRadiantCooling Then
                Return rm.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
            Else
                Return rm.StructureTypeText
            End If
        Else
            Return rm.StructureTypeText
        End If
    End Function
    ''' <summary>
    ''' Has no radiant-cooling branch, and when no radiant panel applies it falls back to the enum
    ''' description of StructureType instead of a text property.
    ''' </summary>
    Public Shared Function GetConstruction(rm As QuickDesignArea) As String
        If rm.IsHeated Then
            If rm.HeatingType Is Global.Belderio.HeatLoss.HeatingType.Radiant Then
                Return rm.FloorHeatingPanel.RadiantPanel.PanelStructure.Name
            Else
                Return Global.Belderio.EnumHelper.EnumHelper.GetDescription(rm.StructureType)
            End If
        Else
            Return Global.Belderio.EnumHelper.EnumHelper.GetDescription(rm.StructureType)
        End If
    End Function
    ''' <summary>
    ''' Being the Default property, it is what Me(room) calls. It walks every Circuit entity in
    ''' rm.Document and keeps those whose RoomsServed contains rm, so a circuit serving several
    ''' rooms appears in each of their collections. Each call builds a new collection, which is
    ''' empty when no circuit serves the room.
    ''' </summary>
    Default Public ReadOnly Property GetRoomCircuits(rm As Room) As CircuitsCollection
        Get
            Dim circuits As New CircuitsCollection
            For Each cir As Circuit In rm.Document.GetEntitiesByType(GetType(Circuit))
                If cir.RoomsServed.Contains(rm) Then circuits.Add(cir)
            Next
            Return circuits                 ' return list of circuit within room
        End Get
    End Property

    ''' <summary>
    ''' For each circuit, searches the provider's tube types for a matching ID and collects the
    ''' distinct nominal sizes, then sorts them and stores the collection's text. A circuit whose
    ''' TubeTypeID matches no tube type adds nothing. It needs _circuits to be set first.
    ''' </summary>
    Private Sub SetTubeSize()        'find all the tube sizes that are in this room
        Dim tubeSizeList As New NominalPipeSizeCollection()
        For Each circuit In Me._circuits
            For Each s In LoopCADAddOnBase.RadiantProvider.TubeTypes
                If s.ID = circuit.TubeTypeID Then
                    ' Adds each nominal size once; for example, three circuits using two sizes
                    ' leave two entries.
                    If tubeSizeList.Contains(s.NominalSize) = False Then
                        tubeSizeList.Add(s.NominalSize)
                    End If
                End If
            Next
        Next
        tubeSizeList.Sort()
        Me._tubeSize = tubeSizeList.ToString
    End Sub
    ''' <summary>
    ''' Adds the single size found by passing the panel's TubeTypeID to TubeTypes, so there is
    ''' nothing to remove as a duplicate or to sort.
    ''' </summary>
    Private Sub SetTubeSize(quickDesignArea As QuickDesignArea)        'find all the tube sizes that are in this room
        Dim tubeSizeList As New NominalPipeSizeCollection()
        tubeSizeList.Add(LoopCADAddOnBase.RadiantProvider.TubeTypes(quickDesignArea.FloorHeatingPanel.TubeTypeID).NominalSize)
        Me._tubeSize = tubeSizeList.ToString
    End Sub
    Public ReadOnly Property TotalArea As Measure(Of UnitArea)
        Get
            Return _totalArea
        End Get
    End Property

    Public ReadOnly Property CeilingHeight As Measure(Of UnitLength)
        Get
            Return _ceilingHeight
        End Get
    End Property

    Public ReadOnly Property Volume As Measure(Of UnitVolume)
        Get
            Return _volume
        End Get
    End Property

    Public ReadOnly Property ExposedPerimeter As Measure(Of UnitLength)
        Get
            Return _exposedPerimeter
        End Get
    End Property

    Public ReadOnly Property RoomTemperature As Measure(Of UnitTemperature)
        Get
            Return _roomTemp
        End Get
    End Property

    Public ReadOnly Property SpaceAbove As String
        Get
            Return _spaceAbove
        End Get
    End Property

    Public ReadOnly Property SpaceBelow As String
        Get
            Return _spaceBelow
        End Get
    End Property

    Public ReadOnly Property InfiltrationLoss As Measure(Of UnitPower)
        Get
            Return _infiltrationLoss
        End Get
    End Property

    Public ReadOnly Property TotalFloorBackLoss As Measure(Of UnitPower)
        Get
            Return _totalFloorBackLoss
        End Get
    End Property

    Public ReadOnly Property RecoveredFloorLoss As Measure(Of UnitPower)
        Get
            Return _recoveredFloorLoss
        End Get
    End Property

    Public ReadOnly Property CeilingLoad As Measure(Of UnitPower)
        Get
            Return _ceilingLoad
        End Get
    End Property

    Public ReadOnly Property OtherLoads As Measure(Of UnitPower)
        Get
            Return _otherLoads
        End Get
    End Property

    Public ReadOnly Property BaseBoardLoad As Measure(Of UnitPower)
        Get
            Return _baseBoardLoad
        End Get
    End Property

    Public ReadOnly Property ComponentLoss As Measure(Of UnitPower)
        Get
            Return _componentLoss
        End Get
    End Property

    Public ReadOnly Property AdditionalLoss As Measure(Of UnitPower)
        Get
            Return _additionalLoss
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as TotalRoomLoad, because the constructor copies it over.
    ''' </summary>
    Public ReadOnly Property NetRoomLoad As Measure(Of UnitPower)
        Get
            Return _netRoomLoad
        End Get
    End Property

    ''' <summary>
    ''' Total load minus recovered panel loss, as computed in the constructor.
    ''' </summary>
    Public ReadOnly Property TotalRoomLoss As Measure(Of UnitPower)
        Get
            Return _totalRoomLoss
        End Get
    End Property

    Public ReadOnly Property TotalRoomLoad As Measure(Of UnitPower)
        Get
            Return _totalRoomLoad
        End Get
    End Property

    Public ReadOnly Property HeatingType As String
        Get
            Return _heatingType
        End Get
    End Property

    Public ReadOnly Property FloorArea As Measure(Of UnitArea)
        Get
            Return _floorArea
        End Get
    End Property

    Public ReadOnly Property UnheatedArea As Measure(Of UnitArea)
        Get
            Return _unheatedArea
        End Get
    End Property

    Public ReadOnly Property NetHeatedArea As Measure(Of UnitArea)
        Get
            Return _netHeatedArea
        End Get
    End Property

    Public ReadOnly Property FloorCoverRv As Measure(Of UnitRValue)
        Get
            Return _floorCoverRv
        End Get
    End Property

    ''' <summary>
    ''' Declared as Object, but it always holds the String returned by GetConstruction.
    ''' </summary>
    Public ReadOnly Property FloorConstruction As Object
        Get
            Return _floorConstruction
        End Get
    End Property

    Public ReadOnly Property SupplementalHeatingType As String
        Get
            Return _supplementalHeatingType
        End Get
    End Property

    Public ReadOnly Property SupplementalHeatingLoad As Measure(Of UnitPower)
        Get
            Return _supplementalHeatingLoad
        End Get
    End Property

    Public ReadOnly Property RequiredSupplyTemp As Measure(Of UnitTemperature)
        Get
            Return _requiredSupplyTemp
        End Get
    End Property

    Public ReadOnly Property SurfaceTemp As Measure(Of UnitTemperature)
        Get
            Return _surfaceTemp
        End Get
    End Property

    Public ReadOnly Property RequiredDesignLoad As Measure(Of UnitPower)
        Get
            Return _requiredDesignLoad
        End Get
    End Property

    Public ReadOnly Property NetUpwardLoad As Measure(Of UnitPower)
        Get
            Return _netUpwardLoad
        End Get
    End Property

    Public ReadOnly Property TotalRadiantLoad As Measure(Of UnitPower)
        Get
            Return _totalRadiantLoad
        End Get
    End Property

    Public ReadOnly Property TotalCircuitLength As Measure(Of UnitLength)
        Get
            Return _totalCircuitLength
        End Get
    End Property

    Public ReadOnly Property NumberOfCircuits As Integer
        Get
            Return _numberOfCircuits
        End Get
    End Property

    Public ReadOnly Property ZoneNumber As String
        Get
            Return _zoneNumber
        End Get
    End Property

    Public ReadOnly Property RoomName As String
        Get
            Return _roomName
        End Get
    End Property

    ''' <summary>
    ''' Comes from TubeSpacingAverage for a Room and from the panel's Spacing for a QuickDesignArea.
    ''' </summary>
    Public ReadOnly Property AvgSpacing As Measure(Of UnitLength)
        Get
            Return Me._avgSpacing
        End Get
    End Property

    Public ReadOnly Property SpacingList As String
        Get
            Return _spacingList
        End Get
    End Property

    Public ReadOnly Property TubeSize As String
        Get
            Return _tubeSize
        End Get
    End Property

    ''' <summary>
    ''' For a Room this is the converted length of the heating segments; for a QuickDesignArea it is
    ''' the circuits' TotalLengthInPanel.
    ''' </summary>
    Public ReadOnly Property TotalTubeLength As Measure(Of UnitLength)
        Get
            Return Me._totalTubelLength
        End Get
    End Property

    Public ReadOnly Property HeatingTypeAbr As String
        Get
            Return _heatingTypeAbr
        End Get
    End Property

    ''' <summary>
    ''' Returns the heat-loss summary's RadiantHeatingLoadUnit, stored under the _unitHeatloss
    ''' field.
    ''' </summary>
    Public ReadOnly Property UnitLoad As Measure(Of UnitPowerFlux)
        Get
            Return _unitHeatloss
        End Get
    End Property

    Public ReadOnly Property ForcedAirLoad As Measure(Of UnitPower)
        Get
            Return _forcedAirLoad
        End Get
    End Property
End Class
