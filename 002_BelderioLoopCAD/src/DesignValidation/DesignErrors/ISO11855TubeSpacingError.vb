' Defines the warning for a radiant cooling circuit with a tubing area spaced too tightly.
' ISO11855TubeSpacingRule raises at most one per circuit and leaves HaltDesign False, so the
' design can continue.
Namespace DesignValidation.DesignErrors
    Public Class ISO11855TubeSpacingError
        Inherits CAD.Document.DesignValidation.DesignError
        Private iso11855TubeSpacingRule As DesignRules.ISO11855TubeSpacingRule

        Public Sub New(Rule As DesignRules.ISO11855TubeSpacingRule, circ As CAD.Document.DrawingEntities.Circuit)
            MyBase.New(circ)
            iso11855TubeSpacingRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Tubing spacing is less than the minimum recommended"
            ' The figure in this text is fixed; the threshold actually checked is set in the rule.
            m_Description = $"Tubing spacing for circuit '{circ.Name}', one of the ISO 11855 requirements, is less than the minimum recommended of 100mm."
        End Sub

        Public Overrides ReadOnly Property Category As String
            Get
                Return "Floor Cooling - ISO 11855"
            End Get
        End Property

        ''' <summary>
        ''' No solutions; an empty collection is returned.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function


    End Class

End Namespace
