''' <summary>
''' An event handler and argument type for events that carry a single text value.
''' </summary>
Public Delegate Sub StringEventHandler(sender As Object, e As StringEventArgs)

Public Class StringEventArgs
    Inherits EventArgs

    Public Property Text As String

End Class
