' Warns when a circuit's length including drop and return exceeds a maximum, which depends on the
' design settings.
Namespace DesignValidation.DesignRules
    Partial Public Class MaxCircuitLengthRule
        Public Const TUBEQUALTITY_DEFAULT As String = "1-5"

        Public Overridable Function Validate(circ As CAD.Document.DrawingEntities.Circuit) As CAD.Document.DesignValidation.DesignErrorCollection
            Dim Errors As New CAD.Document.DesignValidation.DesignErrorCollection
            Dim pv As New PropertyViews.CircuitPropertyView(circ)
            Dim TubeType As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circ.TubeTypeID)
            Dim MPL As Units.Measure(Of Units.UnitLength)
            ' With the circuit position override on, the tube type's edge panel length is the
            ' limit; otherwise the circuit property view supplies MaxCircuitLength.
            If circ.Document.DesignSettings.Heating_CircuitPositionOverride Then
                MPL = TubeType.MaximumPanelLength_Edge
            Else
                MPL = pv.MaxCircuitLength

            End If
            ' Strictly greater: a length equal to the limit passes.
            If circ.LengthWithDropAndReturn > MPL Then
                Dim de As New DesignErrors.MaxCircuitLengthWarning(Me, circ, MPL)
                Errors.Add(de)
            End If

            Return Errors
        End Function

    End Class

End Namespace
