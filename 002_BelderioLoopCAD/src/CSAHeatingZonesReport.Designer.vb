Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSAHeatingZonesReport
    Inherits DataDynamics.ActiveReports.ActiveReport

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Designer
  Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
  Private WithEvents lblHeatingZonesTitle As DataDynamics.ActiveReports.Label
  Private WithEvents HeatingZonesSubReport As DataDynamics.ActiveReports.SubReport

  ''NOTE: The following procedure is required by the ActiveReports Designer
  ''It can be modified using the ActiveReports Designer.
  ''Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAHeatingZonesReport))
    Me.Detail1 = New DataDynamics.ActiveReports.Detail
    Me.lblHeatingZonesTitle = New DataDynamics.ActiveReports.Label
    Me.HeatingZonesSubReport = New DataDynamics.ActiveReports.SubReport
    CType(Me.lblHeatingZonesTitle,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
    '
    'Detail1
    '
    Me.Detail1.ColumnSpacing = 0!
    Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblHeatingZonesTitle, Me.HeatingZonesSubReport})
    Me.Detail1.Height = 0.4!
    Me.Detail1.Name = "Detail1"
    '
    'lblHeatingZonesTitle
    '
    Me.lblHeatingZonesTitle.Height = 0.199!
    Me.lblHeatingZonesTitle.HyperLink = Nothing
    Me.lblHeatingZonesTitle.Left = 0!
    Me.lblHeatingZonesTitle.Name = "lblHeatingZonesTitle"
    Me.lblHeatingZonesTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
    Me.lblHeatingZonesTitle.Text = "Heating Zones"
    Me.lblHeatingZonesTitle.Top = 0!
    Me.lblHeatingZonesTitle.Width = 2.608!
    '
    'HeatingZonesSubReport
    '
    Me.HeatingZonesSubReport.CloseBorder = false
    Me.HeatingZonesSubReport.Height = 0.136!
    Me.HeatingZonesSubReport.Left = 0.02!
    Me.HeatingZonesSubReport.Name = "HeatingZonesSubReport"
    Me.HeatingZonesSubReport.Report = Nothing
    Me.HeatingZonesSubReport.ReportName = "Heating Zones Table"
    Me.HeatingZonesSubReport.Top = 0.199!
    Me.HeatingZonesSubReport.Width = 9.5!
    '
    'CSAHeatingZonesReport
    '
    Me.MasterReport = false
    Me.PageSettings.PaperHeight = 11!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 10!
    Me.Sections.Add(Me.Detail1)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" & _ 
                "; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita"& _ 
                "lic", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
    CType(Me.lblHeatingZonesTitle,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me,System.ComponentModel.ISupportInitialize).EndInit

  End Sub
End Class
