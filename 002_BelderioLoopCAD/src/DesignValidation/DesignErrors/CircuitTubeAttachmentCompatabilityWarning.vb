' Builds the warning raised when a circuit's tube type is not in the compatible list of the panel
' structure of one of its tubing areas. CircuitTubeAttachmentCompatabilityRule creates one for
' each offending area and passes in the tube type and panel structure it has already looked up.
' Their display names then fill the description.
Namespace DesignValidation.DesignErrors

    Public Class CircuitTubeAttachmentCompatabilityWarning
        Inherits CAD.Document.DesignValidation.DesignError

        Private circuitTubeAttachmentCompatabilityRule As DesignRules.CircuitTubeAttachmentCompatabilityRule

        Public Sub New(Rule As DesignRules.CircuitTubeAttachmentCompatabilityRule,
                       circ As CAD.Document.DrawingEntities.Circuit,
                       tubeType As Radiant.TubeType, panelStructure As Radiant.RadiantPanelStructure)
            MyBase.New(circ)
            circuitTubeAttachmentCompatabilityRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Incompatible Tubing Selected for Panel Type."
            ' Example: circuit 'C1', tube text 'PEX' and structure 'Slab' give 'C1 - PEX tubing is
            ' not recommended for use with Slab.'
            m_Description = circ.Name & " - " & tubeType.Text & " tubing is not recommended for use with " & panelStructure.Name & "."
            m_Entity = circ
        End Sub

        ''' <summary>
        ''' Returns an empty collection, so this warning offers no automatic solution.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function
    End Class

End Namespace
