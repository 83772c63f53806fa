' Builds the comparative analysis worksheet for all of a building's rooms at its peak cooling
' season and draws it into the report's image control. The building comes from the constructor. On
' detail format, the shared GenerateHTML produces HTML from the building and its rooms.
' BuildDocument captures that HTML as a picture zoomed into the control.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.Worksheets

Partial Public Class MJComparativeAnalysisTableReport

    Private _building As JBuilding
    Public Sub New(ByVal building As JBuilding)
        InitializeComponent()
        _building = building
    End Sub

    Private Shared _room As JRoomCollection
    Private Shared WriteOnly Property Room As JRoomCollection
        Set(value As JRoomCollection)
            _room = value
        End Set
    End Property

    Public Shared Function GenerateHTML(ByVal building As JBuilding, rooms As JRoomCollection) As String
        Dim builder = MJComparativeAnalysis.BuildText(building, rooms, building.ZoneLoad.PeakCoolingSeason)
        Return Worksheets.GenerateHTML(builder)
    End Function

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        ' AllRooms is passed so the table covers the whole building, though GenerateHTML accepts
        ' any room collection.
        BuildDocument(GenerateHTML(_building, _building.AllRooms))
    End Sub

    Private Sub BuildDocument(s As String)

        Try
            Dim hc As New HtmlCapture()
            Me.FormJ1TableImage.PictureAlignment = DataDynamics.ActiveReports.PictureAlignment.TopLeft
            Me.FormJ1TableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Zoom
            ' The capture area is 1125 by 1215, larger than the equipment table's, and zoom mode
            ' scales it to the control's size.
            Me.FormJ1TableImage.Image = hc.Create(s, New Drawing.Size(1125, 1215))
        Catch
        End Try

    End Sub

End Class
