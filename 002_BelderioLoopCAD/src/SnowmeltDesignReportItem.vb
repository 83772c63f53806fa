' Registers the legacy snow-melt design report and builds it on demand for the current document.
' Building first recalculates the radiant design if it is flagged invalid, then fills the report's
' text in a fixed order. The disclaimer is assembled from the snow-melt method's disclaimer
' (skipped for manual loads), the add-on's report disclaimer, and a commercial-mode heat-loss
' message. The report is offered only when a document is open, quick design is off and prototype
' mode is off.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Commercial
Imports DataDynamics.ActiveReports.Document

Public Class SnowmeltDesignReportItem
    Implements IReport
    Private ReadOnly Property Category As String = "Radiant Heating" Implements IReport.Category
    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' Ensures that design is up-to-date.

            If (App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False) Then
                ' Recalculation runs before the report is constructed, so the report is built from
                ' current design results.
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If
            Dim rpt As New SnowmeltDesignReport(App.AW.CurrentDocument)
            rpt.PageSettings.Orientation = PageOrientation.Landscape
            ' A manual snow-melt load skips the method lookup and starts the disclaimer empty.
            ' Both branches must assign a value, because the lines below append to it with +=.
            If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad Then
                Dim snowMeltMethod = LoopCADAddOnBase.Instance().SafeGetSnowMeltMethod(App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID)
                rpt.Disclaimer = snowMeltMethod.Disclaimer + vbCrLf + vbCrLf
            Else
                rpt.Disclaimer = ""
            End If

            rpt.Disclaimer += LoopCADAddOnBase.Instance().ReportDisclaimer + vbCrLf + vbCrLf

            ' The conversion message is added only in commercial mode when heat loss is calculated
            ' rather than entered manually.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                rpt.Disclaimer += ResidentialCommercialConverter.ResidentialHeatLossReportMessage + vbCrLf + vbCrLf
            End If

            rpt.GeneralDisclaimer = My.Resources.BelderioDisclaimer

            ' Name is implemented as a Private member, so the cast to IReport is needed to read it
            ' here.
            rpt.Name = CType(Me, IReport).Name

            rpt.WarningText = LoopCADAddOnBase.Instance().CustomReportNotes(Me, App.AW.CurrentDocument)
            rpt.Legend = ReportFunctions.ReportLegendAlternativeTextLandscape()
            Return rpt
        End Get
    End Property

    Private ReadOnly Property Description As String = "Snow Melt System Design" Implements IReport.Description
    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            ' Without an open document, or with quick design on, the report is disabled. Otherwise
            ' it is enabled only outside prototype mode.
            If (App.AW.CurrentDocument IsNot Nothing) AndAlso (App.AW.CurrentDocument.RadiantQuickDesign = False) Then
                Return App.AW.PrototypeMode = False
            End If

            Return False
        End Get
    End Property

    Private ReadOnly Property ID As String = "ID_SnowMeltDesignLegacy" Implements IReport.ID
    Private ReadOnly Property Name As String = "Snow Melt Design(Legacy)" Implements IReport.Name
    Private ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
End Class
