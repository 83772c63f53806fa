' Flags rooms whose panel backloss exceeds the heat the panel must deliver, with one overload for
' floor-panel rooms and one for ML radiant areas. Both apply the same gates in the same order:
' radiant heating, non-null values, non-zero output and backloss, required output above 1000
' Btu/h, unit output above 10 Btu/h·ft². Only then is backloss compared.
Option Strict Off
Option Explicit On
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.DesignValidation.DesignErrors
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace DesignValidation.DesignRules

    Public NotInheritable Class RoomPanelBacklossRule

        Public Function Validate(room As Room) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'Room has radiant heating
            If room.HeatingType Is HeatingType.Radiant Then
                'Water Panel
                If Not room.FloorRadiantPanel.Heating_RequiredPanelOutput Is Nothing And Not room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput Is Nothing And Not room.FloorRadiantPanel.Heating_TotalBackloss Is Nothing Then
                    'Once have load see if it is 0, if so won't bother
                    If (Not room.FloorRadiantPanel.Heating_RequiredPanelOutput.ApproxEqualTo(UnitPower.Zero, 0.00001) And Not room.FloorRadiantPanel.Heating_TotalBackloss.ApproxEqualTo(UnitPower.Zero, 0.00001)) Then
                        ' Small loads are excluded: 800 Btu/h fails the first test, and 1200 Btu/h
                        ' spread at 8 Btu/h·ft² fails the second, so neither is compared.
                        If room.FloorRadiantPanel.Heating_RequiredPanelOutput > 1000 * UnitPower.Btu_per_Hour And room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput > 10 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                            ' Example: 1500 Btu/h required with 1600 Btu/h backloss adds one
                            ' error; 1400 Btu/h backloss adds none.
                            If room.FloorRadiantPanel.Heating_TotalBackloss > room.FloorRadiantPanel.Heating_RequiredPanelOutput Then
                                Dim cpError As New RoomPanelBacklossError(Me, room)
                                errors.Add(cpError)
                            End If
                        End If
                    End If
                End If
            End If

            Return errors
        End Function

        Public Function Validate(room As MLRadiantArea) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'Room has radiant heating
            If room.HeatingType Is HeatingType.Radiant Then
                'Water Panel
                If Not room.Heating_RequiredPanelOutput Is Nothing And Not room.Heating_Backloss Is Nothing Then
                    'Once have load see if it is 0, if so won't bother
                    If (Not room.Heating_RequiredPanelOutput.ApproxEqualTo(UnitPower.Zero, 0.00001) And Not room.Heating_Backloss.ApproxEqualTo(UnitPower.Zero, 0.00001)) Then
                        ' Here unit output is derived by dividing required output by HeatedArea,
                        ' while the room overload reads a stored value; 2000 Btu/h over 150 ft²
                        ' gives about 13.3 Btu/h·ft², which passes.
                        If room.Heating_RequiredPanelOutput > 1000 * UnitPower.Btu_per_Hour And room.Heating_RequiredPanelOutput / room.HeatedArea > 10 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                            If room.Heating_Backloss > room.Heating_RequiredPanelOutput Then
                                Dim cpError As New RoomPanelBacklossError(Me, room)
                                errors.Add(cpError)
                            End If
                        End If
                    End If
                End If
            End If

            Return errors
        End Function

    End Class


End Namespace
