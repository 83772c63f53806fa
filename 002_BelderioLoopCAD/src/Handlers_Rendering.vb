' Two render views that highlight design problems in the current document. OverHeatedRoomsView
' compares each room's radiant heating differential with the lowest non-negative one among the
' heating rooms of its zone. It tints the room polygon by that excess relative to the room's
' heating load, labels the room with its figures and paints a fixed legend on screen.
' OverlappingWallsRenderView checks every pair of walls, or snow-melt edges on snow-melt projects,
' for collinear overlaps, endpoints that stop just short of another edge, and very short edges.
' Its AfterPaint draws those edges in red, along with rooms whose outline self-intersects or is
' tiny.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.CAD
Imports Belderio.Radiant
Imports Belderio.UI

Public Class OverHeatedRoomsView
	Implements IRenderView

	''' <summary>
	''' Despite its name, maxdiff tracks the smallest positive differential in each zone, so the
	''' result is every room in a zone whose differential exceeds that smallest value by more than 1
	''' Btu/h/ft². For example, differentials of 3, 4.5 and 8 give 3 as the baseline, and only the
	''' 4.5 and 8 rooms are returned.
	''' </summary>
	Public Function FindControlIssues() As RoomCollection
		Dim maxdiff As Measure(Of UnitPowerFlux) = Nothing

		Dim HeatingRooms As New RoomCollection
		Dim htgAbove As New RoomCollection


		' Only rooms with at least one radiant tubing area across all floorplans take part.
		For Each flr As Belderio.CAD.Document.FloorplanDrawing In App.AW.CurrentDocument.Floorplans

			For Each rm As Room In flr.Rooms
				If rm.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
					HeatingRooms.Add(rm)
				End If
			Next
		Next

		For Each zn As Zone In App.AW.CurrentDocument.Zones
			' The baseline is reset for each zone so rooms are compared only within their own
			' zone.
			maxdiff = Nothing
			Dim zoneRms As New RoomCollection
			zoneRms.Clear()
			For Each rd In HeatingRooms
				If rd.Zone.ID = zn.ID Then
					zoneRms.Add(rd)
				End If
			Next
			For Each rd In zoneRms
				If rd.IsRadiantHeating Then
					Dim dif = rd.FloorRadiantPanel.HeatingDifferential
					If maxdiff IsNot Nothing Then
						If dif > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 AndAlso dif < maxdiff Then
							maxdiff = dif
						End If
					Else
						If dif > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
							maxdiff = dif
						End If
					End If
				End If
			Next
			' Zones where no room has a positive differential add nothing.
			If maxdiff IsNot Nothing AndAlso maxdiff > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
				For Each rd In zoneRms
					Dim dif = rd.FloorRadiantPanel.HeatingDifferential
					If (dif - maxdiff) > 1 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
						htgAbove.Add(rd)
					End If
				Next
			End If
		Next

		Return htgAbove

	End Function


	''' <summary>
	''' Every cooling room in the zone is clamped to zero and scanned for a minimum. When at least
	''' one exists, the room's own unclamped cooling differential is returned, not a difference from
	''' that minimum. Zones with no radiant-cooling room return zero.
	''' </summary>
	Public Shared Function GetRoomDifferential_Cooling(rm As Room) As Measure(Of UnitPowerFlux)
		Dim mindiff As Measure(Of UnitPowerFlux) = Nothing

		Dim zoneRms As Zone = rm.Zone

		For Each rd As Room In zoneRms.Rooms
			If rd.IsRadiantCooling Then
				Dim dif = rd.FloorRadiantPanel.CoolingDifferential
				If dif < 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
					dif = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
				End If

				If dif IsNot Nothing Then
					If mindiff IsNot Nothing Then
						If dif >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 AndAlso dif < mindiff Then
							mindiff = dif
						End If
					Else
						If dif >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
							mindiff = dif
						End If
					End If
				End If
			End If
		Next

		If mindiff IsNot Nothing AndAlso mindiff >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
			Return rm.FloorRadiantPanel.CoolingDifferential
		End If

		Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
	End Function


	''' <summary>
	''' Returns how far this room's heating differential exceeds the lowest one in its zone, with
	''' negative zone values clamped to zero first. For example, zone rooms at 4 and 10 Btu/h/ft²
	''' give 0 for the first and 6 for the second. A zone with any negative room has a baseline of
	''' 0, so the room's own value is returned. The room's own value is used unclamped, so the
	''' result can be negative.
	''' </summary>
	Public Shared Function GetRoomDifferential(rm As Room) As Measure(Of UnitPowerFlux)
		Dim mindiff As Measure(Of UnitPowerFlux) = Nothing

		Dim zoneRms As Zone = rm.Zone

		For Each rd As Room In zoneRms.Rooms
			If rd.IsRadiantHeating Then
				Dim dif = rd.FloorRadiantPanel.HeatingDifferential
				If dif < 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
					dif = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
				End If

				If dif IsNot Nothing Then
					If mindiff IsNot Nothing Then
						If dif >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 AndAlso dif < mindiff Then
							mindiff = dif
						End If
					Else
						If dif >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
							mindiff = dif
						End If
					End If
				End If
			End If
		Next

		If mindiff IsNot Nothing AndAlso mindiff >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
			Return (rm.FloorRadiantPanel.HeatingDifferential - mindiff)
		End If

		Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
	End Function

	Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
		' Zone colours are refreshed once per drawing before any room entity is rendered.
		drawing.Document.Zones.SetZoneColors()
	End Sub

	''' <summary>
	''' Only Room entities get a fill and label; every other entity passes through untouched.
	''' </summary>
	Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
		If TypeOf entity Is Room Then
			Dim maxdif As Measure(Of UnitPowerFlux) = Nothing
			Dim rm As Room = entity

			Dim lc = rm.HeatingUnitLoad
			Dim diff As Double
			' diff becomes excess output divided by heating load. A zero load gives 0, which is
			' drawn white, and rooms without tubing get -1, which is drawn full blue.
			If rm.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
				maxdif = GetRoomDifferential(rm)
				If lc.RawValue = 0 Then
					diff = 0
				Else
					diff = (maxdif / lc).DimensionlessValue
				End If
			Else
				diff = -1
			End If
			Dim c As Color
			' Positive ratios tint toward red and non-positive ones toward blue, each capped at
			' magnitude 1. For example, 0.4 gives green and blue of 255-60 = 195, a pale red,
			' while 1 or more gives (255,105,105).
			If diff > 0 Then
				If diff > 1 Then
					diff = 1
				End If
				c = Color.FromArgb(255, 255, 255 - diff * 150, 255 - diff * 150)
			Else
				If diff < -1 Then
					diff = -1
				End If
				c = Color.FromArgb(255, 255 + diff * 150, 255 + diff * 150, 255)
			End If


			' Rooms that are not radiant heating are always drawn white, overriding the ratio, so
			' blue appears only for heating rooms with a non-positive ratio.
			If rm.IsRadiantHeating = False Then
				c = Color.White
			End If


			rm.Label.Text = rm.Name & vbCrLf &
				"Zone:" & rm.Zone.Name & vbCrLf &
				"Load:" & Belderio.LoopCAD.LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(rm.HeatingUnitLoad) & vbCrLf &
				"Peak:" & Belderio.LoopCAD.LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(rm.FloorRadiantPanel.Heating_ActualUnitOutputTotalArea)

			' The excess is appended only when it differs from zero by more than the 0.1
			' tolerance. Positive values get an explicit plus sign.
			If maxdif IsNot Nothing AndAlso Not maxdif.ApproxEqualTo(0 * UnitPowerFlux.Btu_per_Hour_per_ft2, 0.1) Then
				If maxdif > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
					rm.Label.Text &= " (+" & Belderio.LoopCAD.LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(maxdif) & ")"
				Else
					rm.Label.Text &= " (" & Belderio.LoopCAD.LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(maxdif) & ")"
				End If
			End If

			If rm.SupplementalHeat > UnitPower.Zero Then
			End If

			' The black pen outlines and the brush fills the room boundary polygon added next.
			renderlist.Add(New CADPenStyle(Color.Black))
			renderlist.Add(New CADBrushStyle(c))
			Dim fp As New Rendering.Entities2D.CADFilledPolygon(rm.RoomBoundary.Polygon.Points.ToPointF)
			renderlist.Add(fp)

		End If
	End Sub

	Private ReadOnly Property Name As String Implements IRenderView.Name
		Get
			' If reading the design defaults throws, the name falls back to the generic title.
			Try
				If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
					Return "Heating Zone Control Issues"
				End If
			Catch ex As Exception

			End Try
			Return "Zone Control Issues"
		End Get
	End Property

	Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
		Return True
	End Function

	Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

	End Sub

	Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

	End Sub

	Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
		' The legend box scales with the main form's DPI ratio, but its swatches and text use
		' fixed pixel offsets 20 apart from y = 15.
		Dim ratio = HighDPITools.DPIRatio(App.AW.MainForm)

		Dim height = 95 * ratio
		Dim width = 100 * ratio
		' The legend is drawn in screen coordinates at the top-left, so it does not pan or zoom
		' with the drawing.
		Using r = renderer.GetScreenRenderer
			r.FillRectangle(Color.White, New Rectangle(10, 10, width, height))
			r.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, width, height))

			Dim y As Integer = 15

			Using b = New SolidBrush(Color.Red)
				r.FillRectangle(Color.Red, New Rectangle(13, y, 10, 10))
				r.DrawRectangle(Pens.Black, New Rectangle(13, y, 10, 10))
			End Using
			Using f = New Font("ARIAL", 10)
				r.DrawString("Over Heated", f, Color.Black, 25, y - 2)
			End Using

			y += 20
			Using b = New SolidBrush(Color.White)
				r.FillRectangle(Color.White, New Rectangle(13, y, 10, 10))
				r.DrawRectangle(Pens.Black, New Rectangle(13, y, 10, 10))
			End Using
			Using f = New Font("ARIAL", 10)
				r.DrawString("OK", f, Color.Black, 25, y - 2)
			End Using

			y += 20
			Using b = New SolidBrush(Color.Blue)
				r.FillRectangle(Color.Blue, New Rectangle(13, y, 10, 10))
				r.DrawRectangle(Pens.Black, New Rectangle(13, y, 10, 10))
			End Using
			Using f = New Font("ARIAL", 10)
				r.DrawString("Supplemental" & vbCrLf & "Required", f, Color.Black, 25, y - 2)
			End Using
			y += 20
		End Using
	End Sub

	Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

	End Sub
End Class

Public Class OverlappingWallsRenderView
	Implements IRenderView

	''' <summary>
	''' The edge set depends on the project type: walls normally, snow-melt edges on snow-melt
	''' projects. Edges shorter than 1 unit are flagged outright, and then each unique pair is
	''' tested.
	''' </summary>
	Private Function GetOverlappingWalls() As EntityCollection
		Dim ec As New EntityCollection
		Dim actualedges As New List(Of Belderio.CAD.Document.DrawingEntities.EdgeBase)
		If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
			For Each bw In App.AW.CurrentDocument.CurrentFloorplan.Walls
				actualedges.Add(bw)
			Next
		Else
			For Each bw In App.AW.CurrentDocument.CurrentFloorplan.SnowMeltEdges
				actualedges.Add(bw)
			Next
		End If

		Dim cp As New CollectionPairs(Of Belderio.CAD.Document.DrawingEntities.EdgeBase)(actualedges)
		For Each ed In actualedges
			If ed.Vector.Length < 1 Then
				ec.Add(ed)
			End If
		Next
		For Each k In cp.UniquePairs
			' A failure on one pair is swallowed so the rest of the scan continues.
			Try
				Dim w1 = k.A
				Dim w2 = k.B
				If w1.Vector IsNot Nothing And w2.Vector IsNot Nothing Then
					' Both copies are rotated by the first edge's angle so that parallel edges can
					' be compared along one axis. When their Y values match within 1 unit they are
					' collinear; Y is then zeroed, and FindCommonVector finds whether their
					' extents overlap.
					If w1.Vector.IsParallelToVector(w2.Vector) Then
						Dim w1n = w1.Vector.Clone
						w1n.Rotate(PointG.Origin, w1.Vector.AngleRadians)
						Dim w2n = w2.Vector.Clone
						w2n.Rotate(PointG.Origin, w1.Vector.AngleRadians)

						If Math.Abs(w1n.Y1 - w2n.Y2) < 1 And Math.Abs(w1n.Y2 - w2n.Y2) < 1 Then
							w1n.Y1 = 0
							w1n.Y2 = 0
							w2n.Y1 = 0
							w2n.Y2 = 0

							Dim pc = w1n.FindCommonVector(w2n)
							If pc IsNot Nothing Then
								' Contains checks keep each edge in the collection once even when
								' several tests flag it.
								If Not ec.Contains(w1) Then ec.Add(w1)
								If Not ec.Contains(w2) Then ec.Add(w2)
							End If
						End If
					End If

					' An endpoint that lies within 2 units of the other edge but not on it marks
					' both edges as a near miss. The four checks cover each endpoint against the
					' other edge.
					If w1.Vector.DistanceToPoint(w2.Vector.Point1) < 2 Then
						If Not w1.Vector.IsPointOnVector(w2.Vector.Point1) Then
							If Not ec.Contains(w1) Then ec.Add(w1)
							If Not ec.Contains(w2) Then ec.Add(w2)
						End If
					End If

					If w1.Vector.DistanceToPoint(w2.Vector.Point2) < 2 Then
						If Not w1.Vector.IsPointOnVector(w2.Vector.Point2) Then
							If Not ec.Contains(w1) Then ec.Add(w1)
							If Not ec.Contains(w2) Then ec.Add(w2)
						End If
					End If

					If w2.Vector.DistanceToPoint(w1.Vector.Point1) < 2 Then
						If Not w2.Vector.IsPointOnVector(w1.Vector.Point1) Then
							If Not ec.Contains(w1) Then ec.Add(w1)
							If Not ec.Contains(w2) Then ec.Add(w2)
						End If
					End If

					If w2.Vector.DistanceToPoint(w1.Vector.Point2) < 2 Then
						If Not w2.Vector.IsPointOnVector(w1.Vector.Point2) Then
							If Not ec.Contains(w1) Then ec.Add(w1)
							If Not ec.Contains(w2) Then ec.Add(w2)
						End If
					End If
				End If
			Catch ex As Exception

			End Try
		Next
		Return ec
	End Function

	Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
		Return True
	End Function

	Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
		renderer.SetPen(Color.Red, 3)
		' The whole pair scan runs again on every paint. Edges shorter than 6 units are drawn as a
		' circle made of two half arcs around the midpoint so they stay visible, and longer edges
		' are traced along their length.
		For Each w In GetOverlappingWalls()
			Dim wall = DirectCast(w, EdgeBase)
			If wall.Vector IsNot Nothing Then
				If wall.Vector.Length < 6 Then
					renderer.DrawArc(wall.Vector.GetMidPoint.ToPointF, 12, 0, 180)
					renderer.DrawArc(wall.Vector.GetMidPoint.ToPointF, 12, 180, 180)
				Else
					renderer.DrawLine(wall.Vector.Point1.ToPointF, wall.Vector.Point2.ToPointF)
				End If
			End If
		Next

		For Each rm In App.AW.CurrentDocument.CurrentFloorplan.Rooms
			Try
				' Rooms are outlined when their polygon edges cross anywhere other than at their
				' ends, or when their area is under 10. Errors for a single room are ignored.
				If rm.Polygon.EdgeVectors.IntersectPointsNoEnds.Count > 0 Or rm.Polygon.Area < 10 Then
					renderer.DrawPolygon(rm.Polygon.Points.ToPointF)
				End If
			Catch ex As Exception

			End Try
		Next
	End Sub

	Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

	End Sub

	Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

	End Sub

	Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

	End Sub

	Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

	End Sub

	Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity

	End Sub

	Private ReadOnly Property Name As String Implements IRenderView.Name
		Get
			Return "Potential Wall Problems"
		End Get
	End Property
End Class
