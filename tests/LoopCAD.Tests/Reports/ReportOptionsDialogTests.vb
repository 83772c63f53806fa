' Checks that report option panels load their values from the current document's GenericStorage
' and, for the drawing report, write them back when the reports dialog closes. Both tests set the
' workspace's current document and clear it in Finally, because the workspace is one shared
' instance for the whole Workspace collection.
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
                ' The stored value 7 under this section and key is what the panel is expected to
                ' show once the dialog has been built.
                doc.GenericStorage("ReportSettings.DrawingReportOptions", "LineThickness") = 7
                Dim report As IReport = New CurrentViewReport
                Dim panel = DirectCast(report.OptionsControl, Belderio.LoopCAD.DrawingReportOptionControl)
                Using dialog As New ReportsDialog(New ReportCollection From {report})
                    Assert.Equal(7, panel.ReportOptions.PenThickness)
                    panel.ReportOptions.PenThickness = 3
                    ' Closed as the form closes it, without showing it.
                    GetType(Form).GetMethod("OnFormClosed", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dialog, {New FormClosedEventArgs(CloseReason.UserClosing)})
                End Using
                ' Reading 3 here shows that the close path wrote the panel's edit back under the
                ' same key.
                Assert.Equal(3, doc.GenericStorage("ReportSettings.DrawingReportOptions", "LineThickness"))
            Finally
                aw.CurrentDocument = Nothing
            End Try
        End Sub

        <Fact>
        Public Sub The_quotation_options_stored_as_totals_only_open_without_the_multiplier_box()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim doc As New CADDocument
            aw.CurrentDocument = doc
            Try
                doc.Floorplans.CreateFloorplan("Main")
                doc.GenericStorage("ReportSettings.ID_Quotation", "QuotePriceDisplayOption") = QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlyTotalPrices
                Dim report As IReport = New QuotationReportItem(Belderio.Quotation.QuoteItem.QuoteMode.Detailed)
                Dim panel = DirectCast(report.OptionsControl, QuoteReportOptionControl)
                ' LoadSettings is called by hand here, because no dialog is built to load this
                ' panel.
                panel.LoadSettings()
                Using host As New Form
                    host.Controls.Add(panel)
                    ' The host is shown because a WinForms control's Visible reads false while its
                    ' parent is not shown, so the checkbox's hidden state only means something on
                    ' a shown form.
                    host.Show()
                    Assert.True(panel.TotalPricingCheckBox.Checked)
                    Assert.False(panel.chkboxShowMultiplier.Visible)
                End Using
            Finally
                aw.CurrentDocument = Nothing
            End Try
        End Sub

    End Class

End Namespace
