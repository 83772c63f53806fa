Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Draws a hole in a heated area (a snow melt area or a room): a polygon kept free of tubing,
    ''' added as an unheated room object, which the area's heated area leaves out.
    ''' </summary>
    Public Class DrawHoleOperation
        Inherits DrawRoomObject

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Draw Hole"
            End Get
        End Property
    End Class

End Namespace
