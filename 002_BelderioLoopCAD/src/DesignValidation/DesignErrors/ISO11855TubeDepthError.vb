' Defines the hard-stop error for a room where the tube sits less than 10 mm above the bottom of
' its tubing layer, as found by ISO11855TubeDepthRule. That rule also sets HaltDesign and adds at
' most one of these per room.
Namespace DesignValidation.DesignErrors
    Public Class ISO11855TubeDepthError

        Inherits CAD.Document.DesignValidation.DesignError
        Private iso11855TubeDepthRule As DesignRules.ISO11855TubeDepthRule

        Public Sub New(Rule As DesignRules.ISO11855TubeDepthRule, LCRoom As CAD.Document.DrawingEntities.Room)
            MyBase.New(LCRoom)
            iso11855TubeDepthRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_HardStop
            m_Name = "Tube depth from bottom of tube layer is too low."
            ' The 10mm in this text matches the rule's 0.01 m minimum; change both together.
            m_Description = $"The tubing depth from the bottom of the tube layer for '{LCRoom.Name}', one of the ISO 11855 requirements, is lower than the recommended minimum of 10mm."
        End Sub

        Public Overrides ReadOnly Property Category As String
            Get
                Return "Floor Cooling - ISO 11855"
            End Get
        End Property

        ''' <summary>
        ''' Returns an empty collection.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function

    End Class

End Namespace
