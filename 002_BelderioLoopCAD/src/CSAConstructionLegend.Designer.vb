<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class CSAConstructionLegend
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReports Designer generated code
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Details As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAConstructionLegend))
        Me.Details = New DataDynamics.ActiveReports.Detail()
        Me.CSAConstructionLegendSubreport = New DataDynamics.ActiveReports.SubReport()
        Me.ConstructionLegendLabel = New DataDynamics.ActiveReports.Label()
        CType(Me.ConstructionLegendLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Details
        '
        Me.Details.ColumnSpacing = 0!
        Me.Details.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.CSAConstructionLegendSubreport, Me.ConstructionLegendLabel})
        Me.Details.Height = 0.53125!
        Me.Details.KeepTogether = True
        Me.Details.Name = "Details"
        '
        'CSAConstructionLegendSubreport
        '
        Me.CSAConstructionLegendSubreport.CloseBorder = False
        Me.CSAConstructionLegendSubreport.Height = 0.219!
        Me.CSAConstructionLegendSubreport.Left = 0!
        Me.CSAConstructionLegendSubreport.Name = "CSAConstructionLegendSubreport"
        Me.CSAConstructionLegendSubreport.Report = Nothing
        Me.CSAConstructionLegendSubreport.ReportName = "ConstructionLegendSubreport"
        Me.CSAConstructionLegendSubreport.Top = 0.25!
        Me.CSAConstructionLegendSubreport.Width = 9.95!
        '
        'ConstructionLegendLabel
        '
        Me.ConstructionLegendLabel.Height = 0.25!
        Me.ConstructionLegendLabel.HyperLink = Nothing
        Me.ConstructionLegendLabel.Left = 0!
        Me.ConstructionLegendLabel.Name = "ConstructionLegendLabel"
        Me.ConstructionLegendLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ConstructionLegendLabel.Text = "CSA Construction Legend"
        Me.ConstructionLegendLabel.Top = 0!
        Me.ConstructionLegendLabel.Width = 4.625!
        '
        'CSAConstructionLegend
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Details)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" &
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.ConstructionLegendLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents CSAConstructionLegendSubreport As DataDynamics.ActiveReports.SubReport
    Private WithEvents ConstructionLegendLabel As DataDynamics.ActiveReports.Label
End Class
