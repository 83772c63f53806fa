Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD

Namespace Reports

    <Collection("Workspace")>
    Public Class ReportOptionsDialogTests

        <Fact>
        Public Sub The_print_dialog_reads_a_reports_stored_options_when_shown_and_stores_them_when_closed()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim doc As New CADDocument
            aw.CurrentDocument = doc
            Try
                doc.Floorplans.CreateFloorplan("Main")
                doc.GenericStorage("ReportSettings.DrawingReportOptions", "LineThickness") = 7
                Dim report As IReport = New CurrentViewReport
                Dim panel = DirectCast(report.OptionsControl, Belderio.LoopCAD.DrawingReportOptionControl)
                Using dialog As New ReportsDialog(New ReportCollection From {report})
                    Assert.Equal(7, panel.ReportOptions.PenThickness)
                    panel.ReportOptions.PenThickness = 3
                    ' Closed as the form closes it, without showing it.
                    GetType(Form).GetMethod("OnFormClosed", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dialog, {New FormClosedEventArgs(CloseReason.UserClosing)})
                End Using
                Assert.Equal(3, doc.GenericStorage("ReportSettings.DrawingReportOptions", "LineThickness"))
            Finally
                aw.CurrentDocument = Nothing
            End Try
        End Sub

    End Class

End Namespace
