Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace MethodSwitch

    <Collection("Workspace")>
    Public Class MethodSwitchTests

        ''' <summary>
        ''' A report's full calculation, run from a modal dialog over the window on the settings
        ''' step (as the report list runs it), leaves the project's heat loss method as it was.
        ''' </summary>
        <Fact>
        Public Sub A_calculation_under_a_modal_dialog_keeps_the_heat_loss_method()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Using dialog As New Form
                        Assert.True(form.NewDocument())
                        Assert.IsType(Of SettingsStep)(form.CurrentView)
                        form.Show()
                        Dim method = aw.CurrentDocument.DesignSettings.HeatlossMethodID
                        AddHandler dialog.Shown, Sub()
                                                     LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                                                     dialog.Close()
                                                 End Sub
                        dialog.ShowDialog(form)
                        Assert.Equal(method, aw.CurrentDocument.DesignSettings.HeatlossMethodID)
                        aw.CloseDocument()
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
