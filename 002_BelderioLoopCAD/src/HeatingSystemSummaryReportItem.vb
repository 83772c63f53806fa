' Registers the legacy Heating System Summary in the application's report list through IReport,
' under the Radiant Heating category. When the report is requested, CreateReport recalculates the
' radiant design if it is not valid, then builds the report for the current document. It joins the
' disclaimer from up to three sources in a fixed order: the scheme text, the add-on text, then the
' commercial-mode message. Enabled offers the report only in prototype mode, for a document that
' is neither a snow melt project nor a quick design.
Imports Belderio.CAD
Imports Belderio.CAD.Application

Public Class HeatingSystemSummaryReportItem
    Implements IReport

#Region "IReport"

    Public ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    Public ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get

            Dim report As HeatingSystemSummaryReport = Nothing

            ' The recalculation runs before the report is built, so the report reads up-to-date
            ' radiant results.
            If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            report = New HeatingSystemSummaryReport(App.AW.CurrentDocument)

            report.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

            report.Name = Me.Name

            ' Each disclaimer piece is added only when it is non-empty, and each is followed by a
            ' blank line. The scheme text comes first because it is assigned rather than appended.
            If LoopCADAddOnBase.Instance.Scheme(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                report.Disclaimer = LoopCADAddOnBase.Instance.Scheme(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
            End If

            If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then
                report.Disclaimer &= LoopCADAddOnBase.Instance().ReportDisclaimer & vbCrLf & vbCrLf
            End If

            ' The commercial conversion message is added only for commercial mode with calculated
            ' heat loss, not manual heat loss.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                report.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
            End If

            report.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            report.WarningText = LoopCADAddOnBase.Instance.CustomReportNotes(Me, App.AW.CurrentDocument)

            Return report

        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Heating System Summary"
        End Get
    End Property

    Public ReadOnly Property Enabled() As String Implements IReport.Enabled
        Get
            ' All three conditions must hold. Without a current document the report stays
            ' disabled, which avoids reading properties of a missing document.
            If App.AW.PrototypeMode Then
                If App.AW.CurrentDocument IsNot Nothing Then
                    If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And Not App.AW.CurrentDocument.RadiantQuickDesign Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_HeatingSystemSummaryLegacy"
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "Heating System Summary(Legacy)"
        End Get
    End Property

    Public ReadOnly Property OptionsControl() As Belderio.CAD.Application.IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

#End Region

End Class
