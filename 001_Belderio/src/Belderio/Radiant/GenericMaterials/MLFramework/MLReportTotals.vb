Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

    ' The totals, filters and texts the materials list reports read from the materials list's
    ' supplies, manifolds, circuits, tubing areas and rooms.

#Region " Water temperatures "
    Partial Public Class MLWaterTemperatureCollection

        ''' <summary>True when the supplies do not all carry the same fluid.</summary>
        Public ReadOnly Property HasMultipleFluidTypes As Boolean
            Get
                Return Me.Select(Function(w) If(w.Fluid Is Nothing, String.Empty, w.Fluid.Name)).Distinct().Count() > 1
            End Get
        End Property

        ''' <summary>The largest head loss of the supplies (Nothing when none is known).</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim best As Measure(Of UnitPressure) = Nothing
                For Each w As MLWaterTemperature In Me
                    If w.MaxHeadloss IsNot Nothing AndAlso (best Is Nothing OrElse w.MaxHeadloss > best) Then best = w.MaxHeadloss
                Next
                Return best
            End Get
        End Property

    End Class
#End Region

#Region " Manifolds "
    Partial Public Class MLSupplyReturnInfo

        ''' <summary>Tube, equivalent length and fitting head losses together.</summary>
        Public ReadOnly Property TotalHeadloss As Measure(Of UnitPressure)
            Get
                Dim total As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each loss In {TubeHeadloss, EquivalentLengthHeadloss, FittingHeadloss}
                    If loss IsNot Nothing Then total += loss
                Next
                Return total
            End Get
        End Property

    End Class

    Partial Public Class MLManifold

        ''' <summary>The largest heating temperature drop of the circuits.</summary>
        Public ReadOnly Property Heating_MaxTempDrop As Measure(Of UnitTemperatureDiff)
            Get
                Return Circuits.Heating_MaxDeltaT
            End Get
        End Property

        ''' <summary>The largest cooling temperature rise of the circuits.</summary>
        Public ReadOnly Property Cooling_MaxTempDrop As Measure(Of UnitTemperatureDiff)
            Get
                Return Circuits.Cooling_MaxDeltaT
            End Get
        End Property

        ''' <summary>Cooling load of the circuits.</summary>
        Public ReadOnly Property Cooling_Load As Measure(Of UnitPower)
            Get
                Return Circuits.Cooling_TotalLoad
            End Get
        End Property

        ''' <summary>Lowest supply temperature a circuit needs for cooling.</summary>
        Public ReadOnly Property Cooling_RequiredTemp As Measure(Of UnitTemperature)
            Get
                Return Circuits.Cooling_MinRequiredTemp
            End Get
        End Property

    End Class

    Partial Public Class MLManifoldCollection

        ''' <summary>The manifolds' names joined by ", ".</summary>
        Public ReadOnly Property ManifoldsString As String
            Get
                Return String.Join(", ", Me.Select(Function(m) m.Name))
            End Get
        End Property

        ''' <summary>The manifolds of radiant (not snow melt) supplies.</summary>
        Public Function RadiantManifolds() As MLManifoldCollection
            Dim result As New MLManifoldCollection
            For Each m As MLManifold In Me
                If Not m.IsSnowMelt Then result.Add(m)
            Next
            Return result
        End Function

    End Class
#End Region

#Region " Circuits "
    Partial Public Class MLCircuit

        ''' <summary>The circuit's spacings, for a report to show as a range.</summary>
        Public Function ReportDisplaySpacings() As MeasureCollection(Of UnitLength)
            Dim result As New MeasureCollection(Of UnitLength)
            For Each s In DisplaySpacings
                If s IsNot Nothing AndAlso s > UnitLength.Zero Then result.Add(s)
            Next
            Return result
        End Function

    End Class

    Partial Public Class MLCircuitCollection

        ''' <summary>A new collection holding the same circuits, to sort without changing this one.</summary>
        Public Function ShallowCopy() As MLCircuitCollection
            Dim result As New MLCircuitCollection
            For Each c As MLCircuit In Me
                result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>The circuits of one zone.</summary>
        Public Function FilterByZone(ByVal zone As MLZone) As MLCircuitCollection
            Return Filter(Function(c) c.Zone Is zone)
        End Function

        ''' <summary>The circuits of snow melt manifolds.</summary>
        Public ReadOnly Property SnowMeltCircuits As MLCircuitCollection
            Get
                Return Filter(Function(c) c.Manifold IsNot Nothing AndAlso c.Manifold.IsSnowMelt)
            End Get
        End Property

        ''' <summary>The spacings of every circuit.</summary>
        Public ReadOnly Property DisplaySpacings As MeasureCollection(Of UnitLength)
            Get
                Dim result As New MeasureCollection(Of UnitLength)
                For Each c As MLCircuit In Me
                    For Each s In c.DisplaySpacings
                        If s IsNot Nothing Then result.Add(s)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>Tube length per circuit: total length over the number of circuits (zero without circuits).</summary>
        Public ReadOnly Property AverageLength As Measure(Of UnitLength)
            Get
                If Count = 0 Then Return UnitLength.Zero
                Return TotalLength / Count
            End Get
        End Property

        ''' <summary>The circuits' tube lengths by tube type.</summary>
        Public ReadOnly Property CircuitTubingSummary As CircuitTubeTypeSummaryMLCollection
            Get
                Return New CircuitTubeTypeSummaryMLCollection(Me)
            End Get
        End Property

        ''' <summary>The distinct zones the circuits serve.</summary>
        Public ReadOnly Property ZonesServed As MLZoneCollection
            Get
                Return Zones
            End Get
        End Property

        ''' <summary>True when any circuit has a balancing valve setting.</summary>
        Public ReadOnly Property HasValveSettings As Boolean
            Get
                Return Me.Any(Function(c) Not String.IsNullOrEmpty(c.ValveSetting))
            End Get
        End Property

        ''' <summary>Lowest supply temperature a circuit needs for cooling (Nothing when none is known).</summary>
        Public ReadOnly Property Cooling_MinRequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim low As Measure(Of UnitTemperature) = Nothing
                For Each c As MLCircuit In Me
                    If c.Cooling_RequiredTemp IsNot Nothing AndAlso (low Is Nothing OrElse c.Cooling_RequiredTemp < low) Then low = c.Cooling_RequiredTemp
                Next
                Return low
            End Get
        End Property

        ''' <summary>Heating capacity of the circuits.</summary>
        Public ReadOnly Property Heating_TotalPeakCapacity As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Heating_PeakCapacity)
            End Get
        End Property

        ''' <summary>Cooling capacity of the circuits.</summary>
        Public ReadOnly Property Cooling_TotalPeakCapacity As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Cooling_PeakCapacity)
            End Get
        End Property

        ''' <summary>Smallest heating design temperature drop (Nothing when none is set).</summary>
        Public ReadOnly Property Heating_MinDesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return MinOf(Function(c) c.Heating_DesignDeltaT)
            End Get
        End Property

        ''' <summary>Smallest cooling design temperature rise (Nothing when none is set).</summary>
        Public ReadOnly Property Cooling_MinDesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return MinOf(Function(c) c.Cooling_DesignDeltaT)
            End Get
        End Property

        ''' <summary>True when any circuit's temperature drop follows its load (a variable delta-T mode).</summary>
        Public ReadOnly Property AnyVariableDeltaTMode As Boolean
            Get
                Return Me.Any(Function(c) IsVariableDeltaT(c.DeltaTMode))
            End Get
        End Property

        ''' <summary>True when any circuit has a variable delta-T or a fixed flow rate.</summary>
        Public ReadOnly Property AnyVariableDeltaT_OR_FixedFlow_Mode As Boolean
            Get
                Return Me.Any(Function(c) IsVariableDeltaT(c.DeltaTMode) OrElse c.DeltaTMode = CircuitDeltaTMode.FixedCircuitFlowrate)
            End Get
        End Property

        ''' <summary>True when every circuit's temperature drop is fixed or forced to the design drop.</summary>
        Public ReadOnly Property All_FixedDeltaT_OR_ForceDeltaT_Mode As Boolean
            Get
                Return Me.All(Function(c) c.DeltaTMode = CircuitDeltaTMode.FixedDeltaT OrElse c.DeltaTMode = CircuitDeltaTMode.FixedLongDeltaT OrElse
                                        c.DeltaTMode = CircuitDeltaTMode.FixedDeltaT_Flowrate_Design OrElse c.DeltaTMode = CircuitDeltaTMode.DesignDeltaT)
            End Get
        End Property

        Private Shared Function IsVariableDeltaT(ByVal mode As CircuitDeltaTMode) As Boolean
            Return mode = CircuitDeltaTMode.DefaultDeltaT OrElse mode = CircuitDeltaTMode.DeltaT OrElse mode = CircuitDeltaTMode.DeltaTAndFlow
        End Function

        Private Function Filter(ByVal keep As Func(Of MLCircuit, Boolean)) As MLCircuitCollection
            Dim result As New MLCircuitCollection
            For Each c As MLCircuit In Me
                If keep(c) Then result.Add(c)
            Next
            Return result
        End Function

        Private Function MinOf(ByVal value As Func(Of MLCircuit, Measure(Of UnitTemperatureDiff))) As Measure(Of UnitTemperatureDiff)
            Dim low As Measure(Of UnitTemperatureDiff) = Nothing
            For Each c As MLCircuit In Me
                Dim v As Measure(Of UnitTemperatureDiff) = value(c)
                If v IsNot Nothing AndAlso (low Is Nothing OrElse v < low) Then low = v
            Next
            Return low
        End Function

    End Class

    Partial Public Class CircuitTubeTypeSummaryCollection

        ''' <summary>The tube types' names joined by ", ".</summary>
        Public ReadOnly Property TubeTypesString As String
            Get
                Return String.Join(", ", Me.Select(Function(s) s.Text))
            End Get
        End Property

    End Class

    Partial Public Class MLTubingAreaCollection

        ''' <summary>Floor area of the tubing areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each t As MLTubingArea In Me
                    If t.Area IsNot Nothing Then total += t.Area
                Next
                Return total
            End Get
        End Property

        ''' <summary>Tube length laid in the tubing areas.</summary>
        Public ReadOnly Property TotalTubingLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each t As MLTubingArea In Me
                    If t.TubingLength IsNot Nothing Then total += t.TubingLength
                Next
                Return total
            End Get
        End Property

    End Class
#End Region

#Region " Radiant areas "
    Partial Public Class MLRadiantArea

        ''' <summary>True when the area is heated, by radiant tubing or any other heating.</summary>
        Public ReadOnly Property IsHeated As Boolean
            Get
                Return IsRadiantHeating OrElse (HeatingType IsNot Nothing AndAlso HeatingType IsNot HeatLoss.HeatingType.NotHeated)
            End Get
        End Property

    End Class

    Partial Public Class MLRadiantAreaCollection

        ''' <summary>The heated areas.</summary>
        Public Function HeatedRooms() As MLRadiantAreaCollection
            Return Filter(Function(a) a.IsHeated)
        End Function

        ''' <summary>The areas heated or cooled by any means.</summary>
        Public Function ConditionedRoomsAny() As MLRadiantAreaCollection
            Return Filter(Function(a) a.IsHeated OrElse a.IsRadiantCooling)
        End Function

        ''' <summary>The areas the radiant system heats.</summary>
        Public Function RadiantHeatingAreas() As MLRadiantAreaCollection
            Return Filter(Function(a) a.IsRadiantHeating)
        End Function

        ''' <summary>Sum of the gross areas.</summary>
        Public ReadOnly Property TotalGrossArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each a As MLRadiantArea In Me
                    If a.GrossArea IsNot Nothing Then total += a.GrossArea
                Next
                Return total
            End Get
        End Property

        ''' <summary>Sum of the heated areas.</summary>
        Public ReadOnly Property TotalHeatedArea As Measure(Of UnitArea)
            Get
                Return TotalArea
            End Get
        End Property

        ''' <summary>The distinct heating types of the areas, joined by ", ".</summary>
        Public Function HeatingTypesText() As String
            Return String.Join(", ", Me.Where(Function(a) a.HeatingType IsNot Nothing).Select(Function(a) a.HeatingType.Name).Distinct())
        End Function

        ''' <summary>The distinct panel constructions of the areas, joined by ", ".</summary>
        Public ReadOnly Property ShortPanelTypesText As String
            Get
                Return String.Join(", ", Me.Where(Function(a) a.PanelStructure IsNot Nothing).Select(Function(a) a.PanelStructure.Name).Distinct())
            End Get
        End Property

        Private Function Filter(ByVal keep As Func(Of MLRadiantArea, Boolean)) As MLRadiantAreaCollection
            Dim result As New MLRadiantAreaCollection
            For Each a As MLRadiantArea In Me
                If keep(a) Then result.Add(a)
            Next
            Return result
        End Function

    End Class

    Partial Public Class MLFloorplanCollection

        ''' <summary>The radiant areas of every floor plan that are not snow melt areas.</summary>
        Public Function RoomAreas() As MLRadiantAreaCollection
            Dim result As New MLRadiantAreaCollection
            For Each fp As MLFloorPlan In Me
                For Each a As MLRadiantArea In fp.RadiantAreas
                    If Not TypeOf a Is MLSnowMeltArea Then result.Add(a)
                Next
            Next
            Return result
        End Function

    End Class
#End Region

End Namespace
