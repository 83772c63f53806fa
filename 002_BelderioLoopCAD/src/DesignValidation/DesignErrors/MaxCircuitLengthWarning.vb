' Defines the warning raised by MaxCircuitLengthRule when a circuit's length with drop and return
' exceeds the maximum the rule chose. Both lengths in the text are formatted with the shared
' circuit length template.
Imports Belderio.CAD.Document.DesignValidation

Namespace DesignValidation.DesignErrors
    Public Class MaxCircuitLengthWarning
        Inherits CAD.Document.DesignValidation.DesignError
        Private maxCircuitLengthRule As DesignRules.MaxCircuitLengthRule

        ''' <summary>
        ''' maxLength is the limit the rule compared against: either the tube's edge panel length or
        ''' the property view's maximum.
        ''' </summary>
        Public Sub New(Rule As DesignRules.MaxCircuitLengthRule, circ As CAD.Document.DrawingEntities.Circuit, maxLength As Units.Measure(Of Units.UnitLength))
            MyBase.New(circ)
            maxCircuitLengthRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Recommended  Circuit Length Exceeded."
            ' The length shown here is circ.Length, formatted by the circuit length template.
            m_Description = "The total circuit length of " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circ.Length) & " exceeds the recommended value of " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(maxLength) & "."
            m_Entity = circ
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
