Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

''' <summary>
''' Heating system summary used for forced-air, other and fan coil rooms.
''' </summary>
Public Class RoomForcedAirDetailsReport

#Region " Field "

    Dim _currentRoom As Room

#End Region

#Region " Constructor "


    Public Sub New(ByVal currentRoom As Room)

        ' This call is required by the ActiveReports designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _currentRoom = currentRoom

    End Sub

#End Region

#Region " Report Events "

    Private Sub RoomHeatingSystemDetailsRightInfo_Format(ByVal sender As Object, ByVal e As EventArgs) Handles RoomForcedAirDetailsReportDetails.Format

        ' The table is rebuilt on each Format, so it reflects the room's values when printed.
        Me.RoomHeatingSystemInfoLeft.Report = GetLeftReport()

    End Sub

#Region " GetLeftReport "

    ''' <summary> Builds the table with the heating type and the total load of the room, 
    ''' shown on the left side of the report. </summary>
    Private Function GetLeftReport() As ActiveReport

        ' Three column widths in inches: 1.5, 1.5 and 0.7.
        Dim table As ItemTableReport = CType(ReportFunctions.FormatTableReport(New ItemTableReport(1.5F, 1.5F, 0.7F)), ItemTableReport)

        Dim roomSummary As RoomSummary = New RoomSummary(_currentRoom)

        With table
#Region " General Info "

            ' Heating type has no measure template, so it is passed an empty one. Total load is
            ' formatted with the heat loss template.
            .ReportItems.AddNew("Heating Type:", roomSummary.HeatingType, "")
            .ReportItems.AddNew("Total Load:", roomSummary.TotalRoomLoad, Instance.MeasureInputTemplates.HeatLossTemplate)


#End Region

        End With

        Return table.GenerateReport

    End Function

#End Region

#End Region

End Class
