' Defines the hard-stop error for a room whose radiant panel structure cannot be used for radiant
' cooling; the rule that creates it also sets HaltDesign. The name and the description share one
' fixed text. The Category override groups it with the other ISO 11855 floor cooling errors.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation

Namespace DesignValidation.DesignErrors
    Public Class ISO11855RoomPanelDoesntSupportCalcsError
        Inherits DesignError
        Private iso11855RoomPanelDoesntSupportCalcsRule As DesignRules.ISO11855RoomPanelDoesntSupportCalcsRule

        Public Sub New(Rule As DesignRules.ISO11855RoomPanelDoesntSupportCalcsRule, LCRoom As Room)
            MyBase.New(LCRoom)
            iso11855RoomPanelDoesntSupportCalcsRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_HardStop
            m_Name = "Room contains Panel Structure which is not intended for radiant cooling."
            m_Description = "Room contains Panel Structure which is not intended for radiant cooling."
        End Sub

        ''' <summary>
        ''' Uses the same category string as the other ISO 11855 errors, so they are listed
        ''' together.
        ''' </summary>
        Public Overrides ReadOnly Property Category As String
            Get
                Return "Floor Cooling - ISO 11855"
            End Get
        End Property

        ''' <summary>
        ''' Returns an empty collection; no fix is offered.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection

            Return sc
        End Function
    End Class

End Namespace
