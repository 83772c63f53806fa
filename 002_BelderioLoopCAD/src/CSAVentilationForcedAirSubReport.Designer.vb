<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSAVentilationForcedAirSubReport
   Inherits DataDynamics.ActiveReports.ActiveReport

   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
      End If
      MyBase.Dispose(disposing)
   End Sub

   'NOTE: The following procedure is required by the ActiveReports Designer
   'It can be modified using the ActiveReports Designer.
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAVentilationForcedAirSubReport))
      Me.Detail1 = New DataDynamics.ActiveReports.Detail()
      Me.VentHeatSubReport = New DataDynamics.ActiveReports.SubReport()
      Me.lblVentTitle = New DataDynamics.ActiveReports.Label()
      Me.ForcedAirTitle = New DataDynamics.ActiveReports.Label()
      Me.ForcedAirSubReport = New DataDynamics.ActiveReports.SubReport()
      CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ForcedAirTitle, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
      '
      'Detail1
      '
      Me.Detail1.ColumnSpacing = 0.0!
      Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.VentHeatSubReport, Me.lblVentTitle, Me.ForcedAirTitle, Me.ForcedAirSubReport})
      Me.Detail1.Height = 1.161083!
      Me.Detail1.Name = "Detail1"
      '
      'VentHeatSubReport
      '
      Me.VentHeatSubReport.CloseBorder = False
      Me.VentHeatSubReport.Height = 0.281!
      Me.VentHeatSubReport.Left = 0.0!
      Me.VentHeatSubReport.Name = "VentHeatSubReport"
      Me.VentHeatSubReport.Report = Nothing
      Me.VentHeatSubReport.ReportName = "Ventilation Heating"
      Me.VentHeatSubReport.Top = 0.1989999!
      Me.VentHeatSubReport.Width = 5.125001!
      '
      'lblVentTitle
      '
      Me.lblVentTitle.Height = 0.1990001!
      Me.lblVentTitle.HyperLink = Nothing
      Me.lblVentTitle.Left = 0.0!
      Me.lblVentTitle.Name = "lblVentTitle"
      Me.lblVentTitle.Style = "font-family: Arial; font-weight: bold"
      Me.lblVentTitle.Text = "Ventilation"
      Me.lblVentTitle.Top = 0.0!
      Me.lblVentTitle.Width = 5.125!
      '
      'ForcedAirTitle
      '
      Me.ForcedAirTitle.Height = 0.1990001!
      Me.ForcedAirTitle.HyperLink = Nothing
      Me.ForcedAirTitle.Left = 0.0!
      Me.ForcedAirTitle.Name = "ForcedAirTitle"
      Me.ForcedAirTitle.Style = "font-family: Arial; font-weight: bold"
      Me.ForcedAirTitle.Text = "Forced Air"
      Me.ForcedAirTitle.Top = 0.575!
      Me.ForcedAirTitle.Width = 5.125!
      '
      'ForcedAirSubReport
      '
      Me.ForcedAirSubReport.CloseBorder = False
      Me.ForcedAirSubReport.Height = 0.281!
      Me.ForcedAirSubReport.Left = 0.0!
      Me.ForcedAirSubReport.Name = "ForcedAirSubReport"
      Me.ForcedAirSubReport.Report = Nothing
      Me.ForcedAirSubReport.ReportName = "Forced Air Report"
      Me.ForcedAirSubReport.Top = 0.774!
      Me.ForcedAirSubReport.Width = 5.125!
      '
      'CSAVentilationForcedAirSubReport
      '
      Me.MasterReport = False
      Me.PageSettings.Margins.Bottom = 0.5!
      Me.PageSettings.Margins.Left = 0.5!
      Me.PageSettings.Margins.Right = 0.5!
      Me.PageSettings.Margins.Top = 0.5!
      Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
      Me.PageSettings.PaperHeight = 11.0!
      Me.PageSettings.PaperWidth = 8.5!
      Me.PrintWidth = 5.166667!
      Me.ScriptLanguage = "VB.NET"
      Me.Sections.Add(Me.Detail1)
      CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ForcedAirTitle, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

   End Sub
   Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
   Private WithEvents VentHeatSubReport As DataDynamics.ActiveReports.SubReport
   Private WithEvents lblVentTitle As DataDynamics.ActiveReports.Label
   Private WithEvents ForcedAirTitle As DataDynamics.ActiveReports.Label
   Private WithEvents ForcedAirSubReport As DataDynamics.ActiveReports.SubReport
End Class
