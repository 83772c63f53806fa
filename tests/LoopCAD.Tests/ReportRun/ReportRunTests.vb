Imports Belderio.CAD.Application
Imports Belderio.LoopCAD

Namespace ReportRun

    <Collection("Workspace")>
    Public Class ReportRunTests

        ''' <summary>
        ''' Runs every report the Print dialog lists as its Preview does and names each that fails.
        ''' The Equipment Report opens its default-data dialog (by design) only with a main form, so
        ''' it runs with none.
        ''' </summary>
        Private Shared Function Failures(aw As ApplicationWorkspaceClass) As String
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
            Return String.Join(vbLf & vbLf, failed)
        End Function

        ''' <summary>Starts the add-on in a main window, makes a new project with File > New and runs check on it.</summary>
        Private Shared Sub WithNewProject(check As Action(Of ApplicationWorkspaceClass))
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim previous = aw.MainAddOn
            Dim addOn As New LoopCADAddOn
            Try
                aw.LoadMainAddon(addOn)
                Using form As New LoopCADDesktop
                    aw.MainForm = form
                    addOn.Start()
                    Assert.True(form.NewDocument())
                    check(aw)
                End Using
            Finally
                aw.MainForm = Nothing
                aw.CurrentDocument = Nothing
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

        <Fact>
        Public Sub Every_report_of_a_new_project_lays_out()
            WithNewProject(Sub(aw) Assert.Equal("", Failures(aw)))
        End Sub

        <Fact>
        Public Sub The_CSA_reports_are_offered_for_a_CSA_project_only_and_lay_out()
            WithNewProject(Sub(aw)
                               Dim csa = Function() aw.PrintReports().EnabledReports().Where(Function(r) r.Category = "CSA").Select(Function(r) r.Name).ToList()
                               Assert.Empty(csa())
                               aw.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID
                               Assert.Equal({"CSA Load Details", "CSA Load Summary", "CSA Room Details"}, csa().OrderBy(Function(n) n))
                               Assert.Equal("", Failures(aw))
                           End Sub)
        End Sub

    End Class

End Namespace
