' Places a single air handler in a floor plan when the document has none. LayoutAirHandlers first
' checks the whole document for existing units. The private layout step then picks the first room
' over four square feet, tops up the count inside one transaction and positions the unit.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Public Class AirHandlerAutoLayout


    Public Shared Sub LayoutAirHandlers(fp As FloorplanDrawing)
        Dim H = FindAirHandlers(fp)

        If H.Count = 0 Then
            AirHandlerAutoLayoutDoTheLayout(fp)

        End If

    End Sub

    Private Shared Sub AirHandlerAutoLayoutDoTheLayout(floorplanDrawing As FloorplanDrawing)

        Dim BigEnoughRoom As Room = Nothing
        For Each r In floorplanDrawing.Rooms
            If r.InteriorArea > 4 * UnitArea.Feet2 Then
                BigEnoughRoom = r
                Exit For
            End If
        Next

        If BigEnoughRoom IsNot Nothing Then
            App.AW.BeginTransaction("Layout Air Handler")
            Dim H = EnsureHowManyAirhandlersNeeded(BigEnoughRoom, 1)

            If H.Count > 0 Then
                Dim ah As AirHandler = H(0)
                ' Shrinking the room outline by 12 insets the point from the room boundary; the
                ' first vertex of the shrunk polygon becomes the unit's position.
                ah.Point = BigEnoughRoom.Polygon.ShrinkPolygon(12).Points(0)
            End If
            App.AW.CommitTransaction()
        End If
    End Sub

    Private Shared Function EnsureHowManyAirhandlersNeeded(room As Room, quantity As Integer) As EntityCollection
        Dim ahs = FindAirHandlers(room.Floorplan)
        If ahs.Count >= quantity Then
            Return ahs
        End If
        ' Creates only the shortfall: with none existing and quantity 1, i runs from 0 to 0, so
        ' one unit is added to the floor plan and to the returned list.
        For i = ahs.Count To quantity - 1
            Dim ah = New AirHandler
            room.Floorplan.Entities.Add(ah)
            ahs.Add(ah)
        Next

        Return ahs

    End Function

    Public Shared Function FindAirHandlers(ByVal doc As CADDocument) As EntityCollection
        Return doc.GetEntitiesByType(GetType(AirHandler))
    End Function
    Public Shared Function FindAirHandlers(ByVal fp As FloorplanDrawing) As EntityCollection
        Return FindAirHandlers(fp.Document)
    End Function
End Class
