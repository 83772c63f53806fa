' Builds the landscape "Heating System Detail" report for a CAD project by filling subreport
' controls with child reports built from the same project. The constructor sets the titles and the
' legend. Each section's Format handler runs as that section is laid out: it first decides whether
' to push the section to a new page, then attaches its freshly built subreports. Sections are laid
' out in report order, design conditions first, then zone summary, room summary, and manifold and
' tubing details.
Imports Belderio.CAD
Imports Belderio.LoopCAD.ReportFunctions
Imports Belderio.CAD.Document
Imports DataDynamics.ActiveReports

Public Class HeatingSystemDesignReport
    Inherits Belderio.CAD.Application.MasterReportLandscape
    Private ReportIndex As Integer
    Dim bHasMultiSupplyLines As Boolean = False
    ''' <summary>
    ''' A section is moved to the next page when its top lies within this distance of the page
    ''' bottom; with a page height of 8.5 the limit is 7.0, so a header at Y 7.2 moves and one at
    ''' 6.9 stays.
    ''' </summary>
    Const BottomMargin As Double = 1.5 ''Height of the bottom margin

    Public Sub New(ByVal project As CADDocument)
        MyBase.New(project)

        Me.InitializeComponent()
        Me.ReportTitle = "Heating System Detail"
        Me.ReportSubTitle = ""
        If project.RadiantHeatingSystem.WaterTempSupplies.HasMultipleFluids = True Then
            ' Assigned with = so this note always comes first, ahead of the standard legend text
            ' appended below.
            Me.Legend = "*Multiple fluid types are used, see water supply summary report for additional details." & vbCrLf
        End If
        Me.Legend &= ReportFunctions.ReportLegendTextLandscape

    End Sub
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub HeatingSystemDesignReportHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeatingSystemDesignReportHeader.Format
        ' The child report is created at format time rather than in the constructor, so it reads
        ' the project as it stands when the report renders.
        Me.DesignConditionsAndSummaryReport.Report = CreateDesignConditionsReport()
    End Sub

    Private Function CreateDesignConditionsReport() As HeatingSystemHeaderReport
        Dim Report = New HeatingSystemHeaderReport(Me.Project)
        Report.ShowTubingInformation = True
        Return Report
    End Function


    Private Function CreateZoneHeatingSummaryReport() As ZoneHeatingSummaryReport
        Dim Report = New ZoneHeatingSummaryReport(Me.Project)
        With Report
            ''Turn off fields
            .ShowFieldContruction = False
            .ShowFieldTotalTubing = False
            .ShowFieldNumberOfManifolds = False
            .ShowFieldRHLoad = False
            .ShowFieldBBLoad = False
            .ShowFieldOtherLoad = False
            .ShowFieldTotalLoad = False
            ' Of the fields set here, only the supplemental load column is switched on.
            .ShowFieldSupplementalLoad = True
        End With

        Return Report
    End Function

    Private Function CreateRoomHeatingDesignReport() As RoomHeatingDesignReport
        Return New RoomHeatingDesignReport(Me.Project)
    End Function


    Private Function CreateManifoldSummaryReport() As ManifoldSummaryReport
        Dim Report = New ManifoldSummaryReport(Me.Project)
        With Report
            .ShowFieldZoneNumber = False  ''Turn off zone number.
        End With
        Return Report
    End Function

    Private Function CreateTubingCircuitDetailReport() As TubingCircuitDetailsReport
        Return New TubingCircuitDetailsReport(Me.Project)
    End Function

    Private Sub ZoneHeatingSummaryHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneHeatingSummaryHeader.Format
        ''Avoid orphan headers. It must have enough space for the header plus the subreport.
        Try
            ' A header near the page bottom would otherwise print alone, with its subreport
            ' starting on the following page.
            If Me.ZoneHeatingSummaryHeader.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - BottomMargin Then
                Me.ZoneHeatingSummaryHeader.NewPage = NewPage.Before
            Else
                Me.ZoneHeatingSummaryHeader.NewPage = NewPage.None
            End If
        Catch
            ' If the current position or page height cannot be read, no break is forced and layout
            ' carries on.
            Me.ZoneHeatingSummaryHeader.NewPage = NewPage.None
        End Try

        '' Don't show report sections we don't need
        If bHasMultiSupplyLines = False Then
            ' The label and subreport are both hidden and given zero height, so the hidden supply
            ' section leaves no blank gap; otherwise the supply report is sized to the subreport's
            ' width.
            Me.SupplyLabel.Visible = False
            Me.SupplyLabel.Height = 0
            Me.SupplySubReport.Height = 0
            Me.SupplySubReport.Visible = False
        Else
            SupplySubReport.Report = CreateSupplyReport(Project, SupplySubReport.Width)
        End If
        ' The zone summary is attached whether or not the supply section is shown.
        ZoneSubReport.Report = CreateZoneHeatingSummaryReport()

    End Sub


    Private Sub RoomHeatingDesignSummaryHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoomHeatingDesignSummaryHeader.Format
        ''Avoid orphan headers. It must have enough space for the header plus the subreport.

        Try
            If Me.RoomHeatingDesignSummaryHeader.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - BottomMargin Then
                Me.RoomHeatingDesignSummaryHeader.NewPage = NewPage.Before
            Else
                Me.RoomHeatingDesignSummaryHeader.NewPage = NewPage.None
            End If
        Catch
            Me.RoomHeatingDesignSummaryHeader.NewPage = NewPage.None
        End Try

        ''Room summary table
        RoomHeatingDesignSummary.Report = CreateRoomHeatingDesignReport()

    End Sub


    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ''Avoid orphan headers. It must have enough space for the header plus the subreport.

        Try
            ' The detail band uses the same page-break test as the headers, then gets both the
            ' manifold summary and the tubing circuit details.
            If Me.Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - BottomMargin Then
                Me.Detail1.NewPage = NewPage.Before
            Else
                Me.Detail1.NewPage = NewPage.None
            End If
        Catch
            Me.Detail1.NewPage = NewPage.None
        End Try

        ManifoldSummaryReport.Report = CreateManifoldSummaryReport()
        TubingCircuitDetailsReport.Report = CreateTubingCircuitDetailReport()

    End Sub

End Class
