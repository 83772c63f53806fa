' Draws the building's cooling-zone load charts two at a time, with a left and a right chart
' subreport side by side, each built from one zone's load. The constructor saves the designed
' section heights and binds the zone collection as the data source. The format handlers then
' shrink and hide sections as the zones run out. The report-start handler puts back the saved
' heights and visibility and resets the shared zone index, so a rerun starts again from the first
' zone with full-size sections.
Imports DataDynamics.ActiveReports
Imports Belderio.HeatLoss.ManualJ
Imports System.Drawing

Partial Public Class MJAEDZonesReport
    Inherits ActiveReport

    Public Sub New(ByVal building As JBuilding)
        MyBase.New()

        InitializeReport()

        ' Design heights are saved before any format handler can set them to zero, so ReportStart
        ' has the original values to restore.
        detailHeight = Detail1.Height
        leftReportHeight = AEDZoneReportLeft.Height
        rightReportHeight = AEDZoneReportRight.Height

        zoneBuilding = building
        currentZoneIndex = 0

        ' The same CoolingZones collection serves both the data binding and the index lookups in
        ' Detail1_Format.
        heatindZoneCollection = zoneBuilding.CoolingZones
        DataSource = heatindZoneCollection

    End Sub

    Private zoneBuilding As JBuilding
    Private currentZoneIndex As Integer
    Private Const verticalSpaceBetweenZoneReport As Double = 2

    Private heatindZoneCollection As JZoneCollection

    Private detailHeight As Single
    Private leftReportHeight As Single
    Private rightReportHeight As Single

    ''' <summary>
    ''' Each pass uses up two zones. With three zones, the first pass charts zones 0 and 1 and moves
    ''' the index to 2. The second charts zone 2, hides the right chart and moves to 4. Any later
    ''' pass finds 4 is not below 3 and collapses the whole detail section.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        Try
            If heatindZoneCollection.Count > 0 And currentZoneIndex < heatindZoneCollection.Count Then
                'Show cooling zones reports
                Dim newZoneReport As MJAEDChartReport

                If heatindZoneCollection.Count > currentZoneIndex Then
                    newZoneReport = New MJAEDChartReport(heatindZoneCollection(currentZoneIndex).ZoneLoad)
                    newZoneReport.ChartTitle = heatindZoneCollection(currentZoneIndex).Name
                    newZoneReport.ShowLegend = False
                    newZoneReport.ShowTitle = False
                    newZoneReport.LabelFontSize = 7
                    newZoneReport.Size = New SizeF(3.5, 2.15)
                    AEDZoneReportLeft.Report = newZoneReport
                Else
                    AEDZoneReportLeft.Height = 0
                    AEDZoneReportLeft.Visible = False
                End If

                ' An odd zone count leaves the right slot empty on the last pair, so it is
                ' collapsed to zero height instead of leaving a blank gap.
                If heatindZoneCollection.Count > currentZoneIndex + 1 Then
                    'Second (right) zone report
                    newZoneReport = New MJAEDChartReport(heatindZoneCollection(currentZoneIndex + 1).ZoneLoad)
                    newZoneReport.ChartTitle = heatindZoneCollection(currentZoneIndex + 1).Name
                    newZoneReport.ShowLegend = False
                    newZoneReport.ShowTitle = False
                    newZoneReport.LabelFontSize = 7
                    newZoneReport.Size = New SizeF(3.5, 2.15)
                    AEDZoneReportRight.Report = newZoneReport

                Else
                    AEDZoneReportRight.Height = 0
                    AEDZoneReportRight.Visible = False
                End If

                currentZoneIndex += 2

            Else
                ' The data source has one record per zone, but only half as many passes draw
                ' charts, so the remaining passes collapse here.
                Detail1.Height = 0
                Detail1.Visible = False
            End If

        Catch ex As System.Exception
            'Record the failure so that missing zone charts can be traced
            System.Diagnostics.Trace.TraceError(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The format handlers change the heights, visibility and index, so restoring them here lets
    ''' the same report instance run again from zone 0.
    ''' </summary>
    Private Sub MJAEDZonesReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart

        currentZoneIndex = 0
        Detail1.Height = detailHeight
        Detail1.Visible = True
        AEDZoneReportLeft.Height = leftReportHeight
        AEDZoneReportLeft.Visible = True
        AEDZoneReportRight.Height = rightReportHeight
        AEDZoneReportRight.Visible = True

    End Sub

    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format

        If heatindZoneCollection.Count > 0 And currentZoneIndex < heatindZoneCollection.Count Then
            'Show cooling zones reports
            Try
                ' If the header would begin within the spacing constant of the page bottom, it is
                ' pushed to a new page so a chart pair is not split. If reading the page height
                ' fails, there is no page break.
                If GroupHeader1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - verticalSpaceBetweenZoneReport Then
                    GroupHeader1.NewPage = NewPage.Before
                Else
                    GroupHeader1.NewPage = NewPage.None
                End If
            Catch
                GroupHeader1.NewPage = NewPage.None
            End Try
        Else
            'No zones
            GroupHeader1.Height = 0
            ' With no zones left, the header is collapsed to zero height so no empty header space
            ' is printed.
            GroupHeader1.Visible = False
        End If

    End Sub

End Class
