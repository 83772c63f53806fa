Imports Belderio.Units

Namespace Belderio.HeatLoss

    ''' <summary>A material layer is a simple layer whose resistance comes from its material and thickness.</summary>
    Partial Public Class BuildingLayerMaterial

        ''' <summary>Sets the resistance by giving the layer the thickness of its material that has it: R × k.</summary>
        Public Overrides Sub SetRv(value As Measure(Of UnitRValue))
            If m_Material Is Nothing OrElse m_Material.Conductivity Is Nothing Then
                Throw New InvalidOperationException("The R value of layer '" & Name & "' cannot be set: it has no material.")
            End If
            Dim k = m_Material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
            Thickness = (value.ConvertTo(UnitRValue.RSI) * k) * UnitLength.Meters
        End Sub

    End Class

End Namespace
