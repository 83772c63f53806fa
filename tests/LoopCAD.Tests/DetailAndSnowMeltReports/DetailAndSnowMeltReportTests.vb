Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.DesignLoadsAndFlows
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.RadiantRun

Namespace DetailAndSnowMeltReports

    ''' <summary>The calculated values of a design in the Heating System Detail and Snow Melt Design reports.</summary>
    <Collection("Workspace")>
    Public Class DetailAndSnowMeltReportTests

        ''' <summary>The text right of a row's label.</summary>
        Private Shared Function ValueAfter(row As List(Of String), label As String) As String
            Return row(row.IndexOf(label) + 1)
        End Function

        ''' <summary>
        ''' Update, then the Heating System Detail gives each room the supply water temperature its
        ''' panel needs (mean water temperature plus half the panel's drop), its tubing's output and
        ''' its radiant load into the room, and the zone row counts the zone's circuits with their flow.
        ''' </summary>
        <Fact>
        Public Sub The_heating_system_detail_shows_room_and_zone_values()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim templates = LoopCADAddOnBase.MeasureInputTemplates
                    Dim room = doc.CurrentFloorplan.Rooms.Cast(Of Room)().First()
                    Dim panel = room.FloorRadiantPanel
                    Assert.True(panel.RadiantTubingAreas.Heating_TotalActualOutput.RawValue > 0)
                    Dim labels = {"Required Water Temp:", "Est. Peak Output:", "Room Design Load:"}
                    Dim expected = {templates.WaterTemperatureTemplate.ValueText(panel.Heating_DesignRequiredWaterTemp + panel.RadiantPanel.Heating_DeltaT / 2),
                                    templates.HeatLossTemplate.ValueText(panel.RadiantTubingAreas.Heating_TotalActualOutput),
                                    templates.HeatLossTemplate.ValueText(room.HeatLoss - room.SupplementalHeat)}
                    For i = 0 To labels.Length - 1
                        Assert.Equal(expected(i), ValueAfter(ReportValuesAndPricesTests.RowsOf("Heating System Detail", labels(i)).First(), labels(i)))
                    Next
                    Dim circuits = doc.CurrentFloorplan.Circuits
                    Dim zoneRow = ReportValuesAndPricesTests.RowsOf("Heating System Detail", "Total").First()
                    Assert.Equal({circuits.Count.ToString(), templates.CircuitFlowTemplate.ValueText(circuits.TotalFlow)}, zoneRow.Skip(3).Take(2))
                End Sub)
        End Sub

        ''' <summary>
        ''' On a slab on grade, Update, then the Heating System Detail's Total Heating Load is the rooms'
        ''' loads plus their panels' back losses, and its Component Losses leave out back loss and infiltration.
        ''' </summary>
        <Fact>
        Public Sub The_heating_system_detail_total_holds_the_back_losses()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    doc.CurrentFloorplan.StructureType = Belderio.HeatLoss.FloorplanStructureType.SlabOnGrade
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim total = Belderio.Units.UnitPower.Zero, components = Belderio.Units.UnitPower.Zero, backloss = Belderio.Units.UnitPower.Zero
                    For Each room In doc.CurrentFloorplan.Rooms.Cast(Of Room)()
                        Dim s = room.GetHeatlossSummary()
                        backloss += room.FloorRadiantPanel.Heating_TotalBackloss
                        total += s.TotalHeatloss + room.FloorRadiantPanel.Heating_TotalBackloss
                        components += s.TotalHeatloss - s.InfiltrationLoss
                    Next
                    Assert.True(backloss.RawValue > 0)
                    Dim template = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
                    For Each row In {Tuple.Create("Total Heating Load:", total), Tuple.Create("Component Losses:", components)}
                        Assert.Equal(template.ValueText(row.Item2), ValueAfter(ReportValuesAndPricesTests.RowsOf("Heating System Detail", row.Item1).First(), row.Item1))
                    Next
                End Sub)
        End Sub

        ''' <summary>On the Circuits step, a manifold and a Circuit Entry on the snow melt area's edge, its circuit joined to the manifold by Auto Connect.</summary>
        Friend Shared Sub ConnectSnowMeltCircuit(form As LoopCADDesktop, doc As Belderio.CAD.Document.CADDocument)
            SnowMeltLoadTests.PlaceOnCircuitStep(form, Tuple.Create("Manifold", 20.0F), Tuple.Create("Circuit Entry", 60.0F))
            App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(doc.CurrentFloorplan.Manifolds.Single()))
            Dim input = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep)).CADTool.InputHandler
            input.MouseMove(MouseButtons.None, 0, 0, 60, 60)
            input.MouseUp(MouseButtons.Left, 0, 0, 60, 60)
        End Sub

        ''' <summary>
        ''' A snow melt area (Rectangle) laid out by a Circuit Entry and joined to a manifold by Auto
        ''' Connect: the Snow Melt Design report names the area its circuit serves.
        ''' </summary>
        <Fact>
        Public Sub The_snow_melt_design_names_each_circuits_area()
            RadiantRunTests.WithSnowMeltArea(
                Sub(form, doc)
                    ConnectSnowMeltCircuit(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim area = doc.AllSnowMeltAreas.Single()
                    Assert.NotEmpty(area.Name)
                    Dim circuit = doc.CurrentFloorplan.Circuits.Single()
                    Assert.Equal(area.Name, ReportValuesAndPricesTests.RowsOf("Snow Melt Design", circuit.FullNumber).First()(1))
                End Sub)
        End Sub

    End Class

End Namespace
