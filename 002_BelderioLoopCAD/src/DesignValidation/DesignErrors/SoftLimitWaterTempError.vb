' Defines the warning for a circuit whose heating supply water temperature exceeds what the room's
' panel structure attachment method recommends. When the provider lists that attachment method,
' its MaxWaterTemperature is included in the text; otherwise the limit is left out. Templates are
' chosen by closeness, as in the surface temperature warning.
Namespace DesignValidation.DesignErrors
    Public Class SoftLimitWaterTempError
        Inherits CAD.Document.DesignValidation.DesignError
        Private highWaterTempRule As DesignRules.HighWaterTempRule

        Public Sub New(Rule As DesignRules.HighWaterTempRule, circ As CAD.Document.DrawingEntities.Circuit, room As CAD.Document.IRadiantArea)
            MyBase.New(circ)
            highWaterTempRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Recommended Water Temperature Exceeded"
            ' Checks that the attachment method is listed before looking it up; an unlisted method
            ' only drops the limit from the text and never reaches the lookup.
            If LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(room.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod) Then
                Dim attachment As Radiant.AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(room.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                ' When supply and limit are within 1 °F (for example 120.5 °F against 120 °F),
                ' both use the Small template; further apart, the normal template is used.
                If circ.Heating_SupplyTemperature.ApproxEqualTo(attachment.MaxWaterTemperature, 1, Units.UnitTemperatureDiff.Fahernheit) Then
                    m_Description = "The supplied water temperature of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplateSmall.ValueUnitsText(circ.Heating_SupplyTemperature) & " for circuit " & circ.Name & " exceeds the recommended value of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplateSmall.ValueUnitsText(attachment.MaxWaterTemperature) & " for the  room " & room.Name & " panel structure: " & room.RadiantPanel.RadiantPanel.PanelStructure.Name & "."
                Else
                    m_Description = "The supplied water temperature of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(circ.Heating_SupplyTemperature) & " for circuit " & circ.Name & " exceeds the recommended value of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(attachment.MaxWaterTemperature) & " for the  room " & room.Name & " panel structure: " & room.RadiantPanel.RadiantPanel.PanelStructure.Name & "."
                End If
            Else
                ' Fallback text with no limit value, because the attachment method is not in the
                ' provider's list.
                m_Description = "The supplied water temperature of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(circ.Heating_SupplyTemperature) & " for circuit " & circ.Name & " exceeds the recommended value for the  room " & room.Name & " panel structure: " & room.RadiantPanel.RadiantPanel.PanelStructure.Name & "."
            End If
        End Sub

        ''' <summary>
        ''' Empty collection; no solution offered.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function
    End Class

End Namespace
