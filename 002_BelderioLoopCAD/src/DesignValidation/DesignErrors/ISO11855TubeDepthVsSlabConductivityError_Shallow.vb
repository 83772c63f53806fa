' Defines the error for a room whose tube depth divided by the tubing layer conductivity falls
' below the rule's minimum of 0.01. ISO11855TubeDepthRule always passes Error_HardStop and sets
' HaltDesign.
Namespace DesignValidation.DesignErrors
    Public Class ISO11855TubeDepthVsSlabConductivityError_Shallow
        Inherits CAD.Document.DesignValidation.DesignError
        Private iso11855TubeDepthRule As DesignRules.ISO11855TubeDepthRule

        ''' <summary>
        ''' The rule owns the severity; this class keeps whatever value it receives.
        ''' </summary>
        Public Sub New(Rule As DesignRules.ISO11855TubeDepthRule, LCRoom As CAD.Document.DrawingEntities.Room, Severity As Library.ErrorSeverity)
            MyBase.New(LCRoom)
            iso11855TubeDepthRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Severity
            m_Name = "Tubing depth from top of finished floor is too shallow."
            ' The description gives no numbers; the minimum is defined only in the rule.
            m_Description = $"The tubing depth for room '{LCRoom.Name}' from the top of the finished floor is shallower than the recommended minimum tubing depth."
        End Sub

        Public Overrides ReadOnly Property Category As String
            Get
                Return "Floor Cooling - ISO 11855"
            End Get
        End Property

        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function
    End Class

End Namespace
