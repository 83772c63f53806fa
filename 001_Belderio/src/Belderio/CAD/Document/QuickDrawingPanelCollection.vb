Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A list of drawn areas designed by the quick design (rooms, snow melt areas), such as the
    ''' areas a manifold serves, with the totals and extremes a manifold takes from them.
    ''' </summary>
    Public Class QuickDrawingPanelCollection
        Inherits Collection(Of IQuickDrawingDesignPanelInfo)

#Region "Totals"
        ''' <summary>The number of circuits of all the areas.</summary>
        Public ReadOnly Property NumCircuits As Integer
            Get
                Return Me.Sum(Function(p) p.NumCircuits)
            End Get
        End Property

        ''' <summary>The sum of the areas' flows.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each p In Me
                    If p.TotalFlowRate IsNot Nothing Then total = total + p.TotalFlowRate
                Next
                Return total
            End Get
        End Property

        ''' <summary>The heat the water delivers to all the areas.</summary>
        Public ReadOnly Property Heating_TotalLoad As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each p In Me
                    If p.Heating_TotalRadiantLoad IsNot Nothing Then total = total + p.Heating_TotalRadiantLoad
                Next
                Return total
            End Get
        End Property

        ''' <summary>The heat the water takes from all the areas in cooling.</summary>
        Public ReadOnly Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each p In Me
                    If p.Cooling_TotalRadiantLoad IsNot Nothing Then total = total + p.Cooling_TotalRadiantLoad
                Next
                Return total
            End Get
        End Property
#End Region

#Region "Extremes"
        ''' <summary>The largest circuit head loss of the areas (zero for none).</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each p In Me
                    If p.MaxCircuitHeadloss IsNot Nothing Then result = Measure(Of UnitPressure).Max(result, p.MaxCircuitHeadloss)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The largest heating temperature drop of the areas (zero for none).</summary>
        Public ReadOnly Property Heating_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = UnitTemperatureDiff.Zero
                For Each p In Me
                    If p.Heating_ActualDeltaT IsNot Nothing Then result = Measure(Of UnitTemperatureDiff).Max(result, p.Heating_ActualDeltaT)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The largest cooling temperature rise of the areas (zero for none).</summary>
        Public ReadOnly Property Cooling_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = UnitTemperatureDiff.Zero
                For Each p In Me
                    If p.Cooling_ActualDeltaT IsNot Nothing Then result = Measure(Of UnitTemperatureDiff).Max(result, p.Cooling_ActualDeltaT)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The highest heating supply temperature the areas need, or Nothing when none is known.</summary>
        Public ReadOnly Property Heating_MaxRequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each p In Me
                    Dim t = p.Heating_RequiredSupplyTemp
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t > result) Then result = t
                Next
                Return result
            End Get
        End Property

        ''' <summary>The lowest cooling supply temperature the areas need, or Nothing when none is known.</summary>
        Public ReadOnly Property Cooling_MinRequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each p In Me
                    Dim t = p.Cooling_RequiredSupplyTemp
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t < result) Then result = t
                Next
                Return result
            End Get
        End Property

        ''' <summary>True when the areas belong to more than one zone.</summary>
        Public ReadOnly Property IsMultiZone As Boolean
            Get
                Return Me.Where(Function(p) p.Zone IsNot Nothing).Select(Function(p) p.Zone).Distinct().Count() > 1
            End Get
        End Property
#End Region

    End Class

End Namespace
