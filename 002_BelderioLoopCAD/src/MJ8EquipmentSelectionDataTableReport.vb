' Builds the equipment selection data worksheet for a building at its peak cooling season and
' draws it into the report's image control. The building passed to the constructor is stored. Each
' time the detail section formats, the shared GenerateHTML turns it into HTML. BuildDocument then
' captures that HTML as a 1000 by 500 picture.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.Worksheets

Partial Public Class MJ8EquipmentSelectionDataTableReport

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

    Public Shared Function GenerateHTML(ByVal building As JBuilding) As String
        ' The building's own peak cooling season is passed along, so the worksheet reflects that
        ' season's loads.
        Dim builder = MJEquipmentSelectionData.BuildText(building, building.ZoneLoad.PeakCoolingSeason)
        Return Worksheets.GenerateHTML(builder)
    End Function

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        BuildDocument(GenerateHTML(_building))
    End Sub

    Private Sub BuildDocument(s As String)

        Try
            Dim hc As New HtmlCapture()
            ' Top-left alignment with zoom mode scales the captured picture to fit the control,
            ' keeps its proportions and anchors it at the corner.
            Me.FormJ1TableImage.PictureAlignment = DataDynamics.ActiveReports.PictureAlignment.TopLeft
            Me.FormJ1TableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Zoom
            Me.FormJ1TableImage.Image = hc.Create(s, New Drawing.Size(1000, 500))
        Catch
        End Try

    End Sub

End Class
