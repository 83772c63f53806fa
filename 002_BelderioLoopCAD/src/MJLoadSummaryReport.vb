' Fills a landscape Manual J load summary report from a JBuilding and the project document by
' building each child subreport on demand. The building and the design flag come from the
' constructor or the properties and must be set before the report formats. Detail1_Format creates
' each subreport when its data is present. Otherwise it collapses that subreport to zero height,
' hides it, and in some cases moves lower subreports up into the freed slot. GroupFooter1_Format
' shows warnings and a custom design location only when they exist, and hides the whole footer
' when neither does.
Option Strict Off
Option Explicit On
Imports System.Collections.ObjectModel

Imports Belderio.CAD.Document
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports Belderio.CAD.Viewer
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.HeatLoss

Public Class MJLoadSummaryReport
	Inherits Belderio.CAD.Application.MasterReportLandscape

	''' <summary>
	''' Read by both format handlers without a null check, so it must be assigned before the report
	''' runs.
	''' </summary>
	Private m_JBuilding As JBuilding
	''' <summary>
	''' Passed only to the construction and glazing subreports.
	''' </summary>
	Private m_IsProposedDesign As Boolean

	''' <summary>
	''' Leaves the building and Project unset, so a caller using this constructor must assign both
	''' before formatting.
	''' </summary>
	Public Sub New()
		'This call is required by the Active Reports Designer
		InitializeComponent()
		ReportTitle = "Load Report"
		ReportSubTitle = "Manual J8 Load Calculation"

	End Sub
	Public Sub New(ByVal project As CADDocument, ByVal building As JBuilding)
		'This call is required by the Active Reports Designer
		InitializeComponent()
		ReportTitle = "Load Report"
		ReportSubTitle = "Manual J8 Load Calculation"
		Me.Project = project
		m_JBuilding = building

	End Sub

	Public Property JBuilding As JBuilding
		Get
			Return m_JBuilding
		End Get
		Set(value As JBuilding)
			m_JBuilding = value
		End Set
	End Property

	Public Property IsProposedDesign As Boolean
		Get
			Return m_IsProposedDesign
		End Get
		Set(value As Boolean)
			m_IsProposedDesign = value
		End Set
	End Property
#Region "EventHanders"

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        Me.OutdoorIndoorConditionsSubReport.Report = New MJOutdoorIndoorConditionsReport(m_JBuilding)
        Me.InfiltrationVentilationSubReport.Report = New MJInfiltrationVentilationReport(m_JBuilding)
        ' The floorplan levels subreport is built only when the project has at least one
        ' floorplan.
        If Project.Floorplans.Count > 0 Then
            Me.FloorplanLevelsSubReport.Report = New MJFloorplanLevelsReport(Project, m_JBuilding)
        Else
            Me.FloorplanLevelsSubReport.Height = 0
            Me.FloorplanLevelsSubReport.Visible = False
        End If

        Dim oConstructionSummary As Collection(Of MJConstructionSummaryCollection) = MJReportFunctions.GetConstructionSummaryList(JBuilding.AllRooms)
        If oConstructionSummary.Count > 0 Then
            Me.ConstructionSubReport.Report = New MJConstructionReport(JBuilding, oConstructionSummary, m_IsProposedDesign)
        Else
            Me.ConstructionSubReport.Height = 0
            Me.ConstructionSubReport.Visible = False
            ' The chain moves each subreport into the slot of the one above it, working from the
            ' bottom up so each source location is read before it is overwritten. Glazing ends up
            ' in Construction's old slot.
            Me.HeatingCoolingZonesSubReport.Location = Me.AEDChartSubReport.Location
            Me.AEDChartSubReport.Location = Me.TotalBuildingLoadSubReport.Location
            Me.TotalBuildingLoadSubReport.Location = Me.HotWaterPipingSubReport.Location
            Me.HotWaterPipingSubReport.Location = Me.InternalLoadSubReport.Location
            Me.InternalLoadSubReport.Location = Me.DuctLoadsSubReport.Location
            Me.DuctLoadsSubReport.Location = Me.GlazingSubReport.Location
            Me.GlazingSubReport.Location = Me.ConstructionSubReport.Location
        End If

        Dim oGlazingSummary As Collection(Of MJGlazingSummaryCollection) = MJReportFunctions.GetGlazingSummaryList(JBuilding.AllRooms, JBuilding.ZoneLoad().PeakCoolingSeason)
        If oGlazingSummary.Count > 0 Then
            Me.GlazingSubReport.Report = New MJGlazingReport(JBuilding, oGlazingSummary, m_IsProposedDesign)
        Else
            Me.GlazingSubReport.Height = 0
            Me.GlazingSubReport.Visible = False
            ' This shorter chain ends with DuctLoads taking Glazing's current slot. If
            ' construction was also empty, that slot is already Construction's original one.
            Me.HeatingCoolingZonesSubReport.Location = Me.AEDChartSubReport.Location
            Me.AEDChartSubReport.Location = Me.TotalBuildingLoadSubReport.Location
            Me.TotalBuildingLoadSubReport.Location = Me.HotWaterPipingSubReport.Location
            Me.HotWaterPipingSubReport.Location = Me.InternalLoadSubReport.Location
            Me.InternalLoadSubReport.Location = Me.DuctLoadsSubReport.Location
            Me.DuctLoadsSubReport.Location = Me.GlazingSubReport.Location
        End If

        If JBuilding.DuctSystems.Count > 0 Then
            Me.DuctLoadsSubReport.Report = New MJDuctLoadsReport(JBuilding)
        Else
            Me.DuctLoadsSubReport.Height = 0
            Me.DuctLoadsSubReport.Visible = False
            ' Only the subreports below DuctLoads shift, ending with InternalLoad taking
            ' DuctLoads' slot.
            Me.HeatingCoolingZonesSubReport.Location = Me.AEDChartSubReport.Location
            Me.AEDChartSubReport.Location = Me.TotalBuildingLoadSubReport.Location
            Me.TotalBuildingLoadSubReport.Location = Me.HotWaterPipingSubReport.Location
            Me.HotWaterPipingSubReport.Location = Me.InternalLoadSubReport.Location
            Me.InternalLoadSubReport.Location = Me.DuctLoadsSubReport.Location
        End If
        If JBuilding.HotWaterPipes.Count > 0 Then
            Me.HotWaterPipingSubReport.Report = New MJHotWaterPipingReport(JBuilding)
        Else
            Me.HotWaterPipingSubReport.Height = 0
            Me.HotWaterPipingSubReport.Visible = False
            ' Only the top three subreports shift, ending with TotalBuildingLoad taking
            ' HotWaterPiping's slot.
            Me.HeatingCoolingZonesSubReport.Location = Me.AEDChartSubReport.Location
            Me.AEDChartSubReport.Location = Me.TotalBuildingLoadSubReport.Location
            Me.TotalBuildingLoadSubReport.Location = Me.HotWaterPipingSubReport.Location
        End If

        ' Any positive winter sensible, cooling sensible or cooling latent load enables the total
        ' load report. Because Or does not short-circuit, ZoneLoad() is evaluated for all three
        ' tests.
        If JBuilding.ZoneLoad().Winter.TotalSensibleLoad > UnitPower.Zero Or JBuilding.ZoneLoad().PeakCoolingSeasonLoad.TotalSensibleLoad > UnitPower.Zero Or JBuilding.ZoneLoad().PeakCoolingSeasonLoad.TotalLatentLoad > UnitPower.Zero Then

            Me.TotalBuildingLoadSubReport.Report = New MJTotalBuildingLoadReport(JBuilding)
            ' The internal load and AED chart subreports also require at least one cooled room.
            ' With only heated rooms, both are hidden.
            If JBuilding.AllRooms.CooledRooms().Count > 0 Then

                Me.InternalLoadSubReport.Report = New MJInternalLoadReport(JBuilding)
                Me.AEDChartSubReport.Report = New MJAEDChartReport(JBuilding.ZoneLoad)
            Else
                Me.InternalLoadSubReport.Height = 0
                Me.InternalLoadSubReport.Visible = False
                Me.AEDChartSubReport.Height = 0
                Me.AEDChartSubReport.Visible = False
            End If
        Else
            ' These subreports are hidden here without shifting any locations.
            Me.InternalLoadSubReport.Height = 0
            Me.InternalLoadSubReport.Visible = False
            Me.TotalBuildingLoadSubReport.Height = 0
            Me.TotalBuildingLoadSubReport.Visible = False
            Me.AEDChartSubReport.Height = 0
            Me.AEDChartSubReport.Visible = False
        End If

        ' Unlike the total load test, latent load is ignored here, so a building with only latent
        ' cooling load hides the zones subreport.
        If JBuilding.ZoneLoad().Winter.TotalSensibleLoad > UnitPower.Zero Or JBuilding.ZoneLoad().PeakCoolingSeasonLoad.TotalSensibleLoad > UnitPower.Zero Then
            Me.HeatingCoolingZonesSubReport.Report = New MJHeatingCoolingZonesReport(JBuilding)
        Else
            Me.HeatingCoolingZonesSubReport.Height = 0
            Me.HeatingCoolingZonesSubReport.Visible = False
        End If
    End Sub

    Private Sub GroupFooter1_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format
        ' The group header is always collapsed, so only this footer's content is shown.
        Me.GroupHeader1.Height = 0
        Me.GroupHeader1.Visible = False
        Dim DisplayFooter As Boolean = False
        ' Warnings are shown only when the building carries at least one flag.
        If JBuilding.Flags.Count > 0 Then
            DisplayFooter = True
            Me.WarningsSubReport.Report = New WarningsFooterLandscape(JBuilding)
        End If
        ' The design location subreport is added only for a custom location, and is collapsed
        ' otherwise.
        If Project.DesignSettings.DesignLocation.IsCustomLocation Then
            DisplayFooter = True
            Me.DesignLocationSubReport.Report = New DesignLocationSubReport(Project.DesignSettings.DesignLocation, {150.0F, 150.0F}, 8)

        Else
            Me.DesignLocationSubReport.Height = 0
            Me.DesignLocationSubReport.Visible = False

        End If
        ' The footer stays visible if either warnings or a custom location were added. Otherwise
        ' it is collapsed to zero height.
        If DisplayFooter Then
            Me.GroupFooter1.Visible = True
        Else
            Me.GroupFooter1.Height = 0
            Me.GroupFooter1.Visible = False
        End If
    End Sub
#End Region

End Class
