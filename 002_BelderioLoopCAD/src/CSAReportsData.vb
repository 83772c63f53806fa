' Turns a calculated CSA building, its rooms and its zones into report-ready rows and one chart.
' The rows cover whole-building and per-room load breakdowns, heating and cooling rows per room
' and per zone, construction and glazing groups, foundation rows with generated codes, and a
' doughnut chart of load components. Every member is Shared and keeps no state between calls. The
' only shared value is Tolerance, which every area or power filter uses to drop values that are
' zero or nearly zero. GetCSARoomFoundation calls GetFoundationSummaryList and reuses its codes,
' so the codes a room report shows depend on the order that list is built in.
Imports DataDynamics.ActiveReports.Chart
Imports DataDynamics.ActiveReports.Chart.Graphics
Imports System.Collections.ObjectModel

Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.Library
Imports Belderio.Units

Public Class CSAReportsData
	''' <summary>
	''' Used with ApproxEqualTo beside a "&gt; Zero" test, so a value is kept only if it is positive
	''' and also more than 0.01 from zero. For example, an area of 0.005 passes "&gt; Zero" but is
	''' still dropped.
	''' </summary>
	Private Const Tolerance As Double = 0.01

	''' <summary>
	''' Builds the building-wide loss/gain table with one row per load category, pairing the
	''' HeatLoss and HeatGain value of the same property. Rows are added whatever their values,
	''' unlike the per-room version below. The order of the Add calls is the row order of the
	''' report.
	''' </summary>
	Public Shared Function GetCSALoadSummaryList(ByVal build As CSA2012.CSABuilding) As Collection(Of CSALoadSummary)
		Dim loadSummaryList As New Collection(Of CSALoadSummary)
		loadSummaryList.Add(New CSALoadSummary("Windows", build.HeatLoss.Windows, build.HeatGain.Windows))
		loadSummaryList.Add(New CSALoadSummary("Doors", build.HeatLoss.Doors, build.HeatGain.Doors))
		loadSummaryList.Add(New CSALoadSummary("Skylights", build.HeatLoss.Skylights, build.HeatGain.Skylights))
		loadSummaryList.Add(New CSALoadSummary("Above Grade Walls", build.HeatLoss.AboveGradeWalls, build.HeatGain.AboveGradeWalls))
		loadSummaryList.Add(New CSALoadSummary("Exposed Floors", build.HeatLoss.ExposedFloors, build.HeatGain.ExposedFloors))
		loadSummaryList.Add(New CSALoadSummary("Foundation", build.HeatLoss.Foundation, build.HeatGain.Foundation))
		loadSummaryList.Add(New CSALoadSummary("Infiltration", build.HeatLoss.Infiltration, build.HeatGain.Infiltration))
		loadSummaryList.Add(New CSALoadSummary("Ceiling", build.HeatLoss.Ceiling, build.HeatGain.Ceiling))
		loadSummaryList.Add(New CSALoadSummary("Duct Loads", build.HeatLoss.DuctLoad, build.HeatGain.DuctLoad))
		loadSummaryList.Add(New CSALoadSummary("Ventilation", build.HeatLoss.Ventilation, build.HeatGain.Ventilation))
		loadSummaryList.Add(New CSALoadSummary("Internal Loads", build.HeatLoss.InternalLoad, build.HeatGain.InternalLoad))
		loadSummaryList.Add(New CSALoadSummary("Other Loads", build.HeatLoss.OtherLoad, build.HeatGain.OtherLoad))
		loadSummaryList.Add(New CSALoadSummary("External Floor Radiant Panel Loss", build.HeatLoss.FloorRadiantPanelLossExternal, build.HeatGain.FloorRadiantPanelLossExternal))
		loadSummaryList.Add(New CSALoadSummary("Internal Floor Radiant Panel Loss", build.HeatLoss.FloorRadiantPanelLossInternal, build.HeatGain.FloorRadiantPanelLossInternal))
		loadSummaryList.Add(New CSALoadSummary("Total Sensible", build.HeatLoss.TotalSensible, build.HeatGain.TotalSensible))
		' Latent Gain and Total Load rows appear only when latent gain is enabled by a nonzero
		' multiplier. With a multiplier of zero, Total Sensible is the last load row before the
		' area row.
		If build.LatentGainMultiplier <> 0 Then
			loadSummaryList.Add(New CSALoadSummary("Latent Gain", build.HeatLoss.LatentGain, build.HeatGain.LatentGain))
			loadSummaryList.Add(New CSALoadSummary("Total Load", build.HeatLoss.TotalLoad, build.HeatGain.TotalLoad))
		End If
		' The floor-area row always comes last and is passed through the same summary type as the
		' load rows.
		loadSummaryList.Add(New CSALoadSummary("Total Area", build.HeatLoss.FloorArea, build.HeatGain.FloorArea))
		Return loadSummaryList
	End Function

	''' <summary>
	''' Lists only rooms whose duct location is set. Rooms with DuctLocation.NotDefined are skipped,
	''' and the result keeps the collection's enumeration order.
	''' </summary>
	Public Shared Function GetCSADucloadsSummaryList(ByVal rooms As RoomCollection) As Collection(Of CSAHeatingDuctLoadsSummary)
		Dim ductLoadsSummaryList As New Collection(Of CSAHeatingDuctLoadsSummary)
		Dim roomItem As Room
		For Each roomItem In rooms
			If Not roomItem.DuctLocation = DuctLocation.NotDefined Then
				ductLoadsSummaryList.Add(New CSAHeatingDuctLoadsSummary(roomItem))
			End If
		Next

		Return ductLoadsSummaryList
	End Function


	''' <summary>
	''' Wraps a single value in a one-element DoubleArray and uses the point name as its legend
	''' text, with a solid backdrop of the given colour. If building the point throws, it returns
	''' Nothing instead of raising.
	''' </summary>
	Private Shared Function DataPoint(pointName As String, pointValue As Double, pointColor As Color) As DataDynamics.ActiveReports.Chart.DataPoint
		Try
			Dim dp As New DataDynamics.ActiveReports.Chart.DataPoint(pointName, New DoubleArray(New Double() {pointValue}), False)
			dp.LegendText = pointName
			dp.Backdrop = New BackdropItem(pointColor)
			Return dp
		Catch
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Fills the chart with one doughnut slice per load component of the given CSALoad. Total rows
	''' are not charted, so the slices are the parts only. Any exception is swallowed. Because the
	''' chart's series are cleared only after the new series is fully built, a failure while
	''' building leaves the chart's existing series in place.
	''' </summary>
	Public Shared Sub CreateCSALoadSeriesChart(ByVal load As CSALoad, ByVal chartControl As DataDynamics.ActiveReports.ChartControl, ByVal fontsize As Single)
		Try
			Dim series As New DataDynamics.ActiveReports.Chart.Series
			' Each value goes through the heat-loss display template's text and is parsed back
			' with CDbl. Slice sizes therefore follow the user's display units and the template's
			' rounding rather than the raw power value.
			series.Points.Add(DataPoint("Windows", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Windows)), Color.Azure))
			series.Points.Add(DataPoint("Doors", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Doors)), Color.DodgerBlue))
			series.Points.Add(DataPoint("Skylights", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Skylights)), Color.MediumSlateBlue))
			series.Points.Add(DataPoint("Above Grade Walls", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.AboveGradeWalls)), Color.LightGray))
			series.Points.Add(DataPoint("Exposed Floors", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.ExposedFloors)), Color.Wheat))
			series.Points.Add(DataPoint("Foundation", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Foundation)), Color.LimeGreen))
			series.Points.Add(DataPoint("Infiltration", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Infiltration)), Color.DarkOrange))
			series.Points.Add(DataPoint("Ceilings", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Ceiling)), Color.Lime))
			series.Points.Add(DataPoint("Duct Loads", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.DuctLoad)), Color.OrangeRed))
			series.Points.Add(DataPoint("Ventilation", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Ventilation)), Color.Firebrick))
			series.Points.Add(DataPoint("Internal Loads", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.InternalLoad)), Color.MediumVioletRed))
			series.Points.Add(DataPoint("Other Loads", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.OtherLoad)), Color.DeepPink))
			series.Points.Add(DataPoint("Ext. Floor", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.FloorRadiantPanelLossExternal)), Color.LawnGreen))
			series.Points.Add(DataPoint("Int. Floor", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.FloorRadiantPanelLossInternal)), Color.DeepSkyBlue))
			' Matches the building table: the latent slice is shown only when the latent
			' multiplier is nonzero.
			If Not load.LatentGainMultiplier = 0 Then series.Points.Add(DataPoint("Latent Gain", CDbl(App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.LatentGain)), Color.BlueViolet))

			' HoleSize and Radius are chart-specific properties set by string key. 0.3 sets the
			' doughnut hole and 1.3 sets the outer radius.
			series.Type = ChartType.Doughnut
			series.Properties("HoleSize") = 0.3F
			series.Properties("Radius") = 1.3F

			' Labels show only the point name ("{Name}") on a transparent, borderless backdrop.
			' The font size comes from the caller so one routine can serve reports of different
			' scales.
			series.Marker = New Marker()
			series.Marker.Style = MarkerStyle.Labeled
			series.Marker.Label = New LabelInfo()
			series.Marker.Label.Backdrop.Style = BackdropStyle.Transparent
			series.Marker.Label.Border.Style = LineStyle.None
			series.Marker.Label.Alignment = DataDynamics.ActiveReports.Chart.Alignment.TopLeft
			series.Marker.Label.Format = "{Name}"
			series.Marker.Label.Font.Font = New Drawing.Font("Arial", fontsize, Drawing.FontStyle.Regular)
			' Clearing first means a repeat call replaces the chart's series instead of stacking a
			' second doughnut.
			chartControl.Series.Clear()
			chartControl.Series.AddRange(New DataDynamics.ActiveReports.Chart.Series() {series})
		Catch
		End Try
	End Sub

	''' <summary>
	''' Takes the general legend list built by ReportFunctions for the document and wraps it in the
	''' CSA-specific collection type.
	''' </summary>
	Public Shared Function GetCSAConstructionLegendSummaryList(ByVal document As CADDocument) As CSAConstructionCodeItemCollection
		Dim main As ConstructionCodeItemCollection = ReportFunctions.GetConstructionLegendSummaryList(document)

		Return New CSAConstructionCodeItemCollection(main)
	End Function

	''' <summary>
	''' Builds the legend from foundation summaries, such as the list returned by
	''' GetFoundationSummaryList, so the legend carries the F codes assigned there.
	''' </summary>
	Public Shared Function GetCSAConstructionLegendSummaryList(foundations As CSAFoundationSummaryCollection) As CSAConstructionCodeItemCollection
		Return New CSAConstructionCodeItemCollection(foundations)
	End Function

	''' <summary>
	''' Declared without an As clause, so callers get an Object that holds a Collection(Of
	''' CSAHeatingRoomSummary). It makes one summary per room, sorts them in a List, then copies
	''' them into a Collection in sorted order.
	''' </summary>
	Public Shared Function GetCSAHeatingRoomsSummaryList(ByVal rooms As CSA2012.RoomCollection)
		Dim summary As New List(Of CSAHeatingRoomSummary)
		Dim sortedList As New Collection(Of CSAHeatingRoomSummary)
		For Each r As Room In rooms
			summary.Add(New CSAHeatingRoomSummary(r))
		Next
		' Sorts alphanumerically by level group first and by room within each level. The keys are
		' given as strings naming the summary's properties.
		SortAlphaNum.SortByAlphaNum(summary, "LevelGroup", "Room")
		For Each s As CSAHeatingRoomSummary In summary
			sortedList.Add(s)
		Next
		Return sortedList
	End Function

	''' <summary>
	''' Same steps as the heating room list, but each room becomes a cooling summary. The result
	''' again comes back as an Object holding a sorted Collection.
	''' </summary>
	Public Shared Function GetCSACoolingRoomsSummaryList(ByVal rooms As CSA2012.RoomCollection)
		Dim summary As New List(Of CSACoolingRoomSummary)
		Dim sortedList As New Collection(Of CSACoolingRoomSummary)
		For Each r As Room In rooms
			summary.Add(New CSACoolingRoomSummary(r))
		Next
		' Same two keys as the heating list, so heating and cooling room reports list rooms in the
		' same order.
		SortAlphaNum.SortByAlphaNum(summary, "LevelGroup", "Room")
		For Each s As CSACoolingRoomSummary In summary
			sortedList.Add(s)
		Next
		Return sortedList
	End Function

	''' <summary>
	''' One heating summary per zone, sorted alphanumerically by Zone only, since zones have no
	''' level grouping.
	''' </summary>
	Public Shared Function GetCSAHeatingZonesSummaryList(ByVal heatzones As CSAZoneCollection)
		Dim summary As New List(Of CSAHeatingZoneSummary)
		Dim sortedList As New Collection(Of CSAHeatingZoneSummary)
		For Each z As CSAZone In heatzones
			summary.Add(New CSAHeatingZoneSummary(z))
		Next
		SortAlphaNum.SortByAlphaNum(summary, "Zone")
		For Each s As CSAHeatingZoneSummary In summary
			sortedList.Add(s)
		Next
		Return sortedList
	End Function

	''' <summary>
	''' Cooling counterpart of the heating zone list, with the same single Zone sort key.
	''' </summary>
	Public Shared Function GetCSACoolingZonesSummaryList(ByVal coolzones As CSAZoneCollection)
		Dim summary As New List(Of CSACoolingZoneSummary)
		Dim sortedList As New Collection(Of CSACoolingZoneSummary)
		For Each z As CSAZone In coolzones
			summary.Add(New CSACoolingZoneSummary(z))
		Next
		SortAlphaNum.SortByAlphaNum(summary, "Zone")
		For Each s As CSACoolingZoneSummary In summary
			sortedList.Add(s)
		Next
		Return sortedList
	End Function

	''' <summary>
	''' Builds one named group per envelope category (doors, walls, exterior radiant floors,
	''' exterior non-radiant floors, ceilings). A group is added only when its category has at least
	''' one construction summary, so for an empty building the result is an empty collection. In
	''' each row, name and Rv come from the construction, while area, loss and gain come from the
	''' summary. The category field is left as an empty string because the group name already
	''' carries it.
	''' </summary>
	Public Shared Function GetCSAConstructionSummaryList(ByVal rooms As CSA2012.RoomCollection) As Collection(Of CSAConstructionSummaryCollection)
		Dim summaryList As New Collection(Of CSAConstructionSummaryCollection)
		' A new inner collection is created before each group is filled, so each group owns its
		' own rows.
		Dim shortSummaryList As Collection(Of CSAConstructionSummary)

		If rooms.Doors.ConstructionsSummary.Count > 0 Then
			shortSummaryList = New Collection(Of CSAConstructionSummary)
			For Each summary As BuildingConstructionSummary In rooms.Doors.ConstructionsSummary
				Dim construction As BuildingConstruction = summary.Construction
				shortSummaryList.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, ""))
			Next

			summaryList.Add(New CSAConstructionSummaryCollection("Doors", shortSummaryList))
		End If

		If rooms.Walls.ConstructionsSummary.Count > 0 Then
			shortSummaryList = New Collection(Of CSAConstructionSummary)
			For Each summary As BuildingConstructionSummary In rooms.Walls.ConstructionsSummary
				Dim construction As BuildingConstruction = summary.Construction
				shortSummaryList.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, ""))
			Next

			summaryList.Add(New CSAConstructionSummaryCollection("Walls", shortSummaryList))
		End If

		' Exposed floors are split into exterior radiant and exterior non-radiant groups, each
		' reported on its own.
		If rooms.ExposedFloors.Exterior.Radiant.ConstructionsSummary.Count > 0 Then
			shortSummaryList = New Collection(Of CSAConstructionSummary)
			For Each summary As BuildingConstructionSummary In rooms.ExposedFloors.Exterior.Radiant.ConstructionsSummary
				Dim construction As BuildingConstruction = summary.Construction
				shortSummaryList.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, ""))
			Next

			summaryList.Add(New CSAConstructionSummaryCollection("Exterior Radiant Floors", shortSummaryList))
		End If

		If rooms.ExposedFloors.Exterior.NonRadiant.ConstructionsSummary.Count > 0 Then
			shortSummaryList = New Collection(Of CSAConstructionSummary)
			For Each summary As BuildingConstructionSummary In rooms.ExposedFloors.Exterior.NonRadiant.ConstructionsSummary
				Dim construction As BuildingConstruction = summary.Construction
				shortSummaryList.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, ""))
			Next

			summaryList.Add(New CSAConstructionSummaryCollection("Exterior Non-Radiant Floors", shortSummaryList))
		End If

		If rooms.Ceilings.ConstructionsSummary.Count > 0 Then
			shortSummaryList = New Collection(Of CSAConstructionSummary)
			For Each summary As BuildingConstructionSummary In rooms.Ceilings.ConstructionsSummary
				Dim construction As BuildingConstruction = summary.Construction
				shortSummaryList.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, ""))
			Next

			summaryList.Add(New CSAConstructionSummaryCollection("Ceilings", shortSummaryList))
		End If

		Return summaryList
	End Function

	''' <summary>
	''' Collects foundation entries in two passes: every room's basement floor first, then every
	''' room's slab floor. Basement entries therefore come before slab entries. Entries are added
	''' with an empty name, and codes are assigned afterwards in the collection's enumeration order.
	''' </summary>
	Public Shared Function GetFoundationSummaryList(ByVal rooms As RoomCollection) As CSAFoundationSummaryCollection
		Dim foundations As New CSAFoundationSummaryCollection
		Dim name As String = String.Empty
		Dim assignCount As Integer = 0

		For Each r As Room In rooms
			If Not r.BasementFloor Is Nothing Then
				Dim basement As BasementFloor = r.BasementFloor
				' Skips a basement whose area is zero, negative, or within Tolerance of zero.
				If basement.Area > UnitArea.Zero And Not basement.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then
					foundations.AddNew(name, basement.Settings, basement.Area, basement.TotalHeatLoss)
				End If
			End If
		Next

		For Each r As Room In rooms
			If Not r.SlabFloor Is Nothing Then
				Dim slab As SlabFloor = r.SlabFloor
				' Slabs are filtered the same way as basements. They use the slab's own settings
				' and total-loss properties.
				If slab.Area > UnitArea.Zero And Not slab.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then
					foundations.AddNew(name, slab.SlabSettings, slab.Area, slab.TotalLoss)
				End If
			End If
		Next
		' Numbers the entries from zero. For example, if the collection holds two basement entries
		' and one slab entry, they get F0, F1 and F2 in that order. GetCSARoomFoundation relies on
		' these codes to label each room's foundation.
		For Each f As CSAFoundationSummary In foundations
			name = "F" & assignCount.ToString
			f.CodeItem = name
			assignCount += 1
		Next

		Return foundations
	End Function

	''' <summary>
	''' Builds up to two groups, Windows and Skylights. Each row carries description, Rv, area,
	''' loss, gain, exposure and SHGC from the construction summary. The Windows group is added when
	''' the windows have at least one unique construction. The Skylights group is added when the
	''' ceilings hold at least one skylight.
	''' </summary>
	Public Shared Function GetGlazingSummaryList(ByVal rooms As RoomCollection) As Collection(Of CSAGlazingSummaryCollection)
		Dim summaryList As New Collection(Of CSAGlazingSummaryCollection)
		Dim shortSummaryList As Collection(Of CSAGlazingSummary)

		If rooms.Windows.GetUniqueConstructions().Count > 0 Then
			shortSummaryList = New Collection(Of CSAGlazingSummary)
			For Each summary As BuildingGlazingConstructionSummary In rooms.Windows.ConstructionsSummary
				Dim construction As BuildingGlazingConstruction = summary.Construction
				shortSummaryList.Add(New CSAGlazingSummary(construction.Description, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, summary.Exposure, construction.SHGC, ""))
			Next

			summaryList.Add(New CSAGlazingSummaryCollection("Windows", shortSummaryList))
		End If

		If rooms.Ceilings.Skylights.Count > 0 Then
			shortSummaryList = New Collection(Of CSAGlazingSummary)
			For Each summary As BuildingGlazingConstructionSummary In rooms.Ceilings.Skylights.ConstructionsSummary
				Dim construction As BuildingGlazingConstruction = summary.Construction
				shortSummaryList.Add(New CSAGlazingSummary(construction.Description, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, summary.Exposure, construction.SHGC, ""))
			Next

			summaryList.Add(New CSAGlazingSummaryCollection("Skylights", shortSummaryList))
		End If

		Return summaryList
	End Function

	''' <summary>
	''' Lists only rooms occupied at peak cooling, giving each room's name with its internal cooling
	''' load.
	''' </summary>
	Public Shared Function GetInternalRoomLoadSummary(ByVal rooms As RoomCollection) As Collection(Of CSAInternalRoomLoadSummary)
		Dim internalRoomsLoadList As New Collection(Of CSAInternalRoomLoadSummary)
		Dim roomItem As Room
		For Each roomItem In rooms
			If roomItem.IsOccupiedAtPeakCooling Then
				internalRoomsLoadList.Add(New CSAInternalRoomLoadSummary(roomItem.Name, roomItem.InternalCoolingLoad))
			End If
		Next

		Return internalRoomsLoadList
	End Function

	''' <summary>
	''' Per-room version of the load table. A component row is added only when loss plus gain is
	''' positive and not within Tolerance of zero. For example, a loss of 0 and a gain of 0.004 sum
	''' to 0.004, which is above zero but within 0.01, so the row is dropped. Total Sensible and
	''' Total Floor Area are always added. No latent rows are produced here.
	''' </summary>
	Public Shared Function GetCSARoomLoadSummaryList(ByVal build As CSA2012.CSABuilding, ByVal room As CSA2012.Room) As Collection(Of CSALoadSummary)
		Dim roomLoadSummaryList As New Collection(Of CSALoadSummary)

		If room.HeatLoss.Windows + room.HeatGain.Windows > UnitPower.Zero And Not (room.HeatLoss.Windows + room.HeatGain.Windows).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Windows", room.HeatLoss.Windows, room.HeatGain.Windows))
		If room.HeatLoss.Doors + room.HeatGain.Doors > UnitPower.Zero And Not (room.HeatLoss.Doors + room.HeatGain.Doors).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Doors", room.HeatLoss.Doors, room.HeatGain.Doors))
		If room.HeatLoss.Skylights + room.HeatGain.Skylights > UnitPower.Zero And Not (room.HeatLoss.Skylights + room.HeatGain.Skylights).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Skylights", room.HeatLoss.Skylights, room.HeatGain.Skylights))
		If room.HeatLoss.AboveGradeWalls + room.HeatGain.AboveGradeWalls > UnitPower.Zero And Not (room.HeatLoss.AboveGradeWalls + room.HeatGain.AboveGradeWalls).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Above Grade Walls", room.HeatLoss.AboveGradeWalls, room.HeatGain.AboveGradeWalls))
		If room.HeatLoss.ExposedFloors + room.HeatGain.ExposedFloors > UnitPower.Zero And Not (room.HeatLoss.ExposedFloors + room.HeatGain.ExposedFloors).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Exposed Floors", room.HeatLoss.ExposedFloors, room.HeatGain.ExposedFloors))
		If room.HeatLoss.Foundation + room.HeatGain.Foundation > UnitPower.Zero And Not (room.HeatLoss.Foundation + room.HeatGain.Foundation).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Foundation", room.HeatLoss.Foundation, room.HeatGain.Foundation))
		If room.HeatLoss.Infiltration + room.HeatGain.Infiltration > UnitPower.Zero And Not (room.HeatLoss.Infiltration + room.HeatGain.Infiltration).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Infiltration", room.HeatLoss.Infiltration, room.HeatGain.Infiltration))
		If room.HeatLoss.Ceiling + room.HeatGain.Ceiling > UnitPower.Zero And Not (room.HeatLoss.Ceiling + room.HeatGain.Ceiling).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Ceiling", room.HeatLoss.Ceiling, room.HeatGain.Ceiling))
		If room.HeatLoss.DuctLoad + room.HeatGain.DuctLoad > UnitPower.Zero And Not (room.HeatLoss.DuctLoad + room.HeatGain.DuctLoad).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Duct Loads", room.HeatLoss.DuctLoad, room.HeatGain.DuctLoad))
		If room.HeatLoss.Ventilation + room.HeatGain.Ventilation > UnitPower.Zero And Not (room.HeatLoss.Ventilation + room.HeatGain.Ventilation).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Ventilation", room.HeatLoss.Ventilation, room.HeatGain.Ventilation))
		If room.HeatLoss.InternalLoad + room.HeatGain.InternalLoad > UnitPower.Zero And Not (room.HeatLoss.InternalLoad + room.HeatGain.InternalLoad).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Internal Loads", room.HeatLoss.InternalLoad, room.HeatGain.InternalLoad))
		If room.HeatLoss.OtherLoad + room.HeatGain.OtherLoad > UnitPower.Zero And Not (room.HeatLoss.OtherLoad + room.HeatGain.OtherLoad).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Other Loads", room.HeatLoss.OtherLoad, room.HeatGain.OtherLoad))
		If room.HeatLoss.FloorRadiantPanelLossExternal + room.HeatGain.FloorRadiantPanelLossExternal > UnitPower.Zero And Not (room.HeatLoss.FloorRadiantPanelLossExternal + room.HeatGain.FloorRadiantPanelLossExternal).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("External Floor Radiant Panel Loss", room.HeatLoss.FloorRadiantPanelLossExternal, room.HeatGain.FloorRadiantPanelLossExternal))
		If room.HeatLoss.FloorRadiantPanelLossInternal + room.HeatGain.FloorRadiantPanelLossInternal > UnitPower.Zero And Not (room.HeatLoss.FloorRadiantPanelLossInternal + room.HeatGain.FloorRadiantPanelLossInternal).ApproxEqualTo(UnitPower.Zero, Tolerance) Then roomLoadSummaryList.Add(New CSALoadSummary("Internal Floor Radiant Panel Loss", room.HeatLoss.FloorRadiantPanelLossInternal, room.HeatGain.FloorRadiantPanelLossInternal))
		roomLoadSummaryList.Add(New CSALoadSummary("Total Sensible", room.HeatLoss.TotalSensible, room.HeatGain.TotalSensible))

		roomLoadSummaryList.Add(New CSALoadSummary("Total Floor Area", room.HeatLoss.FloorArea, room.HeatGain.FloorArea))

		Return roomLoadSummaryList
	End Function

	Public Shared Function GetCSARoomFoundation(ByVal room As CSA2012.Room, ByVal build As CSA2012.CSABuilding, Optional groupCommon As Boolean = False) As CSAFoundationSummaryCollection
		' Rebuilds the building-wide foundation list on each call, only to find the code assigned
		' to settings that match this room's basement or slab.
		Dim FoundationSummaries As CSAFoundationSummaryCollection = GetFoundationSummaryList(build.Rooms)
		Dim resultCodeSummaries As New CSAFoundationSummaryCollection
		'in case of basement
		If Not room.BasementFloor Is Nothing Then
			Dim basement As BasementFloor = room.BasementFloor
			' A room's basement or slab is reported only if it has a real area, using the same
			' filter that built the building list.
			If basement.Area > UnitArea.Zero And Not basement.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then
				' The first entry whose settings equal the room's supplies the code. The new row
				' uses the room's own area and loss, not the building entry's totals. If no entry
				' matches, nothing is added for the basement.
				For Each CS As CSAFoundationSummary In FoundationSummaries
					'find the summary for that slab/basement
					If CSAFoundationSettings.AreSettingsEqual(CS.FoundatingSettings, basement.Settings) Then
						Dim code As String = CS.CodeItem
						Dim newFoundation As New CSAFoundationSummary(code, basement.Settings, basement.Area, basement.TotalHeatLoss)
						resultCodeSummaries.Add(newFoundation)
						Exit For
					End If
				Next

			End If
		End If

		'in case of slab
		If Not room.SlabFloor Is Nothing Then
			Dim slab As SlabFloor = room.SlabFloor
			' Same lookup for the slab, so a room yields at most one basement row and one slab
			' row, basement first.
			If slab.Area > UnitArea.Zero And Not slab.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then
				For Each CS As CSAFoundationSummary In FoundationSummaries
					'find the summary for that slab/basement
					If CSAFoundationSettings.AreSettingsEqual(CS.FoundatingSettings, slab.SlabSettings) Then
						Dim code As String = CS.CodeItem
						Dim newFoundation As New CSAFoundationSummary(code, slab.SlabSettings, slab.Area, slab.TotalLoss)
						resultCodeSummaries.Add(newFoundation)
						Exit For
					End If
				Next
			End If
		End If

		Return resultCodeSummaries
	End Function

	''' <summary>
	''' Lists a room's glazing. With groupCommon set, it gives one row per construction summary.
	''' Otherwise it gives one row per window or skylight. The last argument labels the category,
	''' and in per-item mode the exposure is the description text of the item's exposure enum. Any
	''' item or summary with zero or near-zero area is left out.
	''' </summary>
	Public Shared Function GetCSARoomGlazings(ByVal room As CSA2012.Room, Optional groupCommon As Boolean = False) As Collection(Of CSAGlazingSummary)

		Dim Summaries As New Collection(Of CSAGlazingSummary)

		' The window count is checked before grouped mode reads the construction summaries, so a
		' room without windows adds nothing.
		If room.Walls.Windows.Count > 0 Then
			If groupCommon Then
				'get the common window construction summary
				For Each summary As BuildingGlazingConstructionSummary In room.Walls.Windows.ConstructionsSummary
					Dim construction As BuildingGlazingConstruction = summary.Construction
					' Grouped rows take exposure as the summary already provides it, rather than
					' from an enum.
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAGlazingSummary(construction.Description, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, summary.Exposure, construction.SHGC, "Windows"))
				Next
			Else
				'list each window separately.
				For Each windowItem As Window In room.Walls.Windows
					Dim construction As BuildingGlazingConstruction = windowItem.Construction
					' Per-window rows use the window's own area, loss and gain, paired with its
					' construction's description, Rv and SHGC.
					If windowItem.Area > UnitArea.Zero And Not windowItem.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAGlazingSummary(construction.Description, construction.Rv, windowItem.Area, windowItem.HeatLoss, windowItem.HeatGain, Belderio.EnumHelper.EnumHelper.GetDescription(windowItem.Exposure), construction.SHGC, "Windows"))
				Next
			End If

		End If

		' Skylights are reached through the room's ceilings and listed after all windows.
		If room.Ceilings.Skylights.Count > 0 Then
			If groupCommon Then
				'get the common skylight construction summary
				For Each summary As BuildingGlazingConstructionSummary In room.Ceilings.Skylights.ConstructionsSummary
					Dim construction As BuildingGlazingConstruction = summary.Construction
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAGlazingSummary(construction.Description, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, summary.Exposure, construction.SHGC, "Skylights"))
				Next
			Else
				'list each skylight separately.
				For Each skylightItem As CSA2012.Skylight In room.Ceilings.Skylights
					Dim construction As BuildingGlazingConstruction = skylightItem.Construction
					If skylightItem.Area > UnitArea.Zero And Not skylightItem.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAGlazingSummary(construction.Description, construction.Rv, skylightItem.Area, skylightItem.Heatloss, skylightItem.HeatGain, Belderio.EnumHelper.EnumHelper.GetDescription(skylightItem.Exposure), construction.SHGC, "Skylights"))
				Next
			End If
		End If
		Return Summaries

	End Function

	''' <summary>
	''' Lists a room's opaque constructions in a fixed order: doors, walls, ceilings, radiant
	''' floors, non-radiant floors. With groupCommon set, each row comes from a construction summary
	''' and carries a fixed category label. Otherwise each item gets its own row. Near-zero areas
	''' are skipped in both modes.
	''' </summary>
	Public Shared Function GetCSARoomConstruction(ByVal room As CSA2012.Room, Optional groupCommon As Boolean = False) As Collection(Of CSAConstructionSummary)
		Dim Summaries As New Collection(Of CSAConstructionSummary)

		If room.Walls.Doors.Count > 0 Then
			If groupCommon Then
				'get the common door construction summary
				For Each summary As BuildingConstructionSummary In room.Walls.Doors.ConstructionsSummary
					Dim construction As BuildingConstruction = summary.Construction
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, "Doors"))
				Next
			Else
				'list each door separately.
				For Each doorItem As Door In room.Walls.Doors
					Dim construction As BuildingConstruction = doorItem.Construction
					' Per-door rows use the construction's StructureTypeText as their label
					' instead of "Doors".
					If doorItem.Area > UnitArea.Zero And Not doorItem.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, doorItem.Area, doorItem.HeatLoss, doorItem.HeatGain, construction.StructureTypeText))
				Next
			End If
		End If
		' Walls and ceilings are checked by the count of their own collections, separately from
		' doors and skylights.
		If room.Walls.Count > 0 Then
			If groupCommon Then
				For Each summary As BuildingConstructionSummary In room.Walls.ConstructionsSummary
					Dim construction As BuildingConstruction = summary.Construction
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, "Walls"))
				Next
			Else
				For Each wallItem As AboveGradeWall In room.Walls
					Dim construction As BuildingConstruction = wallItem.Construction
					' Per-wall rows use NetArea, while the grouped path uses the summary's Area.
					If wallItem.NetArea > UnitArea.Zero And Not wallItem.NetArea.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, wallItem.NetArea, wallItem.HeatLoss, wallItem.HeatGain, construction.StructureTypeText))
				Next
			End If
		End If
		If room.Ceilings.Count > 0 Then
			If groupCommon Then
				For Each summary As BuildingConstructionSummary In room.Ceilings.ConstructionsSummary
					Dim construction As BuildingConstruction = summary.Construction
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, "Ceilings"))
				Next
			Else
				For Each ceilingItem As Ceiling In room.Ceilings
					Dim construction As BuildingConstruction = ceilingItem.Construction
					' Ceilings, like walls, use NetArea per item and StructureTypeText as the
					' label.
					If ceilingItem.NetArea > UnitArea.Zero And Not ceilingItem.NetArea.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, ceilingItem.NetArea, ceilingItem.HeatLoss, ceilingItem.HeatGain, construction.StructureTypeText))
				Next
			End If
		End If
		' Radiant floor rows are labelled with the insulation below the tubing, not the
		' construction's own Rv. The name is extended with the R-value as formatted by the
		' suspended-insulation template, so "Slab" with a template text of "10" becomes "Slab;
		' R-10 Insulation Below Tubing." The Rv field carries that insulation value.
		If room.Floors.Radiant.Count > 0 Then
			If groupCommon Then
				For Each summary As BuildingConstructionSummary In room.Floors.Radiant.ConstructionsSummary
					Dim construction As BuildingConstruction = summary.Construction
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name & "; R-" & LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate.ValueText(summary.InsulationRV) & " Insulation Below Tubing.", summary.InsulationRV, summary.Area, summary.HeatLoss, summary.HeatGain, "Radiant Floors"))
				Next
			Else
				' Per-floor rows take the insulation value from the floor's RvBelowTubing instead
				' of a summary. They use the singular label "Radiant Floor".
				For Each floorItem As Floor In room.Floors.Radiant
					Dim construction As BuildingConstruction = floorItem.Construction
					If floorItem.Area > UnitArea.Zero And Not floorItem.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name & "; R-" & LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate.ValueText(floorItem.RvBelowTubing) & " Insulation Below Tubing.", floorItem.RvBelowTubing, floorItem.Area, floorItem.HeatLoss, floorItem.HeatGain, "Radiant Floor"))
				Next
			End If
		End If
		' Non-radiant floors report the construction's own name and Rv, labelled "Floors" when
		' grouped and "Floor" per item.
		If room.Floors.NonRadiant.Count > 0 Then
			If groupCommon Then
				For Each summary As BuildingConstructionSummary In room.Floors.NonRadiant.ConstructionsSummary
					Dim construction As BuildingConstruction = summary.Construction
					If summary.Area > UnitArea.Zero And Not summary.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, summary.Area, summary.HeatLoss, summary.HeatGain, "Floors"))
				Next
			Else
				For Each floorItem As Floor In room.Floors.NonRadiant
					Dim construction As BuildingConstruction = floorItem.Construction
					If floorItem.Area > UnitArea.Zero And Not floorItem.Area.ApproxEqualTo(UnitArea.Zero, Tolerance) Then Summaries.Add(New CSAConstructionSummary(construction.Name, construction.Rv, floorItem.Area, floorItem.HeatLoss, floorItem.HeatGain, "Floor"))
				Next
			End If
		End If
		Return Summaries
	End Function


End Class
