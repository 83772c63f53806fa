' Maps each drawing entity type the add-on edits to a factory that builds that type's property
' control, so the workspace can make the matching editor when an entity's properties are shown.
' Start calls RegisterEntityPropertyControls with App.AW each time it runs, whether or not a main
' window exists.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Partial Public MustInherit Class LoopCADAddOnBase

    ''' <summary>
    ''' Gives the workspace the add-on's property control of each entity type, the type each
    ''' control's Initialize reads, for Edit > Properties... and the commands that show them.
    ''' </summary>
    Private Shared Sub RegisterEntityPropertyControls(workspace As ApplicationWorkspaceClass)
        ' Each factory lambda makes a new control every time it is invoked, rather than handing
        ' back one kept instance.
        workspace.RegisterEntityPropertyControl(GetType(Room), Function() New MJLoopCADRoomPropertiesControl)
        workspace.RegisterEntityPropertyControl(GetType(RoomObject), Function() New RoomObjectProperties)
        workspace.RegisterEntityPropertyControl(GetType(Circuit), Function() New CircuitProperties)
        ' CircuitVector has no control of its own, so it is edited with the same CircuitProperties
        ' control type as Circuit.
        workspace.RegisterEntityPropertyControl(GetType(CircuitVector), Function() New CircuitProperties)
        workspace.RegisterEntityPropertyControl(GetType(Manifold), Function() New ManifoldQuickDesignControl)
        workspace.RegisterEntityPropertyControl(GetType(Wall), Function() New PropertyControls.MJWallPropertiesAndTabControl)
        workspace.RegisterEntityPropertyControl(GetType(Window), Function() New MJWindowPropertyControl)
        workspace.RegisterEntityPropertyControl(GetType(Door), Function() New MJDoorPropertyControl)
        workspace.RegisterEntityPropertyControl(GetType(PlumbingHydronicSourceEntity), Function() New PlumbingHydronicSourceControl)
        workspace.RegisterEntityPropertyControl(GetType(Pipe), Function() New SRPipePropertyControl)
        ' Pipe network nodes get their own control, separate from the one registered for pipes.
        workspace.RegisterEntityPropertyControl(GetType(PipeNetworkNodeEntity), Function() New SRPipeNodePropertyControl)
        workspace.RegisterEntityPropertyControl(GetType(AirHandler), Function() New AirHandlerPropertiesControl)
        workspace.RegisterEntityPropertyControl(GetType(DuctNetworkNodeEntity), Function() New DuctNodePropertiesControl)
        workspace.RegisterEntityPropertyControl(GetType(SupplyAirGrill), Function() New SupplyAirGrillPropertiesControl)
        workspace.RegisterEntityPropertyControl(GetType(ReturnAirGrill), Function() New ReturnAirGrillPropertiesControl)
        workspace.RegisterEntityPropertyControl(GetType(SnowMeltArea), Function() New SnowMeltPropertyControl)
    End Sub

End Class
