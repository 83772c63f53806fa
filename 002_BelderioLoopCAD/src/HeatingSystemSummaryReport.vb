' Builds a landscape heating system summary report for a CAD project, with one detail section for
' each distinctly named radiant panel construction used by heated rooms. The constructor collects
' those constructions and binds the list as the data source, and ReportStart resets a cursor into
' it. Each detail Format event reads the construction at the cursor, fills a room heating table
' subreport for it and advances the cursor. The header, group header and footer Format events
' attach the system header, zone, supply and manifold subreports, and three sections break to a
' new page when they start too near the page bottom.
Imports DataDynamics.ActiveReports
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.Reports

Public Class HeatingSystemSummaryReport
    Inherits MasterReportLandscape

#Region "Private Fields"
    ''' <summary>
    ''' A section whose Y location exceeds page height minus this value starts on a new page; with a
    ''' page height of 8.5 the limit is 7.0, so a section at 7.2 breaks.
    ''' </summary>
    Private Const GROUP_FOOTER_HEIGHT_OFFSET As Double = 1.5
    ''' <summary>
    ''' Distinct constructions in discovery order (floorplan, then room); built once in the
    ''' constructor and never changed afterwards.
    ''' </summary>
    Private _ConstructionList As IList(Of RadiantPanelStructure)
    ''' <summary>
    ''' Position in _ConstructionList of the construction the next detail section shows; reset to 0
    ''' at ReportStart so a rerun begins with the first entry.
    ''' </summary>
    Private _ConstructionIndex As Integer
    ''' <summary>
    ''' Starts False; while it is False the group header collapses the supply label and subreport.
    ''' </summary>
    Private HasSupply As Boolean = False
#End Region

#Region "Constructors"

    Public Sub New(ByVal project As CADDocument)
        MyBase.New(project)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ReportTitle = "Heating System Summary"
        ReportSubTitle = ""
        ' Binding this list makes the detail section format once per entry, which keeps
        ' _ConstructionIndex in step with the records.
        _ConstructionList = CreateListOfConstructionsInProject()
        DataSource = _ConstructionList
        Legend = ReportFunctions.ReportLegendTextLandscape
    End Sub

#End Region

#Region "Event Methods"

    Private Sub ZoneHeatingSummaryHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneHeatingSummaryHeader.Format

        Try
            ' If the page height lookup throws, the Catch falls back to no forced break rather
            ' than stopping the report.
            If ZoneHeatingSummaryHeader.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - GROUP_FOOTER_HEIGHT_OFFSET Then
                ZoneHeatingSummaryHeader.NewPage = NewPage.Before
            Else
                ZoneHeatingSummaryHeader.NewPage = NewPage.None
            End If
        Catch
            ZoneHeatingSummaryHeader.NewPage = NewPage.None
        End Try

        'Remove label if there is no supply 
        If HasSupply = False Then
            ' Setting the height to 0 as well as hiding the controls removes the space they would
            ' otherwise leave.
            Me.SupplyLabel.Visible = False
            Me.SupplyLabel.Height = 0
            Me.SupplySubReport.Height = 0
            Me.SupplySubReport.Visible = False
        End If

        ' Both subreports are rebuilt each time the header formats; the supply report is sized to
        ' its control's width.
        ZoneSubReport.Report = GetZoneHeatingSummaryReport()
        SupplySubReport.Report = ReportFunctions.CreateSupplyReport(Project, Me.SupplySubReport.Width)

    End Sub

    Private Sub HeatingSystemSummaryReportHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeatingSystemSummaryReportHeader.Format
        Me.ProjectSummaryReport.Report = GetSystemHeaderReport()
    End Sub

    Private Sub RoomHeatingDetails_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeatingSystemSummaryReportRoomHeatingDetails.Format

        Try
            If HeatingSystemSummaryReportRoomHeatingDetails.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - GROUP_FOOTER_HEIGHT_OFFSET Then
                HeatingSystemSummaryReportRoomHeatingDetails.NewPage = NewPage.Before
            Else
                HeatingSystemSummaryReportRoomHeatingDetails.NewPage = NewPage.None
            End If
        Catch
            HeatingSystemSummaryReportRoomHeatingDetails.NewPage = NewPage.None
        End Try


        'Inserting construction list
        If _ConstructionList.Count > 0 Then
            Dim rpc As RadiantPanelStructure = _ConstructionList(_ConstructionIndex)
            ConstructionLabel.Text = rpc.Name
            Dim rc As New TableReport
            ' The TableReport created on the previous line is replaced by the one
            ' GetRoomHeatingSummary returns.
            rc = GetRoomHeatingSummary(rpc.Name)
            ' Matching the subreport control's width lets the table size its columns to fit the
            ' space.
            rc.AutoSizeWidth = ConstructionSubReport.Width
            ConstructionSubReport.Report = rc.GenerateReport()
            ' Moves on so the next detail record shows the next construction.
            _ConstructionIndex += 1
        End If

    End Sub

    Private Sub HeatingSystemSummaryReportFooter_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeatingSystemSummaryReportFooter.Format

        Try
            If HeatingSystemSummaryReportFooter.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - GROUP_FOOTER_HEIGHT_OFFSET Then
                HeatingSystemSummaryReportFooter.NewPage = NewPage.Before
            Else
                HeatingSystemSummaryReportFooter.NewPage = NewPage.None
            End If
        Catch
            HeatingSystemSummaryReportFooter.NewPage = NewPage.None
        End Try

        Me.ManifoldSummarySubReport.Report = GetManifoldSummaryReport()

    End Sub

#End Region

#Region "Methods"

    Private Function GetSystemHeaderReport() As Object
        Dim hsr As New HeatingSystemHeaderReport(Project)
        With hsr
            .ShowTubingInformation = True
        End With
        Return hsr
    End Function

    Private Function GetZoneHeatingSummaryReport() As ZoneHeatingSummaryReport
        Dim zr As New ZoneHeatingSummaryReport(Project)
        With zr
            .ShowFieldRooms = False
        End With
        Return zr
    End Function

    Private Function GetManifoldSummaryReport() As ManifoldSummaryReport
        Dim hr As New ManifoldSummaryReport(Project)
        Return hr
    End Function

    Private Function GetRoomHeatingSummary(ByVal constructionName As String) As TableReport
        Dim tr As New TableReport
        ' The shared formatting returns the table that is then configured, so the local is
        ' reassigned to it.
        tr = ReportFunctions.FormatTableReport(tr)
        With tr
            ' Rows are limited to rooms using the given construction name.
            .DataSource = ReportFunctions.GetRoomHeatingSummary(Project, constructionName)
            .AddColumn("Zone #", "ZoneNumberText", TextAlignment.Right)
            .AddColumn("Room Name", 1, "RoomNameText", TextAlignment.Left)
            .AddColumn("Heating" & vbNewLine & "Type", "HeatingTypeText", TextAlignment.Right)
            .AddColumn("Area", "AreaText", TextAlignment.Right)
            .AddColumn("Heated" & vbNewLine & "Area", "HeatedAreaText", TextAlignment.Right)
            .AddColumn("Manifold" & vbNewLine & "#", "ManifoldListText", TextAlignment.Right)
            .AddColumn("Tube" & vbNewLine & "Size", "TubeSizeText", TextAlignment.Right)
            .AddColumn("RH" & vbNewLine & "Circuits", "RHCircuitsText", TextAlignment.Right)
            .AddColumn("Tube" & vbNewLine & "Spacing", "SpacingList", TextAlignment.Right)
            .AddColumn("Tubing" & vbNewLine & "In Room", "TotalTubingText", TextAlignment.Right)
            .AddColumn("Floor" & vbNewLine & "Cover RV", "FloorCoverRvText", TextAlignment.Right)
            ' Temperature and load columns are added only when the project is not drawing-only.
            If Not Project.DesignSettings.DrawingOnly Then
                .AddColumn("Required" & vbNewLine & "Temp.", "MinRHTempText", TextAlignment.Right)
                .AddColumn("Unit RH" & vbNewLine & "Load", "UnitRHLoadText", TextAlignment.Right)
                .AddColumn("RH Load", "RHLoadText", TextAlignment.Right)
                .AddColumn("Supplemental", "SupplementalLoadText", TextAlignment.Right)
                .AddColumn("Total Load", "TotalLoadText", TextAlignment.Right)
            End If
            .MinimumColumnWidth = 0.1
            ' Caps the manifold list column at 1 so a long list of manifolds cannot widen the
            ' table without limit.
            .Columns.FindByDataFieldName("ManifoldListText").MaximumColumnWidth = 1
        End With
        Return tr
    End Function

    Private Function CreateListOfConstructionsInProject() As IList(Of RadiantPanelStructure)
        Dim constructionList As New List(Of RadiantPanelStructure)
        ' Unheated rooms are skipped, and constructions are matched by Name, so the first one
        ' found under a name is kept; rooms using Slab, Slab and Joist give the list [Slab,
        ' Joist].
        For Each fp As FloorplanDrawing In Project.Floorplans
            For Each rm As Room In fp.Rooms
                If rm.IsHeated Then
                    Dim rpc As RadiantPanelStructure = rm.FloorRadiantPanel.RadiantPanel.PanelStructure
                    'Check to see if exists
                    Dim flag As Boolean = False
                    ' Linear scan of the list built so far; it runs to the end even after a match.
                    For Each c As RadiantPanelStructure In constructionList
                        If c.Name = rpc.Name Then
                            flag = True
                        End If
                    Next
                    'Add it
                    If flag = False Then
                        constructionList.Add(rpc)
                    End If
                End If
            Next
        Next
        Return constructionList
    End Function

    Private Sub HeatingSystemSummaryReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' Resetting here keeps the detail cursor aligned with the first data record whenever the
        ' report runs.
        _ConstructionIndex = 0
    End Sub

#End Region

End Class
