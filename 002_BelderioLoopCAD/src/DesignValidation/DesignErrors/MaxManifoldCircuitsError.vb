' Defines the warning for a manifold with more circuits attached than the maximum the rule passes
' in. It carries a text-only solution advising that the manifold be split, because the reported
' head losses may then not be accurate.
Namespace DesignValidation.DesignErrors
    Public Class MaxManifoldCircuitsError
        Inherits CAD.Document.DesignValidation.DesignErrorSimpleTextSolution
        Private maxManifoldCircuitsRule As DesignRules.MaxManifoldCircuitsRule

        Public Sub New(Rule As DesignRules.MaxManifoldCircuitsRule, manifoldInError As CAD.Document.DrawingEntities.Manifold, MaxCircuits As Integer)
            ' The parameterless base constructor attaches no entity, so m_Entity is set explicitly
            ' below.
            MyBase.New()
            maxManifoldCircuitsRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Maximum Circuit Connections Exceeded."
            ' Example: 14 circuits against a maximum of 12 reads 'There are 14 circuits connected
            ' to manifold ... This exceeds the maximum number of 12 circuit connections...'.
            m_Description = "There are " & manifoldInError.NumberOfCircuits.ToString & " circuits connected to manifold " & manifoldInError.Name & ". This exceeds the maximum number of " & MaxCircuits.ToString & " circuit connections on this manifold.  Reported head losses may not be accurate."
            m_Entity = manifoldInError
            m_SolutionDescription = "To ensure that the head loss and flow rate calculations accurately reflect the installation, it is recommended that the manifold be split and the circuits attached accordingly."
        End Sub


        ''' <summary>
        ''' Returns an empty collection; the advice is carried in m_SolutionDescription.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection

            Return sc
        End Function
    End Class

End Namespace
