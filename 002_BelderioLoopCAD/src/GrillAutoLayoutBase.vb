Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' What the supply and return grill layouts share: finding a room's grills, windows, doors and
''' walls, adding or deleting grills to reach a count, cutting openings out of the outline the
''' grills are placed on, spreading grills side by side without overlap, and keeping them inside
''' their room. Lengths are world units (inches).
''' </summary>
Public MustInherit Class GrillAutoLayoutBase

#Region "Constants"
    ''' <summary>The clear space left between two grills placed side by side.</summary>
    Protected Const GrillSpacing As Double = 6
    ''' <summary>How far an opening's cut reaches to each side of its line.</summary>
    Protected Const OpeningCutHalfWidth As Double = 12
    ''' <summary>How far inside the room's outline a grill moved back into the room is put.</summary>
    Protected Const RoomInset As Double = 3
#End Region

#Region "Finding"
    ''' <summary>
    ''' The grills of the given type on the room's floorplan; with inRoomOnly, only those inside
    ''' the room's outline.
    ''' </summary>
    Public Shared Function FindAirGrills(ByVal room As Room, ByVal grillType As Type, ByVal inRoomOnly As Boolean) As EntityCollection
        Dim result As New EntityCollection
        If room Is Nothing OrElse room.ParentDrawing Is Nothing Then Return result
        For Each grill As AirGrill In room.ParentDrawing.Entities.EntitiesByType(grillType)
            If Not inRoomOnly OrElse room.IsPointInside(grill.Point) Then result.Add(grill)
        Next
        Return result
    End Function

    ''' <summary>The windows in the walls around the room.</summary>
    Protected Shared Function FindWindowsInRoom(ByVal room As Room) As List(Of Window)
        Return room.BoundingWalls.SelectMany(Function(w) w.Windows).Distinct().ToList()
    End Function

    ''' <summary>The doors in the walls around the room.</summary>
    Protected Shared Function FindDoorsInRoom(ByVal room As Room) As EntityCollection
        Dim result As New EntityCollection
        For Each d In room.BoundingWalls.SelectMany(Function(w) w.Doors).Distinct()
            result.Add(d)
        Next
        Return result
    End Function

    ''' <summary>The room's walls that are not exposed to the outside.</summary>
    Protected Shared Function InteriorWalls(ByVal room As Room) As List(Of Wall)
        Return room.BoundingWalls.Where(Function(w) Not w.IsExposed).ToList()
    End Function

    ''' <summary>A new list of the walls, longest first.</summary>
    Protected Shared Function SortWallsByLength(ByVal walls As IEnumerable(Of Wall)) As List(Of Wall)
        Return walls.OrderByDescending(Function(w) w.Vector.Length).ToList()
    End Function
#End Region

#Region "Counting"
    ''' <summary>
    ''' True when the room cannot take count grills side by side along its outline (each needs its
    ''' larger face side plus the spacing), or has no area at all.
    ''' </summary>
    Protected Shared Function IsRoomTooSmallForGrills(ByVal count As Integer, ByVal room As Room, ByVal grill As AirGrill) As Boolean
        If count <= 0 Then Return False
        If room.Polygon Is Nothing OrElse room.Polygon.Area <= 0 Then Return True
        Return room.Polygon.Permimeter < count * Pitch(grill)
    End Function

    ''' <summary>
    ''' Makes the room hold desiredCount grills: the grills beyond the count are deleted, and
    ''' copies of the template are added at the room's centre until the count is reached.
    ''' Returns the grills kept and added.
    ''' </summary>
    Protected Shared Function UpdateRoomGrillCount(ByVal room As Room, ByVal desiredCount As Integer, ByVal template As AirGrill, ByVal grills As EntityCollection) As EntityCollection
        Dim result As New EntityCollection
        For Each grill As CADEntity In grills.Cast(Of CADEntity).ToList()
            If result.Count < desiredCount Then
                result.Add(grill)
            Else
                grill.Delete()
            End If
        Next
        While result.Count < desiredCount
            Dim grill = DirectCast(template.Clone(), AirGrill)
            grill.Point = room.Polygon.Centroid
            room.ParentDrawing.Entities.Add(grill)
            result.Add(grill)
        End While
        Return result
    End Function
#End Region

#Region "Placing"
    ''' <summary>
    ''' The polygon with the strip around the opening's line cut out (the largest piece left);
    ''' the polygon itself when nothing is cut.
    ''' </summary>
    Protected Shared Function ReducePolygonForObjects(ByVal polygon As Polygon, ByVal opening As Vector) As Polygon
        Return ReducePolygonForObjects(polygon, opening.BoundingPolygon(OpeningCutHalfWidth))
    End Function

    ''' <summary>The polygon with the area of the object cut out (the largest piece left).</summary>
    Protected Shared Function ReducePolygonForObjects(ByVal polygon As Polygon, ByVal obj As Polygon) As Polygon
        Dim pieces = polygon.SubtractPolygons(New PolygonCollection From {obj})
        If pieces.Count = 0 Then Return polygon
        Return pieces.Cast(Of Polygon).OrderByDescending(Function(p) p.Area).First()
    End Function

    ''' <summary>count points round the point along the X axis, one grill pitch apart.</summary>
    Protected Shared Function GetNonOverlappingLocationsAtPoint(ByVal point As PointG, ByVal count As Integer, ByVal grill As AirGrill) As PointCollection
        Return GetNonOverlappingLocationsAtPoint(point, count, New Vector(0, 0, 1, 0), grill)
    End Function

    ''' <summary>
    ''' count points centred on the point along the direction of the vector, one grill pitch (its
    ''' larger face side plus the spacing) apart, so grills placed there do not overlap.
    ''' </summary>
    Protected Shared Function GetNonOverlappingLocationsAtPoint(ByVal point As PointG, ByVal count As Integer, ByVal direction As Vector, ByVal grill As AirGrill) As PointCollection
        Dim result As New PointCollection
        If count <= 0 OrElse point Is Nothing Then Return result
        Dim l = direction.Length
        Dim ux = If(l > 0, direction.DeltaX / l, 1.0), uy = If(l > 0, direction.DeltaY / l, 0.0)
        Dim pitch = GrillAutoLayoutBase.Pitch(grill)
        For i = 0 To count - 1
            Dim offset = (i - (count - 1) / 2.0) * pitch
            result.Add(New PointG(point.X + ux * offset, point.Y + uy * offset, point.Z))
        Next
        Return result
    End Function

    ''' <summary>Moves each grill outside the room's outline to the nearest point just inside it.</summary>
    Protected Shared Sub EnsureGrillsAreInRoom(ByVal room As Room, ByVal grills As EntityCollection)
        Dim inset As Polygon = room.Polygon
        Try
            Dim shrunk = room.Polygon.ShrinkPolygon(RoomInset)
            If shrunk.Points.Count >= 3 AndAlso shrunk.Area > 0 Then inset = shrunk
        Catch
        End Try
        For Each grill As AirGrill In grills
            If Not room.Polygon.IsPointInside(grill.Point, False) Then
                grill.Point = grill.Point.ClosestPointOnPolygonEdge(inset)
            End If
        Next
    End Sub

    Private Shared Function Pitch(ByVal grill As AirGrill) As Double
        Return Math.Max(grill.RawWidth, grill.RawLength) + GrillSpacing
    End Function
#End Region

End Class

''' <summary>A place on a room's perimeter for a grill: the point and the direction (degrees) of the wall or window it is by.</summary>
Public Class PerimeterLocationData

    Private ReadOnly m_Point As PointG
    Private ReadOnly m_Rotation As Double

    Public Sub New(ByVal point As PointG, ByVal rotation As Double)
        m_Point = point
        m_Rotation = rotation
    End Sub

    ''' <summary>Where the grill goes.</summary>
    Public ReadOnly Property Point As PointG
        Get
            Return m_Point
        End Get
    End Property

    ''' <summary>The direction of the wall or window the grill is by, in degrees.</summary>
    Public ReadOnly Property Rotation As Double
        Get
            Return m_Rotation
        End Get
    End Property

End Class
