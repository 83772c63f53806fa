' Flags a circuit whose Reynolds number, read from its property view, falls below the laminar
' threshold minus a margin of 100. The error is always created with LowSurfaceTemp False.
Imports Belderio.LoopCAD.PropertyViews

Namespace DesignValidation.DesignRules
    Public Class TurbulentFlowCheckRule

        Public Overridable Function Validate(circ As CAD.Document.DrawingEntities.Circuit) As CAD.Document.DesignValidation.DesignErrorCollection
            Dim ec As New CAD.Document.DesignValidation.DesignErrorCollection

            Dim pv As New PropertyViews.CircuitPropertyView(circ)
            Dim t As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circ.TubeTypeID)
            Dim Re As Integer = pv.ReynoldsNumber

            ' If the threshold were 2300, anything below 2200 would raise the error and 2250 would
            ' pass.
            If Re < LoopCADAddOnBase.RadiantCalculations.LaminarReynoldsNumber - 100 Then 'Adding in a margin of error for the entry calculations
                Dim TFE As New DesignErrors.TurbulentFlowCheckError(Me, circ, False)
                ec.Add(TFE)
            End If

            Return ec
        End Function

    End Class

End Namespace
