' An ActiveReports report that builds a per-zone summary table for a materials list project each
' time its detail section formats, and renders that table into a subreport control. The
' constructor stores the project. IsCooling picks the heating or cooling table builder, and the
' ShowField flags pick which columns appear. Both builders sort the project's zones by name, pair
' each zone with its filtered circuits, and bind those summary views as the table's data.
' Calculation columns and their footnotes appear only when the project settings are not
' drawing-only.
Imports Belderio.Library
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports System.Collections.ObjectModel
Imports DataDynamics.ActiveReports
Imports Belderio.Reports
Imports Belderio.CAD.Document.ADModel

Public Class MLZoneHeatingSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Set once in the constructor and read by ShowCalculations and both table builders, so a null
    ''' project fails only when the detail section formats.
    ''' </summary>
    Private ReadOnly _project As MaterialsListProject

    Protected ReadOnly Property Project As MaterialsListProject
        Get
            Return _project
        End Get
    End Property

    Public Sub New(project As MaterialsListProject)
        MyBase.New
        InitializeComponent
        Me._project = project
    End Sub

    Public Property IsCooling As Boolean = False
    ''' <summary>
    ''' Gates the flow rate, head loss and load columns together with footnotes (2) and (3).
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not _project.Settings.DrawingOnly
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' Each flag defaults to True and drops one column when False. The flags are read whenever the
    ''' detail formats, so they must be set before the report runs. Construction appears only in the
    ''' heating table.
    ''' </summary>
    Public Property ShowFieldContruction As Boolean = True
    Public Property ShowFieldTotalTubing As Boolean = True
    Public Property ShowFieldNumberOfManifolds As Boolean = True
    Public Property ShowFieldRHLoad As Boolean = True
    Public Property ShowFieldTotalLoad As Boolean = True
    Public Property ShowFieldRHCircuit As Boolean = True
    Public Property ShowFieldFlowrate As Boolean = True
    Public Property ShowFieldHeadloss As Boolean = True
    Public Property ShowFieldRooms As Boolean = True
    Public Property ShowFieldSupplementalLoad As Boolean = True

#End Region


    ''' <summary>
    ''' Rebuilds the whole table on every format of the detail section and replaces the subreport's
    ''' content with the generated report.
    ''' </summary>
    Private Sub Detail_Format(sender As System.Object, e As System.EventArgs) Handles ZoneHeatingSummaryDetail.Format

        Dim report As TableReport

        If IsCooling Then report = BuildTableCooling() Else report = BuildTableHeating()

        ' Sets the width target before GenerateReport so the generated columns are sized to the
        ' subreport control's width.
        report.AutoSizeWidth = ZoneHeatingSummaryDetailSubReport.Width
        ZoneHeatingSummaryDetailSubReport.Report = report.GenerateReport
    End Sub

    Private Function BuildTableHeating() As TableReport
        Const zoneHeader As String = "Zone #"
        Const constructionHeader As String = "Construction"

        Dim report As New TableReport
        ' The returned report replaces the local one, so every later setting applies to the
        ' formatted instance.
        report = ReportFunctions.FormatTableReport(report)
        Dim zoneSummaries As New Collection(Of MLZoneSummaryView)

        ' Reorders Project.Zones in place by Name, so the project's own zone order changes as a
        ' side effect of building the report.
        SortAlphaNum.SortByAlphaNum(Of MLZone)(Project.Zones, "Name")
        For Each zone As MLZone In Project.Zones
            ' Each zone gets a row even when the filter finds no circuits for it.
            Dim circuitsMatchingZone As MLCircuitCollection = Project.CircuitsAll.FilterByZone(zone)
            zoneSummaries.Add(New MLZoneSummaryView(zone, circuitsMatchingZone))
        Next
        With report
            .DataSource = zoneSummaries
            ' The second argument names the MLZoneSummaryView property that supplies the cell
            ' text. Columns appear in the order they are added.
            .AddColumn(zoneHeader, "ZoneName", TextAlignment.Right)
            .AddColumn("Gross Area", "GrossFloorAreaText", TextAlignment.Right)
            If ShowFieldContruction Then .AddColumn(constructionHeader, "ConstructionText", TextAlignment.Right)
            .AddColumn("Heating" & vbCrLf & "Types", "HeatingTypesText", TextAlignment.Right)
            If ShowFieldRHCircuit Then .AddColumn("RH¹" & vbCrLf & "Circuits", "RHCircuitText", TextAlignment.Right)
            If ShowFieldTotalTubing Then .AddColumn("Total" & vbCrLf & "Tubing", "TotalTubingText", TextAlignment.Right)
            If ShowFieldNumberOfManifolds Then .AddColumn("Manifolds", "ManifoldsText", TextAlignment.Right)

            If ShowCalculations Then
                If ShowFieldFlowrate Then .AddColumn("Flowrate", "FlowRateText", TextAlignment.Right)
                If ShowFieldHeadloss Then .AddColumn("Head Loss" & vbCrLf & "(Circuit Only)", "HeadlossText", TextAlignment.Right)
                If ShowFieldRHLoad Then .AddColumn("RH Load²", "RoomHeatingLoadText", TextAlignment.Right)
                If ShowFieldSupplementalLoad Then .AddColumn("Supplemental", "HeatingSupplementalLoadText", TextAlignment.Right)
                If ShowFieldTotalLoad Then .AddColumn("Zone Load³", "HeatingTotalLoadText", TextAlignment.Right)
            End If

            ' Footnote numbers match the superscript markers in the headers. Footnote (1) is
            ' always written, even when the circuit column is hidden.
            .Footnote = "(1) Complete circuits assigned to this zone."

            If ShowCalculations Then
                .Footnote &= " (2) Total Radiant heating load for rooms in zone, including all panel back loss. (3) Total load for zone including all panel back loss. Does not account for reclaimed loss within building envelope."
            End If

            .MinimumColumnWidth = 0.1F
        End With

        Return report
    End Function

    ''' <summary>
    ''' Differs from the heating table in four ways: the zone column is left-aligned, it has no
    ''' construction or heating-type columns, the load columns bind combined heat/cool text, and it
    ''' uses the same footnote text.
    ''' </summary>
    Private Function BuildTableCooling() As TableReport
        Const zoneHeader As String = "Zone #"

        Dim report As New TableReport
        report = ReportFunctions.FormatTableReport(report)

        Dim zoneSummaries As New Collection(Of MLZoneSummaryView)

        SortAlphaNum.SortByAlphaNum(Of MLZone)(Project.Zones, "Name")
        For Each zone As MLZone In Project.Zones
            Dim circuitsMatchingZone As MLCircuitCollection = Project.CircuitsAll.FilterByZone(zone)
            zoneSummaries.Add(New MLZoneSummaryView(zone, circuitsMatchingZone))
        Next
        With report
            .DataSource = zoneSummaries
            .AddColumn(zoneHeader, "ZoneName", TextAlignment.Left)
            .AddColumn("Gross" & vbCrLf & "Area", "GrossFloorAreaText", TextAlignment.Right)

            If ShowFieldRHCircuit Then .AddColumn("Radiant¹" & vbCrLf & "Circuits", "RHCircuitText", TextAlignment.Right)
            If ShowFieldTotalTubing Then .AddColumn("Total" & vbCrLf & "Tubing", "TotalTubingText", TextAlignment.Right)
            If ShowFieldNumberOfManifolds Then .AddColumn("Manifolds", "ManifoldsText", TextAlignment.Right)

            If ShowCalculations Then
                If ShowFieldFlowrate Then .AddColumn("Flowrate", "FlowRateText", TextAlignment.Right)
                If ShowFieldHeadloss Then .AddColumn("Head Loss" & vbCrLf & "(Circuit Only)", "HeadlossText", TextAlignment.Right)

                If ShowFieldRHLoad Then .AddColumn("Room" & vbCrLf & "Heat² / Cool²", "RoomHeatCoolLoadText", TextAlignment.Right)
                If ShowFieldSupplementalLoad Then .AddColumn("Supplemental" & vbCrLf & "Heat / Cool", "HeatCoolSupplementalText", TextAlignment.Right)
                If ShowFieldTotalLoad Then .AddColumn("Total Zone" & vbCrLf & "Heat³ / Cool³", "HeatCoolTotalLoadText", TextAlignment.Right)
            End If
            .Footnote = "(1) Complete circuits assigned to this zone."

            If ShowCalculations Then
                .Footnote &= " (2) Total Radiant heating load for rooms in zone, including all panel back loss. (3) Total load for zone including all panel back loss. Does not account for reclaimed loss within building envelope."
            End If

            .MinimumColumnWidth = 0.1F
        End With

        Return report
    End Function


    ''' <summary>
    ''' Declared WithEvents so that Detail_Format can handle this section's Format event through its
    ''' Handles clause.
    ''' </summary>
    Private WithEvents ZoneHeatingSummaryDetail As DataDynamics.ActiveReports.Detail

    ''' <summary>
    ''' Releases nothing of its own and always hands disposal on to the base report.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)

    End Sub


End Class
