' Registers the MJ8 worksheets report with the application's report list and builds it on demand.
' When a document is open and Manual J is active, creating the report recalculates the building
' load from the current document and renders each worksheet to an HTML fragment in a fixed order.
' It then passes the fragments to MJWorksheetReport along with the building, the project and a
' combined disclaimer. Season is read only at creation time, and Building exposes the load from
' the most recent creation.
Imports System.Collections.ObjectModel
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ.Worksheets
Imports Belderio.HeatLoss.ManualJ.Worksheets.ConstructionLegend
Public Class MJWorksheetReportItem
    Implements Belderio.CAD.Application.IReport
    ''' <summary>
    ''' Holds the building from the latest report creation; it stays Nothing until a report has been
    ''' created.
    ''' </summary>
    Private MJWorksheetsbuilding As HeatLoss.ManualJ.JBuilding
    ''' <summary>
    ''' Cooling season passed to every worksheet generator; a change after creation needs a new
    ''' report.
    ''' </summary>
    Property Season() As HeatLoss.ManualJ.Fenestration.CoolingSeason
    ReadOnly Property Building() As HeatLoss.ManualJ.JBuilding
        Get
            Return MJWorksheetsbuilding
        End Get
    End Property
    Private ReadOnly Property CBCategory As String Implements CAD.Application.IReport.Category
        Get
            Return "Manual J"
        End Get
    End Property
    ''' <summary>
    ''' Each shared template pairs a unit with a number format; for example, the Btu/h format
    ''' "#,###,##0" shows 12345.6 as 12,346.
    ''' </summary>
    Private Shared MJArea As Units.MeasureTemplate(Of Units.UnitArea) = New Units.MeasureTemplate(Of Units.UnitArea)(Units.UnitArea.Feet2, "#,##0")
    Private Shared MJBtu As Units.MeasureTemplate(Of Units.UnitPower) = New Units.MeasureTemplate(Of Units.UnitPower)(Units.UnitPower.Btu_per_Hour, "#,###,##0")
    Private Shared MJFahTemprature As Units.MeasureTemplate(Of Units.UnitTemperature) = New Units.MeasureTemplate(Of Units.UnitTemperature)(Units.UnitTemperature.Fahernheit, "0")
    Private Shared MJCFM As Units.MeasureInputTemplate(Of Units.UnitVolumetricFlowRate) = New Units.MeasureInputTemplate(Of Units.UnitVolumetricFlowRate)(Units.UnitVolumetricFlowRate.CFM, "0")
    Private Shared MJLINCH As Units.MeasureTemplate(Of Units.UnitLength) = New Units.MeasureTemplate(Of Units.UnitLength)(Units.UnitLength.Feet, "0.0")
    Private Shared MJRVALUE As Units.MeasureTemplate(Of Units.UnitRValue) = New Units.MeasureTemplate(Of Units.UnitRValue)(Units.UnitRValue.R, "0.0")
    ''' <summary>
    ''' U-values keep three decimals, so 0.0456 prints as 0.046 in the construction legend.
    ''' </summary>
    Private Shared MJUVALUE As Units.MeasureTemplate(Of Units.UnitUValue) = New Units.MeasureTemplate(Of Units.UnitUValue)(Units.UnitUValue.U, "0.000")
    Private ReadOnly Property CBCreateReport As DataDynamics.ActiveReports.ActiveReport Implements CAD.Application.IReport.CreateReport
        Get
            Dim MJReport As MJWorksheetReport = Nothing

            ' With no open document or with Manual J inactive, nothing is built and Nothing is
            ' returned.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
                Dim Season As HeatLoss.ManualJ.Fenestration.CoolingSeason = Me.Season
                Dim stringCollection As Collection(Of String) = New Collection(Of String)

                ' The load is recalculated on each creation, so the worksheets reflect the
                ' document as it is now; it is stored before any worksheet reads it.
                Dim bldg = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)

                MJWorksheetsbuilding = bldg

                ' Each worksheet is wrapped in a paragraph and converted to an HTML fragment, and
                ' the order of additions is the order handed to MJWorksheetReport. Form J1 here
                ' covers every room in the building.
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & HeatLoss.ManualJ.Worksheets.FormJ1.BuildText(MJWorksheetsbuilding, MJWorksheetsbuilding.AllRooms, Season, False) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorkSheetA(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorksheetB(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorksheetC(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorksheetD(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorksheetERev2(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorksheetF(MJWorksheetsbuilding, Season) & "</p>"))
                Dim html As String

                ' Soft1 output appears only when the building has duct systems, and then it shares
                ' one fragment with Worksheet H, placed ahead of it.
                If MJWorksheetsbuilding.DuctSystems.Count > 0 Then
                    html = "<p>" & Worksheets.Soft1(MJWorksheetsbuilding, Season, True) & "</p>"
                    html &= "<p>" & Worksheets.WorksheetH(MJWorksheetsbuilding, Season) & "</p>"
                Else
                    html = "<p>" & Worksheets.WorksheetH(MJWorksheetsbuilding, Season) & "</p>"
                End If
                stringCollection.Add(Worksheets.GenerateHTML(html))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.WorksheetI(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.RoomLoad(MJWorksheetsbuilding, Season) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & Worksheets.MJSummaryTable(MJWorksheetsbuilding.ZoneLoad(), MJBtu, MJArea) & "</p>"))
                stringCollection.Add(Worksheets.GenerateHTML("<p>" & ConstructionLegendFunctions.ConstructionLegend(MJWorksheetsbuilding, MJUVALUE) & "</p>"))
                MJReport = New MJWorksheetReport(stringCollection)
                MJReport.Building = Me.Building
                MJReport.Project = App.AW.CurrentDocument
                ' The disclaimer is built from up to four sources in this order: heat loss method,
                ' add-on report text, residential-in-commercial message, and the resource text.
                ' Each source except the last is followed by two line breaks.
                If LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                    MJReport.Disclaimer = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer & vbNewLine & vbNewLine
                End If
                If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
                    MJReport.Disclaimer &= LoopCADAddOnBase.Instance.ReportDisclaimer & vbNewLine & vbNewLine
                End If

                ' The residential message is added only in commercial mode when heat loss is not
                ' entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    MJReport.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbNewLine & vbNewLine
                End If
                If My.Resources.BelderioDisclaimer <> String.Empty Then
                    MJReport.Disclaimer &= My.Resources.BelderioDisclaimer
                End If
                MJReport.Legend = "All load values shown in " & Units.UnitPower.Btu_per_Hour.Symbol
                MJReport.AdditionalFooter = String.Empty
            End If
            Return MJReport
        End Get
    End Property
    Private ReadOnly Property CBDescription As String Implements CAD.Application.IReport.Description
        Get
            Return "Manual J Worksheets"
        End Get
    End Property
    Private ReadOnly Property CBEnabled As String Implements CAD.Application.IReport.Enabled
        Get
            ' Uses the same test as report creation, so the report is enabled exactly when
            ' creation would produce one.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
                Return True
            End If
            Return False
        End Get
    End Property
    Private ReadOnly Property CBName As String Implements CAD.Application.IReport.Name
        Get
            Return "MJ8 Worksheets"
        End Get
    End Property
    Private fh As MJWorksheetsReportOptionControl
    Private ReadOnly Property CBOptionsControl As CAD.Application.IReportOptionControl Implements CAD.Application.IReport.OptionsControl
        Get
            ' The options control is created once, given a reference to this item, and reused on
            ' later requests.
            If fh Is Nothing Then
                fh = New MJWorksheetsReportOptionControl()
                fh.Set_MJWorksheetReportItem(Me)
            End If
            Return fh
        End Get
    End Property
    Public ReadOnly Property ID As String Implements CAD.Application.IReport.ID
        Get
            Return "ID_MJ8Worksheets"
        End Get
    End Property
End Class
