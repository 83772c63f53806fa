Imports System.Drawing
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

''' <summary>
''' A section of a Manual J report for one building: a bold title over one subreport that is
''' built from the building when the section formats.
''' </summary>
Public MustInherit Class MJReportSection
    Inherits ActiveReport

#Region "Fields"
    Protected m_Building As JBuilding
    Private WithEvents m_Detail As Detail
    Private m_TitleLabel As Label
    Private m_SubReport As SubReport
#End Region

#Region "Constructors"
    ''' <summary>Lays out the title and the subreport.</summary>
    Protected Sub New(ByVal building As JBuilding, ByVal title As String, ByVal width As Single)
        m_Building = building
        m_Detail = New Detail With {.Name = "Detail1", .Height = 0.4!, .ColumnSpacing = 0!}
        m_TitleLabel = New Label With {.Name = "lblTitle", .Text = title, .Left = 0!, .Top = 0!, .Width = width, .Height = 0.199!,
                                       .Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"}
        m_SubReport = New SubReport With {.Name = "SectionSubReport", .ReportName = title, .Left = 0.02!, .Top = If(String.IsNullOrEmpty(title), 0!, 0.199!),
                                          .Width = width, .Height = 0.135!, .CloseBorder = False}
        m_TitleLabel.Visible = Not String.IsNullOrEmpty(title)
        m_Detail.Controls.AddRange(New ARControl() {m_TitleLabel, m_SubReport})
        MasterReport = False
        PageSettings.PaperHeight = 11!
        PageSettings.PaperWidth = 8.5!
        PrintWidth = width
        Sections.Add(m_Detail)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>The section's content, made from the building.</summary>
    Protected MustOverride Function CreateReport() As ActiveReport

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles m_Detail.Format
        ' A building that cannot be read leaves the subreport as it was.
        Try
            m_SubReport.Report = CreateReport()
        Catch
        End Try
    End Sub

    ''' <summary>A table of rows with the report tables' fonts and no padding.</summary>
    Protected Shared Function NewTable(ByVal rows As Object) As TableReport
        Return New TableReport With {.DataSource = rows, .ShowHeader = True, .ShowFooter = False, .HorizontalPadding = 0, .MinimumColumnWidth = 0.1,
                                     .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold), .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)}
    End Function
#End Region

End Class

''' <summary>
''' One building's heating zones or heated rooms (name, area, room temperature, total heating
''' load); the heating counterpart of the cooling zone and room tables
''' (MJCoolingZonesTableFromBuilding, MJCoolingRoomsTableFromBuilding).
''' </summary>
Public MustInherit Class MJHeatingSummaryTableReport
    Inherits MJReportSection

    Protected Sub New(ByVal building As JBuilding, ByVal title As String)
        MyBase.New(building, title, 9.5!)
    End Sub

    ''' <summary>The rows of the table: one summary per zone or room.</summary>
    Protected MustOverride Function GetRows() As Object

    ''' <summary>The data field and header of the first column ("Zone" or "Room").</summary>
    Protected MustOverride ReadOnly Property NameField As String

    Protected Overrides Function CreateReport() As ActiveReport
        Dim t = NewTable(GetRows())
        t.AddColumn(NameField, 3, NameField, TextAlignment.Left)
        t.AddColumn("Area", 1.8, "Area", TextAlignment.Right)
        t.AddColumn("Room Temp", 1.8, "RoomTemperature", TextAlignment.Right)
        t.AddColumn("Heating Load", 1.8, "TotalLoad", TextAlignment.Right)
        t.VariableWidthColumn = t.Columns(0)
        Return t.GenerateReport
    End Function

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

''' <summary>
''' The internal gains of a building's cooled rooms at the peak cooling season: one row per room
''' with its occupants and its sensible and latent internal load, then the building's totals.
''' </summary>
Public Class MJInternalLoadReport
    Inherits MJReportSection

    ''' <summary>One row of the internal loads table, as text.</summary>
    Public Class Row
        ''' <summary>The room's name (or "Total").</summary>
        Public Property Room As String
        ''' <summary>The number of occupants.</summary>
        Public Property Occupants As String
        ''' <summary>The sensible internal load.</summary>
        Public Property Sensible As String
        ''' <summary>The latent internal load.</summary>
        Public Property Latent As String
    End Class

    ''' <summary>The internal loads table of building.</summary>
    Public Sub New(ByVal building As JBuilding)
        MyBase.New(building, "Internal Loads", 7.5!)
    End Sub

    ''' <summary>The rows: each cooled room (by level, then name) and a last row of the building's totals.</summary>
    Public Function GetRows() As ObjectModel.Collection(Of Row)
        Dim template = App.AW.MeasureDisplayTemplates.HeatlossTemplate
        Dim rows As New ObjectModel.Collection(Of Row)
        Dim occupants As Double = 0
        For Each r In m_Building.AllRooms.CooledRooms.OrderBy(Function(x) x.LevelGroup).ThenBy(Function(x) x.Name)
            Dim load = r.ZoneLoad.PeakCoolingSeasonLoad
            occupants += r.Occupants
            rows.Add(New Row With {.Room = r.Name, .Occupants = r.Occupants.ToString("0.#"),
                                   .Sensible = template.ValueText(load.Internal_Sensible), .Latent = template.ValueText(load.Internal_Latent)})
        Next
        Dim total = m_Building.ZoneLoad.PeakCoolingSeasonLoad
        rows.Add(New Row With {.Room = "Total", .Occupants = occupants.ToString("0.#"),
                               .Sensible = template.ValueText(total.Internal_Sensible), .Latent = template.ValueText(total.Internal_Latent)})
        Return rows
    End Function

    Protected Overrides Function CreateReport() As ActiveReport
        Dim units As String = App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText
        Dim t = NewTable(GetRows())
        t.AddColumn("Room", 3, "Room", TextAlignment.Left)
        t.AddColumn("Occupants", 1.2, "Occupants", TextAlignment.Right)
        t.AddColumn("Sensible (" & units & ")", 1.5, "Sensible", TextAlignment.Right)
        t.AddColumn("Latent (" & units & ")", 1.5, "Latent", TextAlignment.Right)
        t.VariableWidthColumn = t.Columns(0)
        Return t.GenerateReport
    End Function

End Class

''' <summary>
''' The right column of the single page Manual J summary: the project, the indoor design
''' temperatures, the estimated air flows and the conditioned floor area, heating and cooling
''' side by side (the left column, ColumnBlockLeft, holds the outdoor conditions and infiltration).
''' </summary>
Public Class ColumnBlockRight
    Inherits MJReportSection

    Private ReadOnly m_Project As CADDocument

    ''' <summary>The right column for project's building.</summary>
    Public Sub New(ByVal project As CADDocument, ByVal building As JBuilding)
        MyBase.New(building, String.Empty, 2.9!)
        m_Project = project
    End Sub

    Protected Overrides Function CreateReport() As ActiveReport
        Dim temperature = App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate
        Dim flow = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate
        Dim rooms = m_Building.AllRooms
        Dim table As New ItemTableReport(0.9, 1.0, 1.0)
        With table.ReportItems
            If m_Project IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_Project.Header.Name) Then .AddNew("Project:", "<SPAN>", m_Project.Header.Name)
            .AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
            .AddNew("Indoor Temp:", rooms.HeatedRooms.IndoorHeatingTempRange.RangeText(temperature), rooms.CooledRooms.IndoorCoolingTempRange.RangeText(temperature))
            .AddNew("Est. Air Flow:", flow.ValueUnitsText(rooms.EstimatedHeatingCFM), flow.ValueUnitsText(rooms.EstimatedCoolingCFM))
            .AddNew("Floor Area:", LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(rooms.HeatedRooms.TotalArea),
                    LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueUnitsText(rooms.CooledRooms.TotalArea))
        End With
        table.DefaultCellFont = New Font("Arial", 7, FontStyle.Regular)
        Return table.GenerateReport
    End Function

End Class
