' Marks the joist penetrations of circuits room by room and overlays a penetration table on the
' screen. AfterRenderDrawing asks CircuitJoistPenetrationCounter for each room's penetration
' points, then adds red circles and a count label for that room. AfterPaint draws the counter's
' table report for the current document in screen space. The remaining hooks do nothing, and every
' entity stays visible.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Public Class CircuitJoistPenetrationView
    Implements CAD.Application.IRenderView

    Public ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Circuit Joist Penetration"
        End Get
    End Property

    Public Sub BeforeRenderEntity(entity As DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Public Sub AfterRenderEntity(entity As DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforeRenderDrawing(drawing As Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    Public Sub AfterRenderDrawing(drawing As Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing
        ' CType throws if the drawing is not a FloorplanDrawing, so this view only works on floor
        ' plans.
        Dim fpd = CType(drawing, Document.FloorplanDrawing)

        Dim penetrations As PointCollection
        For Each room In fpd.Rooms
            penetrations = CircuitJoistPenetrationCounter.FindJoistPenetrations(room, 0)
            ' The red pen is added once for each room, before that room's circles. The count text
            ' follows the circles, so a room with 3 points shows three circles and the label 3.
            renderlist.Add(New Belderio.CAD.Rendering.Entities2D.CADPenStyle(System.Drawing.Color.Red, 2))
            For Each pt In penetrations
                renderlist.Add(New Belderio.CAD.Rendering.Entities2D.CADCircle(pt.ToPointF, 2))
            Next
            renderlist.Add(New Belderio.CAD.Rendering.Entities2D.CADText(room.Polygon.LabelPoint.ToPointF, penetrations.Count.ToString, 6, System.Drawing.ContentAlignment.MiddleCenter, "Arial", System.Drawing.FontStyle.Regular))
        Next
    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint
        ' PopMatrix at the end undoes this screen transform, so the two calls must stay paired.
        renderer.ApplyScreenTransformMatrix_BottomLeft()

        Dim r = New CAD.Document.DrawingEntities.Table
        ' The newly created Table is replaced at once by the table the report returns.
        r = CircuitJoistPenetrationCounter.TableReport(App.AW.CurrentDocument)
        ' The table is anchored 10 units from the left and 10 below the viewport height.
        r.Point = New CAD.Geometry.PointG(10, renderer.GetScreenViewport.Height - 10)

        Dim rl As New CAD.Rendering.EntityList2D
        rl.Add(New CADPenStyle(System.Drawing.Color.Black, 1))

        Dim er = New CAD.Application.EntityRenderer(renderer)

        ' The table first appends its entities to a local list after the black pen, and that list
        ' is then drawn through an EntityRenderer wrapping the screen renderer. Nothing enters the
        ' drawing's own render list.
        r.Render2D(rl, 0)
        rl.Render2D(er, 0, 0, 1, 1, 0)

        renderer.PopMatrix()
    End Sub

    Public Function IsEntityVisible(entity As DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function
End Class
