' Lists room details floorplan by floorplan. The building's Floorplans collection is the data
' source for the detail section. Each detail format event attaches a
' CSARoomLoadConstructionSubReport for the next floorplan. The counter field steps through
' Floorplans in line with the data source, so it is reset when the report starts or a new building
' is assigned.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Reports
Partial Public Class CSARoomLoadMasterReport
    Inherits CAD.Application.MasterReportLandscape
    Private csabuilding As CSABuilding
    Private counter As Integer

    ''' <summary>
    ''' This constructor leaves the building unset, so Building must be assigned before the report
    ''' runs.
    ''' </summary>
    Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.ReportTitle = "CSA Room Details"
        Me.ReportSubTitle = ""
        counter = 0
    End Sub
    Sub New(build As CSABuilding)
        MyBase.New()
        Me.InitializeComponent()
        Me.ReportTitle = "CSA Room Details"
        Me.ReportSubTitle = ""
        csabuilding = build
        Me.DataSource = csabuilding.Floorplans
        counter = 0
    End Sub
    Public Property Building As CSABuilding
        Get
            Return csabuilding
        End Get
        Set(ByVal value As CSABuilding)
            csabuilding = value
            Me.DataSource = csabuilding.Floorplans
            counter = 0
        End Set
    End Property

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        ' With no floorplans, the section is collapsed and hidden instead of indexing into an
        ' empty list.
        If (csabuilding.Floorplans.Count = 0) Then
            Me.Detail1.Height = 0
            Me.Detail1.Visible = False
            Return
        End If
        Me.Detail1.Visible = True
        Dim f As Belderio.HeatLoss.CSA2012.Floorplan = csabuilding.Floorplans(counter)
        Me.RoomConstructionSubReport.Report = New CSARoomLoadConstructionSubReport(f, csabuilding)
        counter += 1
    End Sub

    Private Sub CSARoomLoadMasterReport_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        counter = 0
    End Sub
End Class
