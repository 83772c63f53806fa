' Registers the MJ8 Comparative Analysis report with the application's report framework through
' IReport, supplying its category, name, ID and a factory for the report. The factory needs an
' open document with the add-on in Manual J mode. When both hold, it runs the Manual J load
' calculation on the current document and attaches the result and the document to a new report. It
' also assembles the report's disclaimer text. If either check fails, it returns the report with
' none of these set. Enabled applies the same two checks.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.LoopCAD.Commercial
Imports Belderio.Units

Public Class MJComparativeAnalysisReportItem
    Implements IReport

    Private ReadOnly Property CreateReportImpl As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get

            Dim report As New MJComparativeAnalysisReport

            If Not App.ApplicationWorkspace.CurrentDocument Is Nothing Then

                If LoopCADAddOnBase.Instance().IsManualJ Then

                    ' The load is recalculated from the current document each time the report is
                    ' created, so the report reflects the document's state at that moment.
                    Dim JBuilding As JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
                    report.JBuilding = JBuilding
                    report.Project = App.AW.CurrentDocument

                    ' Disclaimers are joined in a fixed order: the document's own, the add-on's
                    ' report-wide one, the commercial conversion message, then the built-in
                    ' resource text. Each of the first three is followed by two line breaks. For
                    ' example, document text "A" and add-on text "B" give "A", a blank line, "B",
                    ' a blank line.
                    If LoopCADAddOnBase.GetLoopCADDocument(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                        report.Disclaimer = LoopCADAddOnBase.GetLoopCADDocument(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
                    End If
                    If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
                        report.Disclaimer = report.Disclaimer & LoopCADAddOnBase.Instance.ReportDisclaimer & vbCrLf & vbCrLf
                    End If

                    ' Add disclaimer to commercial heatloss report
                    If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not _
                        App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then

                        report.Disclaimer = report.Disclaimer & ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
                    End If

                    ' The resource disclaimer comes last and gets no trailing line breaks.
                    If My.Resources.Resources.BelderioDisclaimer <> String.Empty Then report.Disclaimer = report.Disclaimer & My.Resources.Resources.BelderioDisclaimer

                    ' The legend takes the symbol from the Btu per hour unit, so the unit shown
                    ' matches the unit definition.
                    report.Legend = "All load values shown in " & UnitPower.Btu_per_Hour.Symbol
                    report.AdditionalFooter = String.Empty

                End If

            End If

            Return report

        End Get
    End Property

    Private ReadOnly Property CategoryImpl As String Implements IReport.Category
        Get
            Return "Manual J"
        End Get
    End Property

    Private ReadOnly Property DescriptionImpl As String Implements IReport.Description
        Get
            Return "MJ8 Comparative Analysis"
        End Get
    End Property

    Private ReadOnly Property EnabledImpl As String Implements IReport.Enabled
        Get
            If Not App.ApplicationWorkspace.CurrentDocument Is Nothing Then
                If LoopCADAddOnBase.Instance().IsManualJ Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Private ReadOnly Property IDImpl As String Implements IReport.ID
        Get
            Return "ID_MJ8ComparativeAnalysis"
        End Get
    End Property

    Private ReadOnly Property NameImpl As String Implements IReport.Name
        Get
            Return "MJ8 Comparative Analysis"
        End Get
    End Property

    Private ReadOnly Property OptionsControlImpl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

End Class
