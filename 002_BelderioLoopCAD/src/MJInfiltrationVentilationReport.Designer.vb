<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJInfiltrationVentilationReport
	Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReports Designer requires this method
    Protected Overloads Overrides Sub Dispose(ByVal [disposing] As Boolean)
        If [disposing] Then
        End If
        MyBase.Dispose([disposing])
    End Sub


    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

	'NOTE: The following procedure is required by the ActiveReports Designer
	'It can be modified using the ActiveReports Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJInfiltrationVentilationReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.InfiltrationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.VentHeatSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblInfiltrationTitle = New DataDynamics.ActiveReports.Label()
        Me.lblVentTitle = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.VentCoolSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.InfiltrationSubReport, Me.VentHeatSubReport, Me.lblInfiltrationTitle, Me.lblVentTitle, Me.Line1, Me.VentCoolSubReport})
        Me.Detail1.Height = 0.6194165!
        Me.Detail1.Name = "Detail1"
        '
        'InfiltrationSubReport
        '
        Me.InfiltrationSubReport.CloseBorder = False
        Me.InfiltrationSubReport.Height = 0.281!
        Me.InfiltrationSubReport.Left = 0.0!
        Me.InfiltrationSubReport.Name = "InfiltrationSubReport"
        Me.InfiltrationSubReport.Report = Nothing
        Me.InfiltrationSubReport.ReportName = "Infiltration"
        Me.InfiltrationSubReport.Top = 0.269!
        Me.InfiltrationSubReport.Width = 4.375!
        '
        'VentHeatSubReport
        '
        Me.VentHeatSubReport.CloseBorder = False
        Me.VentHeatSubReport.Height = 0.281!
        Me.VentHeatSubReport.Left = 4.483!
        Me.VentHeatSubReport.Name = "VentHeatSubReport"
        Me.VentHeatSubReport.Report = Nothing
        Me.VentHeatSubReport.ReportName = "Ventilation Heating"
        Me.VentHeatSubReport.Top = 0.269!
        Me.VentHeatSubReport.Width = 2.438001!
        '
        'lblInfiltrationTitle
        '
        Me.lblInfiltrationTitle.Height = 0.199!
        Me.lblInfiltrationTitle.HyperLink = Nothing
        Me.lblInfiltrationTitle.Left = 0.0!
        Me.lblInfiltrationTitle.Name = "lblInfiltrationTitle"
        Me.lblInfiltrationTitle.Style = "font-family: Arial; font-weight: bold"
        Me.lblInfiltrationTitle.Text = "Infiltration"
        Me.lblInfiltrationTitle.Top = 0.07!
        Me.lblInfiltrationTitle.Width = 4.375!
        '
        'lblVentTitle
        '
        Me.lblVentTitle.Height = 0.1990001!
        Me.lblVentTitle.HyperLink = Nothing
        Me.lblVentTitle.Left = 4.483!
        Me.lblVentTitle.Name = "lblVentTitle"
        Me.lblVentTitle.Style = "font-family: Arial; font-weight: bold"
        Me.lblVentTitle.Text = "Ventilation"
        Me.lblVentTitle.Top = 0.0700001!
        Me.lblVentTitle.Width = 5.125!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.0!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0.0!
        Me.Line1.Y1 = 0.0!
        Me.Line1.Y2 = 0.0!
        '
        'VentCoolSubReport
        '
        Me.VentCoolSubReport.CloseBorder = False
        Me.VentCoolSubReport.Height = 0.281!
        Me.VentCoolSubReport.Left = 7.170001!
        Me.VentCoolSubReport.Name = "VentCoolSubReport"
        Me.VentCoolSubReport.Report = Nothing
        Me.VentCoolSubReport.ReportName = "Ventilation Cooling"
        Me.VentCoolSubReport.Top = 0.269!
        Me.VentCoolSubReport.Width = 2.438001!
        '
        'MJInfiltrationVentilationReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub


    Private WithEvents InfiltrationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents VentHeatSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblInfiltrationTitle As DataDynamics.ActiveReports.Label
    Private WithEvents lblVentTitle As DataDynamics.ActiveReports.Label
    Private WithEvents Line1 As DataDynamics.ActiveReports.Line
    Private WithEvents VentCoolSubReport As DataDynamics.ActiveReports.SubReport
End Class
