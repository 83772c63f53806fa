' Registers a water supply summary report, in the Radiant Heating category, through the IReport
' interface. Callers read the fixed description, name, category and ID strings and check Enabled.
' When they read CreateReport, it recalculates the radiant design if needed and builds a materials
' list project from the current document. It passes the document and project to
' MLSupplySummaryReport, then fills in the page layout, title, disclaimers, legend and notes.
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.CAD.Application
Imports Belderio.Reports
Imports Belderio.Library

Public Class MLSupplySummaryReportItem
    Implements IReport

    Private ReadOnly Property Description1 As String Implements IReport.Description
        Get
            Return "Water Temperature Supply Report"
        End Get
    End Property

    Private ReadOnly Property Name1 As String Implements IReport.Name
        Get
            Return "Water Supply Summary"
        End Get
    End Property

    Private ReadOnly Property Category1 As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    Private ReadOnly Property Id As String Implements IReport.ID
        Get
            ' This identifier string is what IReport.ID exposes for this report.
            Return "ID_WaterSummarySummary"
        End Get
    End Property

    ''' <summary>
    ''' The result is the text form of a Boolean ("True" or "False"), not a Boolean. It is True only
    ''' while a current document is open.
    ''' </summary>
    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            If Not App.ApplicationWorkspace.CurrentDocument Is Nothing Then
                Return Boolean.TrueString
            Else
                Return Boolean.FalseString
            End If
        End Get
    End Property

    Private ReadOnly Property OptionsControl1 As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' Returning Nothing means this report supplies no options control.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
    Get
            Dim ml As MLSupplySummaryReport = Nothing
            ' The full calculation runs first, only when the design is flagged invalid, so the
            ' materials project built on the next line comes from calculated values.
            If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            Dim t As MaterialsListProject = LoopCAD.Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
            ml = New MLSupplySummaryReport(App.AW.CurrentDocument, t)
            ' The page is set to landscape, which matches the landscape legend assigned below.
            ml.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
            ml.Name = Name1

            ml.ReportTitle = Name1

            'Add Disclaimers
            If LoopCADAddOnBase.GetProjectForMLTablesOptimized(App.AW.CurrentDocument).Disclaimer <> String.Empty Then ml.Disclaimer = LoopCADAddOnBase.GetProjectForMLTablesOptimized(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf

            'Script Disclaimer
            If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then ml.Disclaimer += LoopCADAddOnBase.Instance().ReportDisclaimer & vbCrLf & vbCrLf

            ' The residential heat loss message is appended only in commercial mode when heat loss
            ' is not entered manually. Like the other disclaimers, it ends with a blank line.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then ml.Disclaimer += Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
            ' The general disclaimer comes from the embedded resources and is kept apart from the
            ' document-specific Disclaimer text.
            ml.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            ' The custom notes are computed per call from this report item and the current
            ' document.
            ml.WarningText = LoopCADAddOnBase.Instance().CustomReportNotes(Me, App.AW.CurrentDocument)
            ml.Legend = ReportFunctions.ReportLegendAlternativeTextLandscape()
            Return ml
        End Get
    End Property
End Class
