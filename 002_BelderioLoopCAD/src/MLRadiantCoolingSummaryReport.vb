' Builds a landscape radiant cooling design report for a materials-list project, using the
' project's floorplans as the report's data source. Each section's Format handler first decides
' whether to break to a new page, then plugs in a subreport. The report header shows the project
' summary and the zone header shows the zone cooling summary. The detail section shows one room
' cooling table per floorplan, and the footer shows the manifold and tubing circuit summaries. The
' detail handler walks the floorplans with an index field that ReportStart resets to zero, so
' details must be formatted once per floorplan, in collection order.
Imports Belderio.CAD.Document
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

Public Class MLRadiantCoolingSummaryReport
    Inherits CAD.Application.MasterReportLandscape
    ''' <summary>
    ''' Margin below the current page height: a section whose top lies past that height minus this
    ''' value starts on a new page.
    ''' </summary>
    Const _pageHeightBuffer As Double = 2
    Dim _materialsListFloorplanCollection As MLFloorplanCollection
    ''' <summary>
    ''' Position of the floorplan whose details are formatted next; advanced by the detail Format
    ''' handler and reset in ReportStart.
    ''' </summary>
    Dim _currentMLFloorplanIndex As Integer
    Dim _mlProject As MaterialsListProject
    ''' <summary>
    ''' Design-time height of the detail section, kept so it can be restored after a floorplan
    ''' without radiant areas has collapsed the section to zero.
    ''' </summary>
    Dim _detailHeight As Single
    Public Sub New(project As CADDocument, mlProj As MaterialsListProject)
        MyBase.New(project)
        _mlProject = mlProj
        InitializeComponent()
        ' Read after InitializeComponent, since the section's designed height is only set there.
        _detailHeight = CoolingSystemSummaryReportRoomCoolingDetails.Height
        Me.ReportTitle = "Radiant Cooling Design Report"
        Me.ReportSubTitle = ""
        _materialsListFloorplanCollection = _mlProject.Floorplans
        Me.DataSource = _materialsListFloorplanCollection
        ' The fluid-type note comes first, and the standard landscape legend text is appended
        ' after it in either case.
        If _mlProject.WaterTemperatures.HasMultipleFluidTypes = True Then
            Me.Legend = "*Multiple fluid types are used, see water supply summary report for additional details." & vbCrLf
        End If

        Me.Legend = Me.Legend & ReportFunctions.ReportLegendTextLandscape()
    End Sub
#Region "Zone Cooling Summary"
    Private Sub ZoneCoolingSummaryHeader_Format(sender As Object, e As EventArgs) Handles ZoneCoolingSummaryHeader.Format
        Try
            ' Example: with a page height of 8 and a header at Y 6.5, 6.5 exceeds 8 - 2 = 6, so
            ' the header moves to the next page. If the position check throws, no break is forced.
            If ZoneCoolingSummaryHeader.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - _pageHeightBuffer Then
                ZoneCoolingSummaryHeader.NewPage = NewPage.Before
            Else
                ZoneCoolingSummaryHeader.NewPage = NewPage.None
            End If
        Catch
            ZoneCoolingSummaryHeader.NewPage = NewPage.None
        End Try

        ZoneSubReport.Report = GetMLZoneCoolingSummaryReport()
    End Sub


#End Region

#Region "Project Summary"
    Private Sub CoolingSystemSummaryReportHeader_Format(sender As Object, e As EventArgs) Handles CoolingSystemSummaryReportHeader.Format
        ProjectSummaryReport.Report = GetMLProjectSummaryReport()

    End Sub

#End Region
#Region "Room Cooling Details"
    Private Sub CoolingSystemSummaryReportRoomCoolingDetails_Format(sender As Object, e As EventArgs) Handles CoolingSystemSummaryReportRoomCoolingDetails.Format
        Try
            If CoolingSystemSummaryReportRoomCoolingDetails.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - _pageHeightBuffer Then
                CoolingSystemSummaryReportRoomCoolingDetails.NewPage = NewPage.Before
            Else
                CoolingSystemSummaryReportRoomCoolingDetails.NewPage = NewPage.None
            End If
        Catch
            CoolingSystemSummaryReportRoomCoolingDetails.NewPage = NewPage.None
        End Try
        ' With no floorplans the index would be out of range, so nothing is bound.
        If _materialsListFloorplanCollection.Count > 0 Then
            ' Assumes this handler runs exactly once per data row, so the index matches the
            ' floorplan being printed.
            Dim mlfloorplan As MLFloorPlan = _materialsListFloorplanCollection(_currentMLFloorplanIndex)
            FloorplanLabel.Text = mlfloorplan.Name
            If mlfloorplan.RadiantAreas.Count > 0 Then

                ' Restores the height, because the previous floorplan may have collapsed the
                ' section to zero.
                CoolingSystemSummaryReportRoomCoolingDetails.Height = _detailHeight
                CoolingSystemSummaryReportRoomCoolingDetails.Visible = True
                Dim RadiantReport As TableReport = New TableReport()
                RadiantReport = GetFloorplanRadiantCoolingRoomSummaryReport(mlfloorplan)
                ' Sizes the table's columns to the width of the subreport control that hosts it.
                RadiantReport.AutoSizeWidth = FloorplanCoolingSubReport.Width
                FloorplanCoolingSubReport.Report = RadiantReport.GenerateReport()
            Else
                ' Hiding the section and zeroing its height keeps a floorplan without radiant
                ' areas from leaving a blank gap.
                CoolingSystemSummaryReportRoomCoolingDetails.Visible = False
                CoolingSystemSummaryReportRoomCoolingDetails.Height = 0
            End If
            ' Advanced even when the section is hidden, so the next detail pass maps to the next
            ' floorplan.
            _currentMLFloorplanIndex += 1
        End If
    End Sub
#End Region

#Region "Manifold Summary"
    Private Sub CoolingSystemSummaryReportFooter_Format(sender As Object, e As EventArgs) Handles CoolingSystemSummaryReportFooter.Format
        Try
            If CoolingSystemSummaryReportFooter.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - _pageHeightBuffer Then
                CoolingSystemSummaryReportFooter.NewPage = NewPage.Before
            Else
                CoolingSystemSummaryReportFooter.NewPage = NewPage.None
            End If
        Catch
            CoolingSystemSummaryReportFooter.NewPage = NewPage.None
        End Try
        ' The footer prints after every floorplan detail, so the manifold and tubing circuit
        ' summaries follow all room tables.
        ManifoldSummarySubReport.Report = GetManifoldSummaryReport()
        Me.TubingCircuitDetailsReport.Report = GetTubingCircuitDetailsReport()
    End Sub

#End Region

#Region "Reports"

    Private Function GetMLProjectSummaryReport()
        Dim result = New MLCoolingSystemHeaderReport(_mlProject, Me.Project)
        result.ShowTubingInformation = True
        Return result
    End Function
    ''' <summary>
    ''' Reuses the zone heating summary report in cooling mode, with field rooms left out.
    ''' </summary>
    Private Function GetMLZoneCoolingSummaryReport() As MLZoneHeatingSummaryReport
        Dim result = New MLZoneHeatingSummaryReport(_mlProject)
        result.ShowFieldRooms = False
        result.IsCooling = True
        Return result
    End Function
    Private Function GetManifoldSummaryReport() As MLManifoldSummaryReport
        Dim result As New MLManifoldSummaryReport(_mlProject)
        result.IsCooling = True
        Return result
    End Function
    Private Function GetFloorplanRadiantCoolingRoomSummaryReport(mlfloorPlan As MLFloorPlan) As TableReport

        Dim result As TableReport = ReportFunctions.FormatTableReport(New TableReport())
        With result
            ' Each AddColumn data field names a property of the rows returned for this floorplan.
            .DataSource = MLReportFunctions.GetMLRadiantRoomCoolingSummary(_mlProject, mlfloorPlan)

            .AddColumn("Zone #", "ZoneNumberText", TextAlignment.Left)
            .AddColumn("Room Name", 1, "RoomNameText", TextAlignment.Left)
            .AddColumn("Heat" & vbCrLf & "Transfer" & vbCrLf & "Area", "HeatedAreaText", TextAlignment.Right)
            .AddColumn("Manifold" & vbCrLf & "#", "ManifoldListText", TextAlignment.Right)
            .AddColumn("Tube" & vbCrLf & "Size", "TubeSizeText", TextAlignment.Right)
            ' The superscript marks after column titles (1, 2, 3) point to the matching numbered
            ' footnotes set below.
            .AddColumn("Radiant" & vbCrLf & "Circuits" & ChrW(185), "RHCircuitsText", TextAlignment.Right)
            .AddColumn("Tube" & vbCrLf & "Spacing", "SpacingList", TextAlignment.Right)
            .AddColumn("Floor" & vbCrLf & "Cover" & vbCrLf & "RV", "FloorCoverRvText", TextAlignment.Right)
            ' Surface temperature, capacity and load columns appear only when the project is not
            ' drawing-only.
            If _mlProject.Settings.DrawingOnly = False Then
                .AddColumn("Surface" & vbCrLf & "Temp" & vbCrLf & "Heat / Cool", "HeatingCoolingSurfaceTempText", TextAlignment.Right)
                .AddColumn("Unit Capacity" & ChrW(178) & vbCrLf & "Heat / Cool", "UnitHeatCoolCapacityText", TextAlignment.Right)
                .AddColumn("Capacity" & ChrW(178) & vbCrLf & "Heat / Cool", "HeatCoolCapacityText", TextAlignment.Right)
                .AddColumn("Supplemental" & vbCrLf & "Heat / Cool", "SupplementalHeatCoolText", TextAlignment.Right)
                .AddColumn("Total Req'd" & ChrW(179) & vbCrLf & "Heat / Cool", "TotalHeatCoolLoadText", TextAlignment.Right)
            End If
            .MinimumColumnWidth = 0.1
            ' Caps the manifold list column at a width of 1 so a long list of manifolds cannot
            ' widen the table.
            .Columns.FindByDataFieldName("ManifoldListText").MaximumColumnWidth = 1
            .Footnote = "(1) Circuits assigned to this room.  Leaders from other rooms may not be counted."
            ' Footnotes (2) and (3) are appended only when the design settings are not
            ' drawing-only; otherwise only footnote (1) remains.
            If Project.DesignSettings.DrawingOnly = False Then
                .Footnote += " (2) Capacity into the room.  Capacity can exceed room requirements. (3) Total load including panel back loss. Does not account for reclaimed loss within building envelope."

            End If
        End With
        Return result
    End Function

#End Region


    ''' <summary>
    ''' Resetting the index lets a rerun of the report start again at the first floorplan.
    ''' </summary>
    Private Sub MLRadiantCoolingSummaryReport_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        _currentMLFloorplanIndex = 0
    End Sub

    ''' <summary>
    ''' Builds a new tubing circuit details report for each call, switched to cooling mode.
    ''' </summary>
    Private Function GetTubingCircuitDetailsReport() As MLTubingCircuitDetailsReport
        Dim result As New MLTubingCircuitDetailsReport(_mlProject)
        result.IsCooling = True
        Return result
    End Function
End Class
