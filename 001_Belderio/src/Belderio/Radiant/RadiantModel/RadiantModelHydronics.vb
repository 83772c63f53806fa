Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant.RadiantModel

#Region " Circuits "
    ''' <summary>
    ''' A circuit: tube, length, tubing areas and its heating state.
    ''' </summary>
    Public Class RadiantCircuit

        ''' <summary>
        ''' Heating values of a circuit.
        ''' </summary>
        Public Class CircuitHeating
            Private ReadOnly m_Circuit As RadiantCircuit

            Friend Sub New(ByVal circuit As RadiantCircuit)
                m_Circuit = circuit
            End Sub

            ''' <summary>Design temperature drop.</summary>
            Public Property DeltaT_Design As Measure(Of UnitTemperatureDiff)
            ''' <summary>Heat the circuit must give.</summary>
            Public Property TotalRequiredPower As Measure(Of UnitPower) = UnitPower.Zero
            ''' <summary>Supply temperature the circuit needs.</summary>
            Public Property SupplyTemperature_Required As Measure(Of UnitTemperature)
            ''' <summary>Return temperature.</summary>
            Public Property TemperatureOut As Measure(Of UnitTemperature)
            ''' <summary>Flow.</summary>
            Public Property Flowrate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
            ''' <summary>Head loss.</summary>
            Public Property HeadLoss As Measure(Of UnitPressure)
            ''' <summary>Mean water temperature reached.</summary>
            Public Property AverageTemperature_Actual As Measure(Of UnitTemperature)

            ''' <summary>Supply temperature: that of the manifold's water supply (Nothing without one).</summary>
            Public ReadOnly Property SupplyTemperature As Measure(Of UnitTemperature)
                Get
                    Dim m As RadiantManifold = m_Circuit.Manifold
                    If m Is Nothing OrElse m.WaterTemperatureSupply Is Nothing Then Return Nothing
                    Return m.WaterTemperatureSupply.Heating.Temperature
                End Get
            End Property

            ''' <summary>Temperature drop reached: supply minus return.</summary>
            Public ReadOnly Property DeltaT_Actual As Measure(Of UnitTemperatureDiff)
                Get
                    If SupplyTemperature Is Nothing OrElse TemperatureOut Is Nothing Then Return Nothing
                    Return SupplyTemperature - TemperatureOut
                End Get
            End Property

            ''' <summary>Highest mean water temperature a tubing area of the circuit needs.</summary>
            Public ReadOnly Property AverageTemperature_Required As Measure(Of UnitTemperature)
                Get
                    Dim t As Measure(Of UnitTemperature) = Nothing
                    For Each a As RadiantTubingArea In m_Circuit.TubingAreas
                        Dim r As Measure(Of UnitTemperature) = a.Heating.TemperatureAverageRequired
                        If r IsNot Nothing AndAlso (t Is Nothing OrElse r > t) Then t = r
                    Next
                    Return t
                End Get
            End Property

            ''' <summary>
            ''' Lowest return the water can reach: the warmest room the circuit passes through.
            ''' </summary>
            Public ReadOnly Property TemperatureOut_LowestAvailable As Measure(Of UnitTemperature)
                Get
                    Return m_Circuit.TubingAreas.Heating.MaxRoomTemperature()
                End Get
            End Property
        End Class

        ''' <summary>An unnamed circuit made from nothing (name and source set later).</summary>
        Public Sub New()
            Me.New(String.Empty, Nothing)
        End Sub

        ''' <summary>A circuit made from source.</summary>
        Public Sub New(ByVal name As String, ByVal source As Object)
            Me.Name = name
            Me.SourceObject = source
            Heating = New CircuitHeating(Me)
        End Sub

        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>The drawing's circuit.</summary>
        Public Property SourceObject As Object
        ''' <summary>Tube length.</summary>
        Public Property Length As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>How drop and flow are set.</summary>
        Public Property DeltaTMode As CircuitDeltaTMode
        ''' <summary>Tube type.</summary>
        Public Property TubeType As TubeType
        ''' <summary>Zone ID.</summary>
        Public Property Zone As String = String.Empty
        ''' <summary>The manifold, or Nothing.</summary>
        Public Property Manifold As RadiantManifold
        ''' <summary>Head loss at the design flow.</summary>
        Public Property HeadLoss_Design As Measure(Of UnitPressure)
        ''' <summary>Design flow.</summary>
        Public Property Flowrate_Design As Measure(Of UnitVolumetricFlowRate)
        ''' <summary>Tubing areas.</summary>
        Public ReadOnly Property TubingAreas As New RadiantTubingAreaCollection
        ''' <summary>Heating values.</summary>
        Public ReadOnly Property Heating As CircuitHeating

        ''' <summary>The fluid of the manifold's water supply (water without one).</summary>
        Public ReadOnly Property Fluid As Fluid
            Get
                If Manifold IsNot Nothing AndAlso Manifold.WaterTemperatureSupply IsNot Nothing AndAlso Manifold.WaterTemperatureSupply.Fluid IsNot Nothing Then Return Manifold.WaterTemperatureSupply.Fluid
                Return Fluid.Water
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Circuits, with their heating totals.
    ''' </summary>
    Public Class RadiantCircuitCollection
        Inherits Collection(Of RadiantCircuit)

        ''' <summary>
        ''' Heating totals of circuits.
        ''' </summary>
        Public Class CircuitsHeating
            Private ReadOnly m_Circuits As RadiantCircuitCollection

            Friend Sub New(ByVal circuits As RadiantCircuitCollection)
                m_Circuits = circuits
            End Sub

            ''' <summary>Highest supply temperature a circuit needs (Nothing when none needs one).</summary>
            Public ReadOnly Property RequiredSupplyTemp As Measure(Of UnitTemperature)
                Get
                    Dim t As Measure(Of UnitTemperature) = Nothing
                    For Each c As RadiantCircuit In m_Circuits
                        Dim r As Measure(Of UnitTemperature) = c.Heating.SupplyTemperature_Required
                        If r IsNot Nothing AndAlso (t Is Nothing OrElse r > t) Then t = r
                    Next
                    Return t
                End Get
            End Property
        End Class

        ''' <summary>An empty collection.</summary>
        Public Sub New()
            Heating = New CircuitsHeating(Me)
        End Sub

        ''' <summary>Heating totals.</summary>
        Public ReadOnly Property Heating As CircuitsHeating

        ''' <summary>Adds and returns a new circuit.</summary>
        Public Overloads Function Add(ByVal name As String, ByVal source As Object) As RadiantCircuit
            Dim c As New RadiantCircuit(name, source)
            Add(c)
            Return c
        End Function

    End Class
#End Region

#Region " Manifolds "
    ''' <summary>
    ''' A manifold: its circuits and water supply.
    ''' </summary>
    Public Class RadiantManifold

        ''' <summary>
        ''' Heating values of a manifold.
        ''' </summary>
        Public Class ManifoldHeating
            Private ReadOnly m_Manifold As RadiantManifold

            Friend Sub New(ByVal manifold As RadiantManifold)
                m_Manifold = manifold
            End Sub

            ''' <summary>Supply temperature the manifold's circuits need.</summary>
            Public Property SupplyTempRequired As Measure(Of UnitTemperature)

            ''' <summary>Head loss of the manifold body.</summary>
            Public Property BodyHeadloss As Measure(Of UnitPressure)

            ''' <summary>Flow of the circuits.</summary>
            Public ReadOnly Property Flowrate As Measure(Of UnitVolumetricFlowRate)
                Get
                    Dim q As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                    For Each c As RadiantCircuit In m_Manifold.Circuits
                        If c.Heating.Flowrate IsNot Nothing Then q += c.Heating.Flowrate
                    Next
                    Return q
                End Get
            End Property

            ''' <summary>Flow of the circuit with the highest head loss (zero without circuits).</summary>
            Public ReadOnly Property FlowOfMaxHeadlossCircuit As Measure(Of UnitVolumetricFlowRate)
                Get
                    Dim worst As RadiantCircuit = Nothing
                    For Each c As RadiantCircuit In m_Manifold.Circuits
                        If c.Heating.HeadLoss IsNot Nothing AndAlso (worst Is Nothing OrElse c.Heating.HeadLoss > worst.Heating.HeadLoss) Then worst = c
                    Next
                    Return If(worst Is Nothing, UnitVolumetricFlowRate.Zero, worst.Heating.Flowrate)
                End Get
            End Property
        End Class

        ''' <summary>A manifold made from source.</summary>
        Public Sub New(ByVal source As Object, ByVal name As String)
            Me.SourceObject = source
            Me.Name = name
            Heating = New ManifoldHeating(Me)
        End Sub

        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>The drawing's manifold.</summary>
        Public Property SourceObject As Object
        ''' <summary>Manifold model.</summary>
        Public Property ManifoldSettings As ManifoldSettings
        ''' <summary>True when the manifold controls its water temperature.</summary>
        Public Property HasWaterTempControl As Boolean
        ''' <summary>The water supply, or Nothing.</summary>
        Public Property WaterTemperatureSupply As RadiantWaterSupply
        ''' <summary>Circuits.</summary>
        Public ReadOnly Property Circuits As New RadiantCircuitCollection
        ''' <summary>Heating values.</summary>
        Public ReadOnly Property Heating As ManifoldHeating

        ''' <summary>Number of manifold assemblies (components) the manifold is made of.</summary>
        Public Property NumberOfManifoldComponents As Integer = 1

        ''' <summary>Number of circuits.</summary>
        Public ReadOnly Property NumberOfCircuits As Integer
            Get
                Return Circuits.Count
            End Get
        End Property

        ''' <summary>Temperature the head loss is worked out at: the supply's.</summary>
        Public ReadOnly Property HeadLossCalculationTemp As Measure(Of UnitTemperature)
            Get
                Return If(WaterTemperatureSupply Is Nothing, Nothing, WaterTemperatureSupply.Heating.Temperature)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Manifolds, with their heating totals.
    ''' </summary>
    Public Class RadiantManifoldCollection
        Inherits Collection(Of RadiantManifold)

        ''' <summary>
        ''' Heating totals of manifolds with circuits.
        ''' </summary>
        Public Class ManifoldsHeating
            Private ReadOnly m_Manifolds As RadiantManifoldCollection

            Friend Sub New(ByVal manifolds As RadiantManifoldCollection)
                m_Manifolds = manifolds
            End Sub

            ''' <summary>Lowest supply temperature a manifold needs (Nothing when none).</summary>
            Public ReadOnly Property LowestRequiredTemp As Measure(Of UnitTemperature)
                Get
                    Dim t As Measure(Of UnitTemperature) = Nothing
                    For Each r In Required()
                        If t Is Nothing OrElse r < t Then t = r
                    Next
                    Return t
                End Get
            End Property

            ''' <summary>Highest supply temperature a manifold needs (Nothing when none).</summary>
            Public ReadOnly Property HighestRequiredTemp As Measure(Of UnitTemperature)
                Get
                    Dim t As Measure(Of UnitTemperature) = Nothing
                    For Each r In Required()
                        If t Is Nothing OrElse r > t Then t = r
                    Next
                    Return t
                End Get
            End Property

            ''' <summary>Highest minus lowest required supply temperature (zero when none).</summary>
            Public ReadOnly Property TemperatureRange As Measure(Of UnitTemperatureDiff)
                Get
                    If LowestRequiredTemp Is Nothing Then Return UnitTemperatureDiff.Zero
                    Return HighestRequiredTemp - LowestRequiredTemp
                End Get
            End Property

            Private Function Required() As IEnumerable(Of Measure(Of UnitTemperature))
                Return m_Manifolds.Where(Function(m) m.NumberOfCircuits > 0 AndAlso m.Heating.SupplyTempRequired IsNot Nothing).Select(Function(m) m.Heating.SupplyTempRequired)
            End Function
        End Class

        ''' <summary>An empty collection.</summary>
        Public Sub New()
            Heating = New ManifoldsHeating(Me)
        End Sub

        ''' <summary>Heating totals.</summary>
        Public ReadOnly Property Heating As ManifoldsHeating

        ''' <summary>Adds and returns a new manifold made from source.</summary>
        Public Overloads Function Add(ByVal name As String, ByVal source As Object) As RadiantManifold
            Dim m As New RadiantManifold(source, name)
            Add(m)
            Return m
        End Function

    End Class
#End Region

#Region " Water supplies "
    ''' <summary>
    ''' A water supply temperature and the manifolds it feeds.
    ''' </summary>
    Public Class RadiantWaterSupply

        ''' <summary>
        ''' Temperature of a supply for one mode.
        ''' </summary>
        Public Class SupplyMode
            Private ReadOnly m_Supply As RadiantWaterSupply
            Private ReadOnly m_Heating As Boolean
            Private m_Temperature As Measure(Of UnitTemperature)

            Friend Sub New(ByVal supply As RadiantWaterSupply, ByVal heating As Boolean)
                m_Supply = supply
                m_Heating = heating
            End Sub

            ''' <summary>True when the user set the temperature.</summary>
            Public Property IsUserTemp As Boolean

            ''' <summary>
            ''' The supply temperature: the one set by the user, or else (heating) the highest
            ''' temperature the supply's manifolds need, or the one last set.
            ''' </summary>
            Public Property Temperature As Measure(Of UnitTemperature)
                Get
                    If m_Heating AndAlso Not IsUserTemp Then
                        Dim t As Measure(Of UnitTemperature) = Nothing
                        For Each m As RadiantManifold In m_Supply.Manifolds
                            Dim r As Measure(Of UnitTemperature) = m.Heating.SupplyTempRequired
                            If r IsNot Nothing AndAlso (t Is Nothing OrElse r > t) Then t = r
                        Next
                        If t IsNot Nothing Then Return t
                    End If
                    Return m_Temperature
                End Get
                Set(value As Measure(Of UnitTemperature))
                    m_Temperature = value
                End Set
            End Property
        End Class

        ''' <summary>A new supply.</summary>
        Public Sub New()
            Me.New(Nothing, String.Empty)
        End Sub

        ''' <summary>A supply made from source.</summary>
        Public Sub New(ByVal source As Object)
            Me.New(source, String.Empty)
        End Sub

        ''' <summary>A supply made from source with its name.</summary>
        Public Sub New(ByVal source As Object, ByVal name As String)
            Me.SourceObject = source
            Me.Name = name
            Heating = New SupplyMode(Me, True)
            Cooling = New SupplyMode(Me, False)
        End Sub

        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>The drawing's water temperature.</summary>
        Public Property SourceObject As Object
        ''' <summary>Fluid.</summary>
        Public Property Fluid As Fluid = Fluid.Water
        ''' <summary>Manifolds fed.</summary>
        Public ReadOnly Property Manifolds As New RadiantManifoldCollection
        ''' <summary>Heating temperature.</summary>
        Public ReadOnly Property Heating As SupplyMode
        ''' <summary>Cooling temperature.</summary>
        Public ReadOnly Property Cooling As SupplyMode

    End Class

    ''' <summary>
    ''' Water supplies.
    ''' </summary>
    Public Class RadiantWaterSupplyCollection
        Inherits Collection(Of RadiantWaterSupply)

        ''' <summary>
        ''' Heating choices over the supplies.
        ''' </summary>
        Public Class SuppliesHeating
            Private ReadOnly m_Supplies As RadiantWaterSupplyCollection

            Friend Sub New(ByVal supplies As RadiantWaterSupplyCollection)
                m_Supplies = supplies
            End Sub

            ''' <summary>True when the user set a supply's temperature, so supplies are not re-planned.</summary>
            Public ReadOnly Property IsLocked As Boolean
                Get
                    Return m_Supplies.Any(Function(s) s.Heating.IsUserTemp)
                End Get
            End Property

            ''' <summary>
            ''' The coolest supply at least as warm as the manifold needs, or Nothing.
            ''' </summary>
            Public Function FindWaterTempForManifold(ByVal manifold As RadiantManifold) As RadiantWaterSupply
                Dim need As Measure(Of UnitTemperature) = manifold.Heating.SupplyTempRequired
                Dim best As RadiantWaterSupply = Nothing
                For Each s As RadiantWaterSupply In m_Supplies
                    Dim t As Measure(Of UnitTemperature) = s.Heating.Temperature
                    If t Is Nothing Then Continue For
                    If need IsNot Nothing AndAlso t < need Then Continue For
                    If best Is Nothing OrElse t < best.Heating.Temperature Then best = s
                Next
                Return best
            End Function
        End Class

        ''' <summary>An empty collection.</summary>
        Public Sub New()
            Heating = New SuppliesHeating(Me)
        End Sub

        ''' <summary>Heating choices.</summary>
        Public ReadOnly Property Heating As SuppliesHeating

    End Class
#End Region

End Namespace
