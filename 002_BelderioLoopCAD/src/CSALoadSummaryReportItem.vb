' Registers the CSA load details report through IReport, supplying its name, category, identifier
' and enabled state. When the report is requested, CreateReport builds a CSALoadDetailsReport. If
' a document is open, it fills the report with CSA 2012 results, a disclaimer assembled from
' several sources and a legend matched to the building's air systems. ShowRoomDetails is copied
' into each report when that report is created.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopCADAddOnBase
Imports DataDynamics.ActiveReports
Public Class CSALoadSummaryReportItem
    Implements IReport
#Region " Properties "

    Public Property ShowRoomDetails() As Boolean = False

    Private ReadOnly Property IReport_Category() As String Implements IReport.Category
        Get
            Return "CSA"
        End Get
    End Property

    Private ReadOnly Property IReport_CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' Set the properties of the report here.
            Dim Report As New CSALoadDetailsReport
            ' Without an open document, the report is returned with none of its data set.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then


                '// Get the CSA Data
                Dim CSABuilding As Belderio.HeatLoss.CSA2012.CSABuilding = CSA2012Heatloss.GetCSAResults


                Report.Building = CSABuilding

                Report.Project = App.AW.CurrentDocument
                ' Disclaimer parts are appended in a fixed order: the document disclaimer, the
                ' add-on instance disclaimer, the commercial conversion message, then the resource
                ' disclaimer. Each non-empty part except the last is followed by a blank line.
                If LoopDocumentOptions(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                    Report.Disclaimer = LoopDocumentOptions(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
                End If
                If Instance.ReportDisclaimer <> String.Empty Then
                    Report.Disclaimer = Report.Disclaimer & Instance.ReportDisclaimer & vbCrLf & vbCrLf
                End If
                ' The commercial message is added only when the document is in commercial mode and
                ' heat loss is calculated rather than entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode = True And App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Then
                    Report.Disclaimer = Report.Disclaimer & Belderio.LoopCAD.Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
                End If
                If My.Resources.BelderioDisclaimer <> String.Empty Then
                    Report.Disclaimer = Report.Disclaimer & My.Resources.BelderioDisclaimer
                End If
                Report.Legend = $"Calculations meet requirements of CSA F280-12 (R2021 Update 3){vbCrLf}"
                ' The ΔT note and the air flow note appear only when some room is air heated or
                ' air cooled. A sizing mode other than Estimated or UserCapacity adds no note (2),
                ' but the line still ends with a break.
                If CSABuilding.Rooms.AirCooledRooms.Count > 0 Or CSABuilding.Rooms.AirHeatedRooms.Count > 0 Then
                    Report.Legend = Report.Legend & "(1) ΔT: Difference between supply air and return air"

                    Select Case CSABuilding.DefaultAirHandler.SizingMode
                        Case Belderio.HeatLoss.AirHandlerSizingMode.Estimated
                            Report.Legend = Report.Legend & vbTab & "(2) Estimated air flow based on specified supply air ΔT"
                        Case Belderio.HeatLoss.AirHandlerSizingMode.UserCapacity
                            Report.Legend = Report.Legend & vbTab & "(2) User specified blower capacity"
                    End Select
                    Report.Legend = Report.Legend & vbCrLf
                End If
                Report.Legend = Report.Legend & "(*) Heating: apparent sensible effectiveness of the HRV;  Cooling: adjusted total recovery efficiency of the HRV/ERV." & vbCrLf
                Report.Legend = Report.Legend & ReportFunctions.ReportLegendTextLandscape()
                Report.DesignNotes = String.Empty

                Report.ShowRoomDetails = Me.ShowRoomDetails
            End If

            Return Report
        End Get
    End Property

    Private ReadOnly Property IReport_Description() As String Implements IReport.Description
        Get
            Return "CSA Load Details"
        End Get
    End Property

    Private ReadOnly Property IReport_Enabled() As String Implements IReport.Enabled
        Get
            ' The report is offered only for an open document that is not set to drawing only.
            If App.ApplicationWorkspace.CurrentDocument Is Nothing Then
                Return False
            Else
                Return Not App.ApplicationWorkspace.CurrentDocument.DesignSettings.DrawingOnly
            End If
        End Get
    End Property

    Public ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_CSALoadReport"
        End Get
    End Property

    Private ReadOnly Property IReport_Name() As String Implements IReport.Name
        Get
            Return "CSA Load Details"
        End Get
    End Property

    Private _OptionsControl As CSALoadSummaryReportOptionControl
    Private ReadOnly Property IReport_OptionsControl() As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' The options control is created on first request and reused afterwards, so its Setup
            ' call runs once per item.
            If _OptionsControl Is Nothing Then
                _OptionsControl = New CSALoadSummaryReportOptionControl
                _OptionsControl.Setup(Me)
            End If
            Return _OptionsControl
        End Get
    End Property
#End Region


End Class
