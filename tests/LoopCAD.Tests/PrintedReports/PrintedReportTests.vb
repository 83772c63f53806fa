Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports DataDynamics.ActiveReports.Document
Imports LoopCAD.Tests.LoopCAD

Namespace PrintedReports

    ''' <summary>The MJ8 reports saved as PDF and the Print dialog's Equipment Report, as the program runs them.</summary>
    <Collection("Workspace")>
    Public Class PrintedReportTests

        ''' <summary>The report with id of the Print dialog's list, laid out as Save as PDF lays it out.</summary>
        Private Shared Function LaidOut(aw As ApplicationWorkspaceClass, id As String) As DataDynamics.ActiveReports.ActiveReport
            Return ReportOutput.Run(aw.PrintReports().EnabledReports().First(Function(r) r.ID = id))
        End Function

        ''' <summary>MJ8 Load Report's legend "(1) ΔT: ..." saved as PDF writes its Δ in the Symbol font (its D), not as "?".</summary>
        <Fact>
        Public Sub The_MJ8_load_reports_delta_T_is_written_in_the_Symbol_font()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
                    Try
                        ReportOutput.ExportPdf(LaidOut(ApplicationWorkspaceClass.Instance(), "ID_MJ8LoadReport"), file)
                        Dim pdf = Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(file))
                        Assert.Contains("7 0 obj" & vbLf & "<< /Type /Font /Subtype /Type1 /BaseFont /Symbol >>", pdf)
                        Assert.Matches("\(\\\(1\\\) \) Tj /F4 [\d.]+ Tf \(D\) Tj /F0 [\d.]+ Tf \(T: Difference between supply air and return air", pdf)
                    Finally
                        IO.File.Delete(file)
                    End Try
                End Sub)
        End Sub

        ''' <summary>
        ''' The heating load pie of MJ8 Load Report for a drawn room with a window and a door: its
        ''' labels lie whole inside the chart (its outer columns of pixels are blank).
        ''' </summary>
        <Fact>
        Public Sub The_MJ8_load_reports_pie_labels_lie_inside_the_chart()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim palette = floorplanStep.ToolPalettes.OfType(Of FloorplanTools)().Single()
                        For Each place In {Tuple.Create("Add Window", 100.0, 0.0), Tuple.Create("Add Door", 60.0, 120.0)}
                            palette.Control.Controls.OfType(Of Button)().Single(Function(b) b.Text = place.Item1).PerformClick()
                            floorplanStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, place.Item2, place.Item3 + 5)
                            floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, place.Item2, place.Item3)
                            floorplanStep.CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, place.Item2, place.Item3)
                        Next
                        Dim pages = LaidOut(ApplicationWorkspaceClass.Instance(), "ID_MJ8LoadReport").Document.Pages
                        Dim chart = CType(pages.Cast(Of Page)().SelectMany(Function(p) p.Items.OfType(Of ImageItem)()).First().Image, Bitmap)
                        Dim edges = From x In {0, 1, 2, chart.Width - 3, chart.Width - 2, chart.Width - 1} From y In Enumerable.Range(0, chart.Height) Where chart.GetPixel(x, y).GetBrightness() < 0.9 Select New Point(x, y)
                        Assert.Empty(edges)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Equipment Report picked in the Print dialog, the dialog closed; File > Close, File > New:
        ''' the next Print dialog shows the report's options again.
        ''' </summary>
        <Fact>
        Public Sub Equipment_report_can_be_picked_in_a_later_print_dialog()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Dim pick = Sub()
                                   Using dialog As New ReportsDialog(aw.PrintReports())
                                       dialog.Show(form)
                                       Dim list = dialog.Controls.OfType(Of ListBox)().Single()
                                       Dim item = list.Items.OfType(Of EquipmentSelectionReportItem)().First()
                                       list.SelectedItem = item
                                       Assert.Contains(CType(item.OptionsControl, Control), AllControls(dialog))
                                       dialog.Close()
                                   End Using
                               End Sub
                    Assert.True(form.NewDocument())
                    pick()
                    Assert.True(form.CloseDocument())
                    Assert.True(form.NewDocument())
                    pick()
                End Sub)
        End Sub

    End Class

End Namespace
