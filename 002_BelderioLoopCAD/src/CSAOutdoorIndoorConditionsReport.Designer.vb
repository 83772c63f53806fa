<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSAOutdoorIndoorConditionsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport overrides dispose to clean up component list.
    Protected Overrides Overloads Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAOutdoorIndoorConditionsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.OutdoorConSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.IndoorConSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblOutdoorTitle = New DataDynamics.ActiveReports.Label()
        Me.lblIndoorTitle = New DataDynamics.ActiveReports.Label()
        Me.lbltotalheating = New DataDynamics.ActiveReports.Label()
        Me.lbltotalcooling = New DataDynamics.ActiveReports.Label()
        Me.lbllatentfactor = New DataDynamics.ActiveReports.Label()
        CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbltotalheating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbltotalcooling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbllatentfactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        ' 
        ' Detail1
        ' 
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.OutdoorConSubReport, Me.IndoorConSubReport, Me.lblOutdoorTitle, Me.lblIndoorTitle, Me.lbltotalheating, Me.lbltotalcooling, Me.lbllatentfactor})
        Me.Detail1.Height = 0.7291666F
        Me.Detail1.Name = "Detail1"
        ' 
        ' OutdoorConSubReport
        ' 
        Me.OutdoorConSubReport.CloseBorder = False
        Me.OutdoorConSubReport.Height = 0.197F
        Me.OutdoorConSubReport.Left = 0F
        Me.OutdoorConSubReport.Name = "OutdoorConSubReport"
        Me.OutdoorConSubReport.Report = Nothing
        Me.OutdoorConSubReport.ReportName = "Outdoor Conditions"
        Me.OutdoorConSubReport.Top = 0.491F
        Me.OutdoorConSubReport.Width = 4.375F
        ' 
        ' IndoorConSubReport
        ' 
        Me.IndoorConSubReport.CloseBorder = False
        Me.IndoorConSubReport.Height = 0.197F
        Me.IndoorConSubReport.Left = 4.483F
        Me.IndoorConSubReport.Name = "IndoorConSubReport"
        Me.IndoorConSubReport.Report = Nothing
        Me.IndoorConSubReport.ReportName = "Indoor Conditions"
        Me.IndoorConSubReport.Top = 0.491F
        Me.IndoorConSubReport.Width = 5.000001F
        ' 
        ' lblOutdoorTitle
        ' 
        Me.lblOutdoorTitle.Height = 0.199F
        Me.lblOutdoorTitle.HyperLink = Nothing
        Me.lblOutdoorTitle.Left = 0F
        Me.lblOutdoorTitle.Name = "lblOutdoorTitle"
        Me.lblOutdoorTitle.Style = "font-family: Arial; font-weight: bold"
        Me.lblOutdoorTitle.Text = "Outdoor Conditions"
        Me.lblOutdoorTitle.Top = 0.292F
        Me.lblOutdoorTitle.Width = 4.375F
        ' 
        ' lblIndoorTitle
        ' 
        Me.lblIndoorTitle.Height = 0.1990001F
        Me.lblIndoorTitle.HyperLink = Nothing
        Me.lblIndoorTitle.Left = 4.483F
        Me.lblIndoorTitle.Name = "lblIndoorTitle"
        Me.lblIndoorTitle.Style = "font-family: Arial; font-weight: bold"
        Me.lblIndoorTitle.Text = "Indoor Conditions"
        Me.lblIndoorTitle.Top = 0.2920003F
        Me.lblIndoorTitle.Width = 5.000001F
        ' 
        ' lbltotalheating
        ' 
        Me.lbltotalheating.Height = 0.199F
        Me.lbltotalheating.HyperLink = Nothing
        Me.lbltotalheating.Left = 0F
        Me.lbltotalheating.Name = "lbltotalheating"
        Me.lbltotalheating.Style = "font-family: Arial; font-weight: bold"
        Me.lbltotalheating.Text = "Total Heating: "
        Me.lbltotalheating.Top = 2.980232E-08F
        Me.lbltotalheating.Width = 2.125F
        ' 
        ' lbltotalcooling
        ' 
        Me.lbltotalcooling.Height = 0.199F
        Me.lbltotalcooling.HyperLink = Nothing
        Me.lbltotalcooling.Left = 2.244F
        Me.lbltotalcooling.Name = "lbltotalcooling"
        Me.lbltotalcooling.Style = "font-family: Arial; font-weight: bold"
        Me.lbltotalcooling.Text = "Total Cooling: "
        Me.lbltotalcooling.Top = 4.842877E-08F
        Me.lbltotalcooling.Width = 2.131F
        ' 
        ' lbllatentfactor
        ' 
        Me.lbllatentfactor.Height = 0.199F
        Me.lbllatentfactor.HyperLink = Nothing
        Me.lbllatentfactor.Left = 4.483F
        Me.lbllatentfactor.Name = "lbllatentfactor"
        Me.lbllatentfactor.Style = "font-family: Arial; font-weight: bold"
        Me.lbllatentfactor.Text = "Latent Factor:"
        Me.lbllatentfactor.Top = 0F
        Me.lbllatentfactor.Width = 2.131F
        ' 
        ' CSAOutdoorIndoorConditionsReport
        ' 
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5F
        Me.PageSettings.Margins.Left = 0.5F
        Me.PageSettings.Margins.Right = 0.5F
        Me.PageSettings.Margins.Top = 0.5F
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11F
        Me.PageSettings.PaperWidth = 8.5F
        Me.PrintWidth = 10F
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbltotalheating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbltotalcooling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbllatentfactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Private WithEvents OutdoorConSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents IndoorConSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblOutdoorTitle As DataDynamics.ActiveReports.Label
    Private WithEvents lblIndoorTitle As DataDynamics.ActiveReports.Label
    Private WithEvents lbltotalheating As DataDynamics.ActiveReports.Label
    Private WithEvents lbltotalcooling As DataDynamics.ActiveReports.Label
    Private WithEvents lbllatentfactor As DataDynamics.ActiveReports.Label
End Class
