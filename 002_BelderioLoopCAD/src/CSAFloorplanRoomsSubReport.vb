' Lays out one detail band per floorplan of a building, and each band's nested subreport lists
' that floorplan's rooms. The floorplan list is the data source, and Detail_Format walks the same
' list by position with roomCount, which counts floorplans despite its name. The counter is zeroed
' when a run starts or the building changes, so index and bound row stay aligned.
Imports Belderio.HeatLoss.CSA2012
Imports DataDynamics.ActiveReports

Public Class CSAFloorplanRoomsSubReport

    Dim building As CSABuilding

    Dim roomCount As Integer


    Public Sub New(ByVal build As CSABuilding)
        InitializeReport()

        Me.building = build
        Me.DataSource = building.Floorplans
        Me.roomCount = 0

    End Sub

    Private Sub CSAFloorplanRoomsSubReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart

        roomCount = 0
    End Sub

#Region "Properties"
    Public Property CSABuilding() As CSABuilding
        Get
            Return building
        End Get
        Set(ByVal value As CSABuilding)
            building = value
            Me.DataSource = building.Floorplans
            roomCount = 0
        End Set
    End Property

#End Region

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Dim mysubreport As SubReport
        Dim currentfp As Floorplan

        ' check for empty building
        If building.Floorplans.Count = 0 Then
            Detail.Height = 0.0
            Detail.Visible = False
            Return


        End If


        Detail.Visible = True

        ' get the current floorplan
        currentfp = building.Floorplans(roomCount)
        If currentfp.Rooms.Count > 0 Then
            mysubreport = RoomConstructionSubReport
            mysubreport.Report = New CSARoomLoadConstructionSubReport(currentfp, building)
        Else
            Detail.Visible = False
        End If


        ' Advanced even when the band was hidden, so the next format reads the next floorplan
        ' rather than repeating this one.
        roomCount += 1

    End Sub
End Class
