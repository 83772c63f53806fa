Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace TypedSettings

    ''' <summary>A value typed into a Project Settings box and not left, then File > Print.</summary>
    <Collection("Workspace")>
    Public Class TypedSettingTests

        ''' <summary>
        ''' Design Conditions shown, 45 typed into Cooling Indoor Humidity (50 %) and the box not
        ''' left, File > Print: the project the dialog prints holds 45 %.
        ''' </summary>
        <Fact>
        Public Sub File_Print_takes_the_value_typed_into_the_box_with_the_focus()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim box = FilePrint.PrintDialogTests.ShowDesignConditions(form).TextBoxIndoorHumidityCooling
                    Assert.True(box.Focus())
                    box.Text = "45"
                    WhenShown(Of ReportsDialog)(Sub() form.PrintButton.RaiseClick(), Sub(dialog) Assert.Equal(45.0, App.AW.CurrentDocument.DesignSettings.IndoorHumidityPercent_Cooling))
                End Sub)
        End Sub

        ''' <summary>
        ''' Construction's Basement Floor Insulation typed as 7 + Enter and applied (as File > Print
        ''' applies it), then typed back + Enter and applied again (File > Save): the project holds
        ''' the value put back.
        ''' </summary>
        <Fact>
        Public Sub A_value_put_back_after_an_earlier_apply_is_applied()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    FilePrint.PrintDialogTests.ShowDesignConditions(form)
                    Dim tabs = AllControls(form.CurrentView.Control).OfType(Of TabControl)().First()
                    tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage)().Single(Function(p) TypeOf p.Tag Is ConstructionSettingsControl)
                    Dim box = AllControls(tabs.SelectedTab).OfType(Of MJConstructionSettingsControl)().Single().BasementFloorInsulationMeasureInputTextBox
                    Dim held = Function() App.AW.CurrentDocument.ConstructionDefaults.BasementInsulation.ToString()
                    Dim read = held(), readText = box.Text
                    Dim apply = Sub(typed As String)
                                    box.Text = typed
                                    Assert.True(box.CommitEntry())
                                    Assert.True(form.CurrentView.ValidateStep())
                                End Sub
                    apply("7")
                    Assert.NotEqual(read, held())
                    apply(readText)
                    Assert.Equal(read, held())
                End Sub)
        End Sub

    End Class

End Namespace
