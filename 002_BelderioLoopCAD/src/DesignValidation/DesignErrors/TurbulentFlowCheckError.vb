' Defines the hard-stop error for a circuit whose Reynolds number is below the laminar threshold.
' The LowSurfaceTemp flag only chooses the wording: true blames the cooling supply temperature and
' the dew point risk, false asks for more flow or a larger temperature difference.
' TurbulentFlowCheckRule creates it with False.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Namespace DesignValidation.DesignErrors
    Public Class TurbulentFlowCheckError
        Inherits DesignError
        Protected m_Rule As DesignRules.TurbulentFlowCheckRule

        Public Sub New(Rule As DesignRules.TurbulentFlowCheckRule, cir As Circuit, LowSurfaceTemp As Boolean)
            MyBase.New(cir)
            m_Rule = Rule
            m_ErrorHelpContextID = 0
            ' Both branches set Error_HardStop; only the name and description differ.
            If LowSurfaceTemp Then
                m_Severity = Library.ErrorSeverity.Error_HardStop
                m_Name = "Flow is too low for selected supply temperature"
                m_Description = "The current cooling temperature results in a Reynolds num less than 2300. The flowrate of " & cir.Name & " should be increased, cooling temp should be decreased, or tube size should be increased. In order to prevent the possibility of the tube walls falling below the dew point."
            ElseIf LowSurfaceTemp = False Then
                m_Severity = Library.ErrorSeverity.Error_HardStop
                m_Name = "Flow is too Low."
                m_Description = "The current flowrate and temperature result in a Reynolds number less than 2300. The flowrate or temperature difference should be increased."
            End If
            m_Entity = cir
        End Sub

        ''' <summary>
        ''' No solutions are offered.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function

    End Class

End Namespace
