Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.NewProjectWizard

Namespace CSAAdditionalLoss

    ''' <summary>A CSA F280-12 room's Additional Loss.</summary>
    <Collection("Workspace")>
    Public Class CSAAdditionalLossTests

        ''' <summary>
        ''' In a CSA F280-12 project made by File > New, 200 Btu/h typed into a drawn room's Building
        ''' Data Additional Loss raises the room's loss, the floor plan's and the project's by 200, is
        ''' the room's additional loss, and the CSA building's Total Sensible by 200 once.
        ''' </summary>
        <Fact>
        Public Sub A_CSA_rooms_additional_loss_raises_its_loss_and_the_totals_once()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Assert.True(NewProjectWizardTests.FileNew(form, Sub(w) NewProjectWizardTests.WalkToFinish(w, NewProjectWizardTests.ChooseMethod(CSA2012Heatloss.MethodID))))
                    Dim doc = App.AW.CurrentDocument
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                    End Using
                    Dim room = doc.CurrentFloorplan.Rooms.Cast(Of Room)().Single()
                    Dim losses = Function() {room.HeatLoss, doc.CurrentFloorplan.GetHeatlossSummary().TotalHeatloss, doc.GetHeatlossSummary().TotalHeatloss, doc.Cached_CSABuilding.HeatLoss.TotalSensible}.Select(Function(m) m.ConvertTo(UnitPower.Btu_per_Hour)).ToArray()
                    Dim before = losses()
                    Dim view As New BuildingDataRoomView(room)
                    view.AdditionalLoss = "200"
                    Assert.Equal(before.Select(Function(b) Math.Round(b + 200)), losses().Select(Function(a) Math.Round(a)))
                    Assert.Equal(200, room.GetHeatlossSummary().AdditionalLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
                End Sub)
        End Sub

    End Class

End Namespace
