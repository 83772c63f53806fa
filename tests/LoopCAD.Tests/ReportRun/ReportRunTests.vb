Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace ReportRun

    <Collection("Workspace")>
    Public Class ReportRunTests

        ''' <summary>
        ''' Runs every report the Print dialog lists as its Preview does; fails naming each that throws.
        ''' The Equipment Report opens its default-data dialog (by design) only with a main form, so
        ''' it runs with none.
        ''' </summary>
        Private Shared Sub AllLayOut(aw As ApplicationWorkspaceClass)
            Dim failed As New List(Of String)
            For Each report In aw.PrintReports().EnabledReports()
                Dim form = aw.MainForm
                If TypeOf report Is EquipmentSelectionReportItem Then aw.MainForm = Nothing
                Try
                    Assert.NotEmpty(ReportOutput.Run(report).Document.Pages)
                Catch ex As Exception
                    failed.Add(report.Name & ": " & ex.ToString())
                Finally
                    aw.MainForm = form
                End Try
            Next
            Assert.True(failed.Count = 0, String.Join(vbLf & vbLf, failed))
        End Sub

        ''' <summary>Starts the add-on in a main window, makes a new project with File > New and runs check on it.</summary>
        Private Shared Sub WithNewProject(check As Action(Of ApplicationWorkspaceClass), Optional drawRoom As Boolean = False)
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        If drawRoom Then
                            DrawRoomInFloorplanStep(form, host)
                            Assert.Single(aw.CurrentDocument.CurrentFloorplan.Rooms)
                        End If
                        check(aw)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub Every_report_of_a_new_project_lays_out()
            WithNewProject(Sub(aw) AllLayOut(aw))
        End Sub

        <Fact>
        Public Sub Every_report_of_a_project_with_a_drawn_room_lays_out()
            WithNewProject(Sub(aw) AllLayOut(aw), drawRoom:=True)
        End Sub

        ''' <summary>A new project has no heated volume: the MJ8 Load Report prints its ventilation tables with no air change rate of 0 / 0.</summary>
        <Fact>
        Public Sub The_MJ8_Load_Report_of_a_project_without_heated_rooms_prints_no_invalid_air_change_rate()
            WithNewProject(Sub(aw)
                               Dim pages = ReportOutput.Run(aw.PrintReports().EnabledReports().First(Function(r) r.Name = "MJ8 Load Report")).Document.Pages
                               Dim texts = pages.Cast(Of DataDynamics.ActiveReports.Document.Page)().SelectMany(Function(p) p.Items.OfType(Of DataDynamics.ActiveReports.Document.TextItem)().Select(Function(i) i.Text)).ToList()
                               Assert.Contains("Num Occupants:", texts)
                               Assert.DoesNotContain(texts, Function(s) s.Contains("NaN") OrElse s.Contains("∞") OrElse s.Contains("Infinity"))
                           End Sub)
        End Sub

        <Fact>
        Public Sub The_CSA_reports_are_offered_for_a_CSA_project_only_and_lay_out()
            WithNewProject(Sub(aw)
                               Dim csa = Function() aw.PrintReports().EnabledReports().Where(Function(r) r.Category = "CSA").Select(Function(r) r.Name).ToList()
                               Assert.Empty(csa())
                               aw.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID
                               Assert.Equal({"CSA Load Details", "CSA Load Summary", "CSA Room Details"}, csa().OrderBy(Function(n) n))
                               AllLayOut(aw)
                           End Sub)
        End Sub

    End Class

End Namespace
