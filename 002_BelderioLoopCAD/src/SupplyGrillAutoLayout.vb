' Places supply air grills in a room using one of three layouts (none, center or perimeter) and
' links each supply grill to a return grill. LayoutSupplyGrills gets a grill count from a per-room
' override or from the room's heating and cooling load. It then calls a layout routine that works
' out the grill locations first, opens a transaction, resizes the room's grill set through the
' base class, sets each grill's position and commits. Return grills are matched by distance,
' searching the room first and falling back to the whole floorplan when the room has none. Helpers
' at the end delete grills from a floorplan by scope.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Geometry.Polygon

Public Class SupplyGrillAutoLayout
    Inherits GrillAutoLayoutBase

#Region "=====Supply Grill Layout Methods====="

    ''' <summary>
    ''' The count is computed for every layout type, including None, where it is not used. Under
    ''' None the confirmation prompt appears only when the room already has supply grills, and
    ''' choosing Cancel leaves the room untouched.
    ''' </summary>
    Public Shared Sub LayoutSupplyGrills(room As Room, defaultGrill As AirGrill, grillLayoutType As Belderio.Duct.AirGrillDefaults.SupplyGrillLayoutType)
        Dim supplyGrillCount As Integer = GetRoomSupplyGrillCount(room, defaultGrill)
        Select Case grillLayoutType
            Case Belderio.Duct.AirGrillDefaults.SupplyGrillLayoutType.None
                If FindAirGrillsInRoom(room).Count <> 0 AndAlso
               MsgBox("Pressing OK will remove all supply grills from the project.",
                      MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Supply Grill Auto-Layout") <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
                LayoutSupplyGrillsNone(room, defaultGrill)

            Case Belderio.Duct.AirGrillDefaults.SupplyGrillLayoutType.Center
                ' When the room is judged too small for the computed count, the room's supply
                ' grills are reduced to zero instead of being laid out.
                If IsRoomTooSmallForGrills(supplyGrillCount, room, defaultGrill) Then
                    LayoutSupplyGrillsNone(room, defaultGrill)
                    Exit Sub
                End If

                LayoutSupplyGrillsCenter(room, supplyGrillCount, defaultGrill)
                ' Return grills are linked only after Center or Perimeter placement, not after
                ' None, so there is never an empty set to link.
                SetupRoomReturnGrills(room)

            Case Belderio.Duct.AirGrillDefaults.SupplyGrillLayoutType.Perimeter
                If IsRoomTooSmallForGrills(supplyGrillCount, room, defaultGrill) Then
                    LayoutSupplyGrillsNone(room, defaultGrill)
                    Exit Sub
                End If

                LayoutSupplyGrillsPerimeter(room, supplyGrillCount, defaultGrill)
                SetupRoomReturnGrills(room)
        End Select
    End Sub

    ''' <summary>
    ''' Grills without a room are skipped. For others, AutoReturnGrill is recomputed from the
    ''' current return grills.
    ''' </summary>
    Public Shared Sub ResetAutoReturnGrill(grill As SupplyAirGrill)
        If grill.Room Is Nothing Then
            Exit Sub
        End If

        SetupReturnGrill(grill)
    End Sub

    ''' <summary>
    ''' Sets ReturnAirGrill on every supply grill in the room, while SetupReturnGrill sets
    ''' AutoReturnGrill. If the room has no return grills, candidates come from the whole floorplan.
    ''' </summary>
    Private Shared Sub SetupRoomReturnGrills(room As Room)
        Dim supplyGrills As EntityCollection = FindAirGrillsInRoom(room)
        Dim returnGrills As EntityCollection = ReturnGrillAutoLayout.FindAirGrillsInRoom(room)
        If returnGrills.Count = 0 Then
            returnGrills = ReturnGrillAutoLayout.FindAirGrillsInFloorplan(room)
        End If

        For Each supplyGrill As SupplyAirGrill In supplyGrills
            supplyGrill.ReturnAirGrill = Get_Closest_Return_Grill(supplyGrill, returnGrills)
        Next
    End Sub


    Public Shared Sub SetupReturnGrill(supplyGrill As SupplyAirGrill)
        supplyGrill.AutoReturnGrill = GetClosestReturnGrill(supplyGrill)
    End Sub

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding the nearest ReturnAirGrill or
    ''' Nothing. The search uses the same room-then-floorplan fallback as SetupRoomReturnGrills.
    ''' </summary>
    Public Shared Function GetClosestReturnGrill(supplyGrill As SupplyAirGrill)
        Dim airGrills As EntityCollection = ReturnGrillAutoLayout.FindAirGrillsInRoom(supplyGrill.Room)
        If airGrills.Count = 0 Then
            airGrills = ReturnGrillAutoLayout.FindAirGrillsInFloorplan(supplyGrill.Room)
        End If

        Return Get_Closest_Return_Grill(supplyGrill, airGrills)
    End Function

    ''' <summary>
    ''' Every entity is cast directly to ReturnAirGrill, so the collection must hold only return
    ''' grills. When the supply grill has a room, candidates are limited to the same Zone before
    ''' sorting by distance. With return grills at distances 10 and 4, the one at 4 is returned.
    ''' </summary>
    Private Shared Function Get_Closest_Return_Grill(supplyAirGrill As SupplyAirGrill, entityCollection As EntityCollection) As Global.Belderio.CAD.Document.ReturnAirGrill

        Dim closestReturnGrillsOrdered As IOrderedEnumerable(Of ReturnAirGrill)

        If supplyAirGrill.Room IsNot Nothing Then
            Dim coolingZone = supplyAirGrill.Room.CoolingZone
            closestReturnGrillsOrdered = entityCollection.
                Select(Function(returnGrill) DirectCast(returnGrill, ReturnAirGrill)).
                Select(Function(returnGrill) returnGrill).
                Where(Function(returnGrill) returnGrill.Zone = supplyAirGrill.Zone).
                OrderBy(Function(returnGrill) returnGrill.Point.DistancePointToPoint(supplyAirGrill.Point))
        Else
            closestReturnGrillsOrdered = entityCollection.
                Select(Function(returnGrill) DirectCast(returnGrill, ReturnAirGrill)).
                Select(Function(returnGrill) returnGrill).
                OrderBy(Function(returnGrill) returnGrill.Point.DistancePointToPoint(supplyAirGrill.Point))
        End If

        ' An empty candidate list, for example when no return grill shares the zone, yields
        ' Nothing rather than letting First throw.
        If closestReturnGrillsOrdered Is Nothing OrElse closestReturnGrillsOrdered.Count() = 0 Then
            Return Nothing
        End If

        Return closestReturnGrillsOrdered.First
    End Function

    ''' <summary>
    ''' An override count wins even when the room's load would call for a different number.
    ''' </summary>
    Private Shared Function GetRoomSupplyGrillCount(room As Room, airGrill As AirGrill) As Integer
        If room.SupplyGrillsCountOverride.HasValue Then
            Return room.SupplyGrillsCountOverride
        End If

        Return GetRoomSupplyGrillCountInternal(room, airGrill)
    End Function

    ''' <summary>
    ''' Without a CFM override, capacity is 700 CFM per square foot of grill area. For example, a
    ''' 0.5 ft² grill gives 350 CFM, capped to 200 outside commercial mode. A room needing 450 CFM
    ''' then gets Ceiling(450 / 200) = 3 grills, and a room with zero load gets 0.
    ''' </summary>
    Private Shared Function GetRoomSupplyGrillCountInternal(room As Room, airGrill As AirGrill) As Integer
        Dim supplyCfmPerGrill As Double
        If Not room.CFMPerSupplyGrillOverride.HasValue Then
            'If the user has not specified any overrides for the supply grill layout then LoopCAD will calculate the maximum number of supply grills
            'that are allowed, but outside commercial mode LoopCAD will not auto-generate more than 200 CFM of supply per grill.
            supplyCfmPerGrill = 700 * airGrill.Area.ConvertTo(Units.UnitArea.Feet2)
            If Not App.AW.CurrentDocument.DesignSettings.IsCommercialMode Then
                supplyCfmPerGrill = Math.Min(200, supplyCfmPerGrill)
            End If
        Else
            supplyCfmPerGrill = room.CFMPerSupplyGrillOverride
        End If

        Dim roomSupplyCFM As Double = GetRoomSupplyCFM(room)

        Dim roomSupplyGrillCount As Integer = Math.Ceiling(roomSupplyCFM / supplyCfmPerGrill)

        Return roomSupplyGrillCount
    End Function

    ''' <summary>
    ''' Example: a 320 ft² interior gives Ceiling(2.13) = 3 grills.
    ''' </summary>
    Private Shared Function GetRoomSupplyGrillCountByArea(room As Room, airGrill As AirGrill) As Integer
        'Each supply grill is allowed to supply up to 150 square feet of room. This is based on the old ASHRAE standards.
        Return Math.Ceiling(room.InteriorArea.ConvertTo(Units.UnitArea.Feet2) / 150)
    End Function

    ''' <summary>
    ''' The heating and cooling values are read as text from the room's property view. Text that
    ''' does not parse counts as 0, and the larger of the two values becomes the supply CFM.
    ''' </summary>
    Private Shared Function GetRoomSupplyCFM(room As Room)
        Dim view As New PropertyViews.RoomPropertyView(room)

        Dim heatingMass As Double
        Double.TryParse(view.HeatingMass, heatingMass)

        Dim coolingMass As Double
        Double.TryParse(view.CoolingMass, coolingMass)

        Return Math.Max(heatingMass, coolingMass)
    End Function

    ''' <summary>
    ''' Setting the count to zero inside its own transaction groups all the removals into one
    ''' transaction.
    ''' </summary>
    Public Shared Sub LayoutSupplyGrillsNone(room As Room, defaultGrill As AirGrill)
        App.AW.BeginTransaction("Layout Supply Grills - None")

        UpdateRoomGrillCount(room, 0, defaultGrill)

        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Locations are computed before the transaction opens. If there are fewer points than grills,
    ''' the index wraps: 3 points and 5 grills use points 0, 1, 2, 0, 1.
    ''' </summary>
    Public Shared Sub LayoutSupplyGrillsCenter(room As Room, count As Integer, defaultGrill As AirGrill)
        Dim grillPoints As PointCollection = GetCenterLayoutLocations(room, count, defaultGrill)

        App.AW.BeginTransaction("Layout Supply Grills - Center")

        Dim grills As EntityCollection = UpdateRoomGrillCount(room, count, defaultGrill)

        Dim pointIndex = 0

        For Each airGrill As AirGrill In grills
            airGrill.Point = grillPoints(pointIndex)
            pointIndex += 1

            If pointIndex >= grillPoints.Count Then
                pointIndex = 0
            End If
        Next

        App.AW.CommitTransaction()
    End Sub

    Private Shared Function GetCenterLayoutLocations(room As Room, count As Integer, airGrill As AirGrill) As PointCollection
        Dim centroid As PointG = GetPointWithinPolygon(room, count)

        Return GetNonOverlappingLocationsAtPoint(centroid, count, airGrill)
    End Function

    ''' <summary>
    ''' The centroid of a concave room, such as an L shape, can fall outside the polygon. In that
    ''' case the centroid of a repeatedly shrunken copy is used instead.
    ''' </summary>
    Private Shared Function GetPointWithinPolygon(room As Room, count As Integer) As PointG
        Dim controlGrillPoint As PointG = room.Polygon.Centroid
        Dim isPointContained As Boolean = False

        If Not room.Polygon.IsPointInside(controlGrillPoint, isPointContained) Then
            controlGrillPoint = CType(GetShrunkenPolygonCentroid(room.Polygon), PointG)
        End If

        Return controlGrillPoint
    End Function

    ''' <summary>
    ''' Shrinks by 1 unit on each pass until the area is no longer positive or ShrinkPolygon throws.
    ''' The result is the centroid of the last polygon produced, which may already have zero area.
    ''' </summary>
    Private Shared Function GetShrunkenPolygonCentroid(polygon As Polygon)
        Dim ShrunkenPolygon As Polygon = polygon
        Do While (ShrunkenPolygon.Area > 0)
            Try
                ShrunkenPolygon = polygon.ShrinkPolygon(1) 'Ideally, we don't want the grill to be inside the wall
            Catch
                Exit Do
            End Try

            polygon = ShrunkenPolygon
        Loop

        Return polygon.Centroid
    End Function

    ''' <summary>
    ''' Locations must be computed before the grills are resized. Each grill is rotated a quarter
    ''' turn from its wall or window direction: an angle of 300 becomes (300 + 90) Mod 360 = 30.
    ''' EnsureGrillsAreInRoom runs inside the same transaction, after placement.
    ''' </summary>
    Public Shared Sub LayoutSupplyGrillsPerimeter(room As Room, count As Integer, defaultGrill As AirGrill)
        Dim locationData As List(Of PerimeterLocationData) = GetPerimeterLayoutLocations(room, count, defaultGrill)

        App.AW.BeginTransaction("Layout Supply Grills - Perimeter")

        Dim grills As EntityCollection = UpdateRoomGrillCount(room, count, defaultGrill)

        Dim pointIndex As Integer = 0

        For Each airGrill As AirGrill In grills
            airGrill.Point = locationData(pointIndex).Point
            airGrill.RotationDeg = (locationData(pointIndex).Rotation + 90) Mod 360
            pointIndex += 1
        Next

        EnsureGrillsAreInRoom(room, grills)

        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Linear scan by distance from each edge's vector to the point. Ties keep the first edge
    ''' found, and an empty wall set returns Nothing.
    ''' </summary>
    Private Shared Function FindClosestWallToPoint(bounds As WallCollection2, polyPoint As PointG) As Global.Belderio.CAD.Document.DrawingEntities.EdgeBase
        Dim closeWall As EdgeBase = Nothing
        Dim minWallDistance As Double = Double.MaxValue

        For Each wallEdge As EdgeBase In bounds
            Dim currentDistance As Double = wallEdge.Vector.DistanceToPoint3D(polyPoint)
            If currentDistance < minWallDistance Then
                closeWall = wallEdge
                minWallDistance = currentDistance
            End If
        Next

        Return closeWall
    End Function

    ''' <summary>
    ''' Grills are snapped onto a copy of the room outline inset by 3. Areas around doors (each door
    ''' vector extended by the grill's raw length) and around existing return grills (inflated by
    ''' 12) are cut out of that copy. If any cut in a stage throws, the polygon resets to the plain
    ''' inset outline, which also drops door cuts made earlier.
    ''' </summary>
    Private Shared Function GetPerimeterLayoutLocations(room As Room, count As Integer, airGrill As AirGrill) As List(Of PerimeterLocationData)
        Dim locationData As New List(Of PerimeterLocationData)

        Dim shrunkenPolygon As Polygon = room.Polygon.ShrinkPolygon(3)

        Dim roomWindows As List(Of Window) = FindWindowsInRoom(room)

        Dim roomDoors As EntityCollection = FindDoorsInRoom(room)

        Dim airGrillEntities As EntityCollection = ReturnGrillAutoLayout.FindAirGrillsInRoom(room)

        Dim mustBeExteriorWalls As New List(Of Wall)

        Try
            For Each door As Door In roomDoors
                shrunkenPolygon = ReducePolygonForObjects(shrunkenPolygon, door.Vector.GetExtendedVector(airGrill.RawLength))
            Next
        Catch
            shrunkenPolygon = room.Polygon.ShrinkPolygon(3)
        End Try

        Try
            For Each returnGrill As ReturnAirGrill In airGrillEntities
                shrunkenPolygon = ReducePolygonForObjects(shrunkenPolygon, returnGrill.Polygon2D.InflatePolygon(12))

                ' The wall nearest each return grill is recorded once so that supply grills can be
                ' pushed away from it later.
                Dim wallRef As EdgeBase = FindClosestWallToPoint(room.BoundingWalls, returnGrill.Point)
                If Not mustBeExteriorWalls.Contains(wallRef) Then
                    mustBeExteriorWalls.Add(wallRef)
                End If
            Next
        Catch
            shrunkenPolygon = room.Polygon.ShrinkPolygon(3)
        End Try

        shrunkenPolygon.RemoveCollinearPoints()

        ' Without windows, grills go on walls ordered by SortWallsByLength, using exterior walls
        ' first and all bounding walls if there are none. eligibleWalls is the same list as
        ' sortedWalls, so moving return-grill walls to its end makes them the last walls to
        ' receive grills.
        If roomWindows.Count = 0 Then
            Dim sortedWalls As List(Of Global.Belderio.CAD.Document.DrawingEntities.Wall) = SortWallsByLength(room.ExteriorWalls)
            If sortedWalls.Count = 0 Then
                sortedWalls = SortWallsByLength(room.BoundingWalls)
            End If

            Dim eligibleWalls As List(Of Global.Belderio.CAD.Document.DrawingEntities.Wall) = sortedWalls

            For Each wall In mustBeExteriorWalls
                If eligibleWalls.Remove(wall) Then
                    eligibleWalls.Add(wall)
                End If
            Next

            If eligibleWalls.Count = 0 Then
                eligibleWalls = sortedWalls
            End If

            ' Grills are split evenly and the remainder goes to the first walls. For example, 5
            ' grills on 3 walls gives 2, 2, 1. With 2 grills on 4 walls, the first two walls get 1
            ' each and the loop exits once nothing is left.
            Dim grillsPerWall As Integer = Math.Floor(count / sortedWalls.Count)
            Dim modPerimOpenings As Integer = count Mod sortedWalls.Count

            For Each wall As Wall In sortedWalls
                ' The wall midpoint is moved to the nearest edge point of the reduced polygon, so
                ' the grill sits inset from the wall and clear of the cut-out areas.
                Dim grillLocation As PointG = wall.Vector.GetMidPoint().ClosestPointOnPolygonEdge(shrunkenPolygon)

                Dim grillLocations As PointCollection = GetNonOverlappingLocationsAtPoint(grillLocation, grillsPerWall + IIf(modPerimOpenings > 0, 1, 0), wall.Vector, airGrill)
                For Each grillLocation In grillLocations
                    locationData.Add(New PerimeterLocationData(grillLocation, wall.Vector.AngleDegrees))
                Next

                modPerimOpenings -= 1
                If grillsPerWall + Math.Max(modPerimOpenings, 0) = 0 Then
                    Exit For
                End If
            Next
        Else
            ' With windows present, the same split-and-remainder scheme runs per window, starting
            ' from each window's midpoint.
            Dim grillsPerWindow As Integer = Math.Floor(count / roomWindows.Count)
            Dim modPerimOpenings As Integer = count Mod roomWindows.Count

            For Each window As Window In roomWindows
                Dim grillLocation As PointG = window.Vector.GetMidPoint().ClosestPointOnPolygonEdge(shrunkenPolygon)

                Dim grillLocations As PointCollection = GetNonOverlappingLocationsAtPoint(grillLocation, grillsPerWindow + IIf(modPerimOpenings > 0, 1, 0), window.Vector, airGrill)
                For Each grillLocation In grillLocations
                    locationData.Add(New PerimeterLocationData(grillLocation, window.Vector.AngleDegrees))
                Next

                modPerimOpenings -= 1
                If grillsPerWindow + Math.Max(modPerimOpenings, 0) = 0 Then
                    Exit For
                End If

            Next
        End If

        Return locationData
    End Function

    ''' <summary>
    ''' Returns True when the left-turn test of the second vector's end against the reversed first
    ''' vector matches whether the polygon is clockwise.
    ''' </summary>
    Private Shared Function IsVectorRayFacing(firstVector As Vector, secondVector As Vector, firstVectorPolyOrientation As avLCPolygonOrientation) As Boolean
        Return firstVector.ReverseVector.IsLeftTurn(secondVector.Point2) = (firstVectorPolyOrientation = avLCPolygonOrientation.Clockwise)
    End Function


#End Region

#Region "=====Find Supply Air Grills in Floorplan Drawing======"

    ''' <summary>
    ''' Grills are gathered into a separate collection before deletion, so the floorplan's entity
    ''' set is not changed while it is being enumerated. Every entity returned for the AirGrill type
    ''' is removed.
    ''' </summary>
    Public Shared Sub RemoveAirGrillsFromFloorplan(fp As FloorplanDrawing)
        Dim collection As New EntityCollection

        For Each grill As AirGrill In fp.Entities.EntitiesByType(GetType(AirGrill))
            collection.Add(grill)
        Next

        For Each airGrill As CADEntity In collection
            airGrill.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Only grills whose Room belongs to the given collection are removed.
    ''' </summary>
    Public Shared Sub RemoveAirGrillsFromFloorplan(fp As FloorplanDrawing, rooms As Building.RoomCollection)
        Dim collection As New EntityCollection

        For Each airGrill As AirGrill In fp.Entities.EntitiesByType(GetType(AirGrill))
            If rooms.Contains(airGrill.Room) Then
                collection.Add(airGrill)
            End If
        Next

        For Each airGrill As CADEntity In collection
            airGrill.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Removes grills that have no Room, using the same gather-then-delete order.
    ''' </summary>
    Public Shared Sub RemoveExteriorAirGrillsFromFloorplan(fp As FloorplanDrawing)
        Dim collection As New EntityCollection

        For Each airGrill As AirGrill In fp.Entities.EntitiesByType(GetType(AirGrill))
            If airGrill.Room Is Nothing Then
                collection.Add(airGrill)
            End If
        Next

        For Each airGrill As CADEntity In collection
            airGrill.Delete()
        Next
    End Sub

#End Region

#Region "=====Find Supply Air Grills in Room======"

    ''' <summary>
    ''' Passes this room's supply grills to the base helper. The helper returns the collection that
    ''' the layout methods then position.
    ''' </summary>
    Private Shared Function UpdateRoomGrillCount(room As Room, desiredCount As Integer, supplyAirGrill As SupplyAirGrill) As EntityCollection
        Return GrillAutoLayoutBase.UpdateRoomGrillCount(room, desiredCount, supplyAirGrill, FindAirGrillsInRoom(room))
    End Function

#End Region

#Region "======Find Supply Grills======="

    ''' <summary>
    ''' Passing False to FindAirGrills selects floorplan scope rather than the room itself.
    ''' </summary>
    Public Shared Function FindAirGrillsInFloorplan(room As Room) As EntityCollection
        Return FindAirGrills(room, GetType(SupplyAirGrill), False)
    End Function

    ''' <summary>
    ''' Passing True to FindAirGrills restricts the search to grills in the room.
    ''' </summary>
    Public Shared Function FindAirGrillsInRoom(room As Room) As EntityCollection
        Return FindAirGrills(room, GetType(SupplyAirGrill), True)
    End Function

#End Region

End Class
