' Renders the building's hot water pipes as a table sub-report inside the detail section. On each
' detail format it first decides on a page break, putting the section on a new page when it starts
' within 2.0 of the page height. Then, if the building has pipes, it wraps each one in a summary
' row and binds the rows to a six-column table. Any exception is swallowed, so a failure leaves
' the sub-report without a table rather than stopping the whole report.
Imports Belderio.Reports

Public Class MJHotWaterPipingReport

#Region "Fields"
    Private _building As HeatLoss.ManualJ.JBuilding
    Private Const _heightOfFooter As Double = 2.0
#End Region

#Region "Constructor"
    Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
        MyBase.New()

        InitializeComponent()

        _building = building

    End Sub

#End Region

#Region "Methods"

    Private Sub MJHotWaterPipingReport_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try
            ' This inner handler keeps a page-height error from blocking the table; the break then
            ' falls back to none.
            Try
                ' use current location relative to page height
                If Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - _heightOfFooter Then
                    Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before
                Else
                    Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
                End If
            Catch ex As Exception
                Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
            End Try
            ' With no pipes, no table is assigned and the sub-report stays as designed.
            If (_building.HotWaterPipes.Count > 0) Then

                Dim HotWaterPipesTableReport As TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)
                Dim HotWaterPipes As New System.Collections.ObjectModel.Collection(Of MJHotWaterPipingSummary)
                ' Each pipe gives one row, in the order of _building.HotWaterPipes.
                For Each pipe As HeatLoss.ManualJ.JHotWaterPipe In _building.HotWaterPipes
                    HotWaterPipes.Add(New MJHotWaterPipingSummary(pipe))
                Next

                With HotWaterPipesTableReport
                    .DataSource = HotWaterPipes
                    ' Column widths add up to 9.0 (2.2 + 1.5 + 0.8 + 1.5 + 1.5 + 1.5), and the
                    ' first column is the one that varies.
                    .AddColumn("Size/Type", 2.2F, "PipeType", DataDynamics.ActiveReports.TextAlignment.Left)
                    .AddColumn("Exposed Length", 1.5F, "ExposedLength", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Insulated", 0.8F, "Insulated", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Water Temp", 1.5F, "WaterTemp", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Air Temp", 1.5F, "AirTemp", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Pipe Loss", 1.5F, "HeatLoss", DataDynamics.ActiveReports.TextAlignment.Right)
                    .ShowHeader = True
                    .ShowFooter = False
                    .HorizontalPadding = 0.0
                    .VariableWidthColumn = .Columns(0)
                    .MinimumColumnWidth = 0.1
                    .DefaultHeaderFont = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
                    .DefaultCellFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
                End With
                HotWaterPipesTableReport.DefaultCellFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
                ' GenerateReport runs after every column and font is set, so those settings reach
                ' the produced report.
                HotWaterPipesSubReport.Report = HotWaterPipesTableReport.GenerateReport()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
