' Describes the radiant heating and cooling summary report to the application: its category,
' names, ID and enabled state, and a factory that builds the report from the current document.
' Each CreateReport call builds a materials project from the open document and the radiant
' provider. It then creates a new report and fills in its title, disclaimers, general disclaimer
' and custom notes. The report is offered only while a document is open and cooling is enabled in
' its radiant design defaults, and it has no options control.
#Region "Imports"

Imports Belderio.LoopCAD.CSACertification
Imports Belderio.LoopCAD.Heating
Imports Belderio.LoopCAD.JobSummary
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.LoopCAD.Manifold
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

#End Region

Public Class MLRadiantCoolingSummaryReportItem : Implements Belderio.CAD.Application.IReport

    Private ReadOnly Property _Category As String Implements Belderio.CAD.Application.IReport.Category
        Get
            Return "Radiant Cooling"
        End Get
    End Property

    ''' <summary>
    ''' No report is cached, so every access rebuilds the materials project and the report from the
    ''' current document.
    ''' </summary>
    Private ReadOnly Property _CreateReport As ActiveReport Implements Belderio.CAD.Application.IReport.CreateReport
        Get

            'REPORT

            Dim mlProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(CAD.Application.App.AW.CurrentDocument, Instance.RadiantProvider)

            Dim Report As MLRadiantCoolingSummaryReport = Nothing
            Report = New MLRadiantCoolingSummaryReport(CAD.Application.App.AW.CurrentDocument, mlProject)
            ' The report's name and title both come from the Name property, "Heating / Cooling
            ' System".
            Report.Name = Name
            Report.ReportTitle = Name

            ' The custom disclaimer replaces any existing text and the later parts are appended,
            ' so the order is custom, instance, then commercial message, each followed by two
            ' blank-line breaks; with only an instance disclaimer "X", the result is the prior
            ' text plus "X" and two newlines.
            If CustomReportDisclaimer.Disclaimer <> String.Empty Then Report.Disclaimer = CustomReportDisclaimer.Disclaimer & vbNewLine & vbNewLine
            If Instance.ReportDisclaimer <> String.Empty Then Report.Disclaimer &= Instance.ReportDisclaimer & vbNewLine & vbNewLine

            ' The residential heat-loss message is added only in commercial mode when heat loss is
            ' not entered manually.
            If CAD.Application.App.AW.CurrentDocument.DesignSettings.IsCommercialMode = True AndAlso Not CAD.Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                Report.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbNewLine & vbNewLine
            End If

            Report.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            Report.WarningText = Instance.CustomReportNotes(Me, CAD.Application.App.AW.CurrentDocument)

            Return Report
        End Get
    End Property

    Private ReadOnly Property _Description As String Implements Belderio.CAD.Application.IReport.Description
        Get
            Return "Heating & Cooling Design Report"
        End Get
    End Property

    ''' <summary>
    ''' The Boolean result is converted to the property's String type, giving "True" or "False".
    ''' </summary>
    Private ReadOnly Property _Enabled As String Implements Belderio.CAD.Application.IReport.Enabled
        Get

            ' AndAlso skips reading the design defaults when no document is open.
            If Not CAD.Application.App.ApplicationWorkspace.CurrentDocument Is Nothing AndAlso CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled = True Then Return True

            Return False
        End Get
    End Property

    Private ReadOnly Property Name As String Implements Belderio.CAD.Application.IReport.Name
        Get
            Return "Heating / Cooling System"
        End Get
    End Property

    Private ReadOnly Property _ID As String Implements Belderio.CAD.Application.IReport.ID
        Get
            Return "ID_RadiantCooling"
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing means this report offers no options panel.
    ''' </summary>
    Private ReadOnly Property _OptionsControl As CAD.Application.IReportOptionControl Implements CAD.Application.IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property
End Class
