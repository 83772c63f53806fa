' Builds a read-only diagnostics report of a radiant model as one ReportGroup: four system
' settings, then tables of water supplies, manifolds, circuits and tubing areas. Values come from
' the heating objects at call time, so derived columns reflect the model's current requirements
' and links.
Imports Belderio.Units

Namespace Belderio.Radiant.RadiantModel

    ''' <summary>
    ''' The diagnostics report of a radiant model: the system's settings, then its water supplies,
    ''' manifolds, circuits and tubing areas with their heating results.
    ''' </summary>
    Public NotInheritable Class RadiantModelReport

        ''' <summary>
        ''' The private constructor leaves the shared GenerateReport as the only entry point.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The report of the model, one table for each level of the system.
        ''' </summary>
        Public Shared Function GenerateReport(ByVal system As RadiantModelHVACSystem) As ReportGroup
            Dim g As New ReportGroup With {.Title = "Radiant model"}
            g.AddItem("Fluid", system.Fluid)
            g.AddItem("Heat loss method", system.HeatLossMethodID)
            g.AddItem("Maximum heating water temperature", system.MaxWaterTemperature_Heating)
            g.AddItem("Minimum circuit flow mode", system.MinCircuitFlowMode)

            Dim supplies As New ReportTable With {.Title = "Water supplies"}
            supplies.Header.AddRange({"Name", "Manifolds", "User temperature", "Temperature"})
            For Each s As RadiantWaterSupply In system.WaterSupplyTemperatures
                ' For a supply whose temperature the user did not set, Heating.Temperature is the
                ' highest SupplyTempRequired among its manifolds, so this can differ from the
                ' value last stored.
                supplies.AddRow(s.Name, s.Manifolds.Count, s.Heating.IsUserTemp, s.Heating.Temperature)
            Next
            g.Tables.Add(supplies)

            Dim manifolds As New ReportTable With {.Title = "Manifolds"}
            manifolds.Header.AddRange({"Name", "Type", "Circuits", "Flow", "Body head loss", "Required supply temperature"})
            For Each m As RadiantManifold In system.Manifolds
                ' The type is blank without ManifoldSettings; Flowrate sums its circuits' flows
                ' and skips circuits with no flow.
                manifolds.AddRow(m.Name, If(m.ManifoldSettings Is Nothing, String.Empty, m.ManifoldSettings.TypeName), m.NumberOfCircuits,
                                 m.Heating.Flowrate, m.Heating.BodyHeadloss, m.Heating.SupplyTempRequired)
            Next
            g.Tables.Add(manifolds)

            Dim circuits As New ReportTable With {.Title = "Circuits"}
            circuits.Header.AddRange({"Floor plan", "Name", "Manifold", "Tube", "Length", "Required power", "Flow", "Head loss", "Supply", "Return", "Delta T"})
            Dim areas As New ReportTable With {.Title = "Tubing areas"}
            areas.Header.AddRange({"Floor plan", "Room", "Circuit", "Area", "Spacing", "Required output", "Actual output", "Back loss"})
            ' Circuits come from each floor plan, not from manifolds, so a circuit without a
            ' manifold still gets a row with a blank manifold name.
            For Each fp As RadiantFloorplan In system.Floorplans
                For Each c As RadiantCircuit In fp.Circuits
                    ' Supply and Delta T are Nothing when the circuit has no manifold or supply,
                    ' or when its return temperature is unset.
                    circuits.AddRow(fp.Name, c.Name, If(c.Manifold Is Nothing, String.Empty, c.Manifold.Name), If(c.TubeType Is Nothing, String.Empty, c.TubeType.ShortText),
                                    c.Length, c.Heating.TotalRequiredPower, c.Heating.Flowrate, c.Heating.HeadLoss, c.Heating.SupplyTemperature, c.Heating.TemperatureOut, c.Heating.DeltaT_Actual)
                Next
                For Each r As RadiantRoom In fp.Rooms
                    For Each a As RadiantTubingArea In r.Floor.FloorRadiantPanel.RadiantTubingAreas
                        areas.AddRow(fp.Name, r.Name, If(a.Circuit Is Nothing, String.Empty, a.Circuit.Name), a.Area, a.Spacing,
                                     a.Heating.RequiredOutput, a.Heating.ActualOutput, a.Heating.Backloss)
                    Next
                Next
            Next
            ' Both tables are filled in the same floor-plan loop and added afterwards, so the
            ' tables always appear as supplies, manifolds, circuits, then tubing areas.
            g.Tables.Add(circuits)
            g.Tables.Add(areas)
            Return g
        End Function

    End Class

End Namespace
