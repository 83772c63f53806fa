' Checks that a floorplan renders into a render list through a view's hooks. The view's visibility
' test drops the circuit, and its before-render hook puts a blue pen ahead of the room's own
' items. The test then checks the order of item types in the list and the outline's points, and
' finally confirms that the floorplan's CachedList2D still holds the circuit's polyline.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Rendering

    ''' <summary>A floorplan's render list, built through the views' hooks, holds each entity's own drawing.</summary>
    Public Class DrawingRenderTests

        ''' <summary>Hides circuits and puts a pen before each entity it shows.</summary>
        Private Class RoomsOnlyView
            Inherits EntityViewBase
            Public Overrides Function IsEntityVisible(entity As CADEntity, context As EntityRenderingContext) As Boolean
                ' Only the entity's type matters here, so the room passes and the circuit is
                ' skipped before any of its items reach the list.
                Return Not TypeOf entity Is Circuit
            End Function
            Public Overrides Sub BeforeRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
                ' Adds to the same list the entity then draws into, so the pen sits directly
                ' before the room's items, at index 0.
                renderList.Add(New CADPenStyle(Color.Blue))
            End Sub
        End Class

        <Fact>
        Public Sub ARoomDrawsItsOutlineAndNameAfterItsViewsPenAndAHiddenCircuitDrawsNothing()
            Dim fp As New FloorplanDrawing("Main")
            fp.Entities.Add(New Room("Kitchen", New Polygon({New PointG(0, 0), New PointG(120, 0), New PointG(120, 96), New PointG(0, 96)})))
            fp.Entities.Add(New Circuit({New PointG(10, 10), New PointG(110, 10)}))
            Dim list As New EntityList2D
            fp.Render2D(list, {New RoomsOnlyView()}, EntityRenderingContext.Normal)
            ' The expected order is the view's pen, then the room's outline polygon, a brush and
            ' its name text; there is no CADPolyline because the circuit was hidden.
            Assert.Equal({GetType(CADPenStyle), GetType(CADPolygon), GetType(CADBrushStyle), GetType(CADText)}, list.Select(Function(e) e.GetType()).ToArray())
            ' The outline's points equal the room polygon's corners one for one, converted from
            ' PointG to PointF, so the outline is neither moved nor scaled.
            Assert.Equal({New PointF(0, 0), New PointF(120, 0), New PointF(120, 96), New PointF(0, 96)}, list(1).Points)
            ' Without views the circuit's path is drawn too.
            Assert.Contains(fp.CachedList2D, Function(e) e.GetType() Is GetType(CADPolyline))
        End Sub

    End Class

End Namespace
