' Shows a room's foundation heat-loss table and a matching legend inside one report detail band.
' The constructor stores the room and the building, and Detail_Format uses both to fetch the
' room's foundation summaries. That one collection feeds both the table builder and the legend
' subreport. The band is hidden at zero height when the room has no slab or basement floor area,
' or when it yields no foundation rows.
Imports Belderio.Heatloss
Imports Belderio.Heatloss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports
Imports System.ComponentModel

Public Class CSARoomFoundationSubReport

    Private m_Room As Room
    Private m_CSABuilding As CSABuilding

    Sub New(ByVal room As Room,
            ByVal build As CSABuilding)
        MyBase.New()
        InitializeComponent()
        m_Room = room
        m_CSABuilding = build
    End Sub

    Private Const RowHeight As Double = 2

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Try
            ' Checking both floor areas first skips the foundation lookup entirely when neither
            ' floor exists; a nonzero area on either one lets it continue.
            If m_Room.SlabFloor.Area = UnitArea.Zero And
               m_Room.BasementFloor.Area = UnitArea.Zero Then
                Detail.Height = 0
                Detail.Visible = False
                Exit Sub
            End If
            Dim rmfoundations As CSAFoundationSummaryCollection
            ' The same collection is handed to the legend below, so the table and the legend
            ' describe the same rows.
            rmfoundations = GetCSARoomFoundation(m_Room, m_CSABuilding, False)
            If rmfoundations.Count > 0 Then
                RoomFoundationSubReport.Report = GetCSARoomFoundationTable(m_Room, rmfoundations).GenerateReport
                FoundationLegendSubReport.Report = New CSAConstructionLegendSubReport(rmfoundations)
            Else
                Detail.Height = 0
                Detail.Visible = False
            End If
        Catch
            Throw
        End Try
        
    End Sub

    ''' <summary>
    ''' Area and heat loss bind to their string properties, AreaString and HeatlossString, rather
    ''' than to raw values. The widths total 9.5, with the wide Options column last, and no cooling
    ''' column is added.
    ''' </summary>
    Private Function GetCSARoomFoundationTable(room As Room, dataSource As CSAFoundationSummaryCollection) As Reports.TableReport
        Try
            Dim rpt As TableReport = ReportFunctions.FormatTableReport(New TableReport)
            With rpt
                .DataSource = dataSource
                .AddColumn("ID", 0.5, "CodeItem", TextAlignment.Right)
                .AddColumn("Code", 1, "CSACode", TextAlignment.Right)
                .AddColumn("Description", 2.5, "ConstructionType")
                .AddColumn("Area", 1, "AreaString", TextAlignment.Right)
                .AddColumn("Heat Loss", 1, "HeatlossString", TextAlignment.Right)
                .AddColumn("Options", 3.5, "Options")
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With
            Return rpt
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
