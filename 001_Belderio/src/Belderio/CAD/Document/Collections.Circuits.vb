Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The totals and queries over a list of circuits that the radiant calculations, summaries
    ' and quick design read.
    Partial Public Class CircuitsCollection

#Region "Copies and settings"
        ''' <summary>A new list holding the same circuits.</summary>
        Public Function ShallowCopy() As CircuitsCollection
            Return New CircuitsCollection(Me)
        End Function

        ''' <summary>Gives every circuit an actuator, or takes them all away.</summary>
        Public Sub SetAllActuators(ByVal hasActuator As Boolean)
            For Each c In Me
                c.HasActuator = hasActuator
            Next
        End Sub

        ''' <summary>The heated panels the quick design circuits of the list lie in, each once, in the order met.</summary>
        Public ReadOnly Property Panels As QuickHeatedPanelCollection
            Get
                Dim result As New QuickHeatedPanelCollection
                For Each c In Me.OfType(Of QuickCircuit)()
                    If c.RadiantArea IsNot Nothing AndAlso Not result.Contains(c.RadiantArea) Then result.Add(c.RadiantArea)
                Next
                Return result
            End Get
        End Property
        ''' <summary>
        ''' Numbers the circuits from the start number per manifold in their present order, and names
        ''' each prefix, separator and number (e.g. "Circuit 1").
        ''' </summary>
        Public Sub RenumberCircuits(ByVal prefix As String, ByVal separator As String, ByVal startNumber As Integer)
            Dim nextNumber As New Dictionary(Of Guid, Integer)
            For Each c In Me
                Dim key = If(c.ManifoldID, Guid.Empty)
                Dim n As Integer
                If Not nextNumber.TryGetValue(key, n) Then n = startNumber
                nextNumber(key) = n + 1
                c.OpenForWrite()
                c.Renumber(n)
                c.Name = prefix & separator & n.ToString()
            Next
        End Sub
#End Region

#Region "Zones and temperature drops"
        ''' <summary>True when the circuits belong to more than one zone (a quick circuit without a zone counts its panel's).</summary>
        Public ReadOnly Property IsMultiZone As Boolean
            Get
                Return Me.Select(Function(c) ZoneOf(c)).Where(Function(z) z IsNot Nothing).Distinct().Count() > 1
            End Get
        End Property

        Private Shared Function ZoneOf(ByVal c As Circuit) As Zone
            If c.Zone IsNot Nothing Then Return c.Zone
            Dim q = TryCast(c, QuickCircuit)
            If q IsNot Nothing AndAlso q.RadiantArea IsNot Nothing Then Return q.RadiantArea.Zone
            Return Nothing
        End Function

        ''' <summary>The smallest heating design temperature drop of the circuits, or Nothing for none.</summary>
        Public ReadOnly Property MinDesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = Nothing
                For Each c In Me
                    Dim dt = c.Heating_DesignDeltaT
                    If dt IsNot Nothing AndAlso (result Is Nothing OrElse dt < result) Then result = dt
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' True when a circuit's temperature drop follows from its flow instead of being held at a
        ''' design drop: its delta T mode is none of the default, design, fixed or manual drop modes.
        ''' </summary>
        Public ReadOnly Property AnyVariableDeltaT As Boolean
            Get
                Return Me.Any(Function(c) Not s_FixedDeltaTModes.Contains(c.DeltaTMode))
            End Get
        End Property

        Private Shared ReadOnly s_FixedDeltaTModes As CircuitDeltaTMode() = {
            CircuitDeltaTMode.DefaultDeltaT, CircuitDeltaTMode.DeltaT, CircuitDeltaTMode.DesignDeltaT,
            CircuitDeltaTMode.FixedDeltaT, CircuitDeltaTMode.FixedDeltaT_Flowrate_Design, CircuitDeltaTMode.FixedLongDeltaT,
            CircuitDeltaTMode.FixedLongDeltaT_Design, CircuitDeltaTMode.ManualDeltaT, CircuitDeltaTMode.UseDesignDeltaT,
            CircuitDeltaTMode.UseFixedDeltaT}
#End Region

#Region "Loads and head loss"
        ''' <summary>The heat the circuits must give in heating: the sum of their required powers.</summary>
        Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Heating_TotalRequiredPower)
            End Get
        End Property

        ''' <summary>The heat the circuits must take away in cooling: the sum of their required powers.</summary>
        Public ReadOnly Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Cooling_TotalRequiredPower)
            End Get
        End Property

        ''' <summary>
        ''' The largest head loss from the supply through a circuit and back (see
        ''' Circuit.HeadlossToSupply); zero for no circuits.
        ''' </summary>
        Public ReadOnly Property MaxHeadlossToSupply As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each c In Me
                    Dim h = c.HeadlossToSupply
                    If h IsNot Nothing Then result = Measure(Of UnitPressure).Max(result, h)
                Next
                Return result
            End Get
        End Property

        Private Function SumPower(ByVal value As Func(Of Circuit, Measure(Of UnitPower))) As Measure(Of UnitPower)
            Dim total As Measure(Of UnitPower) = UnitPower.Zero
            For Each c In Me
                Dim v = value(c)
                If v IsNot Nothing Then total = total + v
            Next
            Return total
        End Function
#End Region

    End Class

End Namespace
