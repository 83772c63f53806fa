''' <summary>
''' Snow melt load methods keyed by their ID.
''' </summary>
Public Class SnowMeltMethodCollection
    Inherits ObjectModel.KeyedCollection(Of String, ISnowMeltMethod)

    Protected Overrides Function GetKeyForItem(item As ISnowMeltMethod) As String
        Return item.ID
    End Function
End Class
