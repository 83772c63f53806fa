' Registers the Manual J load report with the application's report framework: it supplies a fixed
' name, ID, description and category, reports whether the report can run, and builds the report on
' request. Building runs the Manual J load calculation on the current document and fills the
' report with the resulting building, the project, a stacked disclaimer and an air-flow legend.
' The options control is created lazily and linked back to this item, and the UValue flag on the
' item decides whether the report is built as a proposed design.
Imports Belderio.CAD.Application

Public Class MJLoadSummaryReportItem

    Implements Belderio.CAD.Application.IReport

#Region "   Constructor"

#Region "   Name"

    Private ReadOnly Property Name() As String Implements Belderio.CAD.Application.IReport.Name

        Get
            Name = "MJ8 Load Report"
        End Get

    End Property

#End Region

#End Region

#Region "   Properties"

    ''' <summary>
    ''' Read when the report is built; it defaults to True, so the report is a proposed design
    ''' unless changed.
    ''' </summary>
    Public Property UValue() As Boolean = True

    Private ReadOnly Property Enabled() As String Implements Belderio.CAD.Application.IReport.Enabled

        Get
            ' Both an open document and Manual J mode are needed, the same two checks CreateReport
            ' makes before calculating.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance().IsManualJ Then
                Return True


            Else
                Return False
            End If

        End Get
    End Property

    Private ReadOnly Property Description() As String Implements Belderio.CAD.Application.IReport.Description

        Get
            Description = "Manual J Load Report"
        End Get
    End Property

    Private ReadOnly Property Category() As String Implements Belderio.CAD.Application.IReport.Category
        Get
            Category = "Manual J"
        End Get
    End Property

    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements Belderio.CAD.Application.IReport.CreateReport

        Get
            Dim report As MJLoadSummaryReport = New MJLoadSummaryReport

            ' Without an open document, or outside Manual J mode, an unfilled report is returned
            ' rather than Nothing.
            If App.ApplicationWorkspace.CurrentDocument Is Nothing Then

                Return report
            End If

            If Not LoopCADAddOnBase.Instance().IsManualJ Then
                Return report

            End If

            Dim building As Belderio.HeatLoss.ManualJ.JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)

            report.JBuilding = building
            report.Project = App.AW.CurrentDocument
            report.IsProposedDesign = UValue

            If LoopCADAddOnBase.GetDocumentSettings(App.AW.CurrentDocument).Disclaimer <> String.Empty Then

                ' Plain assignment rather than appending, so the document disclaimer comes first;
                ' the later parts are appended in order, each followed by a blank line except the
                ' resource text.
                report.Disclaimer = LoopCADAddOnBase.GetDocumentSettings(App.AW.CurrentDocument).Disclaimer + vbCrLf + vbCrLf

            End If

            If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then

                report.Disclaimer += LoopCADAddOnBase.Instance().ReportDisclaimer + vbCrLf + vbCrLf

            End If

            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then

                report.Disclaimer += Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage + vbCrLf + vbCrLf

            End If


            If My.Resources.BelderioDisclaimer <> String.Empty Then
                report.Disclaimer += My.Resources.BelderioDisclaimer
            End If

            report.Legend = "(1) ΔT: Difference between supply air and return air"

            Dim AirFlow As Belderio.HeatLoss.AirHandlerSizingMode = building.HeatingSystem.SizingMode
            ' Only the estimate and specified sizing modes add a second footnote; any other mode
            ' leaves footnote (1) alone on its line.
            If AirFlow = Belderio.HeatLoss.AirHandlerSizingMode.Estimate Then

                report.Legend += vbTab + "(2) Estimated air flow based on specified supply air ΔT"

            ElseIf AirFlow = Belderio.HeatLoss.AirHandlerSizingMode.Specified Then

                report.Legend += vbTab + "(2) User specified blower capacity"

            End If

            report.Legend += vbCrLf + ReportFunctions.ReportLegendTextLandscape

            report.DesignNotes = String.Empty

            Return report

        End Get

    End Property

#End Region

#Region "   View Options Control"

    Private ReadOnly Property OptionsControl() As Belderio.CAD.Application.IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl

        Get
            ' Built on the first request and reused on later calls, with this item passed to it.
            If styleSheetsOptionControl Is Nothing Then

                styleSheetsOptionControl = New MJLoadSummaryReportOptionControl
                styleSheetsOptionControl.AddReportItem(Me)

            End If

            OptionsControl = styleSheetsOptionControl

        End Get

    End Property

    Private styleSheetsOptionControl As MJLoadSummaryReportOptionControl

    Public ReadOnly Property ID As String Implements Belderio.CAD.Application.IReport.ID
        Get
            Return "ID_MJ8LoadReport"
        End Get
    End Property

#End Region

End Class
