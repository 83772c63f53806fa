' Builds the hard-stop error for a water supply whose cooling temperature is below the design dew
' point. Both temperatures in the description go through the shared water temperature template.
' The dew point is read from the supply's document design settings, not passed in.
Namespace DesignValidation.DesignErrors
    Public Class CoolingTempBelowDewPointError
        Inherits CAD.Document.DesignValidation.DesignError
        Private coolingTempBelowDewPointRule As DesignRules.CoolingTempBelowDewPointRule

        Public Sub New(Rule As DesignRules.CoolingTempBelowDewPointRule, waterSupply As CAD.Document.WaterTemperatureSupply)
            MyBase.New(waterSupply)
            coolingTempBelowDewPointRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_HardStop
            m_Name = "Supplied water below dew point."
            m_Description = $"The supplied water temperature of {LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(waterSupply.Cooling_Temperature)}  for '{waterSupply.Name}' is below the room's water dew point temperature ({LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(waterSupply.Document.DesignSettings.Cooling_DewPoint)})."
            ' This replaces the 0 set a few lines earlier, so the error links to the cooling
            ' supply water temperature help topic.
            m_ErrorHelpContextID = Library.HelpLibrary.HelpContexts.Index.Cooling_SupplyWaterTemp
        End Sub

        ''' <summary>
        ''' No solutions are offered; the collection is returned empty.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function
    End Class

End Namespace
