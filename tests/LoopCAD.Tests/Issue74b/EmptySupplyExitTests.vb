Imports System.Reflection
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace Issue74b

    ''' <summary>Exit from System Design with a supply that feeds no circuit (issue 74).</summary>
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
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim gridStep = form.Views.OfType(Of CircuitGridStep)().First(Function(v) v.GetType() Is GetType(CircuitGridStep))
                    Assert.True(form.ShowView(gridStep))
                    GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(gridStep.AddTemperatureButton, {EventArgs.Empty})
                    Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
                    Assert.Contains(Controls(form).OfType(Of WaterTempNodeControl)(), Function(n) n.WaterTemp Is Nothing)
                    Assert.True(form.ValidateChildren())
                End Sub)
        End Sub

        Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
            Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
        End Function

    End Class

End Namespace
