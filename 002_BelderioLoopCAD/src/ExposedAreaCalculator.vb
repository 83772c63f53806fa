' Works out which parts of a room's floor and ceiling are exposed by overlaying the room's
' gross-area polygon with the rooms on the floorplan directly below or above. Each overlapping
' room is sorted by whether it lies wholly inside the room or only partly overlaps it. Partial
' ones are subtracted from the room outline and whole ones become holes, and the result is stored
' in ExposedFloorAreas or ExposedCeilingAreas. Overlaps between rooms whose heated or cooled
' status differs are also recorded as interior partitions. The set of polygons compared is cached
' on the room, so an unchanged layout restores the previous exposed areas instead of recomputing
' them.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss

Public Class ExposedAreaCalculator
    ''' <summary>
    ''' Rebuilds rm.InteriorFloorPartitions and rm.ExposedFloorAreas and may update
    ''' rm.CachedFloorPolygons. The previous exposed areas are saved in gpcOld first, because the
    ''' cache path below can put them back.
    ''' </summary>
    Public Shared Sub CalculateExposedFloorAreas(rm As Room)
        Dim gpcfloor As New PolygonCollection()
        Dim pccFloorFull As New PolygonCollection()
        Dim pccFloorEmpty As New PolygonCollection()
        Dim gpc As New GeneralPolygonCollection()

        Dim gpcOld As GeneralPolygonCollection
        gpcOld = rm.ExposedFloorAreas

        ' Partitions are cleared and regenerated on every call, even when the cache later restores
        ' the old exposed areas.
        rm.InteriorFloorPartitions.Clear()

        rm.ExposedFloorAreas = New GeneralPolygonCollection()

        Dim tol As Double = 0.01

        Dim pgo As Polygon = rm.RoomBoundary.GrossAreaPolygon.Clone()
        pgo.NormalizedCopy(0.001)

        ' The comparison with rooms below is done only for rooms of a floating level (a floor
        ' over the floorplan below). All other rooms take the branch further down.
        If Not rm.Floorplan.FloorplanBelow Is Nothing And rm.StructureType = FloorplanStructureType.Floating Then

            Dim fpBelow As FloorplanDrawing = rm.Floorplan.FloorplanBelow
            Dim allRoomsBelow As Building.RoomCollection = fpBelow.Rooms


            ' Starts with the whole room as exposed; this entry is replaced below whenever the
            ' cache restores the old areas or the subtraction yields a result.
            rm.ExposedFloorAreas.Add(New GeneralPolygon(pgo))
            Dim roombounds As RectangleF = pgo.BoundingRectangle.ToRectangleF

            For Each rmBelow As Room In allRoomsBelow

                If IsSameRoom(rm, rmBelow) Then
                    Continue For
                End If


                ' Cheap bounding-rectangle test first; only rooms whose boxes overlap this room's
                ' box go on to the polygon tests.
                If roombounds.IntersectsWith(rmBelow.Polygon.BoundingRectangle.ToRectangleF) = False Then
                    Continue For
                End If


                ' A room below that lies wholly inside this room, after normalising with tolerance
                ' 0.01, goes to pccFloorFull and later becomes a hole. Any other room that passed
                ' the box test goes to pccFloorEmpty and is cut out of the outline.
                If pgo.IsPolygonInside(rmBelow.Polygon.NormalizedCopy(tol)) Then
                    pccFloorFull.Add(rmBelow.RoomBoundary.GrossAreaPolygon)
                Else
                    pccFloorEmpty.Add(rmBelow.RoomBoundary.GrossAreaPolygon)
                End If


                ' A partition is recorded only where this room is heated and the one below is not,
                ' or this room is cooled and the one below is not. IsHeat and isCool record which
                ' of the two conditions holds, and both can be true.
                If (rm.IsHeated = True And rmBelow.IsHeated = False) Or (rm.IsCooled = True And rmBelow.IsCooled = False) Then
                    Dim gp As PolygonCollection = pgo.GetIntersectingRegion(rmBelow.RoomBoundary.GrossAreaPolygon)

                    If gp.Count > 0 Then
                        ' Overlaps with a total area of 12 or less are dropped and produce no
                        ' partition.
                        If gp.Area > 12 Then
                            Dim isp As New RoomSharedArea()
                            isp.Polygons = gp
                            isp.ConditionedRoom = rm
                            isp.Unconditionedroom = rmBelow
                            isp.IsHeat = rm.IsHeated = True And rmBelow.IsHeated = False

                            isp.isCool = rm.IsCooled = True And rmBelow.IsCooled = False
                            rm.InteriorFloorPartitions.Add(isp)
                        End If
                    End If
                End If

            Next

            'returns polygons in big polygon not in small
            Dim pccFull As New PolygonCollection()
            ' pccFull is the cache key: this room's polygon followed by the partially and wholly
            ' overlapping rooms below, in the order they were found.
            pccFull.Add(rm.Polygon)
            pccFull.Add(pccFloorEmpty)
            pccFull.Add(pccFloorFull)

            Dim pccFloor As PolygonCollection
            ' The cache is used only when both a cached key and previous exposed areas exist. If
            ' the key matches exactly, pccFloor stays Nothing and the old areas are restored.
            ' Otherwise, or on a first run, the outline is recomputed and the new key is stored.
            If Not rm.CachedFloorPolygons Is Nothing And Not gpcOld Is Nothing Then
                If rm.CachedFloorPolygons.ExactIsEqual(pccFull) = False Then
                    'I don't think this is working correctly.
                    'this code "exterior floor" is subtracting other rooms out of single polygons.
                    pccFloor = pgo.SubtractPolygons(pccFloorEmpty, tol)
                    rm.CachedFloorPolygons = pccFull.Clone

                Else
                    pccFloor = Nothing
                    rm.ExposedFloorAreas = gpcOld
                End If
            Else
                pccFloor = pgo.SubtractPolygons(pccFloorEmpty, tol)
                rm.CachedFloorPolygons = pccFull.Clone

            End If

            If Not pccFloor Is Nothing Then

                'also subtract shared floors
                For Each pg In pccFloor

                    gpc.Add(New GeneralPolygon(pg))
                Next
                ' Each wholly-inside room is attached as a hole to every outer polygon that
                ' contains its label point, so the exposed area excludes the footprint shared with
                ' it.
                For Each pg1 In pccFloorFull
                    For Each gp As GeneralPolygon In gpc
                        If gp.OuterPolygon.IsPointInside(pg1.LabelPoint) Then
                            gp.Holes.Add(pg1)
                        End If

                    Next
                Next
                rm.ExposedFloorAreas = gpc
            End If

        Else
            ' This branch handles rooms not on a floating level with a floorplan below. A basement
            ' room over a conditioned basement or heated space gets no exposed floor; every other
            ' room exposes its whole gross-area polygon.
            If rm.StructureType = FloorplanStructureType.Basement Then

                Select Case rm.ExposedSpaceBelow.ID
                    Case HeatLoss.SpaceBelowType.ConditionedBasement.ID, HeatLoss.SpaceBelowType.HeatedSpace.ID
                        'in these cases the floor is not exposed.  It would be shared with the basement or below space.
                        'nothing is exposed

                    Case Else 'usually ground contact is normal heated space
                        'same entire polygon
                        rm.ExposedFloorAreas.Add(New GeneralPolygon(rm.RoomBoundary.GrossAreaPolygon))
                End Select

            Else
                rm.ExposedFloorAreas.Add(New GeneralPolygon(rm.RoomBoundary.GrossAreaPolygon))
            End If

        End If

        Return
    End Sub
    ''' <summary>
    ''' Same procedure as CalculateExposedFloorAreas, applied to the rooms above and writing
    ''' InteriorCeilingPartitions, ExposedCeilingAreas and CachedCeilingPolygons. Unlike the floor
    ''' version, it runs whenever a floorplan above exists, whatever the structure type. It also
    ''' normalises each room above before taking the intersection.
    ''' </summary>
    Public Shared Sub CalculateExposedCeilingAreas(rm As Room)
        Dim gpcfloor As New PolygonCollection()
        Dim pccFloorFull As New PolygonCollection()
        Dim pccFloorEmpty As New PolygonCollection()
        Dim ignorehits As New GeneralPolygonCollection()

        Dim gpc As New GeneralPolygonCollection()

        Dim gpcOld As GeneralPolygonCollection
        gpcOld = rm.ExposedCeilingAreas

        rm.InteriorCeilingPartitions.Clear()

        rm.ExposedCeilingAreas = New GeneralPolygonCollection()


        Dim tol As Double = 0.01

        Dim pgo As Polygon = rm.RoomBoundary.GrossAreaPolygon.Clone()
        pgo.NormalizedCopy(0.001)

        If Not rm.Floorplan.FloorplanAbove Is Nothing Then

            pccFloorFull.Clear()
            pccFloorEmpty.Clear()

            ' Collects rooms from every floorplan that sits on this room's floorplan, since more
            ' than one floorplan may name it as the one below.
            Dim allRoomsAbove As RoomCollection = GetRoomsAbove(rm)
            Dim roombounds As RectangleF = pgo.BoundingRectangle.ToRectangleF

            For Each rmAbove As Room In allRoomsAbove
                If IsSameRoom(rm, rmAbove) Then
                    Continue For
                End If

                If roombounds.IntersectsWith(rmAbove.Polygon.BoundingRectangle.ToRectangleF) = True Then

                    If pgo.IsPolygonInside(rmAbove.Polygon.NormalizedCopy(tol)) Then
                        pccFloorFull.Add(rmAbove.RoomBoundary.GrossAreaPolygon)
                    Else
                        pccFloorEmpty.Add(rmAbove.RoomBoundary.GrossAreaPolygon)
                    End If


                    If (rm.IsHeated = True And rmAbove.IsHeated = False) Or (rm.IsCooled = True And rmAbove.IsCooled = False) Then

                        Dim gp = pgo.GetIntersectingRegion(rmAbove.RoomBoundary.GrossAreaPolygon.NormalizedCopy(tol))

                        If gp.Count > 0 Then
                            If gp.Area > 12 Then
                                Dim isp As New RoomSharedArea()
                                isp.Polygons = gp.Clone
                                isp.ConditionedRoom = rm
                                isp.Unconditionedroom = rmAbove

                                isp.IsHeat = rm.IsHeated = True And rmAbove.IsHeated = False

                                isp.isCool = rm.IsCooled = True And rmAbove.IsCooled = False

                                rm.InteriorCeilingPartitions.Add(isp)
                            End If
                        End If

                    End If
                End If
            Next

            'returns polygons in big polygon not in small
            Dim pccFull As New PolygonCollection()
            pccFull.Add(rm.Polygon)
            pccFull.Add(pccFloorEmpty)
            pccFull.Add(pccFloorFull)

            Dim pccFloor As PolygonCollection
            If Not rm.CachedCeilingPolygons Is Nothing And Not gpcOld Is Nothing Then
                If rm.CachedCeilingPolygons.ExactIsEqual(pccFull) = False Then
                    'I don't think this is working correctly.
                    'this code "exterior floor" is subtracting other rooms out of single polygons.
                    pccFloor = pgo.SubtractPolygons(pccFloorEmpty, tol)
                    rm.CachedCeilingPolygons = pccFull.Clone

                Else
                    pccFloor = Nothing
                    rm.ExposedCeilingAreas = gpcOld
                End If
            Else
                pccFloor = pgo.SubtractPolygons(pccFloorEmpty, tol)
                rm.CachedCeilingPolygons = pccFull.Clone

            End If


            If Not pccFloor Is Nothing Then

                'also subtract shared floors
                For Each pg In pccFloor

                    gpc.Add(New GeneralPolygon(pg))
                Next
                For Each pg1 In pccFloorFull
                    For Each gp As GeneralPolygon In gpc
                        If gp.OuterPolygon.IsPointInside(pg1.LabelPoint) Then
                            gp.Holes.Add(pg1)
                        End If

                    Next
                Next
                rm.ExposedCeilingAreas = gpc
            End If

        Else
            ' With no floorplan above, a heated space above leaves the ceiling unexposed;
            ' otherwise the whole gross-area polygon is exposed.
            If rm.SpaceAboveHeated = True Then
                rm.ExposedCeilingAreas = New GeneralPolygonCollection()
            Else
                'same entire polygon
                rm.ExposedCeilingAreas.Add(New GeneralPolygon(rm.RoomBoundary.GrossAreaPolygon))
            End If


        End If

        Return
    End Sub
    ''' <summary>
    ''' Returns an empty collection when the room has no floorplan, and also when no floorplan in
    ''' the document names this room's floorplan as FloorplanBelow.
    ''' </summary>
    Private Shared Function GetRoomsAbove(ByVal room As Room) As Building.RoomCollection
        Dim floorplan As FloorplanDrawing = room.Floorplan
        Dim rooms As New Building.RoomCollection()

        If floorplan IsNot Nothing Then
            For Each fp In room.Document.Floorplans

                If fp.FloorplanBelow Is floorplan Then
                    For Each rmAbove As Room In fp.Rooms
                        rooms.Add(rmAbove)
                    Next
                End If
            Next
        End If

        Return rooms
    End Function

    Private Shared Function IsSameRoom(ByVal rmOne As Room, ByVal rmNext As Room) As Boolean

        Return False

    End Function
End Class
