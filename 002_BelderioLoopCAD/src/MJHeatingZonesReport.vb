Imports System.Drawing
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

''' <summary>
''' Subreport for one building with a bold title over one table of its heating zones or heated rooms
''' (name, area, room temperature, total heating load); the heating counterpart of the cooling
''' zone and room tables (MJCoolingZonesTableFromBuilding, MJCoolingRoomsTableFromBuilding).
''' </summary>
Public MustInherit Class MJHeatingSummaryTableReport
    Inherits ActiveReport

#Region "Fields"
    Protected m_Building As JBuilding
    Private WithEvents m_Detail As Detail
    Private m_TitleLabel As Label
    Private m_TableSubReport As SubReport
#End Region

#Region "Constructors"
    ''' <summary>Lays out the title and the table's subreport; the table is built when the detail formats.</summary>
    Protected Sub New(ByVal building As JBuilding, ByVal title As String)
        m_Building = building
        m_Detail = New Detail With {.Name = "Detail1", .Height = 0.4!, .ColumnSpacing = 0!}
        m_TitleLabel = New Label With {.Name = "lblTitle", .Text = title, .Left = 0!, .Top = 0!, .Width = 2.906!, .Height = 0.199!,
                                       .Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"}
        m_TableSubReport = New SubReport With {.Name = "TableSubReport", .ReportName = title & " Table", .Left = 0.02!, .Top = 0.199!,
                                               .Width = 9.5!, .Height = 0.135!, .CloseBorder = False}
        m_Detail.Controls.AddRange(New ARControl() {m_TitleLabel, m_TableSubReport})
        MasterReport = False
        PageSettings.PaperHeight = 11!
        PageSettings.PaperWidth = 8.5!
        PrintWidth = 10!
        Sections.Add(m_Detail)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>The rows of the table: one summary per zone or room.</summary>
    Protected MustOverride Function GetRows() As Object

    ''' <summary>The data field and header of the first column ("Zone" or "Room").</summary>
    Protected MustOverride ReadOnly Property NameField As String

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles m_Detail.Format
        ' A building that cannot be read leaves the subreport as it was.
        Try
            m_TableSubReport.Report = CreateTable().GenerateReport
        Catch
        End Try
    End Sub

    Private Function CreateTable() As TableReport
        Dim t As New TableReport
        With t
            .DataSource = GetRows()
            .AddColumn(NameField, 3, NameField, TextAlignment.Left)
            .AddColumn("Area", 1.8, "Area", TextAlignment.Right)
            .AddColumn("Room Temp", 1.8, "RoomTemperature", TextAlignment.Right)
            .AddColumn("Heating Load", 1.8, "TotalLoad", TextAlignment.Right)
            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1
            .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
        End With
        Return t
    End Function
#End Region

End Class

''' <summary>The heating zones of a building, one row per zone.</summary>
Public Class MJHeatingZonesReport
    Inherits MJHeatingSummaryTableReport

    ''' <summary>The heating zones table of building.</summary>
    Public Sub New(ByVal building As JBuilding)
        MyBase.New(building, "Heating Zones")
    End Sub

    Protected Overrides Function GetRows() As Object
        Return MJReportFunctions.GetJHeatingZoneSummaryList(m_Building.HeatingZones)
    End Function

    Protected Overrides ReadOnly Property NameField As String
        Get
            Return "Zone"
        End Get
    End Property
End Class

''' <summary>The heated rooms of a building, one row per room, grouped by level.</summary>
Public Class MJHeatingRoomsReport
    Inherits MJHeatingSummaryTableReport

    ''' <summary>The heated rooms table of building.</summary>
    Public Sub New(ByVal building As JBuilding)
        MyBase.New(building, "Heating Rooms")
    End Sub

    Protected Overrides Function GetRows() As Object
        Return MJReportFunctions.GetJHeatingRoomsSummaryList(m_Building.AllRooms.HeatedRooms)
    End Function

    Protected Overrides ReadOnly Property NameField As String
        Get
            Return "Room"
        End Get
    End Property
End Class
