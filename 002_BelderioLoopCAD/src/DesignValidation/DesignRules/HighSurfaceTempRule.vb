' Flags a room whose radiant floor panel's actual heating surface temperature is more than half a
' degree Fahrenheit above its target, and returns any resulting soft-limit error in a collection.
Option Strict Off
Option Explicit On
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD.DesignValidation.DesignErrors

Namespace DesignValidation.DesignRules

    Public NotInheritable Class HighSurfaceTempRule

        ''' <summary>
        ''' Returns an empty collection when the room is not radiant heating, when the document is
        ''' drawing-only, or when no actual surface temperature is set; otherwise it returns at most
        ''' one error.
        ''' </summary>
        Public Function Validate(LCRoom As Room) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            If LCRoom.IsRadiantHeating Then
                If Not LCRoom.Document.DesignSettings.DrawingOnly Then
                    'Check if error condition
                    If Not LCRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp Is Nothing Then
                        ' A 0.5 °F tolerance applies. With a target of 85 °F, an actual 85.4 °F
                        ' passes and 85.6 °F warns.
                        If LCRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp + 0.5 * UnitTemperatureDiff.Fahernheit < LCRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp Then
                            Dim sError As New SoftLimitSurfaceTempError(Me, LCRoom)
                            errors.Add(sError)
                        End If
                    End If
                End If
            End If
            Return errors

        End Function

    End Class


End Namespace
