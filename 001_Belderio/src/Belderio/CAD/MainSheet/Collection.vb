' Part of the stand-in for the drawing engine's background viewer: the plain list type it hands
' out (the background drawing's layer names).
Imports System.Collections.ObjectModel

Namespace Belderio.CAD.MainSheet

    ''' <summary>A plain list of items, as the background drawing viewer hands out (layer names).</summary>
    Public Class Collection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
    End Class

End Namespace
