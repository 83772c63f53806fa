Imports Belderio.CAD.Application
Imports Belderio.Quotation

' The part of the add-on base that adds the design steps to the main window.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Views"
    ''' <summary>
    ''' The design steps in the order a project is worked: building data (drawn or spreadsheet),
    ''' heat loss and glazing grids, floor plan drawing, circuits and their areas, quick or system
    ''' design, manifolds and circuits, snow melt, ducts, review, materials list and the
    ''' diagnostics; then the data views (manifold grid, zones, Manual J worksheets, CSA details).
    ''' Each shows itself only for the projects (and modes) it applies to.
    ''' </summary>
    Private Sub AddDesignSteps(desktop As Desktop)
        desktop.AddView(New BuildingDataStepDataBound)
        desktop.AddView(New BuildingGridStep)
        desktop.AddView(New HeatlossSpreadsheetView)
        desktop.AddView(New MJFenestrationStep)
        desktop.AddView(New DrawFloorplanStep)
        desktop.AddView(New CircuitStep)
        desktop.AddView(New EditCircuitAreasStep)
        desktop.AddView(New QuickDesignStep)
        desktop.AddView(New RadiantDesignStep)
        desktop.AddView(New RadiantSpreadsheetView)
        desktop.AddView(New CircuitGridStep)
        desktop.AddView(New CircuitGridStepSS)
        desktop.AddView(New SnowMeltStep)
        desktop.AddView(New SnowMeltSpreadsheetView)
        desktop.AddView(New DuctStep)
        desktop.AddView(New ReviewStep)
        desktop.AddView(New MaterialsListStep)
        desktop.AddView(New DiagnosticsStep)
        desktop.AddView(New RadiantModelDiagnosticsStep)
        ' The views of the project's data, under Data Views.
        desktop.AddDataView(New ManifoldGridView)
        desktop.AddDataView(New ZoneGridView)
        desktop.AddDataView(New MJDiagnosticsControl)
        desktop.AddDataView(New CSAHeatlossDetailView)
        ' The heat loss method conversion joins the Tools menu with its dialog's code.
        desktop.MenuSites.ToolsMenu.AddCommand(New ConvertHeatLossMethodCommand)
    End Sub
#End Region

End Class
