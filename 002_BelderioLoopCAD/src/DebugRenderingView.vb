' Debug overlay view. After each paint it draws a fixed panel in screen space showing the total
' heating load, the peak cooling load and the background rotation. After the drawing is rendered
' it tessellates a spline and lays each circuit along it. After each entity it labels exposed or
' cold-partition walls with their exposure, and draws an offset copy of each circuit's polyline.
' The private helpers each fill a caller-supplied EntityList2D with test geometry: vectors, hatch
' patterns, faded lines, clipped circuits, or a consolidated floor outline.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports Belderio.UI
Imports Room = Belderio.CAD.Document.DrawingEntities.Room

Public Class DebugRenderingView
    Implements IRenderView


    Public Shared m_Vectors As New VectorCollection


    ''' <summary>
    ''' Pairs a room with a polygon and that polygon's edge vectors, taken once when the object is
    ''' built.
    ''' </summary>
    Private Class RoomVectors
        Public Property Room As Room
        Public Property Vectors As VectorCollection
        Public Property Polygon As Polygon
        Public Sub New(aRoom As Room, aPolygon As Polygon)
            Me.Room = aRoom
            Vectors = aPolygon.EdgeVectors
            Me.Polygon = aPolygon
        End Sub
    End Class

    Public Sub New()

    End Sub


    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint

        Dim x As Integer

        ' draw a rectangle at a fixed location on the drawing view, unaffected by any scaling or translation.

        Dim rectHeight = 70
        ' The DPI ratio widens only the panel. A ratio of 1.5 makes it 150 pixels wide, while the
        ' height stays 70.
        Dim ht As Double = HighDPITools.DPIRatio(App.AW.MainForm)

        ' The screen renderer ignores view zoom and pan, so the panel stays in place. Using
        ' disposes it when painting ends.
        Using scr As CAD.ViewRenderer = renderer.GetScreenRenderer

            scr.FillRectangle(Color.White, New Rectangle(10, 10, CInt(100 * ht), rectHeight))
            scr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, CInt(100 * ht), rectHeight))

            ' x is the text baseline offset: the heating row is drawn at y 13 and the cooling row
            ' at y 33.
            x = 15

            Using f As New Font("ARIAL", 10)
                ' draw heating load text
                scr.DrawString("Heating:" & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(App.AW.CurrentDocument.GetHeatlossSummary.TotalHeatloss), f, Color.Black, 25, x - 2)
                x = x + 20

                ' draw cooling load text
                scr.DrawString("Cooling:" & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(peakCoolingLoad()), f, Color.Black, 25, x - 2)

                ' draw background rotation text
                scr.DrawString("Background Rotation:" & CStr(App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.Rotation), f, Color.Black, 100, 100)

            End Using

            x = x + 20

        End Using

    End Sub

    ''' <summary>
    ''' Picks the cooling figure for the document's active heat-loss method. Manual J gives the
    ''' sensible load of the peak cooling season. CSA 2012 gives the cached building's total
    ''' sensible heat gain. Any other method, a missing Manual J building, or any exception yields
    ''' zero, so the panel always has a value to print.
    ''' </summary>
    Private Function peakCoolingLoad() As Measure(Of UnitPower)
        ' get the peak cooling load for active heatloss method
        Try
            Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                Case ManualJHeatloss.MethodID
                    Dim bldg As JBuilding = App.AW.CurrentDocument.JBuilding

                    If bldg Is Nothing Then Return UnitPower.Zero

                    Return bldg.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad

                Case CSA2012Heatloss.MethodID
                    Dim csabldg As CSABuilding = App.AW.CurrentDocument.Cached_CSABuilding
                    Return csabldg.HeatGain.TotalSensible

                Case Else
                    Return UnitPower.Zero
            End Select

        Catch
            Return UnitPower.Zero
        End Try

    End Function


    ''' <summary>
    ''' Takes each room's gross-area polygon, normalizes the copy, and merges all of them with
    ''' Consolidate into the collection of combined outlines.
    ''' </summary>
    Private Function floorPolygon(floorplanDrawing As FloorplanDrawing) As PolygonCollection


        Dim result As New PolygonCollection

        For Each r In floorplanDrawing.Rooms

            Dim roomPoly As Polygon = r.RoomBoundary.GrossAreaPolygon.Clone
            With roomPoly
                .Normalize(12)
            End With

            result.Add(roomPoly)

        Next

        result = result.Consolidate

        Return result

    End Function

    ''' <summary>
    ''' Builds a short vector and a pin 20 units along X, then mirrors the pin across the vector. It
    ''' draws a 200-long version of the vector with small circles at the pin and its mirror.
    ''' </summary>
    Private Sub TestRenderVectors(entityList2D As EntityList2D)

        Dim v = New Vector(0, 0, 0, 1)

        Dim pin As New PointG(20, 0)

        Dim mir = v.GetMirrorPoint2D(pin)

        Dim vv = v.Clone

        vv.SetLength(200)

        entityList2D.Add(New CADLine(vv))

        entityList2D.Add(New CADCircle(pin.ToPointF, 1))
        entityList2D.Add(New CADCircle(mir.ToPointF, 1))

    End Sub

    ''' <summary>
    ''' Loads every .pat file in a fixed folder, fills a small polygon with each pattern, and writes
    ''' the pattern name 50 units to the right. Files that fail to load or hatch are skipped by the
    ''' empty Catch.
    ''' </summary>
    Private Sub RenderHatchPatterns(entityList2D As EntityList2D)

        Dim rPin As PointG = PointG.Origin

        For Each f In System.IO.Directory.EnumerateFiles("d:\downloads\hatch", "*.pat")
            Try
                Dim hp As New HatchPattern
                hp.Load(f)

                ' Each pattern sample sits 50 units above the previous one.
                rPin.Y += 50

                Dim hpanel = New Polygon(rPin, 20, 8)

                entityList2D.AddRange(Hatch.VectorizeHatch(hpanel, hp))

                entityList2D.Add(New CADText(New PointF(rPin.X + 50, rPin.Y), hp.Name, 5, ContentAlignment.MiddleLeft, "ARIAL", FontStyle.Regular))

                Dim n As Integer

                n += 1

                If n > 300 Then
                    Exit For
                End If
            Catch

            End Try

        Next


    End Sub


    ''' <summary>
    ''' Draws three 200-long base lines in red, green and blue, separated by 50-unit gaps. It then
    ''' adds 21 faded, shifted copies of the set.
    ''' </summary>
    Private Sub TestDrawFadedLines(entityList2D As EntityList2D)

        ' add faded lines to demonstrate the Color Fading method for CADEntity

        Dim ents As New EntityList2D


        ' full value lines

        ents.Add(New CADPenStyle(Color.Red, 4))
        ents.Add(New CADLine(0, 0, 200, 0))

        ents.Add(New CADPenStyle(Color.Green, 4))
        ents.Add(New CADLine(250, 0, 450, 0))

        ents.Add(New CADPenStyle(Color.Blue, 4))
        ents.Add(New CADLine(500, 0, 700, 0))


        ' then make some faded ones

        Dim c As Library.HLSColor = New Library.HLSColor(Color.Green)

        For i = 0 To 20

            ' The fade factor falls from 1 to 0 in steps of 0.05. At i = 4, f is 0.8 and the copy
            ' is moved 40 units along Y.
            Dim f As Double = 1 - (i * 1 / 20)

            ' fade the color of the three line entities within ents collection
            Dim fents = ents.FadeColor(f)

            Dim rents As New System.Drawing.Drawing2D.Matrix

            rents.Translate(0, i * 10)

            ' transform faded items and add to our output collection
            entityList2D.AddRange(fents.Transform(rents))

        Next

    End Sub


    ''' <summary>
    ''' Clips every circuit's polyline against every circuit area polygon and draws the pieces, so
    ''' the work grows with areas times circuits. The single magenta pen set first applies to all
    ''' pieces.
    ''' </summary>
    Private Sub AddCircuitTips(entityList2D As EntityList2D)

        ' draw each circuit polyline clipped to each circuit area

        entityList2D.Add(New CADPenStyle(Color.Magenta, 4))

        For Each cArea As CircuitArea In App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities


            For Each c In App.AW.CurrentDocument.CurrentFloorplan.Circuits

                Dim pls As PolylineCollection = c.Polyline.Clip(cArea.Polygon)
                For Each pl In pls
                    entityList2D.AddLines(pl.SequentialVectorization)
                Next

            Next

        Next

    End Sub

    ''' <summary>
    ''' Uses the first pipe's control points as the spline. With no pipes it uses a fixed four-point
    ''' path, so a curve is always drawn.
    ''' </summary>
    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

        Dim path As SplinePath

        Dim el As PointCollection = New PointCollection

        If drawing.AllPipes().Count > 0 Then
            path = New SplinePath(drawing.AllPipes.Item(0).Path.ControlPoints)
        Else
            el.CreatePoint3D(0, -40, 0)
            el.CreatePoint3D(30, -60, 0)
            el.CreatePoint3D(200, -40, 0)
            el.CreatePoint3D(800, -40, 0)
            path = New SplinePath(el)
        End If


        renderlist.AddLines(path.Tesselate.Vectors)


        ' now draw quick preview of circuits positioned on spline

        Dim o = App.AW.CurrentDocument.CurrentFloorplan.Circuits.Polylines.Points.LowestLeftMostPoint

        If App.AW.CurrentDocument.CurrentFloorplan.Circuits.Count > 0 Then

            For Each c In App.AW.CurrentDocument.CurrentFloorplan.Circuits

                Dim poly As Polyline = c.Polyline.Clone
                poly = poly.Tesselate(3)

                poly.Translate(-o.X, -o.Y)

                Dim loc As PointCollection = New PointCollection


                ' Each point's X is read as distance along the spline and its Y as a sideways
                ' offset. Points with X at or beyond one unit short of the spline length are
                ' dropped. A point at (120, 15) lands at distance 120 along the path, 15 units to
                ' the side.
                For Each p In poly.Points

                    If p.X < path.ApproximateLength - 1 Then

                        Dim p2 = path.PerpendicularPointAt(p.X, p.Y)
                        loc.Add(p2.Clone)

                    End If

                Next

                ' The mapped points are joined into a new polyline, drawn with the circuit's own
                ' colour at width 2.
                poly = New Polyline(loc)

                renderlist.Add(New CADPenStyle(c.Color, 2))
                renderlist.AddLines(poly.SequentialVectorization)

            Next

        End If
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

        ' add info to exposed wall entities
        If TypeOf entity Is Wall Then

            Dim w As Wall = entity

            If w.IsExposed Or w.IsColdPartition Then

                'return the exposure
                Dim exp = w.Exposure

                ' draw highlight circle
                renderlist.Add(New CADBrushStyle(Color.Azure))
                ' A filled polygon centred on the wall midpoint serves as the highlight disc. The
                ' brush is switched to black afterwards so the exposure text reads over it.
                renderlist.Add(New CADFilledPolygon(New Polygon(w.Vector.GetMidPoint, 12, 8).Points.ToPointF))
                renderlist.Add(New CADBrushStyle(Color.Black))
                renderlist.Add(New CADText(w.Vector.GetMidPoint.ToPointF, exp.ToString, 10))

            End If

        End If


        If TypeOf entity Is Circuit Then

            ' The empty Catch keeps a circuit that fails the bend-radius test or the offset from
            ' stopping the render of the remaining entities.
            Try
                Dim c As Circuit = entity

                renderlist.Add(New CADPenStyle(Color.Purple, 1, Drawing.Drawing2D.DashStyle.Solid))
                ' Draws the bend-radius check result in purple, moved by (150, 150) so it sits
                ' beside the real circuit.
                renderlist.AddLines(c.Polyline.TEST_CheckForMinBendRadius(10).OffsetPolyline(New PointG(150, 150)).Vectors)

            Catch

            End Try

        End If


    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity

    End Sub

    ''' <summary>
    ''' Every entity stays visible while this view is active.
    ''' </summary>
    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    ''' <summary>
    ''' Label under which the view is listed through the interface.
    ''' </summary>
    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Debug Render View"
        End Get
    End Property
End Class
