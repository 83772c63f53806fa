Namespace Belderio.UI

    ''' <summary>
    ''' Sent by a drop-down control shown over a grid cell when it closes.
    ''' </summary>
    Public Class GridDropDownControlEventArgs
        Inherits EventArgs
    End Class

End Namespace
