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
        Private Shared Function Failures(aw As ApplicationWorkspaceClass) As List(Of String)
            Dim failed As New List(Of String)
            For Each report In aw.Reports.EnabledReports()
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
            Return failed
        End Function

        <Fact>
        Public Sub Every_report_of_a_new_project_lays_out()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim previous = aw.MainAddOn
            Dim addOn As New LoopCADAddOn
            Try
                aw.LoadMainAddon(addOn)
                Using form As New LoopCADDesktop
                    aw.MainForm = form
                    addOn.Start()
                    Assert.True(form.NewDocument())
                    Dim failed = Failures(aw)
                    Assert.True(failed.Count = 0, String.Join(vbLf & vbLf, failed))
                End Using
            Finally
                aw.MainForm = Nothing
                aw.CurrentDocument = Nothing
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

    End Class

End Namespace
