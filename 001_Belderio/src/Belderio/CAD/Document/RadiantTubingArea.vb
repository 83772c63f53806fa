Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The part of a circuit that lies in one radiant area (a room or a snow melt area): its
    ''' heating pieces, the floor area they heat and the tube length in it, and the heating and
    ''' cooling values the radiant design works out for it. An output is its unit output times the
    ''' area; the power the water gives is the output plus the back loss.
    ''' </summary>
    <Serializable()>
    Public Class RadiantTubingArea

#Region "Fields"
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_TubingLength As Measure(Of UnitLength) = UnitLength.Zero
        Private m_CircuitSegments As New CircuitSegmentCollection
#End Region

#Region "Where it lies"
        ''' <summary>The circuit the tubing belongs to.</summary>
        Public Property Circuit As Circuit

        ''' <summary>The room the tubing lies in, or Nothing for a snow melt area.</summary>
        Public Property Room As Room

        ''' <summary>The snow melt area the tubing lies in, or Nothing for a room.</summary>
        Public Property SnowMelt As SnowMeltArea

        ''' <summary>The radiant area (room or snow melt area) the tubing lies in.</summary>
        Public Property RadiantArea As IRadiantArea

        ''' <summary>The circuit's heating pieces in the area.</summary>
        Public Property CircuitSegments As CircuitSegmentCollection
            Get
                Return m_CircuitSegments
            End Get
            Set(value As CircuitSegmentCollection)
                m_CircuitSegments = If(value, New CircuitSegmentCollection)
            End Set
        End Property

        ''' <summary>The floor area the tubing heats.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = If(value, UnitArea.Zero)
            End Set
        End Property

        ''' <summary>The length of tube in the area.</summary>
        Public Property TubingLength As Measure(Of UnitLength)
            Get
                Return m_TubingLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_TubingLength = If(value, UnitLength.Zero)
            End Set
        End Property

        ''' <summary>True when the circuit is one of the area's own (not only passing through).</summary>
        Public Property IsPrimaryHeatingArea As Boolean

        ''' <summary>
        ''' The mean tube spacing: the heated area over the tube length in it (parallel runs at
        ''' spacing s cover s per unit of length). Nothing while the area holds no tube.
        ''' </summary>
        Public ReadOnly Property Spacing As Measure(Of UnitLength)
            Get
                Dim length = m_TubingLength.ConvertTo(UnitLength.Meters)
                If length <= 0 Then Return Nothing
                Return (m_Area.ConvertTo(UnitArea.Meters2) / length) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>The radiant panel chosen for the area (its structure, tube and spacing settings), or Nothing.</summary>
        Public ReadOnly Property RadiantPanel As Radiant.RadiantPanel
            Get
                If Panel Is Nothing Then Return Nothing
                Return Panel.RadiantPanel
            End Get
        End Property

        ' The floor panel of the area, or Nothing.
        Private ReadOnly Property Panel As RoomFloorRadiantPanel
            Get
                If RadiantArea IsNot Nothing Then Return RadiantArea.RadiantPanel
                If Room IsNot Nothing Then Return Room.FloorRadiantPanel
                Return Nothing
            End Get
        End Property
#End Region

#Region "Heating"
        ''' <summary>The heat output per floor area the tubing gives, as worked out.</summary>
        Public Property Heating_ActualUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The heat lost at the panel's back over this area, as worked out.</summary>
        Public Property Heating_Backloss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The mean water temperature the area needs, as worked out.</summary>
        Public Property Heating_TemperatureAverageRequired As Measure(Of UnitTemperature)

        ''' <summary>The heat output per floor area the area needs: the panel's.</summary>
        Public ReadOnly Property Heating_RequiredUnitOutput As Measure(Of UnitPowerFlux)
            Get
                If Panel Is Nothing OrElse Panel.Heating_RequiredUnitPanelOutput Is Nothing Then Return UnitPowerFlux.Zero
                Return Panel.Heating_RequiredUnitPanelOutput
            End Get
        End Property

        ''' <summary>The heat output the area needs: the panel's required unit output x the area.</summary>
        Public ReadOnly Property Heating_RequiredOutput As Measure(Of UnitPower)
            Get
                Return Heating_RequiredUnitOutput * m_Area
            End Get
        End Property

        ''' <summary>The heat output given: the actual unit output x the area.</summary>
        Public ReadOnly Property Heating_ActualOutput As Measure(Of UnitPower)
            Get
                If Heating_ActualUnitOutput Is Nothing Then Return UnitPower.Zero
                Return Heating_ActualUnitOutput * m_Area
            End Get
        End Property

        ''' <summary>The heat the water must give: the required output plus the back loss.</summary>
        Public ReadOnly Property Heating_TotalRequiredPower As Measure(Of UnitPower)
            Get
                Return Heating_RequiredOutput + If(Heating_Backloss, UnitPower.Zero)
            End Get
        End Property

        ''' <summary>The heat the water gives: the actual output plus the back loss.</summary>
        Public ReadOnly Property Heating_TotalActualPower As Measure(Of UnitPower)
            Get
                Return Heating_ActualOutput + If(Heating_Backloss, UnitPower.Zero)
            End Get
        End Property
#End Region

#Region "Cooling"
        ''' <summary>The cooling output per floor area the tubing gives, as worked out.</summary>
        Public Property Cooling_ActualUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The heat gained at the panel's back over this area, as worked out.</summary>
        Public Property Cooling_Backloss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The cooling supply water temperature the area needs, as worked out.</summary>
        Public Property Cooling_SupplyTempRequired As Measure(Of UnitTemperature)

        ''' <summary>The cooling output the area needs: the panel's required unit output x the area.</summary>
        Public ReadOnly Property Cooling_RequiredOutput As Measure(Of UnitPower)
            Get
                If Panel Is Nothing OrElse Panel.Cooling_RequiredUnitOutput Is Nothing Then Return UnitPower.Zero
                Return Panel.Cooling_RequiredUnitOutput * m_Area
            End Get
        End Property

        ''' <summary>The cooling output given: the actual unit output x the area.</summary>
        Public ReadOnly Property Cooling_ActualOutput As Measure(Of UnitPower)
            Get
                If Cooling_ActualUnitOutput Is Nothing Then Return UnitPower.Zero
                Return Cooling_ActualUnitOutput * m_Area
            End Get
        End Property

        ''' <summary>The cooling the water must give: the required output plus the back gain.</summary>
        Public ReadOnly Property Cooling_TotalRequiredPower As Measure(Of UnitPower)
            Get
                Return Cooling_RequiredOutput + If(Cooling_Backloss, UnitPower.Zero)
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' Tubing areas (of a room's panel or of a circuit), with their totals: an output total is the
    ''' sum over the areas, a unit output is the total output over the total area.
    ''' </summary>
    <Serializable()>
    Public Class RadiantTubingAreaCollection
        Inherits Collection(Of RadiantTubingArea)

        ''' <summary>Makes an empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a list of the given areas.</summary>
        Public Sub New(ByVal areas As IEnumerable(Of RadiantTubingArea))
            For Each a In areas
                Add(a)
            Next
        End Sub

#Region "Filters"
        ''' <summary>The areas where the circuit is one of the area's own.</summary>
        Public ReadOnly Property PrimaryHeatingAreas As RadiantTubingAreaCollection
            Get
                Return New RadiantTubingAreaCollection(Me.Where(Function(a) a.IsPrimaryHeatingArea))
            End Get
        End Property

        ''' <summary>True when the circuit is the own circuit of one of the areas.</summary>
        Public ReadOnly Property HasPrimaryHeatingArea As Boolean
            Get
                Return Me.Any(Function(a) a.IsPrimaryHeatingArea)
            End Get
        End Property

        ''' <summary>The area of largest floor area, or Nothing when the list is empty.</summary>
        Public ReadOnly Property LargestArea As RadiantTubingArea
            Get
                Return Me.OrderByDescending(Function(a) a.Area.ConvertTo(UnitArea.Meters2)).FirstOrDefault()
            End Get
        End Property

        ''' <summary>The areas in radiant heated rooms or snow melt areas.</summary>
        Public ReadOnly Property HeatedAreas As RadiantTubingAreaCollection
            Get
                Return New RadiantTubingAreaCollection(Me.Where(Function(a) a.RadiantArea IsNot Nothing AndAlso a.RadiantArea.IsRadiantHeating))
            End Get
        End Property

        ''' <summary>The areas in rooms the radiant system cools.</summary>
        Public ReadOnly Property CooledAreas As RadiantTubingAreaCollection
            Get
                Return New RadiantTubingAreaCollection(Me.Where(Function(a) a.Room IsNot Nothing AndAlso a.Room.IsRadiantCooling))
            End Get
        End Property

        ''' <summary>The circuits of the areas, each once.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Return New CircuitsCollection(Me.Where(Function(a) a.Circuit IsNot Nothing).Select(Function(a) a.Circuit).Distinct())
            End Get
        End Property
#End Region

#Region "Totals"
        ''' <summary>The sum of the areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Return Me.Sum(Function(a) a.Area.ConvertTo(UnitArea.Meters2)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>The tube length in the areas.</summary>
        Public ReadOnly Property TotalTubingLength As Measure(Of UnitLength)
            Get
                Return Me.Sum(Function(a) a.TubingLength.ConvertTo(UnitLength.Meters)) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>The mean tube spacing: the total area over the total tube length (Nothing without tube).</summary>
        Public ReadOnly Property TubeSpacingAverage As Measure(Of UnitLength)
            Get
                Dim length = TotalTubingLength.ConvertTo(UnitLength.Meters)
                If length <= 0 Then Return Nothing
                Return (TotalArea.ConvertTo(UnitArea.Meters2) / length) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>The highest mean water temperature the areas need (0 °C when none is worked out, as a manifold's unset required temperature).</summary>
        Public ReadOnly Property Heating_MaxRequiredAverageTemp As Measure(Of UnitTemperature)
            Get
                Dim t As Measure(Of UnitTemperature) = Nothing
                For Each a In Me
                    If a.Heating_TemperatureAverageRequired IsNot Nothing AndAlso (t Is Nothing OrElse a.Heating_TemperatureAverageRequired > t) Then t = a.Heating_TemperatureAverageRequired
                Next
                Return If(t, 0 * UnitTemperature.Celcius)
            End Get
        End Property

        ''' <summary>The warmest heating design temperature of the areas' rooms (Nothing without rooms).</summary>
        Public Function MaxRoomTemperature() As Measure(Of UnitTemperature)
            Dim t As Measure(Of UnitTemperature) = Nothing
            For Each a In Me
                If a.Room Is Nothing Then Continue For
                Dim rt = a.Room.HeatingDesignTemperature
                If rt IsNot Nothing AndAlso (t Is Nothing OrElse rt > t) Then t = rt
            Next
            Return t
        End Function

        ''' <summary>The heat output the areas need.</summary>
        Public ReadOnly Property Heating_TotalRequiredOutput As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Heating_RequiredOutput)
            End Get
        End Property

        ''' <summary>The heat output the areas give.</summary>
        Public ReadOnly Property Heating_TotalActualOutput As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Heating_ActualOutput)
            End Get
        End Property

        ''' <summary>The heat lost at the panels' backs over the areas.</summary>
        Public ReadOnly Property Heating_TotalBackloss As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Heating_Backloss)
            End Get
        End Property

        ''' <summary>The heat the water must give: required output plus back loss.</summary>
        Public ReadOnly Property Heating_TotalRequiredPower As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Heating_TotalRequiredPower)
            End Get
        End Property

        ''' <summary>The heat the water gives: actual output plus back loss.</summary>
        Public ReadOnly Property Heating_TotalActualPower As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Heating_TotalActualPower)
            End Get
        End Property

        ''' <summary>The heat output given per floor area: the total actual output over the total area.</summary>
        Public ReadOnly Property Heating_UnitOutput As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(Heating_TotalActualOutput)
            End Get
        End Property

        ''' <summary>The cooling output the areas need.</summary>
        Public ReadOnly Property Cooling_TotalRequiredOutput As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Cooling_RequiredOutput)
            End Get
        End Property

        ''' <summary>The cooling output the areas give.</summary>
        Public ReadOnly Property Cooling_TotalActualOutput As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Cooling_ActualOutput)
            End Get
        End Property

        ''' <summary>The heat gained at the panels' backs over the areas.</summary>
        Public ReadOnly Property Cooling_TotalBackloss As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Cooling_Backloss)
            End Get
        End Property

        ''' <summary>The cooling the water must give: required output plus back gain.</summary>
        Public ReadOnly Property Cooling_TotalRequiredPower As Measure(Of UnitPower)
            Get
                Return Total(Function(a) a.Cooling_TotalRequiredPower)
            End Get
        End Property

        ''' <summary>The cooling output given per floor area: the total actual output over the total area.</summary>
        Public ReadOnly Property Cooling_UnitOutput As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(Cooling_TotalActualOutput)
            End Get
        End Property
#End Region

#Region "Helpers"
        Private Function Total(ByVal value As Func(Of RadiantTubingArea, Measure(Of UnitPower))) As Measure(Of UnitPower)
            Dim w As Double = 0
            For Each a In Me
                Dim v = value(a)
                If v IsNot Nothing Then w += v.ConvertTo(UnitPower.Watts)
            Next
            Return w * UnitPower.Watts
        End Function

        Private Function PerArea(ByVal power As Measure(Of UnitPower)) As Measure(Of UnitPowerFlux)
            Dim area = TotalArea.ConvertTo(UnitArea.Meters2)
            If area <= 0 Then Return UnitPowerFlux.Zero
            Return (power.ConvertTo(UnitPower.Watts) / area) * UnitPowerFlux.Watts_Per_m2
        End Function
#End Region

    End Class

End Namespace
