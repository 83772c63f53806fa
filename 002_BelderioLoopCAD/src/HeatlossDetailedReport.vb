' Builds a landscape heat loss detail report for a CAD project and prints one detail band per
' floorplan, because the report's data source is the project's floorplan collection. The group
' header fills the project-wide summary subreports. The detail band fills the room subreport for
' one level. The group footer fills the construction legend and, depending on design settings, the
' design location and CSA legends. LevelIndex is shared state: it is reset on ReportStart and
' advanced after each detail format, so the detail band must format once per floorplan, in order.
Option Explicit On

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports System.Drawing
Imports Belderio.Reports

Partial Public Class HeatlossDetailedReport
    Inherits CAD.Application.MasterReportLandscape

    ''' <summary>
    ''' Index into Project.Floorplans of the level the detail band is formatting; it mirrors the
    ''' data source's current record.
    ''' </summary>
    Private LevelIndex As Integer
    ''' <summary>
    ''' Designer heights of the room subreport and level label, kept because empty levels collapse
    ''' those controls to zero height.
    ''' </summary>
    Private _subReportHeight As Single
    Private _levelLabelHeight As Single

    Public Sub New(project As CADDocument)
        MyBase.New(project)

        InitializeComponent()
        ' These reads come after InitializeComponent, the point from which the controls carry
        ' their designer heights.
        _subReportHeight = HeatLossDetailRoomSubReport.Height
        _levelLabelHeight = LevelLabel.Height
        ReportTitle = "Heat Loss Detail"
        ReportSubTitle = "ASHRAE Load Calculation"
        ' Binding to Floorplans makes the detail band repeat once per floorplan, which is what
        ' lets LevelIndex address the matching level.
        DataSource = project.Floorplans

        Legend = ReportFunctions.ReportLegendTextLandscape
    End Sub

    Private Sub HeatlossDetailedReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Resetting here makes a second run of the same report start again at the first floorplan.
        LevelIndex = 0
    End Sub

    Private Sub HeatlossDetailedGroupHeader_Format(sender As Object, e As EventArgs) Handles HeatlossDetailedGroupHeader.Format

        'This information is for the whole project
        LoadCalculationSummaryReport.Report = CreateHeatlossDetailSummaryReport()
        Dim projectSummaryReport = CreateHeatLossSummarySubReport()
        ' The table is sized to the width of the hosting subreport control before it is generated.
        projectSummaryReport.AutoSizeWidth = ProjectSummarySubReport.Width
        ProjectSummarySubReport.Report = projectSummaryReport.GenerateReport

    End Sub

    Private Sub HeatLossDetails_Format(sender As Object, e As EventArgs) Handles HeatLossDetails.Format

        ' Heights are restored first because the previous level may have zeroed them; otherwise
        ' one empty level would hide every later level's content.
        HeatLossDetailRoomSubReport.Height = _subReportHeight
        LevelLabel.Height = _levelLabelHeight
        ' Rooms take priority, and quick design areas are used only when the whole project has no
        ' rooms and is a temporary document. For example, with level 0 holding 3 rooms and level 1
        ' holding none, level 0 shows its subreport while level 1 collapses its line, label and
        ' subreport.
        If Project.AllRooms.Count > 0 Then
            If Project.Floorplans(LevelIndex).Rooms.Count > 0 Then
                'set up the line and label
                HeatLossDetailRoomSubReport.Report = CreateRoomHeatlossDetails(Project.Floorplans(LevelIndex))
                HeatLossDetailRoomSubReport.Visible = True
                Line1.Visible = True
                LevelLabel.Visible = True
            Else
                HeatLossDetailRoomSubReport.Height = 0
                HeatLossDetailRoomSubReport.Visible = False
                Line1.Visible = False
                LevelLabel.Height = 0
                LevelLabel.Visible = False
            End If
        ElseIf Project.DocumentType = DocumentType.TempDocument And GetQuickDesignAreaCount() > 0 Then
            If Project.Floorplans(LevelIndex).QuickDesignAreas.Count > 0 Then
                'set up the line and label
                HeatLossDetailRoomSubReport.Report = CreateRoomHeatlossDetails(Project.Floorplans(LevelIndex))
                HeatLossDetailRoomSubReport.Visible = True
                Line1.Visible = True
                LevelLabel.Visible = True
            Else
                HeatLossDetailRoomSubReport.Height = 0
                HeatLossDetailRoomSubReport.Visible = False
                Line1.Visible = False
                LevelLabel.Height = 0
                LevelLabel.Visible = False
            End If
        Else
            ' With neither rooms nor quick design areas anywhere, the whole detail band is hidden
            ' instead of its individual controls.
            HeatLossDetails.Height = 0
            HeatLossDetails.Visible = False
        End If
        ' The index advances on every path, including hidden levels, so it stays aligned with the
        ' floorplan record being printed.
        LevelIndex += 1
    End Sub

    ''' <summary>
    ''' Totals quick design areas across all floorplans, and returns 0 for any non-temporary
    ''' document without looking at the floorplans.
    ''' </summary>
    Private Function GetQuickDesignAreaCount() As Integer
        Dim count As Integer = 0
        If Project.DocumentType = DocumentType.TempDocument Then
            For Each floorplan In Project.Floorplans
                count += floorplan.QuickDesignAreas.Count
            Next
        End If
        Return count
    End Function

    ''' <summary>
    ''' Runs once after all levels have printed. Optional subreports that do not apply are set to
    ''' zero height as well as hidden, so they leave no blank space.
    ''' </summary>
    Private Sub ConstructionLegendGroupFooter_Format(sender As Object, e As EventArgs) Handles HeatlossDetailedGroupFooter.Format
        Dim constructionLegendReport = CreateFloorplanConstructionLegendSummaryTable()
        constructionLegendReport.AutoSizeWidth = ConstructionLegendSubreport.Width
        ConstructionLegendSubreport.Report = constructionLegendReport.GenerateReport


        'Design Weather Station
        If Project.DesignSettings.DesignLocation.IsCustomLocation Then
            DesignLocationSubReport.Report = New DesignLocationSubReport(Project.DesignSettings.DesignLocation, {150, 150}, 8)
        Else
            DesignLocationSubReport.Height = 0
            DesignLocationSubReport.Visible = False
        End If

        'should we include the csa legend
        If Project.DesignSettings.FoundationLossModel = FoundationLossModel.CSA_Option_2 Then
            CSAConstructionLegendSubreport.Report = New Belderio.LoopCAD.CSAConstructionLegend(Project)
        Else
            CSAConstructionLegendSubreport.Height = 0
            CSAConstructionLegendSubreport.Visible = False
        End If


    End Sub

    Private Function CreateHeatlossDetailSummaryReport() As ActiveReport
        Return New DesignSummaryHeaderReport(Project)
    End Function

    Private Function CreateHeatLossSummarySubReport() As TableReport
        ' The shared helper applies the standard table formatting first, and each column is then
        ' bound by property name to the items of the summary list.
        Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)

        With report
            'Create Dataset
            .DataSource = ReportFunctions.GetFloorplanHeatlosSummaryList(Project)

            'Create columns
            .AddColumn("Room", "Name", TextAlignment.Left)

            .AddColumn("Area", 0, "Area", TextAlignment.Center)
            .AddColumn("Heating Type", 0, "HeatingType", TextAlignment.Center)
            .AddColumn("Room Temp", 0, "RoomTemperature", TextAlignment.Center)
            .AddColumn("Walls", 0, "WallLoss", TextAlignment.Center)
            .AddColumn("Windows", 0, "WindowLoss", TextAlignment.Center)
            .AddColumn("Doors", 0, "DoorLoss", TextAlignment.Center)
            .AddColumn("Skylights", 0, "SkylightLoss", TextAlignment.Center)
            .AddColumn("Floor", 0, "TotalFloorLoad", TextAlignment.Center)
            .AddColumn("Ceiling", 0, "CeilingLoss", TextAlignment.Center)
            .AddColumn("Infiltration", 0, "InfiltrationLoss", TextAlignment.Center)
            .AddColumn("Additional", 0, "AdditionalLoss", TextAlignment.Center)
            ' The line break splits this header across two lines so the column can stay narrow.
            .AddColumn("Recovered" & vbCrLf & "Panel Loss", 0, "RecoveredPanelLoss", TextAlignment.Center)
            .AddColumn("Design Load", 0, "TotalLoad", TextAlignment.Center)
            .AddColumn("Unit Loss", 0, "TotalUnitLoad", TextAlignment.Center)

            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0

            ' The Room column absorbs the spare width but is capped at 0.2, while every column
            ' keeps at least 0.1.
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1
            .Columns("Room").MaximumColumnWidth = 0.2

            .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

        End With

        Return report
    End Function

    Private Function CreateRoomHeatlossDetails(floorplanDrawing As FloorplanDrawing) As ActiveReport

        Dim report As New RoomHeatlossDetails(floorplanDrawing)
        Return report

    End Function

    Private Function CreateFloorplanConstructionLegendSummaryTable() As TableReport
        Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)

        With report
            'Create Dataset
            Dim tempConstructionLegend As ConstructionCodeItemCollection
            ' Temporary documents take their legend from quick design areas, while others take it
            ' from the project's constructions.
            If Project.DocumentType = DocumentType.TempDocument Then
                tempConstructionLegend = ReportFunctions.GetQuickDesignAreaConstructionLegendSummaryList(Project)
            Else
                tempConstructionLegend = ReportFunctions.GetConstructionLegendSummaryList(Project)
            End If

            ' Under CSA option 2, foundation entries are removed from this table, and the footer
            ' shows the separate CSA construction legend instead.
            If Project.DesignSettings.FoundationLossModel = FoundationLossModel.CSA_Option_2 Then
                .DataSource = tempConstructionLegend.ExcludeCSAFoundations
            Else
                .DataSource = tempConstructionLegend
            End If


            'can be whatever I want just like I make a layout
            .AddColumn("Construction Code", "ConstructionCode", TextAlignment.Left)
            .VariableWidthColumn = .Columns("Construction Code")

            .AddColumn("Component", "ComponentType", TextAlignment.Left)
            .AddColumn("R-Value", "RV", TextAlignment.Center)
            .AddColumn("Source", "Source", TextAlignment.Center)
            .AddColumn("Description", "Description", TextAlignment.Left)
            ' This second assignment replaces the earlier one, so Description rather than
            ' Construction Code is the column that stretches, up to a width of 5.
            .VariableWidthColumn = .Columns("Description")
            .Columns("Description").MaximumColumnWidth = 5
            .MinimumColumnWidth = 1

        End With

        Return report
    End Function

End Class
