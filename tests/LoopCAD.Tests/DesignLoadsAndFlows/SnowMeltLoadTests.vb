Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.NewProjectWizard
Imports LoopCAD.Tests.RadiantRun

Namespace DesignLoadsAndFlows

    ''' <summary>Snow melt areas drawn and designed as the program runs them.</summary>
    <Collection("Workspace")>
    Public Class SnowMeltLoadTests

        ''' <summary>Clicks the palette button of that text.</summary>
        Friend Shared Sub ClickTool(palette As IToolPalette, text As String)
            palette.Control.Controls.OfType(Of ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of ButtonItem)()).Single(Function(b) b.Text = text).RaiseClick()
        End Sub

        ''' <summary>In the Circuits step, places the palette's tool at each x on the line y = 0, as the user clicks there.</summary>
        Friend Shared Sub PlaceOnCircuitStep(form As LoopCADDesktop, ParamArray tools As Tuple(Of String, Single)())
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            Dim input = circuitStep.CADTool.InputHandler
            For Each tool In tools
                ClickTool(circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single(), tool.Item1)
                input.MouseMove(MouseButtons.None, 0, 0, tool.Item2 - 1, 1)
                input.MouseMove(MouseButtons.None, 0, 0, tool.Item2, 0)
                input.MouseDown(MouseButtons.Left, 0, 0, tool.Item2, 0)
                input.MouseUp(MouseButtons.Left, 0, 0, tool.Item2, 0)
            Next
        End Sub

        ''' <summary>
        ''' Snow Melt Areas > Draw Boundary, a closed outline (200..320 by 0..120) clicked: the outline
        ''' becomes a snow melt area with the project's snow melt panel, and a Circuit Entry on its
        ''' lower edge lays out its circuits.
        ''' </summary>
        <Fact>
        Public Sub A_closed_boundary_makes_a_snow_melt_area_that_a_circuit_entry_lays_out()
            RadiantRunTests.WithSnowMeltArea(
                Sub(form, doc)
                    Dim snowMeltStep = form.Views.OfType(Of SnowMeltStep)().Single()
                    Assert.True(form.ShowView(snowMeltStep))
                    ClickTool(snowMeltStep.ToolPalettes.OfType(Of SnowMeltTools)().Single(), "Draw Boundary")
                    Dim input = snowMeltStep.CADTool.InputHandler
                    For Each corner In {New PointF(200, 0), New PointF(320, 0), New PointF(320, 120), New PointF(200, 120), New PointF(200, 0)}
                        input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        input.MouseUp(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                    Next
                    Assert.Equal(2, doc.AllSnowMeltAreas.Count)
                    Dim drawn = doc.AllSnowMeltAreas.Single(Function(a) a.Polygon.IsPointInside(New Belderio.CAD.Geometry.PointG(260, 60)))
                    Assert.Equal(120.0 * 120.0, drawn.Polygon.Area, 3)
                    Assert.Equal(doc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.ID, drawn.SnowMeltPanel.PanelStructure.ID)
                    PlaceOnCircuitStep(form, Tuple.Create("Circuit Entry", 260.0F))
                    Assert.Contains(doc.CurrentFloorplan.Circuits, Function(c) c.Polyline.Points.All(Function(p) drawn.Polygon.IsPointInside(p, True)))
                End Sub)
        End Sub

        ''' <summary>
        ''' File > New through the wizard: Snow Melting, Manual Unit Load 150 Btu/h·ft². The Snow Melt
        ''' Areas step's Rectangle area (120 by 120 at the origin), a manifold and a Circuit Entry on its
        ''' lower edge, Auto Connect and Update: the area's load is the project's 150 Btu/h·ft² over its
        ''' heated area, its circuits carry that load (their flows follow from it), and the Snow Melt Design (Legacy) report shows the load.
        ''' </summary>
        <Fact>
        Public Sub A_snow_melt_areas_load_and_flows_come_from_the_wizards_unit_load()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Assert.True(NewProjectWizardTests.FileNew(form, Sub(w)
                                                                         NewProjectWizardTests.Click(DirectCast(w.SelectedPage.Controls.Find("RadioButtonSnowMelting", True).Single(), Control))
                                                                         NewProjectWizardTests.WalkToFinish(w, Sub(page)
                                                                                                                   If page.PageTitle <> "Snow Melt Design" Then Return
                                                                                                                   NewProjectWizardTests.Click(AllControls(page).OfType(Of Controls.CheckBoxX)().Single(Function(b) Object.Equals(b.Tag, ManualSnowMeltMethod.MethodID)))
                                                                                                                   Dim box = AllControls(page).OfType(Of Belderio.UI.MeasureInputTextBox)().Single(Function(b) b.Visible)
                                                                                                                   box.Controls.OfType(Of TextBox)().First().Text = "150"
                                                                                                                   Assert.True(box.CommitEntry())
                                                                                                               End Sub)
                                                                     End Sub))
                    Dim doc = App.AW.CurrentDocument
                    Assert.Equal(150.0, doc.RadiantDesignDefaults.SnowMeltManualHeatloss.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 6)
                    Dim snowMeltStep = form.Views.OfType(Of SnowMeltStep)().First()
                    Assert.True(form.ShowView(snowMeltStep))
                    ClickTool(snowMeltStep.ToolPalettes.OfType(Of SnowMeltTools)().Single(), "Rectangle")
                    Dim input = snowMeltStep.CADTool.InputHandler
                    input.MouseMove(MouseButtons.None, 0, 0, 1, 1)
                    input.MouseMove(MouseButtons.None, 0, 0, 0, 0)
                    input.MouseDown(MouseButtons.Left, 0, 0, 0, 0)
                    input.MouseUp(MouseButtons.Left, 0, 0, 0, 0)
                    PlaceOnCircuitStep(form, Tuple.Create("Manifold", 20.0F), Tuple.Create("Circuit Entry", 60.0F))
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Single()
                    App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                    input = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep)).CADTool.InputHandler
                    input.MouseMove(MouseButtons.None, 0, 0, 60, 60)
                    input.MouseUp(MouseButtons.Left, 0, 0, 60, 60)
                    Call New UpdateRadiantCalculationsCommand().Execute()
                    Dim area = doc.AllSnowMeltAreas.Single()
                    Assert.Equal(150.0, area.UnitLoad.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 6)
                    Assert.True(area.SnowMeltLoad.RawValue > 0)
                    ' The circuits carry the area's load: their flows follow from it at the design drop.
                    Dim carried = doc.CurrentFloorplan.Circuits.Sum(Function(c) c.TubingAreas.Heating_TotalActualPower.ConvertTo(UnitPower.Btu_per_Hour))
                    Assert.Equal(area.SnowMeltLoad.ConvertTo(UnitPower.Btu_per_Hour), carried, 3)
                    Assert.All(doc.CurrentFloorplan.Circuits, Sub(c) Assert.True(c.FlowRate.RawValue > 0 AndAlso c.Heating_ActualDeltaT.RawValue > 0))
                    Dim load = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(area.SnowMeltLoad)
                    Assert.Contains(load, RadiantRunTests.SavedPdf("Snow Melt Design(Legacy)"))
                End Sub)
        End Sub

    End Class

End Namespace
