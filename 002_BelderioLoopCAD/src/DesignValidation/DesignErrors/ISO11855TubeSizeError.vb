' Defines the hard-stop error for a radiant cooling circuit whose tube outside diameter is outside
' 8–30 mm. The constructor looks up the tube type again from the circuit and rebuilds the bounds
' itself. Its text must therefore be kept in step with ISO11855TubeSizeRule.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation

Namespace DesignValidation.DesignErrors
    Public Class ISO11855TubeSizeError
        Inherits DesignError

        Private iso11855TubeSizeRule As DesignRules.ISO11855TubeSizeRule

        Public Sub New(Rule As DesignRules.ISO11855TubeSizeRule, circ As Circuit)
            MyBase.New(circ)
            iso11855TubeSizeRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_HardStop
            m_Name = "Tubing Size out of Range"

            ' The tube type is looked up again here rather than passed in by the rule.
            Dim t As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circ.TubeTypeID)
            Dim size As Units.Measure(Of Units.UnitLength) = t.SizeOD
            ' These are the same bounds as the rule, written here in millimetres and there in
            ' metres; 30 mm and 0.03 m, 8 mm and 0.008 m must stay equal.
            Dim upper As Units.Measure(Of Units.UnitLength) = 30 * Units.UnitLength.Millimeters
            Dim lower As Units.Measure(Of Units.UnitLength) = 8 * Units.UnitLength.Millimeters

            m_Description = $"The tubing size {size.ConvertLargestWholeUnit} for circuit '{circ.Name}', which is one of the requirements for ISO 11855, is out of range of the minimum and maximum sizes ({lower.ConvertLargestWholeUnit}-{upper.ConvertLargestWholeUnit}). "

            ' Set again after MyBase.New(circ); both refer to the same circuit.
            m_Entity = circ

        End Sub

        ''' <summary>
        ''' Unlike the other ISO 11855 errors, this one reports the plain 'Floor Cooling' category.
        ''' </summary>
        Public Overrides ReadOnly Property Category As String
            Get
                Return "Floor Cooling"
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
