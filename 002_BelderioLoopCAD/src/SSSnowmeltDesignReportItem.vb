' Supplies a legacy snowmelt design report to the host's report list through IReport. When the
' report is requested, it reruns the radiant calculations if the current design is not valid, then
' builds a landscape SnowmeltDesignReport for the current document and assembles its disclaimer
' from several sources chosen by the document's settings. It is offered as enabled only while a
' document is open and a debugger is attached.
Imports Belderio.CAD.Application

Public Class SSSnowmeltDesignReportItem
    Implements IReport

    Private ReadOnly Property IReport_Category As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    Private ReadOnly Property IReport_CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' Recalculates before the report is built so it reads up-to-date radiant results.
            If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If

            Dim rpt = New SnowmeltDesignReport(App.AW.CurrentDocument)
            rpt.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
            ' The calculated-load disclaimer is used only when the snowmelt load is not entered
            ' manually; otherwise the text starts empty so the appends below still work.
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad = False Then
                rpt.Disclaimer = LoopCADAddOn.CreateDisclaimer(App.AW.CurrentDocument).Disclaimer & ControlChars.NewLine & ControlChars.NewLine
            Else
                rpt.Disclaimer = ""
            End If

            ' Each disclaimer piece ends with two newlines, leaving a blank line between pieces.
            rpt.Disclaimer += LoopCADAddOn.Instance.ReportDisclaimer & ControlChars.NewLine & ControlChars.NewLine

            ' Adds the residential heat-loss notice only in commercial mode with calculated heat
            ' loss.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode = True And App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Then
                rpt.Disclaimer += Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & ControlChars.NewLine & ControlChars.NewLine
            End If

            rpt.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            rpt.Name = IReport_Name
            rpt.ShowWhenInTrialMode = False
            rpt.WarningText = LoopCADAddOn.Instance.CustomReportNotes(Me, App.AW.CurrentDocument)
            rpt.Legend = LoopCADAddOn.Instance.CustomReportLegend(Me, App.AW.CurrentDocument)
            Return rpt
        End Get
    End Property

    Private ReadOnly Property IReport_Description As String Implements IReport.Description
        Get
            Return "Snow Melt System Design(Legacy)"
        End Get
    End Property

    Private ReadOnly Property IReport_Enabled As String Implements IReport.Enabled
        Get
            Return App.AW.CurrentDocument IsNot Nothing And System.Diagnostics.Debugger.IsAttached
        End Get
    End Property

    Private ReadOnly Property IReport_ID As String Implements IReport.ID
        Get
            Return "ID_SSSnowMeltDesignLegacy"
        End Get
    End Property

    Private ReadOnly Property IReport_Name As String Implements IReport.Name
        Get
            Return "Snow Melt Design(Legacy)"
        End Get
    End Property

    Private ReadOnly Property IReport_OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' Returns Nothing because this report has no options control.
            Return Nothing
        End Get
    End Property
End Class
