Imports System.Collections.ObjectModel
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

#Region " Base "
    ''' <summary>
    ''' An object of the materials list, keyed by the ID of the drawing object it was made from.
    ''' </summary>
    Public MustInherit Class MLObject

        ''' <summary>An object for the source with its ID.</summary>
        Protected Sub New(ByVal id As String, ByVal source As Object)
            Me.ID = id
            Me.SourceObject = source
        End Sub

        ''' <summary>ID.</summary>
        Public Property ID As String

        ''' <summary>Name.</summary>
        Public Property Name As String = String.Empty

        ''' <summary>The drawing (or quick design) object it was made from, or Nothing.</summary>
        Public Property SourceObject As Object

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' Materials list objects keyed by ID, in the order added.
    ''' </summary>
    Public Class MLKeyedCollection(Of T As MLObject)
        Inherits KeyedCollection(Of String, T)

        Protected Overrides Function GetKeyForItem(ByVal item As T) As String
            Return item.ID
        End Function

        ''' <summary>Adds the item unless one with its ID is here.</summary>
        Public Overloads Sub Add(ByVal item As T)
            If item.ID Is Nothing OrElse Not Contains(item.ID) Then MyBase.Add(item)
        End Sub

    End Class
#End Region

#Region " Floor plans and zones "
    ''' <summary>
    ''' A floor plan and its radiant areas.
    ''' </summary>
    Public Class MLFloorPlan
        Inherits MLObject

        ''' <summary>A floor plan made from the drawing.</summary>
        Public Sub New(ByVal source As Object)
            MyBase.New(Nothing, source)
        End Sub

        ''' <summary>Rooms and snow melt areas.</summary>
        Public ReadOnly Property RadiantAreas As New MLRadiantAreaCollection

        ''' <summary>Drawn supply and return pipes.</summary>
        Public ReadOnly Property PipeNetwork As New MLPipeCollection

        ''' <summary>Nodes of the pipe network with fittings or errors.</summary>
        Public ReadOnly Property PipeNetworkNodes As New List(Of MLPipeNode)

    End Class

    ''' <summary>Floor plans keyed by ID.</summary>
    Public Class MLFloorplanCollection
        Inherits MLKeyedCollection(Of MLFloorPlan)
    End Class

    ''' <summary>
    ''' A heating zone (thermostat) and its rooms.
    ''' </summary>
    Public Class MLZone
        Inherits MLObject

        ''' <summary>A zone made from the drawing's zone.</summary>
        Public Sub New(ByVal id As String, ByVal source As Object)
            MyBase.New(id, source)
        End Sub

        ''' <summary>Number of sensors.</summary>
        Public Property NumSensors As Integer

        ''' <summary>The zone's rooms.</summary>
        Public ReadOnly Property Rooms As New MLRadiantAreaCollection

    End Class

    ''' <summary>Zones keyed by ID.</summary>
    Public Class MLZoneCollection
        Inherits MLKeyedCollection(Of MLZone)
    End Class
#End Region

#Region " Radiant areas "
    ''' <summary>
    ''' A room (or other radiant area) with its loads and panel output.
    ''' </summary>
    Public Class MLRadiantArea
        Inherits MLObject

        ''' <summary>An area made from the drawing's radiant area on the floor plan.</summary>
        Public Sub New(ByVal id As String, ByVal source As Object, ByVal floorPlan As MLFloorPlan)
            MyBase.New(id, source)
            Me.FloorPlan = floorPlan
        End Sub

        ''' <summary>The floor plan.</summary>
        Public Property FloorPlan As MLFloorPlan
        ''' <summary>The zone, or Nothing.</summary>
        Public Property Zone As MLZone
        ''' <summary>Panel build-up.</summary>
        Public Property PanelStructure As RadiantPanelStructure
        ''' <summary>Area of the room.</summary>
        Public Property RoomArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Gross area of the room.</summary>
        Public Property GrossArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Area with tubing.</summary>
        Public Property HeatedArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Mean tube spacing.</summary>
        Public Property TubeSpacingAverage As Measure(Of UnitLength)
        ''' <summary>Two-spacing settings, or Nothing.</summary>
        Public Property MultiSpacing As MultipleSpacingSettings
        ''' <summary>How the room is heated.</summary>
        Public Property HeatingType As HeatingType
        ''' <summary>How the room is heated besides the floor.</summary>
        Public Property SupplementalHeatingType As HeatingType
        ''' <summary>True when the floor cools the room.</summary>
        Public Property IsRadiantCooling As Boolean
        ''' <summary>Floor covering.</summary>
        Public Property CoveringRv As Object
        ''' <summary>Heat from other sources.</summary>
        Public Property Heating_Supplemental As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Cooling from other sources.</summary>
        Public Property Cooling_Supplemental As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Mean floor temperature when heating.</summary>
        Public Property Heating_SurfaceTemp As Measure(Of UnitTemperature)
        ''' <summary>Mean floor temperature when cooling.</summary>
        Public Property Cooling_SurfaceTemp As Measure(Of UnitTemperature)
        ''' <summary>Heating load the radiant system covers.</summary>
        Public Property Heating_TotalRadiantLoad As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Cooling load the radiant system covers.</summary>
        Public Property Cooling_TotalRadiantLoad As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Heat lost through the back of the panel.</summary>
        Public Property Heating_Backloss As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Part of the back loss that heats another room.</summary>
        Public Property Heating_RecoveredBackloss As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Output the panel must give.</summary>
        Public Property Heating_RequiredPanelOutput As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Output the panel gives.</summary>
        Public Property Heating_ActualPanelOutput As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Cooling back loss.</summary>
        Public Property Cooling_Backloss As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Recovered cooling back loss.</summary>
        Public Property Cooling_RecoveredBackloss As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Cooling the panel must give.</summary>
        Public Property Cooling_RequiredPanelOutput As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Cooling the panel gives.</summary>
        Public Property Cooling_ActualPanelOutput As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The parts of circuits laid in this area.</summary>
        Public ReadOnly Property TubingAreas As New MLTubingAreaCollection

        ''' <summary>True when the radiant system heats the area.</summary>
        Public ReadOnly Property IsRadiantHeating As Boolean
            Get
                Return Heating_TotalRadiantLoad IsNot Nothing AndAlso Heating_TotalRadiantLoad > UnitPower.Zero OrElse TubingAreas.Count > 0
            End Get
        End Property

        ''' <summary>The circuits with tubing in the area.</summary>
        Public ReadOnly Property AllCircuits As MLCircuitCollection
            Get
                Return TubingAreas.Circuits(False)
            End Get
        End Property

        ''' <summary>The circuits whose tubing here heats (primary heating areas).</summary>
        Public ReadOnly Property PrimaryCircuits As MLCircuitCollection
            Get
                Return TubingAreas.Circuits(True)
            End Get
        End Property

        Private m_TotalCircuitArea As Measure(Of UnitArea)

        ''' <summary>Area the circuits can cover: as set when the list is made, else the area of the tubing areas.</summary>
        Public Property TotalCircuitArea As Measure(Of UnitArea)
            Get
                If m_TotalCircuitArea IsNot Nothing Then Return m_TotalCircuitArea
                Dim a As Measure(Of UnitArea) = UnitArea.Zero
                For Each t As MLTubingArea In TubingAreas
                    a += t.Area
                Next
                Return a
            End Get
            Set(value As Measure(Of UnitArea))
                m_TotalCircuitArea = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A snow melt area.
    ''' </summary>
    Public Class MLSnowMeltArea
        Inherits MLRadiantArea

        ''' <summary>An area made from the drawing's snow melt area on the floor plan.</summary>
        Public Sub New(ByVal id As String, ByVal source As Object, ByVal floorPlan As MLFloorPlan)
            MyBase.New(id, source, floorPlan)
        End Sub

        ''' <summary>Snow melt report lines of the area.</summary>
        Public Property SnowMeltSettings As Object
        ''' <summary>True when the unit load was typed in.</summary>
        Public Property IsManualLoad As Boolean

        ''' <summary>Load to melt the snow (the required output).</summary>
        Public ReadOnly Property SnowMeltLoad As Measure(Of UnitPower)
            Get
                Return Heating_RequiredPanelOutput
            End Get
        End Property

        ''' <summary>Back loss.</summary>
        Public ReadOnly Property Backloss As Measure(Of UnitPower)
            Get
                Return Heating_Backloss
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Radiant areas keyed by ID, with their totals.
    ''' </summary>
    Public Class MLRadiantAreaCollection
        Inherits MLKeyedCollection(Of MLRadiantArea)

        ''' <summary>Sum of the heating loads the radiant system covers.</summary>
        Public ReadOnly Property TotalRadiantLoad As Measure(Of UnitPower)
            Get
                Return Sum(Function(a) a.Heating_TotalRadiantLoad)
            End Get
        End Property

        ''' <summary>Sum of the supplemental heat.</summary>
        Public ReadOnly Property TotalSupplemental As Measure(Of UnitPower)
            Get
                Return Sum(Function(a) a.Heating_Supplemental)
            End Get
        End Property

        ''' <summary>Sum of the cooling loads the radiant system covers.</summary>
        Public ReadOnly Property Cooling_TotalRadiantLoad As Measure(Of UnitPower)
            Get
                Return Sum(Function(a) a.Cooling_TotalRadiantLoad)
            End Get
        End Property

        ''' <summary>Sum of the supplemental cooling.</summary>
        Public ReadOnly Property Cooling_TotalSupplemental As Measure(Of UnitPower)
            Get
                Return Sum(Function(a) a.Cooling_Supplemental)
            End Get
        End Property

        ''' <summary>Sum of the heated areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each a As MLRadiantArea In Me
                    If a.HeatedArea IsNot Nothing Then total += a.HeatedArea
                Next
                Return total
            End Get
        End Property

        ''' <summary>Lowest and highest heating surface temperature of the areas.</summary>
        Public ReadOnly Property SurfaceTemp As MLTemperatureRange
            Get
                Return New MLTemperatureRange(Me.Select(Function(a) a.Heating_SurfaceTemp))
            End Get
        End Property

        Private Function Sum(ByVal value As Func(Of MLRadiantArea, Measure(Of UnitPower))) As Measure(Of UnitPower)
            Dim total As Measure(Of UnitPower) = UnitPower.Zero
            For Each a As MLRadiantArea In Me
                Dim v As Measure(Of UnitPower) = value(a)
                If v IsNot Nothing Then total += v
            Next
            Return total
        End Function

    End Class

    ''' <summary>
    ''' Lowest and highest of some temperatures (Nothing when there are none).
    ''' </summary>
    Public Class MLTemperatureRange

        ''' <summary>The range of the given temperatures, those that are Nothing left out.</summary>
        Public Sub New(ByVal temperatures As IEnumerable(Of Measure(Of UnitTemperature)))
            For Each t In temperatures
                If t Is Nothing Then Continue For
                If Min Is Nothing OrElse t < Min Then Min = t
                If Max Is Nothing OrElse t > Max Then Max = t
            Next
        End Sub

        ''' <summary>Lowest.</summary>
        Public ReadOnly Property Min As Measure(Of UnitTemperature)

        ''' <summary>Highest.</summary>
        Public ReadOnly Property Max As Measure(Of UnitTemperature)

        ''' <summary>"min - max" in the template's format, or the one value.</summary>
        Public Function RangeText(ByVal template As IMeasureInputTemplate) As String
            If Min Is Nothing Then Return String.Empty
            If Min.ApproxEqualTo(Max) Then Return template.Format(Min)
            Return template.Format(Min) & " - " & template.Format(Max)
        End Function

    End Class
#End Region

End Namespace
