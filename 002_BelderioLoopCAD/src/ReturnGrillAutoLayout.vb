' Places return-air grills on a floor plan, either room by room or one zone at a time. The number
' of grills is the larger of the cooling and heating load divided by a per-grill capacity, rounded
' up. By room, a room the base class judges too small gets zero grills and any other room gets
' grills on its own walls. By zone, all of a zone's grills go into its room with the highest
' heating load. Positions come from wall midpoints snapped onto the room outline cut back around
' doors and windows, and each room or zone is changed in its own transaction.
Option Explicit On

Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.CAD.Drawing
Imports Belderio.Duct
Imports Belderio.Heatloss
Imports Belderio.Library
Imports Belderio.LoopCAD.Tools
Imports Belderio.Units

Public Class ReturnGrillAutoLayout
    Inherits GrillAutoLayoutBase

    ''' <summary>
    ''' A layout type that matches neither case changes nothing, and the by-room path opens one
    ''' transaction per room.
    ''' </summary>
    Public Shared Sub LayoutReturnGrills(ByVal fp As FloorplanDrawing, defaultGrill As ReturnAirGrill, grillLayoutType As AirGrillDefaults.ReturnGrillLayoutType)

        Select Case grillLayoutType
            Case AirGrillDefaults.ReturnGrillLayoutType.ByRoom
                For Each room As Room In fp.Rooms
                    Dim count As Integer = GetReturnGrillCountRoom(room, defaultGrill, grillLayoutType)
                    If (IsRoomTooSmallForGrills(count, room, defaultGrill)) Then
                        LayoutReturnGrillsNone(room, defaultGrill)
                    Else
                        LayoutReturnGrillsPerimeter(room, count, defaultGrill)
                    End If

                Next
            Case AirGrillDefaults.ReturnGrillLayoutType.ByZone
                For Each zone In fp.Zones
                    Dim count As Integer = GetReturnGrillCountZone(zone, defaultGrill, grillLayoutType)
                    LayoutReturnGrillsZone(zone, defaultGrill, count)
                Next
        End Select

    End Sub

    ''' <summary>
    ''' In ByZone mode a selected room causes its whole zone to be laid out, and the count uses the
    ''' loads of every room in that zone, not only the selected rooms.
    ''' </summary>
    Public Shared Sub LayoutReturnGrills(ByVal fp As FloorplanDrawing, ByVal rooms As Building.RoomCollection, defaultGrill As ReturnAirGrill, grillLayoutType As AirGrillDefaults.ReturnGrillLayoutType)

        Select Case grillLayoutType
            Case AirGrillDefaults.ReturnGrillLayoutType.ByRoom
                For Each room As Room In rooms
                    Dim count As Integer = GetReturnGrillCountRoom(room, defaultGrill, grillLayoutType)
                    If (IsRoomTooSmallForGrills(count, room, defaultGrill)) Then
                        LayoutReturnGrillsNone(room, defaultGrill)
                    Else
                        LayoutReturnGrillsPerimeter(room, count, defaultGrill)
                    End If
                Next
            Case AirGrillDefaults.ReturnGrillLayoutType.ByZone
                Dim zones As New ZoneCollection
                For Each room In rooms
                    ' Collecting zones first means a zone shared by several selected rooms is laid
                    ' out only once.
                    If Not zones.Contains(room.Zone) Then
                        zones.Add(room.Zone)
                    End If
                Next
                For Each zone In zones
                    Dim count As Integer = GetReturnGrillCountZone(zone, defaultGrill, grillLayoutType)
                    LayoutReturnGrillsZone(zone, defaultGrill, count)
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Returns the capacity of one grill, used as a divisor: the override if present, otherwise the
    ''' area in ft² times 400 (commercial) or 300, so a 0.5 ft² residential grill gives 150. A zero
    ''' result makes the count's quotient non-finite, and CInt then throws.
    ''' </summary>
    Private Shared Function GetGrillArea(ByVal returnAirGrill As ReturnAirGrill, ByVal [override] As Integer?) As Double
        If [override].HasValue Then
            Return [override].Value
        Else
            Dim gArea = returnAirGrill.Area.ConvertTo(UnitArea.Feet2)

            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode Then
                gArea *= 400
            Else
                gArea *= 300
            End If
            Return gArea
        End If
    End Function
    Private Shared Function GetReturnGrillCountZone(zone As Zone, returnAirGrill As ReturnAirGrill, ByVal returnType As AirGrillDefaults.ReturnGrillLayoutType) As Integer
        ' Zone counts pass no override, so any per-room override is ignored here.
        Return CInt(Math.Ceiling(GetZoneCFM(zone) / GetGrillArea(returnAirGrill, Nothing)))
    End Function

    Private Shared Function GetReturnGrillCountRoom(room As Room, returnAirGrill As ReturnAirGrill, ByVal returnType As AirGrillDefaults.ReturnGrillLayoutType) As Integer
        ' Example: cooling 900 and heating 1200 give 1200, which at 300 per grill gives 4 grills,
        ' and 1201 gives 5.
        Return CInt(Math.Ceiling(GetRoomCFM(room) / GetGrillArea(returnAirGrill, room.CFMPerReturnGrillOverride)))
    End Function

    Private Shared Function GetRoomCFM(room As Room) As Double

        Dim rpv = New PropertyViews.RoomPropertyView(room)
        Dim cooling As Double
        Dim heating As Double
        ' TryParse leaves 0 when the text does not parse, so an unparsable load counts as zero.
        Double.TryParse(rpv.CoolingLoad, cooling)
        Double.TryParse(rpv.HeatingLoad, heating)
        Return Math.Max(cooling, heating)
    End Function

    Private Shared Function GetZoneCFM(zone As Zone) As Double

        ' Cooling and heating are totalled separately before taking the maximum: loads of 500/300
        ' and 200/600 give max(700, 900) = 900, not 500 + 600 = 1100.
        Dim totHeat = 0.0
        Dim totCool = 0.0
        For Each room In zone.Rooms
            Dim rpv = New PropertyViews.RoomPropertyView(room)
            Dim cooling As Double
            Dim heating As Double
            Double.TryParse(rpv.CoolingLoad, cooling)
            Double.TryParse(rpv.HeatingLoad, heating)
            totCool += cooling
            totHeat += heating
        Next
        Return Math.Max(totCool, totHeat)
    End Function

    Public Shared Sub LayoutReturnGrillsNone(ByVal room As Room, defaultGrill As ReturnAirGrill)
        App.AW.BeginTransaction("Layout Return Grills - None")
        UpdateRoomGrillCount(room, 0, defaultGrill)

        App.AW.CommitTransaction()
    End Sub
    Private Shared Sub LayoutReturnGrillsZone(ByVal zone As Zone, returnAirGrill As ReturnAirGrill, ByVal count As Integer)
        ' An empty zone returns before any transaction is opened.
        If zone.Rooms.Count < 1 Then Return
        ' The list is sorted by descending heating load, so First is the zone's highest-load room.
        Dim room As Room = GetHiLoadRooms(zone).First
        App.AW.BeginTransaction("Layout Return Grills - Zone")
        ' At least one grill is kept in the chosen room, but the raw count is passed on below, so
        ' a zero count leaves that grill unpositioned apart from EnsureGrillsAreInRoom.
        Dim grills As EntityCollection = UpdateRoomGrillCount(room, Math.Max(count, 1), returnAirGrill)

        AssignPerimeterLocationstoGrills(room, grills, count, returnAirGrill)
        App.AW.CommitTransaction()
    End Sub

    Private Shared Sub LayoutReturnGrillsPerimeter(ByVal room As Room, ByVal count As Integer, ByVal returnAirGrill As ReturnAirGrill)
        App.AW.BeginTransaction("Layout Return Grills - Perimeter")
        Dim grills As EntityCollection = UpdateRoomGrillCount(room, count, returnAirGrill)
        AssignPerimeterLocationstoGrills(room, grills, count, returnAirGrill)
        App.AW.CommitTransaction()
    End Sub

    Private Shared Sub AssignPerimeterLocationstoGrills(ByVal room As Room, ByVal grills As EntityCollection, ByVal count As Integer, returnAirGrill As ReturnAirGrill)
        Dim idx As Integer = 0

        If count > 0 Then
            Dim locationDatas As List(Of PerimeterLocationData) = GetPerimeterLocations(room, count, returnAirGrill)

            ' Grills are matched to locations by index, so the collection must not hold more
            ' grills than locations were produced for count.
            For Each grill As AirGrill In grills
                grill.Point = locationDatas(idx).Point
                ' Turns the grill a quarter turn from the wall's direction and wraps 360 or more
                ' back below 360.
                grill.RotationDeg = (locationDatas(idx).Rotation + 90) Mod 360
                idx += 1
            Next
        End If

        EnsureGrillsAreInRoom(room, grills)
    End Sub
    Private Shared Function GetPerimeterLocations(room As Room, count As Integer, ByVal airGrill As AirGrill) As List(Of PerimeterLocationData)

        Dim perimeterLocations = New List(Of PerimeterLocationData)

        ' The inset starts as the room polygon and is cut back for each door, extended by the
        ' grill's raw length, and for each window.
        Dim inset As Polygon = room.Polygon

        Dim windows As List(Of Window) = FindWindowsInRoom(room)
        Dim doors As EntityCollection = FindDoorsInRoom(room)
        Try
            For Each door As Door In doors
                inset = ReducePolygonForObjects(inset, door.Vector.GetExtendedVector(airGrill.RawLength))
            Next
            For Each window As Window In windows
                inset = ReducePolygonForObjects(inset, window.Vector)
            Next

        Catch
            ' If any cut throws, the whole inset falls back to the uncut room polygon.
            inset = room.Polygon
        End Try
        inset.RemoveCollinearPoints

        ' Walls are taken in the order SortWallsByLength returns, so earlier walls receive the
        ' remainder grills. Bounding walls are used only when the room has no interior walls, and
        ' a room with neither makes the division below throw.
        Dim roomWalls As List(Of Wall) = SortWallsByLength(InteriorWalls(room))
        If (roomWalls.Count = 0) Then
            roomWalls = SortWallsByLength(room.BoundingWalls)
        End If
        ' Each wall gets count \ walls grills, and the first count Mod walls walls get one extra:
        ' 5 grills on 3 walls give 2, 2, 1.
        Dim floorCount = CInt(Math.Floor(count / roomWalls.Count))
        Dim mods = (count Mod roomWalls.Count)
        For Each wall As Wall In roomWalls
            Dim mid As PointG = wall.Vector.GetMidPoint.ClosestPointOnPolygonEdge(inset)
            For Each newPt As PointG In GetNonOverlappingLocationsAtPoint(mid, floorCount + IIf(mods > 0, 1, 0), wall.Vector, airGrill)
                perimeterLocations.Add(New PerimeterLocationData(newPt, wall.Vector.AngleDegrees))
            Next

            mods -= 1
            ' Stops once nothing remains to place: 2 grills on 4 walls give 1, 1 and then exit
            ' after the second wall.
            If (floorCount + Math.Max(mods, 0)) = 0 Then
                Exit For
            End If
        Next

        Return perimeterLocations
    End Function

    Private Shared Function UpdateRoomGrillCount(room As Room, count As Integer, ByVal returnAirGrill As ReturnAirGrill) As EntityCollection
        ' Only return grills already inside the room are handed to the base method, which adjusts
        ' them to the requested count.
        Dim grills As EntityCollection = FindAirGrillsInRoom(room)


        Return GrillAutoLayoutBase.UpdateRoomGrillCount(room, count, returnAirGrill, grills)
    End Function

    Public Shared Function FindAirGrillsInFloorplan(ByVal fp As FloorplanDrawing) As EntityCollection

        Return fp.Entities.EntitiesByType(GetType(ReturnAirGrill))
    End Function

    ''' <summary>
    ''' Differs from FindAirGrillsInRoom only in passing False instead of True to FindAirGrills.
    ''' </summary>
    Public Shared Function FindAirGrillsInFloorplan(ByVal room As Room) As EntityCollection

        Return GrillAutoLayoutBase.FindAirGrills(room, GetType(ReturnAirGrill), False)
    End Function

    Public Shared Function FindAirGrillsInRoom(ByVal room As Room) As EntityCollection

        Return GrillAutoLayoutBase.FindAirGrills(room, GetType(ReturnAirGrill), True)
    End Function

    Private Shared Function GetHiLoadRooms(ByVal fp As FloorplanDrawing) As List(Of Room)
        Return ConvertRoomCollection(fp.Rooms)
    End Function

    Private Shared Function GetHiLoadRooms(ByVal zone As Zone) As List(Of Room)
        Return ConvertRoomCollection(zone.Rooms)
    End Function

    Private Shared Function ConvertRoomCollection(roomCollection As RoomCollection) As List(Of Room)
        Dim hiLoadRooms As List(Of Room) = New List(Of Room)
        ' Copies into a new list so the sort below does not reorder the room collection.
        For Each room In roomCollection : hiLoadRooms.Add(room) : Next
        hiLoadRooms.Sort(AddressOf HighestHeatingLoadRoom)
        Return hiLoadRooms
    End Function

    Private Shared Function HighestHeatingLoadRoom(ByVal room1 As Room, ByVal room2 As Room) As Integer
        ' Comparing room2 to room1 sorts in descending order of heating load. List.Sort is not
        ' stable, so which of two tied rooms comes first is not fixed.
        Return room2.TotalHeatingLoad.CompareTo(room1.TotalHeatingLoad)
    End Function

End Class
