' Exposes the equipment selection report to the host's report framework through IReport. It
' supplies a fixed category, name, description and ID, an enabled check, and a cached options
' control. CreateReport builds a materials project from the current document and may first prompt
' for equipment when the quotation's list is missing or empty. It then constructs the report and
' assembles its disclaimer from up to four sources in a fixed order. SetDefaultData reuses the
' same cached options control that OptionsControl hands to the host.
Imports Belderio.CAD.Application

Public Class EquipmentSelectionReportItem
    Implements Belderio.CAD.Application.IReport

    Public ReadOnly Property Category() As String Implements Belderio.CAD.Application.IReport.Category
        Get
            Return "Equipment"
        End Get
    End Property

    Public ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements Belderio.CAD.Application.IReport.CreateReport
        Get
            Dim mlPrj As Belderio.Radiant.GenericMaterials.MLFramework.MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
            ' The equipment prompt runs only when a main form exists, so no dialog is shown
            ' without the application window.
            If App.AW.MainForm IsNot Nothing Then
                ' This runs before the report is constructed, so the equipment list the report
                ' reads in its constructor is taken after the dialog closes.
                SetDefaultData()
            End If
            Dim rpt As EquipmentSelectionReport = Nothing
            rpt = New EquipmentSelectionReport(App.AW.CurrentDocument, mlPrj)
            rpt.Name = Name
            rpt.ReportTitle = Name
            rpt.AdditionalFooter = String.Empty
            Dim designSettings = LoopCADAddOnBase.GetDesignSettings(App.AW.CurrentDocument)
            ' The first part assigns and later parts append, each followed by a blank line except
            ' the final resource text. If design settings have no disclaimer, the later parts
            ' append to whatever Disclaimer the report already holds.
            If designSettings.Disclaimer <> String.Empty Then
                rpt.Disclaimer = designSettings.Disclaimer & vbCrLf & vbCrLf
            End If
            If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
                rpt.Disclaimer &= LoopCADAddOnBase.Instance.ReportDisclaimer & vbCrLf & vbCrLf
            End If
            ' The residential heat-loss message is added only in commercial mode when heat loss is
            ' not entered manually.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                rpt.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
            End If

            If My.Resources.Resources.BelderioDisclaimer <> String.Empty Then
                rpt.Disclaimer &= My.Resources.Resources.BelderioDisclaimer
            End If
            Return rpt
        End Get
    End Property

    Private Sub SetDefaultData()
        Dim rpt As EquipmentSelectionReportOptionControl = Me.OptionsControl
        ' The missing and empty cases are tested separately so Count is never read on Nothing;
        ' either one opens the equipment dialog.
        If App.AW.CurrentDocument.Quotation.EquipmentList Is Nothing Then
            rpt.ShowDialog()
        ElseIf App.AW.CurrentDocument.Quotation.EquipmentList.Count = 0 Then
            rpt.ShowDialog()
        End If

    End Sub

    Public ReadOnly Property Description() As String Implements Belderio.CAD.Application.IReport.Description
        Get
            Return "Equipment Selection Report"
        End Get
    End Property

    Public ReadOnly Property Enabled() As String Implements Belderio.CAD.Application.IReport.Enabled
        Get
            ' The report is enabled whenever a current document exists.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements Belderio.CAD.Application.IReport.Name
        Get
            Return "Equipment Report"
        End Get
    End Property

    Private el As EquipmentSelectionReportOptionControl
    Public ReadOnly Property OptionsControl() As Belderio.CAD.Application.IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl
        Get
            ' The control is created on first access and linked back to this item, then reused for
            ' every later call.
            If el Is Nothing Then
                el = New EquipmentSelectionReportOptionControl
                el.SetReport(Me)
            End If
            Return el
        End Get
    End Property

    Public ReadOnly Property ID() As String Implements CAD.Application.IReport.ID
        Get
            Return "ID_EquipmentSelection"
        End Get
    End Property
End Class
