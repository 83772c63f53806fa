' Builds the row collections that materials-list reports bind to, and lays out one supply table.
' MLReportFunctions reads a MaterialsListProject to produce water-temperature supply rows,
' per-manifold circuit rows, room rows filtered by heating or cooling conditions, and manifold
' rows, and checks panel back losses for a report warning. CreateMLSupplyReport binds the supply
' rows to a TableReport whose columns depend on document and project settings. MLZoneSummaryView
' turns one zone's room totals and a separate circuit collection into display text through measure
' templates, joining heating and cooling values for combined columns.
Imports System.Collections.ObjectModel
Imports Belderio.LoopCAD.DesignValidation
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports Belderio.Radiant.GenericMaterials.MLFramework

Public Class MLReportFunctions


	''' <summary>
	''' Columns are chosen per call: the current document's DrawingOnly setting hides temperature,
	''' volume, flow, head loss and load, fluid and glycol columns appear only with mixed fluid
	''' types, and the zone count is dropped for snow melt projects or quick design. The footnote is
	''' governed by proj.Settings.DrawingOnly instead.
	''' </summary>
	Public Shared Function CreateMLSupplyReport(proj As MaterialsListProject, width As Double) As DataDynamics.ActiveReports.ActiveReport
		Dim rpt As Reports.TableReport = ReportFunctions.FormatTableReport(New Reports.TableReport)
		With rpt
			Dim heatcool As String = String.Empty
			' The suffix is appended to the Temp and Load headers, giving for example "Temp (H/C)"
			' when cooling is enabled.
			If proj.Settings.IsRadiantCoolingEnabled Then heatcool = " (H/C)"
			.DataSource = GetMLWaterTempSuppySummary(proj)
			.AddColumn("Name", "Name", DataDynamics.ActiveReports.TextAlignment.Left)
			If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then .AddColumn("Temp" & heatcool, "TemperatureText", DataDynamics.ActiveReports.TextAlignment.Right)
			If proj.WaterTemperatures.HasMultipleFluidTypes Then
				.AddColumn("Fluid Type", "FluidTypeText", DataDynamics.ActiveReports.TextAlignment.Right)
				.AddColumn("Total Glycol Vol", "TotalGlycolVolText", DataDynamics.ActiveReports.TextAlignment.Right)
			End If
			If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
				.AddColumn("Total Fluid Vol", "TotalFluidVolText", DataDynamics.ActiveReports.TextAlignment.Right)
				.AddColumn("Total Flow", "TotalFlowText", DataDynamics.ActiveReports.TextAlignment.Right)
				' The superscript marks on these two headers match the numbered notes in the
				' footnote set below.
				.AddColumn("Head Loss¹", "MaxHeadLossText", DataDynamics.ActiveReports.TextAlignment.Right)
				.AddColumn("Load²" & heatcool, "TotalLoadText", DataDynamics.ActiveReports.TextAlignment.Right)
			End If
			.AddColumn("# Circuits", "NumCircuitsText", DataDynamics.ActiveReports.TextAlignment.Right)
			If Not proj.IsSnowMeltProject And Not App.AW.CurrentDocument.RadiantQuickDesign Then .AddColumn("# Zones", "NumZonesText", DataDynamics.ActiveReports.TextAlignment.Right)
			.MinimumColumnWidth = 0.1
			' The column layout is auto-sized to the width passed in by the caller.
			.AutoSizeWidth = width
			If Not proj.Settings.DrawingOnly Then .Footnote = "(1) Head loss includes manifolds, circuits, and supply/return piping if specified, may also contain control valve losses. (2) Load includes all panel back losses."
		End With
		Return rpt.GenerateReport
	End Function
	''' <summary>
	''' Yields one view per water temperature, in the order the project enumerates them, with no
	''' totals row, so a project without temperatures yields an empty collection.
	''' </summary>
	Public Shared Function GetMLWaterTempSuppySummary(ByVal document As MaterialsListProject) As Collection(Of MLWaterTempSupplySummaryView)
		Dim waterTempSuppliesList As New Collection(Of MLWaterTempSupplySummaryView)
		For Each temp As MLWaterTemperature In document.WaterTemperatures
			Dim wtsv As New MLWaterTempSupplySummaryView(temp, document)
			waterTempSuppliesList.Add(wtsv)
		Next
		Return waterTempSuppliesList
	End Function
	Public Shared Function GetMLCircuitSummaryList(manifoldForSummary As MLManifold) As Collection(Of MaterialsListCircuitSummaryView)

		Dim list As New Collection(Of MaterialsListCircuitSummaryView)
		' Sorting is done on a copy instead of on manifoldForSummary.Circuits itself.
		Dim sortedcopy As MLCircuitCollection = manifoldForSummary.Circuits.ShallowCopy()

		sortedcopy.SortByNumber()

		For Each circuit In sortedcopy
			Dim summaryview As New MaterialsListCircuitSummaryView(circuit)
			list.Add(summaryview)
		Next
		' The last row is built from the whole unsorted circuit collection and is always added, so
		' a manifold with no circuits still returns one row.
		list.Add(New MaterialsListCircuitSummaryView(manifoldForSummary.Circuits))
		Return list

	End Function
	''' <summary>
	''' Collects rooms from every floorplan whose panel structure name equals PanelStructure
	''' exactly, sorts them in a List and copies them into a Collection, which has no sort of its
	''' own.
	''' </summary>
	Public Shared Function GetMLRadiantRoomHeatingSummary(document As MaterialsListProject, PanelStructure As String) As Collection(Of ML_RoomSummaryView)
		Dim roomHeatingSummaryList As New Collection(Of ML_RoomSummaryView)
		' get a list of all radiant heating rooms
		Dim tempRoomList As New List(Of ML_RoomSummaryView)
		For Each floorplan As MLFloorPlan In document.Floorplans
			For Each RoomArea As MLRadiantArea In floorplan.RadiantAreas
				' A radiant heating room qualifies if any one of three values is positive, so a
				' room with zero radiant and supplemental load but 30 ft of primary circuit is
				' still listed.
				If RoomArea.IsRadiantHeating AndAlso (RoomArea.Heating_TotalRadiantLoad > UnitPower.Zero Or RoomArea.Heating_Supplemental > UnitPower.Zero Or RoomArea.PrimaryCircuits.TotalLength > UnitLength.Zero) Then
					If RoomArea.PanelStructure.Name = PanelStructure Then
						'heated area or primary circuit or supp
						Dim rhsv As New ML_RoomSummaryView(RoomArea)
						tempRoomList.Add(rhsv)
					End If
				End If
			Next
		Next
		tempRoomList.Sort(AddressOf ML_RoomSummaryView.SortSummaryViewsAlphanumerically)

		For Each summaryview In tempRoomList
			roomHeatingSummaryList.Add(summaryview)
		Next
		Return roomHeatingSummaryList
	End Function
	''' <summary>
	''' Unlike the heating summary, this covers only the one floorplan passed in and does not filter
	''' by panel structure.
	''' </summary>
	Public Shared Function GetMLRadiantRoomCoolingSummary(document As MaterialsListProject, floorplan As MLFloorPlan) As Collection(Of ML_RoomSummaryView)
		Dim roomCollingSummaryList As New Collection(Of ML_RoomSummaryView)
		' get a list of all radiant rooms
		Dim tempRoomList As New List(Of ML_RoomSummaryView)
		For Each RoomArea As MLRadiantArea In floorplan.RadiantAreas
			' Rooms with either radiant cooling or radiant heating qualify, but the positive-value
			' test reads heating load, heating supplemental and primary circuit length, so a room
			' whose only nonzero figures are cooling loads is left out.
			If (RoomArea.IsRadiantCooling Or RoomArea.IsRadiantHeating) AndAlso (RoomArea.Heating_TotalRadiantLoad > UnitPower.Zero Or RoomArea.Heating_Supplemental > UnitPower.Zero Or RoomArea.PrimaryCircuits.TotalLength > UnitLength.Zero) Then
				'heated area or primary circuit or supp
				Dim rhsv As New ML_RoomSummaryView(RoomArea)
				tempRoomList.Add(rhsv)
			End If
		Next
		tempRoomList.Sort(AddressOf ML_RoomSummaryView.SortSummaryViewsAlphanumerically)

		For Each summaryview In tempRoomList
			roomCollingSummaryList.Add(summaryview)
		Next
		Return roomCollingSummaryList
	End Function
	Public Shared Function GetMLNonRadiantRoomHeatingSummary(document As MaterialsListProject) As Collection(Of ML_RoomSummaryView)

		Dim nonradiantroomHeatingSummaryList As New Collection(Of ML_RoomSummaryView)
		' get a list of all non-radiant heated rooms
		Dim tempRoomList As New List(Of ML_RoomSummaryView)
		For Each floorplan As MLFloorPlan In document.Floorplans
			For Each RoomArea As MLRadiantArea In floorplan.RadiantAreas
				' Takes heated rooms that are not radiant heated and have a positive gross area; a
				' heated room with zero gross area is skipped.
				If Not RoomArea.IsRadiantHeating AndAlso (RoomArea.GrossArea > UnitArea.Zero And RoomArea.IsHeated) Then
					' nonradiant but heated room selected
					Dim rhsv As New ML_RoomSummaryView(RoomArea)
					tempRoomList.Add(rhsv)
				End If
			Next
		Next
		tempRoomList.Sort(AddressOf ML_RoomSummaryView.SortSummaryViewsAlphanumerically)

		For Each summaryview In tempRoomList
			nonradiantroomHeatingSummaryList.Add(summaryview)
		Next
		Return nonradiantroomHeatingSummaryList
	End Function

	''' <summary>
	''' Lists every manifold in the project, ordered alphanumerically on the Name property.
	''' </summary>
	Public Shared Function GetMLRHManifoldSummary(document As MaterialsListProject) As Collection(Of MLManifoldSummaryView)
		Dim rhmansummaryviews As New Collection(Of MLManifoldSummaryView)
		Dim rhmanviews As New List(Of MLManifoldSummaryView)
		For Each manifold In document.ManifoldsAll
			Dim MLMSV As New MLManifoldSummaryView(manifold)
			rhmanviews.Add(MLMSV)
		Next
		Library.SortAlphaNum.SortByAlphaNum(rhmanviews, "Name")

		For Each view In rhmanviews
			rhmansummaryviews.Add(view)
		Next
		' The project-wide row is appended only when at least one manifold exists, so an empty
		' project returns an empty collection, unlike the circuit summary.
		If rhmansummaryviews.Count > 0 Then rhmansummaryviews.Add(New MLManifoldSummaryView(document))
		Return rhmansummaryviews
	End Function
	''' <summary>
	''' Returns True when the back-loss rule reports at least one error on any area. Snow melt
	''' projects check only snow melt areas and other projects only room areas. Any exception,
	''' including a failed cast below, yields False, so the warning is not shown rather than the
	''' report failing.
	''' </summary>
	Public Shared Function ShowBacklossCheckWarning(project As MaterialsListProject) As Boolean
		Try
			' run full validation on material list project individually across surfaces
			Dim designingErrors As New DesignErrorCollection
			If project.IsSnowMeltProject Then
				Dim snowmeltbacklossrule As New DesignRules.SnowMeltBacklossRule
				For Each area In project.SnowMeltAreas
					' DirectCast throws if an entry is not an MLSnowMeltArea, which the Catch
					' turns into False.
					designingErrors.AddRange(snowmeltbacklossrule.Validate(DirectCast(area, MLSnowMeltArea)))
				Next

			Else
				Dim roompanelbacklossrule As New DesignRules.RoomPanelBacklossRule
				For Each area In project.RoomAreas
					designingErrors.AddRange(roompanelbacklossrule.Validate(area))
				Next
			End If

			If designingErrors.Count > 0 Then Return True
			Return False
		Catch
			Return False
		End Try
	End Function
End Class

''' <summary>
''' Room figures come from the zone's rooms while circuit counts, tubing, flow and head loss come
''' from the circuit collection handed to the constructor, so both must describe the same zone for
''' the row to be consistent.
''' </summary>
Public Class MLZoneSummaryView
	Private _zone As MLZone
	Private _circuits As MLCircuitCollection

	Public Sub New(zone As MLZone, circuits As MLCircuitCollection)
		_zone = zone
		_circuits = circuits

	End Sub
	''' <summary>
	''' Each instance copies its templates from LoopCADAddOnBase.MeasureInputTemplates when it is
	''' constructed; the properties below format every measured value through them.
	''' </summary>
	Private _CircuitLengthTemplate As MeasureInputTemplate(Of UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
	Public ReadOnly Property CircuitLengthTemplate As MeasureInputTemplate(Of UnitLength)
		Get
			Return _CircuitLengthTemplate
		End Get
	End Property
	Private _AreaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
	Public ReadOnly Property AreaTemplate As MeasureInputTemplate(Of UnitArea)
		Get
			Return _AreaTemplate
		End Get
	End Property
	Private _FlowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
	Public ReadOnly Property FlowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
		Get
			Return _FlowrateTemplate
		End Get

	End Property
	Private _HeadlossTemplate As MeasureInputTemplate(Of UnitPressure) = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
	Public ReadOnly Property HeadlossTemplate As MeasureInputTemplate(Of UnitPressure)
		Get
			Return _HeadlossTemplate
		End Get
	End Property
	Private _HeatLoadTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
	Public ReadOnly Property HeatLoadTemplate As MeasureInputTemplate(Of UnitPower)
		Get
			Return _HeatLoadTemplate
		End Get
	End Property

	' Get property for Zone Name
	Public ReadOnly Property ZoneName() As String
		Get
			Return _zone.Name

		End Get
	End Property

	' Get property for Gross Floor Area  for selected zone
	Public ReadOnly Property GrossFloorAreaText() As String
		Get
			Return _AreaTemplate.ValueText(_zone.Rooms.TotalGrossArea)
		End Get
	End Property

	' Get property for Floor Area  for selected zone
	Public ReadOnly Property FloorAreaText() As String
		Get
			Return _AreaTemplate.ValueText(_zone.Rooms.TotalArea)
		End Get
	End Property

	' Get property for Heated Area for selected zone
	Public ReadOnly Property HeatedAreaText() As String
		Get
			Return _AreaTemplate.ValueText(_zone.Rooms.TotalHeatedArea)
		End Get
	End Property
	' Get property for panel construction text for selected zone
	Public ReadOnly Property ConstructionText() As String
		Get
			Return _zone.Rooms.RadiantHeatingAreas().ShortPanelTypesText

		End Get
	End Property

	' Get property for Heating Types text for selected zone
	Public ReadOnly Property HeatingTypesText() As String
		Get
			Return _zone.Rooms.HeatingTypesText()

		End Get
	End Property
	' Get Property for Radiant Heating Circuits
	Public ReadOnly Property RHCircuitText() As String
		Get
			' The integer count is converted implicitly to text, so 12 circuits become "12" with
			' no unit.
			Return _circuits.Count
		End Get
	End Property

	' Get property for Total Tubing
	Public ReadOnly Property TotalTubingText() As String
		Get
			Return _CircuitLengthTemplate.ValueText(_circuits.TotalLength)
		End Get

	End Property

	' Get property for number of manifolds serving the zone
	Public ReadOnly Property ManifoldsText() As String
		Get
			' Counts the manifolds reached through the circuits, not manifolds linked to the zone
			' itself.
			Return _circuits.Manifolds.Count
		End Get
	End Property

	' Get property for Zone Flow Rate
	Public ReadOnly Property FlowRateText() As String
		Get
			Return _FlowrateTemplate.ValueText(_circuits.TotalFlow)
		End Get
	End Property
	' Get property for Zone Head Loss
	Public ReadOnly Property HeadlossText() As String
		Get
			' A missing head loss is shown as "unknown" instead of being passed to the template.
			If _circuits.MaxHeadLoss Is Nothing Then
				Return "unknown"
			Else
				Return _HeadlossTemplate.ValueText(_circuits.MaxHeadLoss)
			End If

		End Get
	End Property

	' Get property for total Room Heating Load 
	Public ReadOnly Property RoomHeatingLoadText As String
		Get
			' The check reads the application's current document, not the zone, so a zone shows
			' "-" whenever no supply in that document has heating enabled.
			If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
				Return HeatLoadTemplate.ValueText(_zone.Rooms.TotalRadiantLoad)
			Else
				Return "-"
			End If

		End Get
	End Property

	' Get property for total Room Cooling Load 
	Public ReadOnly Property RoomCoolingLoadText As String
		Get
			If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
				Return HeatLoadTemplate.ValueText(_zone.Rooms.Cooling_TotalRadiantLoad)
			Else
				Return "-"
			End If

		End Get
	End Property

	' Get property for total Room Heating/Cooling Load 
	Public ReadOnly Property RoomHeatCoolLoadText As String
		Get
			' Joins the heating and cooling texts in that order for combined heating and cooling
			' columns; either part may be "-".
			Return ReportFunctions.PadValues(RoomHeatingLoadText, RoomCoolingLoadText, 6)
		End Get
	End Property
	' Get property for Total Heating Supplemental Load 
	Public ReadOnly Property HeatingSupplementalLoadText As String
		Get
			Return HeatLoadTemplate.ValueText(_zone.Rooms.TotalSupplemental)
		End Get
	End Property

	' Get property for Total Cooling Supplemental Load 
	Public ReadOnly Property CoolingSupplementalLoadText As String
		Get
			Return HeatLoadTemplate.ValueText(_zone.Rooms.Cooling_TotalSupplemental)
		End Get
	End Property
	' Get property for Total Heating/Cooling Supplemental Load 
	Public ReadOnly Property HeatCoolSupplementalText As String
		Get
			Return ReportFunctions.PadValues(HeatingSupplementalLoadText, CoolingSupplementalLoadText, 6)
		End Get
	End Property

	' Get property for Total Heating Load 
	Public ReadOnly Property HeatingTotalLoadText As String
		Get
			' Radiant and supplemental loads are added before formatting, so 1200 and 300 are
			' shown as one value of 1500 with a single rounding.
			Return HeatLoadTemplate.ValueText(_zone.Rooms.TotalRadiantLoad + _zone.Rooms.TotalSupplemental)
		End Get
	End Property
	' Get property for Total Cooling Load 
	Public ReadOnly Property CoolingTotalLoadText As String
		Get
			Return HeatLoadTemplate.ValueText(_zone.Rooms.Cooling_TotalRadiantLoad + _zone.Rooms.Cooling_TotalSupplemental)
		End Get
	End Property
	' Get property for Total Heating/Cooling Load 
	Public ReadOnly Property HeatCoolTotalLoadText As String
		Get
			Return ReportFunctions.PadValues(HeatingTotalLoadText, CoolingTotalLoadText, 6)
		End Get
	End Property

End Class


''' <summary>
''' The module is Friend, so this caption is visible only within this assembly.
''' </summary>
Friend Module SpreadSheetFieldConstants
	''' <summary>
	''' Holds the column caption text used for circuit head loss in spreadsheet grids.
	''' </summary>
	Public ReadOnly Property GridHeadLoss As String = "Circuit Head Loss"
End Module
