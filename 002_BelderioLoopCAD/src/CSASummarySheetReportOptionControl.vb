Imports Belderio.CAD.Application
Imports Belderio.Reports
Imports DevComponents.DotNetBar

Partial Public Class CSASummarySheetReportOptionControl
    Implements IReportOptionControl

End Class
