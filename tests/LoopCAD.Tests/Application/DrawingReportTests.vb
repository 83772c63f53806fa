' Covers drawing reports and drawing steps, both of which build a render list from a floorplan's
' entities plus any render views. RoomFillView is such a view: it adds a pen, a red brush and a
' filled polygon for every visible room, hides the room named "Hidden", and logs each hook in
' Calls so their order can be checked. The report test traces one page per room, the title block
' event, and colour, grey and scaled rendering. The step tests count render list entries as views
' are added, the document closes or a room is committed in a transaction.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Application

    ''' <summary>Fills rooms red and hides the room named "Hidden".</summary>
    Public Class RoomFillView
        Implements IRenderView
        Public Calls As New List(Of String)
        Public ReadOnly Property Name As String Implements IRenderView.Name
            Get
                Return "Fill"
            End Get
        End Property
        Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
            Calls.Add("before drawing")
        End Sub
        Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
            ' Logs the list's size once all entities are in, which gives the totals checked below.
            Calls.Add("after drawing " & renderlist.Count)
        End Sub
        Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
            ' Entities other than rooms pass through untouched; each room adds exactly three
            ' entries.
            Dim room = TryCast(entity, Room)
            If room Is Nothing Then Exit Sub
            Calls.Add("room " & room.Name)
            renderlist.Add(New CADPenStyle(Color.Black, 1))
            renderlist.Add(New CADBrushStyle(Color.Red))
            renderlist.Add(New CADFilledPolygon(room.Polygon.Points.Select(Function(p) p.ToPointF()).ToArray()))
        End Sub
        Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
        End Sub
        Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
        End Sub
        Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
        End Sub
        Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
            ' Any entity that is not a room stays visible.
            Return Not (TypeOf entity Is Room AndAlso CType(entity, Room).Name = "Hidden")
        End Function
    End Class

    ''' <summary>
    ''' The smallest drawing step: only its ID is supplied.
    ''' </summary>
    Public Class PlanStep
        Inherits DrawingViewBase
        Public Overrides ReadOnly Property ID As String
            Get
                Return "PLAN"
            End Get
        End Property
    End Class

    <Collection("Workspace")>
    Public Class DrawingReportTests

        ''' <summary>
        ''' Corners run from (x,y) along x and then up, so Square(0,0,100) spans (0,0) to (100,100).
        ''' </summary>
        Private Shared Function Square(x As Double, y As Double, side As Double) As Polygon
            Return New Polygon({New PointG(x, y), New PointG(x + side, y), New PointG(x + side, y + side), New PointG(x, y + side)})
        End Function

        <Fact>
        Public Sub A_room_by_room_report_prints_a_page_per_room_with_its_title_block_and_the_views_drawing()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            Dim plan = doc.Floorplans.CreateFloorplan("Main")
            plan.Entities.Add(New Room("Kitchen", Square(0, 0, 100)))
            plan.Entities.Add(New Room("Hidden", Square(500, 0, 100)))

            Dim views As New DrawingReportViewCollection(doc.Floorplans, True)
            ' One view per room in insertion order, the hidden room included, each on the room's
            ' floorplan.
            Assert.Equal({"Kitchen", "Hidden"}, views.Select(Function(v) v.Name))
            Assert.Same(plan, views(0).Drawing)

            Dim report As New DrawingReport(views, New DrawingReportOptions) With {.Footnote = "made here"}
            Dim titled As New List(Of CADDrawing)
            AddHandler report.CreateTitleBlock, Sub(s, e) titled.Add(e.Drawing)
            report.Run()
            Assert.Equal(2, report.Document.Pages.Count)
            ' The title block event fires once per page, handing over the same floorplan both
            ' times.
            Assert.Equal({plan, plan}, titled)

            ' The hidden room is left out of the render list; the drawing hooks wrap the rooms.
            Dim fill As New RoomFillView
            Dim list = DrawingRenderList.Build(plan, {fill})
            ' Only the kitchen reaches BeforeRenderEntity, so the hidden room is filtered out
            ' first; the 7 entries are the room's own 4 plus the view's 3.
            Assert.Equal({"before drawing", "room Kitchen", "after drawing 7"}, fill.Calls)
            ' Fitted to the page, the kitchen fills the picture's middle; outside it stays white.
            Using bmp = report.RenderView(New DrawingReportView("all", plan, RectangleF.Empty), list, New SizeF(2, 2))
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(bmp.Width \ 2, bmp.Height \ 2).ToArgb())
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1, 1).ToArgb())
            End Using
            ' Not in colour: the fill prints as the grey of its luminance.
            Dim grey As New DrawingReport(views, New DrawingReportOptions With {.PrintColor = False})
            Using bmp = grey.RenderView(views(0), list, New SizeF(2, 2))
                Dim c = bmp.GetPixel(bmp.Width \ 2, bmp.Height \ 2)
                ' Pure red (255,0,0) gives 76 here, matching 0.299 × 255 ≈ 76 from the usual
                ' luminance weights.
                Assert.Equal({76, 76, 76}, {CInt(c.R), CInt(c.G), CInt(c.B)})
            End Using
            ' At 1:50 on a 2 inch picture, the 100 inch room is 2 inches wide: it reaches the edges.
            Dim scaled As New DrawingReport(views, New DrawingReportOptions With {.DefaultDrawingScale = New DrawingReportScale("1:50", 50)})
            Using bmp = scaled.RenderView(views(0), list, New SizeF(4, 4))
                ' 100 / 50 = 2 inches of a 4 inch wide picture; the red covers the middle half,
                ' 25% to 75% of the width, so the probes at 26% and 24% sit just inside and just
                ' outside its left edge.
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(CInt(bmp.Width * 0.26), bmp.Height \ 2).ToArgb())
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(CInt(bmp.Width * 0.24), bmp.Height \ 2).ToArgb())
            End Using
            aw.CloseDocument()
        End Sub

        <Fact>
        Public Sub A_drawing_step_shows_the_current_floorplan_through_its_active_render_views()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            doc.CurrentFloorplan.Entities.Add(New Room("Kitchen", Square(0, 0, 100)))
            Using stepView As New PlanStep
                stepView.RefreshView()
                ' With no view the room draws its own fill, outline, the label's black brush and name.
                Assert.Equal(4, stepView.CADTool.Entities.Count)
                stepView.ActiveRenderingViews.Add(New RoomFillView)
                stepView.RefreshView()
                ' The view's pen, brush and polygon add 3 to the room's own 4.
                Assert.Equal(7, stepView.CADTool.Entities.Count)
                aw.CloseDocument()
                stepView.RefreshView()
                ' With the document closed, the refresh leaves the list empty.
                Assert.Equal(0, stepView.CADTool.Entities.Count)
            End Using
        End Sub

        <Fact>
        Public Sub A_room_committed_while_a_drawing_step_is_shown_appears_in_its_viewport()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            Using form As New Desktop
                Dim plan As New PlanStep
                plan.ActiveRenderingViews.Add(New RoomFillView)
                form.AddView(plan)
                form.ShowView(plan)
                Assert.Equal(0, plan.CADTool.Entities.Count)
                aw.BeginTransaction("Draw Room")
                doc.CurrentFloorplan.Entities.Add(New Room("Kitchen", Square(0, 0, 100)))
                aw.CommitTransaction()
                ' Committing the transaction alone refreshes the shown step: nothing else is
                ' called between the two counts.
                Assert.Equal(7, plan.CADTool.Entities.Count)
            End Using
            aw.CloseDocument()
        End Sub

    End Class

End Namespace
