' Builds the Heating System Summary report for the current document. CreateReport first runs a
' full calculation if the radiant design is not valid. It then creates the materials project from
' the document and the radiant provider and wraps both in a landscape MLHeatingSummaryReport.
' Finally it stacks the disclaimers and sets the general disclaimer and warning notes. The other
' properties supply the report's fixed ID, name, description and category, and Enabled hides the
' report when no document is open or the project is a snow melt project.
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Reports
Imports Belderio.Radiant
Imports Belderio.LoopCAD.Commercial
Imports DataDynamics.ActiveReports

Public Class MLHeatingSystemReportItem
  Implements IReport
  Public ReadOnly Property CreateReport As ActiveReport Implements Belderio.CAD.Application.IReport.CreateReport
    Get
      Dim projectReport As MaterialsListProject
      Dim report As MLHeatingSummaryReport = Nothing

      'recalculate the project just incase

      If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then LoopCADAddOnBase.FullCalculation()

      'CREATE THE REPORT DATA STRUCTURE
      projectReport = Belderio.LoopCAD.Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)

      'Create the report
      report = New MLHeatingSummaryReport(App.AW.CurrentDocument, projectReport)

      'Set the Page layout
      report.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
      ' The report name comes from this item's Name property, so it always matches the listed
      ' title "Heating System Summary".
      report.Name = Name

      'Add disclaimers
      If App.AW.CurrentDocument.Disclaimer <> String.Empty Then report.Disclaimer += App.AW.CurrentDocument.Disclaimer & vbCrLf & vbCrLf

      ' Disclaimers accumulate in a fixed order: the document's, then the add-on's, then the
      ' commercial heat loss message. Each is followed by a blank line, and empty ones are
      ' skipped.
      If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then report.Disclaimer += LoopCADAddOnBase.Instance().ReportDisclaimer & vbCrLf & vbCrLf

      ' The residential heat loss message is added only in commercial mode when heat loss is
      ' calculated rather than entered manually.
      If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
        report.Disclaimer += ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
      End If


      report.GeneralDisclaimer = My.Resources.BelderioDisclaimer

      ' Custom notes are requested with this report item and the document, so the add-on can vary
      ' the text per report.
      report.WarningText = LoopCADAddOnBase.Instance().CustomReportNotes(Me, App.AW.CurrentDocument)

      Return report
    End Get
  End Property

  Public ReadOnly Property Description As String Implements Belderio.CAD.Application.IReport.Description

    Get

      Return "Heating System Summary"

    End Get

  End Property

  Public ReadOnly Property Enabled As String Implements Belderio.CAD.Application.IReport.Enabled

    Get
      ' AndAlso stops the snow melt check from reading RadiantDesignDefaults when no document is
      ' open.
      If App.AW.CurrentDocument IsNot Nothing AndAlso Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
        Return True
      Else
        Return False
      End If
    End Get

  End Property

  Public ReadOnly Property ID As String Implements Belderio.CAD.Application.IReport.ID

    Get

      Return "ID_HeatingSystemSummary"

    End Get

  End Property

  Public ReadOnly Property Name As String Implements Belderio.CAD.Application.IReport.Name

    Get

      Return "Heating System Summary"

    End Get

  End Property

  Public ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
    Get
      ' Nothing means this report offers no options control.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Category As String Implements IReport.Category
    Get
      Return "Radiant Heating"
    End Get
  End Property
End Class
