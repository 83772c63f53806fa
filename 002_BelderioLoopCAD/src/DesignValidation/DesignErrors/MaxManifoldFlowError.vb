' Defines the warning for a manifold whose total flow rate exceeds the maximum given by
' MaxManifoldFlowRule, with a text-only solution to split the manifold's connections. Both flow
' rates are formatted with the circuit flow template, so they display in the same units.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace DesignValidation.DesignErrors
    Public Class MaxManifoldFlowError
        Inherits CAD.Document.DesignValidation.DesignErrorSimpleTextSolution
        ''' <summary>
        ''' Protected rather than private, so classes deriving from this one can reach the rule.
        ''' </summary>
        Protected m_Rule As DesignRules.MaxManifoldFlowRule

        Public Sub New(Rule As DesignRules.MaxManifoldFlowRule, manifoldInError As Manifold, MaxFlowRate As Measure(Of UnitVolumetricFlowRate))
            ' The base constructor takes no entity; m_Entity is assigned at the end of this
            ' constructor.
            MyBase.New()
            m_Rule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Maximum Manifold Flowrate Exceeded."
            m_Description = "The manifold flowrate of " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(manifoldInError.FlowRate) & " for " & manifoldInError.Name & " exceeds the maximum flowrate of " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(MaxFlowRate) & "."
            m_SolutionDescription = "Split the manifold's connections between two or more manifolds"
            m_SolutionName = "Maximum Flowrate Exceeded"
            m_Entity = manifoldInError
        End Sub

        ''' <summary>
        ''' The text solution fields carry the advice; this collection stays empty.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection

            Return sc
        End Function

    End Class

End Namespace
