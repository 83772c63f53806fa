Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Partial Friend Class TubingAreaCalculator

#Region "Project"
	''' <summary>
	''' Rebuilds a floorplan's circuit segments from scratch and then its tubing areas from those
	''' segments (areas prorated by tube length until the calculated areas are valid).
	''' </summary>
	Friend Shared Sub CalculateProject(drawing As FloorplanDrawing)
		drawing.Settings.InvalidateCircuitSegments()
		SplitCircuitSegments(drawing)
		Dim calculator As New TubingAreaCalculator
		calculator.CalculateCircuitAreas(drawing)
	End Sub

	''' <summary>
	''' The full calculation: splits the circuits into segments, works out each room's heated and
	''' unheated area per segment (raising Progress per room), then builds the tubing areas from
	''' the calculated segment areas.
	''' </summary>
	Friend Sub CalculateProjectWithCircuits(drawing As FloorplanDrawing)
		CalculateCircuitAreasTwo(drawing)
		CalculateCircuitAreas(drawing)
	End Sub

	''' <summary>
	''' Splits the circuits into segments where they were marked out of date, and rebuilds the
	''' tubing areas of a floorplan whose segments changed.
	''' </summary>
	Friend Sub CalculateCircuitSegments(drawing As FloorplanDrawing)
		Dim wasValid As Boolean = drawing.Settings.IsCircuitSegmentsValid
		SplitCircuitSegments(drawing)
		If Not wasValid Then CalculateCircuitAreas(drawing)
	End Sub
#End Region

End Class
