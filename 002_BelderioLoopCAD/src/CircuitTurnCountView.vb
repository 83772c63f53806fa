' Marks the places where circuits turn and reports turn counts per room and for the whole project.
' BeforeRenderDrawing computes turn data for the whole floor plan into a field, and
' AfterRenderDrawing reads that field to draw coloured circles by kind of turn, so the before hook
' must run first. AfterRenderDrawing then reuses the same field for each room's label text and
' adds a project report at the origin. AfterPaint draws the counter's table report in screen
' space.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Public Class CircuitTurnCountView
    Implements IRenderView

    ''' <summary>
    ''' This field is shared between the rendering hooks. After the room loop it holds the last
    ''' room's data until the next BeforeRenderDrawing computes the whole plan again.
    ''' </summary>
    Private CircuitTurnData As CircuitTurnCounter.CircuitTurnCountData

    Public ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Circuit Bend View"
        End Get
    End Property

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderDrawing
        Dim fpd = CType(drawing, Document.FloorplanDrawing)
        ' Computing the data here, once per drawing pass, gives AfterRenderDrawing the turn points
        ' for the whole plan.
        CircuitTurnData = CircuitTurnCounter.CountTurns(fpd)
    End Sub

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing
        ' If BeforeRenderDrawing has not run, the field is Nothing and nothing is drawn.
        If CircuitTurnData Is Nothing Then Return

        ' Each kind of turn gets its own colour and circle size: 180° turns red size 4, 90° turns
        ' green size 2, partial turns under 90° blue size 1, and partial turns over 90° orange
        ' size 3.
        renderlist.Add(New CADPenStyle(System.Drawing.Color.Red, 2))
        For Each item In CircuitTurnData.Turns180
            renderlist.Add(New CADCircle(item.ToPointF, 4))
        Next
        renderlist.Add(New CADPenStyle(System.Drawing.Color.Green, 2))
        For Each item In CircuitTurnData.Turns90
            renderlist.Add(New CADCircle(item.ToPointF, 2))
        Next
        renderlist.Add(New CADPenStyle(System.Drawing.Color.Blue, 1))
        For Each item In CircuitTurnData.PartialTurnsUnder90
            renderlist.Add(New CADCircle(item.ToPointF, 1))
        Next
        renderlist.Add(New CADPenStyle(System.Drawing.Color.Orange, 1))
        For Each o In CircuitTurnData.PartialturnsOver90
            renderlist.Add(New CADCircle(o.ToPointF, 3))
        Next
        Dim fpd = CType(drawing, Document.FloorplanDrawing)
        For Each room In fpd.Rooms
            ' The field is overwritten with each room's counts, and its text becomes that room's
            ' label.
            CircuitTurnData = CircuitTurnCounter.CountTurns(room)
            renderlist.Add(New CADText(room.Polygon.LabelPoint.ToPointF, CircuitTurnData.ToString, 6, System.Drawing.ContentAlignment.MiddleCenter, "Arial", System.Drawing.FontStyle.Regular))
        Next

        ' The project report is placed at the drawing origin (0,0), aligned top-left.
        renderlist.Add(New CADText(New System.Drawing.PointF(0, 0), CircuitTurnCounter.ProjectReport(drawing.Document), 6, System.Drawing.ContentAlignment.TopLeft, "Arial", System.Drawing.FontStyle.Regular))

    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint
        ' PopMatrix at the end undoes the bottom-left screen transform. The table is rendered into
        ' a local list through an EntityRenderer, anchored 10 units from the left and 10 below the
        ' viewport height.
        renderer.ApplyScreenTransformMatrix_BottomLeft()

        Dim r = CircuitTurnCounter.TableReport(App.AW.CurrentDocument)
        r.Point = New CAD.Geometry.PointG(10, renderer.GetScreenViewport.Height - 10)

        Dim rl As New CAD.Rendering.EntityList2D
        rl.Add(New CADPenStyle(System.Drawing.Color.Black, 1))

        Dim er = New CAD.Application.EntityRenderer(renderer)

        r.Render2D(rl, 0)
        rl.Render2D(er, 0, 0, 1, 1, 0)

        renderer.PopMatrix()

    End Sub

    Public Function IsEntityVisible(entity As DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible

    End Function


End Class
