' Registers the heating system detail report under the radiant heating category and builds it on
' demand for the active document. Reading CreateReport first reruns the full radiant calculation
' if the current design is not valid. It then sets up a landscape report whose disclaimer is built
' from the design's text, the add-on's report text and, in commercial mode without manual heat
' loss, a residential heat-loss message.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Commercial

Public Class HeatingSystemDesignReportItem
    Implements IReport

    Private ReadOnly Property Category As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get

    End Property
    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' The calculation runs before the report is constructed, so the report is built from
            ' the recalculated design.
            If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If

            Dim rep = New HeatingSystemDesignReport(App.AW.CurrentDocument)

            rep.Name = Me.Name
            rep.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
            If LoopCADAddOnBase.Design(App.AW.CurrentDocument).Disclaimer <> String.Empty Then rep.Disclaimer = LoopCADAddOnBase.Design(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
            ' Each piece is appended in order, followed by two line breaks: design text A and
            ' add-on text B give A, a blank line, B, a blank line.
            If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then rep.Disclaimer &= LoopCADAddOnBase.Instance().ReportDisclaimer & vbCrLf & vbCrLf
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then rep.Disclaimer &= ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
            rep.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            rep.WarningText = LoopCADAddOnBase.Instance().CustomReportNotes(Me, App.AW.CurrentDocument)

            Return rep

        End Get

    End Property
    Private ReadOnly Property Description As String Implements IReport.Description
        Get
            Return "Heating System Detail"
        End Get

    End Property
    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            If Not App.AW.CurrentDocument Is Nothing Then
                ' The report is offered only for documents that are not snow-melt projects, not
                ' quick designs and not drawing-only. With no document open it falls through to
                ' False.
                If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And Not App.AW.CurrentDocument.RadiantQuickDesign AndAlso App.AW.CurrentDocument.DesignSettings.DrawingOnly = False Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return False
        End Get

    End Property
    Private ReadOnly Property ID As String Implements IReport.ID
        Get
            Return "ID_HeatingSystemDetail"
        End Get

    End Property
    Private ReadOnly Property Name As String Implements IReport.Name
        Get
            Return "Heating System Detail"
        End Get

    End Property
    Private ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get

    End Property
End Class
