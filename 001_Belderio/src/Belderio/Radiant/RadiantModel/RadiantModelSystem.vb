Imports System.Collections.ObjectModel
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.Radiant.RadiantModel

    ''' <summary>
    ''' A radiant heating system as the heating design pass sees it: floor plans with rooms and
    ''' circuits, manifolds and the water supplies that feed them.
    ''' </summary>
    Public Class RadiantModelHVACSystem

        ''' <summary>
        ''' How the smallest circuit flow is set.
        ''' </summary>
        Public Enum CircuitMinFlowMode
            None = 0
            ByVelocity = 1
            ByFlow = 2
            CircuitMinimumVelocity = ByVelocity
            CircuitMinimumFlowmode = ByFlow
        End Enum

        ''' <summary>Floor plans.</summary>
        Public ReadOnly Property Floorplans As New RadiantFloorplanCollection
        ''' <summary>Manifolds.</summary>
        Public ReadOnly Property Manifolds As New RadiantManifoldCollection
        ''' <summary>Water supplies.</summary>
        Public ReadOnly Property WaterSupplyTemperatures As New RadiantWaterSupplyCollection
        ''' <summary>Design location (climate).</summary>
        Public Property DesignLocation As DesignLocation
        ''' <summary>Heating fluid.</summary>
        Public Property Fluid As Fluid = Fluid.Water
        ''' <summary>Heat loss method of the project.</summary>
        Public Property HeatLossMethodID As String = String.Empty
        ''' <summary>Hottest supply water allowed.</summary>
        Public Property MaxWaterTemperature_Heating As Measure(Of UnitTemperature)
        ''' <summary>How the smallest circuit flow is set.</summary>
        Public Property MinCircuitFlowMode As CircuitMinFlowMode
        ''' <summary>Smallest circuit flow.</summary>
        Public Property MinCircuitFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        ''' <summary>Smallest circuit velocity.</summary>
        Public Property MinCircuitVelocity As Measure(Of UnitVelocity) = UnitVelocity.Zero

    End Class

#Region " Floor plans and rooms "
    ''' <summary>
    ''' A floor plan: its rooms and circuits.
    ''' </summary>
    Public Class RadiantFloorplan

        ''' <summary>A floor plan made from source.</summary>
        Public Sub New(ByVal name As String, ByVal source As Object)
            Me.Name = name
            Me.SourceObject = source
        End Sub

        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>The drawing's floor plan (or its ID).</summary>
        Public Property SourceObject As Object
        ''' <summary>Rooms.</summary>
        Public ReadOnly Property Rooms As New RadiantRoomCollection
        ''' <summary>Circuits.</summary>
        Public ReadOnly Property Circuits As New RadiantCircuitCollection

    End Class

    ''' <summary>Floor plans.</summary>
    Public Class RadiantFloorplanCollection
        Inherits Collection(Of RadiantFloorplan)

        ''' <summary>Adds and returns a new floor plan.</summary>
        Public Function AddNew(ByVal name As String, Optional ByVal source As Object = Nothing) As RadiantFloorplan
            Dim f As New RadiantFloorplan(name, source)
            Add(f)
            Return f
        End Function
    End Class

    ''' <summary>
    ''' The floor of a room: its covering and radiant panel.
    ''' </summary>
    Public Class RadiantFloor
        ''' <summary>Floor covering resistance.</summary>
        Public Property FloorCoveringRV As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        ''' <summary>The radiant panel.</summary>
        Public Property FloorRadiantPanel As New Panel
    End Class

    ''' <summary>
    ''' A heated room.
    ''' </summary>
    Public Class RadiantRoom

        ''' <summary>A room made from source.</summary>
        Public Sub New(ByVal name As String, ByVal source As Object)
            Me.Name = name
            Me.SourceObject = source
        End Sub

        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>The drawing's room.</summary>
        Public Property SourceObject As Object
        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Zone ID.</summary>
        Public Property Zone As String = String.Empty
        ''' <summary>What is below the floor.</summary>
        Public Property FloorPlanStructureType As FloorplanStructureType
        ''' <summary>True when the floor heats the room.</summary>
        Public Property IsRadiantHeating As Boolean = True
        ''' <summary>How the room is heated.</summary>
        Public Property HeatingType As HeatingType
        ''' <summary>Room temperature when heating.</summary>
        Public Property HeatingDesignTemperature As Measure(Of UnitTemperature)
        ''' <summary>Room temperature when cooling.</summary>
        Public Property CoolingDesignTemperature As Measure(Of UnitTemperature)
        ''' <summary>Heat loss of the room.</summary>
        Public Property DesignHeatingLoad As Measure(Of UnitPower)
        ''' <summary>True when the supplemental heat is worked out from what the floor gives.</summary>
        Public Property IsAutoSupplemental As Boolean
        ''' <summary>Heat from other sources.</summary>
        Public Property SupplementalHeating As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>The floor.</summary>
        Public ReadOnly Property Floor As New RadiantFloor

    End Class

    ''' <summary>Rooms.</summary>
    Public Class RadiantRoomCollection
        Inherits Collection(Of RadiantRoom)

        ''' <summary>Adds and returns a new room.</summary>
        Public Function AddNew(ByVal name As String, ByVal source As Object) As RadiantRoom
            Dim r As New RadiantRoom(name, source)
            Add(r)
            Return r
        End Function
    End Class
#End Region

#Region " Panels and tubing areas "
    ''' <summary>
    ''' A room's radiant panel: its settings, mean spacing, active area and tubing areas.
    ''' </summary>
    Public Class Panel

        ''' <summary>
        ''' Heating values of a panel.
        ''' </summary>
        Public Class PanelHeating
            ''' <summary>Warmest floor allowed.</summary>
            Public Property SurfaceTemp_MaxAllowed As Measure(Of UnitTemperature)
            ''' <summary>Floor temperature the design needs.</summary>
            Public Property SurfaceTemp_Design As Measure(Of UnitTemperature)
            ''' <summary>Floor temperature reached.</summary>
            Public Property SurfaceTemp_Actual As Measure(Of UnitTemperature)
            ''' <summary>Output per unit area the design needs.</summary>
            Public Property DesignUnitPanelOutput As Measure(Of UnitPowerFlux)
            ''' <summary>Mean water temperature the design needs.</summary>
            Public Property DesignRequiredWaterTemp As Measure(Of UnitTemperature)
            ''' <summary>Heat lost through the back.</summary>
            Public Property TotalBackLoss As Measure(Of UnitPower) = UnitPower.Zero
        End Class

        ''' <summary>Panel settings.</summary>
        Public Property RadiantPanel As RadiantPanel
        ''' <summary>Mean tube spacing.</summary>
        Public Property TubeSpacing_Average As Measure(Of UnitLength)
        ''' <summary>Area that gives heat.</summary>
        Public Property ActiveHeatTransferArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>The tubing areas in the panel.</summary>
        Public ReadOnly Property RadiantTubingAreas As New RadiantTubingAreaCollection
        ''' <summary>Heating values.</summary>
        Public ReadOnly Property Heating As New PanelHeating

    End Class

    ''' <summary>
    ''' The part of a circuit in one room.
    ''' </summary>
    Public Class RadiantTubingArea

        ''' <summary>
        ''' Heating values of a tubing area.
        ''' </summary>
        Public Class TubingAreaHeating
            Private ReadOnly m_Owner As RadiantTubingArea

            Friend Sub New(ByVal owner As RadiantTubingArea)
                m_Owner = owner
            End Sub

            ''' <summary>Output per unit area needed.</summary>
            Public Property RequiredUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
            ''' <summary>Output per unit area given.</summary>
            Public Property ActualUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
            ''' <summary>Heat lost through the back.</summary>
            Public Property Backloss As Measure(Of UnitPower) = UnitPower.Zero
            ''' <summary>Mean water temperature the area needs.</summary>
            Public Property TemperatureAverageRequired As Measure(Of UnitTemperature)

            ''' <summary>Output needed (unit output times area).</summary>
            Public ReadOnly Property RequiredOutput As Measure(Of UnitPower)
                Get
                    Return Times(RequiredUnitOutput)
                End Get
            End Property

            ''' <summary>Output given (unit output times area).</summary>
            Public ReadOnly Property ActualOutput As Measure(Of UnitPower)
                Get
                    Return Times(ActualUnitOutput)
                End Get
            End Property

            Private Function Times(ByVal unitOutput As Measure(Of UnitPowerFlux)) As Measure(Of UnitPower)
                If unitOutput Is Nothing OrElse m_Owner.Area Is Nothing Then Return UnitPower.Zero
                Return CType(unitOutput * m_Owner.Area, Measure(Of UnitPower))
            End Function
        End Class

        ''' <summary>An empty tubing area.</summary>
        Public Sub New()
            Heating = New TubingAreaHeating(Me)
        End Sub

        ''' <summary>The drawing's tubing area.</summary>
        Public Property SourceObject As Object
        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Tube spacing.</summary>
        Public Property Spacing As Measure(Of UnitLength)
        ''' <summary>True when the tubing heats the room (not only passes through).</summary>
        Public Property IsPrimaryHeatTransferArea As Boolean = True
        ''' <summary>The circuit.</summary>
        Public Property Circuit As RadiantCircuit
        ''' <summary>The room.</summary>
        Public Property Room As RadiantRoom
        ''' <summary>The room's panel.</summary>
        Public Property RadiantPanel As Panel
        ''' <summary>Heating values.</summary>
        Public ReadOnly Property Heating As TubingAreaHeating

    End Class

    ''' <summary>
    ''' Tubing areas, with their heating totals.
    ''' </summary>
    Public Class RadiantTubingAreaCollection
        Inherits Collection(Of RadiantTubingArea)

        ''' <summary>
        ''' Heating totals of tubing areas.
        ''' </summary>
        Public Class TubingAreasHeating
            Private ReadOnly m_Areas As RadiantTubingAreaCollection

            Friend Sub New(ByVal areas As RadiantTubingAreaCollection)
                m_Areas = areas
            End Sub

            ''' <summary>Warmest room of the areas (Nothing without rooms).</summary>
            Public Function MaxRoomTemperature() As Measure(Of UnitTemperature)
                Dim t As Measure(Of UnitTemperature) = Nothing
                For Each a As RadiantTubingArea In m_Areas
                    If a.Room IsNot Nothing AndAlso a.Room.HeatingDesignTemperature IsNot Nothing AndAlso (t Is Nothing OrElse a.Room.HeatingDesignTemperature > t) Then t = a.Room.HeatingDesignTemperature
                Next
                Return t
            End Function

            ''' <summary>Output needed by the rooms.</summary>
            Public ReadOnly Property TotalRequiredOutput As Measure(Of UnitPower)
                Get
                    Return Sum(Function(a) a.Heating.RequiredOutput)
                End Get
            End Property

            ''' <summary>Output given to the rooms.</summary>
            Public ReadOnly Property TotalActualOutput As Measure(Of UnitPower)
                Get
                    Return Sum(Function(a) a.Heating.ActualOutput)
                End Get
            End Property

            ''' <summary>Heat lost through the backs.</summary>
            Public ReadOnly Property TotalBackloss As Measure(Of UnitPower)
                Get
                    Return Sum(Function(a) a.Heating.Backloss)
                End Get
            End Property

            ''' <summary>Heat the water must give: output needed plus back loss.</summary>
            Public ReadOnly Property TotalRequiredPower As Measure(Of UnitPower)
                Get
                    Return TotalRequiredOutput + TotalBackloss
                End Get
            End Property

            ''' <summary>Heat the water gives: output plus back loss.</summary>
            Public ReadOnly Property TotalActualPower As Measure(Of UnitPower)
                Get
                    Return TotalActualOutput + TotalBackloss
                End Get
            End Property

            ''' <summary>Output given per unit area of the areas.</summary>
            Public ReadOnly Property TotalActualUnitOutput As Measure(Of UnitPowerFlux)
                Get
                    Dim area As Double = m_Areas.Sum(Function(a) If(a.Area Is Nothing, 0.0, a.Area.ConvertTo(UnitArea.Meters2)))
                    If area <= 0 Then Return UnitPowerFlux.Zero
                    Return (TotalActualOutput.ConvertTo(UnitPower.Watts) / area) * UnitPowerFlux.Watts_Per_m2
                End Get
            End Property

            Private Function Sum(ByVal value As Func(Of RadiantTubingArea, Measure(Of UnitPower))) As Measure(Of UnitPower)
                Dim w As Double = 0
                For Each a As RadiantTubingArea In m_Areas
                    Dim v As Measure(Of UnitPower) = value(a)
                    If v IsNot Nothing Then w += v.ConvertTo(UnitPower.Watts)
                Next
                Return w * UnitPower.Watts
            End Function
        End Class

        ''' <summary>An empty collection.</summary>
        Public Sub New()
            Heating = New TubingAreasHeating(Me)
        End Sub

        ''' <summary>Heating totals.</summary>
        Public ReadOnly Property Heating As TubingAreasHeating

    End Class
#End Region

End Namespace
