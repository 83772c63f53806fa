Imports Belderio.CAD.Application
Imports Belderio.Quotation

' The part of the add-on base that adds the reports to the workspace's report list.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Reports"
    ''' <summary>
    ''' Every report of the program; each decides for the current project whether it is offered.
    ''' The HeatCAD edition's heating system summary stands in for the materials list one. A heat
    ''' loss method's own reports (CSA F280-12's) are offered only while it is the project's.
    ''' </summary>
    Private Sub AddReports(reports As ReportCollection)
        App.AW.DocumentReports = Function() If(App.AW.CurrentDocument Is Nothing, Nothing, SafeGetHeatlossMethod(App.AW.CurrentDocument)?.Reports)
        If Edition <> LoopCADEditions.HeatCAD Then reports.Add(New MLHeatingSystemReportItem)
        If Edition <> LoopCADEditions.HeatCAD Then reports.Add(New MLRadiantCoolingSummaryReportItem)
        reports.Add(New HeatCADHeatingSystemSummaryItem)
        reports.Add(New HeatingSystemDesignReportItem)
        reports.Add(New HeatingSystemSummaryReportItem)
        reports.Add(New SpreadsheetHeatingSystemSummaryReportItem)
        reports.Add(New HeatlossDetailedReportItem)
        reports.Add(New RoomByRoomLayoutReportItem)
        reports.Add(New CoilMappingReportItem)
        reports.Add(New MLSupplySummaryReportItem)
        reports.Add(New MLSnowmeltDesignReportItem)
        reports.Add(New SnowmeltDesignReportItem)
        reports.Add(New SSSnowmeltDesignReportItem)
        reports.Add(New EquipmentSelectionReportItem)
        reports.Add(New QuotationReportItem(QuoteItem.QuoteMode.Detailed))
        reports.Add(New BudgetQuotationReportItem(QuoteItem.QuoteMode.Budget))
        reports.Add(New CSASummarySheetReportItem)
        reports.Add(New MJLoadSummaryReportItem)
        reports.Add(New MJSinglePageLoadSummaryReportItem)
        reports.Add(New MJFormJ1ReportEntry)
        reports.Add(New MJFormJ1RoomReportItem)
        reports.Add(New MJWorksheetReportItem)
        reports.Add(New MJAEDReportItem)
        reports.Add(New MJComparativeAnalysisReportItem)
        reports.Add(New DrawingRpt)
        reports.Add(New CurrentViewReport)
    End Sub
#End Region

End Class
