''' <summary>
''' Sorted, bindable list of quick-design radiant object views, adding no members.
''' </summary>
Public Class QuickDesignRadiantObjectViewCollection
    Inherits Belderio.Library.SortedBindingList(Of QuickDesignRadiantObjectView)
End Class
