' The sections and subreport MJConstructionReport's designer (MJConstructionReport.Designer.vb)
' lays out but does not declare.
Partial Public Class MJConstructionReport
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents ConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
End Class
