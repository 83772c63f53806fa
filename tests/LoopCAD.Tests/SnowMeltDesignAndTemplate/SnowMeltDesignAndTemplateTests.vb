' Two checks run through the radiant workflow. The first draws three snow melt areas, connects
' them from one manifold and renames the areas. After a full calculation, each circuit's row in
' the Snow Melt Design report must name the area that contains the circuit's middle point. The
' second saves a project with a 15 °F above grade Heating Design ΔT as a template into a temporary
' template folder. It then walks File > New, clicking that template's button, and checks both the
' button's text and the new project's ΔT.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports LoopCAD.Tests.DesignLoadsAndFlows
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.NewProjectWizard
Imports LoopCAD.Tests.RadiantRun

Namespace SnowMeltDesignAndTemplate

    ''' <summary>The Snow Melt Design report of renamed areas, and the template page's Heating Design ΔT.</summary>
    <Collection("Workspace")>
    Public Class SnowMeltDesignAndTemplateTests

        ''' <summary>
        ''' Three snow melt areas (Rectangle at x = 0, 200 and 400), a Circuit Entry in each, Auto
        ''' Connect, the areas renamed out of their drawn order, Update: the Snow Melt Design report
        ''' names each circuit's own area.
        ''' </summary>
        <Fact>
        Public Sub The_snow_melt_design_of_areas_renamed_out_of_drawn_order_names_each_circuits_area()
            RadiantRunTests.WithSnowMeltArea(
                Sub(form, doc)
                    Dim snowMeltStep = form.Views.OfType(Of SnowMeltStep)().Single()
                    Dim input = snowMeltStep.CADTool.InputHandler
                    ' The Rectangle tool is clicked at x = 200 and 400, next to the area the run
                    ' starts with. The move before the press places the tool.
                    For Each x In {200, 400}
                        SnowMeltLoadTests.ClickTool(snowMeltStep.ToolPalettes.OfType(Of SnowMeltTools)().Single(), "Rectangle")
                        input.MouseMove(MouseButtons.None, 0, 0, x, 0)
                        input.MouseDown(MouseButtons.Left, 0, 0, x, 0)
                        input.MouseUp(MouseButtons.Left, 0, 0, x, 0)
                    Next
                    ' The manifold goes at 20 and a Circuit Entry at 60, 260 and 460, each 60 to
                    ' the right of one rectangle's x, so each area gets one entry.
                    SnowMeltLoadTests.PlaceOnCircuitStep(form, Tuple.Create("Manifold", 20.0F), Tuple.Create("Circuit Entry", 60.0F), Tuple.Create("Circuit Entry", 260.0F), Tuple.Create("Circuit Entry", 460.0F))
                    ' Auto Connect is started on the floorplan's only manifold and finished by a
                    ' mouse up on the Circuit step.
                    App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(doc.CurrentFloorplan.Manifolds.Single()))
                    form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep)).CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, 520, 60)
                    Dim areas = doc.AllSnowMeltAreas
                    For i = 0 To 2
                        ' The names are set after connecting, so the report must read each
                        ' circuit's area at calculation time.
                        areas(i).Name = {"Walkway", "Driveway", "Patio"}(i)
                    Next
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.Equal(3, doc.CurrentFloorplan.Circuits.Count)
                    For Each circuit In doc.CurrentFloorplan.Circuits
                        ' The middle point of each circuit's polyline, index Count \ 2 (index 3
                        ' for 7 points), lies inside its own area, which picks the area to expect.
                        Dim middle = circuit.Polyline.Points(circuit.Polyline.Points.Count \ 2)
                        ' Column 1 of the circuit's first Snow Melt Design row must hold that
                        ' area's name.
                        Assert.Equal(areas.Single(Function(a) a.Polygon.IsPointInside(middle, True)).Name, ReportValuesAndPricesTests.RowsOf("Snow Melt Design", circuit.FullNumber).First()(1))
                    Next
                End Sub)
        End Sub

        ''' <summary>
        ''' The above grade panel's Heating Design ΔT set to 15 °F and the project saved as a template:
        ''' File > New, Next, the template's button shows 15 °F, and the project made from it has 15 °F.
        ''' </summary>
        <Fact>
        Public Sub The_template_page_shows_the_Heating_Design_DeltaT_of_the_projects_made_from_the_template()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    form.Show()
                    ' The ΔT is set on the project before the template is made from it, so the
                    ' template carries it.
                    App.AW.CurrentDocument.RadiantDesignDefaults.DefaultPanelAboveGrade.Heating_DeltaT = 15 * UnitTemperatureDiff.Fahernheit
                    Dim template = New ProjectTemplateFactory().CreateProjectTemplate(App.AW.CurrentDocument, ProjectTemplateSettings.CurrentApplicationTemplateVersion)
                    template.Name = "Fifteen"
                    ' A fresh folder becomes the template folder so the wizard finds this
                    ' template. The old setting is restored and the folder deleted in Finally.
                    Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
                    IO.Directory.CreateDirectory(folder)
                    Dim templateFolder = App.AW.Settings.DefaultProjectTemplateFolder
                    App.AW.Settings.DefaultProjectTemplateFolder = folder
                    Try
                        template.SaveToFile(IO.Path.Combine(folder, "Fifteen.htgt"))
                        Dim shown As String = Nothing
                        ' WalkToFinish calls the lambda on each wizard page. Only the page with a
                        ' button tagged with a ProjectTemplate clicks that button and records its
                        ' text.
                        Assert.True(NewProjectWizardTests.FileNew(form, Sub(w) NewProjectWizardTests.WalkToFinish(w,
                            Sub(page)
                                ' SingleOrDefault fails if a page holds more than one template
                                ' button, so the temp folder's single template must be the only
                                ' one shown.
                                Dim button = AllControls(page).OfType(Of ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of ButtonItem)()).SingleOrDefault(Function(b) TypeOf b.Tag Is ProjectTemplate)
                                If button Is Nothing Then Return
                                button.RaiseClick()
                                shown = button.Text
                            End Sub)))
                        Assert.Contains("Heating Design ΔT: 15 °F", shown)
                        ' The new project's ΔT is converted to °F and compared to three decimal
                        ' places, so rounding in the conversion doesn't fail the check.
                        Assert.Equal(15.0, App.AW.CurrentDocument.RadiantDesignDefaults.DefaultPanelAboveGrade.Heating_DeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 3)
                    Finally
                        App.AW.Settings.DefaultProjectTemplateFolder = templateFolder
                        IO.Directory.Delete(folder, True)
                    End Try
                End Sub)
        End Sub

    End Class

End Namespace
