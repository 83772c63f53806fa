' Holds the per-column field lists built by the split column control.
Namespace EvenSplitColumn

    Public Class EvenSplitColumnCollection
        Inherits List(Of List(Of LabelValuePair))

    End Class

End Namespace
