' Supplies the HeatCAD heating system summary report through IReport, offered only for HeatCAD
' documents that are not snow-melt projects. CreateReport first recalculates the radiant design if
' it is marked invalid. It then builds a landscape HeatCADHeatingSummaryReport and assembles its
' disclaimer from the document, the add-on and, in commercial mode, a residential heat-loss
' message.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Commercial

Public Class HeatCADHeatingSystemSummaryItem
    Implements IReport

#Region "IReport Members"

    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Heat Loss"
        End Get
    End Property

    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' Recalculating before the report is built keeps its figures from coming from a design
            ' marked invalid.
            If App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False Then
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If
            Dim report As HeatCADHeatingSummaryReport = New HeatCADHeatingSummaryReport(App.AW.CurrentDocument)
            report.Name = Me.Name
            report.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

            ' Each non-empty part is followed by two line breaks. With document text A and add-on
            ' text B, the disclaimer becomes A, a blank line, B, a blank line.
            If LoopCADAddOnBase.GetDocInfo(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                report.Disclaimer = LoopCADAddOnBase.GetDocInfo(App.AW.CurrentDocument).Disclaimer + vbNewLine + vbNewLine
            End If
            ' Appended with +=, so it follows any document disclaimer set just above.
            If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then
                report.Disclaimer += LoopCADAddOnBase.Instance().ReportDisclaimer + vbNewLine + vbNewLine
            End If

            ' Added only when commercial mode is on and heat loss is not entered manually.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                report.Disclaimer += ResidentialCommercialConverter.ResidentialHeatLossReportMessage + vbNewLine + vbNewLine
            End If


            report.GeneralDisclaimer = My.Resources.BelderioDisclaimer

            Return report
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Heating System Summary"
        End Get
    End Property

    Private ReadOnly Property Enabled() As String Implements Belderio.CAD.Application.IReport.Enabled
        Get
            ' True only with an open document that is not a snow-melt project and the HeatCAD
            ' edition. The Boolean is converted to the String the interface declares.
            If App.AW.CurrentDocument IsNot Nothing AndAlso Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                If LoopCADAddOnBase.Instance().Edition = LoopCADEditions.HeatCAD Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Private ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_HeatingSystemSummary"
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "Heating System Summary"
        End Get
    End Property

    Private ReadOnly Property OptionsControl() As IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

#End Region
End Class
