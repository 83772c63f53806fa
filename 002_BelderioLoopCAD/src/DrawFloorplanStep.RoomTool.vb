Imports Belderio.CAD.Application

Partial Public Class DrawFloorplanStep

    ''' <summary>Makes the step; its Floorplan palette's Draw Room starts the program's room tool.</summary>
    Public Sub New()
        ToolPalettes.OfType(Of FloorplanTools)().Single().RoomTool = Function() New DrawRoomOperation()
    End Sub

End Class
