<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MLManifoldSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'DataDynamics.ActiveReports.ActiveReport overrides dispose to finalize the component list
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents ManifoldSummaryDetail As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the report designer
    'It can be modified using the report designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLManifoldSummaryReport))
        Me.ManifoldSummaryDetail = New DataDynamics.ActiveReports.Detail
        Me.ManifoldSummaryDetailSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ManifoldSummaryDetail
        '
        Me.ManifoldSummaryDetail.ColumnSpacing = 0.0!
        Me.ManifoldSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldSummaryDetailSubReport})
        Me.ManifoldSummaryDetail.Height = 0.3541667!
        Me.ManifoldSummaryDetail.Name = "ManifoldSummaryDetail"
        '
        'ManifoldSummaryDetailSubReport
        '
        Me.ManifoldSummaryDetailSubReport.CloseBorder = False
        Me.ManifoldSummaryDetailSubReport.Height = 0.25!
        Me.ManifoldSummaryDetailSubReport.Left = 0.0!
        Me.ManifoldSummaryDetailSubReport.Name = "ManifoldSummaryDetailSubReport"
        Me.ManifoldSummaryDetailSubReport.Report = Nothing
        Me.ManifoldSummaryDetailSubReport.ReportName = "ManifoldSummaryDetailSubReport"
        Me.ManifoldSummaryDetailSubReport.Top = 0.0625!
        Me.ManifoldSummaryDetailSubReport.Width = 9.938!
        '
        'MLManifoldSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.906!
        Me.Sections.Add(Me.ManifoldSummaryDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ManifoldSummaryDetailSubReport As DataDynamics.ActiveReports.SubReport
End Class
