' Builds a table of each load summary row's heat loss and, when the building has cooling load, its
' heat gain, and places it in a subreport each time the detail section is formatted. The
' constructor stores the building, column widths and font size. Detail1_Format then calls
' FormatTable, which takes its rows from CSAReportsData.GetCSALoadSummaryList. The caller must
' pass at least two widths, or three when a Heat Gain column is added.
Imports Belderio.Reports
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units

Public Class CSALoadBreakdownTableReport


    Private csabuilding As CSABuilding
    ''' <summary>
    ''' Index 2 is read only when the Heat Gain column is added.
    ''' </summary>
    Private Columnsize As Single() 'ordered as appearing from left to right
    Private font_size As Single

    Sub New(ByVal building As CSABuilding, ByVal columnsize() As Single, ByVal fontsize As Single)
        InitializeComponent()

        csabuilding = building
        Me.Columnsize = columnsize
        font_size = fontsize
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        HeatingLoadSubReport.Report = FormatTable(csabuilding).GenerateReport
        ' The title label is one point larger than the table fonts.
        lblloadbreakdown.Font = New Drawing.Font("Arial", font_size + 1, FontStyle.Bold)
    End Sub

    Private Function FormatTable(ByVal csabuilding As CSABuilding) As TableReport
        ' The shared table formatting is applied first, so the settings below override any of the
        ' same properties it set.
        Dim table = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)
        With table
            .DataSource = CSAReportsData.GetCSALoadSummaryList(csabuilding)
            .AddColumn("Name", Columnsize(0), "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Heat Loss", Columnsize(1), "HeatLoss", DataDynamics.ActiveReports.TextAlignment.Right)
            ' With total sensible gain at zero or below, the table has only two columns and
            ' Columnsize(2) is never read.
            If Me.csabuilding.HeatGain.TotalSensible() > UnitPower.Zero Then .AddColumn("Heat Gain", Columnsize(2), "HeatGain", DataDynamics.ActiveReports.TextAlignment.Right)
            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0 'use padding inside cell
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1

            .DefaultHeaderFont = New Drawing.Font("Arial", font_size, FontStyle.Bold)
            .DefaultCellFont = New Drawing.Font("Arial", font_size, FontStyle.Regular)
        End With
        Return table
    End Function


End Class
