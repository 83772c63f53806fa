Imports Belderio.LoopCAD.ProjectTemplates

Namespace PropertyControls

    ' The right-hand column of a saved template's button: the template's circuit (loop) settings.
    Partial Public Class ProjectTemplateSelectionButtonListBuilder

        ''' <summary>
        ''' A small-font column with the template's circuit design settings: the design temperature
        ''' drops of the modes it designs, the highest supply water temperature and the spacing
        ''' circuits are drawn at. Settings the template does not hold are left out.
        ''' </summary>
        Private Function CreateLoopSetTotalsText(projectTemplate As ProjectTemplate) As String
            Dim defaults = projectTemplate.RadiantDefaults
            Dim templates = LoopCADAddOnBase.MeasureInputTemplates
            Dim text As String = "<span width=""" & COL_WIDTH & """><font size=""-1"">"
            If defaults.IsHeatingEnabled AndAlso defaults.DefaultPanelAboveGrade.Heating_DeltaT IsNot Nothing Then
                text &= "Heating Design ΔT: " & templates.DesignDeltaTUnitTemplate.ValueUnitsText(defaults.DefaultPanelAboveGrade.Heating_DeltaT) & "<br />"
            End If
            If defaults.IsCoolingEnabled AndAlso defaults.Cooling_DefaultDeltaT IsNot Nothing Then
                text &= "Cooling Design ΔT: " & templates.DesignDeltaTUnitTemplate.ValueUnitsText(defaults.Cooling_DefaultDeltaT) & "<br />"
            End If
            If defaults.MaxWaterTemperature IsNot Nothing Then
                text &= "Max. Water Temp: " & templates.WaterTemperatureTemplate.ValueUnitsText(defaults.MaxWaterTemperature) & "<br />"
            End If
            If defaults.DrawCircuitSpacing IsNot Nothing Then
                text &= "Circuit Spacing: " & templates.GenericCircuitSpacingTemplate.ValueUnitsText(defaults.DrawCircuitSpacing) & "<br />"
            End If
            Return text & "</font></span>"
        End Function

    End Class

End Namespace
