' Renders one room's glazing or construction summary as a nested table inside a report detail
' band. The constructor stores the building, the room and the report kind. When the band formats,
' Detail_Format fetches the room's summaries of that kind and passes them to the matching table
' builder, whose generated report fills the embedded subreport. Both builders read the stored
' building to decide whether a cooling column appears. A room with no rows of the chosen kind gets
' a hidden, zero-height band instead of an empty table.
Imports Belderio.Heatloss
Imports Belderio.Heatloss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Resources

Public Class CSARoomConstructionSubReport
    Inherits ActiveReport

    Private m_Room As Room
    Private m_CSABuilding As CSABuilding
    Private m_ReportType As RoomConstructionReportType
    Sub New(ByVal build As CSABuilding,
            ByVal room As Room,
            ByVal reportType As RoomConstructionReportType)
        MyBase.New()
        InitializeComponent()
        m_CSABuilding = build
        m_Room = room
        m_ReportType = reportType
    End Sub

    Private Const RowHeight As Double = 2

    ''' <summary>
    ''' Runs as the detail band is laid out. A subreport is assigned only when the lookup returns
    ''' rows. An empty result collapses the band to height 0 and hides it, so no heading prints
    ''' without a table beneath it. A report type outside the two enum values matches no branch and
    ''' leaves the band as designed.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Try
            Select Case m_ReportType
                Case RoomConstructionReportType.Glazings
                    Dim rpt As Collection(Of CSAGlazingSummary)
                    rpt = GetCSARoomGlazings(m_Room, True)
                    If rpt.Count > 0 Then
                        ' Only the glazing branch asks for the band to stay together; the
                        ' construction branch keeps whatever the designer set.
                        Detail.KeepTogether = True
                        lblConstruction.Text = "Glazings"
                        RoomConstructionSubReport.Report = GetCSARoomGlazingTable(m_Room, rpt).GenerateReport
                    Else
                        Detail.Height = 0
                        Detail.Visible = False
                    End If
                Case RoomConstructionReportType.Construction
                    Dim rpt As Collection(Of CSAConstructionSummary)
                    rpt = GetCSARoomConstruction(m_Room, True)
                    If rpt.Count > 0 Then
                        lblConstruction.Text = "Constructions"
                        RoomConstructionSubReport.Report = GetCSARoomConstructionTable(m_Room, rpt).GenerateReport
                    Else
                        Detail.Height = 0
                        Detail.Visible = False
                    End If
            End Select
          
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Columns bind to the summary's Type, Description, Exposure, RValue, SHGC, Area, Heating and
    ''' Cooling properties. The width arguments total 8.5, or 9.5 with cooling, and Description
    ''' takes the largest share at 3.
    ''' </summary>
    Private Function GetCSARoomGlazingTable(room As Room, dataSource As Collection(Of CSAGlazingSummary)) As Reports.TableReport
        Try
            Dim rpt As TableReport = ReportFunctions.FormatTableReport(New TableReport)
            With rpt
                .DataSource = dataSource
                .AddColumn("Type", 1, "Type", TextAlignment.Right)
                .AddColumn("Description", 3, "Description")
                .AddColumn("Exposure", 1, "Exposure", TextAlignment.Right)
                .AddColumn("R-Value", 1, "RValue", TextAlignment.Right)
                .AddColumn("SHGC", 0.5, "SHGC", TextAlignment.Right)
                .AddColumn("Area", 1, "Area", TextAlignment.Right)
                .AddColumn("Heating", 1, "Heating", TextAlignment.Right)
                ' The cooling column is added only when the building's total sensible heat gain is
                ' above zero, so a building with no gain prints no cooling figures.
                If m_CSABuilding.HeatGain.TotalSensible > UnitPower.Zero Then
                    .AddColumn("Cooling", 1, "Cooling", TextAlignment.Right)
                End If
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                ' The first column added, Type, is the variable-width column, so reordering the
                ' AddColumn calls changes which column this is.
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New Font("Arial", 9, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With
            Return rpt
        Catch ex As Exception

            Throw
        End Try
    End Function
    ''' <summary>
    ''' The same layout as the glazing table without Exposure and SHGC. Description is widened to
    ''' 4.5, so the widths again total 8.5, or 9.5 with cooling.
    ''' </summary>
    Private Function GetCSARoomConstructionTable(room As Room, dataSource As Collection(Of CSAConstructionSummary)) As Reports.TableReport
        Try
            Dim rpt As TableReport = ReportFunctions.FormatTableReport(New TableReport)
            With rpt
                .DataSource = dataSource
                .AddColumn("Type", 1, "Type", TextAlignment.Right)
                .AddColumn("Description", 4.5, "Description")
                .AddColumn("R-Value", 1, "RValue", TextAlignment.Right)
                .AddColumn("Area", 1, "Area", TextAlignment.Right)
                .AddColumn("Heating", 1, "Heating", TextAlignment.Right)
                If m_CSABuilding.HeatGain.TotalSensible > UnitPower.Zero Then
                    .AddColumn("Cooling", 1, "Cooling", TextAlignment.Right)
                End If
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New Font("Arial", 9, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With
            Return rpt
        Catch ex As Exception

            Throw
        End Try
    End Function

    Public Enum RoomConstructionReportType
        Construction = 1
        Glazings = 2
    End Enum

End Class
