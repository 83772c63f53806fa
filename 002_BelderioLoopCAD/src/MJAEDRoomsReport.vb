' Lays out window and skylight load charts for a building's cooled rooms, two charts side by side
' per detail band. The constructor keeps only cooled rooms that have at least one window or
' skylight and binds them as the data source. The roomIndex field is shared by the format
' handlers: ReportStart sets it to zero, and each detail format fills the left and right
' subreports from it and then advances it by two. The group header moves to a new page when it
' starts too close to the bottom. Once every room has been shown, the header and detail bands are
' collapsed and hidden.
Imports System.Drawing

Public Class MJAEDRoomsReport

	Private jbuilding As Belderio.HeatLoss.ManualJ.JBuilding 'building whose report to produce

	Private jroomCollection As Belderio.HeatLoss.ManualJ.JRoomCollection
	'private collection of rooms containing windows or skylights to present on page

	Private roomIndex As Integer
	'index of current jroom not yet processed

	Private Const CSngMarginHeight As Double = 2
    'margin at end of report page to ensure no orphans


    Public Sub New(ByVal building As Belderio.HeatLoss.ManualJ.JBuilding)

        InitializeComponent()

        jbuilding = building

        roomIndex = 0

        jroomCollection = New Belderio.HeatLoss.ManualJ.JRoomCollection
        ' Rooms with neither windows nor skylights are left out, so they get no chart.
        For Each r As Belderio.HeatLoss.ManualJ.JRoom In jbuilding.AllRooms.CooledRooms
            If r.Windows.Count > 0 Or r.Ceilings.AllSkylights.Count > 0 Then jroomCollection.Add(r)
        Next
        Me.DataSource = jroomCollection


    End Sub
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail1.Format

        Try

            ' This runs only while rooms remain. For example, with three rooms the first pass
            ' charts rooms 0 and 1 and sets roomIndex to 2. The second pass charts room 2 and
            ' hides the right chart, since 3 is not greater than 3. Any later pass hides the band.
            If jroomCollection.Count > 0 And roomIndex < jroomCollection.Count Then

                If jroomCollection.Count > roomIndex Then

                    Dim c As MJAEDChartReport = New MJAEDChartReport(jroomCollection(roomIndex).ZoneLoad)
                    c.ChartTitle = jroomCollection(roomIndex).Name
                    c.ShowLegend = False
                    c.ShowTitle = False
                    c.LabelFontSize = 7
                    c.Size = New System.Drawing.SizeF(3.5F, 2.15F)
                    Me.AEDRoomReportLeft.Report = c

                Else
                    Me.AEDRoomReportLeft.Height = 0
                    Me.AEDRoomReportLeft.Visible = False
                End If

                ' The right slot shows the room after the left one, but only if that room exists.
                If jroomCollection.Count > (roomIndex + 1) Then
                    Dim c As MJAEDChartReport = New MJAEDChartReport(jroomCollection(roomIndex + 1).ZoneLoad)
                    c.ChartTitle = jroomCollection(roomIndex + 1).Name
                    c.ShowLegend = False
                    c.ShowTitle = False
                    c.LabelFontSize = 7
                    c.Size = New System.Drawing.SizeF(3.5F, 2.15F)
                    Me.AEDRoomReportRight.Report = c

                Else
                    Me.AEDRoomReportRight.Height = 0
                    Me.AEDRoomReportRight.Visible = False
                End If

                roomIndex += 2

            Else
                Me.Detail1.Height = 0
                Me.Detail1.Visible = False
            End If

        Catch

        End Try

    End Sub

    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles GroupHeader1.Format

        If jroomCollection.Count > 0 And roomIndex < jroomCollection.Count Then
            Try
                ' With a page height of 11, a header that starts below 9 is pushed to the next
                ' page, so it is not stranded at the foot of the page.
                If Me.GroupHeader1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - CSngMarginHeight Then
                    Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.Before
                Else
                    Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
                End If
            Catch
                Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
            End Try

        Else
            Me.GroupHeader1.Height = 0
            Me.GroupHeader1.Visible = False
        End If


    End Sub


    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub MJAEDRoomsReport_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Resetting here makes a new run start again from the first room.
        roomIndex = 0
    End Sub

End Class
