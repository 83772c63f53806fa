' Builds the heating-zone summary table shown in HeatingZonesSubReport. The constructor stores the
' building, each Detail1 format calls FormatHeatingZonesList, and that function returns a
' TableReport bound to the summary list of the building's heating zones. The building must be
' supplied before the report runs, since the column choice reads its air-flow setting and room
' lists.
Imports Belderio.Library

Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports

Partial Public Class CSAHeatingZonesReport


#Region "region: Locals"
  Private csabuilding As HeatLoss.CSA2012.CSABuilding

#End Region

#Region "Events"
  Public Sub New(ByVal building As HeatLoss.CSA2012.CSABuilding)
      ' This call is required by the Windows Form Designer.
      Me.InitializeComponent()
      ' Add any initialization after the InitializeComponent() call.
      csabuilding = building

  End Sub

  ''' <summary>
  ''' Runs each time Detail1 formats. If the table cannot be built, the error is passed on to the
  ''' caller.
  ''' </summary>
  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
      Try
          HeatingZonesSubReport.Report = FormatHeatingZonesList.GenerateReport

      Catch
          Throw
      End Try
  End Sub

  ''' <summary>
  ''' Any failure here is passed on to Detail_Format.
  ''' </summary>
  Private Function FormatHeatingZonesList() As Reports.TableReport
      Try


          Dim tb As Reports.TableReport = Belderio.LoopCAD.ReportFunctions.FormatTableReport(New Reports.TableReport)
          With tb
              .DataSource = CSAReportsData.GetCSAHeatingZonesSummaryList(csabuilding.HeatingZones)
              .AddColumn("Zone", 3.0F, "Zone", TextAlignment.Left)
              ' And does not short-circuit, so both sides are always evaluated. The air-flow
              ' column appears only when air-flow calculation is on and at least one room is
              ' air-cooled or air-heated; for example, enabled with 0 cooled and 2 heated rooms
              ' shows it.
              If (csabuilding.CalculateAirFlowEnabled) And (csabuilding.Rooms.AirCooledRooms.Count > 0 Or csabuilding.Rooms.AirHeatedRooms.Count > 0) Then
                  ' Widths total 9.0 in both branches (3.0 + 4 × 1.5 here, 3.0 + 3 × 2.0 below),
                  ' so the extra air-flow column narrows the others rather than widening the
                  ' table.
                  .AddColumn("Area", 1.5F, "Area", TextAlignment.Right)
                  .AddColumn("Room Temp", 1.5F, "RoomTemperature", TextAlignment.Right)
                  .AddColumn("Air Flow²", 1.5F, "HeatingAirFlow", TextAlignment.Right)
                  .AddColumn("Total Load", 1.5F, "TotalLoad", TextAlignment.Right)
              Else
                  .AddColumn("Area", 2.0F, "Area", TextAlignment.Right)
                  .AddColumn("Room Temp", 2.0F, "RoomTemperature", TextAlignment.Right)
                  .AddColumn("Total Load", 2.0F, "TotalLoad", TextAlignment.Right)
              End If
              .ShowHeader = True
              .ShowFooter = False
              .HorizontalPadding = 0
              ' Columns(0) is the Zone column only because it is added first, so reordering the
              ' AddColumn calls would change which column gets variable width.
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
