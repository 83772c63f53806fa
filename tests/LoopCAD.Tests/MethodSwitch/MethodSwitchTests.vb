Imports Belderio.CAD.Application
Imports Belderio.LoopCAD

Namespace MethodSwitch

    <Collection("Workspace")>
    Public Class MethodSwitchTests

        ''' <summary>
        ''' A report's full calculation, run from a modal dialog over the window on the settings
        ''' step (as the report list runs it), leaves the project's heat loss method as it was.
        ''' </summary>
        <Fact>
        Public Sub A_calculation_under_a_modal_dialog_keeps_the_heat_loss_method()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim previous = aw.MainAddOn
            Dim addOn As New LoopCADAddOn
            Try
                aw.LoadMainAddon(addOn)
                Using form As New LoopCADDesktop, dialog As New Form
                    aw.MainForm = form
                    addOn.Start()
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
            Finally
                aw.MainForm = Nothing
                aw.CurrentDocument = Nothing
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

    End Class

End Namespace
