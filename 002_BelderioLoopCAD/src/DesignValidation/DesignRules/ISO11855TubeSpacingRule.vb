' Warns, without halting the design, when any tubing area of a radiant cooling circuit has spacing
' below 0.01 m.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document

Namespace DesignValidation.DesignRules
    Public Class ISO11855TubeSpacingRule

        Public Overridable Function Validate(circ As Circuit) As DesignErrorCollection
            Dim ec As New DesignErrorCollection
            If circ.IsRadiantCooling = False Then Return ec

            For Each ta As RadiantTubingArea In circ.TubingAreas
                If ta.Spacing < 0.01 * Units.UnitLength.Meters Then
                    Dim de As New DesignErrors.ISO11855TubeSpacingError(Me, circ)
                    de.HaltDesign = False
                    ec.Add(de)
                    ' Stops at the first tight area, so a circuit gets at most one warning.
                    Exit For
                End If
            Next

            Return ec
        End Function

    End Class

End Namespace
