' Empty options control that the Excel exporter hands back; it declares no members.
Imports Belderio.CAD.Application

Public Class ExcelExportOptionsControl
    Implements IExportOptionsControl

End Class
