Namespace Belderio.Units

    ''' <summary>
    ''' A template that shows measures in one unit.
    ''' </summary>
    Public Interface IMeasureViewTemplate
        ''' <summary>The unit values are shown in.</summary>
        ReadOnly Property Unit As Unit
    End Interface

    ''' <summary>
    ''' A template for typing a measure: formats a measure as text in its unit, and checks and reads
    ''' typed text back, whatever the kind of measure.
    ''' </summary>
    Public Interface IMeasureInputTemplate
        ''' <summary>The measure's value in the template's unit and number format, without the symbol.</summary>
        Function Format(ByVal measure As MeasureBase) As String
        ''' <summary>True when value (typed text or a measure) is a measure within the template's limits.</summary>
        Function Validate(ByVal value As Object) As Boolean
        ''' <summary>What may be typed, for a message when Validate fails.</summary>
        ReadOnly Property ValidationText As String
        ''' <summary>What may be typed, for an error provider when Validate fails (same as ValidationText).</summary>
        ReadOnly Property ErrorText As String
        ''' <summary>The measure text stands for (a plain number is in the template's unit).</summary>
        Function ParseMeasure(ByVal text As String) As MeasureBase
        ''' <summary>The unit's symbol.</summary>
        ReadOnly Property UnitsText As String
        ''' <summary>The unit values are typed in.</summary>
        ReadOnly Property Unit As Unit
    End Interface

End Namespace
