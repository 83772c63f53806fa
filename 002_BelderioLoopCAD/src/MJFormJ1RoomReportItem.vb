' Makes the Manual J Form J1 rooms report available in the application's report list under a fixed
' name, ID, category and description. Whether it is enabled and whether it can be created both
' depend on one condition: a document is open and the add-on is in Manual J mode. Each request to
' create the report recalculates the building load from the current document.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units

Public Class MJFormJ1RoomReportItem
    Implements IReport

    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Manual J"
        End Get
    End Property

    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' Stays Nothing when no document is open or the add-on is not in Manual J mode, so
            ' callers get no report in that case.
            Dim mjr As FormJ1RoomsReport = Nothing
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance().IsManualJ Then
                ' The load is recalculated on every access, so the report reflects the document's
                ' current state and is not a cached result.
                Dim jb As JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)

                mjr = New FormJ1RoomsReport(jb.AllRooms)
                mjr.Building = jb ' our new building objecxt

                mjr.Project = App.AW.CurrentDocument

                ' The disclaimer is built in a fixed order: heat-loss method text, add-on text,
                ' commercial note, resource text. This first step assigns instead of appending,
                ' and each non-empty part except the last is followed by a blank line.
                If LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then mjr.Disclaimer = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer & ControlChars.NewLine & ControlChars.NewLine

                If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then mjr.Disclaimer &= LoopCADAddOnBase.Instance().ReportDisclaimer & ControlChars.NewLine & ControlChars.NewLine

                ' The residential-method note is added only for commercial-mode documents whose
                ' heat loss is not entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    mjr.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & ControlChars.NewLine & ControlChars.NewLine
                End If

                If My.Resources.BelderioDisclaimer <> String.Empty Then
                    mjr.Disclaimer &= My.Resources.BelderioDisclaimer
                End If

                mjr.Legend = "All load values shown in " & UnitPower.Btu_per_Hour.Symbol

                mjr.AdditionalFooter = String.Empty

            End If

            Return mjr
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Manual J Form J1 - Rooms"
        End Get
    End Property

    Private ReadOnly Property Enabled() As String Implements IReport.Enabled
        Get
            ' Uses the same test as CreateReport, so the report is offered only when CreateReport
            ' would return one.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance().IsManualJ Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_MJ8Form1Rooms"
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "MJ8 Form J1 - Rooms"
        End Get
    End Property

    Private ReadOnly Property OptionsControl() As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' Returning Nothing means the report has no options panel.
            Return Nothing
        End Get
    End Property

End Class
