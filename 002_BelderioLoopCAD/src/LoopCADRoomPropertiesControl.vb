Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of rooms on two tabs: the room's properties and, on RadiantTab, its floor
''' radiant panel.
''' </summary>
Public Class LoopCADRoomPropertiesControl
    Inherits TwoTabPropertyControl

    Public Sub New()
        MyBase.New("Room Properties", "Room", "Radiant")
    End Sub

    ''' <summary>The tab of the room's properties.</summary>
    Public ReadOnly Property RoomTab As TabPage
        Get
            Return FirstTab
        End Get
    End Property

    ''' <summary>The tab of the rooms' floor radiant panels.</summary>
    Public ReadOnly Property RadiantTab As TabPage
        Get
            Return SecondTab
        End Get
    End Property

    Protected Overrides Function FirstObjects(ByVal entities As EntityCollection) As Object()
        Return entities.OfType(Of Room)().Select(Function(r) CObj(New PropertyViews.RoomPropertyView(r))).ToArray()
    End Function

    Protected Overrides Function SecondObjects(ByVal entities As EntityCollection) As Object()
        Return entities.OfType(Of Room)().Where(Function(r) r.FloorHeatingPanel IsNot Nothing).Select(Function(r) CObj(r.FloorHeatingPanel)).ToArray()
    End Function

End Class

''' <summary>The room property control of the 2015 edition's projects: the same two tabs.</summary>
Public Class LC2015RoomPropertiesControl
    Inherits LoopCADRoomPropertiesControl
End Class
