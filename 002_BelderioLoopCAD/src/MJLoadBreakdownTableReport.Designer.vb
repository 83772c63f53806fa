#Region "TN Designer"
Partial Public Class MJLoadBreakdownTableReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJLoadBreakdownTableReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.HeatingLoadSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblloadbreakdown = New DataDynamics.ActiveReports.Label()
        Me.lblTableCaption = New DataDynamics.ActiveReports.Label()
        Me.lblSHR = New DataDynamics.ActiveReports.Label()
        Me.lblTons = New DataDynamics.ActiveReports.Label()
        Me.lblSqftTons = New DataDynamics.ActiveReports.Label()
        Me.lblCFMSqFt = New DataDynamics.ActiveReports.Label()
        Me.lblEstHeatingCFM = New DataDynamics.ActiveReports.Label()
        Me.lblCoolingCFM = New DataDynamics.ActiveReports.Label()
        Me.lblHeatingDeltaT = New DataDynamics.ActiveReports.Label()
        Me.lblCoolingDeltaT = New DataDynamics.ActiveReports.Label()
        CType(Me.lblloadbreakdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTableCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSHR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSqftTons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCFMSqFt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEstHeatingCFM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCoolingCFM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeatingDeltaT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCoolingDeltaT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingLoadSubReport, Me.lblloadbreakdown, Me.lblTableCaption, Me.lblSHR, Me.lblTons, Me.lblSqftTons, Me.lblCFMSqFt, Me.lblEstHeatingCFM, Me.lblCoolingCFM, Me.lblHeatingDeltaT, Me.lblCoolingDeltaT})
        Me.Detail1.Height = 1.5925!
        Me.Detail1.Name = "Detail1"
        '
        'HeatingLoadSubReport
        '
        Me.HeatingLoadSubReport.CloseBorder = False
        Me.HeatingLoadSubReport.Height = 0.5730001!
        Me.HeatingLoadSubReport.Left = 0.0!
        Me.HeatingLoadSubReport.Name = "HeatingLoadSubReport"
        Me.HeatingLoadSubReport.Report = Nothing
        Me.HeatingLoadSubReport.ReportName = "Heating Load Table"
        Me.HeatingLoadSubReport.Top = 0.1989999!
        Me.HeatingLoadSubReport.Width = 4.518!
        '
        'lblloadbreakdown
        '
        Me.lblloadbreakdown.Height = 0.199!
        Me.lblloadbreakdown.HyperLink = Nothing
        Me.lblloadbreakdown.Left = 0.0!
        Me.lblloadbreakdown.Name = "lblloadbreakdown"
        Me.lblloadbreakdown.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblloadbreakdown.Text = "Load Breakdown"
        Me.lblloadbreakdown.Top = 0.0!
        Me.lblloadbreakdown.Width = 4.517999!
        '
        'lblTableCaption
        '
        Me.lblTableCaption.Height = 0.125!
        Me.lblTableCaption.HyperLink = Nothing
        Me.lblTableCaption.Left = 0.0!
        Me.lblTableCaption.Name = "lblTableCaption"
        Me.lblTableCaption.Style = "font-size: 6.75pt; font-weight: normal; ddo-char-set: 0"
        Me.lblTableCaption.Text = "* Peak Load Procedure"
        Me.lblTableCaption.Top = 0.7919998!
        Me.lblTableCaption.Width = 2.906!
        '
        'lblSHR
        '
        Me.lblSHR.Height = 0.1340001!
        Me.lblSHR.HyperLink = Nothing
        Me.lblSHR.Left = 1.611!
        Me.lblSHR.Name = "lblSHR"
        Me.lblSHR.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblSHR.Text = "SHR"
        Me.lblSHR.Top = 0.973!
        Me.lblSHR.Width = 1.295!
        '
        'lblTons
        '
        Me.lblTons.Height = 0.1340001!
        Me.lblTons.HyperLink = Nothing
        Me.lblTons.Left = 1.611!
        Me.lblTons.Name = "lblTons"
        Me.lblTons.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblTons.Text = "TON"
        Me.lblTons.Top = 1.107!
        Me.lblTons.Width = 1.295!
        '
        'lblSqftTons
        '
        Me.lblSqftTons.Height = 0.1340001!
        Me.lblSqftTons.HyperLink = Nothing
        Me.lblSqftTons.Left = 1.611!
        Me.lblSqftTons.Name = "lblSqftTons"
        Me.lblSqftTons.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblSqftTons.Text = "SqFtTons"
        Me.lblSqftTons.Top = 1.241!
        Me.lblSqftTons.Width = 1.295!
        '
        'lblCFMSqFt
        '
        Me.lblCFMSqFt.Height = 0.1340001!
        Me.lblCFMSqFt.HyperLink = Nothing
        Me.lblCFMSqFt.Left = 1.611!
        Me.lblCFMSqFt.Name = "lblCFMSqFt"
        Me.lblCFMSqFt.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblCFMSqFt.Text = "CFMSqFt"
        Me.lblCFMSqFt.Top = 1.375!
        Me.lblCFMSqFt.Width = 1.295!
        '
        'lblEstHeatingCFM
        '
        Me.lblEstHeatingCFM.Height = 0.1340001!
        Me.lblEstHeatingCFM.HyperLink = Nothing
        Me.lblEstHeatingCFM.Left = 0.0!
        Me.lblEstHeatingCFM.Name = "lblEstHeatingCFM"
        Me.lblEstHeatingCFM.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblEstHeatingCFM.Text = "Est. Heating CFM"
        Me.lblEstHeatingCFM.Top = 1.241!
        Me.lblEstHeatingCFM.Width = 1.611!
        '
        'lblCoolingCFM
        '
        Me.lblCoolingCFM.Height = 0.1340001!
        Me.lblCoolingCFM.HyperLink = Nothing
        Me.lblCoolingCFM.Left = 0.0!
        Me.lblCoolingCFM.Name = "lblCoolingCFM"
        Me.lblCoolingCFM.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblCoolingCFM.Text = "Est. Cooling CFM"
        Me.lblCoolingCFM.Top = 1.375!
        Me.lblCoolingCFM.Width = 1.611!
        '
        'lblHeatingDeltaT
        '
        Me.lblHeatingDeltaT.Height = 0.1340001!
        Me.lblHeatingDeltaT.HyperLink = Nothing
        Me.lblHeatingDeltaT.Left = 0.0!
        Me.lblHeatingDeltaT.Name = "lblHeatingDeltaT"
        Me.lblHeatingDeltaT.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblHeatingDeltaT.Text = "Heating DeltaT"
        Me.lblHeatingDeltaT.Top = 0.973!
        Me.lblHeatingDeltaT.Width = 1.611!
        '
        'lblCoolingDeltaT
        '
        Me.lblCoolingDeltaT.Height = 0.1340001!
        Me.lblCoolingDeltaT.HyperLink = Nothing
        Me.lblCoolingDeltaT.Left = 0.0!
        Me.lblCoolingDeltaT.Name = "lblCoolingDeltaT"
        Me.lblCoolingDeltaT.Style = "font-family: Arial; font-size: 6.75pt; font-weight: normal"
        Me.lblCoolingDeltaT.Text = "Cooling DeltaT"
        Me.lblCoolingDeltaT.Top = 1.107!
        Me.lblCoolingDeltaT.Width = 1.611!
        '
        'MJLoadBreakdownTableReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 4.697167!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblloadbreakdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTableCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSHR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSqftTons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCFMSqFt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEstHeatingCFM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCoolingCFM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeatingDeltaT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCoolingDeltaT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents HeatingLoadSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblloadbreakdown As DataDynamics.ActiveReports.Label
    Private WithEvents lblTableCaption As DataDynamics.ActiveReports.Label
    Private WithEvents lblSHR As DataDynamics.ActiveReports.Label
    Private WithEvents lblTons As DataDynamics.ActiveReports.Label
    Private WithEvents lblSqftTons As DataDynamics.ActiveReports.Label
    Private WithEvents lblEstHeatingCFM As DataDynamics.ActiveReports.Label
    Private WithEvents lblCFMSqFt As DataDynamics.ActiveReports.Label
    Private WithEvents lblCoolingCFM As DataDynamics.ActiveReports.Label
    Private WithEvents lblHeatingDeltaT As DataDynamics.ActiveReports.Label
    Private WithEvents lblCoolingDeltaT As DataDynamics.ActiveReports.Label
End Class
#End Region
