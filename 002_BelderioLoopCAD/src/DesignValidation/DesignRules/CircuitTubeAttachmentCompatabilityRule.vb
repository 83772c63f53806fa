' Checks one circuit's tube type against the panel structure of each of its tubing areas. A
' structure flagged as compatible with all tube types is skipped; otherwise the circuit's tube
' type ID must appear in its compatible list. Each failing area adds its own warning, so one
' circuit can collect several.
Namespace DesignValidation.DesignRules

    Public Class CircuitTubeAttachmentCompatabilityRule

        Public Overridable Function Validate(circ As CAD.Document.DrawingEntities.Circuit) As CAD.Document.DesignValidation.DesignErrorCollection

            Dim Ec As New CAD.Document.DesignValidation.DesignErrorCollection
            ' Looked up once for the whole circuit and used only for the warning text.
            Dim CircTube As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circ.TubeTypeID)

            For Each CircTubeArea As CAD.Document.RadiantTubingArea In circ.TubingAreas

                ' The structure is resolved per area from its panel's PanelStructureID, so areas
                ' on different panels are checked separately.
                Dim PanelStructure As Radiant.RadiantPanelStructure = LoopCADAddOnBase.RadiantProvider.SafeGetPanelStructure(CircTubeArea.RadiantPanel.PanelStructureID)

                If PanelStructure.CompatibleWithAllTubeTypes = False Then

                    If PanelStructure.CompatibleTubeTypeIDs.Contains(circ.TubeTypeID) = False Then
                        Dim de As New DesignErrors.CircuitTubeAttachmentCompatabilityWarning(Me, circ, CircTube, PanelStructure)
                        Ec.Add(de)
                    End If

                End If
            Next

            Return Ec
        End Function


    End Class

End Namespace
