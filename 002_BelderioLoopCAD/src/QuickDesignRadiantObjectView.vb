' Wraps one radiant area, either a room or a snow-melt area, so that a quick-design editing view
' can read and edit it through a single flat set of properties. Almost every member tests
' IsSnowMelt or IsRoom and then reads or writes the matching Room or SnowMeltArea members, its
' floor or snow-melt panel, its layout settings, or its quick-design manifold. Many members return
' an empty string, Nothing or zero when the area has no floorplan drawing or is not radiant
' conditioned. Text members format values through the application's measure templates and, when
' any water temperature supply has cooling enabled, add a " / " and the cooling value after the
' heating value. Setters write straight to the wrapped objects; only Name (through BeginEdit and
' CommitEdit) and ManualCoolingLoss open a document transaction themselves.
Imports Belderio.Library

Imports Belderio.EnumHelper
Imports Belderio.UI

Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.LoopCAD.LoopLayout

Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities

Public Class QuickDesignRadiantObjectView
	''' <summary>
	''' The wrapped area, set once by the constructor; every property reads it again on each call,
	''' so the view always shows the area's current state.
	''' </summary>
	Private iradiantArea As IRadiantArea
	Sub New(area As IRadiantArea)
		iradiantArea = area
	End Sub

	Public Sub BeginEdit()
		' Cast up front so that an area which is not a CADObjectBase fails before the transaction
		' is opened.
		Dim aCADObjectBase As CADObjectBase = CType(iradiantArea, CADObjectBase)
		' The transaction is opened before OpenForWrite so the write is recorded inside it; it is
		' tagged with the ID of the main form's current view.
		iradiantArea.Document.BeginTransaction("Edit Panel Settings", App.AW.MainForm.CurrentView.ID)
		aCADObjectBase.OpenForWrite()
	End Sub

	Public Sub CommitEdit()
		' Closes the transaction opened by BeginEdit, so each BeginEdit call needs a matching
		' CommitEdit.
		iradiantArea.Document.CommitTransactionNoEvents()
	End Sub

	Public ReadOnly Property Floorplan As FloorplanDrawing
		Get
			' Nothing when the area has no drawing; many members below use this as their guard
			' before reading design results.
			Return CType(iradiantArea.Drawing, FloorplanDrawing)
		End Get
	End Property

	Public ReadOnly Property IsSnowMelt As Boolean
		Get
			Dim isSM As Boolean = TypeOf iradiantArea Is SnowMeltArea
			Return (isSM)
		End Get
	End Property

	Public ReadOnly Property IsRoom As Boolean
		Get
			' True for any area that is not a SnowMeltArea, so the Room cast assumes that every
			' other IRadiantArea is a Room.
			Return Not IsSnowMelt
		End Get
	End Property

	Public ReadOnly Property SourceObject() As IRadiantArea
		Get
			Return iradiantArea
		End Get
	End Property

	Public ReadOnly Property Room As Room
		Get
			If IsSnowMelt Then Return Nothing
			Return CType(iradiantArea, Room)
		End Get
	End Property

	Public ReadOnly Property SnowMelt As SnowMeltArea
		Get
			If IsSnowMelt Then
				Return CType(iradiantArea, SnowMeltArea)
			Else
				Return Nothing
			End If
		End Get
	End Property
	Public ReadOnly Property IsHeated As Boolean
		Get
			' Snow-melt areas are always treated as heated; for rooms the room's own flag decides.
			Return If(IsSnowMelt, True, Room.IsHeated)
		End Get
	End Property

	Public Property Name As String
		Get
			Return iradiantArea.Name
		End Get
		Set(value As String)
			' The Name setter opens and commits its own transaction around the single write.
			BeginEdit()
			iradiantArea.Name = value
			CommitEdit()
		End Set
	End Property

	Public ReadOnly Property FloorplanName As String
		Get
			Return Floorplan.Name
		End Get
	End Property

	Public ReadOnly Property Area As Measure(Of UnitArea)
		Get
			If IsRoom Then
				' Rooms report interior area; snow-melt areas report their own Area.
				Return Room.InteriorArea
			Else
				Return iradiantArea.Area
			End If
		End Get
	End Property

	Public ReadOnly Property HeatedArea As Measure(Of UnitArea)
		Get
			If IsRoom Then
				Return Room.FloorRadiantPanel.HeatedArea
			Else
				Return SnowMelt.HeatedArea
			End If
		End Get
	End Property

	Public ReadOnly Property Heating_PeakOutput As Measure(Of UnitPower)
		Get
			Dim aPeakOutput As Measure(Of UnitPower)

			If IsRoom Then
				If Room.FloorRadiantPanel.Heating_QDActualUnitOutput IsNot Nothing Then
					' Peak output is heated area times actual unit output, e.g. 200 ft² at 25
					' Btu/h·ft² gives 5000 Btu/h; when no unit output has been computed the result
					' is zero instead of Nothing.
					aPeakOutput = HeatedArea * Room.FloorRadiantPanel.Heating_QDActualUnitOutput
				Else
					aPeakOutput = UnitPower.Zero
				End If
			Else
				' Snow-melt areas have no peak output here, so callers must allow for Nothing.
				Return Nothing
			End If
			Return aPeakOutput
		End Get
	End Property

	Public ReadOnly Property Cooling_PeakOutput As Measure(Of UnitPower)
		Get
			Dim aPeakOutput As Measure(Of UnitPower)

			If IsRoom Then
				If Room.FloorRadiantPanel.Cooling_QDActualUnitOutput IsNot Nothing Then
					' Same calculation as the heating peak, but with the cooling unit output over
					' the same heated area.
					aPeakOutput = HeatedArea * Room.FloorRadiantPanel.Cooling_QDActualUnitOutput
				Else
					aPeakOutput = UnitPower.Zero
				End If
			Else
				Return Nothing
			End If
			Return aPeakOutput
		End Get
	End Property

	Public Property HeatLossUnit As Measure(Of UnitPowerFlux)
		Get
			' With no floorplan the unit load is reported as zero.
			If Floorplan Is Nothing Then Return UnitPowerFlux.Zero
			If IsRoom Then
				Return Room.HeatingUnitLoad
			ElseIf IsSnowMelt Then
				Return SnowMelt.UnitLoad
			End If
			Return Nothing
		End Get
		Set(value As Measure(Of UnitPowerFlux))
			If IsRoom Then
				' Entering a per-area value puts the room into manual heat loss with total mode
				' off, so the value stays a unit load; compare the HeatLoss setter, which stores
				' the same field but turns total mode on.
				Room.IsManualHeatloss = True
				Room.IsManualHeatlossTotalMode = False
				Room.ManualUnitHeatLoss = value
			End If
			If IsSnowMelt Then
				' For snow melt the user value takes over from the calculated unit load.
				SnowMelt.IsUserUnitLoad = True
				SnowMelt.UserUnitLoad = value
			End If
		End Set
	End Property

	Public Property HeatLoss As Measure(Of UnitPower)
		Get
			If Floorplan Is Nothing Then Return Nothing
			If IsRoom Then
				Return Room.Heatloss
			Else
				Return SnowMelt.SnowMeltLoad
			End If
		End Get
		Set(value As Measure(Of UnitPower))
			' Nothing, zero and negative totals are ignored, as is any value when the area has no
			' floorplan.
			If (Floorplan IsNot Nothing) And (value IsNot Nothing) AndAlso (value.RawValue > 0) Then
				If IsRoom Then
					Room.IsManualHeatloss = True
					Room.IsManualHeatlossTotalMode = True
					' The total is turned into a per-area load over interior area, e.g. 6000 Btu/h
					' over 300 ft² stores 20 Btu/h·ft², and total mode marks that the user entered
					' a total.
					Room.ManualUnitHeatLoss = value / Area
				End If
				If IsSnowMelt Then
					SnowMelt.IsUserUnitLoad = True
					' A snow-melt area with zero area keeps its user unit load flag set but gets
					' no new value, which avoids dividing by zero.
					If SnowMelt.Area > UnitArea.Zero Then
						SnowMelt.UserUnitLoad = value / SnowMelt.Area
					End If
				End If
			End If
		End Set
	End Property


	Public Property HeatLossText As String
		Get
			Dim aText As String = ""
			If HeatLoss IsNot Nothing Then
				' The getter formats with the display template, while the setter parses with the
				' input template.
				aText = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(HeatLoss)
			End If
			Return aText
		End Get
		Set(value As String)
			' An empty string leaves the heat loss unchanged; any other text is parsed and routed
			' through the HeatLoss setter with its checks.
			If value <> String.Empty Then
				HeatLoss = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(value)
			End If

		End Set
	End Property

	Public ReadOnly Property BackLoss As String
		Get
			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Dim aCooling As String = String.Empty
					' The cooling backloss is added only when the document has at least one supply
					' with cooling enabled, giving text in the form "heating / cooling".
					If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
						aCooling = " / " + App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(Room.FloorRadiantPanel.Cooling_TotalBackloss)
					End If
					Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.FloorRadiantPanel.Heating_TotalBackloss) + aCooling
				ElseIf IsSnowMelt Then
					Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(SnowMelt.Backloss)
				Else
					Return String.Empty
				End If
			Else
				Return String.Empty
			End If

		End Get
	End Property

	Public ReadOnly Property RecoveredBackloss As String
		Get
			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Dim aCooling As String = String.Empty
					If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
						aCooling = " / " + App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(Room.FloorRadiantPanel.Cooling_RecoveredBackloss)
					End If
					If IsHeated Then ' Heating
						Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(Room.FloorRadiantPanel.Heating_RecoveredBackloss) + aCooling
					Else
						' Rooms that are not heated show "0" for the heating part but still show
						' the cooling part.
						Return "0" + aCooling
					End If
				Else
					' Snow-melt areas and areas with no floorplan show "0" here, not an empty
					' string.
					Return "0"
				End If
			Else
				Return "0"
			End If

		End Get
	End Property

	Public Property NumCircuits As Integer
		Get
			' For Integer, Nothing is 0, so an area that is not radiant conditioned reports zero
			' circuits.
			If iradiantArea.IsRadiantConditioned Then
				Return iradiantArea.LayoutSettings.NumCircuits
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			' A positive count fixes the circuit count and turns off auto calculation; zero or a
			' negative value turns auto calculation back on and leaves the stored count as it was.
			If value > 0 Then
				iradiantArea.LayoutSettings.NumCircuits = value
				iradiantArea.LayoutSettings.AutoCalculateNumCircuits = False
			Else
				iradiantArea.LayoutSettings.AutoCalculateNumCircuits = True
			End If
		End Set
	End Property

	Public Property Spacing As Measure(Of UnitLength)
		Get
			If Floorplan IsNot Nothing Then
				' Reading the spacing also copies the layout spacing into the panel's
				' DefaultSpacing, so the two stay in step whenever the value is shown.
				If IsRoom Then Room.FloorRadiantPanel.RadiantPanel.DefaultSpacing = iradiantArea.LayoutSettings.Spacing
				If IsSnowMelt Then SnowMelt.SnowMeltPanel.RadiantPanel.DefaultSpacing = iradiantArea.LayoutSettings.Spacing
				Return iradiantArea.LayoutSettings.Spacing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Measure(Of UnitLength))
			iradiantArea.LayoutSettings.Spacing = value
			If IsRoom Then
				Room.FloorRadiantPanel.RadiantPanel.DefaultSpacing = iradiantArea.LayoutSettings.Spacing
				' A single spacing value replaces any multiple-spacing setup on a room; snow-melt
				' areas keep theirs.
				Room.QuickDesignMultiSpacing = Nothing  ' setting the default tube spacing in the layout automatically clears any multiple settings
			End If
			If IsSnowMelt Then
				SnowMelt.SnowMeltPanel.RadiantPanel.DefaultSpacing = iradiantArea.LayoutSettings.Spacing
			End If
		End Set
	End Property

	Public Property MultiSpacing As MultipleSpacingSettings
		Get

			' Both room and snow-melt areas must implement IQuickDrawingDesignPanelInfo, otherwise
			' this cast throws.
			Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(iradiantArea, IQuickDrawingDesignPanelInfo)
			Return areaInfo.MultiSpacing
		End Get
		Set(value As MultipleSpacingSettings)
			If IsRoom Then
				Room.QuickDesignMultiSpacing = value
			End If
			If IsSnowMelt Then
				SnowMelt.QuickDesignMultiSpacing = value
			End If
		End Set
	End Property

	Public Property SpacingText As String
		Get
			If iradiantArea.IsRadiantConditioned Then
				If Floorplan Is Nothing Then
					Return Nothing
				Else
					Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(iradiantArea, IQuickDrawingDesignPanelInfo)
					If areaInfo.MultiSpacing IsNot Nothing Then
						' When multiple spacings are set they take priority over the single
						' Spacing value in the displayed text.
						Return areaInfo.MultiSpacing.ToString(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
					Else
						Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Format(Spacing)
					End If
				End If
			Else
				Return String.Empty
			End If
		End Get
		Set(value As String)
			If value = String.Empty Then
				' Clearing the text resets the spacing to the panel's current default through the
				' Spacing setter, which for rooms also clears multiple spacing.
				Me.Spacing = iradiantArea.RadiantPanel.RadiantPanel.DefaultSpacing
			Else
				Dim aSpacing As Measure(Of UnitLength) = Nothing
				' Text equal to what is already shown is skipped, so writing back unchanged text
				' does not clear a room's multiple-spacing setup.
				If (Floorplan IsNot Nothing) AndAlso (value <> Me.SpacingText) Then
					If LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Validate(value) Then
						If LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.TryParse(value, aSpacing) Then
							Me.Spacing = aSpacing
						Else
							' Text that fails validation or fails to parse raises
							' ArgumentOutOfRangeException carrying the template's validation text
							' for the caller to show.
							Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValidationText)
						End If
					Else
						Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValidationText)
					End If
				End If
			End If
		End Set
	End Property

	Public Property LeaderLengthText As String
		Get
			Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.Format(LeaderLength)
		End Get
		Set(value As String)
			Dim rs As Measure(Of UnitLength) = Nothing

			' Blank or whitespace-only text clears the leader length; text that cannot be parsed
			' is ignored without error.
			If Trim(value) = String.Empty Then
				LeaderLength = Nothing
			Else
				If LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.TryParse(value, rs) Then
					LeaderLength = rs
				End If
			End If
		End Set
	End Property

	Public Property LeaderLength As Measure(Of UnitLength)
		Get
			' Leader length is reported only for radiant-conditioned areas; the setter does not
			' check this flag.
			If Not iradiantArea.IsRadiantConditioned Then Return Nothing
			If IsRoom Then
				Return Room.QuickDesignLeaderLength
			ElseIf IsSnowMelt Then
				Return SnowMelt.QuickDesignLeaderLength
			Else
				Return Nothing
			End If
		End Get
		Set(value As Measure(Of UnitLength))
			If IsRoom Then
				Room.QuickDesignLeaderLength = value
			End If
			If IsSnowMelt Then
				SnowMelt.QuickDesignLeaderLength = value
			End If
		End Set
	End Property

	Public Property CircuitLength As Measure(Of UnitLength)
		Get
			' The circuit length comes from the area's quick-design panel information, not from a
			' stored value.
			If Me.iradiantArea.IsRadiantConditioned Then
				Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(Me.iradiantArea, IQuickDrawingDesignPanelInfo)
				Return areaInfo.CircuitLength
			Else
				Return Nothing
			End If

		End Get
		Set(value As Measure(Of UnitLength))
			If Me.iradiantArea.IsRadiantConditioned Then
				' Setting a circuit length does not store it; it works out how many circuits of
				' that length cover the available area and fixes that count. Any exception inside
				' this block is caught and discarded, so callers get no error.
				Try
					Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(Me.iradiantArea, IQuickDrawingDesignPanelInfo)
					' This factor is fixed at 1, so it leaves the area unchanged in the formula
					' below.
					Dim radiantVeinRayon As Double = 1
					Dim availableArea As Measure(Of UnitArea) = areaInfo.AvailableCircuitArea
					' Leaders run out and back, so two leader lengths are taken off before
					' dividing the area, e.g. 300 ft with 10 ft leaders leaves 280 ft.
					Dim effectiveCLAvailableInSpace As Measure(Of UnitLength) = value - (2 * areaInfo.LeaderLength)
					' If the leaders use up the whole length, the circuit count is left unchanged.
					If effectiveCLAvailableInSpace > UnitLength.Zero Then
						' Circuit count is area divided by in-space length and spacing, e.g. 1000
						' ft² / 280 ft / 0.75 ft ≈ 4.76.
						Dim ddraw As Double = (((availableArea * radiantVeinRayon) / effectiveCLAvailableInSpace) / Me.iradiantArea.LayoutSettings.Spacing).DimensionlessValue
						Dim numCircuits As Integer
						' The count is rounded up so circuits do not exceed the requested length,
						' e.g. 4.76 becomes 5; a fraction of 0.001 or less is treated as rounding
						' noise, so 4.0005 stays 4.
						If ddraw - Int(ddraw) > 0.001 Then
							numCircuits = CInt(Int(ddraw) + 1)
						Else
							numCircuits = CInt(Int(ddraw))
						End If
						' At least one circuit is always set, even when the area is zero.
						numCircuits = Math.Max(1, numCircuits)
						Me.iradiantArea.LayoutSettings.NumCircuits = numCircuits
						Me.iradiantArea.LayoutSettings.AutoCalculateNumCircuits = False
					End If
				Catch ex As Exception

				End Try
			End If
		End Set
	End Property

	Public ReadOnly Property BacklossMode As BackLossMode
		Get
			If IsRoom Then
				Return Room.BacklossMode
			ElseIf IsSnowMelt Then
				Return SnowMelt.BacklossMode
			Else
				' Every area is either a room or snow melt, so this fallback is only reached if
				' those checks change.
				Return BackLossMode.Calculated
			End If
		End Get
	End Property

	'====Crude hack to allow enter as percent for a RoomFloorRadiantPanel. Was first implemented on a room floor radiant panel to allow entry as a percent of the Available Output. 
	Public Property BackLossPercent As Double
		Get

			Dim aBackLossPercent As Double
			If IsRoom Then
				' Rooms without radiant heating report 0 whatever their mode.
				If Not Room.IsRadiantHeating Then
					aBackLossPercent = 0
				ElseIf Room.BacklossMode = BackLossMode.Percent Then
					' In Percent mode the stored percentage is returned as entered.
					aBackLossPercent = Room.BacklossPercent
				Else
					If FloorHeatingPanel.Heating_RequiredPanelOutput > UnitPower.Zero Then
						' In other modes the percentage is derived, e.g. 500 Btu/h total backloss
						' over 5000 Btu/h required output gives 10; a zero required output gives 0
						' to avoid dividing by zero.
						aBackLossPercent = (FloorHeatingPanel.Heating_TotalBackloss / FloorHeatingPanel.Heating_RequiredPanelOutput).DimensionlessValue * 100
					Else
						aBackLossPercent = 0
					End If
				End If
			ElseIf IsSnowMelt Then
				If SnowMelt.SnowMeltLoad > UnitPower.Zero Then
					' Snow-melt percentage is backloss over snow-melt load, with 0 when the load
					' is zero.
					aBackLossPercent = (SnowMelt.Backloss / SnowMelt.SnowMeltLoad).DimensionlessValue * 100
				Else
					aBackLossPercent = 0
				End If
			End If
			Return aBackLossPercent
		End Get
		Set(value As Double)
			' The value is stored only while the area is in Percent mode; in any other mode it is
			' ignored, because the getter then derives the percentage.
			If IsRoom AndAlso Room.BacklossMode = BackLossMode.Percent Then
				Room.BacklossPercent = value
			End If
			If IsSnowMelt AndAlso SnowMelt.BacklossMode = BackLossMode.Percent Then
				SnowMelt.ManualBacklossPercent = value
			End If
		End Set
	End Property

	Public Property CoolingBackLossPercent As Double
		Get

			Dim aBackLossPercent As Double
			If IsRoom Then
				' Mirrors BackLossPercent using the room's cooling mode, cooling percentage and
				' cooling panel results.
				If Not Room.IsRadiantCooling Then
					aBackLossPercent = 0
				ElseIf Room.Cooling_BacklossMode = BackLossMode.Percent Then
					aBackLossPercent = Room.Cooling_BacklossPercent
				Else
					If FloorHeatingPanel.Cooling_RequiredPanelOutput > UnitPower.Zero Then
						aBackLossPercent = (FloorHeatingPanel.Cooling_TotalBackloss / FloorHeatingPanel.Cooling_RequiredPanelOutput).DimensionlessValue * 100
					Else
						aBackLossPercent = 0
					End If
				End If
			ElseIf IsSnowMelt Then
				' Snow-melt areas have no cooling backloss, so they always report 0.
				aBackLossPercent = 0
			End If
			Return aBackLossPercent
		End Get
		Set(value As Double)
			' Only rooms in cooling Percent mode accept the value.
			If IsRoom AndAlso Room.Cooling_BacklossMode = BackLossMode.Percent Then
				Room.Cooling_BacklossPercent = value
			End If
			If Not IsSnowMelt Then
			End If
		End Set
	End Property

	Public ReadOnly Property SurfaceTemperature As String
		Get
			If Not iradiantArea.IsRadiantConditioned Then Return String.Empty

			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Dim aCooling As String = String.Empty
					If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
						' The cooling part shows the average cooling surface temperature.
						aCooling = " / " + App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(Room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
					End If
					If Room.IsRadiantHeating Then
						' Heating shows the required surface temperature; SurfacePeakTemperature
						' below shows the actual one instead. A room that is not radiantly heated
						' shows "-" for the heating part.
						Return App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(Room.FloorRadiantPanel.Heating_RequiredSurfaceTemp) + aCooling
					Else
						Return "-" + aCooling
					End If
				ElseIf IsSnowMelt Then
					Return String.Empty
				Else
					Return String.Empty
				End If
			Else
				Return String.Empty
			End If

		End Get
	End Property

	Public ReadOnly Property SurfaceTemperaturePeak As String
		Get
			If Not iradiantArea.IsRadiantConditioned Then Return String.Empty

			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Dim aCooling As String = String.Empty
					If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
						' The cooling part is the same average cooling surface temperature used by
						' SurfaceTemperature.
						aCooling = " / " + App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(Room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
					End If
					If Room.IsRadiantHeating Then
						Return App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(Room.FloorRadiantPanel.Heating_ActualSurfaceTemp) + aCooling
					Else
						Return "-" + aCooling
					End If
				ElseIf IsSnowMelt Then
					Return String.Empty
				Else
					Return String.Empty
				End If
			Else
				Return String.Empty
			End If

		End Get
	End Property

	Public ReadOnly Property RequiredSupplyWaterTemp As String
		Get
			If Floorplan IsNot Nothing Then
				' With a floorplan, an area that is not radiant conditioned returns Nothing here,
				' while the other cases fall through to an empty string.
				If Not iradiantArea.IsRadiantConditioned Then Return Nothing
				If IsRoom Then
					Dim aCooling As String = String.Empty
					If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
						aCooling = " / " + App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(Room.FloorRadiantPanel.Cooling_RequiredWaterTemperature)
					End If
					If Room.IsRadiantHeating Then
						Return App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(Room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp) + aCooling
					Else
						Return "-" + aCooling
					End If
				ElseIf IsSnowMelt Then
					' Snow-melt areas show their panel's required supply temperature with no
					' cooling part.
					Return App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueText(SnowMelt.SnowMeltPanel.RequiredSupplyWaterTemp)
				End If
			End If
			Return String.Empty
		End Get
	End Property

	Public ReadOnly Property WaterTempSupply As WaterTemperatureSupply
		Get

			' The supply is taken from the area's quick-design manifold, so an area without a
			' manifold has none.
			If QuickDesignManifold IsNot Nothing Then
				Return QuickDesignManifold.WaterTemperatureSupply
			End If
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property ActualTemperature As Measure(Of UnitTemperature)
		Get
			If WaterTempSupply IsNot Nothing Then
				Return WaterTempSupply.Heating_Temperature
			Else
				' With no supply, zero in the UnitTemperature.Fahernheit unit is returned instead
				' of Nothing.
				Return 0 * UnitTemperature.Fahernheit
			End If
		End Get
	End Property

	Public ReadOnly Property SupplementalHeat As String
		Get
			' Unlike most text members this one does not check for a floorplan; snow-melt areas
			' always show "0".
			If Not iradiantArea.IsRadiantConditioned Then Return String.Empty
			If IsRoom Then
				Dim aCooling As String = String.Empty
				If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
					aCooling = " / " + App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.Cooling_Supplemental)
				End If
				Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Room.SupplementalHeat) + aCooling
			Else
				Return "0"
			End If
		End Get
	End Property

	Public ReadOnly Property ActualDeltaT_CombinedCooling As String
		Get
			If Not Me.iradiantArea.IsRadiantConditioned Then Return String.Empty
			If Me.Floorplan IsNot Nothing Then
				Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(iradiantArea, IQuickDrawingDesignPanelInfo)
				If IsRoom Then
					Dim aCooling As String = String.Empty
					If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
						If Room.IsRadiantCooling Then
							' The cooling part is added only when cooling is enabled in the
							' document, and it shows "-" for rooms that are not radiantly cooled.
							aCooling = " / " + LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.ValueText(areaInfo.Cooling_ActualDeltaT)
						Else
							aCooling = " / - "
						End If
					End If
					If Room.IsRadiantHeating Then
						Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(areaInfo.Heating_ActualDeltaT) + aCooling
					Else
						Return "-" + aCooling
					End If
				Else
					' Snow-melt areas show only the heating delta T.
					Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(areaInfo.Heating_ActualDeltaT)
				End If
			Else
				Return String.Empty
			End If
		End Get
	End Property

	Public ReadOnly Property ActualDeltaT As Measure(Of UnitTemperatureDiff)
		Get
			' Returns a value only for radiant-heated areas that are placed on a floorplan.
			If iradiantArea.IsRadiantHeating = False Then Return Nothing
			If Floorplan IsNot Nothing Then
				Dim aQuickDesignPanelInfo As IQuickDrawingDesignPanelInfo = CType(iradiantArea, IQuickDrawingDesignPanelInfo)
				Return aQuickDesignPanelInfo.Heating_ActualDeltaT
			End If
			Return Nothing
		End Get
	End Property

	Public ReadOnly Property ActualSupplyTemp As String
		Get
			Dim aString As String = String.Empty
			If Not iradiantArea.IsRadiantConditioned Then Return aString
			If QuickDesignManifold IsNot Nothing Then
				' At least one manifold supply temperature must be set, otherwise the result is
				' empty.
				If (QuickDesignManifold.Cooling_SupplyTemperature IsNot Nothing) Or (QuickDesignManifold.Heating_SupplyTemperature IsNot Nothing) Then
					Dim aCooling As String = String.Empty
					' Room manifolds build "heating / cooling" text, showing "-" for a missing
					' temperature or a mode the room does not use; snow-melt manifolds show only
					' the heating supply.
					If Not QuickDesignManifold.IsSnowMelt Then
						If QuickDesignManifold.Cooling_SupplyTemperature IsNot Nothing Then
							If Room.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
								If Room.IsRadiantCooling Then
									aCooling = " / " + LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(QuickDesignManifold.Cooling_SupplyTemperature)
								Else
									aCooling = " / - "
								End If
							End If
						Else
							aCooling = " / - "
						End If

						If QuickDesignManifold.Heating_SupplyTemperature IsNot Nothing Then
							If Room.IsRadiantHeating Then
								Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(QuickDesignManifold.Heating_SupplyTemperature) + aCooling
							Else
								Return "-" + aCooling
							End If
						Else
							Return "-" + aCooling
						End If
					Else
						If QuickDesignManifold.Heating_SupplyTemperature IsNot Nothing Then
							Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(QuickDesignManifold.Heating_SupplyTemperature)
						Else
							Return String.Empty
						End If
					End If
				Else
					Return String.Empty
				End If

			End If
			Return String.Empty
		End Get
	End Property


	Public ReadOnly Property FlowRate As Measure(Of UnitVolumetricFlowRate)
		Get
			If Not iradiantArea.IsRadiantConditioned Then Return Nothing
			If Floorplan IsNot Nothing Then
				Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(iradiantArea, IQuickDrawingDesignPanelInfo)
				' Total flow and, further down, maximum circuit head loss come from the area's
				' quick-design panel information.
				Return areaInfo.TotalFlowRate
			Else
				Return Nothing
			End If

		End Get
	End Property

	Private Property QuickDesignManifold As Manifold
		Get
			' Private, so the manifold is exposed only through ManifoldID, WaterTempSupply and
			' ActualSupplyTemp.
			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Return Room.QuickDesignManifold
				ElseIf IsSnowMelt Then
					Return SnowMelt.QuickDesignManifold
				End If
			End If
			Return Nothing
		End Get
		Set(value As Manifold)
			If IsRoom Then
				Room.QuickDesignManifold = value
			End If
			If IsSnowMelt Then
				SnowMelt.QuickDesignManifold = value
			End If
		End Set
	End Property

	Public Property ManifoldID As String
		Get
			If Floorplan IsNot Nothing Then
				If QuickDesignManifold IsNot Nothing Then
					Return QuickDesignManifold.Name
				End If
			End If
			Return String.Empty
		End Get
		Set(value As String)
			If Floorplan IsNot Nothing Then
				' The manifold is looked up by name among the document's radiant manifolds; the
				' setter does nothing when the area has no floorplan.
				QuickDesignManifold = Floorplan.Document.RadiantHeatingSystem.Manifolds.FindByName(value)
			End If
		End Set
	End Property

	Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
		Get
			If Not iradiantArea.IsRadiantConditioned Then Return Nothing
			If Floorplan IsNot Nothing Then
				Dim areaInfo As IQuickDrawingDesignPanelInfo = CType(iradiantArea, IQuickDrawingDesignPanelInfo)
				Return areaInfo.MaxCircuitHeadloss
			Else
				Return Nothing
			End If

		End Get
	End Property

	Public Property FloorCovering As Measure(Of UnitRValue)
		Get
			If Floorplan IsNot Nothing Then
				If IsRoom Then
					' Floor covering applies only to rooms; snow-melt areas report Nothing and
					' ignore writes.
					Return Room.FloorCovering.Rv
				End If
			End If
			Return Nothing
		End Get
		Set(value As Measure(Of UnitRValue))
			If IsRoom Then
				' The R-value is wrapped in a new BuildingRv rather than changing the room's
				' existing covering.
				Room.FloorCovering = New BuildingRv(value)
			End If
		End Set
	End Property


	Public ReadOnly Property PanelTypeText As String
		Get
			If Not iradiantArea.IsRadiantConditioned Then Return String.Empty
			If Floorplan IsNot Nothing Then
				' Shows the name of the panel structure of the area's radiant panel.
				Return RadiantPanel.PanelStructure.Name
			End If
			Return ""
		End Get
	End Property

	Public Property TubetypeText As String
		Get
			If Not iradiantArea.IsRadiantConditioned Then Return String.Empty
			If TubeType IsNot Nothing Then
				Return TubeType.Text
			End If
			' "N/A" shows that no tube type was found for the stored ID.
			Return "N/A"
		End Get
		Set(value As String)
			If Floorplan IsNot Nothing Then
				If value <> String.Empty Then
					' The provider's tube types are searched in order by display text and the
					' first match wins; text that matches none leaves the stored ID unchanged.
					For Each atube In LoopCADAddOnBase.RadiantProvider.TubeTypes
						If atube.Text = value Then
							DefaultTubeTypeID = atube.ID
							Exit For
						End If
					Next
				Else
					' Empty text clears the tube type ID.
					DefaultTubeTypeID = String.Empty
				End If
			End If
		End Set
	End Property

	Private Property DefaultTubeTypeID As String
		Get
			If IsRoom Then
				' The tube type is stored as an ID on the room's floor panel or the snow-melt
				' panel, not on the area itself.
				Return Room.FloorRadiantPanel.ActualTubeTypeID
			ElseIf IsSnowMelt Then
				Return SnowMelt.SnowMeltPanel.ActualTubeTypeID
			End If
			Return String.Empty
		End Get
		Set(value As String)
			If IsRoom Then
				Room.FloorRadiantPanel.ActualTubeTypeID = value
			End If
			If IsSnowMelt Then
				SnowMelt.SnowMeltPanel.ActualTubeTypeID = value
			End If
		End Set
	End Property

	Public Property TubeType As TubeType
		Get
			If Floorplan IsNot Nothing Then
				' Resolves the stored ID through the provider; with no floorplan this returns
				' Nothing.
				Return LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(DefaultTubeTypeID)
			End If
			Return Nothing
		End Get
		Set(value As TubeType)
			If value IsNot Nothing Then
				DefaultTubeTypeID = value.ID
			Else
				DefaultTubeTypeID = String.Empty
			End If
		End Set
	End Property

	Public ReadOnly Property StructureType As FloorplanStructureType
		Get
			If IsRoom Then
				Return Room.StructureType
			Else
				' Snow-melt areas report FloorOverGrade, because only rooms have their own
				' structure type.
				Return FloorplanStructureType.FloorOverGrade
			End If
		End Get
	End Property

	Public Property Zone As Integer
		Get
			If IsRoom Then
				' Zone numbers of zero or below, and every snow-melt area, read as 0, because
				' Nothing is 0 for Integer.
				If Room.ZoneNumber > 0 Then
					Return Room.ZoneNumber
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Integer)
			If IsRoom Then
				Room.ZoneNumber = value
			End If
		End Set
	End Property

	Public ReadOnly Property RadiantPanel As RadiantPanel
		Get
			' Returns the inner RadiantPanel of the area's radiant panel wrapper; PanelTypeText
			' reads it.
			Return iradiantArea.RadiantPanel.RadiantPanel
		End Get
	End Property

	Public ReadOnly Property FloorHeatingPanel As RoomFloorRadiantPanel
		Get
			If IsRoom Then
				' Nothing for snow-melt areas, so the room branches of the backloss percent
				' getters are the only callers here.
				Return Room.FloorRadiantPanel
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Property ManualCoolingLoss As Measure(Of UnitPower)
		Get
			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Return Room.ManualCoolingLossTotal
				Else
					Return Nothing
				End If
			Else
				' No floorplan gives zero, while a snow-melt area with a floorplan gives Nothing.
				Return UnitPower.Zero
			End If
		End Get
		Set(value As Measure(Of UnitPower))
			If IsRoom Then
				' The total is first stored as a per-area value over the heat loss summary's
				' interior area, e.g. 3000 Btu/h over 150 ft² gives 20 Btu/h·ft².
				Room.ManualUnitCoolingLoss = value / (Room.GetHeatlossSummary.InteriorArea)

				' Recursion Issue when auto manual heatloss is on

				If Not value.ApproxEqualTo(ManualCoolingLoss, 0.0000001, UnitPower.Btu_per_Hour) Then
					Dim a As Measure(Of UnitPower) = value

					App.AW.BeginTransaction("Edit Manual Cooling Loss")
					Room.OpenForWrite()

					Room.ManualUnitCoolingLoss = a / (Room.GetHeatlossSummary.InteriorArea)

					App.AW.UpdateDocumentDesign()
					App.AW.CurrentDocument.CommitTransactionNoEvents()
				End If
			End If
		End Set
	End Property

	Public Property ManualCoolingUnitLoss As Measure(Of UnitPowerFlux)
		Get
			If Floorplan IsNot Nothing Then
				If IsRoom Then
					Return Room.ManualUnitCoolingLoss
				Else
					Return Nothing
				End If
			Else
				Return UnitPowerFlux.Zero
			End If
		End Get
		Set(value As Measure(Of UnitPowerFlux))
			If IsRoom Then
				' Stores the per-area cooling loss directly on rooms, with no transaction;
				' snow-melt areas ignore it.
				Room.ManualUnitCoolingLoss = value
			End If
		End Set
	End Property

End Class
