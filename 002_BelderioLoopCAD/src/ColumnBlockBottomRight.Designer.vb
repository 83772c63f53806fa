Partial Public Class ColumnBlockBottomRight
    Inherits DataDynamics.ActiveReports.ActiveReport
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ColumnBlockBottomRight))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.VentHeatSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblVentTitle = New DataDynamics.ActiveReports.Label()
        Me.VentCoolSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.VentHeatSubReport, Me.lblVentTitle, Me.VentCoolSubReport})
        Me.Detail1.Height = 0.364583!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'VentHeatSubReport
        '
        Me.VentHeatSubReport.CloseBorder = False
        Me.VentHeatSubReport.Height = 0.134!
        Me.VentHeatSubReport.Left = 0.0!
        Me.VentHeatSubReport.Name = "VentHeatSubReport"
        Me.VentHeatSubReport.Report = Nothing
        Me.VentHeatSubReport.ReportName = "Ventilation"
        Me.VentHeatSubReport.Top = 0.1750001!
        Me.VentHeatSubReport.Width = 2.332!
        '
        'lblVentTitle
        '
        Me.lblVentTitle.Height = 0.165!
        Me.lblVentTitle.HyperLink = Nothing
        Me.lblVentTitle.Left = 0.0!
        Me.lblVentTitle.Name = "lblVentTitle"
        Me.lblVentTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblVentTitle.Text = "Ventilation"
        Me.lblVentTitle.Top = 0.0!
        Me.lblVentTitle.Width = 2.332!
        '
        'VentCoolSubReport
        '
        Me.VentCoolSubReport.CloseBorder = False
        Me.VentCoolSubReport.Height = 0.134!
        Me.VentCoolSubReport.Left = 2.431!
        Me.VentCoolSubReport.Name = "VentCoolSubReport"
        Me.VentCoolSubReport.Report = Nothing
        Me.VentCoolSubReport.ReportName = "Ventilation"
        Me.VentCoolSubReport.Top = 0.175!
        Me.VentCoolSubReport.Width = 2.369!
        '
        'ColumnBlockBottomRight
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.0!
        Me.PageSettings.Margins.Left = 0.0!
        Me.PageSettings.Margins.Right = 0.0!
        Me.PageSettings.Margins.Top = 0.0!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 4.8!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" & _
            "nt-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
        CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents VentHeatSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblVentTitle As DataDynamics.ActiveReports.Label
    Private WithEvents VentCoolSubReport As DataDynamics.ActiveReports.SubReport
End Class
