Option Strict Off
Option Explicit On
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.LoopCAD.LoopLayout
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJLoadSummaryReport
	Inherits Belderio.CAD.Application.MasterReportLandscape
				
	'NOTE: The following procedure is required by the ActiveReports Designer
	'It can be modified using the ActiveReports Designer.
	'Do not modify it using the code editor.
	Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
	Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
	Private WithEvents OutdoorIndoorConditionsSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents InfiltrationVentilationSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents FloorplanLevelsSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents TotalBuildingLoadSubReport As DataDynamics.ActiveReports.SubReport

	Private WithEvents AEDChartSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents HeatingCoolingZonesSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents GlazingSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents HotWaterPipingSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents ConstructionSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents DuctLoadsSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents InternalLoadSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
	Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
	Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents DesignLocationSubReport As DataDynamics.ActiveReports.SubReport
	
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJLoadSummaryReport))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail
		Me.lblTitle = New DataDynamics.ActiveReports.Label
		Me.OutdoorIndoorConditionsSubReport = New DataDynamics.ActiveReports.SubReport
		Me.InfiltrationVentilationSubReport = New DataDynamics.ActiveReports.SubReport
		Me.FloorplanLevelsSubReport = New DataDynamics.ActiveReports.SubReport
		Me.TotalBuildingLoadSubReport = New DataDynamics.ActiveReports.SubReport
		Me.AEDChartSubReport = New DataDynamics.ActiveReports.SubReport
		Me.HeatingCoolingZonesSubReport = New DataDynamics.ActiveReports.SubReport
		Me.ConstructionSubReport = New DataDynamics.ActiveReports.SubReport
		Me.GlazingSubReport = New DataDynamics.ActiveReports.SubReport
		Me.HotWaterPipingSubReport = New DataDynamics.ActiveReports.SubReport
		Me.DuctLoadsSubReport = New DataDynamics.ActiveReports.SubReport
		Me.InternalLoadSubReport = New DataDynamics.ActiveReports.SubReport
		Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
		Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
		Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport
		Me.DesignLocationSubReport = New DataDynamics.ActiveReports.SubReport
		CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Detail1.ColumnSpacing = 0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTitle, Me.OutdoorIndoorConditionsSubReport, Me.InfiltrationVentilationSubReport, Me.FloorplanLevelsSubReport, Me.TotalBuildingLoadSubReport, Me.AEDChartSubReport, Me.HeatingCoolingZonesSubReport, Me.ConstructionSubReport, Me.GlazingSubReport, Me.HotWaterPipingSubReport, Me.DuctLoadsSubReport, Me.InternalLoadSubReport})
		Me.Detail1.Height = 3.245585!
		Me.Detail1.Name = "Detail1"
		'
		'lblTitle
		'
		Me.lblTitle.Height = 0.25!
		Me.lblTitle.HyperLink = Nothing
		Me.lblTitle.Left = 0!
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Style = "font-family: Arial; font-size: 12pt; font-weight: bold; ddo-char-set: 1"
		Me.lblTitle.Text = "Manual J Load Summary"
		Me.lblTitle.Top = 0!
		Me.lblTitle.Width = 3.75!
		'
		'OutdoorIndoorConditionsSubReport
		'
		Me.OutdoorIndoorConditionsSubReport.CloseBorder = False
		Me.OutdoorIndoorConditionsSubReport.Height = 0.177!
		Me.OutdoorIndoorConditionsSubReport.Left = 0.176!
		Me.OutdoorIndoorConditionsSubReport.Name = "OutdoorIndoorConditionsSubReport"
		Me.OutdoorIndoorConditionsSubReport.Report = Nothing
		Me.OutdoorIndoorConditionsSubReport.ReportName = "OutdoorIndoorConditions"
		Me.OutdoorIndoorConditionsSubReport.Top = 0.279!
		Me.OutdoorIndoorConditionsSubReport.Width = 9.761!
		'
		'InfiltrationVentilationSubReport
		'
		Me.InfiltrationVentilationSubReport.CloseBorder = False
		Me.InfiltrationVentilationSubReport.Height = 0.177!
		Me.InfiltrationVentilationSubReport.Left = 0.176!
		Me.InfiltrationVentilationSubReport.Name = "InfiltrationVentilationSubReport"
		Me.InfiltrationVentilationSubReport.Report = Nothing
		Me.InfiltrationVentilationSubReport.ReportName = "InfiltrationVentilation"
		Me.InfiltrationVentilationSubReport.Top = 0.5463!
		Me.InfiltrationVentilationSubReport.Width = 9.761!
		'
		'FloorplanLevelsSubReport
		'
		Me.FloorplanLevelsSubReport.CloseBorder = False
		Me.FloorplanLevelsSubReport.Height = 0.177!
		Me.FloorplanLevelsSubReport.Left = 0.176!
		Me.FloorplanLevelsSubReport.Name = "FloorplanLevelsSubReport"
		Me.FloorplanLevelsSubReport.Report = Nothing
		Me.FloorplanLevelsSubReport.ReportName = "FloorplanLevels"
		Me.FloorplanLevelsSubReport.Top = 0.8136!
		Me.FloorplanLevelsSubReport.Width = 9.761!
		'
		'TotalBuildingLoadSubReport
		'
		Me.TotalBuildingLoadSubReport.CloseBorder = False
		Me.TotalBuildingLoadSubReport.Height = 0.177!
		Me.TotalBuildingLoadSubReport.Left = 0.176!
		Me.TotalBuildingLoadSubReport.Name = "TotalBuildingLoadSubReport"
		Me.TotalBuildingLoadSubReport.Report = Nothing
		Me.TotalBuildingLoadSubReport.ReportName = "TotalBuildingLoad"
		Me.TotalBuildingLoadSubReport.Top = 2.4174!
		Me.TotalBuildingLoadSubReport.Width = 9.761!
		'
		'AEDChartSubReport
		'
		Me.AEDChartSubReport.CloseBorder = False
		Me.AEDChartSubReport.Height = 0.177!
		Me.AEDChartSubReport.Left = 0.176!
		Me.AEDChartSubReport.Name = "AEDChartSubReport"
		Me.AEDChartSubReport.Report = Nothing
		Me.AEDChartSubReport.ReportName = "AEDChart"
		Me.AEDChartSubReport.Top = 2.6847!
		Me.AEDChartSubReport.Width = 9.761!
		'
		'HeatingCoolingZonesSubReport
		'
		Me.HeatingCoolingZonesSubReport.CloseBorder = False
		Me.HeatingCoolingZonesSubReport.Height = 0.177!
		Me.HeatingCoolingZonesSubReport.Left = 0.176!
		Me.HeatingCoolingZonesSubReport.Name = "HeatingCoolingZonesSubReport"
		Me.HeatingCoolingZonesSubReport.Report = Nothing
		Me.HeatingCoolingZonesSubReport.ReportName = "HeatingCoolingZones"
		Me.HeatingCoolingZonesSubReport.Top = 2.952!
		Me.HeatingCoolingZonesSubReport.Width = 9.761!
		'
		'ConstructionSubReport
		'
		Me.ConstructionSubReport.CloseBorder = False
		Me.ConstructionSubReport.Height = 0.177!
		Me.ConstructionSubReport.Left = 0.176!
		Me.ConstructionSubReport.Name = "ConstructionSubReport"
		Me.ConstructionSubReport.Report = Nothing
		Me.ConstructionSubReport.ReportName = "Construction"
		Me.ConstructionSubReport.Top = 1.0809!
		Me.ConstructionSubReport.Width = 9.761!
		'
		'GlazingSubReport
		'
		Me.GlazingSubReport.CloseBorder = False
		Me.GlazingSubReport.Height = 0.177!
		Me.GlazingSubReport.Left = 0.176!
		Me.GlazingSubReport.Name = "GlazingSubReport"
		Me.GlazingSubReport.Report = Nothing
		Me.GlazingSubReport.ReportName = "Glazing"
		Me.GlazingSubReport.Top = 1.3482!
		Me.GlazingSubReport.Width = 9.761!
		'
		'HotWaterPipingSubReport
		'
		Me.HotWaterPipingSubReport.CloseBorder = False
		Me.HotWaterPipingSubReport.Height = 0.177!
		Me.HotWaterPipingSubReport.Left = 0.176!
		Me.HotWaterPipingSubReport.Name = "HotWaterPipingSubReport"
		Me.HotWaterPipingSubReport.Report = Nothing
		Me.HotWaterPipingSubReport.ReportName = "Hot Water Piping"
		Me.HotWaterPipingSubReport.Top = 2.1501!
		Me.HotWaterPipingSubReport.Width = 9.761!
		'
		'DuctLoadsSubReport
		'
		Me.DuctLoadsSubReport.CloseBorder = False
		Me.DuctLoadsSubReport.Height = 0.177!
		Me.DuctLoadsSubReport.Left = 0.176!
		Me.DuctLoadsSubReport.Name = "DuctLoadsSubReport"
		Me.DuctLoadsSubReport.Report = Nothing
		Me.DuctLoadsSubReport.ReportName = "Duct Loads"
		Me.DuctLoadsSubReport.Top = 1.6155!
		Me.DuctLoadsSubReport.Width = 9.761!
		'
		'InternalLoadSubReport
		'
		Me.InternalLoadSubReport.CloseBorder = False
		Me.InternalLoadSubReport.Height = 0.177!
		Me.InternalLoadSubReport.Left = 0.176!
		Me.InternalLoadSubReport.Name = "InternalLoadSubReport"
		Me.InternalLoadSubReport.Report = Nothing
		Me.InternalLoadSubReport.ReportName = "Internal Load"
		Me.InternalLoadSubReport.Top = 1.8828!
		Me.InternalLoadSubReport.Width = 9.761!
		'
		'GroupHeader1
		'
		Me.GroupHeader1.Height = 0.1041667!
		Me.GroupHeader1.Name = "GroupHeader1"
		'
		'GroupFooter1
		'
		Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport, Me.DesignLocationSubReport})
		Me.GroupFooter1.Height = 0.375!
		Me.GroupFooter1.Name = "GroupFooter1"
		'
		'WarningsSubReport
		'
		Me.WarningsSubReport.CloseBorder = False
		Me.WarningsSubReport.Height = 0.1149999!
		Me.WarningsSubReport.Left = 0!
		Me.WarningsSubReport.Name = "WarningsSubReport"
		Me.WarningsSubReport.Report = Nothing
		Me.WarningsSubReport.ReportName = "WarningsSubReport"
		Me.WarningsSubReport.Top = 0!
		Me.WarningsSubReport.Width = 9.937!
		'
		'DesignLocationSubReport
		'
		Me.DesignLocationSubReport.CloseBorder = False
		Me.DesignLocationSubReport.Height = 0.1149999!
		Me.DesignLocationSubReport.Left = 0!
		Me.DesignLocationSubReport.Name = "DesignLocationSubReport"
		Me.DesignLocationSubReport.Report = Nothing
		Me.DesignLocationSubReport.ReportName = "FloorplanLevels"
		Me.DesignLocationSubReport.Top = 0.21!
		Me.DesignLocationSubReport.Width = 9.937!
		'
		'MJLoadSummaryReport
		'
		Me.GeneralDisclaimer = ""
		Me.MasterReport = False
		Me.PageSettings.Margins.Bottom = 0.5!
		Me.PageSettings.Margins.Left = 0.5!
		Me.PageSettings.Margins.Right = 0.5!
		Me.PageSettings.Margins.Top = 0.5!
		Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
		Me.PageSettings.PaperHeight = 11.0!
		Me.PageSettings.PaperWidth = 8.5!
		Me.Sections.Add(Me.GroupHeader1)
		Me.Sections.Add(Me.Detail1)
		Me.Sections.Add(Me.GroupFooter1)
		CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
	End Sub
	
End Class
