' Colours a drawing by zone. Before drawing starts, the document's zones are given their colours;
' each room is then drawn as a polygon filled with its zone's colour and relabelled with its zone
' name. After painting, a legend in the view's top-left corner lists the current floorplan's zones
' with colour swatches. Non-room entities get nothing added.
Imports Belderio.UI

Public Class ZoneView
    Implements CAD.Application.IRenderView

    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing

        ' This runs before any entity is rendered, so zone colours are already set when
        ' BeforeRenderEntity reads them.
        drawing.Document.Zones.SetZoneColors()  
    End Sub

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity

        If TypeOf entity Is CAD.Document.DrawingEntities.Room Then
            Dim r = CType(entity, CAD.Document.DrawingEntities.Room)
            Dim z = r.Zone  

            ' The pen and brush are queued ahead of the polygon so its outline and fill use them.
            renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(Color.Black, 1))
            renderlist.Add(New CAD.Rendering.Entities2D.CADBrushStyle(z.Color))

            Dim d As New CAD.Rendering.Entities2D.CADFilledPolygon(r.RoomBoundary.Polygon.Points.ToPointF())

            renderlist.Add(d)

            With r
                ' This overwrites the room's label on every render with the room name, a line
                ' break, then "Zone:" and the zone name.
                .Label.Text = .Name & vbCrLf & "Zone:" & z.Name

            End With

        End If
    End Sub

    Private ReadOnly Property Name As String Implements CAD.Application.IRenderView.Name
        Get
            ' The HeatCAD edition shows the view as just "Zones".
            Select Case LoopCADAddOnBase.Instance.Edition
                Case LoopCADEditions.HeatCAD
                    Return "Zones"
                Case Else
                    Return "Zones - Rooms"
            End Select
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderEntity

    End Sub

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements CAD.Application.IRenderView.AfterPaint
        ' The legend height allows 20 per zone plus a 15 margin, so 3 zones give 75. Only the
        ' width is scaled by DPI.
        Dim h = CAD.Application.App.AW.CurrentDocument.Zones.Count * 20 + 15
        Dim dpiRatio = HighDPITools.DPIRatio(CAD.Application.App.AW.MainForm)

        Using rr = renderer.GetScreenRenderer
            rr.FillRectangle(Color.White, New Rectangle(10, 10, CInt(100 * dpiRatio), h))
            rr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, CInt(100 * dpiRatio), h))

            Dim zones = CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Zones
            ' The list is sorted in place so legend rows follow zone number.
            zones.SortByNumber()

            ' Rows start at 15 and step by 20, so the third zone's swatch sits at y=55 and its
            ' text 2 higher.
            Dim yt = 15
            For Each z In zones
                rr.FillRectangle(z.Color, New Rectangle(13, yt, 10, 10))

                Using f As New Font("ARIAL", 10)
                    rr.DrawString(z.Name, f, Color.Black, 25, yt - 2)
                End Using
                yt = yt + 20
            Next
        End Using
    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements CAD.Application.IRenderView.BeforePaint

    End Sub

    Public Function IsEntityVisible(entity As CAD.Document.DrawingEntities.CADEntity) As Object Implements CAD.Application.IRenderView.IsEntityVisible
        ' No entity is hidden in this view.
        Return True
    End Function

End Class
