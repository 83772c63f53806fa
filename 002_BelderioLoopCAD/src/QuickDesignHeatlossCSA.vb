' Computes CSA-style quick-design heat loss by overriding the infiltration step and the
' space-below temperature rules of the ASHRAE quick-design class. DoInfiltrationCalc takes one
' whole-house infiltration loss, adds the HRV ventilation loss, and spreads the sum across the
' quick-design areas. Each area's share is its fraction of the project's conductive heat loss.
' SpaceBelowDeltaT calls SpaceBelowTemp, so the two must treat each space-below type the same way.
Imports Belderio.LoopCAD.UI
Imports Belderio.LoopCAD.Commands
Imports Belderio.CAD.Document
Imports Belderio.DuctCAD.UI
Imports Belderio.DuctCAD
Imports Belderio.HeatLoss.CSA.Infiltration
Imports Belderio.HeatLoss.CSA
Imports Belderio.Units
Imports Belderio.HeatLoss

Public Class QuickDesignHeatlossCSA
    Inherits QuickDesignHeatlossASHRAE
    Protected Overrides Sub DoInfiltrationCalc(project As CADDocument)
        Dim total = CalculateTotalInfiltrationLoss(project)
        Dim deltaT = project.DesignSettings.RoomTempAboveGrade - project.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        Dim hrvCapacity = project.InfiltrationSettings.HeatingVentilation.HRVCapacity
        ' The HRV ventilation loss comes from HRV capacity, design delta T and sensible
        ' efficiency, and is added to the infiltration total before it is spread.
        Dim latentHeatLoss = CSAInfiltration.MechanicalHeatLoss(hrvCapacity, deltaT, project.InfiltrationSettings.HeatingVentilation.HRVSensibleEfficiency)
        total += latentHeatLoss
        ' The project totals are reset here, and the loop then rebuilds only the sensible part, so
        ' the project's latent loss stays zero.
        project.InfiltrationHeatLoss = New InfiltrationHeatLoss
        project.InfiltrationHeatLoss.SensibleHeatloss = UnitPower.Zero
        project.InfiltrationHeatLoss.LatentHeatloss = UnitPower.Zero
        Dim totalConductiveHeatLoss = project.GetHeatlossSummary.TotalConductiveHeatloss
        For Each floorplan In project.Floorplans
            For Each area As QuickDesignArea In floorplan.QuickDesignAreas
                Dim areaheatloss = area.GetHeatlossSummary.TotalHeatloss
                ' A zero conductive total gives each area a fraction of 0 and avoids a divide by
                ' zero. For example, 2.5 kW of 10 kW conductive loss gives 0.25, so an
                ' infiltration total of 4 kW gives that area 1 kW.
                Dim areaHeatlossFraction = If(totalConductiveHeatLoss = UnitPower.Zero, 0.0, (area.GetHeatlossSummary.TotalConductiveHeatloss / totalConductiveHeatLoss).DimensionlessValue)

                ' The object is created even for manual areas, so later reads never find Nothing.
                If area.InfiltrationHeatloss Is Nothing Then area.InfiltrationHeatloss = New InfiltrationHeatLoss
                ' Manual areas keep their entered values and are left out of the project sum, so
                ' that sum can be less than the total.
                If Not area.IsManualHeatloss Then
                    With area.InfiltrationHeatloss
                        .LatentHeatloss = UnitPower.Zero
                        .SensibleHeatloss = total * areaHeatlossFraction
                        project.InfiltrationHeatLoss.SensibleHeatloss += .SensibleHeatloss
                    End With
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Uses the above-grade room temperature against the outdoor design temperature, the same delta
    ''' T as DoInfiltrationCalc.
    ''' </summary>
    Private Function CalculateTotalInfiltrationLoss(caddocument As CADDocument) As Measure(Of UnitPower)
        Dim settings = caddocument.InfiltrationSettings.CSA
        Dim area = caddocument.CalculateConditionedSpace
        Dim deltaT = caddocument.DesignSettings.RoomTempAboveGrade - caddocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        Return CSAInfiltration.InfiltrationLoss(area, settings.BuildingCategory, settings.ExposureCategory, settings.StoreyCategory, settings.BuildingType, deltaT)
    End Function
    ''' <summary>
    ''' A conditioned basement or heated space below is taken to be at the room's own design
    ''' temperature, and every other type at the outdoor design temperature.
    ''' </summary>
    Public Overrides Function SpaceBelowTemp(room As QuickDesignArea) As Measure(Of UnitTemperature)
        Select Case room.ExposedSpaceBelow.ID
            Case SpaceBelowType.ConditionedBasement.ID : Return room.HeatingDesignTemperature
            Case SpaceBelowType.HeatedSpace.ID : Return room.HeatingDesignTemperature
            Case SpaceBelowType.OpenCrawlSpace.ID : Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
            Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID : Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
            Case Else : Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        End Select
    End Function
    ''' <summary>
    ''' Gives zero loss through the floor when the space below is heated. Otherwise, with a room at
    ''' 21 and an outdoor temperature of -20, the result is 41.
    ''' </summary>
    Public Overrides Function SpaceBelowDeltaT(room As QuickDesignArea) As Measure(Of UnitTemperatureDiff)
        Select Case room.ExposedSpaceBelow.ID
            Case SpaceBelowType.ConditionedBasement.ID : Return UnitTemperatureDiff.Zero
            Case SpaceBelowType.HeatedSpace.ID : Return UnitTemperatureDiff.Zero
            Case SpaceBelowType.OpenCrawlSpace.ID : Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
            Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID : Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
            Case Else : Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
        End Select
    End Function
End Class
