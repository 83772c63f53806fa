Imports Belderio.HeatLoss
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD
Imports Belderio.CAD.Document.QAQCUtility
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
''' A data object to contain the summary information on building room
''' </summary>
Public Class FloorplanSummary

    ''' <summary>
    ''' Constructor. Accepts an active floorplan so 
    ''' </summary>
    ''' <param name="floorplanForSummary"></param>
    Public Sub New(floorplanForSummary As FloorplanDrawing)
        Me.LoadSummary(floorplanForSummary.GetHeatlossSummary)
    End Sub

    ''' <summary>
    ''' Constructor. Accepts an active CAD Document to create summary for all elements in CADDocument
    ''' </summary>
    ''' <param name="document"></param>
    Public Sub New(document As CADDocument)
        Me.LoadSummary(document.GetHeatlossSummary)
    End Sub

    ''' <summary>
    ''' Copies every figure once from the heat-loss summary. It runs only from the constructors, so
    ''' later drawing changes need a new summary object.
    ''' </summary>
    Private Sub LoadSummary(heatlossSummary As Heatloss.HeatlossSummary)
        m_name = heatlossSummary.Name
        m_area = heatlossSummary.Area
        m_heatingTypeCollection = heatlossSummary.HeatingTypeList
        m_heatingTypeString = heatlossSummary.HeatingType
        m_roomTemperature = heatlossSummary.RoomTemperature
        m_wallLoss = heatlossSummary.WallLoss
        m_doorLoss = heatlossSummary.DoorLoss
        m_windowLoss = heatlossSummary.WindowLoss
        m_skylightLoss = heatlossSummary.SkylightLoss
        m_floorLoss = heatlossSummary.FloorLoss
        m_ceilingLoss = heatlossSummary.CeilingLoss
        m_infiltrationLoss = heatlossSummary.InfiltrationLoss
        m_additionalLoss = heatlossSummary.AdditionalLoss
        m_totalHeatLoss = heatlossSummary.TotalHeatloss
        m_unitLoss = heatlossSummary.UnitLoss


    End Sub

#Region "Public properties to access Summary data"
    ''' <summary>
    ''' Area Name
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return m_name
        End Get
    End Property

    ''' <summary>
    ''' Area 
    ''' </summary>
    Public ReadOnly Property Area As Measure(Of UnitArea)
        Get
            Return m_area
        End Get
    End Property

    ''' <summary>
    ''' All Heating Types Available in the Room
    ''' </summary>
    Public ReadOnly Property HeatingTypes As HeatingTypeCollection
        Get
            Return m_heatingTypeCollection
        End Get
    End Property

    ''' <summary>
    ''' Room Temperature
    ''' </summary>
    Public ReadOnly Property RoomTemp As Measure(Of UnitTemperature)
        Get
            Return m_roomTemperature
        End Get
    End Property

    ''' <summary>
    ''' Walls
    ''' </summary>
    Public ReadOnly Property WallLoss As Measure(Of UnitPower)
        Get
            Return m_wallLoss
        End Get
    End Property

    ''' <summary>
    ''' Doors
    ''' </summary>
    Public ReadOnly Property DoorLoss As Measure(Of UnitPower)
        Get
            Return m_doorLoss
        End Get
    End Property

    ''' <summary>
    ''' Windows
    ''' </summary>
    Public ReadOnly Property WindowLoss As Measure(Of UnitPower)
        Get
            Return m_windowLoss
        End Get
    End Property

    ''' <summary>
    ''' Skylights
    ''' </summary>
    Public ReadOnly Property SkylightLoss As Measure(Of UnitPower)
        Get
            Return m_skylightLoss
        End Get
    End Property

    ''' <summary>
    ''' Floor
    ''' </summary>
    Public ReadOnly Property FloorLoss As Measure(Of UnitPower)
        Get
            Return m_floorLoss
        End Get
    End Property
    ''' <summary>
    ''' Ceiling
    ''' </summary>
    Public ReadOnly Property CeilingLoss As Measure(Of UnitPower)
        Get
            Return m_ceilingLoss
        End Get
    End Property
    ''' <summary>
    ''' Infiltration
    ''' </summary>
    Public ReadOnly Property Infilitration As Measure(Of UnitPower)
        Get
            Return m_infiltrationLoss
        End Get
    End Property
    ''' <summary>
    ''' Additional
    ''' </summary>
    Public ReadOnly Property AdditionalLoss As Measure(Of UnitPower)
        Get
            Return m_additionalLoss
        End Get
    End Property
    ''' <summary>
    ''' TotalHeatLoss
    ''' </summary>
    Public ReadOnly Property TotalHeatLoss As Measure(Of UnitPower)
        Get
            Return m_totalHeatLoss
        End Get
    End Property
    ''' <summary>
    ''' Unit Loss
    ''' </summary>
    Public ReadOnly Property UnitLoss As Measure(Of UnitPowerFlux)
        Get
            Return m_unitLoss
        End Get
    End Property
#End Region

#Region "Summary Variables"

    Private m_name As String
    Private m_area As Measure(Of UnitArea) = 0 * UnitArea.Meters2
    Private m_heatingTypeCollection As HeatingTypeCollection

    ''' <summary>
    ''' Protected so the view class can expose the heating type text as it was loaded.
    ''' </summary>
    Protected m_heatingTypeString As String = String.Empty
    Private m_roomTemperature As Measure(Of UnitTemperature)
    Private m_wallLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_doorLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_windowLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_skylightLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_floorLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_ceilingLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_infiltrationLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_additionalLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    Private m_totalHeatLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
    ''' <summary>
    ''' The units of these defaults matter only until LoadSummary runs, which replaces every field.
    ''' </summary>
    Private m_unitLoss As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

#End Region
End Class

''' <summary>
''' Formats the loaded figures through the add-on's shared measure templates, so the text follows
''' those templates' units and precision. The template instances are captured when the view is
''' constructed.
''' </summary>
Public Class FloorplanSummaryView
    Inherits FloorplanSummary

    ''' <summary>
    ''' Constructor. Accepts an active floorplan so 
    ''' </summary>
    ''' <param name="floorplanForSummary"></param>
    Public Sub New(floorplanForSummary As FloorplanDrawing)
        MyBase.New(floorplanForSummary)
    End Sub

    ''' <summary>
    ''' Constructor. Accepts an active CAD Document to create summary for all elements in CADDocument
    ''' </summary>
    ''' <param name="document"></param>
    Public Sub New(document As CADDocument)
        MyBase.New(document)
    End Sub

#Region "Public properties to access Summary data"
    ''' <summary>
    ''' Temperature Template
    ''' </summary>
    Public ReadOnly Property TemperatureTemplate As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return m_temperatureTemplate
        End Get
    End Property

    ''' <summary>
    ''' Area Input Template
    ''' </summary>
    Public ReadOnly Property AreaTemplate As MeasureInputTemplate(Of UnitArea)
        Get
            Return m_areaTemplate
        End Get
    End Property

    ''' <summary>
    ''' Heat Load Template
    ''' </summary>
    Public ReadOnly Property HeatLoadTemplate As MeasureInputTemplate(Of UnitPower)
        Get
            Return m_heatLoadTemplate
        End Get
    End Property

    ''' <summary>
    ''' Unit Heat Load Template
    ''' </summary>
    Public ReadOnly Property UnitHeatLoadTemplate As MeasureInputTemplate(Of UnitPowerFlux)
        Get
            Return m_unitHeatLoadTemplate
        End Get
    End Property


    ''' <summary>
    ''' Area Text
    ''' </summary>
    Public ReadOnly Property AreaText As String
        Get
            ' Area uses the room area template; the per-area loss below uses the unit load
            ' template, not the area one.
            Return Me.m_areaTemplate.ValueText(Area)
        End Get
    End Property

    ''' <summary>
    ''' HeatingType Text
    ''' </summary>
    Public ReadOnly Property HeatingTypeText As String
        Get
            ' Returns the heating type string as loaded, not text built from HeatingTypes.
            Return Me.m_heatingTypeString
        End Get
    End Property

    ''' <summary>
    ''' RoomTemp Text
    ''' </summary>
    Public ReadOnly Property RoomTempText As String
        Get
            Return Me.m_temperatureTemplate.ValueText(RoomTemp)
        End Get
    End Property

    ''' <summary>
    ''' Walls Text
    ''' </summary>
    Public ReadOnly Property WallsText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(WallLoss)
        End Get
    End Property

    ''' <summary>
    ''' Doors Text
    ''' </summary>
    Public ReadOnly Property DoorsText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(DoorLoss)
        End Get
    End Property

    ''' <summary>
    ''' Windows Text
    ''' </summary>
    Public ReadOnly Property WindowsText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(WindowLoss)
        End Get
    End Property
    Public ReadOnly Property SkylightText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(SkylightLoss)
        End Get
    End Property
    ''' <summary>
    ''' Floor Text
    ''' </summary>
    Public ReadOnly Property FloorText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(FloorLoss)
        End Get
    End Property

    ''' <summary>
    ''' Ceiling Text
    ''' </summary>
    Public ReadOnly Property CeilingText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(CeilingLoss)
        End Get
    End Property

    ''' <summary>
    ''' Infilitration Text
    ''' </summary>
    Public ReadOnly Property InfilitrationText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(Infilitration)
        End Get
    End Property

    ''' <summary>
    ''' Additional Text
    ''' </summary>
    Public ReadOnly Property AdditionalText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(AdditionalLoss)
        End Get
    End Property

    ''' <summary>
    ''' Total HeatLoss Text
    ''' </summary>
    Public ReadOnly Property TotalHeatLossText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(TotalHeatLoss)
        End Get
    End Property

    ''' <summary>
    ''' Unit Loss Text
    ''' </summary>
    Public ReadOnly Property UnitLossText As String
        Get
            Return Me.m_unitHeatLoadTemplate.ValueText(UnitLoss)
        End Get
    End Property
#End Region

#Region "Templates"
    ''' <summary>
    ''' Field initializers run after the base constructor, which never reads the templates, so
    ''' loading is unaffected.
    ''' </summary>
    Private m_areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private m_heatLoadTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private m_unitHeatLoadTemplate As MeasureInputTemplate(Of UnitPowerFlux) = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate
    Private m_temperatureTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate
#End Region

End Class

''' <summary>
''' A data object to contain the summary information on a manifold or manifold collection
''' </summary>
Public Class ManifoldSummary

    ''' <summary>
    ''' Constructor. Accepts a single manifold or a collection of manifolds. Data from these manifolds are processed and collected here
    ''' </summary>
    ''' <param name="manifoldForSummary">Single Manifold</param>
    Public Sub New(manifoldForSummary As Manifold)
        'Wrap the manifold into manifold collection
        Dim manifolds As New ManifoldCollection
        ' Wrapped so one loader serves every case. False lets a lone manifold report its own name
        ' and details.
        manifolds.Add(manifoldForSummary)

        Me.LoadManifoldSummary(manifolds, False)
    End Sub

    ''' <summary>
    ''' Constructor. Accepts an active CAD Document to create manifold summary for all manifolds
    ''' </summary>
    ''' <param name="document">Active document from which summary can be calculated</param>
    Public Sub New(document As CADDocument)
        ' Gathers manifolds from every floorplan of the document and always reports them as a
        ' total.
        Me.LoadManifoldSummary(New ManifoldCollection(document.Floorplans.Entities.FilterByType(GetType(Manifold))), True)
    End Sub

    ''' <summary>
    ''' Constructor. Accepts a single manifold or a collection of manifolds. Data from these manifolds are processed and collected here
    ''' </summary>
    ''' <param name="manifolds">Collection of Manifolds</param>
    Public Sub New(manifolds As ManifoldCollection)
        ' True keeps a one-item collection reported as a total, like the document summary.
        Me.LoadManifoldSummary(manifolds, True)
    End Sub

    ''' <summary>
    ''' Constructor. Accepts an ID that represents a combined manifold ID, summary is calculated based on all manifolds that are contained within that combined manifold ID.
    ''' </summary>
    ''' <param name="manifoldID">Combined Manifold ID</param>
    ''' <param name="panels">QuickHeatedPanelCollection</param>
    Public Sub New(manifoldID As String, panels As QuickHeatedPanelCollection)
        ' Supply/return, body headloss, circuit headloss, fluid and variable delta T are not set
        ' from panels and keep their defaults.
        Me.LoadManifoldSummary(manifoldID, panels)
    End Sub

    ''' <summary>
    ''' Loads heating data from a given collection of manifolds to calculate maximum of all heating data of this collection
    ''' </summary>
    ''' <param name="manifoldCollection"></param>
    Private Sub LoadManifoldSummary(manifoldCollection As ManifoldCollection, ignoreSingleManifold As Boolean)

        ' An empty collection skips both branches, leaving name and control type empty. The
        ' aggregate figures below are still computed from it.
        If manifoldCollection.Count > 0 Then

            ' Per-manifold details are loaded only for exactly one manifold with
            ' ignoreSingleManifold False. The document and collection constructors pass True, so
            ' even a one-item collection is reported as "Total" without supply/return, body or
            ' fluid data.
            If manifoldCollection.Count = 1 And Not ignoreSingleManifold Then
                Me.m_name = manifoldCollection.Item(0).Name
                Me.m_highestTemp = manifoldCollection.Item(0).Heating_SupplyTemperature
                Me.m_manifoldTypeID = manifoldCollection.Item(0).ManifoldSettings.TypeID
                Me.m_manifoldTypeName = manifoldCollection.Item(0).ManifoldSettings.TypeName
                ' The collection holds just this manifold here, so its maximum equals the
                ' manifold's own temperature drop.
                Me.m_maxTempDrop = manifoldCollection.Heating_MaxTempDrop
                ' Any actuator on the manifold makes control per circuit. Without actuators the
                ' whole manifold is controlled as one.
                If manifoldCollection.TotalNumberOfActuators > 0 Then
                    Me.m_controlType = "Circuit"
                Else
                    Me.m_controlType = "Manifold"
                End If
                Me.m_supplyReturnLength = manifoldCollection.Item(0).SupplyReturnInfo.Length
                Me.m_supplyReturnHeadloss = manifoldCollection.Item(0).SupplyReturnInfo.TotalHeadloss
                ' A pipe network supply/return is named by its tube type family. Otherwise the
                ' tube type's own text is used.
                If manifoldCollection.Item(0).SupplyReturnInfo.IsPipeNetworkSR Then
                    Me.m_supplyReturnTubeTypeName = LoopCADAddOnBase.RadiantProvider.SafeGetSRTubeType(manifoldCollection.Item(0).SupplyReturnInfo.TubeTypeID).TubeTypeFamily.Name
                Else
                    Me.m_supplyReturnTubeTypeName = LoopCADAddOnBase.RadiantProvider.SafeGetSRTubeType(manifoldCollection.Item(0).SupplyReturnInfo.TubeTypeID).Text
                End If

                Me.m_manifoldBodyHeadloss = manifoldCollection.Item(0).BodyHeadloss
                Me.m_circuitHeadloss = manifoldCollection.Item(0).MaxCircuitHeadloss
                Me.m_anyVariableFlowDeltaT = manifoldCollection.Item(0).Circuits.AnyVariableDeltaT
                Me.m_fluidType = manifoldCollection.Item(0).WaterTemperatureSupply.Fluid.Name
            Else
                ' For a combined summary, supply/return length and headloss, body and circuit
                ' headloss, fluid and type name keep their defaults (Nothing or empty). Supplied
                ' temperature and max temperature drop are Nothing.
                Me.m_name = "Total" 'Me.m_name is information for a single selected manifold
                Me.m_controlType = String.Empty 'If more than one is selected, this is meaningless.
                Me.m_manifoldTypeID = String.Empty
                Me.m_highestTemp = Nothing 'If more than one manifold is selected, this is meaningless.
                Me.m_maxTempDrop = Nothing 'If more than one is selected, this is meaningless.
                Me.m_controlType = "-"
                Me.m_minDesignTempDrop = Nothing
            End If
        End If
        ' Zones, circuits, required temperatures, design delta T, headloss, actuators and flow are
        ' set on every path, whether single, combined or empty.
        Me.m_numberOfZones = manifoldCollection.TotalNumberOfZones
        Me.m_numberOfCircuitsloops = manifoldCollection.TotalNumberOfCircuits
        Me.m_lowestRequiredTemp = manifoldCollection.Heating_LowestRequiredTemp
        Me.m_highestRequiredTemp = manifoldCollection.Heating_HighestRequiredTemp
        ' Taken from all circuits of the collection in every branch, including combined summaries.
        Me.m_minDesignTempDrop = manifoldCollection.Circuits.MinDesignDeltaT
        Dim isList As Boolean = False
        ' A single manifold made of more than one component is enough to leave MaxHeadLoss as
        ' Nothing for the whole summary. Readers of MaxHeadLoss must handle Nothing.
        For Each manifoldItem As Manifold In manifoldCollection
            If manifoldItem.NumberOfManifoldComponents > 1 Then
                isList = True
                Exit For
            End If
        Next
        If Not isList Then
            Me.m_manifoldHeadLoss = manifoldCollection.MaxHeadloss
        Else 'Dealing with multiple manifolds here, User will enter the value so Nothing is passed to avoid calculations down.
            Me.m_manifoldHeadLoss = Nothing
        End If
        Me.m_numberOfActuators = manifoldCollection.TotalNumberOfActuators
        Me.m_totalFlowRate = manifoldCollection.TotalFlowrate()
    End Sub


    ''' <summary>
    ''' Loads heating data from a given collection of QuickHeatedPanels belonging to a combined manifold ID to calculate maximum of all heating data of these panels
    ''' </summary>
    ''' <param name="manifoldID">Combined Manifold ID</param>
    ''' <param name="panels">QuickHeatedPanelCollection</param>
    Private Sub LoadManifoldSummary(manifoldID As String, panels As QuickHeatedPanelCollection)
        Dim manifoldTypeSettings As ManifoldSettings = Nothing
        ' Only panels fed by this manifold ID feed the figures below. The type lookup and the
        ' multi-zone check still see the full collection.
        Dim filteredPanels As QuickHeatedPanelCollection = panels.FilterByManifoldID(manifoldID)
        ' The combined manifold ID itself serves as the display name.
        Me.m_name = manifoldID

        If panels.Count > 0 Then
            ' The type settings come from the first panel of the whole collection, not of the
            ' filtered set. A snow melt area there selects the snow melt default manifold settings
            ' for every manifold ID summarised from these panels.
            If TypeOf panels.Item(0).Room Is QuickSnowMeltArea Then
                manifoldTypeSettings = panels.Item(0).Room.Document.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
            Else
                manifoldTypeSettings = panels.Item(0).Room.Document.RadiantDesignDefaults.DefaultManifoldSettings
            End If
            Me.m_manifoldTypeID = manifoldTypeSettings.TypeID
            Me.m_manifoldTypeName = manifoldTypeSettings.TypeName
        Else
            Me.m_manifoldTypeID = ""
            Me.m_manifoldTypeName = ""
        End If
        ' Reads the first filtered panel without a count check, so at least one panel must carry
        ' this manifold ID. The count test above covers only the unfiltered collection.
        Me.m_highestTemp = filteredPanels.Item(0).ActualSuppliedWaterTemp
        Me.m_minDesignTempDrop = filteredPanels.MinDesignDeltaT
        Me.m_maxTempDrop = filteredPanels.MaxDeltaT
        ' One manifold serving more than one zone is counted as circuit control with one actuator
        ' per circuit. For example, 6 circuits give 6 actuators; otherwise there are none.
        If panels.IsManfoldMultiZone(manifoldID) Then
            'i.e. From One manifold to serve more than one zone, Controlled by Actuator controls on One manifold                                      
            Me.m_controlType = "Circuit"
            Me.m_numberOfActuators = filteredPanels.CircuitCount
        Else
            Me.m_controlType = "Manifold"
            Me.m_numberOfActuators = 0
        End If
        Me.m_numberOfZones = filteredPanels.NumZones
        Me.m_numberOfCircuitsloops = filteredPanels.CircuitCount
        Me.m_lowestRequiredTemp = filteredPanels.LowestRequiredWaterTemp
        Me.m_highestRequiredTemp = filteredPanels.HighestRequiredWaterTemp
        ' For panels the headloss already includes the manifold, unlike the collection path, which
        ' uses the collections' maximum headloss.
        Me.m_manifoldHeadLoss = filteredPanels.MaxHeadLossIncludingManifold
        Me.m_totalFlowRate = filteredPanels.TotalFlow

    End Sub

#Region "Public properties to access Summary data"

    ''' <summary>
    ''' Manifold Name
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return m_name
        End Get
    End Property

    ''' <summary>
    ''' Number of Zones
    ''' </summary>
    Public ReadOnly Property NumberOfZones As Integer
        Get
            Return m_numberOfZones
        End Get
    End Property

    ''' <summary>
    ''' Number of Circuits
    ''' </summary>
    Public ReadOnly Property NumberOfCircuits As Integer
        Get
            Return m_numberOfCircuitsloops
        End Get
    End Property

    ''' <summary>
    ''' Total Flowrate
    ''' </summary>
    Public ReadOnly Property TotalFlowrate As Measure(Of UnitVolumetricFlowRate)
        Get
            Return m_totalFlowRate
        End Get
    End Property

    ''' <summary>
    ''' Max Headloss
    ''' </summary>
    Public ReadOnly Property MaxHeadLoss As Measure(Of UnitPressure)
        Get
            ' Nothing when any manifold has more than one component.
            Return m_manifoldHeadLoss
        End Get
    End Property

    ''' <summary>
    ''' Lowest Required Temp
    ''' </summary>
    Public ReadOnly Property MinRequiredTemp As Measure(Of UnitTemperature)
        Get
            Return m_lowestRequiredTemp
        End Get
    End Property

    ''' <summary>
    ''' Highest Required Temp
    ''' </summary>
    Public ReadOnly Property MaxRequiredTemp As Measure(Of UnitTemperature)
        Get
            Return m_highestRequiredTemp
        End Get
    End Property

    ''' <summary>
    ''' Highest Supplied Temperature
    ''' </summary>
    Public ReadOnly Property SuppliedTemp As Measure(Of UnitTemperature)
        Get
            ' Nothing for a combined summary of several manifolds.
            Return m_highestTemp
        End Get
    End Property

    ''' <summary>
    ''' Maximum Temp Drop in Available
    ''' </summary>
    Public ReadOnly Property MaxTempDrop As Measure(Of UnitTemperatureDiff)
        Get
            ' Nothing for a combined summary. It stays 0 °F only when the collection was empty.
            Return m_maxTempDrop
        End Get

    End Property

    ''' <summary>
    ''' Maximum Minimum Design Temp Drop in Available
    ''' </summary>
    Public ReadOnly Property MinDesignTempDrop As Measure(Of UnitTemperatureDiff)
        Get
            Return m_minDesignTempDrop
        End Get

    End Property

    ''' <summary>
    ''' Any Circuit with Variable DeltaT
    ''' </summary>
    Public ReadOnly Property AnyVariableDeltaT As Boolean
        Get
            ' Set only for a single manifold summary; otherwise False.
            Return m_anyVariableFlowDeltaT
        End Get
    End Property

    ''' <summary>
    ''' Manifold TypeID
    ''' </summary>
    Public ReadOnly Property ManifoldTypeID As String
        Get
            Return m_manifoldTypeID
        End Get
    End Property

    ''' <summary>
    ''' Manifold TypeName
    ''' </summary>
    Public ReadOnly Property ManifoldTypeName As String
        Get
            Return m_manifoldTypeName
        End Get
    End Property

    ''' <summary>
    ''' Thermal Control Type: Manifold or Circuit
    ''' </summary>
    Public ReadOnly Property ControlType As String
        Get
            ' Holds "Circuit" or "Manifold" for one manifold or panel group, "-" for a combined
            ' summary, and empty when the collection was empty.
            Return m_controlType
        End Get
    End Property

    ''' <summary>
    ''' Number of Actuators
    ''' </summary>
    Public ReadOnly Property NumberOfActuators As Integer
        Get
            Return m_numberOfActuators
        End Get
    End Property

    ''' <summary>
    ''' Supply Return Length
    ''' </summary>
    Public ReadOnly Property SupplyReturnLength As Measure(Of UnitLength)
        Get
            Return m_supplyReturnLength
        End Get

    End Property

    ''' <summary>
    ''' Supply Return TubeType Name
    ''' </summary>
    Public ReadOnly Property SupplyReturnTubeTypeName As String
        Get
            ' Shows the tube type only when a positive supply/return length was loaded. Combined
            ' summaries and panel-based summaries never set the length, so they get "-".
            If m_supplyReturnLength IsNot Nothing AndAlso m_supplyReturnLength > UnitLength.Zero Then
                Return m_supplyReturnTubeTypeName
            Else
                Return "-"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Supply Return Headloss
    ''' </summary>
    Public ReadOnly Property SupplyReturnHeadloss As Measure(Of UnitPressure)
        Get
            Return m_supplyReturnHeadloss
        End Get
    End Property

    ''' <summary>
    ''' ManifoldBodyLoss
    ''' </summary>
    Public ReadOnly Property ManifoldBodyloss As Measure(Of UnitPressure)
        Get
            Return m_manifoldBodyHeadloss
        End Get
    End Property

    ''' <summary>
    ''' Circuit Head Loss
    ''' </summary>
    Public ReadOnly Property CircuitHeadLoss As Measure(Of UnitPressure)
        Get
            Return m_circuitHeadloss
        End Get
    End Property

    ''' <summary>
    ''' Fluid Type
    ''' </summary>
    Public ReadOnly Property FluidType As String
        Get
            Return m_fluidType
        End Get
    End Property

#End Region

#Region "Summary Variables"
    Private m_name As String = String.Empty
    Private m_numberOfZones As Integer = 0
    Private m_numberOfCircuitsloops As Integer = 0
    ''' <summary>
    ''' The flow and headloss defaults apply only while the loader leaves them untouched. Headloss
    ''' may be replaced by Nothing.
    ''' </summary>
    Private m_totalFlowRate As Measure(Of UnitVolumetricFlowRate) = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
    Private m_manifoldHeadLoss As Measure(Of UnitPressure) = 0 * UnitPressure.Psi
    Private m_lowestRequiredTemp As Measure(Of UnitTemperature)
    Private m_highestRequiredTemp As Measure(Of UnitTemperature)
    Private m_highestTemp As Measure(Of UnitTemperature)
    Private m_maxTempDrop As Measure(Of UnitTemperatureDiff) = 0 * UnitTemperatureDiff.Fahernheit
    Private m_minDesignTempDrop As Measure(Of UnitTemperatureDiff)

    Private m_manifoldTypeID As String = String.Empty
    Private m_manifoldTypeName As String = String.Empty
    Private m_numberOfActuators As Integer = 0
    Private m_controlType As String = String.Empty
    ''' <summary>
    ''' Kept Nothing unless a single manifold is loaded, which drives SupplyReturnTubeTypeName to
    ''' "-".
    ''' </summary>
    Private m_supplyReturnLength As Measure(Of UnitLength) = Nothing
    Private m_supplyReturnTubeTypeName As String = String.Empty
    Private m_supplyReturnHeadloss As Measure(Of UnitPressure)
    Private m_manifoldBodyHeadloss As Measure(Of UnitPressure)
    Private m_circuitHeadloss As Measure(Of UnitPressure)
    ''' <summary>
    ''' False unless a single manifold summary reads its circuits.
    ''' </summary>
    Private m_anyVariableFlowDeltaT As Boolean
    Private m_fluidType As String = String.Empty
#End Region
End Class
