Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Offers a choice of commands as a popup menu at a point of the screen, for an operation that
    ''' must ask before it goes on; the command picked runs, and choosing nothing leaves things as
    ''' they are.
    ''' </summary>
    Public Class ModelPopupForm

        ''' <summary>Shows items as a popup menu at the screen point.</summary>
        Public Sub ShowModelPopup(ByVal items As MenuItemCollection, ByVal screenPoint As Point)
            If items Is Nothing OrElse items.Count = 0 OrElse App.AW Is Nothing Then Exit Sub
            App.AW.ShowPopup(items, screenPoint)
        End Sub

    End Class

End Namespace
