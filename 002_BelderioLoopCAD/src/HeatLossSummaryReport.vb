' Builds a landscape heat-loss summary report over the project's floorplans: a header with a
' design summary and a one-row project total table, then one detail band per floorplan listing its
' heated rooms. The report's data source is the floorplan list, and each detail format reads the
' floorplan at a running index that ReportStart resets to zero. The header and the detail bands
' both get their tables from CreateReportFromHeatLossSummaryViewCollection and then give them the
' width of their own subreport before generating.
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Commercial
Imports Belderio.Reports
Imports DDCssLib
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document


Partial Public Class HeatLossSummaryReport


#Region "Member Fields"
    ''' <summary>
    ''' Space kept free above the page bottom; a detail band that starts lower than this is pushed
    ''' to the next page.
    ''' </summary>
    Private Const DisclaimerOffsetHeight As Double = 2.0
    Private m_Project As CADDocument
#End Region


#Region "Constructors"
    Public Sub New(ByVal project As CADDocument)
        MyBase.New(project)
        Me.m_Project = project

        'This call is required by the Active Reports Designer
        InitializeReport()

        Me.DataSource = project.Floorplans
        Me.Legend = ReportFunctions.ReportLegendTextLandscape()
    End Sub
#End Region

    ''' <summary>
    ''' Position of the floorplan the next Detail1 format will render. It moves in step with the
    ''' data source rows, so it must start at zero on each run.
    ''' </summary>
    Dim m_FloorplanIndex As Integer

    Private Sub HeatLossSummaryReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Reset on every run so that running the report again starts at the first floorplan
        ' instead of indexing past the end of the list.
        m_FloorplanIndex = 0
    End Sub


    ''' <summary>
    ''' Runs when the group header is laid out. Builds the design summary subreport and a table with
    ''' a single row that holds the whole project's heat-loss summary.
    ''' </summary>
    Private Sub LoadCalculationSummarySubReport_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format
        Me.LoadCalculationSummarySubReport.Report = New DesignSummaryHeaderReport(Me.m_Project)

        Dim hsvc As New HeatlossSummaryViewCollection()
        hsvc.Add(New HeatlossSummaryView(Me.m_Project.GetHeatlossSummary()))

        Dim totalProjectTableReport As TableReport = Me.CreateReportFromHeatLossSummaryViewCollection(hsvc)
        ' The shared builder sizes the table to RoomsSubReport, so this resets it to the total
        ' subreport's own width.
        totalProjectTableReport.AutoSizeWidth = Me.TotalProjectSubReport.Width
        Me.TotalProjectSubReport.Report = totalProjectTableReport.GenerateReport()
    End Sub


    Private Sub RoomsSubReport_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        ' Assumes Detail1 is formatted once for each floorplan, in data-source order.
        Dim w As FloorplanDrawing = Me.m_Project.Floorplans(Me.m_FloorplanIndex)

        ' A schematic document always shows the band, even with no rooms. A floorplan drawing with
        ' zero rooms is hidden.
        Dim HasContent As Boolean = w.Rooms().Count > 0 Or Me.m_Project.DocumentType = Belderio.CAD.Document.DocumentType.Schematic

        If HasContent Then

            Try
                ' Starts a new page when the band would begin within DisclaimerOffsetHeight of the
                ' page bottom. If the page height lookup throws, no break is forced.
                If Me.Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - DisclaimerOffsetHeight Then
                    Me.Detail1.NewPage = NewPage.Before
                Else
                    Me.Detail1.NewPage = NewPage.None
                End If
            Catch ex As Exception
                Me.Detail1.NewPage = NewPage.None
            End Try
            Me.Detail1.Visible = True

            Me.FloorplanNameLabel.Text = w.Name
            Me.FloorplanSubTitleLabel.Text = w.StructureTypeText & " Construction"
            ' Only heated rooms are listed for each floorplan.
            Dim hsvc As New HeatlossSummaryViewCollection(w.GetHeatedRoomsOnlyHeatlossSummaryList())

            Dim FloorplanHeatLosssummaryTableReport As New TableReport()
            FloorplanHeatLosssummaryTableReport = Me.CreateReportFromHeatLossSummaryViewCollection(hsvc)
            FloorplanHeatLosssummaryTableReport.AutoSizeWidth = Me.RoomsSubReport.Width
            Me.RoomsSubReport.Report = FloorplanHeatLosssummaryTableReport.GenerateReport()

        Else
            Me.Detail1.Visible = False
        End If

        ' Advanced even when the band is hidden, so the index keeps matching the data source row.
        m_FloorplanIndex += 1
    End Sub


    ''' <summary>
    ''' Defines the fixed column set shared by the total table and the per-floorplan tables. Each
    ''' column binds a property of the view rows. The Room column takes up the width left over and
    ''' may grow without limit.
    ''' </summary>
    Private Function CreateReportFromHeatLossSummaryViewCollection(ByVal heatlossSummaryViewCollection As HeatlossSummaryViewCollection) As TableReport

        Dim TableReportObject As New TableReport

        With TableReportObject
            .AddColumn("Room", "Name", TextAlignment.Left)
            .AddColumn("Area", 0.0!, "Area", TextAlignment.Right)
            .AddColumn("Heating Type", 0.0!, "HeatingType", TextAlignment.Right)
            .AddColumn("Room Temp", 0.0!, "RoomTemperature", TextAlignment.Right)
            .AddColumn("Walls", 0.0!, "WallLoss", TextAlignment.Right)
            .AddColumn("Windows", 0.0!, "WindowLoss", TextAlignment.Right)
            .AddColumn("Doors", 0.0!, "DoorLoss", TextAlignment.Right)
            .AddColumn("Skylights", 0.0!, "SkylightLoss", TextAlignment.Right)
            .AddColumn("Floor", 0.0!, "TotalFloorLoad", TextAlignment.Right)
            .AddColumn("Ceiling", 0.0!, "CeilingLoss", TextAlignment.Right)
            .AddColumn("Infiltration", 0.0!, "InfiltrationLoss", TextAlignment.Right)
            .AddColumn("Additional", 0.0!, "AdditionalLoss", TextAlignment.Right)
            .AddColumn("Recovered" & vbCrLf & "Panel Loss", 0.0!, "RecoveredPanelLoss", TextAlignment.Right)
            .AddColumn("Design Load", 0.0!, "TotalLoad", TextAlignment.Right)
            .AddColumn("Unit Loss", 0.0!, "TotalUnitLoad", TextAlignment.Right)

            .DataSource = heatlossSummaryViewCollection

            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0.0!
            ' Columns(0) is the Room column, so the room name absorbs the width left after the
            ' numeric columns.
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1!
            .Columns("Room").MaximumColumnWidth = Single.MaxValue

            .DefaultHeaderFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
            .DefaultCellFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)

            ' Default width only; both callers override it with their target subreport's width.
            .AutoSizeWidth = Me.RoomsSubReport.Width
        End With

        Return TableReportObject

    End Function


End Class
