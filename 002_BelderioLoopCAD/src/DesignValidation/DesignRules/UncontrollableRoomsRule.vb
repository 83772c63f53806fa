' Turns entries of the shared Result list into overheated-room warnings. Validate only reads
' Result, so warnings appear only after the list has been filled. Cooling rooms and rooms without
' a floor panel are skipped.
Imports System.Collections.Generic
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Namespace DesignValidation.DesignRules
    Partial Public Class UncontrollableRoomsRule

        ''' <summary>
        ''' Shared by every instance; an empty list yields no warnings.
        ''' </summary>
        Public Shared Result As New List(Of ResultHeatingTempRooms)
        Public Overridable Function Validate(LCRoom As Room) As DesignErrorCollection
            Dim de As DesignError
            Dim ec As New DesignErrorCollection
            If LCRoom.IsRadiantCooling OrElse LCRoom.FloorRadiantPanel Is Nothing Then Return ec

            If Result.Count > 0 Then
                For Each r As ResultHeatingTempRooms In Result
                    ' Only entries whose panel structure has no circuit attachment method ID are
                    ' considered.
                    If r.room.FloorRadiantPanel.PanelStructure.CircuitAttachmentMethodID Is Nothing Then
                        ' Requires the entry for this room to be marked ToChange and its actual
                        ' surface temperature to be less than 1 K above target. With a target of
                        ' 29 °C, 29.5 °C warns and 30.5 °C does not. Duplicate entries add
                        ' duplicate warnings.
                        If r.room Is LCRoom AndAlso r.Status = ResultHeatingTempRooms.RoomStatus.ToChange AndAlso LCRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp - 1 * Units.UnitTemperatureDiff.Kelvin < LCRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp Then
                            de = New DesignErrors.UncontrollableRoomWarning(Me, r.room)
                            ec.Add(de)
                        End If
                    End If
                Next
            End If

            Return ec
        End Function

        ''' <summary>
        ''' Pairs a room with its status, as stored in Result.
        ''' </summary>
        Class ResultHeatingTempRooms
            Public Enum RoomStatus
                OK
                ToChange
                NotToChange
            End Enum
            Public Status As RoomStatus
            Public room As Room

            Public Sub New(newStatus As RoomStatus, newRoom As Room)
                Status = newStatus
                room = newRoom
            End Sub

        End Class

    End Class

End Namespace
