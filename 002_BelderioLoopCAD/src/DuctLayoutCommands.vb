Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Lays out supply grills in the forced-air rooms given (each by the project's supply layout), then
''' the return grills of those rooms (by the project's return layout), with the project's default
''' grills. What the commands below share.
''' </summary>
Public MustInherit Class GrillLayoutCommandBase
    Inherits CommandBase

    ''' <summary>The rooms the command lays grills out in.</summary>
    Protected MustOverride Function RoomsToLayout() As List(Of Room)

    Public Overrides Function CanExecute() As Boolean
        Return App.AW.CurrentDocument IsNot Nothing AndAlso RoomsToLayout().Count > 0
    End Function

    Public Overrides Sub Execute()
        Dim doc = App.AW.CurrentDocument
        If doc Is Nothing Then Exit Sub
        Dim defaults = doc.DuctDefaults.Generic.AirGrills
        Dim rooms = RoomsToLayout().Where(AddressOf IsForcedAir).ToList()
        For Each r In rooms
            SupplyGrillAutoLayout.LayoutSupplyGrills(r, SupplyAirGrill.DefaultGrill(doc), defaults.SupplyGrillLayout)
        Next
        For Each group In rooms.GroupBy(Function(r) r.Floorplan)
            If group.Key Is Nothing Then Continue For
            Dim selection As New Building.RoomCollection
            For Each r In group
                selection.Add(r)
            Next
            ReturnGrillAutoLayout.LayoutReturnGrills(group.Key, selection, ReturnAirGrill.DefaultGrill(doc), defaults.ReturnGrillLayout)
        Next
        If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

    ''' <summary>True for a room heated or cooled by forced air (its first or second heating type).</summary>
    Protected Shared Function IsForcedAir(ByVal room As Room) As Boolean
        Dim fa = Belderio.HeatLoss.HeatingType.ForcedAir.ID
        Return (room.HeatingType IsNot Nothing AndAlso room.HeatingType.ID = fa) OrElse
            (room.SecondaryHeatingType IsNot Nothing AndAlso room.SecondaryHeatingType.ID = fa)
    End Function

End Class

''' <summary>Lays out the grills of the current floorplan's forced-air rooms.</summary>
Public Class LayoutSupplyGrillsCommand
    Inherits GrillLayoutCommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Layout Grills"
        End Get
    End Property

    Protected Overrides Function RoomsToLayout() As List(Of Room)
        Dim fp = App.AW.CurrentDocument?.CurrentFloorplan
        If fp Is Nothing Then Return New List(Of Room)
        Return fp.Rooms.Cast(Of Room)().ToList()
    End Function

End Class

''' <summary>Lays out the grills of the selected rooms.</summary>
Public Class LayoutCurrentRoomSupplyGrillsCommand
    Inherits GrillLayoutCommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Layout Grills (Selected Rooms)"
        End Get
    End Property

    Protected Overrides Function RoomsToLayout() As List(Of Room)
        If App.AW.CurrentDocument Is Nothing OrElse App.AW.CurrentDocument.SelectedObjects Is Nothing Then Return New List(Of Room)
        Return App.AW.CurrentDocument.SelectedObjects.OfType(Of Room)().ToList()
    End Function

End Class

''' <summary>Lays out the grills of the forced-air rooms of every floorplan.</summary>
Public Class LayoutAllSupplyGrillsCommand
    Inherits GrillLayoutCommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Layout Grills (All Floorplans)"
        End Get
    End Property

    Protected Overrides Function RoomsToLayout() As List(Of Room)
        If App.AW.CurrentDocument Is Nothing Then Return New List(Of Room)
        Return App.AW.CurrentDocument.Floorplans.SelectMany(Function(fp) fp.Rooms.Cast(Of Room)()).ToList()
    End Function

End Class
