Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

    Partial Public Class MLWaterTemperature

        ''' <summary>The drawn supply and return pipes from the building's source to this supply's manifolds.</summary>
        Public ReadOnly Property SupplyReturnPipes As New MLPipeCollection

    End Class

    Partial Public Class MLCircuitCollection

        ''' <summary>The highest supply temperature a circuit needs (Nothing when none is known).</summary>
        Public ReadOnly Property Heating_MaxRequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim t As Measure(Of UnitTemperature) = Nothing
                For Each c As MLCircuit In Me
                    If c.Heating_RequiredTemp IsNot Nothing AndAlso (t Is Nothing OrElse c.Heating_RequiredTemp > t) Then t = c.Heating_RequiredTemp
                Next
                Return t
            End Get
        End Property

    End Class

    Partial Public Class MLFloorPlan

        ''' <summary>The letter of the floor plan that circuit numbers are built from (e.g. "B" for "B1-3").</summary>
        Public Property FloorplanLetter As String = String.Empty

    End Class

End Namespace
