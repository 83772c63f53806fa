Public Class MJFormJRoomReport1
	Inherits DataDynamics.ActiveReports.ActiveReport

#Region " Constructors "

	Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
		MyBase.New()

		' Required for ActiveReports Designer support
		InitializeComponent()

		Me.m_building = building
		Me.m_rooms = building.AllRooms
		Me.m_season = building.ZoneLoad.PeakCoolingSeason
	End Sub

	Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding, ByVal rooms As HeatLoss.ManualJ.JRoomCollection, ByVal season As HeatLoss.ManualJ.Fenestration.CoolingSeason, Optional ByVal isRoomReport As Boolean = False)
		MyBase.New()

		' Required for ActiveReports Designer support
		InitializeComponent()

		Me.m_isRoomReport = isRoomReport
		Me.m_building = building
		Me.m_rooms = rooms
		Me.m_season = season
	End Sub

#End Region

	Public Shared Function GenerateHTML(ByVal building As HeatLoss.ManualJ.JBuilding, ByVal rooms As HeatLoss.ManualJ.JRoomCollection, ByVal season As HeatLoss.ManualJ.Fenestration.CoolingSeason, ByVal isRoomReport As Boolean) As String
		Dim strValue As String = HeatLoss.ManualJ.Worksheets.Worksheets.GenerateHTML(HeatLoss.ManualJ.Worksheets.FormJ1.BuildText(building, rooms, season, isRoomReport))
		Return strValue
	End Function

    Private Shared WriteOnly Property Room() As HeatLoss.ManualJ.JRoomCollection
		Set (ByVal value As HeatLoss.ManualJ.JRoomCollection)
			MJFormJRoomReport1.s_room = value
		End Set
	End Property

	Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
		Me.ShowTable(MJFormJRoomReport1.GenerateHTML(Me.m_building, Me.m_rooms, Me.m_season, Me.m_isRoomReport))
	End Sub

	Private Sub ShowTable(ByVal table As String)
		Try
			Dim capture As New HtmlCapture()
			Me.FormJ1TableImage.PictureAlignment = DataDynamics.ActiveReports.PictureAlignment.TopLeft
			Me.FormJ1TableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Zoom
			Me.FormJ1TableImage.Image = capture.Create(table, New Size(980, 850))
		Catch ex As System.Exception
			System.Diagnostics.Trace.WriteLine("MJFormJRoomReport1.ShowTable: " & ex.ToString())
		End Try
	End Sub

#Region " Dispose "

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
		End If
		MyBase.Dispose(disposing)
	End Sub

#End Region

#Region " Designer "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As New System.Resources.ResourceManager(GetType(MJFormJRoomReport1))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail()
		Me.FormJ1TableImage = New DataDynamics.ActiveReports.Picture()
		CType(Me.FormJ1TableImage, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit
		'
		'Detail1
		'
		Me.Detail1.ColumnSpacing = 0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FormJ1TableImage})
		Me.Detail1.Height = 7.2!
		Me.Detail1.Name = "Detail1"
		'
		'FormJ1TableImage
		'
		Me.FormJ1TableImage.Height = 7.2!
		Me.FormJ1TableImage.ImageData = Nothing
		Me.FormJ1TableImage.Left = 0!
		Me.FormJ1TableImage.Name = "FormJ1TableImage"
		Me.FormJ1TableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
		Me.FormJ1TableImage.Top = 0!
		Me.FormJ1TableImage.Width = 7.45!
		'
		'MJFormJRoomReport1
		'
		Me.MasterReport = false
		Me.PageSettings.PaperHeight = 11!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 7.5!
		Me.Sections.Add(Me.Detail1)
		CType(Me.FormJ1TableImage, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit
	End Sub
#End Region

#Region " Variables "

	Private m_building As HeatLoss.ManualJ.JBuilding
    Private m_rooms As HeatLoss.ManualJ.JRoomCollection
	Private m_season As HeatLoss.ManualJ.Fenestration.CoolingSeason = 0
	Private m_isRoomReport As Boolean = False
    Private Shared s_room As HeatLoss.ManualJ.JRoomCollection

	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents FormJ1TableImage As DataDynamics.ActiveReports.Picture

#End Region
End Class
