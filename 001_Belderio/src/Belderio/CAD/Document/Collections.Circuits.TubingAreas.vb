Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The totals of a list of circuits that come from their tubing areas.
    Partial Public Class CircuitsCollection

        ''' <summary>The floor area the circuits cover.</summary>
        Public ReadOnly Property TotalAreaCovered As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each c In Me
                    total = total + c.TotalAreaCovered
                Next
                Return total
            End Get
        End Property

        ''' <summary>The heat the circuits can give at their design water temperatures (their capacities summed).</summary>
        Public ReadOnly Property TotalRadiantOuputAtPeak As Measure(Of UnitPower)
            Get
                Return SumPower(Function(c) c.Heating_capacity)
            End Get
        End Property

        ''' <summary>The highest supply temperature a circuit needs in heating, or Nothing when none is worked out.</summary>
        Public ReadOnly Property MaxRequiredSupplyTemp As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each c In Me
                    Dim t = c.Heating_SupplyTempRequired
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t > result) Then result = t
                Next
                Return result
            End Get
        End Property

        ''' <summary>The highest supply temperature a circuit needs in heating (see MaxRequiredSupplyTemp).</summary>
        Public ReadOnly Property HighestRequiredTemp As Measure(Of UnitTemperature)
            Get
                Return MaxRequiredSupplyTemp
            End Get
        End Property

        ''' <summary>The lowest supply temperature a circuit needs in cooling, or Nothing when none is worked out.</summary>
        Public ReadOnly Property Cooling_MinRequiredSupplyTemp As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each c In Me
                    Dim t = c.Cooling_SupplyTempRequired
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t < result) Then result = t
                Next
                Return result
            End Get
        End Property

        ''' <summary>Gives each circuit the tube of its floorplan's default radiant panel (circuits on no floorplan, or whose default has no tube, keep theirs).</summary>
        Public Sub ResetTubeTypes()
            For Each c In Me
                If c.Floorplan Is Nothing Then Continue For
                Dim panel = c.Floorplan.DefaultRadiantPanel
                If panel Is Nothing OrElse String.IsNullOrEmpty(panel.TubeTypeID) Then Continue For
                c.OpenForWrite()
                c.TubeTypeID = panel.TubeTypeID
            Next
        End Sub

    End Class

End Namespace
