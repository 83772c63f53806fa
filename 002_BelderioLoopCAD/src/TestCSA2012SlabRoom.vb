' Command, also bound to F5, that refreshes the current document and then totals the CSA2012 slab
' heat load room by room, showing the sum in a message box. When a main form exists, it first
' validates the current view and applies a settings step's changes. It then shows a progress
' window registered as App.AW.ProgressForm. Each floorplan is updated and its circuits are pruned
' and pump-linked before the cached CSA building is read.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.UI
Imports Belderio.Units

Public Class TestCSA2012SlabRoom
    Inherits CommandBase
    Public Overrides Sub Execute()
		Dim progress As ProgressWindow = Nothing
		Try
			If App.AW.MainForm IsNot Nothing Then
				App.AW.MainForm.CurrentView.ValidateStep()
				' A settings step's changes are applied only when it is the current view; any
				' other view is just validated.
				If TypeOf App.AW.MainForm.CurrentView Is SettingsStep Then
					Dim view As SettingsStep = App.AW.MainForm.CurrentView
					view.ApplyChanges()
				End If
			End If
			If App.AW.MainForm IsNot Nothing Then
				progress = New ProgressWindow
				progress.Show()
				progress.UpdateProgress(0, "Updating Calculations...")
				App.AW.ProgressForm = progress

			End If

			' Every level is updated and its circuits tidied before Cached_CSABuilding is read
			' further down.
			For Each level In App.AW.CurrentDocument.Floorplans
				level.Update()
				Dim circuits = level.Circuits
				EditorFunctions.PruneNullLoops(circuits)
				EditorFunctions.LinkLinePumps(circuits)
			Next

			Dim building = App.AW.CurrentDocument.Cached_CSABuilding
			Dim designTemperatureAir = building.DesignLocation.MeanSoilTemp
			Dim totalHeatLoad = 0 * UnitPower.Btu_per_Hour
			Dim windowArea = UnitArea.Zero
			Dim doorArea = UnitArea.Zero
			For Each room In building.Rooms
				Dim perimeter = room.SlabFloor.ExposedLength
				' The slab's total perimeter is what goes into the cutoffToRoomCeiling argument
				' below.
				Dim cutoffToRoomCeiling = room.SlabFloor.TotalPerimeter
				designTemperatureAir = building.DesignLocation.MeanSoilTemp
				Dim soilK = CSA2012.Calculations.GetSoilKValue(building.SoilType)
				Dim waterTableDepth = CSA2012.Calculations.GetWaterTableDepth(building.WaterTable)
				Dim windowsTotalArea = UnitArea.Zero
				Dim doorTotalArea = UnitArea.Zero

				' Only rooms whose slab has exposed length add heat load; the others contribute
				' zero.
				If room.SlabFloor.ExposedLength > UnitLength.Zero Then
					totalHeatLoad += CSASlabCalculation.CalculateSlabHeating(building.DesignLocation, room.SlabFloor.SlabSettings, designTemperatureAir, soilK, waterTableDepth, room.SlabFloor.Area, room.SlabFloor.ExposedLength, cutoffToRoomCeiling, room.SlabFloor.SlabTemperature, room.HeatingDesignTemperature).HeatLoad
				End If
			Next

			MsgBox("Heat Load: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(totalHeatLoad), MsgBoxStyle.OkOnly, "Slab-Room")
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Slab-Room")
		Finally
			' Runs even after an exception, so the progress window is always closed and
			' ProgressForm is always cleared.
			If progress IsNot Nothing Then
				progress.Close()
			End If
			App.AW.ProgressForm = Nothing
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
			Return "CSA2012 Slab-Room"
		End Get
	End Property

	Public Overrides ReadOnly Property ToolTipText As String
		Get
			Return "CSA2012 Slab Room Foundation"
		End Get
	End Property

	Public Overrides ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut
		Get
			Return DevComponents.DotNetBar.eShortcut.F5
		End Get
	End Property
End Class
