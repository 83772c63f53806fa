Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

#Region " Water temperatures "
    ''' <summary>
    ''' A water temperature (supply) with its fluid and manifolds.
    ''' </summary>
    Public Class MLWaterTemperature
        Inherits MLObject

        ''' <summary>A supply with its ID.</summary>
        Public Sub New(ByVal id As String)
            MyBase.New(id, Nothing)
        End Sub

        ''' <summary>A supply made from the drawing's water temperature.</summary>
        Public Sub New(ByVal id As String, ByVal source As Object)
            MyBase.New(id, source)
        End Sub

        ''' <summary>The ID (the supply key of quick designs).</summary>
        Public ReadOnly Property WaterTempID As String
            Get
                Return ID
            End Get
        End Property

        ''' <summary>Supply temperature when heating.</summary>
        Public Property Heating_Temperature As Measure(Of UnitTemperature)
        ''' <summary>Supply temperature when cooling.</summary>
        Public Property Cooling_Temperature As Measure(Of UnitTemperature)
        ''' <summary>True when the supply heats.</summary>
        Public Property IsHeatingEnabled As Boolean = True
        ''' <summary>True when the supply cools.</summary>
        Public Property IsCoolingEnabled As Boolean
        ''' <summary>True for snow melt supplies.</summary>
        Public Property IsSnowMelt As Boolean
        ''' <summary>The fluid.</summary>
        Public Property Fluid As Fluid = Fluid.Water
        ''' <summary>How the temperature is controlled.</summary>
        Public Property ControlSchemeSettings As WaterTempControlSchemeSettings
        ''' <summary>Circulator model.</summary>
        Public Property PumpModelID As String = String.Empty
        ''' <summary>Mixing valve model.</summary>
        Public Property ValveID As String = String.Empty
        ''' <summary>Heat exchanger model.</summary>
        Public Property HeatExchangerID As String = String.Empty
        ''' <summary>Largest head loss of the supply's manifolds.</summary>
        Public Property MaxHeadloss As Measure(Of UnitPressure)

        ''' <summary>The supply's manifolds.</summary>
        Public ReadOnly Property Manifolds As New MLManifoldCollection

        ''' <summary>Supply temperature of the primary mode (heating unless only cooling).</summary>
        Public ReadOnly Property Temperature As Measure(Of UnitTemperature)
            Get
                Return If(IsHeatingEnabled OrElse Not IsCoolingEnabled, Heating_Temperature, Cooling_Temperature)
            End Get
        End Property

        ''' <summary>The circuits of the manifolds.</summary>
        Public ReadOnly Property Circuits As MLCircuitCollection
            Get
                Return Manifolds.Circuits
            End Get
        End Property

        ''' <summary>Flow of all circuits.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Manifolds.TotalFlow
            End Get
        End Property

        ''' <summary>Heating load of all circuits.</summary>
        Public ReadOnly Property Heating_TotalLoad As Measure(Of UnitPower)
            Get
                Return Manifolds.TotalHeatingLoad
            End Get
        End Property

        ''' <summary>Cooling load of all circuits.</summary>
        Public ReadOnly Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                Return Manifolds.TotalCoolingLoad
            End Get
        End Property

        ''' <summary>
        ''' Fluid held by the circuits (bore area times length) and the supply and return tubing
        ''' of the manifolds (a supply and a return run of the given length each).
        ''' </summary>
        Public ReadOnly Property TotalFluidVolume As Measure(Of UnitVolume)
            Get
                Dim v As Double = 0
                For Each c As MLCircuit In Circuits
                    If c.TubeType IsNot Nothing AndAlso c.Length IsNot Nothing Then v += c.TubeType.CrossSectionalArea.ConvertTo(UnitArea.Meters2) * c.Length.ConvertTo(UnitLength.Meters)
                Next
                For Each m As MLManifold In Manifolds
                    If m.SRInfo.TubeType IsNot Nothing AndAlso m.SRInfo.Length IsNot Nothing Then v += 2 * m.SRInfo.TubeType.CrossSectionalArea.ConvertTo(UnitArea.Meters2) * m.SRInfo.Length.ConvertTo(UnitLength.Meters)
                Next
                Return v * UnitVolume.Meters3
            End Get
        End Property

        ''' <summary>Glycol in the fluid volume (volume times the glycol percentage).</summary>
        Public ReadOnly Property TotalGlycolVolume As Measure(Of UnitVolume)
            Get
                Dim pct As Double = If(Fluid Is Nothing, 0.0, Fluid.GlycolPercentage)
                Return TotalFluidVolume * (pct / 100.0)
            End Get
        End Property

    End Class

    ''' <summary>Water temperatures keyed by ID.</summary>
    Public Class MLWaterTemperatureCollection
        Inherits MLKeyedCollection(Of MLWaterTemperature)

        ''' <summary>Orders heating supplies before snow melt ones, each by name.</summary>
        Public Sub Sort()
            Dim sorted = Me.OrderBy(Function(w) w.IsSnowMelt).ThenBy(Function(w) w.Name, StringComparer.CurrentCultureIgnoreCase).ToList()
            Clear()
            For Each w In sorted
                Add(w)
            Next
        End Sub
    End Class
#End Region

#Region " Manifolds "
    ''' <summary>
    ''' Supply and return piping of a manifold.
    ''' </summary>
    Public Class MLSupplyReturnInfo
        ''' <summary>Length of the supply (and of the return) run.</summary>
        Public Property Length As Measure(Of UnitLength)
        ''' <summary>Tube type.</summary>
        Public Property TubeType As TubeType
        ''' <summary>Head loss of the tubing.</summary>
        Public Property TubeHeadloss As Measure(Of UnitPressure)
        ''' <summary>Head loss of the fittings' equivalent length.</summary>
        Public Property EquivalentLengthHeadloss As Measure(Of UnitPressure)
        ''' <summary>Equivalent length of the fittings.</summary>
        Public Property EquivalentLength As Measure(Of UnitLength)
        ''' <summary>Head loss of the fittings.</summary>
        Public Property FittingHeadloss As Measure(Of UnitPressure)
        ''' <summary>The fittings chosen.</summary>
        Public Property FittingSelectionInfo As Object
        ''' <summary>True when the piping is drawn as a pipe network.</summary>
        Public Property IsPipeNetworkSR As Boolean

        ''' <summary>True when there is supply and return tubing.</summary>
        Public ReadOnly Property HasSupplyReturn As Boolean
            Get
                Return IsPipeNetworkSR OrElse (Length IsNot Nothing AndAlso Length > UnitLength.Zero)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A manifold with its circuits.
    ''' </summary>
    Public Class MLManifold
        Inherits MLObject

        ''' <summary>A manifold made from the drawing's manifold, on the water temperature.</summary>
        Public Sub New(ByVal id As String, ByVal source As Object, ByVal waterTemperature As MLWaterTemperature)
            MyBase.New(id, source)
            Me.WaterTemperature = waterTemperature
        End Sub

        ''' <summary>The supply.</summary>
        Public Property WaterTemperature As MLWaterTemperature
        ''' <summary>The floor plan.</summary>
        Public Property FloorPlan As MLFloorPlan
        ''' <summary>Manifold number.</summary>
        Public Property Number As Integer
        ''' <summary>Manifold model.</summary>
        Public Property ManifoldSettings As ManifoldSettings
        ''' <summary>Largest head loss of a circuit with the manifold.</summary>
        Public Property MaxHeadloss As Measure(Of UnitPressure)
        ''' <summary>Head loss of the manifold body.</summary>
        Public Property BodyLoss As Measure(Of UnitPressure)
        ''' <summary>How the model was chosen.</summary>
        Public Property AutoSelectionSettings As Object
        ''' <summary>True when heating is the manifold's primary mode.</summary>
        Public Property IsPrimaryHeating As Boolean = True
        ''' <summary>Free use by reports.</summary>
        Public Property Tag As Object
        ''' <summary>Supply and return piping.</summary>
        Public ReadOnly Property SRInfo As New MLSupplyReturnInfo
        ''' <summary>The circuits.</summary>
        Public ReadOnly Property Circuits As New MLCircuitCollection

        ''' <summary>True on a snow melt supply.</summary>
        Public ReadOnly Property IsSnowMelt As Boolean
            Get
                Return WaterTemperature IsNot Nothing AndAlso WaterTemperature.IsSnowMelt
            End Get
        End Property

        ''' <summary>Flow of the circuits.</summary>
        Public ReadOnly Property FlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Circuits.TotalFlow
            End Get
        End Property

        ''' <summary>Heating load of the circuits.</summary>
        Public ReadOnly Property Heating_Load As Measure(Of UnitPower)
            Get
                Return Circuits.Heating_TotalLoad
            End Get
        End Property

        ''' <summary>Highest supply temperature a circuit needs.</summary>
        Public ReadOnly Property Heating_RequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim t As Measure(Of UnitTemperature) = Nothing
                For Each c As MLCircuit In Circuits
                    If c.Heating_RequiredTemp IsNot Nothing AndAlso (t Is Nothing OrElse c.Heating_RequiredTemp > t) Then t = c.Heating_RequiredTemp
                Next
                Return t
            End Get
        End Property

        ''' <summary>True when the circuits serve more than one zone.</summary>
        Public ReadOnly Property IsMultiZone As Boolean
            Get
                Return Circuits.Zones.Count > 1
            End Get
        End Property

        ''' <summary>Display text: the name.</summary>
        Public ReadOnly Property Text As String
            Get
                Return Name
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Manifolds keyed by ID, with their totals.
    ''' </summary>
    Public Class MLManifoldCollection
        Inherits MLKeyedCollection(Of MLManifold)

        ''' <summary>The circuits of all manifolds.</summary>
        Public ReadOnly Property Circuits As MLCircuitCollection
            Get
                Dim result As New MLCircuitCollection
                For Each m As MLManifold In Me
                    For Each c As MLCircuit In m.Circuits
                        result.Add(c)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The snow melt manifolds.</summary>
        Public ReadOnly Property SnowmeltManifolds As MLManifoldCollection
            Get
                Return Filter(Function(m) m.IsSnowMelt)
            End Get
        End Property

        ''' <summary>The manifolds with supply and return tubing.</summary>
        Public ReadOnly Property ManifoldsWithAnySupplyReturn As MLManifoldCollection
            Get
                Return Filter(Function(m) m.SRInfo.HasSupplyReturn)
            End Get
        End Property

        ''' <summary>Largest circuit head loss (Nothing without manifolds).</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Return MaxOf(Function(m) m.MaxHeadloss)
            End Get
        End Property

        ''' <summary>Largest body head loss (Nothing without manifolds).</summary>
        Public ReadOnly Property MaxBodyloss As Measure(Of UnitPressure)
            Get
                Return MaxOf(Function(m) m.BodyLoss)
            End Get
        End Property

        ''' <summary>Flow of all circuits.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Circuits.TotalFlow
            End Get
        End Property

        ''' <summary>Heating load of all circuits.</summary>
        Public ReadOnly Property TotalHeatingLoad As Measure(Of UnitPower)
            Get
                Return Circuits.Heating_TotalLoad
            End Get
        End Property

        ''' <summary>Cooling load of all circuits.</summary>
        Public ReadOnly Property TotalCoolingLoad As Measure(Of UnitPower)
            Get
                Return Circuits.Cooling_TotalLoad
            End Get
        End Property

        ''' <summary>Number of circuits.</summary>
        Public ReadOnly Property TotalNumberOfCircuits As Integer
            Get
                Return Circuits.Count
            End Get
        End Property

        ''' <summary>Number of circuit actuators.</summary>
        Public ReadOnly Property TotalNumberOfActuators As Integer
            Get
                Return Circuits.TotalNumberOfActuators
            End Get
        End Property

        ''' <summary>Number of different zones the circuits serve.</summary>
        Public ReadOnly Property TotalNumberOfZones As Integer
            Get
                Return Circuits.Zones.Count
            End Get
        End Property

        Private Function Filter(ByVal predicate As Func(Of MLManifold, Boolean)) As MLManifoldCollection
            Dim result As New MLManifoldCollection
            For Each m As MLManifold In Me
                If predicate(m) Then result.Add(m)
            Next
            Return result
        End Function

        Private Function MaxOf(ByVal value As Func(Of MLManifold, Measure(Of UnitPressure))) As Measure(Of UnitPressure)
            Dim best As Measure(Of UnitPressure) = Nothing
            For Each m As MLManifold In Me
                Dim v As Measure(Of UnitPressure) = value(m)
                If v IsNot Nothing AndAlso (best Is Nothing OrElse v > best) Then best = v
            Next
            Return best
        End Function

    End Class
#End Region

#Region " Circuits "
    ''' <summary>
    ''' A circuit: its tube, length, flow, loads and temperatures.
    ''' </summary>
    Public Class MLCircuit
        Inherits MLObject

        ''' <summary>A circuit made from the drawing's circuit (or Nothing) on the manifold.</summary>
        Public Sub New(ByVal source As Object, ByVal manifold As MLManifold)
            MyBase.New(Nothing, source)
            Me.Manifold = manifold
        End Sub

        ''' <summary>The manifold.</summary>
        Public Property Manifold As MLManifold
        ''' <summary>The floor plan.</summary>
        Public Property FloorPlan As MLFloorPlan
        ''' <summary>The zone, or Nothing.</summary>
        Public Property Zone As MLZone
        ''' <summary>Manifold and circuit number, for example 1-3.</summary>
        Public Property FullNumber As String = String.Empty
        ''' <summary>Names of the rooms served.</summary>
        Public Property RoomsServed As String = String.Empty
        ''' <summary>True when the circuit has an actuator.</summary>
        Public Property HasActuator As Boolean
        ''' <summary>Flow.</summary>
        Public Property FlowRate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        ''' <summary>Head loss.</summary>
        Public Property HeadLoss As Measure(Of UnitPressure)
        ''' <summary>Tube length.</summary>
        Public Property Length As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>Tube type.</summary>
        Public Property TubeType As TubeType
        ''' <summary>Floor area the circuit heats or cools.</summary>
        Public Property ActiveSurfaceArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>How the temperature drop is set.</summary>
        Public Property DeltaTMode As CircuitDeltaTMode
        ''' <summary>True when heating is the primary mode.</summary>
        Public Property IsPrimaryHeating As Boolean = True
        ''' <summary>Supply temperature needed when heating.</summary>
        Public Property Heating_RequiredTemp As Measure(Of UnitTemperature)
        ''' <summary>Design drop when heating.</summary>
        Public Property Heating_DesignDeltaT As Measure(Of UnitTemperatureDiff)
        ''' <summary>Drop reached when heating.</summary>
        Public Property Heating_ActualDeltaT As Measure(Of UnitTemperatureDiff)
        ''' <summary>Heating load.</summary>
        Public Property Heating_Load As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Heating capacity.</summary>
        Public Property Heating_PeakCapacity As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Supply temperature needed when cooling.</summary>
        Public Property Cooling_RequiredTemp As Measure(Of UnitTemperature)
        ''' <summary>Design rise when cooling.</summary>
        Public Property Cooling_DesignDeltaT As Measure(Of UnitTemperatureDiff)
        ''' <summary>Rise reached when cooling.</summary>
        Public Property Cooling_ActualDeltaT As Measure(Of UnitTemperatureDiff)
        ''' <summary>Cooling load.</summary>
        Public Property Cooling_Load As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Cooling capacity.</summary>
        Public Property Cooling_PeakCapacity As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Balancing valve setting.</summary>
        Public Property ValveSetting As String = String.Empty
        ''' <summary>Manifold chosen by the user in quick designs.</summary>
        Public Property CustomManifoldID As String = String.Empty
        ''' <summary>Tube spacings to show.</summary>
        Public ReadOnly Property DisplaySpacings As New List(Of Measure(Of UnitLength))
        ''' <summary>The circuit's parts in radiant areas.</summary>
        Public ReadOnly Property TubingAreas As New MLTubingAreaCollection

        ''' <summary>Heating load per unit of active area.</summary>
        Public ReadOnly Property Heating_LoadUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(Heating_Load)
            End Get
        End Property

        ''' <summary>Cooling load per unit of active area.</summary>
        Public ReadOnly Property Cooling_LoadUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(Cooling_Load)
            End Get
        End Property

        ''' <summary>Heating capacity per unit of active area.</summary>
        Public ReadOnly Property Heating_PeakCapacityUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(Heating_PeakCapacity)
            End Get
        End Property

        ''' <summary>Cooling capacity per unit of active area.</summary>
        Public ReadOnly Property Cooling_PeakCapacityUnit As Measure(Of UnitPowerFlux)
            Get
                Return PerArea(Cooling_PeakCapacity)
            End Get
        End Property

        ''' <summary>The distinct positive display spacings in the template's format, joined by " / ".</summary>
        Public Function ReportDisplaySpacings(ByVal template As IMeasureInputTemplate) As String
            Dim texts As New List(Of String)
            For Each s In DisplaySpacings
                If s IsNot Nothing AndAlso s > UnitLength.Zero Then
                    Dim t As String = template.Format(s)
                    If Not texts.Contains(t) Then texts.Add(t)
                End If
            Next
            Return String.Join(" / ", texts)
        End Function

        Private Function PerArea(ByVal power As Measure(Of UnitPower)) As Measure(Of UnitPowerFlux)
            If power Is Nothing OrElse ActiveSurfaceArea Is Nothing OrElse ActiveSurfaceArea.RawValue = 0 Then Return UnitPowerFlux.Zero
            Return CType(power / ActiveSurfaceArea, Measure(Of UnitPowerFlux))
        End Function

    End Class

    ''' <summary>
    ''' Circuits keyed by ID, with their totals.
    ''' </summary>
    Public Class MLCircuitCollection
        Inherits MLKeyedCollection(Of MLCircuit)

        ''' <summary>Flow of the circuits.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim q As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each c As MLCircuit In Me
                    If c.FlowRate IsNot Nothing Then q += c.FlowRate
                Next
                Return q
            End Get
        End Property

        ''' <summary>Tube length of the circuits.</summary>
        Public ReadOnly Property TotalLength As Measure(Of UnitLength)
            Get
                Dim l As Measure(Of UnitLength) = UnitLength.Zero
                For Each c As MLCircuit In Me
                    If c.Length IsNot Nothing Then l += c.Length
                Next
                Return l
            End Get
        End Property

        ''' <summary>Heating load of the circuits.</summary>
        Public ReadOnly Property Heating_TotalLoad As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Heating_Load)
            End Get
        End Property

        ''' <summary>Cooling load of the circuits.</summary>
        Public ReadOnly Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Cooling_Load)
            End Get
        End Property

        ''' <summary>Largest heating drop (Nothing when none is known).</summary>
        Public ReadOnly Property Heating_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return MaxOf(Function(c) c.Heating_ActualDeltaT)
            End Get
        End Property

        ''' <summary>Largest cooling rise (Nothing when none is known).</summary>
        Public ReadOnly Property Cooling_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return MaxOf(Function(c) c.Cooling_ActualDeltaT)
            End Get
        End Property

        ''' <summary>Largest head loss (Nothing when none is known).</summary>
        Public ReadOnly Property MaxHeadLoss As Measure(Of UnitPressure)
            Get
                Dim best As Measure(Of UnitPressure) = Nothing
                For Each c As MLCircuit In Me
                    If c.HeadLoss IsNot Nothing AndAlso (best Is Nothing OrElse c.HeadLoss > best) Then best = c.HeadLoss
                Next
                Return best
            End Get
        End Property

        ''' <summary>Number of circuits with an actuator.</summary>
        Public ReadOnly Property TotalNumberOfActuators As Integer
            Get
                Return Enumerable.Count(Me, Function(c) c.HasActuator)
            End Get
        End Property

        ''' <summary>Tube length by nominal size.</summary>
        Public ReadOnly Property CircuitSizeSummary As CircuitSizeSummaryCollection
            Get
                Dim result As New CircuitSizeSummaryCollection
                For Each c As MLCircuit In Me
                    If c.TubeType Is Nothing Then Continue For
                    If result.Contains(c.TubeType.NominalSize) Then
                        result(c.TubeType.NominalSize).Increment(c.Length)
                    Else
                        result.Add(New CircuitSizeSummary(c.TubeType.NominalSize, c.Length))
                    End If
                Next
                Return result
            End Get
        End Property

        ''' <summary>The distinct manifolds of the circuits.</summary>
        Public ReadOnly Property Manifolds As MLManifoldCollection
            Get
                Dim result As New MLManifoldCollection
                For Each c As MLCircuit In Me
                    If c.Manifold IsNot Nothing Then result.Add(c.Manifold)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The distinct zones of the circuits.</summary>
        Public ReadOnly Property Zones As MLZoneCollection
            Get
                Dim result As New MLZoneCollection
                For Each c As MLCircuit In Me
                    If c.Zone IsNot Nothing Then result.Add(c.Zone)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The tubing areas of every circuit.</summary>
        Public ReadOnly Property TubingAreasAll As MLTubingAreaCollection
            Get
                Dim result As New MLTubingAreaCollection
                For Each c As MLCircuit In Me
                    For Each t As MLTubingArea In c.TubingAreas
                        result.Add(t)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Orders the circuits by their full number, numerically part by part (1-2 before 1-10).
        ''' </summary>
        Public Sub SortByNumber()
            Dim sorted As List(Of MLCircuit) = Me.ToList()
            sorted.Sort(Function(a, b) CompareNumbers(a.FullNumber, b.FullNumber))
            Clear()
            For Each c As MLCircuit In sorted
                Add(c)
            Next
        End Sub

        Private Shared Function CompareNumbers(ByVal a As String, ByVal b As String) As Integer
            Dim pa() As String = If(a, String.Empty).Split("-"c, "."c)
            Dim pb() As String = If(b, String.Empty).Split("-"c, "."c)
            For i As Integer = 0 To Math.Min(pa.Length, pb.Length) - 1
                Dim na, nb As Integer
                Dim r As Integer
                If Integer.TryParse(pa(i), na) AndAlso Integer.TryParse(pb(i), nb) Then r = na.CompareTo(nb) Else r = String.Compare(pa(i), pb(i), StringComparison.OrdinalIgnoreCase)
                If r <> 0 Then Return r
            Next
            Return pa.Length.CompareTo(pb.Length)
        End Function

        Private Function SumPower(ByVal value As Func(Of MLCircuit, Measure(Of UnitPower))) As Measure(Of UnitPower)
            Dim total As Measure(Of UnitPower) = UnitPower.Zero
            For Each c As MLCircuit In Me
                Dim v As Measure(Of UnitPower) = value(c)
                If v IsNot Nothing Then total += v
            Next
            Return total
        End Function

        Private Function MaxOf(ByVal value As Func(Of MLCircuit, Measure(Of UnitTemperatureDiff))) As Measure(Of UnitTemperatureDiff)
            Dim best As Measure(Of UnitTemperatureDiff) = Nothing
            For Each c As MLCircuit In Me
                Dim v As Measure(Of UnitTemperatureDiff) = value(c)
                If v IsNot Nothing AndAlso (best Is Nothing OrElse v > best) Then best = v
            Next
            Return best
        End Function

    End Class

    ''' <summary>
    ''' The part of a circuit laid in one radiant area.
    ''' </summary>
    Public Class MLTubingArea

        ''' <summary>A part made from the drawing's tubing area (or Nothing).</summary>
        Public Sub New(ByVal source As Object)
            SourceObject = source
        End Sub

        ''' <summary>The drawing's tubing area, or Nothing.</summary>
        Public Property SourceObject As Object
        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Edge length.</summary>
        Public Property Perimeter As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>True when the part heats (rather than only carrying the tube through).</summary>
        Public Property IsPrimaryHeating As Boolean
        ''' <summary>Tube spacing.</summary>
        Public Property Spacing As Measure(Of UnitLength)
        ''' <summary>Tube length in the area.</summary>
        Public Property TubingLength As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>The radiant area.</summary>
        Public Property RadiantArea As MLRadiantArea
        ''' <summary>The circuit.</summary>
        Public Property Circuit As MLCircuit

    End Class

    ''' <summary>
    ''' Tubing areas.
    ''' </summary>
    Public Class MLTubingAreaCollection
        Inherits Collection(Of MLTubingArea)

        ''' <summary>The distinct circuits of the areas (only primary heating ones when asked).</summary>
        Public Function Circuits(ByVal primaryOnly As Boolean) As MLCircuitCollection
            Dim result As New MLCircuitCollection
            For Each t As MLTubingArea In Me
                If t.Circuit IsNot Nothing AndAlso (Not primaryOnly OrElse t.IsPrimaryHeating) AndAlso Not result.Contains(t.Circuit) Then result.Add(t.Circuit)
            Next
            Return result
        End Function

    End Class
#End Region

End Namespace
