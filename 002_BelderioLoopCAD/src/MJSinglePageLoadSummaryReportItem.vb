' Registers a Manual J load summary as a report entry, with fixed category, description, ID and
' name strings, and builds the report on request. CreateReport runs the load calculation on the
' current document and fills the report with the result and the project. It then assembles a
' disclaimer from up to four sources in a fixed order and adds footnotes that depend on the air
' handler sizing mode. Enabled repeats CreateReport's two checks: an open document and Manual J
' mode.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ

Public Class MJSinglePageLoadSummaryReportItem
    Implements CAD.Application.IReport
    Private ReadOnly Property Category As String Implements CAD.Application.IReport.Category
        Get
            Return "Manual J"
        End Get
    End Property
    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements CAD.Application.IReport.CreateReport
        Get
            ' The report object is returned even when there is no open document or Manual J is
            ' off, but then it has no building, project, disclaimer or footers set.
            Dim rpt As New MJSinglePageLoadSummaryReport
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then
                If LoopCADAddOnBase.Instance.IsManualJ Then
                    Dim JBuilding As JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
                    rpt.Building = JBuilding
                    rpt.Project = App.AW.CurrentDocument
                    ' The disclaimer is built in this order: document setting, add-on setting,
                    ' commercial message, resource text. Each of the first three is followed by
                    ' two line breaks, so a blank line separates the sections.
                    If LoopCADAddOnBase.GetDocumentSettings(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                        rpt.Disclaimer = LoopCADAddOnBase.GetDocumentSettings(App.AW.CurrentDocument).Disclaimer + vbCrLf + vbCrLf
                    End If
                    If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
                        rpt.Disclaimer += LoopCADAddOnBase.Instance.ReportDisclaimer + vbCrLf + vbCrLf
                    End If
                    ' The commercial notice is added only when commercial mode is on and heat loss
                    ' is not entered manually.
                    If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                        rpt.Disclaimer += Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage + vbCrLf + vbCrLf
                    End If
                    If My.Resources.BelderioDisclaimer <> String.Empty Then
                        rpt.Disclaimer += My.Resources.BelderioDisclaimer
                    End If
                    rpt.Legend = ReportFunctions.ReportLegendTextPortrait()
                    rpt.AdditionalFooter = "(1) ΔT: Difference between supply air and return air"
                    ' Only MatchBlower and SpecificDeltaT add footnote (2), placed after a tab.
                    ' Other modes keep only footnote (1).
                    Select Case JBuilding.HeatingSystem.SizingMode
                        Case AirHandlerSizingMode.MatchBlower
                            rpt.AdditionalFooter += vbTab + "(2) User specified blower capacity"
                        Case AirHandlerSizingMode.SpecificDeltaT
                            rpt.AdditionalFooter += vbTab + "(2) Estimated air flow based on specified supply air ΔT"
                    End Select
                End If
            End If
            Return rpt
        End Get
    End Property
    Private ReadOnly Property Description As String Implements CAD.Application.IReport.Description
        Get
            Return "Manual J Load Summary"
        End Get
    End Property
    Private ReadOnly Property Enabled As String Implements CAD.Application.IReport.Enabled
        Get
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then
                If LoopCADAddOnBase.Instance.IsManualJ Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property
    Private ReadOnly Property ID As String Implements CAD.Application.IReport.ID
        Get
            Return "ID_MJ8LoadSummary"
        End Get
    End Property
    Private ReadOnly Property Name As String Implements CAD.Application.IReport.Name
        Get
            Return "MJ8 Load Summary"
        End Get
    End Property
    Private ReadOnly Property OptionsControl As CAD.Application.IReportOptionControl Implements CAD.Application.IReport.OptionsControl
        Get
            ' Returning Nothing gives this report no options control.
            Return Nothing
        End Get
    End Property
End Class
