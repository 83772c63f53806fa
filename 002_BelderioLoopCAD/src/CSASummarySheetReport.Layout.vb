' Lays out a portrait report titled as the CSA Annex D heat loss and gain summary sheet, with
' project info hidden. Its one detail band holds a single subreport 7.45 wide. Each time that band
' formats, a CSASummarySheetTableReport is built from Building and FieldInfo and placed in the
' subreport, so both properties must be set before the report runs.
Imports System.ComponentModel
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.Reports

Partial Public Class CSASummarySheetReport
    Inherits CAD.Application.MasterReportPortrait

#Region " Designer generated code "

    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReport Designer
    'It can be modified using the ActiveReport Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSASummarySheetReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.CSASummarySheetReportSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.CSASummarySheetReportSubReport})
        Me.Detail1.Height = 0.2604166!
        Me.Detail1.Name = "Detail1"
        '
        'CSASummarySheetReportSubReport
        '
        Me.CSASummarySheetReportSubReport.CloseBorder = False
        Me.CSASummarySheetReportSubReport.Height = 0.187!
        Me.CSASummarySheetReportSubReport.Left = 0.0!
        Me.CSASummarySheetReportSubReport.Name = "CSASummarySheetReportSubReport"
        Me.CSASummarySheetReportSubReport.Report = Nothing
        Me.CSASummarySheetReportSubReport.ReportName = "CSASummarySheet"
        Me.CSASummarySheetReportSubReport.Top = 0.0!
        Me.CSASummarySheetReportSubReport.Width = 7.45!
        '
        'CSASummarySheetReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents CSASummarySheetReportSubReport As DataDynamics.ActiveReports.SubReport
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Active Reports Designer.
        InitializeComponent()
        ReportTitle = "CSA Annex D"
        ReportSubTitle = "Heat loss and gain calculation summary sheet"
        ShowProjectInfo = False
    End Sub

    Public Property FieldInfo As HeatLoss.CSASummarySheetFieldInfo

    Public Property Building As HeatLoss.CSA2012.CSABuilding

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' A new table report is made on every format, so it reads Building and FieldInfo as they
        ' are at that moment.
        Me.CSASummarySheetReportSubReport.Report = New CSASummarySheetTableReport(Me.Building, Me.FieldInfo)
    End Sub

End Class
