Imports Belderio.CAD.Application
Imports Belderio.Quotation

' The part of the add-on base that adds the program's views and reports to the workspace; it
' waits outside the build (.wip) until the steps and report items compile.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Views"
    ''' <summary>The program's start page: new, open and recent projects, status, news.</summary>
    Private Sub AddStartPage(desktop As Desktop)
        desktop.AddView(New LoopCADMainMenu)
    End Sub

    ''' <summary>
    ''' The design steps in the order a project is worked: building data, floor plan drawing,
    ''' circuits, quick design, manifolds and circuits, snow melt, ducts, review, materials list.
    ''' Each step shows itself only for the projects it applies to.
    ''' </summary>
    Private Sub AddDesignSteps(desktop As Desktop)
        desktop.AddView(New BuildingDataStepDataBound)
        desktop.AddView(New DrawFloorplanStep)
        desktop.AddView(New CircuitStep)
        desktop.AddView(New QuickDesignStep)
        desktop.AddView(New CircuitGridStep)
        desktop.AddView(New SnowMeltStep)
        desktop.AddView(New DuctStep)
        desktop.AddView(New ReviewStep)
        desktop.AddView(New MaterialsListStep)
        ' The heat loss method conversion joins the Tools menu with its dialog's code.
        desktop.MenuSites.ToolsMenu.AddCommand(New ConvertHeatLossMethodCommand)
    End Sub
#End Region

#Region "Reports"
    ''' <summary>
    ''' Every report of the program; each decides for the current project whether it is offered.
    ''' The HeatCAD edition's heating system summary stands in for the materials list one.
    ''' </summary>
    Private Sub AddReports(reports As ReportCollection)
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
        reports.Add(New CSALoadSummaryReportItem)
        reports.Add(New CSASinglePageLoadSummaryReportItem)
        reports.Add(New CSARoomDetailsReportItem)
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
