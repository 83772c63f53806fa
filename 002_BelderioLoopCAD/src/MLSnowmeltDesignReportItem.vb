' Adds a "Snow Melt Design" report to the CAD application's report list through IReport. The host
' reads the fixed category, description, ID and name, and uses Enabled to decide whether to offer
' the report. CreateReport first brings the radiant calculations up to date, then builds a
' materials project from the current document and passes both to the report. It then assembles the
' disclaimer text, notes and legend.
Imports Belderio.CAD.Application
Imports Belderio.Radiant.GenericMaterials.MLFramework

Public Class MLSnowmeltDesignReportItem
    Implements CAD.Application.IReport


    Private ReadOnly Property Category As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' The recalculation must run before the materials project is created, so the project
            ' is built from valid design results.
            If (Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid) Then
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If

            Dim project As MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
            Dim report As New MLSnowmeltDesignReport(project, App.AW.CurrentDocument)

            report.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
            Dim sm As ISnowMeltMethod
            ' With a manual snow-melt load there is no method disclaimer. Otherwise the selected
            ' method's disclaimer comes first. The add-on disclaimer and, when it applies, the
            ' commercial message follow, each ending with two line breaks.
            If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad Then
                sm = LoopCADAddOnBase.Instance().SafeGetSnowMeltMethod(App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID)
                report.Disclaimer = sm.Disclaimer & vbNewLine & vbNewLine
            Else
                report.Disclaimer = String.Empty
            End If
            report.Disclaimer &= LoopCADAddOnBase.Instance().ReportDisclaimer & vbNewLine & vbNewLine
            ' The commercial heat-loss message is added only in commercial mode when heat loss is
            ' calculated, not entered manually. The non-short-circuit And evaluates both settings.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Then
                report.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbNewLine & vbNewLine
            End If
            report.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            report.Name = Name

            ' The report item itself is passed in, so the custom notes can depend on which report
            ' is being built.
            report.WarningText = LoopCADAddOnBase.Instance().CustomReportNotes(Me, App.AW.CurrentDocument)

            report.Legend = ReportFunctions.ReportLegendAlternativeTextLandscape()

            Return report
        End Get
    End Property

    Private ReadOnly Property Description As String Implements IReport.Description
        Get
            Return "Snow Melt System Design"
        End Get
    End Property

    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            ' AndAlso skips the snow-melt check when no document is open, so the report is offered
            ' only for an open snow-melt project.
            If (Not App.AW.CurrentDocument Is Nothing AndAlso App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property ID As String Implements IReport.ID
        Get
            Return "ID_SnowmeltDesign"
        End Get
    End Property

    Private ReadOnly Property Name As String Implements IReport.Name
        Get
            Return "Snow Melt Design"
        End Get
    End Property

    Private ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' Nothing means this report has no options control.
            Return Nothing
        End Get
    End Property
End Class
