' Builds a report with one detail section per room or quick design area of a floorplan. The
' constructor picks the data source and records the designed heights of the section and its
' subreports. For each row, the Format handler restores those heights, takes the current item from
' the data source by a counter that ReportStart sets to zero, and attaches subreports chosen by
' the room's heating type. Unheated rooms and floorplans with neither rooms nor areas collapse the
' section to zero height. The counter must advance once per formatted row to stay in step with the
' data source.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss.EnclosureComponents
Imports Belderio.HeatLoss.ThermalResistance
Imports Belderio.Library
Imports Belderio.LoopCAD.Resources
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class RoomHeatlossDetails


#Region " Field "

    ''' <summary>
    ''' Its Rooms and QuickDesignAreas counts decide which branch the Format handler takes for every
    ''' row.
    ''' </summary>
    Private _floorplanDrawing As FloorplanDrawing

    'this variable is used to loop through the elements of a collection
    Private pageCount As Integer

    ' Designed heights of the shared section and subreports, kept so each row starts from them.
    Private _sectionHeight As Single
    Private _roomDetailsHeight As Single
    Private _heatingSystemHeight As Single

#End Region

#Region " Constructor "

    ''' <summary> Creates the report for the rooms of the given floorplan. </summary>
    Public Sub New(ByVal floorplanForReport As FloorplanDrawing)

        InitializeComponent()

        ' Read right after InitializeComponent so the designer heights are kept before any row
        ' sets a height to zero.
        _sectionHeight = Me.RoomHeatlossDetailsInformation.Height
        _roomDetailsHeight = Me.RoomDetailsSubReport.Height
        _heatingSystemHeight = Me.RoomHeatingSystemSubReport.Height

        ' Quick design documents use areas already sorted by name, while other documents sort
        ' their rooms alphanumerically by name, so both list items in name order.
        If floorplanForReport.Document.DocumentType = DocumentType.QuickDesign Then
            Me.DataSource = floorplanForReport.QuickDesignAreas_Sorted("Name")
        Else
            Me.DataSource = floorplanForReport.Rooms
            SortAlphaNum.SortByAlphaNum(Me.DataSource, "Name")
        End If

        _floorplanDrawing = floorplanForReport

    End Sub

#End Region

#Region " Report Events "

    Private Sub RoomHeatlossDetails_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        ' Starting at zero on each run means a report that is run again begins at the first item
        ' instead of indexing past the end.
        pageCount = 0

    End Sub

#End Region

    Private Sub RoomHeatlossDetailsInformation_Format(sender As Object, e As EventArgs) Handles RoomHeatlossDetailsInformation.Format

        ' The section and its subreports are shared by every row. A previous unheated room may
        ' have hidden them, so their heights and visibility are restored for each row.
        Me.RoomHeatlossDetailsInformation.Height = _sectionHeight
        Me.RoomDetailsSubReport.Height = _roomDetailsHeight
        Me.RoomHeatingSystemSubReport.Height = _heatingSystemHeight
        Me.RoomHeatlossDetailsInformation.Visible = True
        Me.RoomHeatingSystemSubReport.Visible = True
        Me.RoomDetailsSubReport.Visible = True

        If _floorplanDrawing.Rooms.Count > 0 Then
            ' The counter indexes the data source directly, so this relies on Format firing once
            ' per item in data source order.
            Dim room As Room = Me.DataSource(pageCount)
            Me.RoomDetailsSubReport.Report = New RoomDetailsReport(room)

            'Adds the correct report for rooms based on their heating type
            Select Case room.HeatingType
                Case HeatLoss.HeatingType.Radiant
                    Me.RoomHeatingSystemSubReport.Report = New RoomRHDetailsReport(room)
                Case HeatLoss.HeatingType.Baseboard
                    Me.RoomHeatingSystemSubReport.Report = New RoomBaseboardDetailsReport(room)
                Case HeatLoss.HeatingType.ForcedAir
                    Me.RoomHeatingSystemSubReport.Report = New RoomForcedAirDetailsReport(room)
                ' Other and fan coil rooms reuse the forced air layout, which shows only the
                ' heating type and the total load.
                Case HeatLoss.HeatingType.Other
                    Me.RoomHeatingSystemSubReport.Report = New RoomForcedAirDetailsReport(room)
                Case HeatLoss.HeatingType.NotHeated

                    Me.RoomDetailsSubReport.Height = 0
                    Me.RoomDetailsSubReport.Visible = False

                    ' The unheated subreport is still assigned, but with zero height and hidden it
                    ' takes no space on the page.
                    Me.RoomHeatingSystemSubReport.Report = New RoomUnHeatedDetailsReport(room)

                    Me.RoomHeatingSystemSubReport.Height = 0
                    Me.RoomHeatingSystemSubReport.Visible = False

                    Me.RoomHeatlossDetailsInformation.Height = 0
                    Me.RoomHeatlossDetailsInformation.Visible = False
                Case HeatLoss.HeatingType.FanCoil
                    Me.RoomHeatingSystemSubReport.Report = New RoomForcedAirDetailsReport(room)

                Case Else
                    ' Any heating type not listed gets no heating system subreport, while the room
                    ' details and component losses still print.
                    Me.RoomHeatingSystemSubReport.Height = 0
                    Me.RoomHeatingSystemSubReport.Visible = False
            End Select

            Me.RoomComponentLossesSubReport.Report = New RoomComponentLossesReport(room)

        ElseIf _floorplanDrawing.QuickDesignAreas.Count > 0 Then

            Dim QuickRoom As QuickDesignArea
            QuickRoom = Me.DataSource(pageCount)
            ' Quick design areas set only the room details and component losses subreports, with
            ' no heating type choice.
            Me.RoomDetailsSubReport.Report = New RoomDetailsReport(QuickRoom)

            Me.RoomComponentLossesSubReport.Report = New RoomComponentLossesReport(QuickRoom)
        Else
            Me.RoomHeatlossDetailsInformation.Height = 0
            Me.RoomHeatlossDetailsInformation.Visible = False
        End If

        ' Advanced even when the section was collapsed, so the next row still reads the next item.
        pageCount += 1

    End Sub
End Class
