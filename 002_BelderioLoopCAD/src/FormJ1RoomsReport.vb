' Lays out the Form J1 rooms report. The room collection given to the constructor is the data
' source, and each detail band renders one room through a subreport. The group footer shows
' building warnings. Building must be set before formatting, because both handlers read it.
Partial Public Class FormJ1RoomsReport
    ''' <summary>
    ''' Position in MjRoomList of the room for the next detail band; it advances once per detail
    ''' Format, following data source order.
    ''' </summary>
    Private index As Integer = 0
    Dim build As HeatLoss.ManualJ.JBuilding
    Dim MjRoomList As HeatLoss.ManualJ.JRoomCollection
    Private Const Additional_Height As Double = 8.0

    Public Sub New(ByVal MJRooms As HeatLoss.ManualJ.JRoomCollection)
        InitializeReport()

        Me.ReportTitle = "Form J1 - Rooms"
        Me.ReportSubTitle = "Manual J8 Load Calculation"
        MjRoomList = MJRooms
        Me.DataSource = MjRoomList
    End Sub
    Public Property Building() As HeatLoss.ManualJ.JBuilding
        Get
            Return build
        End Get
        Set(ByVal Value As HeatLoss.ManualJ.JBuilding)
            build = Value
        End Set
    End Property
    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        Try
            ' If the page height is 100 and the band starts at Y 93, then 93 > 100 - 8, so the
            ' band moves to a new page.
            If Me.Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - Additional_Height Then
                Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If
        Catch
            Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try
        If MjRoomList.Count > 0 Then
            ' The current room is wrapped in its own collection so the subreport shows only that
            ' room, using the building's peak cooling season.
            Dim newRooms As HeatLoss.ManualJ.JRoomCollection = New HeatLoss.ManualJ.JRoomCollection()
            newRooms.Add(MjRoomList(index))
            Me.FormJ1SubReport.Report = New MJFormJRoomReport1(build, newRooms, build.ZoneLoad().PeakCoolingSeason, True)
            index += 1
        End If
    End Sub
    Private Sub GroupFooter1_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format
        GroupHeader1.Height = 0
        GroupHeader1.Visible = False
        ' The footer shows only when the building has flags; otherwise it collapses to zero
        ' height. The header is always hidden.
        If (build.Flags.Count > 0) Then
            GroupFooter1.Visible = True
            Dim report1 As WarningsFooterPortrait = New WarningsFooterPortrait(build)
            WarningsSubReport.Report = report1
        Else
            GroupFooter1.Height = 0
            GroupFooter1.Visible = False
        End If
    End Sub
End Class
