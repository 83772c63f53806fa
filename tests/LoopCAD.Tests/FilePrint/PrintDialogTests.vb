Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace FilePrint

    ''' <summary>File > Print as the program opens it.</summary>
    <Collection("Workspace")>
    Public Class PrintDialogTests

        ''' <summary>
        ''' File > Print closed with Drawing chosen (the first report), then opened again: the
        ''' Drawing options show the stored north indicator location.
        ''' </summary>
        <Fact>
        Public Sub The_print_dialog_opened_again_shows_the_drawings_north_indicator_location()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    ' An error in the dialog is kept here, not shown in the program's modal error window.
                    Dim errors As New List(Of Exception)
                    GetType(System.Windows.Forms.Application).GetField("ThreadException", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).SetValue(Nothing, New Threading.ThreadExceptionEventHandler(Sub(s, e) errors.Add(e.Exception)))
                    For Each time In {1, 2}
                        WhenShown(Of ReportsDialog)(Sub() form.PrintButton.RaiseClick(),
                                                    Sub(dialog)
                                                        Dim combo = AllControls(dialog).OfType(Of Global.Belderio.LoopCAD.DrawingReportOptionControl)().Single().NorthIndicatorCombo
                                                        Assert.Equal(NorthIndicatorLocation.TopRight, CType(combo.SelectedValue, NorthIndicatorLocation))
                                                    End Sub)
                    Next
                    Assert.Empty(errors)
                End Sub)
        End Sub

        ''' <summary>
        ''' Project Settings' cooling indoor humidity set to 45 % on the Design Conditions tab, the
        ''' tab still shown, File > Print: the project the dialog prints holds 45 %.
        ''' </summary>
        <Fact>
        Public Sub File_Print_takes_the_shown_settings_tabs_edit_first()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim page = ShowDesignConditions(form)
                    page.TextBoxIndoorHumidityCooling.Value = 45
                    page.TextBoxIndoorHumidityCooling.DataBindings("Value").WriteValue()
                    WhenShown(Of ReportsDialog)(Sub() form.PrintButton.RaiseClick(), Sub(dialog) Assert.Equal(45.0, App.AW.CurrentDocument.DesignSettings.IndoorHumidityPercent_Cooling))
                End Sub)
        End Sub

        ' A new project's Project Settings shown on its Design Conditions tab; its page.
        Friend Shared Function ShowDesignConditions(form As Desktop) As PropertyControls.DesignConditionsControl
            Assert.True(form.NewDocument())
            form.Show()
            Dim tabs = AllControls(form.CurrentView.Control).OfType(Of TabControl)().First()
            tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage)().Single(Function(p) p.Text = "Design Conditions")
            Return DirectCast(form.CurrentView, SettingsStep).Tabs.OfType(Of DesignConditionsSettingsControl)().Single().DesignConditionsPage
        End Function

    End Class

End Namespace
