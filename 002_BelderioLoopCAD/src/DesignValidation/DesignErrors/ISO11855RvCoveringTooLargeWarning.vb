' Defines the warning raised when the summed Rv above the tubing layer plus the Rv of the floor
' covering exceeds the ISO 11855 limit. The rule does the comparison and passes the limit in. The
' description names the room's floor covering and shows the limit, not the summed Rv.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation

Namespace DesignValidation.DesignErrors
    Public Class ISO11855RvCoveringTooLargeWarning
        Inherits DesignError

        Private iso11855RvCoveringTooLargeRule As DesignRules.ISO11855RvCoveringTooLargeRule

        ''' <summary>
        ''' MaxRv is only used to build the text; the comparison has already been made by the rule
        ''' before this object is created.
        ''' </summary>
        Public Sub New(Rule As DesignRules.ISO11855RvCoveringTooLargeRule, LCRoom As Room, MaxRv As Units.Measure(Of Units.UnitRValue))
            MyBase.New(LCRoom)
            iso11855RvCoveringTooLargeRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Rv Value Requirement is not met."
            m_Description = $"Rv value for covering '{LCRoom.FloorCovering.Name}' is greater then the maximumu of {MaxRv.Value.fs(3)}."
        End Sub

        Public Overrides ReadOnly Property Category As String
            Get
                Return "Floor Cooling - ISO 11855"
            End Get
        End Property

        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            ' Empty collection; no solution is offered.
            Return sc
        End Function
    End Class


End Namespace
