Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Export
Imports DataDynamics.ActiveReports.Export.Pdf
Imports Belderio.Library
Imports System.Drawing.Printing

Partial Public Class CSACoolingZonesReport


#Region "Locals"
    Private csabuilding As HeatLoss.CSA2012.CSABuilding

 
#End Region

#Region "Events"
    Public Sub New(ByVal building As HeatLoss.CSA2012.CSABuilding)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.csabuilding = building
    End Sub

    ''' <summary>
    ''' Runs on each format of Detail1. On failure the error is passed on to the caller.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try
            Me.CoolingZonesSubReport.Report = FormatCoolingZonesList.GenerateReport
 
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as the heating table, but it binds CoolingAirFlow. Any failure is passed on
    ''' to Detail_Format.
    ''' </summary>
    Private Function FormatCoolingZonesList() As Reports.TableReport
        Try
            Dim tb As Reports.TableReport = Belderio.LoopCAD.ReportFunctions.FormatTableReport(New Reports.TableReport)
            With tb
                .DataSource = CSAReportsData.GetCSACoolingZonesSummaryList(Me.csabuilding.CoolingZones)
                .AddColumn("Zone", 3.0F, "Zone", TextAlignment.Left)
                ' This is the same test as the heating table, so air-heated rooms alone still add
                ' the cooling air-flow column. And/Or do not short-circuit, so Rooms is read even
                ' when air-flow calculation is off. Widths total 9.0 in either way.
                If (csabuilding.CalculateAirFlowEnabled) And (csabuilding.Rooms.AirCooledRooms.Count > 0 Or csabuilding.Rooms.AirHeatedRooms.Count > 0) Then
                    .AddColumn("Area", 1.5F, "Area", TextAlignment.Right)
                    .AddColumn("Room Temp", 1.5F, "RoomTemperature", TextAlignment.Right)
                    .AddColumn("Air Flow²", 1.5F, "CoolingAirFlow", TextAlignment.Right)
                    .AddColumn("Total Load", 1.5F, "TotalLoad", TextAlignment.Right)
                Else
                    .AddColumn("Area", 2.0F, "Area", TextAlignment.Right)
                    .AddColumn("Room Temp", 2.0F, "RoomTemperature", TextAlignment.Right)
                    .AddColumn("Total Load", 2.0F, "TotalLoad", TextAlignment.Right)
                End If

                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1F
                .DefaultHeaderFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)
                .DefaultCellFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)

            End With

            Return tb
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
