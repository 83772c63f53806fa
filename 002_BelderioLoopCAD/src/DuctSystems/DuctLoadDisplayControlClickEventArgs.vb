Namespace DuctSystems

''' <summary>
''' Provides data for the duct load click event
''' </summary>
Public Class DuctLoadDisplayControlClickEventArgs
    Inherits EventArgs

    Public Property DuctSystem As CAD.Document.MJDuctSystem

    Public Property DuctSystemIndex As Integer

    ''' <summary>
    ''' Both values are stored as given; nothing checks that the index matches the duct system.
    ''' </summary>
    Public Sub New(ByVal ductSystemObject As CAD.Document.MJDuctSystem, ductSystemIndexNumber As Integer)
        DuctSystem = ductSystemObject
        DuctSystemIndex = ductSystemIndexNumber
    End Sub
End Class
End Namespace
