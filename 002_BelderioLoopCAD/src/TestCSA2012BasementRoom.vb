' Command that totals the CSA2012 basement foundation heat load room by room for the current
' document's cached CSA building and shows the sum, formatted with the heat-loss display template,
' in a message box. Soil conductivity and water-table depth are looked up once from the building
' and shared by every room's calculation, and CanExecute allows the command only when a document
' is open.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units


Public Class TestCSA2012BasementRoom
	Inherits CommandBase
	Public Overrides Sub Execute()
		' Any exception is reported in a message box, so a failed calculation is not silent.
		Try
			Dim building = App.AW.CurrentDocument.Cached_CSABuilding
			Dim designTemperatureAir = building.DesignLocation.MeanSoilTemp
			Dim soilK = CSA2012.Calculations.GetSoilKValue(building.SoilType)
			Dim waterTableDepth = CSA2012.Calculations.GetWaterTableDepth(building.WaterTable)
			Dim totalHeatLoad = 0 * UnitPower.Btu_per_Hour
			Dim windowArea = UnitArea.Zero
			Dim doorArea = UnitArea.Zero
			For Each room In building.Rooms
				Dim exposedDepth = room.BasementFloor.DepthBelowGrade
				' Window and door areas are replaced, not accumulated, so each room's calculation
				' gets only that room's openings.
				windowArea = room.Walls.Windows.TotalArea
				doorArea = room.Walls.Doors.TotalArea
				' Rooms with no exposed basement length add nothing to the total; if none qualify
				' the message shows zero.
				If room.BasementFloor.ExposedLength > UnitLength.Zero Then
					totalHeatLoad += CSABasementCalculation.CalculateFoundationHeating(building.DesignLocation, room.BasementFloor.Settings, building.DesignLocation.MeanSoilTemp, soilK, waterTableDepth, room.BasementFloor.Area, room.BasementFloor.ExposedLength, room.BasementFloor.TotalPerimeter, room.BasementFloor.DepthBelowGrade, room.BasementFloor.TotalHeight, windowArea, doorArea, room.BasementFloor.SlabTemperature, room.HeatingDesignTemperature).HeatLoad
				End If
			Next

			MsgBox("Heat Load: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(totalHeatLoad), MsgBoxStyle.OkOnly, "Basement-Room")
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Basement-Room")
		Finally

		End Try
	End Sub
	Public Overrides Function CanExecute() As Boolean
		Return App.AW.CurrentDocument IsNot Nothing
	End Function

	Public Overrides ReadOnly Property SmallImage As Image
		Get
			Return ToolIcons.CalculatorHS
		End Get
	End Property

	Public Overrides ReadOnly Property Text As String
		Get
			Return "CSA2012 Basement-Room"
		End Get
	End Property

	Public Overrides ReadOnly Property ToolTipText As String
		Get
			Return "CSA2012 Basement Room Foundation"
		End Get
	End Property
End Class
