''' <summary>
''' Holds heat-loss methods keyed by each method's ID; a duplicate ID is rejected on add.
''' </summary>
Public Class HeatlossMethodCollection
    Inherits ObjectModel.KeyedCollection(Of String, IHeatlossMethod)

    Protected Overrides Function GetKeyForItem(item As IHeatlossMethod) As String
        Return item.ID
    End Function
End Class
