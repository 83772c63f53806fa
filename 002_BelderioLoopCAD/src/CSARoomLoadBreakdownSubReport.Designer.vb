<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSARoomLoadBreakdownSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSARoomLoadBreakdownSubReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.HeatingLoadSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblloadbreakdown = New DataDynamics.ActiveReports.Label()
        CType(Me.lblloadbreakdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingLoadSubReport, Me.lblloadbreakdown})
        Me.Detail1.Height = 0.8931667!
        Me.Detail1.Name = "Detail1"
        '
        'HeatingLoadSubReport
        '
        Me.HeatingLoadSubReport.CloseBorder = False
        Me.HeatingLoadSubReport.Height = 0.5730001!
        Me.HeatingLoadSubReport.Left = 0!
        Me.HeatingLoadSubReport.Name = "HeatingLoadSubReport"
        Me.HeatingLoadSubReport.Report = Nothing
        Me.HeatingLoadSubReport.ReportName = "Heating Load Table"
        Me.HeatingLoadSubReport.Top = 0.269!
        Me.HeatingLoadSubReport.Width = 4.518!
        '
        'lblloadbreakdown
        '
        Me.lblloadbreakdown.Height = 0.199!
        Me.lblloadbreakdown.HyperLink = Nothing
        Me.lblloadbreakdown.Left = 0!
        Me.lblloadbreakdown.Name = "lblloadbreakdown"
        Me.lblloadbreakdown.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblloadbreakdown.Text = "Load Breakdown"
        Me.lblloadbreakdown.Top = 0.07000002!
        Me.lblloadbreakdown.Width = 4.517999!
        '
        'CSARoomLoadBreakdownSubReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 4.697167!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblloadbreakdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents HeatingLoadSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblloadbreakdown As DataDynamics.ActiveReports.Label
End Class
