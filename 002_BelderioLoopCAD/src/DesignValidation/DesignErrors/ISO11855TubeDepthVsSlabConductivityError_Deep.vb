' Defines the error for a room whose tube depth divided by the tubing layer conductivity is above
' the rule's maximum. The rule chooses the severity: a warning up to twice the maximum, a hard
' stop beyond that. It also sets HaltDesign to match.
Namespace DesignValidation.DesignErrors
    Public Class ISO11855TubeDepthVsSlabConductivityError_Deep
        Inherits CAD.Document.DesignValidation.DesignError
        Private iso11855TubeDepthRule As DesignRules.ISO11855TubeDepthRule

        ''' <summary>
        ''' Severity is stored exactly as received, so one class serves both the warning and the
        ''' hard-stop level.
        ''' </summary>
        Public Sub New(Rule As DesignRules.ISO11855TubeDepthRule, LCRoom As CAD.Document.DrawingEntities.Room, Severity As Library.ErrorSeverity)
            MyBase.New(LCRoom)
            iso11855TubeDepthRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Severity
            m_Name = "Tubing depth from top of finished floor is too deep."
            ' Requires LCRoom.FloorRadiantPanel and the top layer of its panel structure to be
            ' set, since the material name is read while building the text.
            m_Description = $"The tubing depth for room '{LCRoom.Name}' from the top of the finished floor is greater than the recommended maximum for the (low) thermal conductivity rating of the floor topping material '{LCRoom.FloorRadiantPanel.PanelStructure.TopLayer.Material.Name}'."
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
