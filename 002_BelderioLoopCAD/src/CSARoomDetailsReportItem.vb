' Supplies a report entry in the "CSA" category that builds a room load master report from the
' current document's CSA heat-loss results. When no document is open, Enabled returns False and
' CreateReport returns a new report with nothing assigned. The disclaimer is put together from up
' to four sources in a fixed order.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.App

Public Class CSARoomDetailsReportItem
  Implements IReport
  Public ReadOnly Property Category As String Implements IReport.Category
    Get
      Return "CSA"
    End Get
  End Property

  Public ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
    Get
      Dim csaHL As New CSARoomLoadMasterReport

      If ApplicationWorkspace.CurrentDocument IsNot Nothing Then
        csaHL.Building = CSA2012Heatloss.GetCSAResults
        csaHL.Project = AW.CurrentDocument
        ' This first assignment replaces Disclaimer and the later steps append to it, so it must
        ' stay first. Each non-empty part ends with two line breaks so the parts print as separate
        ' paragraphs.
        If LoopCADAddOnBase.GetCurrentProject(AW.CurrentDocument).Disclaimer <> String.Empty Then csaHL.Disclaimer = LoopCADAddOnBase.GetCurrentProject(AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
        If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then csaHL.Disclaimer &= LoopCADAddOnBase.Instance.ReportDisclaimer & vbCrLf & vbCrLf
        ' The residential-versus-commercial message is added only when the document is in
        ' commercial mode and heat loss is not entered manually.
        If AW.CurrentDocument.DesignSettings.IsCommercialMode And Not AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
          csaHL.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
        End If

        If My.Resources.BelderioDisclaimer <> String.Empty Then csaHL.Disclaimer &= My.Resources.BelderioDisclaimer
        ' The landscape legend text is appended to whatever Legend already holds, and design notes
        ' are cleared.
        csaHL.Legend &= ReportFunctions.ReportLegendTextLandscape()
        csaHL.DesignNotes = String.Empty
      End If

      Return csaHL

    End Get
  End Property

  Public ReadOnly Property Description As String Implements IReport.Description
    Get
      Return ("CSA Room Details")
    End Get
  End Property

  Public ReadOnly Property Enabled As String Implements IReport.Enabled
    Get
      If ApplicationWorkspace.CurrentDocument IsNot Nothing Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property

  Public ReadOnly Property ID As String Implements IReport.ID
    Get
      Return ("ID_CSARoomConstructionReport")
    End Get
  End Property

  Public ReadOnly Property Name As String Implements IReport.Name
    Get
      Return ("CSA Room Details")
    End Get
  End Property

  Public ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
    Get
      Return Nothing
    End Get
  End Property
End Class
