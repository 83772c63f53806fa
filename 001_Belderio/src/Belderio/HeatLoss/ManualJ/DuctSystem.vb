Imports Belderio.Units
Imports Belderio.HeatLoss.ManualJ.DuctLoads

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' A forced air duct system and the levels it serves, with its loss and gains once worked out.
    ''' </summary>
    Public Class JDuctSystem
        ''' <summary>Name.</summary>
        Public Property Name As String = ""
        ''' <summary>Level the air handler serves first.</summary>
        Public Property PrimaryFloorplan As JFloorplan
        ''' <summary>Second level served; Nothing for one level.</summary>
        Public Property SecondaryFloorplan As JFloorplan
        ''' <summary>Where the ducts run and how they are built.</summary>
        Public Property DuctSettings As JDuctLossSettings = New JDuctLossSettings
        ''' <summary>Levels served.</summary>
        Public Property Scenario As JFloorplanScenario
        ''' <summary>Heating result (set by the calculation).</summary>
        Public Property WinterResults As JDuctResults = New JDuctResults
        ''' <summary>Summer cooling result (set by the calculation).</summary>
        Public Property SummerResults As JDuctResults = New JDuctResults
        ''' <summary>Fall cooling result (set by the calculation).</summary>
        Public Property FallResults As JDuctResults = New JDuctResults

        ''' <summary>The rooms of the levels served.</summary>
        Public ReadOnly Property Rooms As List(Of JRoom)
            Get
                Dim list As New List(Of JRoom)
                If PrimaryFloorplan IsNot Nothing Then list.AddRange(PrimaryFloorplan.Rooms)
                If SecondaryFloorplan IsNot Nothing AndAlso SecondaryFloorplan IsNot PrimaryFloorplan Then list.AddRange(SecondaryFloorplan.Rooms)
                Return list
            End Get
        End Property

        ''' <summary>Floor area of the levels served (the area the duct surface defaults are taken from).</summary>
        Public ReadOnly Property FloorplanAreaLoopUp As Measure(Of UnitArea)
            Get
                Return Rooms.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>Duct systems.</summary>
    Public Class JDuctSystemCollection
        Inherits System.Collections.ObjectModel.Collection(Of JDuctSystem)

        ''' <summary>
        ''' The systems' duct load over the load they serve (each system's load divided by its
        ''' factor gives the load it serves); zero with none.
        ''' </summary>
        Private Function Factor(results As Func(Of JDuctSystem, JDuctResults), factorOf As Func(Of JDuctResults, Double)) As Double
            Dim duct As Double = 0, served As Double = 0
            For Each ds In Me
                Dim r = results(ds)
                If r Is Nothing Then Continue For
                Dim f = factorOf(r)
                Dim d = r.DuctLoad.ConvertTo(UnitPower.Btu_per_Hour)
                If f > 0 Then
                    duct += d
                    served += d / f
                End If
            Next
            Return If(served > 0, duct / served, 0)
        End Function

        ''' <summary>Duct heat loss over the heating load the systems serve.</summary>
        Public ReadOnly Property HeatLossFactor As Double
            Get
                Return Factor(Function(d) d.WinterResults, Function(r) r.HeatLossFactor)
            End Get
        End Property

        ''' <summary>Summer duct sensible gain over the sensible cooling load served.</summary>
        Public ReadOnly Property SummerSensibleFactor As Double
            Get
                Return Factor(Function(d) d.SummerResults, Function(r) r.SensibleFactor)
            End Get
        End Property

        ''' <summary>Fall duct sensible gain over the sensible cooling load served.</summary>
        Public ReadOnly Property FallSensibleFactor As Double
            Get
                Return Factor(Function(d) d.FallResults, Function(r) r.SensibleFactor)
            End Get
        End Property

        ''' <summary>Summer latent gain of all systems.</summary>
        Public ReadOnly Property SummerLatentGain As Measure(Of UnitPower)
            Get
                Return Me.Where(Function(d) d.SummerResults IsNot Nothing).Sum(Function(d) d.SummerResults.LatentGain.ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Fall latent gain of all systems.</summary>
        Public ReadOnly Property FallLatentGain As Measure(Of UnitPower)
            Get
                Return Me.Where(Function(d) d.FallResults IsNot Nothing).Sum(Function(d) d.FallResults.LatentGain.ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Where the supply ducts run outside conditioned space ("Attic 60%, Closed crawl 40%"), each system's on its own line part.</summary>
        Public ReadOnly Property DuctLocationText As String
            Get
                Dim parts As New List(Of String)
                For Each ds In Me
                    Dim p = ds.DuctSettings.SupplyDuctPercents
                    Dim bits As New List(Of String)
                    If p.AtticPercent > 0 Then bits.Add("Attic " & p.AtticPercent.ToString("0") & "%")
                    If p.OpenCrawlPercent > 0 Then bits.Add("Open crawl " & p.OpenCrawlPercent.ToString("0") & "%")
                    If p.ClosedCrawlPercent > 0 Then bits.Add("Closed crawl " & p.ClosedCrawlPercent.ToString("0") & "%")
                    If p.BasementClosedCrawlPercent > 0 Then bits.Add("Unconditioned basement " & p.BasementClosedCrawlPercent.ToString("0") & "%")
                    If p.SupplyUnderSlabPercent > 0 Then bits.Add("Under slab " & p.SupplyUnderSlabPercent.ToString("0") & "%")
                    If p.ConditionedPercent > 0 Then bits.Add("Conditioned " & p.ConditionedPercent.ToString("0") & "%")
                    Dim t = String.Join(", ", bits)
                    If Count > 1 Then t = ds.Name & ": " & t
                    parts.Add(t)
                Next
                Return String.Join("; ", parts)
            End Get
        End Property

        ''' <summary>The systems' duct sealing, each kind once.</summary>
        Public ReadOnly Property DuctSealingText As String
            Get
                Return String.Join("; ", Me.Where(Function(d) d.DuctSettings.DuctLeakage IsNot Nothing).Select(Function(d) d.DuctSettings.DuctLeakage.Text).Distinct())
            End Get
        End Property
    End Class
End Namespace
