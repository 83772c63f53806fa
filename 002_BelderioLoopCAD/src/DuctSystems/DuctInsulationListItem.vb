' Pairs an R-value measure with its text from the current unit template. List controls show the
' text through ToString, while callers still read the underlying measure from RawValue.
Imports Belderio.Units
Imports Belderio.Units.Templates

Namespace DuctSystems
Public Structure DuctInsulationListItem

    Private Const DefaultFormat As String = "0.0#"
    Public ReadOnly DisplayValue As String
    Public ReadOnly RawValue As Measure(Of UnitRValue)

    Public Sub New(ByVal rValue As Measure(Of UnitRValue), ByVal unitTemplate As UnitTemplates)
        Me.RawValue = rValue
        Me.DisplayValue = String.Format(unitTemplate.RValueTemplate.ValueText(RawValue), DefaultFormat)
    End Sub

    Public Overrides Function ToString() As String
        Return Me.DisplayValue
    End Function

End Structure
End Namespace
