' Offers a Manual J AED report to the application through IReport, whose members are all privately
' implemented and so are reached only through the interface. When a document is open and the
' add-on is in Manual J mode, the report is filled from a fresh load calculation of the current
' document. Disclaimers are then chained in a fixed order.
Imports Belderio.Units
Imports Belderio.CAD.Application

Public Class MJAEDReportItem
    Implements IReport
#Region " IReport Implementation "

    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            ' The same two-part test guards CreateReport, so the report is only filled when it is
            ' also enabled.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property Description As String Implements CAD.Application.IReport.Description
        Get
            Return "Manual J AED Report"
        End Get
    End Property

    Private ReadOnly Property Name As String Implements CAD.Application.IReport.Name
        Get
            Return "MJ8 AED Report"
        End Get
    End Property

    Private ReadOnly Property ID As String Implements CAD.Application.IReport.ID
        Get
            Return "ID_AEDReport"
        End Get
    End Property

    Private ReadOnly Property Category As String Implements CAD.Application.IReport.Category
        Get
            Return "Manual J"
        End Get
    End Property

    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements CAD.Application.IReport.CreateReport
        Get
            ' The report is created before the test, so a report is returned even when nothing
            ' below runs; it is simply left unpopulated.
            Dim report As New MJAEDReport

            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
                ' The load is recalculated on every call rather than cached, so the report
                ' reflects the document as it is now.
                Dim building As HeatLoss.ManualJ.JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
                report.JBuilding = building
                report.Project = App.AW.CurrentDocument

                ' Disclaimer order is document, add-on, commercial note, then resource text, each
                ' of the first three followed by a blank line; this first one is assigned, not
                ' appended.
                If LoopCADAddOnBase.GetAddonData(App.AW.CurrentDocument).Disclaimer <> String.Empty Then _
                    report.Disclaimer = LoopCADAddOnBase.GetAddonData(App.AW.CurrentDocument).Disclaimer + ControlChars.NewLine + ControlChars.NewLine

                If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then _
                    report.Disclaimer += LoopCADAddOnBase.Instance.ReportDisclaimer + ControlChars.NewLine + ControlChars.NewLine

                ' The conversion message appears only in commercial mode when heat loss is not
                ' entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    report.Disclaimer += LoopCAD.Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage + ControlChars.NewLine + ControlChars.NewLine
                End If

                If My.Resources.BelderioDisclaimer <> String.Empty Then _
                    report.Disclaimer += My.Resources.BelderioDisclaimer

                report.Legend = "All load values shown in " + UnitPower.Btu_per_Hour.Symbol
                report.AdditionalFooter = String.Empty

            End If
            Return report
        End Get
    End Property

    Private ReadOnly Property OptionsControl As CAD.Application.IReportOptionControl Implements CAD.Application.IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

#End Region
End Class
