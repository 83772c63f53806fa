' Builds a landscape "Heating System Summary" report for a CAD project. The constructor sets the
' titles, collects the distinct floor panel structures of heated rooms, and binds the project's
' floorplans as the data source, so the detail section repeats once per floorplan. The header's
' Format handler attaches project and zone summary subreports. Each detail Format reads the next
' floorplan through a counter, which ReportStart resets to zero, and fills a table of room heating
' rows for it.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Heatloss
Imports Belderio.Reports
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Viewer
Imports Belderio.CAD.Application
Imports Belderio.Units



Partial Public Class HeatCADHeatingSummaryReport
    Inherits MasterReportLandscape


    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    ''' <summary>
    ''' Distinct panel structures in first-seen order, filled once by the constructor.
    ''' </summary>
    Private _FloorplanList As IList(Of RadiantPanelStructure)
    Dim _MaxFloorplans As Integer
    ''' <summary>
    ''' Index into Project.Floorplans for the next detail section. It is advanced after each detail
    ''' format and reset to zero at report start.
    ''' </summary>
    Dim _CurrentFloorplan As Integer

    Public Sub New(project As CADDocument)
        MyBase.New(project)
        InitializeComponent()
        ReportTitle = "Heating System Summary"
        ReportSubTitle = ""

        ' The structures come from the application's current document, not from the project
        ' argument.
        _FloorplanList = GetAllFloorPanelStructures()

        ' Binding the floorplans here makes the detail section format once per floorplan, which
        ' the counter depends on.
        DataSource = project.Floorplans


        Legend = ReportFunctions.ReportLegendTextLandscape()

    End Sub

    Private Sub HeatingSystemSummaryReportHeaderFormat(sender As Object, e As EventArgs) Handles HeatingSystemSummaryReportHeader.Format
        ' Building the subreports at header format time means they are made when the report runs,
        ' not when it is constructed.
        Me.ProjectSummaryReport.Report = Me.GetProjectSummaryReport()
        Me.ZoneSubReport.Report = Me.GetZoneSummaryReport()
    End Sub


    Private Sub HeatingSystemSummaryReportRoomHeatingDetailsFormat(sender As Object, e As EventArgs) Handles HeatingSystemSummaryReportRoomHeatingDetails.Format


        'For each floorplan. print out the respective rooms with heating information

        If Project.Floorplans.Count > 0 Then

            ' With three floorplans, details are formatted with the counter at 0, 1 and 2, and it
            ' ends at 3.
            Dim reportFloorplan As FloorplanDrawing = Project.Floorplans(_CurrentFloorplan)
            floorplanLabel.Text = reportFloorplan.Name
            Dim floorPlanConstructionSubReport As Belderio.Reports.TableReport = New TableReport
            ' The helper's result replaces the empty table created on the line above.
            floorPlanConstructionSubReport = GetFloorplanConstructionSummaryReport(reportFloorplan.Name)
            ' Sizes the table's columns to the width of the subreport control.
            floorPlanConstructionSubReport.AutoSizeWidth = Me.ConstructionSubReport.Width
            Me.ConstructionSubReport.Report = floorPlanConstructionSubReport.GenerateReport

            _CurrentFloorplan += 1
        Else

            ' When there are no floorplans, the title and the detail section are collapsed to zero
            ' height and hidden, so no empty block prints.
            Me.RoomHeatingSummaryTitleLabel.Height = 0
            Me.RoomHeatingSummaryTitleLabel.Visible = False

            HeatingSystemSummaryReportRoomHeatingDetails.Height = 0
            HeatingSystemSummaryReportRoomHeatingDetails.Visible = False

        End If

    End Sub

    Private Sub HeatingSystemSummaryReportFooterFormat(sender As Object, e As EventArgs) Handles HeatingSystemSummaryReportFooter.Format


    End Sub

    Private Function GetProjectSummaryReport() As Object

        ' Header subreport with the total zone count turned on.
        Dim subR As New DesignSummaryHeaderReport(Project)


        With subR
            .ShowFieldTotalZones = True
        End With

        Return subR
    End Function

    Private Function GetZoneSummaryReport() As ZoneHeatingSummaryReport
        ' Of the fields set here, only the forced-air load column is shown.
        Dim subR As New ZoneHeatingSummaryReport(Project)

        With subR
            .ShowFieldRooms = False
            .ShowFieldRHCircuit = False
            .ShowFieldTotalTubing = False
            .ShowFieldNumberOfManifolds = False
            .ShowFieldFlowrate = False
            .ShowFieldHeadloss = False
            .ShowFieldForcedAirLoad = True

        End With

        Return subR
    End Function

    Private Function GetManifoldSummaryReport() As ManifoldSummaryReport
        Dim subR As New ManifoldSummaryReport(Project)
        Return subR
    End Function


    ''' <summary>
    ''' Builds a table of room heating rows for the floorplan whose name matches. Each column pairs
    ''' a header with a property name on the row objects, and vbCrLf splits a header over two lines.
    ''' </summary>
    Private Function GetFloorplanConstructionSummaryReport(FloorplanName As String) As Belderio.Reports.TableReport
        Dim cR As New Belderio.Reports.TableReport
        cR = ReportFunctions.FormatTableReport(cR)
        With cR
            .DataSource = ReportFunctions.GetRoomHeatingSummaryOnFloorplan(Project, FloorplanName)
            .AddColumn("Zone #", "ZoneNumberText", TextAlignment.Right)
            .AddColumn("Room Name", "RoomNameText", TextAlignment.Left)
            .AddColumn("Heating" & vbCrLf & "Type", "HeatingTypeText", TextAlignment.Right)
            .AddColumn("Area", "AreaText", TextAlignment.Right)
            .AddColumn("Heated" & vbCrLf & "Area", "HeatedAreaText", TextAlignment.Right)
            .AddColumn("Tube" & vbCrLf & "Spacing", "SpacingList", TextAlignment.Right)
            .AddColumn("Floor" & vbCrLf & "Cover RV", "FloorCoverRvText", TextAlignment.Right)
            .AddColumn("Unit RH" & vbCrLf & "Load", "UnitRHLoadText", TextAlignment.Right)
            .AddColumn("RH Load", "RHLoadText", TextAlignment.Right)
            .AddColumn("BB Load", "BaseBoardLoadText", TextAlignment.Right)
            .AddColumn("FA Load", "ForcedAirLoadText", TextAlignment.Right)
            .AddColumn("Other Load", "OtherLoadText", TextAlignment.Right)
            .AddColumn("Total Load", "TotalLoadText", TextAlignment.Right)

            ' Sets the smallest width any column may shrink to when the table is fitted to the
            ' control width.
            .MinimumColumnWidth = 0.1

        End With


        Return cR
    End Function


    ''' <summary>
    ''' Walks every room on every floorplan and keeps the floor panel structure of each heated room.
    ''' Duplicates are found with IsEqualTo by a linear scan of the stored structures, so the first
    ''' one seen is the one kept.
    ''' </summary>
    Private Function GetAllFloorPanelStructures() As IList(Of RadiantPanelStructure)
        Dim _Flist As New List(Of RadiantPanelStructure)


        For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
            For Each room As Room In floor.Rooms
                If room.IsHeated Then
                    Dim rs As RadiantPanelStructure
                    rs = room.FloorRadiantPanel.RadiantPanel.PanelStructure
                    Dim RSisInList As Boolean = False
                    For Each rsStored As RadiantPanelStructure In _Flist
                        If rsStored.IsEqualTo(rs) Then
                            RSisInList = True
                        End If

                    Next
                    If Not RSisInList Then
                        _Flist.Add(rs)
                    End If
                End If
            Next
        Next


        Return _Flist
    End Function


    ''' <summary>
    ''' Resetting the counter here makes a rerun of the report start again from the first floorplan.
    ''' </summary>
    Private Sub HeatCADHeatingSummaryReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart

        _MaxFloorplans = 0
        _CurrentFloorplan = 0

    End Sub

End Class
