Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.NewProjectWizard

Namespace RecoveredBackLoss

    ''' <summary>The back loss of a radiant room over a heated room, recovered by the room below.</summary>
    <Collection("Workspace")>
    Public Class RecoveredBackLossTests

        ''' <summary>
        ''' File > New, ASHRAE, two floorplans (basement and main floor); a room drawn in the basement,
        ''' on the main floor one half over it and one over nothing; Update. The back loss over the
        ''' basement room is interior and that room recovers all of it in the Heating System Detail and
        ''' the Heat Loss Detail; the room over nothing keeps all of its back loss exterior.
        ''' </summary>
        <Fact>
        Public Sub The_room_below_recovers_the_back_loss_of_the_radiant_room_above()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Assert.True(NewProjectWizardTests.FileNew(form, Sub(w) NewProjectWizardTests.WalkToFinish(w,
                        Sub(page)
                            NewProjectWizardTests.ChooseMethod(ASHRAEHeatloss.MethodID)(page)
                            If page.PageTitle <> "Floorplans or Levels" Then Return
                            Dim count = AllControls(page).OfType(Of ComboBox)().Single(Function(c) c.Name = "NumFloorplansCombo")
                            count.SelectedItem = 2
                            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(count, {EventArgs.Empty})
                        End Sub)))
                    Dim doc = App.AW.CurrentDocument
                    Using host As New Form
                        Dim input = DrawRoomInFloorplanStep(form, host).CADTool.InputHandler
                        doc.CurrentFloorplan = doc.Floorplans(1)
                        For Each x In {120, 480}
                            host.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).First(Function(b) b.Text = "Draw Room").PerformClick()
                            For Each corner In {New PointF(x, 0), New PointF(x + 240, 0), New PointF(x + 240, 120), New PointF(x, 120), New PointF(x, 0)}
                                input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                            Next
                        Next
                    End Using
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim halfOver = doc.Floorplans(1).Rooms(0).FloorRadiantPanel, overNothing = doc.Floorplans(1).Rooms(1).FloorRadiantPanel
                    Assert.True(halfOver.Heating_BacklossInteriors.RawValue > 0 AndAlso halfOver.Heating_BacklossExterior.RawValue > 0, "interior " & halfOver.Heating_BacklossInteriors.ToString())
                    Assert.Equal(0, overNothing.Heating_BacklossInteriors.RawValue)
                    Assert.True(overNothing.Heating_BacklossExterior.RawValue > 0)
                    Dim recovered = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(halfOver.Heating_BacklossInteriors)
                    For Each report In {Tuple.Create("Heating System Detail", "Recovered Back Loss:"), Tuple.Create("Heat Loss Detail", "Recovered Floor Loss:")}
                        Dim row = ReportValuesAndPricesTests.RowsOf(report.Item1, report.Item2).First()
                        Assert.Equal(recovered, row(row.IndexOf(report.Item2) + 1))
                    Next
                End Sub)
        End Sub

    End Class

End Namespace
