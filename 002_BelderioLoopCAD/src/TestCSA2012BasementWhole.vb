' Command that treats the basement of the first floorplan as one foundation and runs a single
' CSA2012 foundation heat-loss calculation on it. The loop sums floor, window and door areas and
' exposed length over rooms that have a basement floor, and area-weights their slab and heating
' design temperatures. It also totals the length and area of every exposed exterior wall. These
' totals give the average temperatures and an average wall height, which go with the floorplan's
' average wall depth below grade into the calculation, and the result is shown in a message box.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.Units

Public Class TestCSA2012BasementWhole
    Inherits CommandBase
    Public Overrides Sub Execute()
		Try
			Dim building = App.AW.CurrentDocument.Cached_CSABuilding
			Dim perimeter = 0 * UnitLength.Meters
			Dim totalHeatLoad = 0 * UnitPower.Btu_per_Hour
			Dim windowArea = 0 * UnitArea.Meters2
			Dim doorArea = 0 * UnitArea.Meters2
			Dim soilK = CSA2012.Calculations.GetSoilKValue(building.SoilType)
			Dim waterTableDepth = CSA2012.Calculations.GetWaterTableDepth(building.WaterTable)
			Dim exposedDepth = 0 * UnitLength.Meters
			Dim designLocation = App.AW.CurrentDocument.DesignSettings.DesignLocation
			Dim area = 0 * UnitArea.Meters2
			Dim walls = 0 * UnitArea.Meters2

			Dim perlen = 0 * UnitLength.Meters

			' Only the first floorplan is used, and the foundation settings come from its first
			' room. An empty list throws here, and the Catch reports that.
			Dim test = building.Floorplans(0)
			Dim r As Belderio.CAD.Document.DrawingEntities.Room = test.Rooms(0).SourceObject
			Dim flr = r.Floorplan
			Dim settings = test.Rooms(0).BasementFloor.Settings

			Dim tempArea As Double = 0
			Dim tempK As Double = 0

			For Each BRoom In test.Rooms
				Dim rm As Belderio.CAD.Document.DrawingEntities.Room = BRoom.SourceObject
				If BRoom.BasementFloor IsNot Nothing Then
					area += BRoom.BasementFloor.Area
					windowArea += BRoom.Walls.Windows.TotalArea
					doorArea += BRoom.Walls.Doors.TotalArea
					perimeter += BRoom.BasementFloor.ExposedLength
					' Temperatures are weighted in Kelvin, an absolute scale, so the area-weighted
					' mean is a plain ratio; e.g. 20 m² at 290 K and 30 m² at 295 K give (5800 +
					' 8850) / 50 = 293 K.
					tempArea += (BRoom.BasementFloor.Area.ConvertTo(UnitArea.Meters2) * BRoom.BasementFloor.SlabTemperature.ConvertTo(UnitTemperature.Kelvin))
					tempK += BRoom.BasementFloor.Area.ConvertTo(UnitArea.Meters2) * BRoom.HeatingDesignTemperature.ConvertTo(UnitTemperature.Kelvin)

				End If
				' Exposed walls are counted for every room, including rooms without a basement
				' floor.
				For Each exwall As Belderio.CAD.Document.DrawingEntities.Wall In rm.ExteriorWalls
					If exwall.IsExposed Then

						walls += exwall.Length * exwall.AverageHeight
						perlen += exwall.Length
					End If
				Next

			Next
			' Average exposed wall height: e.g. walls of 10 m × 2.5 m and 6 m × 2.0 m give 37 m² /
			' 16 m = 2.3125 m.
			Dim totallen As Measure(Of UnitLength) = walls / perlen

			' The weighted sums are divided by the summed area, so the averages need at least one
			' room with a basement floor area.
			Dim floorTemp = tempArea / (area.ConvertTo(UnitArea.Meters2)) * UnitTemperature.Kelvin
			Dim roomTemp = tempK / (area.ConvertTo(UnitArea.Meters2)) * UnitTemperature.Kelvin

			exposedDepth = flr.Walls().AverageDepthBelowGrade

			' The summed exposed length is passed for both the exposed-length and the
			' total-perimeter arguments.
			totalHeatLoad = CSABasementCalculation.CalculateFoundationHeating(designLocation, settings, designLocation.MeanSoilTemp, soilK, waterTableDepth, area, perimeter, perimeter, exposedDepth, totallen, windowArea, doorArea, floorTemp, roomTemp).HeatLoad
			MsgBox("Heat Load: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(totalHeatLoad), MsgBoxStyle.OkOnly, "Basement-Whole")
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Basement-Whole")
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
			Return "CSA2012 Basement-Whole"
		End Get
	End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
			Return "CSA2012 Basement Whole Foundation"
		End Get
	End Property
End Class
