Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace Issue68b

    ''' <summary>A value typed into a Project Settings box and not left, then File > Print (issue 68, part b).</summary>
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
                    Dim box = Issue65d.PrintDialogTests.ShowDesignConditions(form).TextBoxIndoorHumidityCooling
                    Assert.True(box.Focus())
                    box.Text = "45"
                    WhenShown(Of ReportsDialog)(Sub() form.PrintButton.RaiseClick(), Sub(dialog) Assert.Equal(45.0, App.AW.CurrentDocument.DesignSettings.IndoorHumidityPercent_Cooling))
                End Sub)
        End Sub

    End Class

End Namespace
