Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>An area whose floor holds radiant tubing: the tubing areas and circuit pieces found in it.</summary>
    Public Interface IRadiantPanel
        ''' <summary>The tubing areas found in the area.</summary>
        ReadOnly Property TubingAreas As RadiantTubingAreaCollection
        ''' <summary>The pieces of circuits that lie in the area.</summary>
        ReadOnly Property CircuitSegments As CircuitSegmentCollection
    End Interface

    ''' <summary>What the circuit editors read of any area circuits are laid out in.</summary>
    Public Module CircuitLayoutAreaExtensions

        ''' <summary>
        ''' Where circuits go in the area: a room's loop area; for another area its outline, with
        ''' the outlines of the room objects circuits keep out of that lie in it as holes.
        ''' </summary>
        <Extension()>
        Public Function LoopArea(ByVal area As ICircuitLayoutArea) As GeneralPolygon
            If area Is Nothing OrElse area.Polygon Is Nothing Then Return Nothing
            Dim room = TryCast(area, Room)
            If room IsNot Nothing Then Return room.LoopArea
            Dim holes As New PolygonCollection
            If area.ParentDrawing IsNot Nothing Then
                For Each o As RoomObject In area.ParentDrawing.Entities.OfType(Of RoomObject)()
                    If o.AllowCircuitsBelow OrElse o.Polygon Is Nothing OrElse o.Polygon.Points.Count < 3 Then Continue For
                    If area.Polygon.IsPointInside(o.Polygon.Centroid) Then holes.Add(o.OffsetPolygon)
                Next
            End If
            Return New GeneralPolygon(area.Polygon, holes)
        End Function

        ''' <summary>
        ''' The radiant panel the area is built with: a radiant area's own; for another area, that of
        ''' the room it lies in, else the document's default panel for its level.
        ''' </summary>
        <Extension()>
        Public Function RadiantPanelSettings(ByVal area As ICircuitLayoutArea) As Radiant.RadiantPanel
            If area Is Nothing Then Return Nothing
            Dim radiant = TryCast(area, IRadiantArea)
            If radiant IsNot Nothing AndAlso radiant.RadiantPanel IsNot Nothing Then Return radiant.RadiantPanel.RadiantPanel
            Dim floorplan = TryCast(area.ParentDrawing, FloorplanDrawing)
            If floorplan IsNot Nothing AndAlso area.Polygon IsNot Nothing AndAlso area.Polygon.Points.Count > 2 Then
                Dim room = floorplan.Rooms.FindRoomAtPoint(area.Polygon.Centroid)
                If room IsNot Nothing AndAlso room IsNot area Then Return room.RadiantPanelSettings
            End If
            If area.Document Is Nothing OrElse floorplan Is Nothing Then Return Nothing
            Return area.Document.RadiantDesignDefaults.GetDefaultPanel(floorplan.StructureType)
        End Function

    End Module

    Partial Public Class CircuitLayoutAreaCollection

        ''' <summary>The loop areas of the areas (see LoopArea): their outlines with the obstacles cut out.</summary>
        Public ReadOnly Property LoopAreaPolygons As GeneralPolygonCollection
            Get
                Dim result As New GeneralPolygonCollection
                For Each a In Me
                    Dim loopArea = a.LoopArea()
                    If loopArea IsNot Nothing Then result.Add(loopArea)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The areas whose outlines lie wholly inside the polygon.</summary>
        Public Function FindAreasInside(ByVal polygon As Polygon) As CircuitLayoutAreaCollection
            Dim result As New CircuitLayoutAreaCollection
            If polygon Is Nothing Then Return result
            For Each a In Me
                If a.Polygon IsNot Nothing AndAlso a.Polygon.Points.Count > 0 AndAlso polygon.IsPointsInside(a.Polygon.Points) Then result.Add(a)
            Next
            Return result
        End Function

    End Class

End Namespace
