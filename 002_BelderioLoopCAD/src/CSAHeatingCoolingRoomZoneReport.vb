' Fills four stacked subreports with the building's room and zone tables each time the detail
' formats. The constructor only stores the building, and Detail1_Format reads it at format time.
' The heating rooms table is always filled. Each of the other three tables is filled only when its
' test holds: heating zones need a zone, cooling rooms need positive total sensible gain, and
' cooling zones need both that gain and a zone. Show hides the left-out ones and gives them zero
' height.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units

''' <summary>
''' The rooms and zones section of the CSA load details: the heated rooms and heating zones, then,
''' when the building gains heat, the cooled rooms and cooling zones. A list with no zones takes
''' no room.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CSAHeatingCoolingRoomZoneReport
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "Designer"
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents HeatingRoomsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents HeatingZonesSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents CoolingRoomsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents CoolingZonesSubReport As DataDynamics.ActiveReports.SubReport

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.HeatingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.HeatingZonesSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.CoolingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.CoolingZonesSubReport = New DataDynamics.ActiveReports.SubReport()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingRoomsSubReport, Me.HeatingZonesSubReport, Me.CoolingRoomsSubReport, Me.CoolingZonesSubReport})
        Me.Detail1.Height = 1.0!
        Me.Detail1.Name = "Detail1"
        '
        'HeatingRoomsSubReport
        '
        Me.HeatingRoomsSubReport.CloseBorder = False
        Me.HeatingRoomsSubReport.Height = 0.2!
        Me.HeatingRoomsSubReport.Left = 0!
        Me.HeatingRoomsSubReport.Name = "HeatingRoomsSubReport"
        Me.HeatingRoomsSubReport.Report = Nothing
        Me.HeatingRoomsSubReport.ReportName = "Heating Rooms"
        Me.HeatingRoomsSubReport.Top = 0!
        Me.HeatingRoomsSubReport.Width = 9.5!
        '
        'HeatingZonesSubReport
        '
        Me.HeatingZonesSubReport.CloseBorder = False
        Me.HeatingZonesSubReport.Height = 0.2!
        Me.HeatingZonesSubReport.Left = 0!
        Me.HeatingZonesSubReport.Name = "HeatingZonesSubReport"
        Me.HeatingZonesSubReport.Report = Nothing
        Me.HeatingZonesSubReport.ReportName = "Heating Zones"
        Me.HeatingZonesSubReport.Top = 0.25!
        Me.HeatingZonesSubReport.Width = 9.5!
        '
        'CoolingRoomsSubReport
        '
        Me.CoolingRoomsSubReport.CloseBorder = False
        Me.CoolingRoomsSubReport.Height = 0.2!
        Me.CoolingRoomsSubReport.Left = 0!
        Me.CoolingRoomsSubReport.Name = "CoolingRoomsSubReport"
        Me.CoolingRoomsSubReport.Report = Nothing
        Me.CoolingRoomsSubReport.ReportName = "Cooling Rooms"
        Me.CoolingRoomsSubReport.Top = 0.5!
        Me.CoolingRoomsSubReport.Width = 9.5!
        '
        'CoolingZonesSubReport
        '
        Me.CoolingZonesSubReport.CloseBorder = False
        Me.CoolingZonesSubReport.Height = 0.2!
        Me.CoolingZonesSubReport.Left = 0!
        Me.CoolingZonesSubReport.Name = "CoolingZonesSubReport"
        Me.CoolingZonesSubReport.Report = Nothing
        Me.CoolingZonesSubReport.ReportName = "Cooling Zones"
        Me.CoolingZonesSubReport.Top = 0.75!
        Me.CoolingZonesSubReport.Width = 9.5!
        '
        'CSAHeatingCoolingRoomZoneReport
        '
        Me.MasterReport = False
        Me.PrintWidth = 9.761!
        Me.Sections.Add(Me.Detail1)
    End Sub
#End Region

    ''' <summary>
    ''' Must be set by the constructor before formatting, because Detail1_Format dereferences it
    ''' with no check.
    ''' </summary>
    Private m_Building As CSABuilding

    ''' <summary>The section of building.</summary>
    Public Sub New(ByVal building As CSABuilding)
        InitializeComponent()
        m_Building = building
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        HeatingRoomsSubReport.Report = New CSAHeatingRoomsReport(m_Building)
        ' Show sets Visible first, so the next line's test sees the result of the zone count.
        Show(HeatingZonesSubReport, m_Building.HeatingZones.Count > 0)
        If HeatingZonesSubReport.Visible Then HeatingZonesSubReport.Report = New CSAHeatingZonesReport(m_Building)
        ' For example, a total sensible gain of zero makes cooled False, so both cooling
        ' subreports are hidden at zero height even if cooling zones exist.
        Dim cooled As Boolean = m_Building.HeatGain.TotalSensible > UnitPower.Zero
        Show(CoolingRoomsSubReport, cooled)
        If cooled Then CoolingRoomsSubReport.Report = New CSACoolingRoomsReport(m_Building)
        ' AndAlso leaves CoolingZones unread when the building is not cooled.
        Show(CoolingZonesSubReport, cooled AndAlso m_Building.CoolingZones.Count > 0)
        If CoolingZonesSubReport.Visible Then CoolingZonesSubReport.Report = New CSACoolingZonesReport(m_Building)
    End Sub

    ' A hidden section is also given no height, so the ones below close up.
    Private Shared Sub Show(ByVal section As DataDynamics.ActiveReports.SubReport, ByVal visible As Boolean)
        section.Visible = visible
        ' Visible sections keep their designer height of 0.2.
        If Not visible Then section.Height = 0
    End Sub

End Class
