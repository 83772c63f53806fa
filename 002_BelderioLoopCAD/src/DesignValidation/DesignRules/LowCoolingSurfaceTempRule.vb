' Warns, without halting, when a radiant cooling room's average cooling surface temperature is
' more than 0.5 °F below its minimum surface temperature. Drawing-only designs and panels with no
' average value are skipped.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library

Namespace DesignValidation.DesignRules
    Public NotInheritable Class LowCoolingSurfaceTempRule

        Public Function Validate(LCRoom As Room) As DesignErrorCollection
            Dim ec As New DesignErrorCollection
            If LCRoom.IsRadiantCooling = False Then Return ec

            If LCRoom.Document.DesignSettings.DrawingOnly = False Then
                If LCRoom.FloorRadiantPanel.Cooling_AverageSurfaceTemp IsNot Nothing Then
                    ' With a minimum of 66 °F, an average of 65.3 °F warns because 65.5 > 65.3,
                    ' while 65.6 °F does not.
                    If LCRoom.FloorRadiantPanel.Cooling_MinSurfaceTemp - 0.5 * Units.UnitTemperatureDiff.Fahernheit > LCRoom.FloorRadiantPanel.Cooling_AverageSurfaceTemp Then
                        Dim de As New DesignErrors.SoftLimitCoolingSurfaceTempError(Me, LCRoom)
                        de.HaltDesign = False
                        ec.Add(de)
                    End If
                End If
            End If

            Return ec
        End Function

    End Class

End Namespace
