' Runs a whole-foundation slab heat-loss calculation under the CSA 2012 method for the current
' document and shows the heat load in a message box. Pending edits in the current view are applied
' first, then every floorplan and its circuits are refreshed. Slab areas, exposed lengths and
' area-weighted temperatures from the cached building's first floorplan are then summed and
' passed, with soil, water-table and design-location data, to one slab calculation.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.UI
Imports Belderio.Units

Public Class CSA2012SlabWholeCommand
    Inherits CommandBase

    ''' <summary>
    ''' Any failure is shown in a message. Finally still closes the progress window and
    ''' clears the shared progress form.
    ''' </summary>
    Public Overrides Sub Execute()
        Dim progressWindow As ProgressWindow = Nothing
        Try
            ' Validating and applying the settings step first makes sure edits still in the view
            ' reach the document before anything is calculated.
            If App.AW.MainForm IsNot Nothing Then
                App.AW.MainForm.CurrentView.ValidateStep()
                If TypeOf App.AW.MainForm.CurrentView Is SettingsStep Then
                    Dim stepView = DirectCast(App.AW.MainForm.CurrentView, SettingsStep)
                    stepView.ApplyChanges()
                End If
            End If

            If App.AW.MainForm IsNot Nothing Then
                progressWindow = New ProgressWindow
                progressWindow.Show()
                progressWindow.UpdateProgress(0, "Updating Calculations...")

                App.AW.ProgressForm = progressWindow
            End If

            ' Each floorplan is updated, and its circuits' material entities and smoothing are
            ' refreshed, before any heat-loss value is read.
            For Each floorplan In App.AW.CurrentDocument.Floorplans
                floorplan.Update()
                UpdateCircuitMaterialEntities(floorplan.Circuits)
                SmoothBoques(floorplan.Circuits)
            Next
            Dim hcBuilding = App.AW.CurrentDocument.Cached_CSABuilding
            Dim totalExposedLength As Measure(Of UnitLength) = 0 * UnitLength.Meters
            Dim totalHeatLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour

            Dim soilKValue As Measure(Of UnitThermalConductivity) = HeatLoss.CSA2012.Calculations.GetSoilKValue(hcBuilding.SoilType)
            Dim waterTableDepth As Measure(Of UnitLength) = HeatLoss.CSA2012.Calculations.GetWaterTableDepth(hcBuilding.WaterTable)

            Dim designLocation = App.AW.CurrentDocument.DesignSettings.DesignLocation

            Dim totalArea As Measure(Of UnitArea) = 0 * UnitArea.Meters2
            Dim totalInsulatedArea As Measure(Of UnitArea) = 0 * UnitArea.Meters2
            Dim totalInsulationThickness As Measure(Of UnitLength) = 0 * UnitLength.Meters
            ' Only the building's first floorplan is summed, and the slab settings for the whole
            ' slab come from its first room, which must have a slab floor or the lookup fails into
            ' the Catch.
            Dim hcFloorplan = hcBuilding.Floorplans(0)
            Dim aveSlabTemp As Double = 0
            Dim aveSpaceTemp As Double = 0
            Dim doRoom = CType(hcFloorplan.Rooms(0).SourceObject, Belderio.CAD.Document.DrawingEntities.Room)
            Dim doFloorplan = doRoom.Floorplan

            Dim hcSlab = hcFloorplan.Rooms(0).SlabFloor.SlabSettings
            For Each hcSpace In hcFloorplan.Rooms
                Dim doSlabRoom = CType(hcSpace.SourceObject, Belderio.CAD.Document.DrawingEntities.Room)
                ' Rooms without a slab floor add nothing to the area, the exposed length or
                ' the averages.
                If hcSpace.SlabFloor IsNot Nothing Then
                    totalArea += hcSpace.SlabFloor.Area
                    totalExposedLength += hcSpace.SlabFloor.ExposedLength
                    ' Temperatures are weighted by slab area in square metres and kelvin, so a 20
                    ' m² room at 300 K and a 10 m² room at 297 K average to (6000 + 2970) / 30 =
                    ' 299 K after the division below.
                    aveSlabTemp += hcSpace.SlabFloor.Area.ConvertTo(UnitArea.Meters2) * hcSpace.SlabFloor.SlabTemperature.ConvertTo(UnitTemperature.Kelvin)
                    aveSpaceTemp += hcSpace.SlabFloor.Area.ConvertTo(UnitArea.Meters2) * hcSpace.HeatingDesignTemperature.ConvertTo(UnitTemperature.Kelvin)
                End If
            Next
            ' If no room has a slab floor, the divisor here is zero.
            Dim averageSlabTemp As Measure(Of UnitTemperature) = aveSlabTemp / totalArea.ConvertTo(UnitArea.Meters2) * UnitTemperature.Kelvin
            Dim averageSpaceTemp As Measure(Of UnitTemperature) = aveSpaceTemp / totalArea.ConvertTo(UnitArea.Meters2) * UnitTemperature.Kelvin
            ' Only the HeatLoad of the result is kept; the mean soil temperature comes from the
            ' design location.
            totalHeatLoss = CSA2012.Basements.CSASlabCalculation.CalculateSlabHeating(designLocation, hcSlab, designLocation.MeanSoilTemp, soilKValue,
                waterTableDepth, totalArea, totalExposedLength, totalExposedLength, averageSlabTemp, averageSpaceTemp).HeatLoad
            ' The load is formatted with the application's heat-loss display template, so the
            ' units shown follow that template rather than the Btu/h the total started in.
            MsgBox("Heat Load: " + App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(totalHeatLoss), MsgBoxStyle.OkOnly, "Slab-Whole")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Slab-Whole")
        Finally
            If progressWindow IsNot Nothing Then
                progressWindow.Close()
            End If
            ' ProgressForm is cleared whether or not a window was created, so no reference to the
            ' closed window is kept.
            App.AW.ProgressForm = Nothing
        End Try
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return App.AW.CurrentDocument IsNot Nothing
    End Function

    Public Overrides ReadOnly Property SmallImage() As System.Drawing.Image
        Get
            Return ToolIcons.CalculatorHS
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return "CSA2012 Slab-Whole"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "CSA2012 Slab Whole Foundation"
        End Get
    End Property

End Class
