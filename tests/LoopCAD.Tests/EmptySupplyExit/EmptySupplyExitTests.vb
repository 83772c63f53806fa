Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace EmptySupplyExit

    ''' <summary>Exit from System Design with a supply that feeds no circuit.</summary>
    <Collection("Workspace")>
    Public Class EmptySupplyExitTests

        ''' <summary>
        ''' Two rooms on a manifold, worked out; Manifolds/Circuits > Add Temperature, then System
        ''' Design with the new supply's empty panel shown: the validation that closing the window runs
        ''' first (Form.WmClose > ValidateChildren) passes, so Exit goes on to ask to save.
        ''' </summary>
        <Fact>
        Public Sub Closing_validation_passes_with_an_empty_supply_panel()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    SupplyPanelUndo.SupplyPanelUndoTests.AddTemperature(form)
                    Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
                    Assert.Contains(AllControls(form).OfType(Of WaterTempNodeControl)(), Function(n) n.WaterTemp Is Nothing)
                    Assert.True(form.ValidateChildren())
                End Sub)
        End Sub

    End Class

End Namespace
