Partial Class MLZoneHeatingSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport
     'Required by the ActiveReports Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLZoneHeatingSummaryReport))
        Me.ZoneHeatingSummaryDetail = New DataDynamics.ActiveReports.Detail()
        Me.ZoneHeatingSummaryDetailSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ZoneHeatingSummaryDetail
        '
        Me.ZoneHeatingSummaryDetail.ColumnSpacing = 0.0!
        Me.ZoneHeatingSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ZoneHeatingSummaryDetailSubReport})
        Me.ZoneHeatingSummaryDetail.Height = 0.28125!
        Me.ZoneHeatingSummaryDetail.Name = "ZoneHeatingSummaryDetail"
        '
        'ZoneHeatingSummaryDetailSubReport
        '
        Me.ZoneHeatingSummaryDetailSubReport.CloseBorder = False
        Me.ZoneHeatingSummaryDetailSubReport.Height = 0.1565!
        Me.ZoneHeatingSummaryDetailSubReport.Left = 0.0!
        Me.ZoneHeatingSummaryDetailSubReport.Name = "ZoneHeatingSummaryDetailSubReport"
        Me.ZoneHeatingSummaryDetailSubReport.Report = Nothing
        Me.ZoneHeatingSummaryDetailSubReport.ReportName = "ZoneHeatingSummaryDetailSubReport"
        Me.ZoneHeatingSummaryDetailSubReport.Top = 0.0625!
        Me.ZoneHeatingSummaryDetailSubReport.Width = 9.938!
        '
        'MLZoneHeatingSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.906!
        Me.Sections.Add(Me.ZoneHeatingSummaryDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ZoneHeatingSummaryDetailSubReport As DataDynamics.ActiveReports.SubReport

End Class
