Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports Belderio.HeatLoss.ManualJ
Imports Avant = System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MJOutdoorIndoorConditionsReport
   Inherits DataDynamics.ActiveReports.ActiveReport

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
      End If
      MyBase.Dispose(disposing)
   End Sub

   Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJOutdoorIndoorConditionsReport))
      Me.Detail1 = New DataDynamics.ActiveReports.Detail()
      Me.OutdoorConSubReport = New DataDynamics.ActiveReports.SubReport()
      Me.IndoorConSubReport = New DataDynamics.ActiveReports.SubReport()
      Me.lblOutdoorTitle = New DataDynamics.ActiveReports.Label()
      Me.lblIndoorTitle = New DataDynamics.ActiveReports.Label()
      Me.lbltotalheating = New DataDynamics.ActiveReports.Label()
      Me.lbltotalsensible = New DataDynamics.ActiveReports.Label()
      Me.lbltotallatent = New DataDynamics.ActiveReports.Label()
      CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lbltotalheating, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lbltotalsensible, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lbltotallatent, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
      '
      'Detail1
      '
      Me.Detail1.ColumnSpacing = 0.0!
      Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.OutdoorConSubReport, Me.IndoorConSubReport, Me.lblOutdoorTitle, Me.lblIndoorTitle, Me.lbltotalheating, Me.lbltotalsensible, Me.lbltotallatent})
      Me.Detail1.Height = 0.7810833!
      Me.Detail1.Name = "Detail1"
      '
      'OutdoorConSubReport
      '
      Me.OutdoorConSubReport.CloseBorder = False
      Me.OutdoorConSubReport.Height = 0.197!
      Me.OutdoorConSubReport.Left = 0.0!
      Me.OutdoorConSubReport.Name = "OutdoorConSubReport"
      Me.OutdoorConSubReport.Report = Nothing
      Me.OutdoorConSubReport.ReportName = "Outdoor Conditions"
      Me.OutdoorConSubReport.Top = 0.491!
      Me.OutdoorConSubReport.Width = 4.375!
      '
      'IndoorConSubReport
      '
      Me.IndoorConSubReport.CloseBorder = False
      Me.IndoorConSubReport.Height = 0.197!
      Me.IndoorConSubReport.Left = 4.483!
      Me.IndoorConSubReport.Name = "IndoorConSubReport"
      Me.IndoorConSubReport.Report = Nothing
      Me.IndoorConSubReport.ReportName = "Indoor Conditions"
      Me.IndoorConSubReport.Top = 0.491!
      Me.IndoorConSubReport.Width = 4.375!
      '
      'lblOutdoorTitle
      '
      Me.lblOutdoorTitle.Height = 0.199!
      Me.lblOutdoorTitle.HyperLink = Nothing
      Me.lblOutdoorTitle.Left = 0.0!
      Me.lblOutdoorTitle.Name = "lblOutdoorTitle"
      Me.lblOutdoorTitle.Style = "font-family: Arial; font-weight: bold"
      Me.lblOutdoorTitle.Text = "Outdoor Conditions"
      Me.lblOutdoorTitle.Top = 0.292!
      Me.lblOutdoorTitle.Width = 4.375!
      '
      'lblIndoorTitle
      '
      Me.lblIndoorTitle.Height = 0.1990001!
      Me.lblIndoorTitle.HyperLink = Nothing
      Me.lblIndoorTitle.Left = 4.483!
      Me.lblIndoorTitle.Name = "lblIndoorTitle"
      Me.lblIndoorTitle.Style = "font-family: Arial; font-weight: bold"
      Me.lblIndoorTitle.Text = "Indoor Conditions"
      Me.lblIndoorTitle.Top = 0.2920003!
      Me.lblIndoorTitle.Width = 4.375!
      '
      'lbltotalheating
      '
      Me.lbltotalheating.Height = 0.199!
      Me.lbltotalheating.HyperLink = Nothing
      Me.lbltotalheating.Left = 0.0!
      Me.lbltotalheating.Name = "lbltotalheating"
      Me.lbltotalheating.Style = "font-family: Arial; font-weight: bold"
      Me.lbltotalheating.Text = "Total Heating: "
      Me.lbltotalheating.Top = 0.0!
      Me.lbltotalheating.Width = 2.125!
      '
      'lbltotalsensible
      '
      Me.lbltotalsensible.Height = 0.199!
      Me.lbltotalsensible.HyperLink = Nothing
      Me.lbltotalsensible.Left = 2.244!
      Me.lbltotalsensible.Name = "lbltotalsensible"
      Me.lbltotalsensible.Style = "font-family: Arial; font-weight: bold"
      Me.lbltotalsensible.Text = "Total Sensible: "
      Me.lbltotalsensible.Top = 1.862645E-08!
      Me.lbltotalsensible.Width = 2.131!
      '
      'lbltotallatent
      '
      Me.lbltotallatent.Height = 0.199!
      Me.lbltotallatent.HyperLink = Nothing
      Me.lbltotallatent.Left = 4.489!
      Me.lbltotallatent.Name = "lbltotallatent"
      Me.lbltotallatent.Style = "font-family: Arial; font-weight: bold"
      Me.lbltotallatent.Text = "Total Latent: "
      Me.lbltotallatent.Top = 1.862645E-08!
      Me.lbltotallatent.Width = 2.125!
      '
      'MJOutdoorIndoorConditionsReport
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
      CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lbltotalheating, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lbltotalsensible, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lbltotallatent, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

   End Sub

   Private WithEvents OutdoorConSubReport As DataDynamics.ActiveReports.SubReport
   Private WithEvents IndoorConSubReport As DataDynamics.ActiveReports.SubReport
   Private WithEvents lblOutdoorTitle As DataDynamics.ActiveReports.Label
   Private WithEvents lblIndoorTitle As DataDynamics.ActiveReports.Label
   Private WithEvents lbltotalheating As DataDynamics.ActiveReports.Label
   Private WithEvents lbltotalsensible As DataDynamics.ActiveReports.Label
   Private WithEvents lbltotallatent As DataDynamics.ActiveReports.Label
End Class
