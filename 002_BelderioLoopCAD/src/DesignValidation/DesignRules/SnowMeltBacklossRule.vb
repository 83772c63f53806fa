' Warns when a snow-melt panel loses more heat through its back than the load it must supply, with
' overloads for SnowMeltArea and MLSnowMeltArea. The zero checks come first. A size filter of more
' than 1000 Btu/h and more than 10 Btu/h·ft² follows, and only then the backloss comparison.
Option Strict Off
Option Explicit On
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD.DesignValidation.DesignErrors
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace DesignValidation.DesignRules

    Public NotInheritable Class SnowMeltBacklossRule

        Public Function Validate(SnowMelt As SnowMeltArea) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'SNOWMELT Panel check to see if snowmeltload is 0 or if backloss is 0, as these will cause a divide by 0
            If Not SnowMelt.Backloss Is Nothing And Not SnowMelt.SnowMeltLoad Is Nothing Then
                If (Not SnowMelt.Backloss.ApproxEqualTo(UnitPower.Zero, 0.00001) And Not SnowMelt.SnowMeltLoad.ApproxEqualTo(UnitPower.Zero, 0.00001)) Then
                    ' The unit load is read from the panel rather than derived from the area load;
                    ' a 900 Btu/h load stops here whatever its unit load.
                    If SnowMelt.SnowMeltLoad > 1000 * UnitPower.Btu_per_Hour And SnowMelt.SnowMeltPanel.Heating_RequiredUnitLoad > 10 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                        If SnowMelt.Backloss > SnowMelt.SnowMeltLoad Then
                            Dim cpError As New SnowMeltBacklossError(Me, SnowMelt)
                            errors.Add(cpError)
                        End If
                    End If
                End If
            End If

            Return errors
        End Function

        Public Function Validate(SnowMelt As MLSnowMeltArea) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            'SNOWMELT Panel check to see if snowmeltload is 0 or if backloss is 0, as these will cause a divide by 0
            If Not SnowMelt.Heating_Backloss Is Nothing And Not SnowMelt.Heating_RequiredPanelOutput Is Nothing Then
                If (Not SnowMelt.Heating_Backloss.ApproxEqualTo(UnitPower.Zero, 0.00001) And Not SnowMelt.Heating_RequiredPanelOutput.ApproxEqualTo(UnitPower.Zero, 0.00001)) Then
                    ' Here the unit value is computed as required output over HeatedArea: 3000
                    ' Btu/h over 200 ft² gives 15 Btu/h·ft², which passes.
                    If SnowMelt.Heating_RequiredPanelOutput > 1000 * UnitPower.Btu_per_Hour And SnowMelt.Heating_RequiredPanelOutput / SnowMelt.HeatedArea > 10 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                        If SnowMelt.Heating_Backloss > SnowMelt.Heating_RequiredPanelOutput Then
                            ' At most one error is added, since each call checks a single area.
                            Dim cpError As New SnowMeltBacklossError(Me, SnowMelt)
                            errors.Add(cpError)
                        End If
                    End If
                End If
            End If

            Return errors
        End Function

    End Class

End Namespace
