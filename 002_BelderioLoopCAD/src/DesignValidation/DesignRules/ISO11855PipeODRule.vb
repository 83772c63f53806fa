Namespace DesignValidation.DesignRules

    ''' <summary>
    ''' The project validator's name for the ISO 11855 tube size rule: cooling circuits whose tube
    ''' outside diameter is outside 8 mm to 30 mm are flagged.
    ''' </summary>
    Public Class ISO11855PipeODRule
        Inherits ISO11855TubeSizeRule
    End Class

End Namespace
