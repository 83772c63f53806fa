' Raises a hard-stop error for a radiant cooling room whose panel structure the main add-on
' reports as unusable for radiant cooling. Rooms that are not radiant cooling get an empty
' collection.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Namespace DesignValidation.DesignRules
    Public Class ISO11855RoomPanelDoesntSupportCalcsRule

        Public Overridable Function Validate(LCRoom As Room) As DesignErrorCollection
            Dim ec As New DesignErrorCollection
            If LCRoom.IsRadiantCooling = False Then Return ec

            ' DirectCast throws if the main add-on is not a LoopCADAddOnBase.
            Dim addOn As LoopCADAddOnBase = DirectCast(CAD.Application.App.AW.MainAddOn, LoopCADAddOnBase)
            If addOn.CanPanelBeUsedForRadiantCooling(LCRoom.RadiantPanel.RadiantPanel.PanelStructure) = False Then
                Dim de As New DesignErrors.ISO11855RoomPanelDoesntSupportCalcsError(Me, LCRoom)
                ' Marks this error as stopping the design.
                de.HaltDesign = True
                ec.Add(de)
            End If

            Return ec
        End Function

    End Class

End Namespace
