''' <summary>
''' Selects whether a circuit is drawn inside its panel or below it.
''' </summary>
Friend Enum CircuitDrawMode As Integer
    InPanel = 0
    BelowPanel = 1
End Enum
