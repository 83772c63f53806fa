Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace CSAWindowReports

    ''' <summary>The CSA F280-12 reports of a project with a window, as the program runs them.</summary>
    <Collection("Workspace")>
    Public Class CSAWindowReportTests

        ''' <summary>
        ''' A new (Manual J) project with a drawn room and a window placed by Add Window, switched to
        ''' CSA F280-12 as Design Settings switches it: CSA Load Details and CSA Room Details lay out.
        ''' </summary>
        <Fact>
        Public Sub CSA_reports_of_a_project_with_a_window_lay_out()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim palette = floorplanStep.ToolPalettes.OfType(Of FloorplanTools)().Single()
                        palette.Control.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Add Window").PerformClick()
                        floorplanStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, 100, 5)
                        floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, 100, 0)
                        floorplanStep.CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, 100, 0)
                        App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID
                        LoopCADAddOnBase.SafeGetHeatlossMethod(CSA2012Heatloss.MethodID).ValidateSettings(App.AW.CurrentDocument)
                        App.AW.UpdateDocumentDesign()
                        For Each id In {"ID_CSALoadReport", "ID_CSARoomConstructionReport"}
                            Dim report = ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.ID = id))
                            Assert.NotEmpty(report.Document.Pages)
                        Next
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
