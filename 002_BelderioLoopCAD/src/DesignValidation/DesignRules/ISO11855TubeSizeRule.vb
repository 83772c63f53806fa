' Raises a hard-stop error for a radiant cooling circuit whose tube outside diameter lies outside
' 8–30 mm. Circuits that are not radiant cooling return an empty collection.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Namespace DesignValidation.DesignRules
    Public Class ISO11855TubeSizeRule

        Public Overridable Function Validate(circ As Circuit) As DesignErrorCollection

            Dim ec As New DesignErrorCollection

            If circ.IsRadiantCooling = False Then Return ec

            Dim t As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circ.TubeTypeID)
            Dim upper As Units.Measure(Of Units.UnitLength) = 0.03 * Units.UnitLength.Meters
            Dim lower As Units.Measure(Of Units.UnitLength) = 0.008 * Units.UnitLength.Meters


            ' Both bounds are inclusive: 8 mm and 30 mm pass, 32 mm fails.
            If t.SizeOD < lower Or t.SizeOD > upper Then
                Dim de As New DesignErrors.ISO11855TubeSizeError(Me, circ)
                de.HaltDesign = True
                ec.Add(de)
            End If

            Return ec
        End Function

    End Class

End Namespace
