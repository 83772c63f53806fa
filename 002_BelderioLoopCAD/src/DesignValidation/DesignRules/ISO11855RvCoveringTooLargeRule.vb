' Compares the summed Rv above the tubing layer plus the floor covering's Rv against the ISO 11855
' embedded floor covering limit, for radiant cooling rooms only, and adds one warning when the
' limit is exceeded. The comparison is a Shared function, so it can be called without a rule
' instance.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Namespace DesignValidation.DesignRules
    Public Class ISO11855RvCoveringTooLargeRule

        Public Overridable Function Validate(LCRoom As Room) As DesignErrorCollection
            Dim ec As New DesignErrorCollection
            If LCRoom.IsRadiantCooling = False Then Return ec

            If IsRvCoveringTooLarge(LCRoom.RadiantPanel.RadiantPanel.PanelStructure.RvAboveTubingLayer, LCRoom.FloorCovering.Rv) Then
                Dim rvd As New DesignErrors.ISO11855RvCoveringTooLargeWarning(Me, LCRoom, Radiant.ISO11855.ISO11855Functions.EmbeddedFloorCoveringRVLimit)
                ec.Add(rvd)
            End If

            Return ec
        End Function

        ''' <summary>
        ''' Adds the two Rv values and compares the sum with EmbeddedFloorCoveringRVLimit.
        ''' </summary>
        Public Shared Function IsRvCoveringTooLarge(RvAboveTubingLayer As Units.Measure(Of Units.UnitRValue), FloorCovering As Units.Measure(Of Units.UnitRValue)) As Boolean
            Dim limit As Units.Measure(Of Units.UnitRValue) = Radiant.ISO11855.ISO11855Functions.EmbeddedFloorCoveringRVLimit
            Dim Rv As Units.Measure(Of Units.UnitRValue) = RvAboveTubingLayer + FloorCovering
            ' Strictly greater: a sum equal to the limit passes. With a limit of 0.15, 0.05 + 0.10
            ' passes and 0.05 + 0.11 warns.
            Return Rv > limit
        End Function

    End Class

End Namespace
